' Stand-in for Azure, for AVDManage: the Az.Resources cmdlets (locations, resource groups, role
' assignments, Entra applications).

<Cmdlet(VerbsCommon.Get, "AzLocation")>
Public Class GetAzLocation
    Inherits AzCmdlet

    Protected Overrides Sub ProcessRecord()
        Emit(List("locations"))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzResourceGroup")>
Public Class GetAzResourceGroup
    Inherits AzCmdlet

    <Parameter> Public Property Location As String
    <Parameter> Public Property Name As String

    Protected Overrides Sub ProcessRecord()
        Dim found = Find("resourceGroups", "Location", Location, "ResourceGroupName", Name)
        If Name IsNot Nothing AndAlso Not found.Any() Then Fail("Provided resource group does not exist.")
        Emit(found)
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzRoleAssignment")>
Public Class GetAzRoleAssignment
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property ObjectId As String
    <Parameter> Public Property SignInName As String
    <Parameter> Public Property ExpandPrincipalGroups As SwitchParameter

    ' A principal's assignments; for a group, those at its scope and those it inherits from the
    ' subscription.
    Protected Overrides Sub ProcessRecord()
        ' ExpandPrincipalGroups is ignored here, so assignments held through group membership are
        ' not returned, unlike the real cmdlet.
        Dim found = Find("roleAssignments", "ObjectId", ObjectId, "SignInName", SignInName)
        If ResourceGroupName IsNot Nothing Then
            Dim scope = CStr(Find("resourceGroups", "ResourceGroupName", ResourceGroupName).Single()("ResourceId"))
            found = found.Where(Function(a) scope.StartsWith(CStr(a("Scope")), StringComparison.OrdinalIgnoreCase))
        End If
        Emit(found)
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzADApplication")>
Public Class GetAzADApplication
    Inherits AzCmdlet

    <Parameter> Public Property DisplayName As String
    <Parameter> Public Property ApplicationId As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("applications", "DisplayName", DisplayName, "AppId", ApplicationId))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzResource")>
Public Class GetAzResource
    Inherits AzCmdlet

    <Parameter> <[Alias]("Id")> Public Property ResourceId As String
    <Parameter> Public Property ApiVersion As String

    ' Any resource of the state by its ID, with its type from the ID and itself as Properties.
    Protected Overrides Sub ProcessRecord()
        ' ApiVersion is ignored. The resource type is read from the ID's provider namespace and
        ' first type segment only.
        For Each kind In State().Properties().Where(Function(p) p.Value.Type = JTokenType.Array)
            For Each resource In kind.Value.OfType(Of JObject).Where(Function(r) String.Equals(CStr(r("Id")), ResourceId, StringComparison.OrdinalIgnoreCase))
                Dim parts = ResourceId.Split("/"c)
                Dim type = parts(6) & "/" & parts(7)
                WriteObject(ToPS(New JObject From {{"Name", parts.Last()}, {"ResourceGroupName", parts(4)}, {"ResourceType", type}, {"Type", type},
                                                   {"ResourceId", resource("Id")}, {"Location", resource("Location")}, {"Properties", resource}}))
            Next
        Next
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzADServicePrincipal")>
Public Class GetAzADServicePrincipal
    Inherits AzCmdlet

    <Parameter> Public Property DisplayName As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("servicePrincipals", "DisplayName", DisplayName))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzADAppFederatedCredential")>
Public Class GetAzADAppFederatedCredential
    Inherits AzCmdlet

    <Parameter> Public Property ApplicationObjectId As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("federatedCredentials", "ApplicationObjectId", ApplicationObjectId))
    End Sub
End Class

<Cmdlet(VerbsCommon.[New], "AzRoleAssignment")>
Public Class NewAzRoleAssignment
    Inherits AzCmdlet

    <Parameter> Public Property ObjectId As String
    <Parameter> Public Property ObjectType As String
    <Parameter> Public Property Scope As String
    <Parameter> Public Property RoleDefinitionName As String
    <Parameter> Public Property ApplicationId As String
    <Parameter> Public Property ResourceGroupName As String

    ' The principal is given by its object ID, or as a service principal by its application ID.
    Protected Overrides Sub ProcessRecord()
        ' An ApplicationId with no matching service principal falls back to ObjectId here, where
        ' the real cmdlet reports an error.
        Dim principal = If(ApplicationId Is Nothing, Nothing, Find("servicePrincipals", "AppId", ApplicationId).FirstOrDefault())
        Dim id = If(principal Is Nothing, ObjectId, CStr(principal("Id")))
        Dim at = If(Scope, CStr(Find("resourceGroups", "ResourceGroupName", ResourceGroupName).First()("ResourceId")))
        If Find("roleAssignments", "ObjectId", id, "Scope", at, "RoleDefinitionName", RoleDefinitionName).Any() Then Fail("The role assignment already exists.")
        ' ObjectType is taken from the parameter or defaults to ServicePrincipal, while the real
        ' cmdlet reports the type the directory holds for the principal.
        Dim assignment As New JObject From {{"Scope", at}, {"DisplayName", principal?("DisplayName")}, {"SignInName", Nothing}, {"ObjectId", id},
                                            {"ObjectType", If(ObjectType, "ServicePrincipal")}, {"RoleDefinitionName", RoleDefinitionName}}
        Add("roleAssignments", assignment)
        WriteObject(ToPS(assignment))
    End Sub
End Class

<Cmdlet(VerbsCommon.Remove, "AzRoleAssignment")>
Public Class RemoveAzRoleAssignment
    Inherits AzCmdlet

    <Parameter(ValueFromPipeline:=True)> Public Property InputObject As PSObject

    Protected Overrides Sub ProcessRecord()
        Dim given = CType(FromPS(InputObject), JObject)
        Remove("roleAssignments", CStr(given("RoleDefinitionName")) & " at " & CStr(given("Scope")),
               Function(a) CStr(a("ObjectId")) = CStr(given("ObjectId")) AndAlso CStr(a("Scope")) = CStr(given("Scope")) AndAlso CStr(a("RoleDefinitionName")) = CStr(given("RoleDefinitionName")))
    End Sub
End Class

' Registers an application with its service principal and a first client secret.
<Cmdlet(VerbsCommon.[New], "AzADServicePrincipal")>
Public Class NewAzADServicePrincipal
    Inherits AzCmdlet

    <Parameter> Public Property DisplayName As String

    Protected Overrides Sub ProcessRecord()
        Dim appId = Guid.NewGuid().ToString()
        Add("applications", New JObject From {{"DisplayName", DisplayName}, {"Id", Guid.NewGuid().ToString()}, {"AppId", appId}, {"CreatedDateTime", DateTime.UtcNow}, {"SignInAudience", "AzureADMyOrg"},
                                              {"PasswordCredentials", New JArray(New JObject From {{"KeyId", Guid.NewGuid().ToString()}, {"StartDateTime", DateTime.UtcNow}, {"EndDateTime", DateTime.UtcNow.AddYears(1)}})}})
        ' The returned principal carries no password credential or secret text. The real cmdlet
        ' returns the first secret in the principal's PasswordCredentials.
        Dim principal As New JObject From {{"DisplayName", DisplayName}, {"Id", Guid.NewGuid().ToString()}, {"AppId", appId}}
        Add("servicePrincipals", principal)
        WriteObject(ToPS(principal))
    End Sub
End Class

<Cmdlet(VerbsCommon.Remove, "AzADAppCredential")>
Public Class RemoveAzADAppCredential
    Inherits AzCmdlet

    <Parameter(ValueFromPipeline:=True)> Public Property ApplicationObject As PSObject

    Protected Overrides Sub ProcessRecord()
        Change("applications", CStr(CType(FromPS(ApplicationObject), JObject)("Id")), Sub(a) a("PasswordCredentials") = New JArray)
    End Sub
End Class

' Removes the application, its service principal and its federated credentials.
<Cmdlet(VerbsCommon.Remove, "AzADApplication")>
Public Class RemoveAzADApplication
    Inherits AzCmdlet

    <Parameter> Public Property ApplicationId As String

    Protected Overrides Sub ProcessRecord()
        Dim app = Find("applications", "AppId", ApplicationId).FirstOrDefault()
        If app Is Nothing Then Fail("Application with AppId " & ApplicationId & " was not found.")
        Remove("applications", ApplicationId, Function(a) CStr(a("AppId")) = ApplicationId)
        Remove("servicePrincipals", ApplicationId, Function(p) CStr(p("AppId")) = ApplicationId)
        State(Sub(s) CType(s("federatedCredentials"), JArray).Cast(Of JObject).Where(Function(c) CStr(c("ApplicationObjectId")) = CStr(app("Id"))).ToList().ForEach(Sub(c) c.Remove()))
    End Sub
End Class

<Cmdlet(VerbsCommon.[New], "AzADAppFederatedCredential")>
Public Class NewAzADAppFederatedCredential
    Inherits AzCmdlet

    <Parameter> Public Property ApplicationObjectId As String
    <Parameter> Public Property Audience As String
    <Parameter> Public Property Issuer As String
    <Parameter> Public Property Subject As String
    <Parameter> Public Property Name As String

    Protected Overrides Sub ProcessRecord()
        If Not Find("applications", "Id", ApplicationObjectId).Any() Then Fail("Application " & ApplicationObjectId & " was not found.")
        Dim credential As New JObject From {{"Name", Name}, {"Id", Guid.NewGuid().ToString()}, {"ApplicationObjectId", ApplicationObjectId}, {"Issuer", Issuer}, {"Subject", Subject}, {"Audience", New JArray(Audience)}}
        Add("federatedCredentials", credential)
        WriteObject(ToPS(credential))
    End Sub
End Class

<Cmdlet(VerbsCommon.Remove, "AzADAppFederatedCredential")>
Public Class RemoveAzADAppFederatedCredential
    Inherits AzCmdlet

    <Parameter> Public Property ApplicationObjectId As String
    <Parameter> Public Property FederatedCredentialId As String

    Protected Overrides Sub ProcessRecord()
        Remove("federatedCredentials", FederatedCredentialId, Function(c) CStr(c("ApplicationObjectId")) = ApplicationObjectId AndAlso CStr(c("Id")) = FederatedCredentialId)
    End Sub
End Class
