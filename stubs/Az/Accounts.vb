' Stand-in for Azure, for AVDManage: the Az.Accounts cmdlets, over the signed-in context that the
' state holds (context: account, tenant, subscription; none when nobody is signed in).
Imports System.Text

<Cmdlet(VerbsCommon.Get, "AzAccessToken")>
Public Class GetAzAccessToken
    Inherits AzCmdlet

    <Parameter> Public Property ResourceTypeName As String = "Arm"

    Protected Overrides Sub ProcessRecord()
        Dim context = State()("context")
        If context Is Nothing OrElse context.Type = JTokenType.Null Then Fail("Run Connect-AzAccount to login.")
        Dim expires = DateTimeOffset.UtcNow.AddHours(1)
        ' The token is only Base64 text of account, tenant, resource type and expiry, not a signed
        ' token from Microsoft Entra ID as with the real cmdlet.
        Dim token = Convert.ToBase64String(Encoding.UTF8.GetBytes(context("account").ToString() & "|" & context("tenantId").ToString() & "|" & ResourceTypeName & "|" & expires.ToUnixTimeSeconds()))
        WriteObject(ToPS(New JObject From {{"Token", token}, {"ExpiresOn", expires}, {"TenantId", context("tenantId")}, {"UserId", context("account")}, {"Type", "Bearer"}}))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzSubscription")>
Public Class GetAzSubscription
    Inherits AzCmdlet

    <Parameter> Public Property TenantId As String
    <Parameter> Public Property SubscriptionId As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("subscriptions", "TenantId", TenantId, "Id", SubscriptionId))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzTenant")>
Public Class GetAzTenant
    Inherits AzCmdlet

    <Parameter(Position:=0)> Public Property TenantId As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("tenants", "Id", TenantId))
    End Sub
End Class

<Cmdlet(VerbsCommon.Select, "AzSubscription")>
Public Class SelectAzSubscription
    Inherits AzCmdlet

    <Parameter> Public Property SubscriptionId As String

    Protected Overrides Sub ProcessRecord()
        If Not Find("subscriptions", "Id", SubscriptionId).Any() Then Fail("Subscription " & SubscriptionId & " was not found.")
        WriteObject(ToPS(State(Sub(s) s("context")("subscriptionId") = SubscriptionId)("context")))
    End Sub
End Class

<Cmdlet(VerbsCommon.Set, "AzContext")>
Public Class SetAzContext
    Inherits AzCmdlet

    ''' <summary>
    ''' Scope is ignored here; in Azure PowerShell it picks whether the change lasts for the process
    ''' or user.
    ''' </summary>
    <Parameter> Public Property Scope As String
    <Parameter> Public Property Tenant As String
    <Parameter> Public Property Subscription As String

    Protected Overrides Sub ProcessRecord()
        If Not Find("subscriptions", "Id", Subscription, "TenantId", Tenant).Any() Then Fail("Subscription " & Subscription & " was not found in tenant " & Tenant & ".")
        WriteObject(ToPS(State(Sub(s)
                                   s("context")("tenantId") = Tenant
                                   s("context")("subscriptionId") = Subscription
                               End Sub)("context")))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzConfig")>
Public Class GetAzConfig
    Inherits AzCmdlet

    Protected Overrides Sub ProcessRecord()
        Emit(List("config"))
    End Sub
End Class
