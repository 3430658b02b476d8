' Scale set jobs against the Azure stand-in.

Public Class ScaleSetTests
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
        Click("SSRestartAll", DialogResult.Cancel)
        ResetState(Function(seed) seed.Replace("""Capacity"": 1", """Capacity"": 0"))
        SelectNode("vmss-avd-flex")
        Assert.Equal({"There are no VM instances in the scaleset."}, Click("SSRestartAll"))
    End Sub

    Public Sub OperationsUpdateReimageAndRedeployAllInstances()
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
        Assert.InRange(expiry, Date.Now.AddHours(7), Date.Now.AddHours(9))
        UI(Sub() Ctl(Of DataGridView)("VSSInstanceGridView").Rows(1).Selected = True)
        Click("WVDDisableLogons")
        Assert.Contains("""AllowNewSession"": false", Resource("hp-avd-pooled/avdpool000001.contoso.com"))
        SelectNode("vmss-avd-pool")
        Assert.Equal("False", Rows("VSSInstanceGridView")(1)(8))
        UI(Sub() Ctl(Of DataGridView)("VSSInstanceGridView").Rows(1).Selected = True)
        Click("WVDEnableLogons")
        Assert.Contains("""AllowNewSession"": true", Resource("hp-avd-pooled/avdpool000001.contoso.com"))
    End Sub

    Public Sub ScaleSetLogonsDisableAndEnableEverySessionHost()
        SelectNode("vmss-avd-pool")
        Click("SSWVDDisableLogons", DialogResult.OK)
        Assert.Equal(2, System.Text.RegularExpressions.Regex.Matches(StateText(), """AllowNewSession"": false").Count)
        SelectNode("vmss-avd-pool")
        Click("SSWVDEnableLogons", DialogResult.OK)
        Assert.DoesNotContain("""AllowNewSession"": false", StateText())
    End Sub

    Public Sub ResetAgentOfASessionHostThatNeedsAssistance()
        ResetState(Function(seed) seed.Replace("""Status"": ""Available"",
      ""AllowNewSession"": true,
      ""Session"": 0,", """Status"": ""NeedsAssistance"",
      ""AllowNewSession"": true,
      ""Session"": 0,"))
        SelectNode("vmss-avd-pool")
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
        UI(Sub() Ctl(Of DataGridView)("VSSInstanceGridView").Rows.Clear())
        Trigger(Sub() Ctl(Of Button)("Button2").PerformClick())
        Assert.Equal({"avdpool000000.contoso.com", "avdpool000001.contoso.com"}, Rows("VSSInstanceGridView").Select(Function(r) r(10)))
    End Sub

    Public Sub InstanceUpdateReimageAndRedeploy()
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
        Assert.Equal({"Cannot start " & instance & ". It is either running or updating."}, Click("StartVMToolStripMenuItem"))
        Click("StopVMToolStripMenuItem", DialogResult.OK)
        Assert.Equal("Completed", JobEnds("StopVM:" & instance))
        Assert.Contains("""PowerState"": ""VM deallocated""", Resource(instance))
        pick()
        Assert.Equal("Cannot restart avdflex5e7a1c. It is either not running or updating.", Click("RestartVMToolStripMenuItem", DialogResult.OK)(1))
        Click("StartVMToolStripMenuItem")
        Assert.Equal("Completed", JobEnds("StartVM:" & instance))
        Assert.Contains("""PowerState"": ""VM running""", Resource(instance))
    End Sub
End Class
