' The detail panels filled when a node is selected, the jobs grid and the RDP console. They
' run on the configuration ConfigTests loaded.
Imports System.IO

''' <summary>
''' Runner.RunAll runs each public instance method of this class as one test. Before each test,
''' ResetState rewrites the state file from the unedited seed, so a test that edits the seed changes
''' only its own run.
''' </summary>
Public Class PanelTests
    Public Sub VmPanelShowsTheMachineItsDiskNicAndDomain()
        ' vm-master-02 is checked before vm-master-01, and the two differ in power state, security
        ' type and disk controller. This shows each label is refilled when the selection changes
        ' rather than kept from the earlier node.
        SelectNode("vm-master-02")
        Assert.Equal("VM deallocated", Text("VMPowerVal"))
        Assert.Equal("Standard_D2s_v5", Text("VMSizeVal"))
        Assert.Equal("NVMe", Text("VMLabelDiskController"))
        Assert.Equal("StandardSSD_LRS", Text("VMLabelStorageType"))
        Assert.Equal("Standard", Text("vmlabelSectypeVal"))
        Assert.Equal("10.10.1.5", Text("VMIPVal"))
        Assert.Equal("00-0D-3A-2B-11-02", Text("VMMacAddressVal"))
        Assert.Equal("OU=Build,OU=AVD,DC=contoso,DC=com", Text("VMDomainOU"))
        SelectNode("vm-master-01")
        Assert.Equal("VM running", Text("VMPowerVal"))
        Assert.Equal("TrustedLaunch", Text("vmlabelSectypeVal"))
        Assert.Equal("SCSI", Text("VMLabelDiskController"))
        Assert.Equal("Windows 11 Enterprise multi-session", Text("VMOSNameVal"))
        Assert.Equal("OU=Master,OU=AVD,DC=contoso,DC=com", Text("VMDomainOU"))
        Assert.Equal("contoso.com", Text("VMDomainName"))
    End Sub

    Public Sub ReadOnlyCachingHidesTheDiskJobs()
        Dim menu = {"StartVM", "StopVM", "TakeSnapshot", "RestoreSnapshot", "CreateImage"}
        ' The Replace turns every "Caching": "ReadWrite" entry in the seed into ReadOnly. The
        ' state file holds the edit before vm-master-01 is selected, so all five disk and power
        ' items are expected to be unavailable.
        ResetState(Function(seed) seed.Replace("""Caching"": ""ReadWrite""", """Caching"": ""ReadOnly"""))
        SelectNode("vm-master-01")
        ' Available is read instead of Visible because Visible reports false for any item whose
        ' menu is not open, while Available reflects the item's own setting.
        Assert.All(menu, Sub(item) Assert.False(UI(Function() Ctl(Of ToolStripMenuItem)(item).Available)))
        ' With no change function, ResetState writes the seed back as it is, so vm-master-02 is
        ' checked under the default caching, where every item must be available.
        ResetState()
        SelectNode("vm-master-02")
        Assert.All(menu, Sub(item) Assert.True(UI(Function() Ctl(Of ToolStripMenuItem)(item).Available)))
    End Sub

    Public Sub SnapshotAndImagePanels()
        SelectNode("snap-vm-master-01-2026-12-01")
        Assert.Equal("Standard_LRS", Text("SnapStorageVal"))
        Assert.Equal("128", Text("SnapDiskSizeVal"))
        SelectNode("img-avd-2026-11")
        Assert.Equal("Generalized", Text("ImageOSStateVal"))
        Assert.Equal("Premium_LRS", Text("ImageStorageVal"))
        ' Trim drops surrounding whitespace, so only the one assigned scale set name is compared.
        Assert.Equal("vmss-avd-pool", Text("ImageAssigned").Trim())
    End Sub

    Public Sub AutomationAccountPanelListsRolesSchedulesAndRunbooks()
        SelectNode("AVD-Automate")
        Assert.Equal("4c3b2a19-0000-4000-8000-0000000a0707", Text("AutoAccObjID"))
        Assert.Contains("Role: Contributor" & vbNewLine & "Resource Group: rg-avd-scalesets", Text("AutoAccRoles"))
        ' Single requires exactly one schedule row. Take(5) compares only the first five cells,
        ' leaving the sixth cell for the expired case below.
        Assert.Equal({"a0b1c2d3-0000-4000-8000-0000000b0001", "Scale-AVD", "Weekday start", "hp-avd-pooled", "vmss-avd-pool"}, Rows("AutoAccJobs").Single().Take(5))
        Assert.Equal({"Scale-AVD", "Published", "Starts and stops scale set instances on a schedule"}, Rows("AutoAccRunBooks").Single().Take(3))
        ' Setting NextRun to null in the seed makes the schedule's sixth cell (index 5) read
        ' "Expired" once AVD-Automate is selected again.
        ResetState(Function(seed) seed.Replace("""NextRun"": ""2026-12-16T07:00:00+01:00""", """NextRun"": null"))
        SelectNode("AVD-Automate")
        Assert.Equal("Expired", Rows("AutoAccJobs").Single()(5))
    End Sub

    Public Sub ScaleSetPanelShowsTheSetItsHostPoolAndInstances()
        SelectNode("vmss-avd-pool")
        Assert.Equal("Uniform", Text("VSSOrchMode"))
        Assert.Equal("2", Text("VSSCapacityVal"))
        Assert.Equal("hosts", Text("VSSSubnetNameVal"))
        Assert.Equal("10.10.2.0/24", Text("VSSSUbnetVal"))
        Assert.Equal("hp-avd-pooled", Text("VSSWVDHostPool"))
        Assert.Equal("Managed Image", Text("VSImageVal"))
        Assert.Equal("Generalized", Text("VSSVMImageOsState"))
        ' The whole first row is compared, which fixes the column order. ScaleSetTests relies on
        ' it by reading cells 6, 8 and 10 by position.
        Assert.Equal({"0", "avdpool000000", "VM running", "Succeeded", "vmss-avd-pool_0", "Standard_D4ds_v5", "True", "Available", "True", "0", "avdpool000000.contoso.com"}, Rows("VSSInstanceGridView")(0))
        SelectNode("vmss-avd-flex")
        Assert.Equal("Flexible", Text("VSSOrchMode"))
        Assert.Equal("Azure Gallery", Text("VSImageVal"))
        ' For a gallery image, this field shows the latest version in place of an OS state such as
        ' Generalized.
        Assert.Equal("Latest: 26100.2894.250113", Text("VSSVMImageOsState"))
        Assert.Equal({"vmss-avd-flex_5e7a1c2d", "avdflex5e7a1c", "VM running"}, Rows("VSSInstanceGridView").Single().Take(3))
    End Sub

    Public Sub ApplicationAndIdentityPanels()
        SelectNode("AVD-Join")
        Assert.Equal("8a7b6c5d-0000-4000-8000-0000000a0d1b", Text("ServPAppID"))
        Assert.Contains("Role: Desktop Virtualization Contributor", Text("ServPRoles"))
        Assert.Contains("Subject: 3b8e1a44-5555-4666-8777-98889999aaaa", Text("ServPFedCreds"))
        ' OnClick on a Label is protected, so reflection with NonPublic and Instance calls it
        ' directly and raises the Click handlers as a user's click would.
        Trigger(Sub() Ctl(Of Label)("ServPAppID").GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ctl(Of Label)("ServPAppID"), {EventArgs.Empty}))
        ' The click is expected to have put the application ID shown in the panel onto the
        ' clipboard.
        Assert.Equal("8a7b6c5d-0000-4000-8000-0000000a0d1b", UI(Function() Clipboard.GetText()))
        SelectNode("AVDManage")
        Assert.Equal("c1d2e3f4-1111-4222-8333-123412341234", Text("UMIAppID"))
        Assert.Equal("vmss-avd-pool", Text("UMIScaleSets").Trim())
    End Sub

    Public Sub JobsAreListedNewestFirstWithErrorsMarked()
        SelectNode("Azure")
        ' The jobs already in the grid are counted first, so the two sync jobs added by this test
        ' are found by the change in count.
        Dim before = JobRows().Count
        Trigger(Sub() Ctl(Of Button)("ButtonSyncEntraConnect").PerformClick())
        ' The first sync's command must reach the state file before the seed is swapped. This way
        ' the first run sees the original names and the second sees the renamed VM.
        WaitFor(Function() StateText().Contains("Start-ADSyncSyncCycle"))
        ResetState(Function(seed) seed.Replace("vm-master-01", "vm-renamed"))
        Trigger(Sub() Ctl(Of Button)("ButtonSyncEntraConnect").PerformClick())
        ' The wait ends only once both new rows exist and neither has an empty column 2 or a
        ' Running status in column 3.
        WaitFor(Function() JobRows().Count = before + 2 AndAlso JobRows().Take(2).All(Function(r) r(2) <> "" AndAlso r(3) <> "Running"))
        Dim rows = JobRows().Take(2).ToList()
        Assert.Equal({"EntraConnectSync", "EntraConnectSync"}, rows.Select(Function(r) r(0)))
        ' Newest first means row 0's time in column 1 is not earlier than row 1's.
        Assert.True(Date.Parse(rows(0)(1)) >= Date.Parse(rows(1)(1)))
        ' The newer run, made after the rename, carries the error mark; the older one does not.
        Assert.Equal({"Completed-----Error", "Completed"}, rows.Select(Function(r) r(3)))
        Dim details As String = Nothing
        ' Selecting row 0 picks the newest job, the one that ended with the error mark, for
        ' JobDetails.
        UI(Sub() Ctl(Of DataGridView)("DGJob").Rows(0).Selected = True)
        ' The action answers the modal details dialog: it copies the Joblogs text and closes the
        ' dialog with JObOKButton.
        Trigger(Sub() Ctl(Of ToolStripMenuItem)("JobDetails").PerformClick(), New Action(Of Form)(Sub(f)
                                                                                                   details = Member(Of TextBox)(f, "Joblogs").Text
                                                                                                   Member(Of Button)(f, "JObOKButton").PerformClick()
                                                                                               End Sub))
        Assert.Contains("vm-master-01", details)
        Assert.Contains("Info: Completed", details)
    End Sub

    Public Sub RdpConsoleStartsTheClientOnTheMachinesAddress()
        SelectNode("vm-master-01")
        Trigger(Sub() Ctl(Of ToolStripMenuItem)("VMLaunchRDP").PerformClick())
        ' Runner sets AVDMANAGE_MSTSC_LOG to this path, so the client started for the console is
        ' expected to record its arguments in this file.
        WaitFor(Function() File.Exists(StatePath & ".mstsc"))
        Assert.Equal("/admin /v:10.10.1.4", File.ReadAllText(StatePath & ".mstsc").Trim())
    End Sub
End Class
