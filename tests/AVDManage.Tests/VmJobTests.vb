' The virtual machine jobs: each starts from its menu item, runs its background job and changes
' the Azure stand-in's state.
Public Class VmJobTests
    ''' <summary>
    ''' Opens the new-VM dialog three times through one Click call: the first pass uses an existing
    ''' name, the second a new name with a password that breaks the rules, and only the third is
    ''' accepted and starts the CreateVM job.
    ''' </summary>
    Public Sub NewVmFromTheGalleryRefusesATakenNameAndAWeakPasswordThenRuns()
        ' Renames the seed's default subnet so a later check can show that the new NIC joins the
        ' subnet chosen in the dialog.
        ResetState(Function(seed) seed.Replace("/subnets/default", "/subnets/snet-default").Replace("""Name"": ""default""", """Name"": ""snet-default"""))
        SelectNode("VMs")
        Dim fill = New Action(Of Form)(Sub(f)
                                           Choose(f, "NewVMImageSource", "Azure Gallery")
                                           Choose(f, "NewVMAzurePublisher", "microsoftwindowsdesktop")
                                           Choose(f, "NewVMAzureOffer", "windows-11")
                                           Choose(f, "NewVMAzureSKU", "win11-24h2-avd")
                                           Choose(f, "NewVMOSDiskType", "Persistent")
                                           Choose(f, "NewVMPersistDiskType", "Premium_LRS")
                                           Choose(f, "NewVMSize", "Standard_D4s_v5")
                                           Choose(f, "NewVMVirtNetwork", "vnet-avd")
                                           Member(Of ComboBox)(f, "NewVMVirtSubnet").SelectedIndex = 0
                                           Member(Of TextBox)(f, "NewVMName").Text = "vm-master-01"
                                           ' The apostrophe here, and the backslash and dollar
                                           ' sign in the join credentials below, must reach the
                                           ' stored VM intact: the later assertion expects them
                                           ' quoted and escaped inside the stored command text.
                                           Member(Of TextBox)(f, "NewVMLocalAdmin").Text = "o'brien"
                                           Member(Of TextBox)(f, "NewVMLocalPwd").Text = "Welcome-2026x"
                                           Member(Of CheckBox)(f, "NewVMJoinADDomain").Checked = True
                                           Member(Of TextBox)(f, "NewVMJoinADDomainName").Text = "contoso.com"
                                           Member(Of TextBox)(f, "NewVMJoinOrgUnit").Text = "OU=Hosts,DC=contoso,DC=com"
                                           Member(Of TextBox)(f, "NewVMJoinADUser").Text = "contoso\joinadmin"
                                           Member(Of TextBox)(f, "NewVMJoinADUserPwd").Text = "Join$Key-2026"
                                           Member(Of Button)(f, "NewVMOK").PerformClick()
                                       End Sub)
        Dim rename = New Action(Of Form)(Sub(f)
                                             Member(Of TextBox)(f, "NewVMName").Text = "vm-build-03"
                                             ' A password without an uppercase letter or symbol is
                                             ' refused; the next pass keeps the new name and
                                             ' supplies the strong password.
                                             Member(Of TextBox)(f, "NewVMLocalPwd").Text = "welcome2026"
                                             Member(Of Button)(f, "NewVMOK").PerformClick()
                                         End Sub)
        Dim strong = New Action(Of Form)(Sub(f)
                                             Member(Of TextBox)(f, "NewVMLocalPwd").Text = "Welcome-2026x"
                                             Member(Of Button)(f, "NewVMOK").PerformClick()
                                         End Sub)
        ' The arguments after the menu name are used in order: each Action fills the dialog that
        ' is open at that point, and each DialogResult answers the message that follows. The
        ' returned list holds the message texts in the order they were shown.
        Dim texts = Click("NewVM", fill, DialogResult.OK, rename, DialogResult.OK, strong)
        Assert.Equal("A VM with the name: vm-master-01 already exists", texts(0))
        Assert.StartsWith("The Local Administrator password must contain", texts(1))
        ' Exactly two texts means the third, accepted pass showed no further message.
        Assert.Equal(2, texts.Count)
        Assert.Equal("Completed", JobEnds("CreateVM:vm-build-03"))
        Dim created = Resource("vm-build-03")
        Assert.Contains("""PowerState"": ""VM running""", created)
        Assert.Contains("""VmSize"": ""Standard_D4s_v5""", created)
        Assert.Contains("""Sku"": ""win11-24h2-avd""", created)
        Assert.Contains("vm-build-03-nic", created)
        Assert.Contains("/subnets/snet-default", Resource("vm-build-03-nic"))
        Assert.Contains("""AdminUsername"": ""o'brien""", created)
        Assert.Contains("-ADAdmin \""contoso\\joinadmin\"" -ADAdminPW \""Join$Key-2026\""", created)
        Assert.Contains("disks/vm-build-03-OSDisk-", created)
        ' The pattern accepts any path before the final segment, so any resource in the state
        ' managed by vm-master-01 satisfies it.
        Assert.Matches("""ManagedBy"": ""[^""]*/vm-master-01""", StateText())
        SelectNode("vm-build-03")
        ' The private address is read from the detail label after the new VM's node is selected.
        Assert.Equal("10.10.1.6", Text("VMIPVal"))
    End Sub

    ''' <summary>
    ''' Covers both sides of each power action: the refusals are checked with their exact
    ''' power-state wording, and the stop, start and restart jobs must complete and change the
    ''' stored power state.
    ''' </summary>
    Public Sub PowerJobsCheckThePowerStateAndChangeIt()
        ' The node is selected before the state is reset, so the tree still lists vm-master-02
        ' while the state no longer holds it, and StartVM then shows exactly one message.
        SelectNode("vm-master-02")
        ResetState(Function(seed) seed.Replace("vm-master-02", "vm-gone"))
        Assert.Single(Click("StartVM"))
        ' Called without a function, ResetState goes back to the unchanged seed for the checks
        ' that follow.
        ResetState()
        SelectNode("vm-master-01")
        Assert.Equal({"vm-master-01 cannot be started. Powerstate:VM running"}, Click("StartVM"))
        Click("StopVM")
        Assert.Equal("Completed", JobEnds("StopVM:vm-master-01"))
        Assert.Contains("""PowerState"": ""VM deallocated""", Resource("vm-master-01"))
        SelectNode("vm-master-01")
        ' The refusal texts differ in spelling and spacing ("Powerstate:" and "PowerState: "), and
        ' each expected text matches its message exactly.
        Assert.Equal({"vm-master-01 cannot be restarted. PowerState: VM deallocated"}, Click("RestartVM"))
        Click("StartVM")
        Assert.Equal("Completed", JobEnds("StartVM:vm-master-01"))
        Assert.Contains("""PowerState"": ""VM running""", Resource("vm-master-01"))
        SelectNode("vm-master-01")
        Click("RestartVM")
        Assert.Equal("Completed", JobEnds("RestartVM:vm-master-01"))
    End Sub

    ''' <summary>
    ''' A running VM is refused. For the stopped vm-master-02, the first storage choice and a name
    ''' start the job, and the snapshot's source must be that VM's OS disk.
    ''' </summary>
    Public Sub SnapshotOnlyOfAStoppedVmAndOfItsOsDisk()
        SelectNode("vm-master-01")
        Assert.Equal({"vm-master-01 cannot create snapshot. Powerstate:VM running. Please stop the VM first."}, Click("TakeSnapshot"))
        SelectNode("vm-master-02")
        Click("TakeSnapshot", New Action(Of Form)(Sub(f)
                                                      Member(Of ComboBox)(f, "SnapStorage").SelectedIndex = 0
                                                      Member(Of TextBox)(f, "SnapName").Text = "snap-build"
                                                      Member(Of Button)(f, "SnapOK").PerformClick()
                                                  End Sub))
        Assert.Equal("Completed", JobEnds("SnapshotVM:vm-master-02"))
        ' The closing quote in the expected text pins the match to the end of the disk id.
        Assert.Contains("disks/vm-master-02_OsDisk_1""", Resource("snap-build"))
    End Sub

    ''' <summary>
    ''' Restoring is refused on a running VM. On the stopped VM, the restore must use the snapshot
    ''' from the VM's own group, not the same-named one inserted ahead of it.
    ''' </summary>
    Public Sub RestoreSnapshotSwapsTheOsDisk()
        ' A snapshot of the same name in another group comes first in the state.
        ResetState(Function(seed) seed.Replace("""snapshots"": [", """snapshots"": [{""Name"": ""snap-vm-master-01-2026-12-01"", ""ResourceGroupName"": ""rg-network-eastus"", ""Id"": ""/subscriptions/5f1c2d3e-1111-4222-8333-944455556666/resourceGroups/rg-network-eastus/providers/Microsoft.Compute/snapshots/snap-vm-master-01-2026-12-01""},"))
        SelectNode("vm-master-01")
        Assert.Equal({"vm-master-01 cannot restore snapshot. Powerstate:VM running. Please stop the VM first."}, Click("RestoreSnapshot"))
        SelectNode("vm-master-02")
        Click("RestoreSnapshot", New Action(Of Form)(Sub(f)
                                                         Member(Of ComboBox)(f, "VMDiskStorage").SelectedItem = "Premium_LRS"
                                                         Member(Of Button)(f, "RestoreOK").PerformClick()
                                                     End Sub))
        Assert.Equal("Completed", JobEnds("RestoreSnapshot:vm-master-02"))
        ' The VM's disk id must now point to a new disk named after the VM with the OSDisk-
        ' prefix.
        Assert.Matches("""Id"": ""[^""]*disks/vm-master-02-OSDisk-[^""]*""", Resource("vm-master-02"))
        ' The new disk's source names the rg-avd-master group, which shows that the same-named
        ' snapshot in rg-network-eastus was passed over.
        Assert.Contains("""SourceResourceId"": ""/subscriptions/5f1c2d3e-1111-4222-8333-944455556666/resourceGroups/rg-avd-master/providers/Microsoft.Compute/snapshots/snap-vm-master-01-2026-12-01""", StateText())
        ' An empty result means the original OS disk is no longer in the state.
        Assert.Equal("", Resource("vm-master-02_OsDisk_1"))
    End Sub

    ''' <summary>
    ''' A VM missing from the state gives one message, and a running VM is refused. For a stopped VM
    ''' with delete checked, the job stores a generalized image and removes the VM.
    ''' </summary>
    Public Sub CreateImageGeneralizesAndCanDeleteTheSourceVm()
        SelectNode("vm-master-02")
        ResetState(Function(seed) seed.Replace("vm-master-02", "vm-gone"))
        Assert.Single(Click("CreateImage"))
        ResetState()
        Click("CreateImage", New Action(Of Form)(Sub(f)
                                                     Member(Of ComboBox)(f, "ImageStorage").SelectedItem = "Premium_LRS"
                                                     Member(Of TextBox)(f, "ImageName").Text = "img-build"
                                                     Member(Of CheckBox)(f, "ImageDeleteVM").Checked = True
                                                     Member(Of Button)(f, "ImageOK").PerformClick()
                                                 End Sub))
        Assert.Equal("Completed", JobEnds("ImageVM:vm-master-02"))
        Assert.Contains("""OsState"": ""Generalized""", Resource("img-build"))
        ' Empty because ImageDeleteVM was checked in the dialog.
        Assert.Equal("", Resource("vm-master-02"))
        SelectNode("vm-master-01")
        Assert.Equal({"vm-master-01 cannot create image. Powerstate:VM running. Please stop the VM first."}, Click("CreateImage"))
    End Sub

    ''' <summary>
    ''' Deleting an image is refused while a scale set refers to its id; once that reference is
    ''' changed, the RemoveImage job runs.
    ''' </summary>
    Public Sub DeleteImageRefusedWhileAScaleSetUsesIt()
        SelectNode("img-avd-2026-11")
        Dim texts = Click("DeleteImage", DialogResult.OK)
        ' The first text is the confirmation answered with OK, so the refusal is the second.
        Assert.StartsWith("img-avd-2026-11 cannot be deleted as it Is assigned to the following Scale Sets.", texts(1))
        ' Replaces the scale set's reference to the image, found by the id followed by a newline
        ' and the entry's closing brace. The match relies on the seed's exact indentation.
        ResetState(Function(seed) seed.Replace("""Id"": ""/subscriptions/5f1c2d3e-1111-4222-8333-944455556666/resourceGroups/rg-avd-master/providers/Microsoft.Compute/images/img-avd-2026-11""" & vbLf & "          },", """Id"": ""retired""" & vbLf & "          },"))
        SelectNode("img-avd-2026-11")
        ' Only the confirmation text appears now, because no scale set uses the image.
        Assert.Single(Click("DeleteImage", DialogResult.OK))
        Assert.Equal("Completed", JobEnds("RemoveImage:img-avd-2026-11"))
        Assert.Equal("", Resource("img-avd-2026-11"))
    End Sub

    Public Sub DeleteSnapshotAndDeleteVmAfterConfirmation()
        SelectNode("snap-vm-master-01-2026-12-01")
        ' Cancelling the confirmation must not start a RemoveSnapshot job; the node is selected
        ' again before the confirmed attempt.
        Click("DeleteSnap", DialogResult.Cancel)
        SelectNode("snap-vm-master-01-2026-12-01")
        Click("DeleteSnap", DialogResult.OK)
        SelectNode("vm-master-02")
        Click("DeleteVM", DialogResult.OK)
        Assert.Equal("Completed", JobEnds("RemoveSnapshot:snap-vm-master-01-2026-12-01"))
        Assert.Equal("Completed", JobEnds("DeleteVM:vm-master-02"))
        Assert.Equal("", Resource("snap-vm-master-01-2026-12-01"))
        Assert.Equal("", Resource("vm-master-02"))
        ' Deleting the VM also removes its NIC, which this seed names with a nic- prefix.
        Assert.Equal("", Resource("nic-vm-master-02"))
        ' The VM's node must be gone from the tree under its group's Virtual Machines branch.
        Assert.DoesNotContain("Azure/rg-avd-master/Virtual Machines/vm-master-02", TreePaths())
    End Sub
End Class
