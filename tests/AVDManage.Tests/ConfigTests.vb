' Configuration (subscription, location, Save and Open Config), the resource tree, permissions
' and preferences. Save Config locks the Config panel, so it comes after the error paths.
Imports System.IO

''' <summary>
''' The tests build on one another in the order written. The tenant, subscription, location and
''' groups picked by earlier tests are still selected when Save Config runs, and the saved config
''' drives the tree that later tests use.
''' </summary>
Public Class ConfigTests
    ''' <summary>
    ''' The process id keeps the file apart from that of any other test run on the same machine.
    ''' </summary>
    Private Shared ReadOnly ConfigFile As String = Path.Combine(Path.GetTempPath(), "avdmanage-test-" & Process.GetCurrentProcess().Id & ".config")

    ''' <summary>
    ''' Pick asserts that the selection raised no message box.
    ''' </summary>
    Private Sub Pick(combo As String, item As String)
        Assert.Empty(Trigger(Sub() Ctl(Of ComboBox)(combo).SelectedItem = item))
    End Sub

    Private Function Items(combo As String) As String()
        Return UI(Function() Ctl(Of ComboBox)(combo).Items.Cast(Of String)().ToArray())
    End Function

    ''' <summary>
    ''' Each click reports only the first missing field: an empty name comes before a missing
    ''' subscription.
    ''' </summary>
    Public Sub SaveConfigAsksForEachMissingField()
        UI(Sub() Ctl(Of TextBox)("LabConfigName").Text = "")
        Assert.Equal({"Please enter a config Name"}, Trigger(Sub() Ctl(Of Button)("ButSaveConfig").PerformClick()))
        UI(Sub() Ctl(Of TextBox)("LabConfigName").Text = "contoso")
        Assert.Equal({"Please enter a SubscriptionID"}, Trigger(Sub() Ctl(Of Button)("ButSaveConfig").PerformClick()))
    End Sub

    Public Sub PickSubscriptionShowsItsNameAndLocations()
        Pick("CBTenantID", "72f988bf-0000-4000-8000-00000000c0de")
        ' A subscription that can no longer be selected is reported and the cursor comes back.
        ResetState(Function(seed) seed.Replace("""Id"": ""5f1c2d3e-1111-4222-8333-944455556666""", """Id"": ""retired"""))
        ' With the subscription's Id changed, selecting it fails with a single message, and the
        ' cursor must be reset afterwards.
        Assert.Single(Trigger(Sub() Ctl(Of ComboBox)("CBSubscriptionID").SelectedItem = "5f1c2d3e-1111-4222-8333-944455556666"))
        Assert.Equal(Cursors.Default, UI(Function() App.Cursor))
        ResetState()
        ' Clearing the selection first makes the next Pick a real change, even though it is the
        ' same item.
        Trigger(Sub() Ctl(Of ComboBox)("CBSubscriptionID").SelectedIndex = -1)
        Pick("CBSubscriptionID", "5f1c2d3e-1111-4222-8333-944455556666")
        Assert.Equal("Contoso AVD", Text("LabSubName"))
        Assert.Equal({"eastus", "northeurope", "westeurope"}, Items("CBLocation"))
    End Sub

    Public Sub PickLocationListsItsResourceGroups()
        ' All three group combos are filled with the same list, the groups of the chosen location.
        Pick("CBLocation", "westeurope")
        Dim groups = {"rg-avd-hostpool", "rg-avd-master", "rg-avd-scalesets"}
        Assert.Equal(groups, Items("CBScaleSetRG"))
        Assert.Equal(groups, Items("CBMasterVMRG"))
        Assert.Equal(groups, Items("CBMasterWVDRG"))
    End Sub

    Public Sub OpenConfigOfAnotherFormatSaysSo()
        ' The file lacks SubscriptionID and every group key, so it is refused as a whole.
        File.WriteAllText(ConfigFile, "TenantID=72f988bf-0000-4000-8000-00000000c0de" & vbLf & "Location=westeurope" & vbLf)
        Dim texts = Trigger(Sub() Ctl(Of Button)("ButOpenConfig").PerformClick(), ConfigFile)
        Assert.Contains("File format incorrect. Please select a valid config file", texts.Single())
        ' After the refusal the panel stays usable and the status is not left at "Loading Config".
        Assert.True(UI(Function() Ctl(Of Panel)("ConfigPanel").Visible AndAlso Ctl(Of Button)("ButOpenConfig").Enabled))
        Assert.NotEqual("Loading Config", Text("BaseStatus"))
        ' A config naming a group that is not there is refused and the panel still loads lists.
        File.WriteAllLines(ConfigFile, {"TenantID=72f988bf-0000-4000-8000-00000000c0de", "SubscriptionID=5f1c2d3e-1111-4222-8333-944455556666", "Location=westeurope",
                                        "ScaleSetRG=rg-gone", "MasterVMRG=rg-avd-master", "AVDRG=rg-avd-hostpool"})
        ' rg-gone does not exist, so opening shows a single refusal.
        Assert.Single(Trigger(Sub() Ctl(Of Button)("ButOpenConfig").PerformClick(), ConfigFile))
        ' eastus lists only its own group. westeurope is picked back so that the later tests find
        ' its groups.
        Pick("CBLocation", "eastus")
        Assert.Equal({"rg-network-eastus"}, Items("CBScaleSetRG"))
        Pick("CBLocation", "westeurope")
    End Sub

    Public Sub OpenConfigReadsASavedFileAndLoadsTheTree()
        ' Opening a config in this process would end the program, so Spawn runs the openconfig
        ' scenario in a child process and reads its printed lines, which start with MESSAGE, NODE
        ' or CONFIG.
        Dim output = Children.Spawn("openconfig").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.DoesNotContain(output, Function(line) line.StartsWith("MESSAGE"))
        ' Substring(5) removes the "NODE " prefix.
        Assert.Equal(TreeOfSeed, output.Where(Function(line) line.StartsWith("NODE ")).Select(Function(line) line.Substring(5)))
        ' The child writes the config next to the state file, and the label shows a name taken
        ' from that file's name.
        Assert.Contains("CONFIG avdmanage-state-", output.Single(Function(line) line.StartsWith("CONFIG")))
    End Sub

    Public Sub SaveConfigWritesTheFileAndLoadsTheTree()
        File.Delete(ConfigFile)
        Pick("CBScaleSetRG", "rg-avd-scalesets")
        Pick("CBMasterVMRG", "rg-avd-master")
        Pick("CBMasterWVDRG", "rg-avd-hostpool")
        ' A cancelled file dialog, or a group gone from the location, leaves the panel open.
        Assert.Empty(Trigger(Sub() Ctl(Of Button)("ButSaveConfig").PerformClick()))
        Assert.True(UI(Function() Ctl(Of Button)("ButSaveConfig").Visible AndAlso Ctl(Of ComboBox)("CBLocation").Enabled))
        ' The match spans the Location line up to rg-avd-master's ResourceId, so only that group
        ' moves to eastus.
        ResetState(Function(seed) seed.Replace("""Location"": ""westeurope""," & vbLf & "      ""ProvisioningState"": ""Succeeded""," & vbLf & "      ""ResourceId"": ""/subscriptions/5f1c2d3e-1111-4222-8333-944455556666/resourceGroups/rg-avd-master""", """Location"": ""eastus""," & vbLf & "      ""ProvisioningState"": ""Succeeded""," & vbLf & "      ""ResourceId"": ""/subscriptions/5f1c2d3e-1111-4222-8333-944455556666/resourceGroups/rg-avd-master"""))
        ' rg-avd-master is no longer in westeurope, so the save gives one message and the panel
        ' stays open.
        Assert.Single(Trigger(Sub() Ctl(Of Button)("ButSaveConfig").PerformClick(), ConfigFile))
        Assert.True(UI(Function() Ctl(Of Button)("ButSaveConfig").Visible AndAlso Ctl(Of Panel)("ConfigPanel").Visible))
        ResetState()
        File.Delete(ConfigFile)
        Assert.Empty(Trigger(Sub() Ctl(Of Button)("ButSaveConfig").PerformClick(), ConfigFile))
        ' The file holds key=value lines in exactly this order, which is the same layout the child
        ' scenario writes for Open Config.
        Assert.Equal({"TenantID=72f988bf-0000-4000-8000-00000000c0de", "SubscriptionID=5f1c2d3e-1111-4222-8333-944455556666", "Location=westeurope",
                      "ScaleSetRG=rg-avd-scalesets", "MasterVMRG=rg-avd-master", "AVDRG=rg-avd-hostpool"}, File.ReadAllLines(ConfigFile))
        Assert.Equal(TreeOfSeed, TreePaths())
        ' Find with True searches every level of the tree for the node named vmss-avd-flex.
        Assert.Equal(Color.Blue, UI(Function() Ctl(Of TreeView)("AZTreeView").Nodes.Find("vmss-avd-flex", True).Single().ForeColor))
        Assert.Equal("/subscriptions/5f1c2d3e-1111-4222-8333-944455556666/resourceGroups/rg-avd-master", App.strMasterRGID)
        ' A hidden Save button means the Config panel is now locked, as the file's opening comment
        ' says.
        Assert.False(UI(Function() Ctl(Of Button)("ButSaveConfig").Visible))
    End Sub

    Public Sub RefreshRebuildsTheTreeAndTheButtonReselects()
        ' Renaming a VM in the state must show up only after the refresh menu rebuilds the tree.
        ResetState(Function(seed) seed.Replace("""Name"": ""vm-master-02""", """Name"": ""vm-gone"""))
        Trigger(Sub() Ctl(Of ToolStripMenuItem)("WVDRefresh").PerformClick())
        Dim paths = TreePaths()
        Assert.Contains("Azure/rg-avd-master/Virtual Machines/vm-gone", paths)
        Assert.DoesNotContain("Azure/rg-avd-master/Virtual Machines/vm-master-02", paths)
        SelectNode("vm-master-01")
        ' ButtonRefresh keeps the selected VM and shows its details again.
        Trigger(Sub() Ctl(Of Button)("ButtonRefresh").PerformClick())
        Assert.Equal("vm-master-01", UI(Function() Ctl(Of TreeView)("AZTreeView").SelectedNode.Name))
        Assert.Equal("vm-master-01", Text("VMNameVal"))
    End Sub

    Public Sub CheckPermissionsListsWhoHoldsWhichRole()
        ' Entries appear as a tab, the principal, a dash and the role, listed under their resource
        ' group.
        Trigger(Sub() Ctl(Of ToolStripMenuItem)("CheckRBAC").PerformClick())
        Dim details = Text("RBACDetails")
        Assert.Contains("Resource Group: rg-avd-master", details)
        Assert.Contains(vbTab & "Contoso Admin - Owner", details)
        Assert.Contains(vbTab & "9e8d7c6b-0000-4000-8000-0000000000f1 - Reader", details)
        Assert.Contains(vbTab & "AVD-Join - Desktop Virtualization Contributor", details)
        Assert.True(UI(Function() Ctl(Of Panel)("RBACPanel").Visible))
    End Sub

    Public Sub SavedPreferencesComeBackAndTheRunningProxyIsTaken()
        ' The preference boxes are filled with the Azure root node selected.
        SelectNode("Azure")
        UI(Sub()
               Ctl(Of TextBox)("PrefDomain").Text = "contoso.com"
               Ctl(Of TextBox)("PrefOrgUnit").Text = "OU=Hosts,DC=contoso,DC=com"
               Ctl(Of TextBox)("PrefADAdmin").Text = "contoso\joinadmin"
           End Sub)
        Trigger(Sub() Ctl(Of Button)("ButtonSavePrefs").PerformClick())
        ' With no AD proxy to take, the AD module is probed and the stored False stays off.
        Trigger(Sub() Ctl(Of CheckBox)("PrefDelADDeviceProxy").Checked = True)
        ' PrefDelADComp stays unchecked, and its registry value is still the string "False".
        Assert.False(UI(Function() Ctl(Of CheckBox)("PrefDelADComp").Checked))
        Assert.Equal("False", Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADComputer", Nothing))
        UI(Sub() Ctl(Of CheckBox)("PrefDelADDeviceProxy").Checked = False)
        ' A last candidate that is gone leaves no proxy.
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADProxy", "vm-master-02,vm-gone")
        Trigger(Sub() Ctl(Of CheckBox)("PrefDelADDeviceProxy").Checked = True)
        Assert.Equal(Color.Red, UI(Function() Ctl(Of Label)("LabelADProxy").ForeColor))
        UI(Sub() Ctl(Of CheckBox)("PrefDelADDeviceProxy").Checked = False)
        ' The last candidate, vm-master-01, exists, so it is taken as the proxy and its label
        ' turns green.
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADProxy", "vm-master-02,vm-master-01")
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADDNS", "True")
        ' Clearing the OU checks that checking the box restores the saved OU.
        UI(Sub() Ctl(Of TextBox)("PrefOrgUnit").Text = "")
        Trigger(Sub() Ctl(Of CheckBox)("PrefDelADDeviceProxy").Checked = True)
        Assert.Equal("OU=Hosts,DC=contoso,DC=com", Text("PrefOrgUnit"))
        Assert.Equal("vm-master-01", Text("LabelADProxy"))
        Assert.Equal(Color.Green, UI(Function() Ctl(Of Label)("LabelADProxy").ForeColor))
        Assert.True(UI(Function() Ctl(Of CheckBox)("PrefDelADDNS").Checked AndAlso Ctl(Of Button)("ButtonSyncEntraConnect").Enabled))
        Assert.True(UI(Function() Ctl(Of CheckBox)("PrefDelEntraDevice").Enabled))
        ' Unchecking writes "False" to the registry at once, without Save.
        Trigger(Sub() Ctl(Of CheckBox)("PrefDelADDNS").Checked = False)
        Assert.Equal("False", Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADDNS", Nothing))
    End Sub

    Public Sub SyncEntraRunsTheSyncOnTheProxy()
        SelectNode("Azure")
        Trigger(Sub() Ctl(Of Button)("ButtonSyncEntraConnect").PerformClick())
        Assert.Equal("EntraConnectSync", JobRows().First()(0))
        WaitFor(Function() StateText().Contains("Start-ADSyncSyncCycle -PolicyType Delta"))
    End Sub

    ''' <summary>
    ''' The paths are listed depth-first in tree order, matching what TreePaths walks. Both the
    ''' child's Open Config and Save Config must produce exactly this list.
    ''' </summary>
    Public Shared ReadOnly TreeOfSeed As String() = {
        "Azure", "Azure/Service Principals", "Azure/Service Principals/AVD-Join", "Azure/Service Principals/AVDManage",
        "Azure/rg-avd-scalesets", "Azure/rg-avd-scalesets/Automation", "Azure/rg-avd-scalesets/Automation/AVD-Automate",
        "Azure/rg-avd-scalesets/Scale Sets", "Azure/rg-avd-scalesets/Scale Sets/vmss-avd-flex", "Azure/rg-avd-scalesets/Scale Sets/vmss-avd-pool",
        "Azure/rg-avd-master", "Azure/rg-avd-master/Virtual Machines", "Azure/rg-avd-master/Virtual Machines/vm-master-01",
        "Azure/rg-avd-master/Virtual Machines/vm-master-02", "Azure/rg-avd-master/Snapshots",
        "Azure/rg-avd-master/Snapshots/snap-vm-master-01-2026-12-01", "Azure/rg-avd-master/Images", "Azure/rg-avd-master/Images/img-avd-2026-11"}
End Class
