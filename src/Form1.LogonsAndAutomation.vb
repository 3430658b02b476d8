' Event handlers on the main form that drive Azure through PowerShell. They redeploy or reimage
' every instance of a scale set, switch a virtual desktop session host between accepting and
' refusing new sessions, and view or delete automation schedules. They also create and remove the
' AVD-Automate automation account. Long operations are wrapped in start-job and submitted on PS2
' after stopworker, and RefreshJobs then lists the background job. Quick queries run synchronously
' on PS after CheckTokens. Each handler clears the pipeline's Commands after every Invoke and in
' its Catch block, so the next AddScript starts from an empty pipeline.
Imports Microsoft.Win32
Imports System.Environment
Imports System.Threading
Imports System.Security.Principal
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Management.Automation

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Queues a background redeploy of every instance (-InstanceId *) of the scale set named by the
    ''' selected tree node. It refuses when capacity is zero or the provisioning state reads
    ''' "updating", and proceeds only after the user confirms. The job name
    ''' "ReDeployScaleSet:&lt;name&gt;" is what identifies the work in the job list.
    ''' </summary>
    Private Sub SSRedployAll_Click(sender As Object, e As EventArgs) Handles SSRedployAll.Click

        currentnode = AZTreeView.SelectedNode

        Dim strSSVMSS As String = currentnode.Name

        Dim strWVDHostPool As String = VSSWVDHostPool.Text
        Dim strProvState = VSSProvStateVal.Text

        ' The capacity text is compared numerically, so "0" counts as an empty scale set. The
        ' check runs before the Try, so conversion errors are not caught here.
        If VSSCapacityVal.Text = 0 Then
            MsgBox("There are no VM instances in the scaleset.", MsgBoxStyle.OkCancel, "Re-Deploy VM instances")
            Exit Sub
        End If

        ' LCase makes the check case-insensitive: "Updating" and "UPDATING" both block a second
        ' operation.
        If LCase(strProvState) = "updating" Then
            MsgBox("Scale Set " & strSSVMSS & " has a current operation. Please wait.", MsgBoxStyle.OkCancel, "Re-Deploy Scale Set")
            Exit Sub
        End If

        If MsgBoxResult.Cancel = MsgBox("Are you sure that you want to re-deploy " & strSSVMSS & "?", MsgBoxStyle.OkCancel, "Re-Deploy Scale Set") Then Exit Sub

        Try

            Dim strScript As String

            ' For a directory-joined scale set with a known proxy, the script block also queues a
            ' run command on the proxy VM. That command waits 150 seconds and then starts a delta
            ' sync cycle. It writes "redeploy", the getticks() value and the scale set name, which
            ' makes each run's output distinguishable. VB's And evaluates both operands.
            If VSSJoinADOrgUnit.Text <> "N/A" And DeleteADProxy <> Nothing Then
                strScript = "{Set-AzVmss -ResourceGroupName " & strSSRG & " -VMScaleSetName " & VSSNameVal.Text & " -InstanceId * -ReDeploy; Set-AzVMRunCommand -ErrorAction Continue -AsyncExecution -RunCommandName RunPowerShellScript -VMName " & DeleteADProxyName & " -ResourceGroupName " & DeleteADProxyRG & " -Location " & DeleteADProxyLoc & " -SourceScript {Start-Sleep -Seconds 150; Start-ADSyncSyncCycle -PolicyType Delta;write-host redeploy" & getticks() & ":" & strSSVMSS & ";}}"
            Else
                ' Without a directory join, the script block holds only the redeploy.
                strScript = "{Set-AzVmss -ResourceGroupName " & strSSRG & " -VMScaleSetName " & VSSNameVal.Text & " -InstanceId * -ReDeploy}"
            End If


            ' A host pool name other than "N/A" means the scale set backs a virtual desktop pool,
            ' so genWVDToken runs with that pool before the job is submitted.
            If strWVDHostPool <> "N/A" Then
                genWVDToken(strWVDHostPool)
            End If

            stopworker

            ' start-job returns once the job is queued, so Invoke comes back quickly while the
            ' redeploy continues in the background. strScript already carries its own braces and
            ' becomes the -scriptblock argument as written.
            PS2.AddScript("start-job -name ReDeployScaleSet:" & strSSVMSS & " -scriptblock " & strScript)
            PSresults = PS2.Invoke()
            PS2.Commands.Clear()

        Catch ex As Exception
            ' there was an error starting the scale set operation.
            PS2.Commands.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

        End Try

        PSresults = Nothing

        ' Blocks the UI thread for 1.5 seconds before RefreshJobs queries the job list.
        Thread.Sleep(1500)

        RefreshJobs

    End Sub

    ''' <summary>
    ''' Same flow as the redeploy handler, but it uses -ReImage and the job name
    ''' "ReImageScaleSet:&lt;name&gt;". Both the Set-AzVmss call and the message use the tree node's
    ''' name.
    ''' </summary>
    Private Sub SSReImageAll_Click(sender As Object, e As EventArgs) Handles SSReImageAll.Click

        currentnode = AZTreeView.SelectedNode

        Dim strSSVMSS As String = currentnode.Name

        Dim strWVDHostPool As String = VSSWVDHostPool.Text
        Dim strProvState = VSSProvStateVal.Text

        If VSSCapacityVal.Text = 0 Then
            MsgBox("There are no VM instances in the scaleset.", MsgBoxStyle.OkCancel, "Re-Image VM instances")
            Exit Sub
        End If

        If LCase(strProvState) = "updating" Then
            MsgBox("Scale Set " & strSSVMSS & " has a current operation. Please wait.", MsgBoxStyle.OkCancel, "Re-Image Scale Set")
            Exit Sub
        End If

        If MsgBoxResult.Cancel = MsgBox("Are you sure that you want to re-image " & strSSVMSS & "?", MsgBoxStyle.OkCancel, "Re-Image Scale Set") Then Exit Sub

        Try

            Dim strScript As String

            If VSSJoinADOrgUnit.Text <> "N/A" And DeleteADProxy <> Nothing Then
                ' The proxy run command writes "reimage" instead of "redeploy", so its output can
                ' be told apart from a redeploy sync.
                strScript = "{Set-AzVmss -ResourceGroupName " & strSSRG & " -VMScaleSetName " & strSSVMSS & " -InstanceId * -ReImage; Set-AzVMRunCommand -ErrorAction Continue -AsyncExecution -RunCommandName RunPowerShellScript -VMName " & DeleteADProxyName & " -ResourceGroupName " & DeleteADProxyRG & " -Location " & DeleteADProxyLoc & " -SourceScript {Start-Sleep -Seconds 150; Start-ADSyncSyncCycle -PolicyType Delta;write-host reimage" & getticks() & ":" & strSSVMSS & ";}}"
            Else
                strScript = "{Set-AzVmss -ResourceGroupName " & strSSRG & " -VMScaleSetName " & strSSVMSS & " -InstanceId * -ReImage}"
            End If

            If strWVDHostPool <> "N/A" Then
                genWVDToken(strWVDHostPool)
            End If

            stopworker

            PS2.AddScript("start-job -name ReImageScaleSet:" & strSSVMSS & " -scriptblock " & strScript)
            PSresults = PS2.Invoke()
            PS2.Commands.Clear()

        Catch ex As Exception
            ' there was an error starting the scale set operation.
            PS2.Commands.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

        End Try

        PSresults = Nothing

        Thread.Sleep(1500)

        RefreshJobs

    End Sub

    ''' <summary>
    ''' Lets the selected session host accept new user sessions. It reads grid columns 1 (instance
    ''' name), 3 (provisioning state) and 10 (session host name) from the first selected row. The
    ''' cmdlet runs synchronously rather than as a job. A selected row is required: with none,
    ''' SelectedRows(0) throws before the Try.
    ''' </summary>
    Private Sub WVDEnableLogons_Click(sender As Object, e As EventArgs) Handles WVDEnableLogons.Click

        currentnode = AZTreeView.SelectedNode

        Dim strProvState As String = VSSInstanceGridView.SelectedRows(0).Cells.Item(3).Value.ToString
        Dim strVMssiname As String = VSSInstanceGridView.SelectedRows(0).Cells.Item(1).Value.ToString

        ' Continues only for "Succeeded" or "Failed". Any other state, such as "Updating", shows
        ' the message and exits. Unlike the scale set handlers, this comparison is case-sensitive.
        If strProvState <> "Succeeded" And Not strProvState = "Failed" Then
            MsgBox("Vm Instance " & strVMssiname & " has a current operation. Please wait.", MsgBoxStyle.OkOnly, "Update VM Instance")
            Exit Sub
        End If

        Try

            Dim strWVDVM As String = VSSInstanceGridView.SelectedRows(0).Cells.Item(10).Value.ToString

            Dim strScript As String = "{Update-AzWvdSessionHost -HostPoolName " & VSSWVDHostPool.Text & " -ResourceGroupName " & strWVDRG & " -Name " & strWVDVM & " -AllowNewSession:$True -Force}"

            ' The cmdlet is invoked directly rather than through start-job, so the UI waits until
            ' the session host update returns.
            PS2.AddScript("Update-AzWvdSessionHost -HostPoolName " & VSSWVDHostPool.Text & " -ResourceGroupName " & strWVDRG & " -Name " & strWVDVM & " -AllowNewSession:$True -Force")
            PSresults = PS2.Invoke()
            PS2.Commands.Clear()

        Catch ex As Exception
            PS2.Commands.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

        PSresults = Nothing

        Thread.Sleep(1500)

        ' Clicking the Get VMs button programmatically reloads the instance grid, so the new
        ' session setting is shown.
        ButtonGetVMs.PerformClick()

    End Sub

    ''' <summary>
    ''' Mirror of the enable handler: the same state check and columns, but -AllowNewSession:$False
    ''' stops the host from taking new sessions.
    ''' </summary>
    Private Sub WVDDisableLogons_Click(sender As Object, e As EventArgs) Handles WVDDisableLogons.Click

        currentnode = AZTreeView.SelectedNode

        Dim strProvState As String = VSSInstanceGridView.SelectedRows(0).Cells.Item(3).Value.ToString
        Dim strVMssiname As String = VSSInstanceGridView.SelectedRows(0).Cells.Item(1).Value.ToString

        If strProvState <> "Succeeded" And Not strProvState = "Failed" Then
            MsgBox("Vm Instance " & strVMssiname & " has a current operation. Please wait.", MsgBoxStyle.OkOnly, "Update VM Instance")
            Exit Sub
        End If

        Try

            Dim strWVDVM As String = VSSInstanceGridView.SelectedRows(0).Cells.Item(10).Value.ToString

            Dim strScript As String = "{Update-AzWvdSessionHost -HostPoolName " & VSSWVDHostPool.Text & " -ResourceGroupName " & strWVDRG & " -Name " & strWVDVM & " -AllowNewSession:$False -Force}"

            PS2.AddScript("Update-AzWvdSessionHost -HostPoolName " & VSSWVDHostPool.Text & " -ResourceGroupName " & strWVDRG & " -Name " & strWVDVM & " -AllowNewSession:$False -Force")
            PSresults = PS2.Invoke()
            PS2.Commands.Clear()

        Catch ex As Exception
            PS2.Commands.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

        PSresults = Nothing

        Thread.Sleep(1500)

        ButtonGetVMs.PerformClick()

    End Sub

    Private Sub AutoAccJobs_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles AutoAccJobs.CellMouseDown
        ' Row index -1 is the header row, so the menu is attached only for right-clicks on data
        ' rows. Selecting the clicked row makes the menu items act on it through SelectedRows(0).
        ' Any other click detaches the menu.
        If e.Button = Windows.Forms.MouseButtons.Right And Not e.RowIndex = -1 Then
            AutoAccJobs.ContextMenuStrip = AutoMateContextMenu
            AutoAccJobs.Rows(e.RowIndex).Selected = True
        Else
            AutoAccJobs.ContextMenuStrip = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Shows details of the schedule named in column 2 of the selected job row. It uses two
    ''' queries: one for the schedule's properties and one for its weekly days.
    ''' </summary>
    Private Sub AutoViewSched_Click(sender As Object, e As EventArgs) Handles AutoViewSched.Click

        Dim strSchedName As String = AutoAccJobs.SelectedRows(0).Cells.Item(2).Value.ToString

        Dim strDays As String = Nothing
        Dim strNextRun As String = Nothing

        ' With Resume Next, a failing line is skipped and execution continues. If the schedule is
        ' not found, every line that reads results.Item(0) errors, including the MsgBox line, so
        ' no dialog appears.
        On Error Resume Next

        CheckTokens()

        ' The schedule name is wrapped in single quotes so that names containing spaces reach the
        ' cmdlet as one argument.
        PS.AddScript("Get-AzAutomationSchedule -Name '" & strSchedName & "' -ResourceGroupName " & strSSRG & " -AutomationAccountName " & AutoAccName.Text)
        results = PS.Invoke()
        PS.Commands.Clear()

        strNextRun = results.Item(0).Members.Item("NextRun").Value.ToString

        ' Get the Days of the week

        PS.AddScript("Get-AzAutomationSchedule -Name '" & strSchedName & "' -ResourceGroupName " & strSSRG & " -AutomationAccountName " & AutoAccName.Text & " | select -ExpandProperty WeeklyScheduleOptions  | foreach daysofweek -ErrorAction Continue")
        ' Each returned PSObject is one day from the weekly options. A schedule that is not weekly
        ' yields an empty collection, and Days is then shown blank.
        Dim days = PS.Invoke()
        PS.Commands.Clear()

        If days.Count > 0 Then
            For Each r As PSObject In days
                ' strDays starts as Nothing, which VB concatenates as an empty string. Two days
                ' produce, for example, "Monday, Friday, " with a trailing separator.
                strDays = strDays & (r.ToString()) & ", "
            Next
        End If

        MsgBox("Name: " & results.Item(0).Members.Item("Name").Value.ToString & vbNewLine & "Start Time: " & results.Item(0).Members.Item("StartTime").Value.ToString & vbNewLine & "Expiry Time: " & results.Item(0).Members.Item("ExpiryTime").Value.ToString & vbNewLine & "Next Run: " & strNextRun & vbNewLine & "Frequency: " & results.Item(0).Members.Item("Frequency").Value.ToString & vbNewLine & "Days: " & strDays, MsgBoxStyle.OkOnly, "Task Details")

        ' Restores normal error handling after the guarded block.
        On Error GoTo 0

        results = Nothing

    End Sub

    Private Sub AutoMateContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles AutoMateContextMenu.Opening
        ' CheckTokens runs every time the job context menu opens, ahead of whichever item is
        ' clicked.
        CheckTokens()
    End Sub

    ''' <summary>
    ''' Deletes the schedule named in column 2 of the selected row, synchronously on PS, then
    ''' re-selects the tree node to redraw the view.
    ''' </summary>
    Private Sub AutoDeleteJob_Click(sender As Object, e As EventArgs) Handles AutoDeleteJob.Click

        currentnode = AZTreeView.SelectedNode

        Me.Cursor = Cursors.WaitCursor

        Dim strSchedName As String = AutoAccJobs.SelectedRows(0).Cells.Item(2).Value.ToString
        Dim strRunbook As String = AutoAccJobs.SelectedRows(0).Cells.Item(1).Value.ToString
        Dim strAutoAcc As String = AutoAccName.Text

        Try

            CheckTokens()

            Dim strScript As String = "Remove-AzAutomationSchedule -Name '" & strSchedName & "' -ResourceGroupName " & strSSRG & " -AutomationAccountName " & strAutoAcc & " -force"
            PS.AddScript(strScript)

            results = PS.Invoke()
            PS.Commands.Clear()

        Catch ex As Exception
            ' there was an error
            PS.Commands.Clear()
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

        results = Nothing

        Thread.Sleep(1500)

        Me.Cursor = Cursors.Default

        ' reselect the current node so the view refreshes after the job removal
        AZTreeView.SelectedNode = Nothing
        ' Assigning the node that is already selected raises no selection event. Clearing
        ' SelectedNode first makes this assignment count as a change, so the node's selection
        ' handling runs again.
        AZTreeView.SelectedNode = currentnode

    End Sub

    ''' <summary>
    ''' Creates AVD-Automate in a background job, but only after two permission checks. The first
    ''' requires Owner, Contributor or Automation Contributor over the scale set resource group. The
    ''' second requires Owner, Role Based Access Control Administrator or User Access Administrator
    ''' over the virtual desktop resource group. The job creates the account with a system identity
    ''' and grants that identity one role on each group.
    ''' </summary>
    Private Sub CreateNewAutoAcc_Click(sender As Object, e As EventArgs) Handles CreateNewAutoAcc.Click

        currentnode = AZTreeView.SelectedNode

        If MsgBoxResult.Cancel = MsgBox("Are you sure that you want to create Automation Account: AVD-Automate?" & vbNewLine & vbNewLine & "A new Automation Account will be created and assigned a System Identity." & vbNewLine & vbNewLine & "The System Identity will be assigned the Virtual Machine Contributor role to the " & strSSRG & " Resource Group, and the Desktop Virtualization Contributor role to the " & strWVDRG & " Resource Group.", MsgBoxStyle.OkCancel, "New Automation Account") Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        Try

            Dim strScope As String = strSSRGID
            Dim strScope2 As String = "/subscriptions/" & strSubscriptionID
            Dim strScope3 As String = "/subscriptions/" & strSubscriptionID & "/resourceGroups"

            CheckTokens()

            Dim OKtoContinue As Integer = 0

            ' -ExpandPrincipalGroups includes roles the user holds through groups. The filter uses
            ' exact string equality against three scopes: the resource group ID, the subscription,
            ' and the subscription's resourceGroups path. An assignment at any other scope, such
            ' as a management group, does not count.
            PS.AddScript("Get-AzRoleAssignment -SignInName " & UserID.Text & " -ExpandPrincipalGroups | Where-Object {($_.scope.equals('" & strScope & "')) -or ($_.scope.equals('" & strScope2 & "')) -or ($_.scope.equals('" & strScope3 & "'))}")
            results = PS.Invoke()
            PS.Commands.Clear()

            For Each r As PSObject In results
                ' The flag is set to 1 by any matching role and is never reset within the loop, so
                ' a single match anywhere in the results passes the check.
                Select Case r.Members.Item("RoleDefinitionName").Value
                    Case Is = "Owner"
                        OKtoContinue = 1
                    Case Is = "Contributor"
                        OKtoContinue = 1
                    Case Is = "Automation Contributor"
                        OKtoContinue = 1
                End Select
            Next

            If OKtoContinue = 0 Then
                Me.Cursor = Cursors.Default
                MsgBox("Your account does not have sufficient permissions to the " & strSSRG & " Resource Group to create AVD-Automate.", MsgBoxStyle.OkOnly, "New Automation Account")
                Exit Sub
            End If

            ' The scope variables are reused for the virtual desktop resource group. The flag is
            ' reset next so the first check's result does not carry over.
            strScope = strWVDRGID
            strScope2 = "/subscriptions/" & strSubscriptionID
            strScope3 = "/subscriptions/" & strSubscriptionID & "/resourceGroups"

            OKtoContinue = 0

            PS.AddScript("Get-AzRoleAssignment -SignInName " & UserID.Text & " -ExpandPrincipalGroups | Where-Object {($_.scope.equals('" & strScope & "')) -or ($_.scope.equals('" & strScope2 & "')) -or ($_.scope.equals('" & strScope3 & "'))}")
            results = PS.Invoke()
            PS.Commands.Clear()

            For Each r As PSObject In results
                Select Case r.Members.Item("RoleDefinitionName").Value
                    Case Is = "Owner"
                        OKtoContinue = 1
                    Case Is = "Role Based Access Control Administrator"
                        OKtoContinue = 1
                    Case Is = "User Access Administrator"
                        OKtoContinue = 1
                End Select
            Next

            If OKtoContinue = 0 Then
                Me.Cursor = Cursors.Default
                MsgBox("Your account does not have sufficient permissions to the " & strWVDRG & " Resource Group to assign a role to AVD-Automate.", MsgBoxStyle.OkOnly, "New Automation Account")
                Exit Sub
            End If

            ' The job's statements are joined with semicolons inside one script block. $SAMI
            ' receives the new account's identity principal ID inside the job, and the last
            ' statement closes the brace.
            Dim strScript As String = "{New-AzAutomationAccount -Name AVD-Automate -Location " & strLocation & " -ResourceGroupName " & strSSRG & " -AssignSystemIdentity;"
            strScript = strScript & "$SAMI = (Get-AzAutomationAccount -ResourceGroupName " & strSSRG & " -Name AVD-Automate).Identity.PrincipalId;"
            strScript = strScript & "New-AzRoleAssignment -ObjectId $SAMI -ObjectType ServicePrincipal -scope " & strSSRGID & " -RoleDefinitionName 'Virtual Machine Contributor';"
            strScript = strScript & "New-AzRoleAssignment -ObjectId $SAMI -ObjectType ServicePrincipal -scope " & strWVDRGID & " -RoleDefinitionName 'Desktop Virtualization Contributor'}"

            stopworker

            PS2.AddScript("start-job -name AssignContributor:AVD-Automate -scriptblock " & strScript)
            PSresults = PS2.Invoke()
            PS2.Commands.Clear()

            ' The create button is hidden as soon as the job is queued, before its outcome is
            ' known.
            CreateNewAutoAcc.Visible = False

        Catch ex As Exception
            PS2.Commands.Clear()
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

        PSresults = Nothing

        Thread.Sleep(1500)

        Me.Cursor = Cursors.Default

        RefreshJobs

    End Sub

    ''' <summary>
    ''' Deletes AVD-Automate in a background job. It requires a direct Owner assignment on both
    ''' resource groups, queried by -ResourceGroupName without group expansion. The job removes all
    ''' runbooks, then every role assignment of the object ID in AutoAccObjID, then the account
    ''' itself.
    ''' </summary>
    Private Sub AutoDeleteAcc_Click(sender As Object, e As EventArgs) Handles AutoDeleteAcc.Click

        currentnode = aznode

        If MsgBoxResult.Cancel = MsgBox("Are you sure that you want to delete Automation Account: AVD-Automate?", MsgBoxStyle.OkCancel, "Delete Automation Account") Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        Try

            CheckTokens()

            Dim OKtoContinue As Integer = 0

            PS.AddScript("Get-AzRoleAssignment -SignInName " & UserID.Text & " -ResourceGroupName " & strSSRG)
            results = PS.Invoke()
            PS.Commands.Clear()

            For Each r As PSObject In results
                ' Only the exact role name "Owner" passes. Contributor-level roles are not enough
                ' for deletion.
                If r.Members.Item("RoleDefinitionName").Value = "Owner" Then OKtoContinue = 1
            Next

            If OKtoContinue = 0 Then
                Me.Cursor = Cursors.Default
                MsgBox("Your account does not have sufficient permissions to the " & strSSRG & " Resource Group to delete roles for AVD-Automate.", MsgBoxStyle.OkOnly, "New Automation Account")
                Exit Sub
            End If

            OKtoContinue = 0

            PS.AddScript("Get-AzRoleAssignment -SignInName " & UserID.Text & " -ResourceGroupName " & strWVDRG)
            results = PS.Invoke()
            PS.Commands.Clear()

            For Each r As PSObject In results
                If r.Members.Item("RoleDefinitionName").Value = "Owner" Then OKtoContinue = 1
            Next

            If OKtoContinue = 0 Then
                Me.Cursor = Cursors.Default
                MsgBox("Your account does not have sufficient permissions to the " & strWVDRG & " Resource Group to delete a role for AVD-Automate.", MsgBoxStyle.OkOnly, "New Automation Account")
                Exit Sub
            End If

            Dim strScript As String = "{Get-AzAutomationRunbook -ResourceGroupName " & strSSRG & " -AutomationAccountName AVD-Automate | Remove-AzAutomationRunbook -force; " & " Get-AzRoleAssignment -ObjectId " & AutoAccObjID.Text & " | Remove-AzRoleAssignment; Remove-AzAutomationAccount -Name AVD-Automate -ResourceGroupName " & strSSRG & " -force}"

            stopworker

            PS2.AddScript("start-job -name DeleteAutomationAccount:AVD-Automate -scriptblock " & strScript)
            PSresults = PS2.Invoke()
            PS2.Commands.Clear()

            ' The tree is updated right after queueing, not after the job completes. The selected
            ' node is removed and the selection moves to autonode, which raises that node's
            ' selection handling.
            AZTreeView.SelectedNode.Remove()
            AZTreeView.SelectedNode = autonode
            CreateNewAutoAcc.Visible = True
            SSNewTask.Visible = False

        Catch ex As Exception
            ' Both pipelines are cleared because the failure may come from a permission query on
            ' PS or from the job submission on PS2.
            PS.Commands.Clear()
            PS2.Commands.Clear()
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, vbExclamation)
        End Try

        results = Nothing
        PSresults = Nothing

        Thread.Sleep(1500)

        Me.Cursor = Cursors.Default

        ' currentnode is left on autonode, the node selected after the removal, before RefreshJobs
        ' runs.
        currentnode = autonode

        RefreshJobs

    End Sub

End Class
