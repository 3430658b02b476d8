' Stand-in for Azure, for AVDManage: the Az.Network cmdlets (virtual networks, subnets, NICs).

<Cmdlet(VerbsCommon.Get, "AzNetworkInterface")>
Public Class GetAzNetworkInterface
    Inherits AzCmdlet

    <Parameter> Public Property ResourceId As String
    <Parameter> Public Property Name As String
    <Parameter> Public Property ResourceGroupName As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("networkInterfaces", "Id", ResourceId, "Name", Name, "ResourceGroupName", ResourceGroupName))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzVirtualNetworkSubnetConfig")>
Public Class GetAzVirtualNetworkSubnetConfig
    Inherits AzCmdlet

    <Parameter> Public Property ResourceId As String

    Protected Overrides Sub ProcessRecord()
        Emit(List("virtualNetworks").SelectMany(Function(n) n("Subnets").Cast(Of JObject)).Where(Function(s) String.Equals(CStr(s("Id")), ResourceId, StringComparison.OrdinalIgnoreCase)))
    End Sub
End Class
