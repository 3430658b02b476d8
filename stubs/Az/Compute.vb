' Stand-in for Azure, for AVDManage: the Az.Compute cmdlets (VMs, scale sets, snapshots, images,
' VM sizes). Scripts meant to run on a VM are recorded on it, not run.

<Cmdlet(VerbsCommon.Get, "AzVM")>
Public Class GetAzVM
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property Name As String
    <Parameter> Public Property Location As String
    ''' <summary>
    ''' -Status is ignored here; the real cmdlet then returns each VM's instance view with its power
    ''' and provisioning statuses.
    ''' </summary>
    <Parameter> Public Property Status As SwitchParameter

    Protected Overrides Sub ProcessRecord()
        Emit(Find("virtualMachines", "ResourceGroupName", ResourceGroupName, "Name", Name, "Location", Location))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzVmss")>
Public Class GetAzVmss
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property VMScaleSetName As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("scaleSets", "ResourceGroupName", ResourceGroupName, "Name", VMScaleSetName))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzSnapshot")>
Public Class GetAzSnapshot
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> <[Alias]("Name")> Public Property SnapshotName As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("snapshots", "ResourceGroupName", ResourceGroupName, "Name", SnapshotName))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzImage")>
Public Class GetAzImage
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> <[Alias]("ImageName")> Public Property Name As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("images", "ResourceGroupName", ResourceGroupName, "Name", Name))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzComputeResourceSku")>
Public Class GetAzComputeResourceSku
    Inherits AzCmdlet

    <Parameter> Public Property Location As String

    Protected Overrides Sub ProcessRecord()
        Emit(List("resourceSkus").Where(Function(s) Location Is Nothing OrElse s("Locations").Any(Function(l) String.Equals(CStr(l), Location, StringComparison.OrdinalIgnoreCase))))
    End Sub
End Class

<Cmdlet(VerbsCommon.Set, "AzVMRunCommand")>
Public Class SetAzVMRunCommand
    Inherits AzCmdlet

    ''' <summary>
    ''' AsyncExecution and Location are ignored here; with AsyncExecution the real cmdlet returns
    ''' before the script finishes.
    ''' </summary>
    <Parameter> Public Property AsyncExecution As SwitchParameter
    <Parameter> Public Property RunCommandName As String
    <Parameter> Public Property VMName As String
    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property Location As String
    <Parameter> Public Property SourceScript As String

    Protected Overrides Sub ProcessRecord()
        Dim vm = Find("virtualMachines", "ResourceGroupName", ResourceGroupName, "Name", VMName).FirstOrDefault()
        If vm Is Nothing Then Fail("The Resource 'Microsoft.Compute/virtualMachines/" & VMName & "' under resource group '" & ResourceGroupName & "' was not found.")
        Dim command As New JObject From {{"Name", RunCommandName}, {"Source", New JObject From {{"Script", SourceScript}}}, {"ProvisioningState", "Succeeded"}}
        State(Sub(s) RecordOn(s, "virtualMachines", vm, command))
        WriteObject(ToPS(command))
    End Sub

    ' Adds a run command to the resource's RunCommands.
    Friend Shared Sub RecordOn(s As JObject, kind As String, target As JObject, command As JObject)
        Dim stored = CType(s(kind), JArray).Cast(Of JObject).First(Function(o) CStr(o("Id")) = CStr(target("Id")))
        If stored("RunCommands") Is Nothing Then stored("RunCommands") = New JArray
        CType(stored("RunCommands"), JArray).Add(command)
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzVmssVM")>
Public Class GetAzVmssVM
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property VMScaleSetName As String
    <Parameter> Public Property InstanceId As String
    <Parameter> Public Property InstanceView As SwitchParameter

    ' With -InstanceView, each instance's statuses as Azure reports them, from its state.
    Protected Overrides Sub ProcessRecord()
        For Each vm In Find("scaleSetVMs", "ResourceGroupName", ResourceGroupName, "VMScaleSetName", VMScaleSetName, "InstanceId", InstanceId)
            If InstanceView Then vm("InstanceView") = New JObject From {{"Statuses", New JArray(
                New JObject From {{"Code", "ProvisioningState/" & CStr(vm("ProvisioningState")).ToLower()}, {"DisplayStatus", "Provisioning " & CStr(vm("ProvisioningState")).ToLower()}},
                New JObject From {{"Code", "PowerState/" & CStr(vm("PowerState")).Replace("VM ", "")}, {"DisplayStatus", vm("PowerState")}})}}
            WriteObject(ToPS(vm))
        Next
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzVMImage")>
Public Class GetAzVMImage
    Inherits AzCmdlet

    <Parameter> Public Property PublisherName As String
    <Parameter> Public Property Location As String
    <Parameter> Public Property Offer As String
    <Parameter> Public Property Skus As String

    ' The marketplace versions of an image, oldest first, as Azure lists them.
    Protected Overrides Sub ProcessRecord()
        Emit(Find("vmImages", "PublisherName", PublisherName, "Offer", Offer, "Skus", Skus).Where(Function(i) i("Locations").Any(Function(l) String.Equals(CStr(l), Location, StringComparison.OrdinalIgnoreCase))).OrderBy(Function(i) Version.Parse(CStr(i("Version")))))
    End Sub
End Class

' Start, stop, restart, update, re-deploy, re-image and remove a scale set's instances ("*" for all): a Uniform set's own instances,
' or the VMs of a Flexible one.
Public MustInherit Class VmssPowerCmdlet
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property VMScaleSetName As String
    <Parameter> Public Property InstanceId As String()

    Protected Sub Power(powerState As String)
        ForInstances(Sub(vm, vmss) vm("PowerState") = powerState)
    End Sub

    ' Changes each chosen instance, given with its scale set.
    Protected Sub ForInstances(change As Action(Of JObject, JObject))
        Dim vmss = ScaleSet()
        State(Sub(s) Chosen(s, vmss).ForEach(Sub(vm) change(vm, vmss)))
        WriteObject(ToPS(New JObject From {{"Status", "Succeeded"}, {"StartTime", DateTime.UtcNow}}))
    End Sub

    Protected Function ScaleSet() As JObject
        Dim vmss = Find("scaleSets", "ResourceGroupName", ResourceGroupName, "Name", VMScaleSetName).FirstOrDefault()
        If vmss Is Nothing Then Fail("The Resource 'Microsoft.Compute/virtualMachineScaleSets/" & VMScaleSetName & "' under resource group '" & ResourceGroupName & "' was not found.")
        Return vmss
    End Function

    ' The scale set's instances in the state that InstanceId names: instance IDs of a Uniform
    ' set, VM names of a Flexible one; all when none or "*" is given.
    Protected Function Chosen(s As JObject, vmss As JObject) As List(Of JObject)
        Dim key = If(CStr(vmss("OrchestrationMode")) = "Flexible", "Name", "InstanceId")
        Return NewAzVmss.Instances(s, vmss).Where(Function(v) InstanceId Is Nothing OrElse InstanceId.Contains("*") OrElse InstanceId.Contains(CStr(v(key)))).ToList()
    End Function
End Class

<Cmdlet(VerbsLifecycle.Start, "AzVmss")>
Public Class StartAzVmss
    Inherits VmssPowerCmdlet

    Protected Overrides Sub ProcessRecord()
        Power("VM running")
    End Sub
End Class

<Cmdlet(VerbsLifecycle.Stop, "AzVmss")>
Public Class StopAzVmss
    Inherits VmssPowerCmdlet

    ''' <summary>
    ''' Force is ignored here; the real cmdlet uses it to skip the confirmation prompt, which this
    ''' stub never shows.
    ''' </summary>
    <Parameter> Public Property Force As SwitchParameter

    Protected Overrides Sub ProcessRecord()
        Power("VM deallocated")
    End Sub
End Class

<Cmdlet(VerbsLifecycle.Restart, "AzVmss")>
Public Class RestartAzVmss
    Inherits VmssPowerCmdlet

    Protected Overrides Sub ProcessRecord()
        Power("VM running")
    End Sub
End Class

' Brings instances to the scale set's current model (image included).
<Cmdlet(VerbsData.Update, "AzVmssInstance")>
Public Class UpdateAzVmssInstance
    Inherits VmssPowerCmdlet

    Protected Overrides Sub ProcessRecord()
        ForInstances(Sub(vm, vmss)
                         vm("LatestModelApplied") = True
                         vm("StorageProfile")("ImageReference") = vmss.SelectToken("VirtualMachineProfile.StorageProfile.ImageReference").DeepClone()
                     End Sub)
        WriteObject(ToPS(New JObject From {{"Status", "Succeeded"}}))
    End Sub
End Class

' -ReDeploy moves instances to new hosts and -ReImage rebuilds their OS disks; both leave them
' running.
<Cmdlet(VerbsCommon.Set, "AzVmss")>
Public Class SetAzVmss
    Inherits VmssPowerCmdlet

    <Parameter> Public Property ReDeploy As SwitchParameter
    <Parameter> Public Property ReImage As SwitchParameter

    Protected Overrides Sub ProcessRecord()
        ForInstances(Sub(vm, vmss)
                         vm("PowerState") = "VM running"
                         If ReImage Then vm("ReimagedTime") = DateTime.UtcNow
                     End Sub)
        WriteObject(ToPS(New JObject From {{"Status", "Succeeded"}}))
    End Sub
End Class

' A script for a Uniform scale set's instance: recorded on the instance, not run.
<Cmdlet(VerbsLifecycle.Invoke, "AzVmssVMRunCommand")>
Public Class InvokeAzVmssVMRunCommand
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property VMScaleSetName As String
    <Parameter> Public Property InstanceId As String
    <Parameter> Public Property CommandId As String
    <Parameter> Public Property ScriptString As String

    Protected Overrides Sub ProcessRecord()
        Dim instance = Find("scaleSetVMs", "ResourceGroupName", ResourceGroupName, "VMScaleSetName", VMScaleSetName, "InstanceId", InstanceId).FirstOrDefault()
        If instance Is Nothing Then Fail("Instance " & InstanceId & " of scale set " & VMScaleSetName & " was not found.")
        Dim command As New JObject From {{"Name", CommandId}, {"Source", New JObject From {{"Script", ScriptString}}}, {"ProvisioningState", "Succeeded"}}
        State(Sub(s) SetAzVMRunCommand.RecordOn(s, "scaleSetVMs", instance, command))
        ' Value is always empty here; the real cmdlet returns the script's output and error
        ' streams in it.
        WriteObject(ToPS(New JObject From {{"Status", "Succeeded"}, {"Value", New JArray}}))
    End Sub
End Class
