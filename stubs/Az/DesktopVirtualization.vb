' Stand-in for Azure, for AVDManage: the Az.DesktopVirtualization cmdlets (host pools, their
' registration tokens and session hosts).

<Cmdlet(VerbsCommon.Get, "AzWvdRegistrationInfo")>
Public Class GetAzWvdRegistrationInfo
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property HostPoolName As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("hostPools", "ResourceGroupName", ResourceGroupName, "Name", HostPoolName).Select(Function(p) CType(p("RegistrationInfo"), JObject)))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzWvdSessionHost")>
Public Class GetAzWvdSessionHost
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property HostPoolName As String
    <Parameter> Public Property Name As String

    ' A session host's name is "pool/host"; -Name gives the host part.
    Protected Overrides Sub ProcessRecord()
        Emit(Find("sessionHosts", "ResourceGroupName", ResourceGroupName, "HostPoolName", HostPoolName, "Name", If(Name Is Nothing, Nothing, HostPoolName & "/" & Name)))
    End Sub
End Class
