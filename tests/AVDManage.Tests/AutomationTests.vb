' Runbook and application registration jobs against the Azure stand-in.
Imports System.IO
Imports System.Text.RegularExpressions

Public Class AutomationTests
    ''' <summary>
    ''' The delete is awaited through JobEnds before the role edit below, so the edit is made to a
    ''' state file that already lacks the account.
    ''' </summary>
    Public Sub DeleteThenCreateTheAutomationAccount()
        SelectNode("AVD-Automate")
        Click("AutoDeleteAcc", DialogResult.OK)
        Assert.Equal("Completed", JobEnds("DeleteAutomationAccount:AVD-Automate"))
        ' Resource returns "" when no top-level block carries that name, so the account's runbook
        ' Scale-AVD is gone along with the account.
        Assert.Equal("", Resource("Scale-AVD"))
        Assert.DoesNotContain("4c3b2a19-0000-4000-8000-0000000a0707", StateText())
        Assert.DoesNotContain("""AutomationAccountName"": ""AVD-Automate""", StateText())
        ' Contributor on the subscription and the role administrator on the host pool's group.
        File.WriteAllText(Runner.StatePath, StateText().Replace("""RoleDefinitionName"": ""Owner""", """RoleDefinitionName"": ""Contributor""},{""Scope"": ""/subscriptions/5f1c2d3e-1111-4222-8333-944455556666/resourceGroups/rg-avd-hostpool"", ""SignInName"": ""admin@contoso.com"", ""RoleDefinitionName"": ""Role Based Access Control Administrator"""))
        ' The Replace above works on raw JSON text. It closes the Owner entry with "}," and opens
        ' a second assignment on the host pool's group, so the JSON stays well formed only while
        ' RoleDefinitionName is that entry's last field.
        SelectNode("AutoNode")
        Click("CreateNewAutoAcc", DialogResult.OK)
        ' The role checks below read state only once the AssignContributor job has ended.
        Assert.Equal("Completed", JobEnds("AssignContributor:AVD-Automate"))
        ' The lazy [\s\S]*? takes the first PrincipalId after the account's name, which is the new
        ' account's identity. If nothing matches, Groups(1) is "" and the patterns below would
        ' search for an empty ObjectId.
        Dim principal = Regex.Match(StateText(), """AutomationAccountName"": ""AVD-Automate"",[\s\S]*?""PrincipalId"": ""([^""]*)""").Groups(1).Value
        ' [^}]* keeps each match inside a single assignment object, so the scope, the object id
        ' and the role must all sit in the same entry.
        Assert.Matches("""Scope"": ""[^""]*/rg-avd-scalesets"",[^}]*""ObjectId"": """ & principal & """,[^}]*""RoleDefinitionName"": ""Virtual Machine Contributor""", StateText())
        Assert.Matches("""Scope"": ""[^""]*/rg-avd-hostpool"",[^}]*""ObjectId"": """ & principal & """,[^}]*""RoleDefinitionName"": ""Desktop Virtualization Contributor""", StateText())
        ' With Reader in place of Owner the create is refused. Index 1 is the second message box,
        ' shown after the first has been answered OK.
        ResetState(Function(seed) seed.Replace("""RoleDefinitionName"": ""Owner""", """RoleDefinitionName"": ""Reader"""))
        Assert.Equal("Your account does not have sufficient permissions to the rg-avd-scalesets Resource Group to create AVD-Automate.", Click("CreateNewAutoAcc", DialogResult.OK)(1))
    End Sub

    Public Sub IdentityAndApplicationRegistrationAreDeletedAndCreated()
        SelectNode("AVD-Join")
        ' With no replies, Answer closes the box with OK. The one text shows the delete stops at
        ' the federated-credential check.
        Assert.Equal({"There are one or more Federated Credentials assigned to AVD-Join. Please delete all Managed Identities before deleting AVD-Join."}, Click("DeleteWVDJoin"))
        ' Contributor on the subscription alone is not enough to delete the identity from the
        ' scale-set group.
        ResetState(Function(seed) seed.Replace("""RoleDefinitionName"": ""Owner""", """RoleDefinitionName"": ""Contributor"""))
        SelectNode("AVDManage")
        Assert.Equal("Your account does not have sufficient permissions to the rg-avd-scalesets Resource Group to delete AVDManage.", Click("DeleteAVDManage", DialogResult.OK)(1))
        ResetState()
        SelectNode("AVDManage")
        Click("DeleteAVDManage", DialogResult.OK)
        Assert.Equal("Completed", JobEnds("DeleteManagedIdentity:AVDManage"))
        Assert.Equal("", Resource("AVDManage"))
        ' The identity's credential named AVDManage-… is removed together with it.
        Assert.DoesNotContain("AVDManage-3b8e1a44", StateText())
        SelectNode("AVD-Join")
        Click("DeleteWVDJoin", DialogResult.OK)
        Assert.Equal("Completed", JobEnds("DeleteServicePrincipal:AVD-Join"))
        ' The surrounding quotes match the exact JSON string, so longer strings that only contain
        ' AVD-Join do not count.
        Assert.DoesNotContain("""AVD-Join""", StateText())
        SelectNode("ServicePrincipals")
        Click("ServPCreate", DialogResult.OK)
        ' The pattern is anchored at the opening of the servicePrincipals array, so the recreated
        ' AVD-Join has to be its first entry.
        Dim principal = Regex.Match(StateText(), """servicePrincipals"": \[\s*\{\s*""DisplayName"": ""AVD-Join"",\s*""Id"": ""([^""]*)""").Groups(1).Value
        Assert.Matches("""Scope"": ""[^""]*/rg-avd-hostpool"",[^}]*""ObjectId"": """ & principal & """,[^}]*""RoleDefinitionName"": ""Desktop Virtualization Host Pool Contributor""", StateText())
        Assert.Contains("Azure/Service Principals/AVD-Join", TreePaths())
        SelectNode("ServicePrincipals")
        ' The recreated identity gets a new PrincipalId, and the test expects the credential to be
        ' named AVDManage- plus that id, read from the new resource block.
        Click("UMICreate", DialogResult.OK)
        Dim subject = Regex.Match(Resource("AVDManage"), """PrincipalId"": ""([^""]*)""").Groups(1).Value
        Assert.Contains("""Name"": ""AVDManage-" & subject & """", StateText())
    End Sub

    ' Under Mono the task's start time reads empty once its dialog has closed, so the schedule
    ' itself is not made here (see the README); the dialog's checks are.
    Public Sub NewTaskRefusesATakenNameAndAWeekWithoutDays()
        SelectNode("vmss-avd-pool")
        ' The replies run in sequence. The first fills the dialog with a taken name and Weekly
        ' frequency and presses OK, and OK answers the refusal. Because the answered window is now
        ' the message box, the dialog that returns to the top takes the next action: a new name
        ' with Weekly still set and no days chosen, whose refusal is also answered OK. The last
        ' action cancels.
        Dim texts = Click("SSNewTask",
                          New Action(Of Form)(Sub(f)
                                                  Member(Of TextBox)(f, "NewTaskName").Text = "Weekday start"
                                                  Member(Of ComboBox)(f, "NewTaskRunBook").SelectedItem = "Scale-AVD"
                                                  Member(Of ComboBox)(f, "NewTaskFrequency").SelectedItem = "Weekly"
                                                  Member(Of Button)(f, "NewTaskOK").PerformClick()
                                              End Sub),
                          DialogResult.OK,
                          New Action(Of Form)(Sub(f)
                                                  Member(Of TextBox)(f, "NewTaskName").Text = "Nightly stop"
                                                  Member(Of Button)(f, "NewTaskOK").PerformClick()
                                              End Sub),
                          DialogResult.OK,
                          New Action(Of Form)(Sub(f) Member(Of Button)(f, "NewTaskCancel").PerformClick()))
        Assert.Equal({"A Task named Weekday start exists already.", "Please select the required days for your weekly schedule."}, texts)
    End Sub

    Public Sub ViewAndDeleteASchedule()
        SelectNode("AVD-Automate")
        ' Row 0 of the account's jobs grid is the seeded schedule "Weekday start".
        UI(Sub() Ctl(Of DataGridView)("AutoAccJobs").Rows(0).Selected = True)
        ' Single asserts that viewing shows exactly one message box.
        Dim shown = Click("AutoViewSched").Single()
        Assert.StartsWith("Name: Weekday start", shown)
        Assert.Contains("Monday, Tuesday, Wednesday, Thursday, Friday", shown)
        Click("AutoDeleteJob")
        Assert.DoesNotContain("Weekday start", StateText())
        ' Rows skips the grid's new-row placeholder, so Empty means no schedule rows remain.
        Assert.Empty(Rows("AutoAccJobs"))
    End Sub

    Public Sub NewRunbookSuggestsNameAndDescriptionRefusesATakenNameAndPublishes()
        ' The script's file name is what the dialog suggests as the runbook name.
        Dim script = Path.Combine(Path.GetTempPath(), "Task-Start-SS.ps1")
        File.WriteAllText(script, "param($SSRG, $SS)" & vbLf & "Start-AzVmss -ResourceGroupName $SSRG -VMScaleSetName $SS")
        Dim suggested As String = Nothing
        SelectNode("AVD-Automate")
        ' Browse opens a file dialog, which the path answers. The runbook dialog then returns to
        ' the top: its suggestions are recorded, a taken name is entered and the refusal is
        ' answered OK. The last action renames the runbook and publishes it.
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
        ' The file is deleted before the asserts, so a failure below still leaves no script in the
        ' temp folder.
        File.Delete(script)
        Assert.Equal("Task-Start-SS|Start Scale Set", suggested)
        Assert.Equal({"A Runbook named Scale-AVD exists already."}, texts)
        ' Take(3) compares only the first three cells, in the order name, status, description.
        Assert.Contains({"Task-Start-SS", "Published", "Start Scale Set"}, Rows("AutoAccRunBooks").Select(Function(r) r.Take(3).ToArray()))
        Assert.Contains("Start-AzVmss -ResourceGroupName $SSRG", Resource("Task-Start-SS"))
    End Sub

    Public Sub ModifyRunbookReimportsItFromANewScript()
        Dim script = Path.Combine(Path.GetTempPath(), "Scale-AVD-v2.ps1")
        File.WriteAllText(script, "param($SSRG, $SS)" & vbLf & "Restart-AzVmss -ResourceGroupName $SSRG -VMScaleSetName $SS")
        SelectNode("AVD-Automate")
        UI(Sub() Ctl(Of DataGridView)("AutoAccRunBooks").Rows(0).Selected = True)
        ' Only the script is replaced. The dialog returns after the file dialog closes and is
        ' confirmed unchanged, so the description checked below is kept.
        Click("AutoRBModify", New Action(Of Form)(Sub(f) Member(Of Button)(f, "NewTaskBrowse").PerformClick()), script,
              New Action(Of Form)(Sub(f) Member(Of Button)(f, "NewTaskOK").PerformClick()))
        File.Delete(script)
        Assert.Contains("Restart-AzVmss -ResourceGroupName $SSRG", Resource("Scale-AVD"))
        Assert.Contains("""Description"": ""Starts and stops scale set instances on a schedule""", Resource("Scale-AVD"))
    End Sub

    Public Sub DeleteRunbookRefusedWhileAScheduleUsesIt()
        SelectNode("AVD-Automate")
        ' Row 0 is Scale-AVD, which the seeded schedule names as its runbook.
        UI(Sub() Ctl(Of DataGridView)("AutoAccRunBooks").Rows(0).Selected = True)
        Assert.Equal({"Cannot delete Runbook as it is in use by existing Scheduled Tasks."}, Click("AutoRBDelete"))
        ' Pointing the schedule at another runbook name frees Scale-AVD. The row chosen above is
        ' still selected, so no reselect is needed.
        ResetState(Function(seed) seed.Replace("""RunbookName"": ""Scale-AVD""", """RunbookName"": ""Retired"""))
        ' Empty means the delete showed no message box at all.
        Assert.Empty(Click("AutoRBDelete"))
        Assert.Equal("", Resource("Scale-AVD"))
    End Sub

    Public Sub ResetClientSecretShowsTheNewSecret()
        SelectNode("AVD-Join")
        ' Two OK replies are given, one for the confirmation and one for the box with the secret
        ' in texts(1).
        Dim texts = Click("ResetWVDJoin", DialogResult.OK, DialogResult.OK)
        Assert.StartsWith("AVD-Join Secret reset. The Client Secret: ", texts(1))
        ' 42 is the length of the prefix asserted above, counted character by character; the next
        ' 40 characters are taken as the secret.
        Dim secret = texts(1).Substring(42, 40)
        ' Only the secret's first three characters are kept in state, as its Hint.
        Assert.Contains("""Hint"": """ & secret.Substring(0, 3) & """", StateText())
    End Sub
End Class
