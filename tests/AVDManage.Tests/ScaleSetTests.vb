' Scale set jobs against the Azure stand-in.

Public Class ScaleSetTests
    ' The dialog's network, subnet, name, prefix, instances and local admin.
    Private Shared Sub Place(dialog As Form, name As String, mode As String, instances As Integer)
        ' Place fills the network, subnet, name, prefix, instance and admin fields shared by the
        ' new-set dialogs. The subnet is chosen by index 0, so the call works even after the first
        ' test renames default to snet-default.
        Choose(dialog, "NewVSVirtNetwork", "vnet-avd")
        Member(Of ComboBox)(dialog, "NewVSVirtSubnet").SelectedIndex = 0
        Member(Of TextBox)(dialog, "NewVSName").Text = name
        Choose(dialog, "NewVSOrchMode", mode)
        Member(Of TextBox)(dialog, "NewVSVMNamePrefix").Text = "avdnew"
        ' The instance count must lie within the control's Minimum and Maximum, or setting Value
        ' throws.
        Member(Of NumericUpDown)(dialog, "NewVSInstances").Value = instances
        Member(Of TextBox)(dialog, "NewVMLocalAdmin").Text = "avdadmin"
        ' This password passes the dialog's rules. The first test's rename step replaces it with a
        ' weak one to get the refusal.
        Member(Of TextBox)(dialog, "NewVMLocalPwd").Text = "Welcome-2026x"
    End Sub

    ''' <summary>
    ''' The dialog is submitted four times. The first three submissions are each refused for one
    ''' reason, and the fourth creates the set.
    ''' </summary>
    Public Sub NewUniformSetFromAManagedImageRefusesATakenNameAndAWeakPasswordThenJoinsAdAndTheHostPool()
        ' The subnet's resource path and its Name are both renamed in the seed. The check for
        ' /subnets/snet-default below then shows that the chosen subnet's ID reached the created
        ' set.
        ResetState(Function(seed) seed.Replace("/subnets/default", "/subnets/snet-default").Replace("""Name"": ""default""", """Name"": ""snet-default"""))
        SelectNode("ScaleSets")
        ' fill reuses the existing name vmss-avd-pool, so its OK is refused with the
        ' already-exists message, texts(0).
        Dim fill = New Action(Of Form)(Sub(f)
                                           Choose(f, "NewVMImageSource", "Managed Image")
                                           Choose(f, "NewVMSource", "img-avd-2026-11")
                                           Choose(f, "NewVMOSDiskType", "Ephemeral")
                                           Choose(f, "NewVSEphDiskLoc", "ResourceDisk")
                                           Choose(f, "NewVSVMSize", "Standard_D4ds_v5")
                                           Place(f, "vmss-avd-pool", "Uniform", 2)
                                           Member(Of CheckBox)(f, "NewVMJoinADDomain").Checked = True
                                           Member(Of TextBox)(f, "NewVMJoinADDomainName").Text = "contoso.com"
                                           Member(Of TextBox)(f, "NewVMJoinOrgUnit").Text = "OU=Hosts,DC=contoso,DC=com"
                                           Member(Of TextBox)(f, "NewVMJoinADUser").Text = "avdjoin"
                                           Member(Of TextBox)(f, "NewVMJoinADUserPwd").Text = "Join$Key-2026"
                                           Member(Of CheckBox)(f, "VSSJoinAVDHostPool").Checked = True
                                           Choose(f, "VSSAVDHostPools", "hp-avd-pooled")
                                           Member(Of Button)(f, "NewVSOK").PerformClick()
                                       End Sub)
        ' rename removes the name clash but gives a password missing required characters, which
        ' produces texts(1).
        Dim rename = New Action(Of Form)(Sub(f)
                                             Member(Of TextBox)(f, "NewVSName").Text = "vmss-avd-new"
                                             Member(Of TextBox)(f, "NewVMLocalPwd").Text = "welcome2026"
                                             Member(Of Button)(f, "NewVSOK").PerformClick()
                                         End Sub)
        ' strong restores the password but uses a prefix with an underscore, which is refused as
        ' "Invalid Name." in texts(2).
        Dim strong = New Action(Of Form)(Sub(f)
                                             Member(Of TextBox)(f, "NewVMLocalPwd").Text = "Welcome-2026x"
                                             Member(Of TextBox)(f, "NewVSVMNamePrefix").Text = "avd_new"
                                             Member(Of Button)(f, "NewVSOK").PerformClick()
                                         End Sub)
        ' prefix restores the valid prefix "avdnew", so this fourth submission passes every check
        ' and no fourth text is expected.
        Dim prefix = New Action(Of Form)(Sub(f)
                                             Member(Of TextBox)(f, "NewVSVMNamePrefix").Text = "avdnew"
                                             Member(Of Button)(f, "NewVSOK").PerformClick()
                                         End Sub)
        ' Each DialogResult.OK follows a submission expected to be refused. The returned texts
        ' therefore line up with the three refusals in order, and the last action leads to the
        ' create job.
        Dim texts = Click("NewVSS", fill, DialogResult.OK, rename, DialogResult.OK, strong, DialogResult.OK, prefix)
        Assert.Equal("A Scale Set With the name: vmss-avd-pool already exists", texts(0))
        Assert.StartsWith("The Local Administrator password must contain", texts(1))
        Assert.StartsWith("Invalid Name.", texts(2))
        Assert.Equal(3, texts.Count)
        Assert.Equal("Completed", JobEnds("CreateScaleSet:vmss-avd-new"))
        Dim created = Resource("vmss-avd-new")
        Assert.Contains("""Capacity"": 2", created)
        Assert.Contains("""Placement"": ""ResourceDisk""", created)
        Assert.Contains("userAssignedIdentities/AVDManage", created)
        Assert.Contains("/subnets/snet-default", created)
        ' The AD join account and password are expected in the set's stored settings as escaped
        ' quoted values.
        Assert.Contains("-ADAdmin \""avdjoin\"" -ADAdminPW \""Join$Key-2026\""", created)
        ' Instance 1 of the new set is named from the prefix plus a six-digit index: avdnew and
        ' 000001.
        Assert.Contains("avdnew000001", Resource("vmss-avd-new_1"))
        ' Joining the host pool requests a registration token, which shows up as
        ' RegistrationTokenOperation on hp-avd-pooled.
        Assert.Contains("RegistrationTokenOperation", Resource("hp-avd-pooled"))
        SelectNode("vmss-avd-new")
        Assert.Equal("Active Directory", Text("labelVSSJoinType"))
        Assert.Equal("hp-avd-pooled", Text("VSSWVDHostPool"))
        Assert.Equal("img-avd-2026-11", Text("VSSVMImageID"))
    End Sub

    Public Sub NewFlexibleSetFromTheAzureGalleryJoinsEntraId()
        ' The admin checks skipped for a specialized image come back for the Azure Gallery.
        ResetState(Function(seed) seed.Replace("""OsState"": ""Generalized""", """OsState"": ""Specialized"""))
        SelectNode("ScaleSets")
        Dim fill = New Action(Of Form)(Sub(f)
                                           Choose(f, "NewVMImageSource", "Managed Image")
                                           Choose(f, "NewVMSource", "img-avd-2026-11")
                                           Choose(f, "NewVMImageSource", "Azure Gallery")
                                           Choose(f, "NewVMAzurePublisher", "microsoftwindowsdesktop")
                                           Choose(f, "NewVMAzureOffer", "windows-11")
                                           Choose(f, "NewVMAzureSKU", "win11-24h2-avd")
                                           ' The SKU version is chosen by index 0 so that the test
                                           ' does not depend on the listed version strings.
                                           Member(Of ComboBox)(f, "NewVMAzureSKUVersion").SelectedIndex = 0
                                           Choose(f, "NewVMOSDiskType", "Persistent")
                                           Choose(f, "NewVMPersistDiskType", "Premium_LRS")
                                           Choose(f, "NewVSVMSize", "Standard_D4s_v5")
                                           Place(f, "vmss-avd-entra", "Flexible", 1)
                                           ' The domain name given with the Entra join is expected
                                           ' in the created set as EntraDNSSuffix.
                                           Member(Of CheckBox)(f, "NewVMJoinEntraID").Checked = True
                                           Member(Of TextBox)(f, "NewVMJoinADDomainName").Text = "contoso.com"
                                           ' The blank admin name is the only refusal expected, so
                                           ' the admin action only has to fill it in.
                                           Member(Of TextBox)(f, "NewVMLocalAdmin").Text = ""
                                           Member(Of Button)(f, "NewVSOK").PerformClick()
                                       End Sub)
        Dim admin = New Action(Of Form)(Sub(f)
                                            Member(Of TextBox)(f, "NewVMLocalAdmin").Text = "avdadmin"
                                            Member(Of Button)(f, "NewVSOK").PerformClick()
                                        End Sub)
        Assert.Equal({"Please supply a Local VM Admin Name"}, Click("NewVSS", fill, DialogResult.OK, admin))
        Assert.Equal("Completed", JobEnds("CreateScaleSet:vmss-avd-entra"))
        Dim created = Resource("vmss-avd-entra")
        Assert.Contains("""OrchestrationMode"": ""Flexible""", created)
        Assert.Contains("""StorageAccountType"": ""Premium_LRS""", created)
        Assert.Contains("""EntraDNSSuffix"": ""contoso.com""", created)
        Assert.Contains("userAssignedIdentities/AVDManage", created)
        SelectNode("vmss-avd-entra")
        Assert.Equal("Entra ID", Text("labelVSSJoinType"))
        Assert.Equal("Azure Gallery", Text("VSImageVal"))
        ' The Flexible set was created with one instance, so its grid shows exactly one row.
        Assert.Single(Rows("VSSInstanceGridView"))
    End Sub
    Public Sub PowerStopsStartsAndRestartsAllInstances()
        SelectNode("vmss-avd-flex")
        Click("SSStopAll", DialogResult.OK)
        Assert.Equal("Completed", JobEnds("StopVMs:vmss-avd-flex"))
        Assert.Contains("""PowerState"": ""VM deallocated""", Resource("vmss-avd-flex_5e7a1c2d"))
        SelectNode("vmss-avd-flex")
        Click("SSStartAll", DialogResult.OK)
        Assert.Equal("Completed", JobEnds("StartVMs:vmss-avd-flex"))
        Assert.Contains("""PowerState"": ""VM running""", Resource("vmss-avd-flex_5e7a1c2d"))
        SelectNode("vmss-avd-flex")
        ' The restart confirmation is answered with Cancel, so no restart job is awaited.
        Click("SSRestartAll", DialogResult.Cancel)
        ' Every "Capacity": 1 in the seed becomes 0, leaving the flex set with no instances.
        ' SSRestartAll then shows only the refusal message, which is the one text returned.
        ResetState(Function(seed) seed.Replace("""Capacity"": 1", """Capacity"": 0"))
        SelectNode("vmss-avd-flex")
        Assert.Equal({"There are no VM instances in the scaleset."}, Click("SSRestartAll"))
    End Sub

    Public Sub OperationsUpdateReimageAndRedeployAllInstances()
        ' All instances start out of date, so column 6 reads False for both pool instances before
        ' the update.
        ResetState(Function(seed) seed.Replace("""LatestModelApplied"": true", """LatestModelApplied"": false"))
        SelectNode("vmss-avd-pool")
        Assert.Equal({"False", "False"}, Rows("VSSInstanceGridView").Select(Function(r) r(6)))
        Click("SSUpdateAll", DialogResult.OK)
        Assert.Equal("Completed", JobEnds("UpdateScaleSet:vmss-avd-pool"))
        Assert.Contains("""LatestModelApplied"": true", Resource("vmss-avd-pool_1"))
        Assert.Contains(":vmss-avd-pool;", Resource("vm-master-01"))
        SelectNode("vmss-avd-pool")
        Assert.Equal({"True", "True"}, Rows("VSSInstanceGridView").Select(Function(r) r(6)))
        Click("SSReImageAll", DialogResult.OK)
        Assert.Equal("Completed", JobEnds("ReImageScaleSet:vmss-avd-pool"))
        Assert.Contains("ReimagedTime", Resource("vmss-avd-pool_0"))
        ' The power state is matched together with the TimeCreated that follows it, which limits
        ' the edit to the entry with that creation time. Redeploy is then expected to leave the
        ' flex instance running.
        ResetState(Function(seed) seed.Replace("""VM running"",
      ""TimeCreated"": ""2026-12-05T10:02:00+00:00""", """VM deallocated"",
      ""TimeCreated"": ""2026-12-05T10:02:00+00:00"""))
        SelectNode("vmss-avd-flex")
        Click("SSRedployAll", DialogResult.OK)
        Assert.Equal("Completed", JobEnds("ReDeployScaleSet:vmss-avd-flex"))
        Assert.Contains("""PowerState"": ""VM running""", Resource("vmss-avd-flex_5e7a1c2d"))
    End Sub

    Public Sub NewTokenAndInstanceLogonsChangeTheHostPool()
        SelectNode("vmss-avd-pool")
        Trigger(Sub() Ctl(Of Button)("VSSGenWVDToken").PerformClick())
        Dim expiry = Date.Parse(Text("VSSAVDTokenExpiry"))
        ' The token expiry must fall between 7 and 9 hours from now, a two-hour window that
        ' absorbs delay while the job runs.
        Assert.InRange(expiry, Date.Now.AddHours(7), Date.Now.AddHours(9))
        ' Row 1 is instance 1, whose session host avdpool000001 is the resource checked after the
        ' click.
        UI(Sub() Ctl(Of DataGridView)("VSSInstanceGridView").Rows(1).Selected = True)
        Click("WVDDisableLogons")
        Assert.Contains("""AllowNewSession"": false", Resource("hp-avd-pooled/avdpool000001.contoso.com"))
        SelectNode("vmss-avd-pool")
        ' Column 8 holds the allow-new-session flag, so disabling logons shows False there after
        ' the node is reselected.
        Assert.Equal("False", Rows("VSSInstanceGridView")(1)(8))
        UI(Sub() Ctl(Of DataGridView)("VSSInstanceGridView").Rows(1).Selected = True)
        Click("WVDEnableLogons")
        Assert.Contains("""AllowNewSession"": true", Resource("hp-avd-pooled/avdpool000001.contoso.com"))
    End Sub

    Public Sub ScaleSetLogonsDisableAndEnableEverySessionHost()
        SelectNode("vmss-avd-pool")
        Click("SSWVDDisableLogons", DialogResult.OK)
        ' Disabling at the set level sets AllowNewSession to false on both pool session hosts. The
        ' whole state is expected to hold exactly those two false entries.
        Assert.Equal(2, System.Text.RegularExpressions.Regex.Matches(StateText(), """AllowNewSession"": false").Count)
        SelectNode("vmss-avd-pool")
        Click("SSWVDEnableLogons", DialogResult.OK)
        Assert.DoesNotContain("""AllowNewSession"": false", StateText())
    End Sub

    Public Sub ResetAgentOfASessionHostThatNeedsAssistance()
        ' The status is matched together with the next two fields, whitespace included, so only
        ' session host entries with this exact layout become NeedsAssistance. The host of row 0
        ' must be one of them, because the reset job targets it below.
        ResetState(Function(seed) seed.Replace("""Status"": ""Available"",
      ""AllowNewSession"": true,
      ""Session"": 0,", """Status"": ""NeedsAssistance"",
      ""AllowNewSession"": true,
      ""Session"": 0,"))
        SelectNode("vmss-avd-pool")
        ' The instance menu is shown with row 0 selected, so the reset-agent item is checked while
        ' that host needs assistance. The menu is closed again before the item is clicked.
        UI(Sub()
               Ctl(Of DataGridView)("VSSInstanceGridView").Rows(0).Selected = True
               Ctl(Of ContextMenuStrip)("SSVMContextMenu").Show(App, 0, 0)
           End Sub)
        Assert.True(UI(Function() Ctl(Of ToolStripMenuItem)("WVDResetAgent").Available))
        UI(Sub() Ctl(Of ContextMenuStrip)("SSVMContextMenu").Close())
        Click("WVDResetAgent")
        Assert.Equal("Completed", JobEnds("ResetAVDAgent:avdpool000000.contoso.com"))
        Assert.Contains("RDAgentBootLoader", Resource("vmss-avd-pool_0"))
    End Sub

    Public Sub GetVmsListsEveryInstanceWithItsSessionHost()
        SelectNode("vmss-avd-pool")
        ' The grid is cleared first, so the rows read afterwards can only come from ButtonGetVMs.
        UI(Sub() Ctl(Of DataGridView)("VSSInstanceGridView").Rows.Clear())
        Trigger(Sub() Ctl(Of Button)("ButtonGetVMs").PerformClick())
        ' Column 10 is the session host name: the computer name plus the domain, one row per pool
        ' instance.
        Assert.Equal({"avdpool000000.contoso.com", "avdpool000001.contoso.com"}, Rows("VSSInstanceGridView").Select(Function(r) r(10)))
    End Sub

    Public Sub InstanceUpdateReimageAndRedeploy()
        ' Both edits are combined: the pool instances become out of date and the flex instance
        ' becomes deallocated, so update and redeploy each have something to change.
        ResetState(Function(seed) seed.Replace("""LatestModelApplied"": true", """LatestModelApplied"": false").Replace("""VM running"",
      ""TimeCreated"": ""2026-12-05T10:02:00+00:00""", """VM deallocated"",
      ""TimeCreated"": ""2026-12-05T10:02:00+00:00"""))
        Dim pick = Sub(scaleSet As String)
                       SelectNode(scaleSet)
                       UI(Sub() Ctl(Of DataGridView)("VSSInstanceGridView").Rows(0).Selected = True)
                   End Sub
        pick("vmss-avd-pool")
        Click("SSVMUpdate", DialogResult.OK)
        Assert.Equal("Completed", JobEnds("UpdateVM:vmss-avd-pool_0"))
        Assert.Contains("""LatestModelApplied"": true", Resource("vmss-avd-pool_0"))
        ' Updating instance 0 alone leaves instance 1 out of date.
        Assert.Contains("""LatestModelApplied"": false", Resource("vmss-avd-pool_1"))
        pick("vmss-avd-pool")
        Click("SSVMReimage", DialogResult.OK)
        Assert.Equal("Completed", JobEnds("ReImageVM:vmss-avd-pool_0"))
        Assert.Contains("ReimagedTime", Resource("vmss-avd-pool_0"))
        pick("vmss-avd-flex")
        Click("SSVMRedeploy", DialogResult.OK)
        Assert.Equal("Completed", JobEnds("ReDeployVM:vmss-avd-flex_5e7a1c2d"))
        Assert.Contains("""PowerState"": ""VM running""", Resource("vmss-avd-flex_5e7a1c2d"))
    End Sub

    Public Sub InstanceStopStartAndRestartCheckItsState()
        Dim instance = "vmss-avd-flex_5e7a1c2d"
        Dim pick = Sub()
                       SelectNode("vmss-avd-flex")
                       UI(Sub() Ctl(Of DataGridView)("VSSInstanceGridView").Rows(0).Selected = True)
                   End Sub
        pick()
        ' The flex instance is running in the seed, so starting it is refused, and the refusal
        ' names the instance by its resource name.
        Assert.Equal({"Cannot start " & instance & ". It is either running or updating."}, Click("StartVMToolStripMenuItem"))
        Click("StopVMToolStripMenuItem", DialogResult.OK)
        Assert.Equal("Completed", JobEnds("StopVM:" & instance))
        Assert.Contains("""PowerState"": ""VM deallocated""", Resource(instance))
        pick()
        ' After the stop, the OK answers the first dialog. The refusal, which now uses the
        ' computer name avdflex5e7a1c, is the second text returned.
        Assert.Equal("Cannot restart avdflex5e7a1c. It is either not running or updating.", Click("RestartVMToolStripMenuItem", DialogResult.OK)(1))
        ' The instance is now deallocated, so starting it goes ahead as a job.
        Click("StartVMToolStripMenuItem")
        Assert.Equal("Completed", JobEnds("StartVM:" & instance))
        Assert.Contains("""PowerState"": ""VM running""", Resource(instance))
    End Sub

    Public Sub ModifyResizesGrowsAndJoinsAFlexibleSetToEntraId()
        SelectNode("vmss-avd-flex")
        ' The set is renamed in the state after it was selected, so ModifyScaleSet no longer finds
        ' it and shows one message. ResetState then brings the set back.
        ResetState(Function(seed) seed.Replace("""Name"": ""vmss-avd-flex""", """Name"": ""vmss-gone"""))
        Assert.Single(Click("ModifyScaleSet"))
        ResetState()
        Dim grow = New Action(Of Form)(Sub(f)
                                           Choose(f, "NewVSVMSize", "Standard_D4s_v5")
                                           Member(Of NumericUpDown)(f, "NewVSInstances").Value = 2
                                           Member(Of CheckBox)(f, "NewVMJoinEntraID").Checked = True
                                           Member(Of TextBox)(f, "NewVMJoinADDomainName").Text = "contoso.com"
                                           Member(Of Button)(f, "NewVSUpdate").PerformClick()
                                       End Sub)
        ' An accepted update shows no message box, so the returned texts are empty.
        Assert.Empty(Click("ModifyScaleSet", grow))
        Assert.Equal("Completed", JobEnds("ModifyScaleSet:vmss-avd-flex"))
        Dim flex = Resource("vmss-avd-flex")
        Assert.Contains("""Capacity"": 2", flex)
        Assert.Contains("""Name"": ""Standard_D4s_v5""", flex)
        Assert.Contains("userAssignedIdentities/AVDManage", flex)
        SelectNode("vmss-avd-flex")
        Assert.Equal(2, Rows("VSSInstanceGridView").Count)
        Assert.Equal("Entra ID", Text("labelVSSJoinType"))
    End Sub

    Public Sub ModifyShrinksAUniformSetAndRemovesTheLastHostsSessionHostAndComputer()
        ' With PrefDelADComp checked, reducing the set also removes AD computer objects, which the
        ' CN checks confirm.
        Trigger(Sub() Ctl(Of CheckBox)("PrefDelADComp").Checked = True)
        SelectNode("vmss-avd-pool")
        Dim shrink = New Action(Of Form)(Sub(f)
                                             ' Going from 2 to 1 instance removes the higher
                                             ' instance, _1, with its session host avdpool000001,
                                             ' and keeps _0.
                                             Member(Of NumericUpDown)(f, "NewVSInstances").Value = 1
                                             Member(Of CheckBox)(f, "NewVMJoinADDomain").Checked = True
                                             ' The join password is entered again and is expected
                                             ' in the set's stored settings after the change.
                                             Member(Of TextBox)(f, "NewVMJoinADUserPwd").Text = "Join$Key-2026"
                                             Member(Of Button)(f, "NewVSUpdate").PerformClick()
                                         End Sub)
        Assert.Empty(Click("ModifyScaleSet", shrink))
        Assert.Equal("Completed", JobEnds("ReduceScaleSet:vmss-avd-pool"))
        Assert.Equal("Completed", JobEnds("RemoveAVDSessionHosts:vmss-avd-pool"))
        Assert.Equal("Completed", JobEnds("RemoveADComputers:vmss-avd-pool"))
        Assert.Contains("""Capacity"": 1", Resource("vmss-avd-pool"))
        Assert.Contains("-ADAdminPW \""Join$Key-2026\""", Resource("vmss-avd-pool"))
        ' An empty Resource result here means the instance is gone from the state, while _0
        ' remains.
        Assert.Equal("", Resource("vmss-avd-pool_1"))
        Assert.NotEqual("", Resource("vmss-avd-pool_0"))
        Assert.Equal("", Resource("hp-avd-pooled/avdpool000001.contoso.com"))
        Assert.DoesNotContain("CN=AVDPOOL000001", StateText())
        Assert.Contains("CN=AVDPOOL000000", StateText())
    End Sub

    Public Sub DeleteScaleSetOnlyWhenSettledThenCleansUpItsHosts()
        ' ProvisioningState is matched together with the OrchestrationMode line that follows it,
        ' which limits the change to Uniform sets. The pool set is then refused deletion.
        ResetState(Function(seed) seed.Replace("""ProvisioningState"": ""Succeeded"",
      ""OrchestrationMode"": ""Uniform""", """ProvisioningState"": ""Updating"",
      ""OrchestrationMode"": ""Uniform"""))
        SelectNode("vmss-avd-pool")
        ' Both OKs are answered, and the second text is the refusal naming the Updating state.
        Assert.Equal("vmss-avd-pool cannot be currently deleted. ProvisioningState: Updating", Click("DeleteScaleSet", DialogResult.OK, DialogResult.OK)(1))
        ResetState()
        ' With PrefDelADComp on, deleting the set also runs DeleteADComputer, so no CN=AVDPOOL
        ' entry may remain.
        Trigger(Sub() Ctl(Of CheckBox)("PrefDelADComp").Checked = True)
        SelectNode("vmss-avd-pool")
        Click("DeleteScaleSet", DialogResult.OK)
        Assert.Equal("Completed", JobEnds("DeleteScaleSet:vmss-avd-pool"))
        Assert.Equal("Completed", JobEnds("DeleteAVDSessionHosts:hp-avd-pooled"))
        Assert.Equal("Completed", JobEnds("DeleteADComputer:contoso.com"))
        Assert.Equal("", Resource("vmss-avd-pool"))
        Assert.Equal("", Resource("vmss-avd-pool_0"))
        Assert.DoesNotContain("hp-avd-pooled/avdpool", StateText())
        Assert.DoesNotContain("CN=AVDPOOL", StateText())
        ' The deleted set must also disappear from the tree.
        Assert.DoesNotContain("Azure/rg-avd-scalesets/Scale Sets/vmss-avd-pool", TreePaths())
    End Sub

    Public Sub DeleteVmInstanceWithItsSessionHostComputerAndEntraDevice()
        ' Both preferences are turned on, so the AD-joined pool instance loses its AD computer and
        ' the flex instance loses its Entra device.
        Trigger(Sub()
                    Ctl(Of CheckBox)("PrefDelADComp").Checked = True
                    Ctl(Of CheckBox)("PrefDelEntraDevice").Checked = True
                End Sub)
        Dim pick = Sub(scaleSet As String)
                       SelectNode(scaleSet)
                       UI(Sub() Ctl(Of DataGridView)("VSSInstanceGridView").Rows(0).Selected = True)
                   End Sub
        pick("vmss-avd-pool")
        Click("SSVMDelete", DialogResult.OK)
        Assert.Equal("Completed", JobEnds("DeleteVM:avdpool000000"))
        Assert.Equal("Completed", JobEnds("DeleteAVDSessionHost:avdpool000000.contoso.com"))
        Assert.Equal("Completed", JobEnds("DeleteADComputer:avdpool000000"))
        Assert.Equal("", Resource("vmss-avd-pool_0"))
        Assert.Contains("""Capacity"": 1", Resource("vmss-avd-pool"))
        Assert.Equal("", Resource("hp-avd-pooled/avdpool000000.contoso.com"))
        Assert.DoesNotContain("CN=AVDPOOL000000", StateText())
        ' Every null ExtensionProfile gets an AVDTurbo extension carrying an EntraDNSSuffix
        ' setting, the field seen on Entra-joined sets. Deleting the flex instance is then
        ' expected to run DeleteEntraDevice.
        ResetState(Function(seed) seed.Replace("""ExtensionProfile"": null", """ExtensionProfile"": {""Extensions"": [{""Name"": ""AVDTurbo"", ""Settings"": {""EntraDNSSuffix"": ""None""}}]}"))
        pick("vmss-avd-flex")
        Click("SSVMDelete", DialogResult.OK)
        Assert.Equal("Completed", JobEnds("DeleteVM:avdflex5e7a1c"))
        Assert.Equal("Completed", JobEnds("DeleteEntraDevice:avdflex5e7a1c"))
        Assert.Equal("", Resource("vmss-avd-flex_5e7a1c2d"))
        Assert.DoesNotContain("""DisplayName"": ""avdflex5e7a1c""", StateText())
    End Sub
End Class
