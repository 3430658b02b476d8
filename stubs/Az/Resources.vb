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

    ' The assignments at the group's scope and those it inherits from the subscription.
    Protected Overrides Sub ProcessRecord()
        Dim scope = CStr(Find("resourceGroups", "ResourceGroupName", ResourceGroupName).Single()("ResourceId"))
        Emit(List("roleAssignments").Where(Function(a) scope.StartsWith(CStr(a("Scope")), StringComparison.OrdinalIgnoreCase)))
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
