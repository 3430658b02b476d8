' Stand-in for Azure, for AVDManage: the Az.Compute cmdlets that build, create, change and remove
' scale sets. Configuration cmdlets build up the object that New-AzVmss receives; a scale set's
' instances follow its capacity (a Uniform set's own instances, the VMs of a Flexible one).

<Cmdlet(VerbsCommon.[New], "AzVmssConfig")>
Public Class NewAzVmssConfig
    Inherits AzCmdlet

    <Parameter> Public Property Location As String
    <Parameter> Public Property SkuName As String
    <Parameter> Public Property SecurityType As String
    <Parameter> Public Property OrchestrationMode As String
    <Parameter> Public Property UpgradePolicyMode As String
    <Parameter> Public Property Overprovision As Boolean?

    Protected Overrides Sub ProcessRecord()
        ' New-AzVmssConfig accepts -SkuCapacity and -SkuTier, but this stub takes neither and
        ' always writes Tier Standard and Capacity 0, so New-AzVmss creates no instances until
        ' Update-AzVmss -SkuCapacity raises the capacity.
        WriteObject(ToPS(New JObject From {{"Location", Location}, {"Sku", New JObject From {{"Name", SkuName}, {"Tier", "Standard"}, {"Capacity", 0}}},
                                           {"OrchestrationMode", OrchestrationMode}, {"UpgradePolicy", New JObject From {{"Mode", UpgradePolicyMode}}}, {"Overprovision", Overprovision},
                                           {"VirtualMachineProfile", New JObject From {{"SecurityProfile", New JObject From {{"SecurityType", SecurityType}}}}}}))
    End Sub
End Class

' The base of the cmdlets that change a scale set configuration handed in with
' -VirtualMachineScaleSet.
Public MustInherit Class VmssConfigCmdlet
    Inherits ConfigCmdlet

    <Parameter> Public Property VirtualMachineScaleSet As Object

    Protected Overrides Sub ProcessRecord()
        Emit(VirtualMachineScaleSet)
    End Sub

    Protected Overrides Sub Change(config As JObject)
        ChangeProfile(Part(config, "VirtualMachineProfile"))
    End Sub

    ' Changes the configuration's VirtualMachineProfile.
    Protected MustOverride Sub ChangeProfile(profile As JObject)
End Class

<Cmdlet(VerbsCommon.Set, "AzVmssOsProfile")>
Public Class SetAzVmssOsProfile
    Inherits VmssConfigCmdlet

    <Parameter> Public Property ComputerNamePrefix As String
    <Parameter> Public Property AdminUsername As String
    <Parameter> Public Property AdminPassword As String
    <Parameter> Public Property WindowsConfigurationEnableAutomaticUpdate As Boolean?
    <Parameter> Public Property WindowsConfigurationPatchMode As String

    Protected Overrides Sub ChangeProfile(profile As JObject)
        ' AdminPassword is accepted but never stored here, whereas Set-AzVmssOsProfile puts it in
        ' OSProfile.AdminPassword.
        profile("OSProfile") = New JObject From {{"ComputerNamePrefix", ComputerNamePrefix}, {"AdminUsername", AdminUsername},
            {"WindowsConfiguration", New JObject From {{"EnableAutomaticUpdates", WindowsConfigurationEnableAutomaticUpdate}, {"PatchSettings", New JObject From {{"PatchMode", WindowsConfigurationPatchMode}}}}}}
    End Sub
End Class

' Sets what is given and keeps the rest of the storage profile.
<Cmdlet(VerbsCommon.Set, "AzVmssStorageProfile")>
Public Class SetAzVmssStorageProfile
    Inherits VmssConfigCmdlet

    <Parameter> Public Property OsDiskCreateOption As String
    <Parameter> Public Property OsDiskOsType As String
    <Parameter> Public Property OsDiskCaching As String
    <Parameter> Public Property ManagedDisk As String
    <Parameter> Public Property DiffDiskSetting As String
    <Parameter> Public Property DiffDiskPlacement As String
    <Parameter> Public Property ImageReferenceId As String
    <Parameter> Public Property ImageReferencePublisher As String
    <Parameter> Public Property ImageReferenceOffer As String
    <Parameter> Public Property ImageReferenceSku As String
    <Parameter> Public Property ImageReferenceVersion As String

    Protected Overrides Sub ChangeProfile(profile As JObject)
        Dim storage = Part(profile, "StorageProfile"), disk = Part(storage, "OsDisk")
        If ImageReferenceId IsNot Nothing Then storage("ImageReference") = New JObject From {{"Id", ImageReferenceId}}
        If ImageReferencePublisher IsNot Nothing Then storage("ImageReference") = New JObject From {{"Publisher", ImageReferencePublisher}, {"Offer", ImageReferenceOffer}, {"Sku", ImageReferenceSku}, {"Version", ImageReferenceVersion}}
        If OsDiskCreateOption IsNot Nothing Then disk("CreateOption") = OsDiskCreateOption
        If OsDiskOsType IsNot Nothing Then disk("OsType") = OsDiskOsType
        If OsDiskCaching IsNot Nothing Then disk("Caching") = OsDiskCaching
        If ManagedDisk IsNot Nothing Then Part(disk, "ManagedDisk")("StorageAccountType") = ManagedDisk
        If DiffDiskSetting IsNot Nothing Then disk("DiffDiskSettings") = New JObject From {{"Option", DiffDiskSetting}, {"Placement", DiffDiskPlacement}}
    End Sub
End Class

<Cmdlet(VerbsCommon.[New], "AzVmssIpConfig")>
Public Class NewAzVmssIpConfig
    Inherits AzCmdlet

    <Parameter> Public Property Name As String
    <Parameter> Public Property SubnetId As String
    <Parameter> Public Property Primary As String
    <Parameter> Public Property PrivateIPAddressVersion As String

    Protected Overrides Sub ProcessRecord()
        WriteObject(ToPS(New JObject From {{"Name", Name}, {"Primary", CBool(Primary)}, {"PrivateIPAddressVersion", PrivateIPAddressVersion}, {"Subnet", New JObject From {{"Id", SubnetId}}}}))
    End Sub
End Class

<Cmdlet(VerbsCommon.Add, "AzVmssNetworkInterfaceConfiguration")>
Public Class AddAzVmssNetworkInterfaceConfiguration
    Inherits VmssConfigCmdlet

    <Parameter> Public Property Name As String
    <Parameter> Public Property IpConfiguration As Object()
    <Parameter> Public Property Primary As Boolean
    <Parameter> Public Property EnableAcceleratedNetworking As SwitchParameter

    Protected Overrides Sub ChangeProfile(profile As JObject)
        Items(Part(profile, "NetworkProfile"), "NetworkInterfaceConfigurations").Add(New JObject From {{"Name", Name}, {"Primary", Primary},
            {"EnableAcceleratedNetworking", EnableAcceleratedNetworking.IsPresent}, {"IpConfigurations", New JArray(IpConfiguration.Select(Function(c) FromPS(c)))}})
    End Sub
End Class

' Adds an extension with its public settings; protected settings are not kept, as Azure returns
' none.
<Cmdlet(VerbsCommon.Add, "AzVmssExtension")>
Public Class AddAzVmssExtension
    Inherits VmssConfigCmdlet

    <Parameter> Public Property Name As String
    <Parameter> Public Property Publisher As String
    <Parameter> Public Property [Type] As String
    <Parameter> Public Property TypeHandlerVersion As String
    <Parameter> Public Property Setting As Object
    <Parameter> Public Property ProtectedSetting As Object
    <Parameter> Public Property AutoUpgradeMinorVersion As Boolean

    Protected Overrides Sub ChangeProfile(profile As JObject)
        Items(Part(profile, "ExtensionProfile"), "Extensions").Add(New JObject From {{"Name", Name}, {"Publisher", Publisher}, {"Type", [Type]},
            {"TypeHandlerVersion", TypeHandlerVersion}, {"AutoUpgradeMinorVersion", AutoUpgradeMinorVersion}, {"Settings", FromPS(Setting)}, {"ProtectedSettings", FromPS(ProtectedSetting)}})
    End Sub
End Class

<Cmdlet(VerbsCommon.Remove, "AzVmssExtension")>
Public Class RemoveAzVmssExtension
    Inherits VmssConfigCmdlet

    <Parameter> Public Property Name As String

    Protected Overrides Sub ChangeProfile(profile As JObject)
        For Each extension In Items(Part(profile, "ExtensionProfile"), "Extensions").Where(Function(x) String.Equals(CStr(x("Name")), Name, StringComparison.OrdinalIgnoreCase)).ToList()
            extension.Remove()
        Next
    End Sub
End Class

' Creates the scale set from its configuration, with as many running instances as its capacity.
<Cmdlet(VerbsCommon.[New], "AzVmss")>
Public Class NewAzVmss
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property VMScaleSetName As String
    <Parameter> Public Property VirtualMachineScaleSet As Object

    Protected Overrides Sub ProcessRecord()
        If Find("scaleSets", "ResourceGroupName", ResourceGroupName, "Name", VMScaleSetName).Any() Then Fail("A scale set named " & VMScaleSetName & " already exists.")
        Dim vmss = CType(FromPS(VirtualMachineScaleSet), JObject)
        vmss("Name") = VMScaleSetName
        vmss("ResourceGroupName") = ResourceGroupName
        vmss("Id") = NewId(ResourceGroupName, "Microsoft.Compute/virtualMachineScaleSets", VMScaleSetName)
        vmss("Type") = "Microsoft.Compute/virtualMachineScaleSets"
        vmss("ProvisioningState") = "Succeeded"
        vmss("TimeCreated") = DateTime.UtcNow
        vmss("Identity") = Nothing
        Dim profile = CType(vmss("VirtualMachineProfile"), JObject)
        profile("TimeCreated") = vmss("TimeCreated")
        Dim disk = CType(profile.SelectToken("StorageProfile.OsDisk"), JObject)
        If disk("Caching") Is Nothing Then disk("Caching") = "ReadWrite"
        Dim image = Find("images", "Id", CStr(profile.SelectToken("StorageProfile.ImageReference.Id"))).FirstOrDefault()
        disk("DiskSizeGB") = If(image?.SelectToken("StorageProfile.OsDisk.DiskSizeGB"), 127)
        If disk.SelectToken("ManagedDisk.StorageAccountType") Is Nothing Then ConfigCmdlet.Part(disk, "ManagedDisk")("StorageAccountType") = If(disk("DiffDiskSettings") Is Nothing, "Premium_LRS", "Standard_LRS")
        profile("StorageProfile")("DiskControllerType") = "SCSI"
        State(Sub(s)
                  If s("scaleSets") Is Nothing Then s("scaleSets") = New JArray
                  CType(s("scaleSets"), JArray).Add(vmss)
                  Scale(s, vmss)
              End Sub)
        WriteObject(ToPS(vmss))
    End Sub

    ' The instances of a scale set in the state: its own for Uniform, VMs for Flexible.
    Friend Shared Function Instances(s As JObject, vmss As JObject) As List(Of JObject)
        If CStr(vmss("OrchestrationMode")) = "Flexible" Then Return CType(s("virtualMachines"), JArray).Cast(Of JObject).Where(Function(v) String.Equals(CStr(v.SelectToken("VirtualMachineScaleSet.Id")), CStr(vmss("Id")), StringComparison.OrdinalIgnoreCase)).ToList()
        Return If(CType(s("scaleSetVMs"), JArray), New JArray).Cast(Of JObject).Where(Function(v) String.Equals(CStr(v("VMScaleSetName")), CStr(vmss("Name")), StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(CStr(v("ResourceGroupName")), CStr(vmss("ResourceGroupName")), StringComparison.OrdinalIgnoreCase)).ToList()
    End Function

    ' Adds or removes instances (the newest first) until their number is the capacity.
    Friend Shared Sub Scale(s As JObject, vmss As JObject)
        Dim capacity = CInt(vmss("Sku")("Capacity")), current = Instances(s, vmss)
        For Each extra In current.Skip(capacity)
            extra.Remove()
        Next
        Dim profile = vmss("VirtualMachineProfile"), prefix = CStr(profile.SelectToken("OSProfile.ComputerNamePrefix"))
        Dim flexible = CStr(vmss("OrchestrationMode")) = "Flexible", nextId = current.Select(Function(v) If(flexible, 0, CInt(v("InstanceId")) + 1)).DefaultIfEmpty(0).Max()
        For i = current.Count To capacity - 1
            Dim suffix = If(flexible, Guid.NewGuid().ToString("N").Substring(0, 8), CStr(nextId))
            Dim instance As New JObject From {{"Name", CStr(vmss("Name")) & "_" & suffix}, {"ResourceGroupName", vmss("ResourceGroupName")}, {"Location", vmss("Location")},
                {"ProvisioningState", "Succeeded"}, {"PowerState", "VM running"}, {"TimeCreated", DateTime.UtcNow},
                {"OSProfile", New JObject From {{"ComputerName", prefix & If(flexible, suffix.Substring(0, 6), Base36(nextId))}, {"AdminUsername", profile.SelectToken("OSProfile.AdminUsername")}}},
                {"HardwareProfile", New JObject From {{"VmSize", vmss("Sku")("Name")}}},
                {"StorageProfile", New JObject From {{"ImageReference", profile.SelectToken("StorageProfile.ImageReference").DeepClone()}}}}
            If flexible Then
                instance("Id") = CStr(vmss("Id")).Replace("virtualMachineScaleSets/" & CStr(vmss("Name")), "virtualMachines/" & CStr(instance("Name")))
                instance("Type") = "Microsoft.Compute/virtualMachines"
                instance("HyperVGeneration") = "V2"
                instance("VirtualMachineScaleSet") = New JObject From {{"Id", vmss("Id")}}
                instance("NetworkProfile") = New JObject From {{"NetworkInterfaces", New JArray}}
                instance("Extensions") = New JArray
                CType(s("virtualMachines"), JArray).Add(instance)
            Else
                instance("InstanceId") = CStr(nextId)
                instance("Id") = CStr(vmss("Id")) & "/virtualMachines/" & nextId
                instance("VMScaleSetName") = vmss("Name")
                instance("LatestModelApplied") = True
                If s("scaleSetVMs") Is Nothing Then s("scaleSetVMs") = New JArray
                CType(s("scaleSetVMs"), JArray).Add(instance)
                nextId += 1
            End If
        Next
    End Sub

    ' An instance's number as a Uniform computer name ends in it: six base-36 digits.
    Private Shared Function Base36(n As Integer) As String
        Dim digits = ""
        Do
            digits = "0123456789abcdefghijklmnopqrstuvwxyz"(n Mod 36) & digits
            n \= 36
        Loop While n > 0
        Return digits.PadLeft(6, "0"c)
    End Function
End Class

' Updates a scale set: from the configuration handed in (keeping the stored identity when it has
' none), or the stored one, with the given identity, size, capacity or image. A changed model leaves a Uniform set's instances behind it.
<Cmdlet(VerbsData.Update, "AzVmss")>
Public Class UpdateAzVmss
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property VMScaleSetName As String
    <Parameter> Public Property VirtualMachineScaleSet As Object
    <Parameter> Public Property IdentityType As String
    <Parameter> Public Property IdentityId As String()
    <Parameter> Public Property SkuName As String
    <Parameter> Public Property SkuCapacity As Integer?
    <Parameter> Public Property ImageReferenceId As String
    <Parameter> Public Property ImageReferencePublisher As String
    <Parameter> Public Property ImageReferenceOffer As String
    <Parameter> Public Property ImageReferenceSku As String
    <Parameter> Public Property ImageReferenceVersion As String

    Protected Overrides Sub ProcessRecord()
        Dim stored = Find("scaleSets", "ResourceGroupName", ResourceGroupName, "Name", VMScaleSetName).FirstOrDefault()
        If stored Is Nothing Then Fail("The Resource 'Microsoft.Compute/virtualMachineScaleSets/" & VMScaleSetName & "' under resource group '" & ResourceGroupName & "' was not found.")
        Dim vmss = CType(If(VirtualMachineScaleSet Is Nothing, stored.DeepClone(), FromPS(VirtualMachineScaleSet)), JObject)
        For Each kept In {"Name", "ResourceGroupName", "Id", "Type", "TimeCreated", "OrchestrationMode"}
            vmss(kept) = stored(kept)
        Next
        If vmss("Identity") Is Nothing OrElse vmss("Identity").Type = JTokenType.Null Then vmss("Identity") = stored("Identity")
        If IdentityType IsNot Nothing Then
            Dim identities As New JObject
            For Each id In If(IdentityId, {})
                Dim identity = Find("identities", "Id", id).FirstOrDefault()
                If identity Is Nothing Then Fail("The user assigned identity '" & id & "' was not found.")
                identities(id) = New JObject From {{"PrincipalId", identity("PrincipalId")}, {"ClientId", identity("ClientId")}}
            Next
            vmss("Identity") = New JObject From {{"Type", IdentityType}, {"UserAssignedIdentities", identities}}
        End If
        If SkuName IsNot Nothing Then vmss("Sku")("Name") = SkuName
        If SkuCapacity.HasValue Then vmss("Sku")("Capacity") = SkuCapacity.Value
        Dim storage = vmss("VirtualMachineProfile")("StorageProfile")
        If ImageReferenceId IsNot Nothing Then storage("ImageReference") = New JObject From {{"Id", ImageReferenceId}}
        If ImageReferencePublisher IsNot Nothing Then storage("ImageReference") = New JObject From {{"Publisher", ImageReferencePublisher}, {"Offer", ImageReferenceOffer}, {"Sku", ImageReferenceSku}, {"Version", ImageReferenceVersion}}
        Dim changed = Not JToken.DeepEquals(vmss("VirtualMachineProfile"), stored("VirtualMachineProfile")) OrElse CStr(vmss("Sku")("Name")) <> CStr(stored("Sku")("Name"))
        If changed Then vmss("VirtualMachineProfile")("TimeCreated") = DateTime.UtcNow
        State(Sub(s)
                  Dim target = CType(s("scaleSets"), JArray).Cast(Of JObject).First(Function(o) CStr(o("Id")) = CStr(stored("Id")))
                  target.Replace(vmss)
                  ' Instances are marked as behind the model whatever UpgradePolicy.Mode holds,
                  ' whereas in Azure a set in Automatic mode moves its instances to the new model
                  ' itself.
                  If changed AndAlso CStr(vmss("OrchestrationMode")) <> "Flexible" Then NewAzVmss.Instances(s, vmss).ForEach(Sub(v) v("LatestModelApplied") = False)
                  NewAzVmss.Scale(s, vmss)
              End Sub)
        WriteObject(ToPS(vmss))
    End Sub
End Class

' Removes the whole scale set with its instances, or the given instances (instance IDs of a
' Uniform set, VM names of a Flexible one), lowering its capacity.
<Cmdlet(VerbsCommon.Remove, "AzVmss")>
Public Class RemoveAzVmss
    Inherits VmssPowerCmdlet

    <Parameter> Public Property Force As SwitchParameter

    Protected Overrides Sub ProcessRecord()
        Dim vmss = ScaleSet()
        State(Sub(s)
                  Dim stored = CType(s("scaleSets"), JArray).Cast(Of JObject).First(Function(o) CStr(o("Id")) = CStr(vmss("Id")))
                  Dim removed = Chosen(s, stored)
                  removed.ForEach(Sub(v) v.Remove())
                  If InstanceId Is Nothing Then stored.Remove() Else stored("Sku")("Capacity") = CInt(stored("Sku")("Capacity")) - removed.Count
              End Sub)
        WriteObject(ToPS(New JObject From {{"Status", "Succeeded"}, {"StartTime", DateTime.UtcNow}}))
    End Sub
End Class
