' Stand-in for Azure, for AVDManage: Az.ManagedServiceIdentity and Az.Automation cmdlets, and
' Microsoft Graph's sign-in.

<Cmdlet(VerbsCommon.Get, "AzUserAssignedIdentity")>
Public Class GetAzUserAssignedIdentity
    Inherits AzCmdlet

    <Parameter> Public Property Name As String
    <Parameter> Public Property ResourceGroupName As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("identities", "Name", Name, "ResourceGroupName", ResourceGroupName))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzAutomationAccount")>
Public Class GetAzAutomationAccount
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property Name As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("automationAccounts", "ResourceGroupName", ResourceGroupName, "AutomationAccountName", Name))
    End Sub
End Class

' Accepts a token that Get-AzAccessToken issued for Microsoft Graph to the signed-in account.
<Cmdlet(VerbsCommunications.Connect, "MgGraph")>
Public Class ConnectMgGraph
    Inherits AzCmdlet

    <Parameter> Public Property AccessToken As Object

    Protected Overrides Sub ProcessRecord()
        Dim token = If(TypeOf AccessToken Is PSObject, CType(AccessToken, PSObject).BaseObject, AccessToken)
        If TypeOf token Is Security.SecureString Then token = New Net.NetworkCredential("", CType(token, Security.SecureString)).Password
        Dim parts = Text.Encoding.UTF8.GetString(Convert.FromBase64String(CStr(token))).Split("|"c)
        Dim context = State()("context")
        If parts.Length < 3 OrElse context.Type = JTokenType.Null OrElse parts(0) <> CStr(context("account")) OrElse parts(2) <> "MSGraph" Then Fail("Invalid access token for Microsoft Graph.")
        WriteObject(ToPS(New JObject From {{"Account", parts(0)}, {"TenantId", parts(1)}, {"AuthType", "UserProvidedAccessToken"}}))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzAutomationRunbook")>
Public Class GetAzAutomationRunbook
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property AutomationAccountName As String
    <Parameter> Public Property Name As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("runbooks", "ResourceGroupName", ResourceGroupName, "AutomationAccountName", AutomationAccountName, "Name", Name))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzAutomationSchedule")>
Public Class GetAzAutomationSchedule
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property AutomationAccountName As String
    <Parameter> Public Property Name As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("schedules", "ResourceGroupName", ResourceGroupName, "AutomationAccountName", AutomationAccountName, "Name", Name))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzAutomationScheduledRunbook")>
Public Class GetAzAutomationScheduledRunbook
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property AutomationAccountName As String
    <Parameter> Public Property JobScheduleId As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("jobSchedules", "ResourceGroupName", ResourceGroupName, "AutomationAccountName", AutomationAccountName, "JobScheduleId", JobScheduleId))
    End Sub
End Class
