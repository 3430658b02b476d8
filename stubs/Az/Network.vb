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

<Cmdlet(VerbsCommon.Get, "AzVirtualNetwork")>
Public Class GetAzVirtualNetwork
    Inherits AzCmdlet

    <Parameter> Public Property Name As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("virtualNetworks", "Name", Name))
    End Sub
End Class

' A new NIC takes the subnet's next free address and a MAC address of its own.
<Cmdlet(VerbsCommon.[New], "AzNetworkInterface")>
Public Class NewAzNetworkInterface
    Inherits AzCmdlet

    <Parameter> Public Property Name As String
    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property Location As String
    <Parameter> Public Property SubnetId As String
    <Parameter> Public Property Force As SwitchParameter

    Protected Overrides Sub ProcessRecord()
        Dim subnet = List("virtualNetworks").SelectMany(Function(n) n("Subnets").Cast(Of JObject)).FirstOrDefault(Function(s) String.Equals(CStr(s("Id")), SubnetId, StringComparison.OrdinalIgnoreCase))
        If subnet Is Nothing Then Fail("Subnet " & SubnetId & " was not found.")
        Dim prefix = CStr(subnet("AddressPrefix")(0)).Split("/"c)(0).Split("."c)
        Dim used = List("networkInterfaces").SelectMany(Function(n) n("IpConfigurations").Select(Function(c) CStr(c("PrivateIpAddress")))).ToList()
        ' The host part is the lowest of .4 to .253 not yet used. It is joined to the first three
        ' octets of the subnet's first prefix, so every subnet is treated as a /24, unlike Azure,
        ' which allocates across the whole prefix.
        Dim host = Enumerable.Range(4, 250).First(Function(h) Not used.Contains(prefix(0) & "." & prefix(1) & "." & prefix(2) & "." & h))
        Dim count = List("networkInterfaces").Count() + 1
        Dim nic As New JObject From {{"Name", Name}, {"ResourceGroupName", ResourceGroupName}, {"Location", Location}, {"Id", NewId(ResourceGroupName, "Microsoft.Network/networkInterfaces", Name)},
                                     {"MacAddress", "00-0D-3A-2B-" & (count \ 256).ToString("X2") & "-" & (count Mod 256).ToString("X2")},
                                     {"IpConfigurations", New JArray(New JObject From {{"Name", "ipconfig1"}, {"PrivateIpAddress", prefix(0) & "." & prefix(1) & "." & prefix(2) & "." & host}, {"Subnet", New JObject From {{"Id", SubnetId}}}})},
                                     {"VirtualMachine", Nothing}, {"ProvisioningState", "Succeeded"}}
        Add("networkInterfaces", nic)
        WriteObject(ToPS(nic))
    End Sub
End Class

<Cmdlet(VerbsCommon.Remove, "AzNetworkInterface")>
Public Class RemoveAzNetworkInterface
    Inherits AzCmdlet

    <Parameter> Public Property Name As String
    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property Force As SwitchParameter

    Protected Overrides Sub ProcessRecord()
        Remove("networkInterfaces", "Microsoft.Network/networkInterfaces/" & Name, Function(n) Named(n, ResourceGroupName, Name))
    End Sub
End Class
