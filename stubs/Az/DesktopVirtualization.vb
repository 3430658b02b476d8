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

' A new registration token for the host pool, valid until the given time.
<Cmdlet(VerbsCommon.[New], "AzWvdRegistrationInfo")>
Public Class NewAzWvdRegistrationInfo
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property HostPoolName As String
    <Parameter> Public Property ExpirationTime As DateTime

    Protected Overrides Sub ProcessRecord()
        Dim pool = Find("hostPools", "ResourceGroupName", ResourceGroupName, "Name", HostPoolName).FirstOrDefault()
        If pool Is Nothing Then Fail("Host pool " & HostPoolName & " was not found.")
        ' The token here is random base64 text, while the service issues a signed token. Any
        ' ExpirationTime is accepted, whereas the service allows only a limited span ahead.
        Dim info As New JObject From {{"ExpirationTime", ExpirationTime.ToUniversalTime()}, {"Token", Convert.ToBase64String(Security.Cryptography.RandomNumberGenerator.GetBytes(48))}, {"RegistrationTokenOperation", "Update"}}
        Change("hostPools", CStr(pool("Id")), Sub(p) p("RegistrationInfo") = info)
        WriteObject(ToPS(info))
    End Sub
End Class

<Cmdlet(VerbsData.Update, "AzWvdSessionHost")>
Public Class UpdateAzWvdSessionHost
    Inherits AzCmdlet

    <Parameter> Public Property HostPoolName As String
    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property Name As String
    <Parameter> Public Property AllowNewSession As Boolean
    <Parameter> Public Property Force As SwitchParameter

    Protected Overrides Sub ProcessRecord()
        Dim fullName = HostPoolName & "/" & Name
        If Not Find("sessionHosts", "ResourceGroupName", ResourceGroupName, "Name", fullName).Any() Then Fail("Session host " & fullName & " was not found.")
        State(Sub(s) CType(s("sessionHosts"), JArray).Cast(Of JObject).Where(Function(h) String.Equals(CStr(h("Name")), fullName, StringComparison.OrdinalIgnoreCase)).ToList().ForEach(Sub(h) h("AllowNewSession") = AllowNewSession))
        WriteObject(ToPS(Find("sessionHosts", "Name", fullName).First()))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzWvdHostPool")>
Public Class GetAzWvdHostPool
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("hostPools", "ResourceGroupName", ResourceGroupName))
    End Sub
End Class

<Cmdlet(VerbsCommon.Remove, "AzWvdSessionHost")>
Public Class RemoveAzWvdSessionHost
    Inherits AzCmdlet

    <Parameter> Public Property HostPoolName As String
    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property Name As String

    Protected Overrides Sub ProcessRecord()
        Dim fullName = HostPoolName & "/" & Name
        Remove("sessionHosts", fullName, Function(h) String.Equals(CStr(h("Name")), fullName, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(CStr(h("ResourceGroupName")), ResourceGroupName, StringComparison.OrdinalIgnoreCase))
    End Sub
End Class
