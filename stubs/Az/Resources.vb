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

    ' A principal's assignments; for a group, those at its scope and those it inherits from the
    ' subscription.
    Protected Overrides Sub ProcessRecord()
        Dim found = Find("roleAssignments", "ObjectId", ObjectId)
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

    Protected Overrides Sub ProcessRecord()
        Emit(Find("applications", "DisplayName", DisplayName))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzResource")>
Public Class GetAzResource
    Inherits AzCmdlet

    <Parameter> <[Alias]("Id")> Public Property ResourceId As String
    <Parameter> Public Property ApiVersion As String

    ' Any resource of the state by its ID, with its type from the ID and itself as Properties.
    Protected Overrides Sub ProcessRecord()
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
