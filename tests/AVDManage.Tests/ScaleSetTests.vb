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
End Class
