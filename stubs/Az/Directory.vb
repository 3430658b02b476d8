' Stand-in for the directories, for AVDManage: ActiveDirectory's computer objects (state kind
' adComputers) and Microsoft Graph's Entra ID devices (state kind devices).

' A computer object by its name or distinguished name; a missing one is an error.
<Cmdlet(VerbsCommon.Get, "ADComputer")>
Public Class GetADComputer
    Inherits AzCmdlet

    <Parameter> Public Property Identity As String

    Protected Overrides Sub ProcessRecord()
        Dim found = List("adComputers").Where(Function(c) String.Equals(CStr(c("Name")), Identity, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(CStr(c("DistinguishedName")), Identity, StringComparison.OrdinalIgnoreCase)).ToList()
        If found.Count = 0 Then WriteError(New ErrorRecord(New ItemNotFoundException("Cannot find an object with identity: '" & Identity & "'."), "ActiveDirectoryCmdlet", ErrorCategory.ObjectNotFound, Identity))
        Emit(found)
    End Sub
End Class

<Cmdlet(VerbsCommon.Remove, "ADObject", SupportsShouldProcess:=True)>
Public Class RemoveADObject
    Inherits AzCmdlet

    <Parameter> Public Property Identity As String
    <Parameter> Public Property Recursive As SwitchParameter

    Protected Overrides Sub ProcessRecord()
        If ShouldProcess(Identity) Then Remove("adComputers", Identity, Function(c) String.Equals(CStr(c("DistinguishedName")), Identity, StringComparison.OrdinalIgnoreCase))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "MgDevice")>
Public Class GetMgDevice
    Inherits AzCmdlet

    Protected Overrides Sub ProcessRecord()
        Emit(List("devices"))
    End Sub
End Class

<Cmdlet(VerbsCommon.Remove, "MgDevice")>
Public Class RemoveMgDevice
    Inherits AzCmdlet

    <Parameter> Public Property DeviceId As String

    Protected Overrides Sub ProcessRecord()
        Remove("devices", DeviceId, Function(d) String.Equals(CStr(d("Id")), DeviceId, StringComparison.OrdinalIgnoreCase))
    End Sub
End Class
