' Stand-in for Azure, for AVDManage: the Az.Compute cmdlets that build, run and change virtual
' machines, their disks, snapshots and images. Configuration cmdlets build up the object that
' New-AzVM, New-AzSnapshot, New-AzImage and New-AzDisk receive.

' The base of the cmdlets that change a configuration object handed in with -VM or -Image.
Public MustInherit Class ConfigCmdlet
    Inherits AzCmdlet

    Protected MustOverride Sub Change(config As JObject)

    ' Changes the object handed in itself, as Azure PowerShell does, so a script that does not
    ' assign the result still sees the change; and passes it on.
    Protected Sub Emit(config As Object)
        Dim json = CType(FromPS(config), JObject)
        Change(json)
        Dim target = CType(config, PSObject)
        For Each p In json.Properties()
            If target.Properties(p.Name) Is Nothing Then
                target.Properties.Add(New PSNoteProperty(p.Name, ToPS(p.Value, p.Name)))
            Else
                target.Properties(p.Name).Value = ToPS(p.Value, p.Name)
            End If
        Next
        WriteObject(target)
    End Sub

    ' The list of a property, made where it is missing.
    Protected Shared Function Items(config As JObject, name As String) As JArray
        If config(name) Is Nothing OrElse config(name).Type <> JTokenType.Array Then config(name) = New JArray
        Return CType(config(name), JArray)
    End Function

    ' The object at a path of properties, made where it is missing.
    Friend Shared Function Part(config As JObject, ParamArray path() As String) As JObject
        For Each name In path
            If config(name) Is Nothing OrElse config(name).Type <> JTokenType.Object Then config(name) = New JObject
            config = CType(config(name), JObject)
        Next
        Return config
    End Function
End Class

<Cmdlet(VerbsCommon.[New], "AzVMConfig")>
Public Class NewAzVMConfig
    Inherits AzCmdlet

    <Parameter> Public Property VMName As String
    <Parameter> Public Property VMSize As String

    Protected Overrides Sub ProcessRecord()
        WriteObject(ToPS(New JObject From {{"Name", VMName}, {"HardwareProfile", New JObject From {{"VmSize", VMSize}}},
                                           {"StorageProfile", New JObject}, {"NetworkProfile", New JObject From {{"NetworkInterfaces", New JArray}}}}))
    End Sub
End Class

<Cmdlet(VerbsCommon.Set, "AzVMSecurityProfile")>
Public Class SetAzVMSecurityProfile
    Inherits ConfigCmdlet

    <Parameter> Public Property VM As Object
    <Parameter> Public Property SecurityType As String

    Protected Overrides Sub ProcessRecord()
        Emit(VM)
    End Sub

    Protected Overrides Sub Change(config As JObject)
        config("SecurityProfile") = If(String.IsNullOrEmpty(SecurityType), Nothing, New JObject From {{"SecurityType", SecurityType}})
    End Sub
End Class

<Cmdlet(VerbsCommon.Set, "AzVMSourceImage")>
Public Class SetAzVMSourceImage
    Inherits ConfigCmdlet

    <Parameter> Public Property VM As Object
    <Parameter> Public Property PublisherName As String
    <Parameter> Public Property Offer As String
    <Parameter> Public Property Skus As String
    <Parameter> Public Property Version As String
    <Parameter> Public Property Id As String

    Protected Overrides Sub ProcessRecord()
        Emit(VM)
    End Sub

    Protected Overrides Sub Change(config As JObject)
        Part(config, "StorageProfile")("ImageReference") = If(Id IsNot Nothing, New JObject From {{"Id", Id}},
            New JObject From {{"Publisher", PublisherName}, {"Offer", Offer}, {"Sku", Skus}, {"Version", Version}})
    End Sub
End Class

<Cmdlet(VerbsCommon.Set, "AzVMOperatingSystem")>
Public Class SetAzVMOperatingSystem
    Inherits ConfigCmdlet

    <Parameter> Public Property VM As Object
    <Parameter> Public Property Windows As SwitchParameter
    <Parameter> Public Property ComputerName As String
    <Parameter> Public Property ProvisionVMAgent As SwitchParameter
    <Parameter> Public Property Credential As PSCredential

    Protected Overrides Sub ProcessRecord()
        Emit(VM)
    End Sub

    Protected Overrides Sub Change(config As JObject)
        ' Set-AzVMOperatingSystem also stores the credential's password and a Windows
        ' configuration that includes ProvisionVMAgent, but this stub keeps only the computer name
        ' and user name and ignores -Windows and -ProvisionVMAgent.
        config("OSProfile") = New JObject From {{"ComputerName", ComputerName}, {"AdminUsername", Credential.UserName}}
    End Sub
End Class

<Cmdlet(VerbsCommon.Add, "AzVMNetworkInterface")>
Public Class AddAzVMNetworkInterface
    Inherits ConfigCmdlet

    <Parameter> Public Property VM As Object
    <Parameter> Public Property Id As String
    <Parameter> Public Property DeleteOption As String

    Protected Overrides Sub ProcessRecord()
        Emit(VM)
    End Sub

    Protected Overrides Sub Change(config As JObject)
        Items(Part(config, "NetworkProfile"), "NetworkInterfaces").Add(New JObject From {{"Id", Id}, {"DeleteOption", DeleteOption}})
    End Sub
End Class

<Cmdlet(VerbsCommon.Set, "AzVMOSDisk")>
Public Class SetAzVMOSDisk
    Inherits ConfigCmdlet

    <Parameter> Public Property VM As Object
    <Parameter> <[Alias]("DiskName")> Public Property Name As String
    <Parameter> Public Property ManagedDiskId As String
    <Parameter> Public Property CreateOption As String
    <Parameter> Public Property Caching As String
    <Parameter> Public Property Windows As SwitchParameter
    <Parameter> Public Property DeleteOption As String
    <Parameter> Public Property StorageAccountType As String
    <Parameter> Public Property DiffDiskSetting As String
    <Parameter> Public Property DiffDiskPlacement As String

    Protected Overrides Sub ProcessRecord()
        Emit(VM)
    End Sub

    ' Sets what is given and keeps the rest of the OS disk.
    Protected Overrides Sub Change(config As JObject)
        Dim disk = Part(config, "StorageProfile", "OsDisk")
        If Name IsNot Nothing Then disk("Name") = Name
        If CreateOption IsNot Nothing Then disk("CreateOption") = CreateOption
        If Caching IsNot Nothing Then disk("Caching") = Caching
        If Windows Then disk("OsType") = "Windows"
        If DeleteOption IsNot Nothing Then disk("DeleteOption") = DeleteOption
        If DiffDiskSetting IsNot Nothing Then disk("DiffDiskSettings") = New JObject From {{"Option", DiffDiskSetting}, {"Placement", DiffDiskPlacement}}
        If ManagedDiskId IsNot Nothing Then Part(disk, "ManagedDisk")("Id") = ManagedDiskId
        If StorageAccountType IsNot Nothing Then Part(disk, "ManagedDisk")("StorageAccountType") = StorageAccountType
    End Sub
End Class

<Cmdlet(VerbsCommon.Set, "AzVMBootDiagnostic")>
Public Class SetAzVMBootDiagnostic
    Inherits ConfigCmdlet

    <Parameter> Public Property VM As Object
    <Parameter> Public Property Disable As SwitchParameter

    Protected Overrides Sub ProcessRecord()
        Emit(VM)
    End Sub

    Protected Overrides Sub Change(config As JObject)
        config("DiagnosticsProfile") = New JObject From {{"BootDiagnostics", New JObject From {{"Enabled", Not Disable.IsPresent}}}}
    End Sub
End Class

' Creates the VM from its configuration: running, with an OS disk made from its image or the
' disk it attaches.
<Cmdlet(VerbsCommon.[New], "AzVM")>
Public Class NewAzVM
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property Location As String
    <Parameter> Public Property VM As Object
    <Parameter> Public Property DisableBginfoExtension As SwitchParameter

    Protected Overrides Sub ProcessRecord()
        Dim vm = CType(FromPS(Me.VM), JObject)
        Dim name = CStr(vm("Name"))
        If Find("virtualMachines", "ResourceGroupName", ResourceGroupName, "Name", name).Any() Then Fail("A virtual machine named " & name & " already exists.")
        Dim id = NewId(ResourceGroupName, "Microsoft.Compute/virtualMachines", name)
        Dim disk = CType(vm.SelectToken("StorageProfile.OsDisk"), JObject)
        If disk Is Nothing Then
            disk = New JObject
            CType(vm("StorageProfile"), JObject)("OsDisk") = disk
        End If
        If disk("Name") Is Nothing Then disk("Name") = name & "_OsDisk_1"
        If disk("Caching") Is Nothing Then disk("Caching") = "ReadWrite"
        disk("OsType") = "Windows"
        ' Only an ID the VM holds is looked up: Find would take a missing one for any.
        Dim imageId = CStr(vm.SelectToken("StorageProfile.ImageReference.Id")), attachedId = CStr(disk.SelectToken("ManagedDisk.Id"))
        Dim image = If(imageId Is Nothing, Nothing, Find("images", "Id", imageId).FirstOrDefault())
        Dim attached = If(attachedId Is Nothing, Nothing, Find("disks", "Id", attachedId).FirstOrDefault())
        disk("DiskSizeGB") = If(attached?("DiskSizeGB"), If(image?.SelectToken("StorageProfile.OsDisk.DiskSizeGB"), 127))
        If disk("DiffDiskSettings") Is Nothing AndAlso attached Is Nothing Then
            Dim sku = If(CStr(disk.SelectToken("ManagedDisk.StorageAccountType")), "Premium_LRS")
            Dim diskId = NewId(ResourceGroupName, "Microsoft.Compute/disks", CStr(disk("Name")))
            disk("ManagedDisk") = New JObject From {{"Id", diskId}, {"StorageAccountType", sku}}
            Add("disks", New JObject From {{"Name", disk("Name")}, {"ResourceGroupName", ResourceGroupName}, {"Location", Location}, {"Id", diskId},
                                           {"DiskSizeGB", disk("DiskSizeGB")}, {"OsType", "Windows"}, {"HyperVGeneration", "V2"}, {"Sku", New JObject From {{"Name", sku}}},
                                           {"TimeCreated", DateTime.UtcNow}, {"ProvisioningState", "Succeeded"}, {"ManagedBy", id}})
        ElseIf attached IsNot Nothing Then
            Change("disks", CStr(attached("Id")), Sub(d) d("ManagedBy") = id)
        End If
        If vm.SelectToken("StorageProfile.DiskControllerType") Is Nothing Then CType(vm("StorageProfile"), JObject)("DiskControllerType") = "SCSI"
        For Each nic In vm.SelectTokens("NetworkProfile.NetworkInterfaces[*].Id").ToList()
            Change("networkInterfaces", CStr(nic), Sub(n) n("VirtualMachine") = New JObject From {{"Id", id}})
        Next
        vm("ResourceGroupName") = ResourceGroupName
        vm("Location") = Location
        vm("Id") = id
        vm("Type") = "Microsoft.Compute/virtualMachines"
        vm("ProvisioningState") = "Succeeded"
        vm("PowerState") = "VM running"
        vm("TimeCreated") = DateTime.UtcNow
        ' Every VM gets HyperVGeneration V2 here, whereas in Azure the generation follows the
        ' image or disk the VM is made from.
        vm("HyperVGeneration") = "V2"
        ' Extensions start empty even without -DisableBginfoExtension, which this stub ignores,
        ' whereas New-AzVM installs the BGInfo extension on a Windows VM unless that switch is
        ' given.
        vm("Extensions") = New JArray
        Add("virtualMachines", vm)
        WriteObject(ToPS(New JObject From {{"IsSuccessStatusCode", True}, {"StatusCode", "OK"}}))
    End Sub
End Class

<Cmdlet(VerbsCommon.Set, "AzVMExtension")>
Public Class SetAzVMExtension
    Inherits AzCmdlet

    <Parameter> Public Property Name As String
    <Parameter> Public Property VMName As String
    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property Publisher As String
    <Parameter> <[Alias]("Type")> Public Property ExtensionType As String
    <Parameter> Public Property TypeHandlerVersion As String
    <Parameter> Public Property Settings As Hashtable
    <Parameter> Public Property ProtectedSettings As Hashtable

    ' The extension is recorded on the VM with its settings; its command is not run.
    Protected Overrides Sub ProcessRecord()
        Dim vm = Find("virtualMachines", "ResourceGroupName", ResourceGroupName, "Name", VMName).FirstOrDefault()
        If vm Is Nothing Then Fail("The Resource 'Microsoft.Compute/virtualMachines/" & VMName & "' under resource group '" & ResourceGroupName & "' was not found.")
        Change("virtualMachines", CStr(vm("Id")), Sub(v)
                                                      Dim extensions = CType(v("Extensions"), JArray)
                                                      extensions.Where(Function(x) CStr(x("Name")) = Name).ToList().ForEach(Sub(x) x.Remove())
                                                      extensions.Add(New JObject From {{"Name", Name}, {"Publisher", Publisher}, {"VirtualMachineExtensionType", ExtensionType}, {"TypeHandlerVersion", TypeHandlerVersion},
                                                                                       {"ProvisioningState", "Succeeded"}, {"Settings", FromPS(Settings)}, {"ProtectedSettings", FromPS(ProtectedSettings)}})
                                                  End Sub)
        WriteObject(ToPS(New JObject From {{"IsSuccessStatusCode", True}, {"StatusCode", "OK"}}))
    End Sub
End Class

' Start, stop and restart a VM by its ID.
Public MustInherit Class PowerCmdlet
    Inherits AzCmdlet

    <Parameter> <[Alias]("ResourceId")> Public Property Id As String

    Protected Sub Power(state As String)
        If Not Find("virtualMachines", "Id", Id).Any() Then Fail("The Resource '" & Id & "' was not found.")
        Change("virtualMachines", Id, Sub(v) v("PowerState") = state)
        WriteObject(ToPS(New JObject From {{"Status", "Succeeded"}, {"StartTime", DateTime.UtcNow}}))
    End Sub
End Class

<Cmdlet(VerbsLifecycle.Start, "AzVM")>
Public Class StartAzVM
    Inherits PowerCmdlet

    Protected Overrides Sub ProcessRecord()
        Power("VM running")
    End Sub
End Class

<Cmdlet(VerbsLifecycle.Stop, "AzVM")>
Public Class StopAzVM
    Inherits PowerCmdlet

    <Parameter> Public Property Force As SwitchParameter

    Protected Overrides Sub ProcessRecord()
        Power("VM deallocated")
    End Sub
End Class

<Cmdlet(VerbsLifecycle.Restart, "AzVM")>
Public Class RestartAzVM
    Inherits PowerCmdlet

    Protected Overrides Sub ProcessRecord()
        Power("VM running")
    End Sub
End Class

<Cmdlet(VerbsCommon.Remove, "AzVM")>
Public Class RemoveAzVM
    Inherits AzCmdlet

    <Parameter> Public Property Name As String
    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property Force As SwitchParameter

    ' The VM goes with the OS disk and NICs it was given with DeleteOption Delete; the others
    ' stay, as Azure detaches them, no longer attached.
    Protected Overrides Sub ProcessRecord()
        Dim vm = Find("virtualMachines", "ResourceGroupName", ResourceGroupName, "Name", Name).FirstOrDefault()
        Remove("virtualMachines", "Microsoft.Compute/virtualMachines/" & Name, Function(v) Named(v, ResourceGroupName, Name))
        Dim deleted = vm.SelectTokens("StorageProfile.OsDisk").Concat(vm.SelectTokens("NetworkProfile.NetworkInterfaces[*]")).Where(Function(r) CStr(r("DeleteOption")) = "Delete").
            Select(Function(r) CStr(If(r.SelectToken("ManagedDisk.Id"), r("Id")))).ToList()
        State(Sub(s)
                  For Each attached In s.SelectTokens("$.disks[?(@.ManagedBy)]").Concat(s.SelectTokens("$.networkInterfaces[?(@.VirtualMachine)]")).Cast(Of JObject).ToList()
                      If Not String.Equals(CStr(If(attached("ManagedBy"), attached.SelectToken("VirtualMachine.Id"))), CStr(vm("Id")), StringComparison.OrdinalIgnoreCase) Then Continue For
                      If deleted.Contains(CStr(attached("Id")), StringComparer.OrdinalIgnoreCase) Then
                          attached.Remove()
                      Else
                          attached(If(attached("ManagedBy") IsNot Nothing, "ManagedBy", "VirtualMachine")) = Nothing
                      End If
                  Next
              End Sub)
        WriteObject(ToPS(New JObject From {{"Status", "Succeeded"}}))
    End Sub
End Class

<Cmdlet(VerbsCommon.Set, "AzVM")>
Public Class SetAzVM
    Inherits AzCmdlet

    <Parameter> Public Property Name As String
    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property Generalized As SwitchParameter
    <Parameter> Public Property ReDeploy As SwitchParameter

    ' -Generalized marks a stopped VM generalized; -ReDeploy moves it to a new host, running.
    Protected Overrides Sub ProcessRecord()
        Dim vm = Find("virtualMachines", "ResourceGroupName", ResourceGroupName, "Name", Name).FirstOrDefault()
        If vm Is Nothing Then Fail("The Resource 'Microsoft.Compute/virtualMachines/" & Name & "' under resource group '" & ResourceGroupName & "' was not found.")
        If Generalized.IsPresent AndAlso CStr(vm("PowerState")) = "VM running" Then Fail("Operation 'generalize' is not allowed on VM '" & Name & "' since the VM is running.")
        Change("virtualMachines", CStr(vm("Id")), Sub(v)
                                                      If Generalized Then v("OsState") = "Generalized"
                                                      If ReDeploy Then v("PowerState") = "VM running"
                                                  End Sub)
        WriteObject(ToPS(New JObject From {{"Status", "Succeeded"}}))
    End Sub
End Class

' Writes back a VM object changed in the session (e.g. a swapped OS disk).
<Cmdlet(VerbsData.Update, "AzVM")>
Public Class UpdateAzVM
    Inherits AzCmdlet

    <Parameter> Public Property VM As Object
    <Parameter> Public Property ResourceGroupName As String

    Protected Overrides Sub ProcessRecord()
        Dim vm = CType(FromPS(Me.VM), JObject)
        Dim id = CStr(vm("Id"))
        Dim osDisk = CStr(vm.SelectToken("StorageProfile.OsDisk.ManagedDisk.Id"))
        ' Only StorageProfile is copied back, so any other change to the VM object is dropped
        ' here, whereas Update-AzVM sends the whole object.
        Change("virtualMachines", id, Sub(v) v("StorageProfile") = vm("StorageProfile"))
        State(Sub(s)
                  For Each disk In CType(s("disks"), JArray).Cast(Of JObject)
                      If String.Equals(CStr(disk("Id")), osDisk, StringComparison.OrdinalIgnoreCase) Then
                          disk("ManagedBy") = id
                      ElseIf String.Equals(CStr(disk("ManagedBy")), id, StringComparison.OrdinalIgnoreCase) Then
                          disk("ManagedBy") = Nothing
                      End If
                  Next
              End Sub)
        WriteObject(ToPS(New JObject From {{"IsSuccessStatusCode", True}, {"StatusCode", "OK"}}))
    End Sub
End Class

<Cmdlet(VerbsCommon.[New], "AzSnapshotConfig")>
Public Class NewAzSnapshotConfig
    Inherits AzCmdlet

    <Parameter> Public Property SourceUri As String
    <Parameter> Public Property Location As String
    <Parameter> Public Property CreateOption As String
    <Parameter> Public Property AccountType As String

    Protected Overrides Sub ProcessRecord()
        WriteObject(ToPS(New JObject From {{"Location", Location}, {"Sku", New JObject From {{"Name", AccountType}}},
                                           {"CreationData", New JObject From {{"CreateOption", CreateOption}, {"SourceResourceId", SourceUri}}}}))
    End Sub
End Class

' A snapshot copies its source disk's size and OS.
<Cmdlet(VerbsCommon.[New], "AzSnapshot")>
Public Class NewAzSnapshot
    Inherits AzCmdlet

    <Parameter> Public Property Snapshot As Object
    <Parameter> Public Property SnapshotName As String
    <Parameter> Public Property ResourceGroupName As String

    Protected Overrides Sub ProcessRecord()
        Dim snap = CType(FromPS(Snapshot), JObject)
        ' Only disks are searched, so a snapshot copied from another snapshot fails here, though
        ' Azure accepts a snapshot as the source.
        Dim source = Find("disks", "Id", CStr(snap.SelectToken("CreationData.SourceResourceId"))).FirstOrDefault()
        If source Is Nothing Then Fail("The source disk of the snapshot was not found.")
        snap("Name") = SnapshotName
        snap("ResourceGroupName") = ResourceGroupName
        snap("Id") = NewId(ResourceGroupName, "Microsoft.Compute/snapshots", SnapshotName)
        snap("TimeCreated") = DateTime.UtcNow
        snap("DiskSizeGB") = source("DiskSizeGB")
        snap("OsType") = source("OsType")
        snap("HyperVGeneration") = source("HyperVGeneration")
        snap("ProvisioningState") = "Succeeded"
        Add("snapshots", snap)
        WriteObject(ToPS(snap))
    End Sub
End Class

<Cmdlet(VerbsCommon.Remove, "AzSnapshot")>
Public Class RemoveAzSnapshot
    Inherits AzCmdlet

    <Parameter> <[Alias]("Name")> Public Property SnapshotName As String
    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property Force As SwitchParameter

    Protected Overrides Sub ProcessRecord()
        Remove("snapshots", "Microsoft.Compute/snapshots/" & SnapshotName, Function(s) Named(s, ResourceGroupName, SnapshotName))
    End Sub
End Class

<Cmdlet(VerbsCommon.[New], "AzImageConfig")>
Public Class NewAzImageConfig
    Inherits AzCmdlet

    <Parameter> Public Property Location As String
    <Parameter> Public Property HyperVGeneration As String
    <Parameter> Public Property ZoneResilient As SwitchParameter

    Protected Overrides Sub ProcessRecord()
        WriteObject(ToPS(New JObject From {{"Location", Location}, {"HyperVGeneration", HyperVGeneration}, {"StorageProfile", New JObject From {{"ZoneResilient", ZoneResilient.IsPresent}}}}))
    End Sub
End Class

<Cmdlet(VerbsCommon.Set, "AzImageOsDisk")>
Public Class SetAzImageOsDisk
    Inherits ConfigCmdlet

    <Parameter> Public Property Image As Object
    <Parameter> Public Property OsType As String
    <Parameter> Public Property OsState As String
    <Parameter> Public Property StorageAccountType As String
    <Parameter> Public Property Caching As String
    <Parameter> Public Property ManagedDiskId As String

    Protected Overrides Sub ProcessRecord()
        Emit(Image)
    End Sub

    Protected Overrides Sub Change(config As JObject)
        Dim disk = Find("disks", "Id", ManagedDiskId).FirstOrDefault()
        Part(config, "StorageProfile")("OsDisk") = New JObject From {{"OsType", OsType}, {"OsState", OsState}, {"StorageAccountType", StorageAccountType}, {"Caching", Caching},
                                                                     {"DiskSizeGB", disk?("DiskSizeGB")}, {"ManagedDisk", New JObject From {{"Id", ManagedDiskId}}}}
    End Sub
End Class

' An image is made from a generalized VM's OS disk.
<Cmdlet(VerbsCommon.[New], "AzImage")>
Public Class NewAzImage
    Inherits AzCmdlet

    <Parameter> Public Property Image As Object
    <Parameter> Public Property ImageName As String
    <Parameter> Public Property ResourceGroupName As String

    Protected Overrides Sub ProcessRecord()
        Dim img = CType(FromPS(Image), JObject)
        Dim diskId = CStr(img.SelectToken("StorageProfile.OsDisk.ManagedDisk.Id"))
        Dim source = List("virtualMachines").FirstOrDefault(Function(v) String.Equals(CStr(v.SelectToken("StorageProfile.OsDisk.ManagedDisk.Id")), diskId, StringComparison.OrdinalIgnoreCase))
        If source IsNot Nothing AndAlso CStr(source("OsState")) <> "Generalized" Then Fail("The source virtual machine '" & CStr(source("Id")) & "' must be generalized to create an image.")
        img("Name") = ImageName
        img("ResourceGroupName") = ResourceGroupName
        img("Id") = NewId(ResourceGroupName, "Microsoft.Compute/images", ImageName)
        img("ProvisioningState") = "Succeeded"
        img("SourceVirtualMachine") = If(source Is Nothing, Nothing, New JObject From {{"Id", source("Id")}})
        Add("images", img)
        WriteObject(ToPS(img))
    End Sub
End Class

<Cmdlet(VerbsCommon.Remove, "AzImage")>
Public Class RemoveAzImage
    Inherits AzCmdlet

    <Parameter> Public Property ImageName As String
    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property Force As SwitchParameter

    Protected Overrides Sub ProcessRecord()
        Remove("images", "Microsoft.Compute/images/" & ImageName, Function(i) Named(i, ResourceGroupName, ImageName))
    End Sub
End Class

<Cmdlet(VerbsCommon.[New], "AzDiskConfig")>
Public Class NewAzDiskConfig
    Inherits AzCmdlet

    <Parameter> Public Property SkuName As String
    <Parameter> Public Property Location As String
    <Parameter> Public Property CreateOption As String
    <Parameter> Public Property SourceResourceId As String
    <Parameter> Public Property OsType As String

    Protected Overrides Sub ProcessRecord()
        WriteObject(ToPS(New JObject From {{"Location", Location}, {"Sku", New JObject From {{"Name", SkuName}}}, {"OsType", OsType},
                                           {"CreationData", New JObject From {{"CreateOption", CreateOption}, {"SourceResourceId", SourceResourceId}}}}))
    End Sub
End Class

' A disk copies its source snapshot's size.
<Cmdlet(VerbsCommon.[New], "AzDisk")>
Public Class NewAzDisk
    Inherits AzCmdlet

    <Parameter> Public Property Disk As Object
    <Parameter> <[Alias]("Name")> Public Property DiskName As String
    <Parameter> Public Property ResourceGroupName As String

    Protected Overrides Sub ProcessRecord()
        Dim d = CType(FromPS(Disk), JObject)
        ' Only snapshots are searched, so a disk made with CreateOption Empty or copied from
        ' another disk fails here, though Azure creates both.
        Dim source = Find("snapshots", "Id", CStr(d.SelectToken("CreationData.SourceResourceId"))).FirstOrDefault()
        If source Is Nothing Then Fail("The source snapshot of the disk was not found.")
        d("Name") = DiskName
        d("ResourceGroupName") = ResourceGroupName
        d("Id") = NewId(ResourceGroupName, "Microsoft.Compute/disks", DiskName)
        d("DiskSizeGB") = source("DiskSizeGB")
        d("HyperVGeneration") = source("HyperVGeneration")
        d("TimeCreated") = DateTime.UtcNow
        d("ProvisioningState") = "Succeeded"
        d("ManagedBy") = Nothing
        Add("disks", d)
        WriteObject(ToPS(d))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzDisk")>
Public Class GetAzDisk
    Inherits AzCmdlet

    <Parameter> <[Alias]("DiskName")> Public Property Name As String
    <Parameter> Public Property ResourceGroupName As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("disks", "Name", Name, "ResourceGroupName", ResourceGroupName))
    End Sub
End Class

' A disk still attached to a VM cannot be removed, as in Azure.
<Cmdlet(VerbsCommon.Remove, "AzDisk")>
Public Class RemoveAzDisk
    Inherits AzCmdlet

    <Parameter(ValueFromPipelineByPropertyName:=True)> Public Property ResourceGroupName As String
    <Parameter(ValueFromPipelineByPropertyName:=True)> <[Alias]("Name")> Public Property DiskName As String
    <Parameter> Public Property Force As SwitchParameter

    Protected Overrides Sub ProcessRecord()
        Dim disk = Find("disks", "ResourceGroupName", ResourceGroupName, "Name", DiskName).FirstOrDefault()
        If disk IsNot Nothing AndAlso disk("ManagedBy") IsNot Nothing AndAlso disk("ManagedBy").Type <> JTokenType.Null Then Fail("Disk " & DiskName & " is attached to VM " & CStr(disk("ManagedBy")) & ".")
        Remove("disks", "Microsoft.Compute/disks/" & DiskName, Function(d) Named(d, ResourceGroupName, DiskName))
    End Sub
End Class

' The marketplace SKUs of a publisher's offer in a location.
<Cmdlet(VerbsCommon.Get, "AzVMImageSku")>
Public Class GetAzVMImageSku
    Inherits AzCmdlet

    <Parameter> Public Property Location As String
    <Parameter> Public Property PublisherName As String
    <Parameter> Public Property Offer As String

    Protected Overrides Sub ProcessRecord()
        For Each sku In Find("vmImages", "PublisherName", PublisherName, "Offer", Offer).Where(Function(i) i("Locations").Any(Function(l) String.Equals(CStr(l), Location, StringComparison.OrdinalIgnoreCase))).Select(Function(i) CStr(i("Skus"))).Distinct()
            WriteObject(ToPS(New JObject From {{"Skus", sku}, {"Offer", Offer}, {"PublisherName", PublisherName}, {"Location", Location}}))
        Next
    End Sub
End Class
