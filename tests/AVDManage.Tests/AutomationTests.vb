' Runbook and application registration jobs against the Azure stand-in.
Imports System.IO

Public Class AutomationTests
    Private Shared Function Click(item As String, ParamArray replies() As Object) As List(Of String)
        Return Trigger(Sub() Ctl(Of ToolStripMenuItem)(item).PerformClick(), replies)
    End Function

    Public Sub NewRunbookSuggestsNameAndDescriptionRefusesATakenNameAndPublishes()
        Dim script = Path.Combine(Path.GetTempPath(), "Task-Start-SS.ps1")
        File.WriteAllText(script, "param($SSRG, $SS)" & vbLf & "Start-AzVmss -ResourceGroupName $SSRG -VMScaleSetName $SS")
        Dim suggested As String = Nothing
        SelectNode("AVD-Automate")
        Dim texts = Click("AutoNewRunBook",
                          New Action(Of Form)(Sub(f) Member(Of Button)(f, "NewTaskBrowse").PerformClick()),
                          script,
                          New Action(Of Form)(Sub(f)
                                                  suggested = Member(Of TextBox)(f, "NewTaskName").Text & "|" & Member(Of TextBox)(f, "NewTaskDescription").Text
                                                  Member(Of TextBox)(f, "NewTaskName").Text = "Scale-AVD"
                                                  Member(Of Button)(f, "NewTaskOK").PerformClick()
                                              End Sub),
                          DialogResult.OK,
                          New Action(Of Form)(Sub(f)
                                                  Member(Of TextBox)(f, "NewTaskName").Text = "Task-Start-SS"
                                                  Member(Of Button)(f, "NewTaskOK").PerformClick()
                                              End Sub))
        File.Delete(script)
        Assert.Equal("Task-Start-SS|Start Scale Set", suggested)
        Assert.Equal({"A Runbook named Scale-AVD exists already."}, texts)
        Assert.Contains({"Task-Start-SS", "Published", "Start Scale Set"}, Rows("AutoAccRunBooks").Select(Function(r) r.Take(3).ToArray()))
        Assert.Contains("Start-AzVmss -ResourceGroupName $SSRG", Resource("Task-Start-SS"))
    End Sub

    Public Sub DeleteRunbookRefusedWhileAScheduleUsesIt()
        SelectNode("AVD-Automate")
        UI(Sub() Ctl(Of DataGridView)("AutoAccRunBooks").Rows(0).Selected = True)
        Assert.Equal({"Cannot delete Runbook as it is in use by existing Scheduled Tasks."}, Click("AutoRBDelete"))
        ResetState(Function(seed) seed.Replace("""RunbookName"": ""Scale-AVD""", """RunbookName"": ""Retired"""))
        Assert.Empty(Click("AutoRBDelete"))
        Assert.Equal("", Resource("Scale-AVD"))
    End Sub

    Public Sub ResetClientSecretShowsTheNewSecret()
        SelectNode("AVD-Join")
        Dim texts = Click("ResetWVDJoin", DialogResult.OK, DialogResult.OK)
        Assert.StartsWith("AVD-Join Secret reset. The Client Secret: ", texts(1))
        Dim secret = texts(1).Substring(42, 40)
        Assert.Contains("""Hint"": """ & secret.Substring(0, 3) & """", StateText())
    End Sub
End Class
