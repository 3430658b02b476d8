' Handles the form's buttons for the AVD-Join service principal, role-assignment reports,
' automation runbooks and schedules, and remote desktop launch. Most handlers call CheckTokens,
' queue a script on the shared PowerShell instance PS, call Invoke, and then clear PS.Commands so
' the next AddScript starts from an empty pipeline. Output goes into the shared results field and
' is read through PSObject members by property name, and handlers set results back to Nothing when
' done. After changes, LoadTree or RefreshJobs reloads the view. The visibility of UMICreate,
' ServPCreate and DeleteWVDJoin follows whether AVD-Join currently exists.
Imports System.Management.Automation

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Application ID of AVD-Join. ServPCreate_Click sets it from the New-AzADServicePrincipal
    ''' output, DeleteWVDJoin_Click passes it to Remove-AzADApplication and then blanks it.
    ''' </summary>
    Public strAVDJoinAppID As Object
    ''' <summary>
    ''' Object ID of AVD-Join, passed as -ObjectId when the role assignment is created.
    ''' </summary>
    Public strAVDJoinID As Object

    ''' <summary>
    ''' After confirmation, checks that the signed-in user holds an admin role at one of three
    ''' scopes, creates AVD-Join, removes its app credentials, and grants it Host Pool Contributor
    ''' on the host pool resource group. Each outcome sets the button visibility to match.
    ''' </summary>
    Private Sub ServPCreate_Click(sender As Object, e As EventArgs) Handles ServPCreate.Click
        currentnode = AZTreeView.SelectedNode
        ' Only OK is handled. Cancel or closing the box leaves the Select with no action.
        Select Case MsgBox("Do you want to create Service Principal: AVD-Join?" & vbCrLf & vbCrLf & "A new Azure Application will be created and assigned the Desktop Virtualization Host Pool Contributor role to the " & strWVDRG & " Resource Group.", MsgBoxStyle.OkCancel, "New Service Principal")
            Case vbOK
                Dim settingscope, scopeRG, scopewvdrg As String
                Dim permission As Integer
                ' The three accepted scopes are the host pool resource group ID, the subscription
                ' root, and the subscription's resourceGroups path.
                settingscope = strWVDRGID
                scopeRG = "/subscriptions/" & strSubscriptionID
                scopewvdrg = "/subscriptions/" & strSubscriptionID & "/resourceGroups"
                Cursor = Cursors.WaitCursor
                Try
                    CheckTokens()
                    permission = 0
                    ' -ExpandPrincipalGroups also returns roles held through group membership. The
                    ' Where-Object filter keeps only exact scope matches, so an Owner role on some
                    ' other resource group is dropped.
                    PS.AddScript("Get-AzRoleAssignment -SignInName " & UserID.Text & " -ExpandPrincipalGroups | Where-Object {($_.scope.equals('" & settingscope & "')) -or ($_.scope.equals('" & scopeRG & "')) -or ($_.scope.equals('" & scopewvdrg & "'))}")
                    results = PS.Invoke()
                    PS.Commands.Clear()
                    ' Any one of the three roles on any returned row sets permission to 1, and all
                    ' other role names leave it at 0.
                    For Each itemrow In results
                        Select Case itemrow.Members.Item("RoleDefinitionName").Value
                            Case "Owner"
                                permission = 1
                            Case "Role Based Access Control Administrator"
                                permission = 1
                            Case "User Access Administrator"
                                permission = 1
                        End Select
                    Next
                    If permission = 0 Then
                        Cursor = Cursors.Default
                        MsgBox("Your account does not have sufficient permissions to the " & strWVDRG & " Resource Group to assign a role to AVD-Join.", , "New Service Principal")
                        Exit Sub
                    End If
                    PS.AddScript("New-AzADServicePrincipal" & " -DisplayName AVD-Join")
                    results = PS.Invoke()
                    PS.Commands.Clear()

                    ' A failed creation can return nothing without throwing, so an empty result is
                    ' treated as a failure.
                    If results.Count < 1 Then
                        Cursor = Cursors.Default
                        MsgBox("AVD-Join not created. You must be a member of Entra Global Administrators, Application Developers, or Cloud Application Administrators to create AVD-Join.", , "New Service Principal")
                        UMICreate.Visible = False
                        ServPCreate.Visible = True
                        DeleteWVDJoin.Visible = False
                        Exit Sub
                    End If
                    ' The first returned object supplies both IDs, and later scripts in this
                    ' handler and in DeleteWVDJoin_Click build on them.
                    strAVDJoinID = results(0).Members("ID").Value
                    strAVDJoinAppID = results(0).Members("AppID").Value
                    ' Strips every credential from the new application, so a client secret exists
                    ' only after ResetWVDJoin_Click issues one.
                    PS.AddScript("Get-AzADApplication -ApplicationId " + strAVDJoinAppID + " | Remove-AzADAppCredential")
                    results = PS.Invoke()
                    PS.Commands.Clear()
                    PS.AddScript("New-AzRoleAssignment -ObjectId " + strAVDJoinID + " -ObjectType ServicePrincipal -scope " + strWVDRGID + " -RoleDefinitionName 'Desktop Virtualization Host Pool Contributor'")
                    results = PS.Invoke()
                    PS.Commands.Clear()
                    ' An empty result here means the principal exists but holds no role. Reloading
                    ' the tree shows that state from Azure.
                    If results.Count < 1 Then
                        Cursor = Cursors.Default
                        MsgBox("Your account does not have sufficient permissions to the " & strWVDRG & " Resource Group to assign a role to AVD-Join.", , "New Service Principal")
                        UMICreate.Visible = False
                        DeleteWVDJoin.Visible = False
                        ' After each change, lastloadtree is set a day back before LoadTree is
                        ' called. WVDRefresh_Click sets it after the load instead.
                        lastloadtree = DateTime.Now.AddDays(-1)
                        LoadTree()
                        Exit Sub
                    End If
                    ' Success: creation is hidden and the managed identity and delete buttons are
                    ' offered.
                    UMICreate.Visible = True
                    ServPCreate.Visible = False
                    DeleteWVDJoin.Visible = True
                Catch ex As Exception
                    ' Clears the queued script so it is not run again together with the next
                    ' AddScript.
                    PS.Commands.Clear()
                    UMICreate.Visible = False
                    ServPCreate.Visible = True
                    DeleteWVDJoin.Visible = False
                    lastloadtree = DateTime.Now.AddDays(-1)
                    LoadTree()
                    Cursor = Cursors.Default
                    MsgBox(ex.Message, vbExclamation)
                End Try
                ' Reached after both success and the Catch path, so the tree is reloaded in either
                ' case.
                results = Nothing
                PSresults = Nothing
                lastloadtree = DateTime.Now.AddDays(-1)
                LoadTree()
                Cursor = Cursors.Default
        End Select
    End Sub

    ''' <summary>
    ''' Deletes AVD-Join as a background job on PS2. It refuses while ServPFedCreds shows any
    ''' federated credential and requires Owner on the host pool resource group.
    ''' </summary>
    Private Sub DeleteWVDJoin_Click(sender As Object, e As EventArgs) Handles DeleteWVDJoin.Click
        currentnode = AZTreeView.SelectedNode
        If ServPFedCreds.Text.Length > 0 Then
            MsgBox("There are one or more Federated Credentials assigned to AVD-Join. Please delete all Managed Identities before deleting AVD-Join.", vbOKOnly, "Delete AVD-Join")
            Exit Sub
        End If
        ' Cancel exits. Any other result, such as closing the box, falls through with no action.
        Select Case MsgBox("Are you sure that you want to delete Application Registration: AVD-Join?" & vbCrLf & vbCrLf & "You will not be able to join Scale Set VM Instances to AVD Host Pools until a new Application Registration has been created.", MsgBoxStyle.OkCancel, "Delete AVD-Join")
            Case MsgBoxResult.Ok
                Dim permission As Integer
                Dim deleteScript As Object
                Cursor = Cursors.WaitCursor
                Try
                    CheckTokens()
                    permission = 0
                    ' Unlike creation, this check has no -ExpandPrincipalGroups and accepts only
                    ' Owner, taken from assignments that -ResourceGroupName returns.
                    PS.AddScript("Get-AzRoleAssignment -SignInName " & UserID.Text & " -ResourceGroupName " & strWVDRG)
                    results = PS.Invoke()
                    PS.Commands.Clear()
                    For Each itemrow In results
                        Select Case itemrow.Members.Item("RoleDefinitionName").Value
                            Case "Owner"
                                permission = 1
                        End Select
                    Next
                    If permission = 0 Then
                        Cursor = Cursors.Default
                        MsgBox("Your account does not have sufficient permissions to the " & strWVDRG & " Resource Group to delete a role for AVD-Join.", , "Delete AVD-Join")
                        Exit Sub
                    End If
                    ' Braces make the text a script-block literal for Start-Job. It removes each
                    ' role assignment of servpidv, with -ErrorAction Continue so one failure does
                    ' not stop the others, and then removes the application.
                    deleteScript = "{" + "Get-AzRoleAssignment -ObjectId " + servpidv + " | Remove-AzRoleAssignment -ErrorAction Continue" + ";" + "Remove-AzADApplication -ApplicationId " + strAVDJoinAppID + "}"
                    stopworker()
                    PS2.AddScript("start-job -name DeleteServicePrincipal:AVD-Join -scriptblock " + deleteScript)
                    PSresults = PS2.Invoke()
                    PS2.Commands.Clear()
                    ' The node is removed and the IDs are blanked at once, without waiting for the
                    ' job to finish.
                    AZTreeView.Nodes.Remove(currentnode)
                    strAVDJoinAppID = ""
                    strAVDJoinID = ""
                    ServPCreate.Visible = True
                    UMICreate.Visible = False
                Catch ex As Exception
                    PS.Commands.Clear()
                    PS2.Commands.Clear()
                    Cursor = Cursors.Default
                    MsgBox(ex.Message, vbExclamation)
                End Try
                results = Nothing
                PSresults = Nothing
                ' Selection returns to aznode, and the 1500 ms pause on the UI thread comes before
                ' RefreshJobs lists the new job.
                currentnode = aznode
                Threading.Thread.Sleep(1500)
                RefreshJobs()
                Cursor = Cursors.Default
            Case MsgBoxResult.Cancel
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Issues a new client secret valid for 365 days for the application ID shown in ServPAppID,
    ''' and shows it once.
    ''' </summary>
    Private Sub ResetWVDJoin_Click(sender As Object, e As EventArgs) Handles ResetWVDJoin.Click
        Select Case MsgBox("Are you sure that you want to reset the client secret for Service Principal: AVD-Join?", MsgBoxStyle.OkCancel, "Reset Client Secret")
            Case vbCancel
                Exit Sub
            Case vbOK
                Try
                    ' The select step reduces the output to the SecretText property read below.
                    PS.AddScript("New-AzADAppCredential" & " -ApplicationId " & ServPAppID.Text & " -enddate (Get-Date).Adddays(365)" & " | select SecretText")
                    results = PS.Invoke()
                    PS.Commands.Clear()
                    If results.Count < 1 Then
                        MsgBox("Client secret not reset. You must be an Application Registration Owner of AVD-Join.", , "New Service Principal")
                        Exit Sub
                    End If
                    ' The clipboard holds the secret only while the following message box is open,
                    ' because it is cleared again once the box closes.
                    Clipboard.Clear()
                    Clipboard.SetText(results(0).Members("secrettext").Value)
                    MsgBox("AVD-Join Secret reset. The Client Secret: " + results(0).Members("secrettext").Value + vbCrLf + "has been copied to your clipboard. Please save the Client Secret as it cannot be retrieved again after creation.", , "Reset Client Secret")
                    Clipboard.Clear()
                Catch ex As Exception
                    PS.Commands.Clear()
                    MsgBox(ex.Message, vbExclamation)
                    Cursor = Cursors.Default
                End Try
                results = Nothing
                ' Runs after both success and failure, as long as OK was chosen.
                Threading.Thread.Sleep(1500)
                RefreshJobs()
                Cursor = Cursors.Default
        End Select
    End Sub

    ''' <summary>
    ''' Clicking the application ID copies it to the clipboard.
    ''' </summary>
    Private Sub ServPAppID_Click(sender As Object, e As EventArgs) Handles ServPAppID.Click
        Clipboard.Clear()
        Clipboard.SetText(ServPAppID.Text)
    End Sub

    Private Sub ServPrincePanel_Paint(sender As Object, e As PaintEventArgs) Handles ServPrincePanel.Paint

    End Sub

    ''' <summary>
    ''' Starts the Windows remote desktop client against the address in VMIPVal with /admin. If
    ''' mstsc.exe is not found under Windir\system32, nothing happens and no message appears.
    ''' </summary>
    Private Sub VMLaunchRDP_Click(sender As Object, e As EventArgs) Handles VMLaunchRDP.Click
        Dim vmip = VMIPVal.Text

        ' **************************************
        ' Create a ProcessStartInfo object to set 
        ' the file name and the arguments
        ' **************************************   
        Dim myProcessStartInfo As New System.Diagnostics.ProcessStartInfo()
        Dim strSystemRoot As String = Environment.GetEnvironmentVariable("Windir").ToString()
        Dim strFullPathToMyFile As String
        strFullPathToMyFile = strSystemRoot & "\system32\mstsc.exe"
        Try
            If System.IO.File.Exists(strFullPathToMyFile) Then
                myProcessStartInfo.FileName = strFullPathToMyFile
                ' For example, a VMIPVal of vm01 gives the arguments "/admin /v:vm01".
                myProcessStartInfo.Arguments = "/admin /v:" & vmip
                ' **************************************  
                ' Start myProcess
                ' **************************************   
                Process.Start(myProcessStartInfo)
            End If
        Catch ex As Exception
            MsgBox("Cannot start mstsc.exe.", , "RDP Console")
        End Try
    End Sub

    Private Sub WVDRefresh_Click(sender As Object, e As EventArgs) Handles WVDRefresh.Click
        ' Resets the current node to aznode before reloading the whole tree.
        currentnode = aznode
        LoadTree()
        lastloadtree = DateTime.Now.AddDays(-1)
    End Sub

    ''' <summary>
    ''' Hides every detail panel and then builds a text report of role assignments for the scale
    ''' set, host pool and master resource groups, in that order. RBACPanel is shown only if all
    ''' three queries succeed.
    ''' </summary>
    Private Sub CheckRBAC_Click(sender As Object, e As EventArgs) Handles CheckRBAC.Click
        Cursor = Cursors.WaitCursor

        BasePanel.Visible = True
        VMPanel.Visible = False
        ConfigPanel.Visible = False
        SnapshotPanel.Visible = False
        ImagePanel.Visible = False
        VSSPanel.Visible = False
        AutoMatePanel.Visible = False
        ServPrincePanel.Visible = False

        ' RBACPanel stays hidden until the report is complete, so an exception leaves only
        ' BasePanel visible.
        RBACPanel.Visible = False
        AZCGPanel.Visible = False
        AZCGIDPanel.Visible = False
        AZCGIVPanel.Visible = False

        Try
            CheckTokens()
            PS.AddScript("Get-AzRoleAssignment" & " -ResourceGroupName " & strSSRG)
            results = PS.Invoke()
            PS.Commands.Clear()
            Dim rbacstr As String
            ' The report starts with a heading for each group, followed by one tabbed line per
            ' assignment, for example "Resource Group: X", then a blank line, then a tab and
            ' "AVD-Join - Owner".
            rbacstr = vbCrLf & "Resource Group: " & strSSRG & vbCrLf & vbCrLf
            For Each itemrow In results
                ' When an assignment has no display name, its object ID is listed instead.
                If (itemrow.Members("DisplayName").Value = Nothing) Then
                    rbacstr = rbacstr & vbTab & itemrow.Members("ObjectID").Value.ToString & " - " & itemrow.Members("RoleDefinitionName").Value.ToString & vbCrLf
                Else
                    rbacstr = rbacstr & vbTab & itemrow.Members("DisplayName").Value.ToString & " - " & itemrow.Members("RoleDefinitionName").Value.ToString & vbCrLf
                End If
            Next
            PS.AddScript("Get-AzRoleAssignment" & " -ResourceGroupName " & strWVDRG)
            results = PS.Invoke()
            PS.Commands.Clear()
            rbacstr = rbacstr & vbCrLf & "Resource Group: " & strWVDRG & vbCrLf & vbCrLf
            For Each itemrow In results
                If (itemrow.Members("DisplayName").Value = Nothing) Then
                    rbacstr = rbacstr & vbTab & itemrow.Members("ObjectID").Value.ToString & " - " & itemrow.Members("RoleDefinitionName").Value.ToString & vbCrLf
                Else
                    rbacstr = rbacstr & vbTab & itemrow.Members("DisplayName").Value.ToString & " - " & itemrow.Members("RoleDefinitionName").Value.ToString & vbCrLf
                End If
            Next
            PS.AddScript("Get-AzRoleAssignment" & " -ResourceGroupName " & strMasterRG)
            results = PS.Invoke()
            PS.Commands.Clear()
            rbacstr = rbacstr & vbCrLf & "Resource Group: " & strMasterRG & vbCrLf & vbCrLf
            For Each itemrow In results
                If (itemrow.Members("DisplayName").Value = Nothing) Then
                    rbacstr = rbacstr & vbTab & itemrow.Members("ObjectID").Value.ToString & " - " & itemrow.Members("RoleDefinitionName").Value.ToString & vbCrLf
                Else
                    rbacstr = rbacstr & vbTab & itemrow.Members("DisplayName").Value.ToString & " - " & itemrow.Members("RoleDefinitionName").Value.ToString & vbCrLf
                End If
            Next
            RBACDetails.Clear()
            BasePanel.SendToBack()
            RBACDetails.Text = rbacstr
            RBACPanel.BringToFront()
            RBACPanel.Visible = True
        Catch ex As Exception
            PS.Commands.Clear()
            Cursor = Cursors.Default
            MsgBox(ex.Message, vbExclamation)
        End Try
        results = Nothing
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows FormNewRBook and, on OK, imports the chosen script file as a published PowerShell
    ''' runbook into the automation account named in AutoAccName.
    ''' </summary>
    Private Sub AutoNewRunBook_Click(sender As Object, e As EventArgs) Handles AutoNewRunBook.Click
        currentnode = AZTreeView.SelectedNode
        Dim ModalResultExit As DialogResult = FormNewRBook.ShowDialog()
        If ModalResultExit = DialogResult.Cancel Then
            FormNewRBook.Dispose()
            Return
        End If
        If ModalResultExit = DialogResult.OK Then
            Cursor = Cursors.WaitCursor
            Dim NewTaskDescription As String = Nothing
            ' Double quotes around the path keep a path with spaces as a single argument.
            Dim NewTaskScript As String = """" & FormNewRBook.NewTaskScript.Text & """"
            ' An empty description stays Nothing, which concatenates as an empty string, giving
            ' -Description "".
            If FormNewRBook.NewTaskDescription.Text.Length > 0 Then NewTaskDescription = FormNewRBook.NewTaskDescription.Text
            Dim Script As String = "Import-AzAutomationRunbook -Path " & NewTaskScript & " -Name '" & FormNewRBook.NewTaskName.Text & "' -ResourceGroupName " & strSSRG & " -Type PowerShell -AutomationAccountName " & AutoAccName.Text & " -Description """ & NewTaskDescription & """ -Published -ErrorAction Stop" & ";"
            Try
                CheckTokens()
                PS.AddScript(Script)
                results = PS.Invoke()
                PS.Commands.Clear()
                ' The State is checked only when a result comes back. A runbook that is not
                ' Published is removed again and reported as failed.
                If results.Count > 0 Then
                    If results(0).Members("State").Value.ToString <> "Published" Then
                        PS.AddScript("Remove-azautomationrunbook -name '" & FormNewRBook.NewTaskName.Text & "' -ResourceGroupName " & strSSRG & " -AutomationAccountName " & AutoAccName.Text & " -Force")
                        results = PS.Invoke()
                        PS.Commands.Clear()
                        MsgBox("Failed to create Runbook " & FormNewRBook.NewTaskName.Text & ".", , "Create Runbook")
                    End If
                End If
            Catch ex As Exception
                PS.Commands.Clear()
                Cursor = Cursors.Default
                MsgBox(ex.Message, vbExclamation)
            End Try
        End If
        results = Nothing
        Cursor = Cursors.Default
        FormNewRBook.Dispose()
        ' Clearing and then restoring SelectedNode makes the TreeView raise a selection change
        ' even for the same node.
        AZTreeView.SelectedNode = Nothing
        AZTreeView.SelectedNode = currentnode
    End Sub

    ''' <summary>
    ''' Fills FormNewTask with time zones, the local zone, and the runbooks of AVD-Automate, then
    ''' schedules the chosen runbook against the current scale set and host pool.
    ''' </summary>
    Private Sub SSNewTask_Click(sender As Object, e As EventArgs) Handles SSNewTask.Click
        currentnode = AZTreeView.SelectedNode
        ' This local string hides the form's AutoAccName control, so this handler always targets
        ' AVD-Automate.
        Dim AutoAccName As String = "AVD-Automate"
        Try
            FormNewTask.NewTaskScaleSet.Text = VSSNameVal.Text
            FormNewTask.NewTaskHostPool.Text = VSSWVDHostPool.Text
            PS.AddScript("Get-TimeZone -ListAvailable")
            results = PS.Invoke()
            PS.Commands.Clear()
            For Each itemrow In results
                FormNewTask.NewTaskTimeZone.Items.Add(itemrow.Members("Id").Value.ToString)
            Next
            PS.AddScript("Get-TimeZone")
            results = PS.Invoke()
            PS.Commands.Clear()
            ' Get-TimeZone without arguments returns only the local zone, so the loop sets the
            ' preselected Id once.
            For Each itemrow In results
                FormNewTask.NewTaskTimeZone.Text = itemrow.Members("Id").Value.ToString
            Next
            PS.AddScript("Get-AzAutomationRunbook" & " -ResourceGroupName " & strSSRG & " -AutomationAccountName " & AutoAccName)
            results = PS.Invoke()
            PS.Commands.Clear()
            If results.Count > 0 Then
                For Each itemrow In results
                    FormNewTask.NewTaskRunBook.Items.Add(itemrow.Members("name").Value.ToString)
                Next
            Else
                ' With no runbooks there is nothing to schedule, so the form is disposed before it
                ' is shown.
                MsgBox("There are no runbooks to create a task. Please create a runbook.", , "Create Task")
                FormNewTask.Dispose()
                Exit Sub
            End If
        Catch ex As Exception
            PS.Commands.Clear()
            MsgBox(ex.Message, vbExclamation)
        End Try
        ' The earliest start is ten minutes from now. MinDate is set first so the assigned Value
        ' is never below the minimum.
        Dim NewTaskDeftime As DateTime = DateTime.Now.AddMinutes(10)
        FormNewTask.NewTaskTime.MinDate = NewTaskDeftime
        FormNewTask.NewTaskTime.Value = NewTaskDeftime
        FormNewTask.NewTaskRunBook.Select()
        Dim ModalResultExit As DialogResult = FormNewTask.ShowDialog()
        If ModalResultExit = DialogResult.Cancel Then
            FormNewTask.Dispose()
            Return
        End If
        If ModalResultExit = DialogResult.OK Then
            Cursor = Cursors.WaitCursor
            Dim freqscript As String = Nothing
            ' Any frequency text other than these three leaves freqscript as Nothing, and only the
            ' Register command runs.
            Select Case FormNewTask.NewTaskFrequency.Text
                Case "One Time"
                    freqscript = "New-AzAutomationSchedule -AutomationAccountName " & AutoAccName & " -ResourceGroupName " & strSSRG & " -timezone '" & FormNewTask.NewTaskTimeZone.Text & "' -name '" & FormNewTask.NewTaskName.Text & "' -starttime '" & FormNewTask.NewTaskTime.Text & "' -onetime -ErrorAction Stop" & ";"
                Case "Weekly"
                    Dim days As New List(Of String)
                    If FormNewTask.NewTaskSunday.Checked Then
                        days.Add("[System.DayOfWeek]::Sunday")
                    End If
                    If FormNewTask.NewTaskMonday.Checked Then
                        days.Add("[System.DayOfWeek]::Monday")
                    End If
                    If FormNewTask.NewTaskTuesday.Checked Then
                        days.Add("[System.DayOfWeek]::Tuesday")
                    End If
                    If FormNewTask.NewtaskWednesday.Checked Then
                        days.Add("[System.DayOfWeek]::Wednesday")
                    End If
                    If FormNewTask.NewTaskThursday.Checked Then
                        days.Add("[System.DayOfWeek]::Thursday")
                    End If
                    If FormNewTask.NewTaskFriday.Checked Then
                        days.Add("[System.DayOfWeek]::Friday")
                    End If
                    If FormNewTask.NewTaskSaturday.Checked Then
                        days.Add("[System.DayOfWeek]::Saturday")
                    End If
                    ' With Monday and Friday checked, this gives "[System.DayOfWeek[]]$WeekDays =
                    ' @([System.DayOfWeek]::Monday;[System.DayOfWeek]::Friday);". The semicolons
                    ' inside @() separate statements whose outputs form the array.
                    Dim daystr = String.Join(";", days)
                    daystr = "[System.DayOfWeek[]]$WeekDays = @(" & daystr & ")" & ";"
                    freqscript = freqscript & daystr
                    freqscript = freqscript & "New-AzAutomationSchedule -AutomationAccountName " & AutoAccName & " -ResourceGroupName " & strSSRG & " -timezone '" & FormNewTask.NewTaskTimeZone.Text & "' -name '" & FormNewTask.NewTaskName.Text & "' -starttime '" & FormNewTask.NewTaskTime.Text & "' -WeekInterval 1 -DaysOfWeek $WeekDays -ErrorAction Stop" & ";"
                Case "Daily"
                    freqscript = "New-AzAutomationSchedule -AutomationAccountName " & AutoAccName & " -ResourceGroupName " & strSSRG & " -timezone '" & FormNewTask.NewTaskTimeZone.Text & "' -name '" & FormNewTask.NewTaskName.Text & "' -starttime '" & FormNewTask.NewTaskTime.Text & "' -DayInterval 1 -ErrorAction Stop" & ";"
            End Select
            ' The schedule and its registration run as one script with -ErrorAction Stop, so a
            ' failed schedule stops the script before registration. The runbook receives SSRG, SS,
            ' HP and HPRG as parameters.
            Dim Script As String = freqscript & "Register-AzAutomationScheduledRunbook -AutomationAccountName " & AutoAccName & " -ResourceGroupName " & strSSRG & " -RunbookName " & FormNewTask.NewTaskRunBook.Text & " -ScheduleName '" & FormNewTask.NewTaskName.Text & "' -parameters @{'SSRG'='" & strSSRG & "';'SS'='" & FormNewTask.NewTaskScaleSet.Text & "';'HP'='" & FormNewTask.NewTaskHostPool.Text & "';'HPRG'='" & strWVDRG & "'} -ErrorAction Stop"
            Try
                CheckTokens()
                PS.AddScript(Script)
                results = PS.Invoke()
                PS.Commands.Clear()
            Catch ex As Exception
                PS.Commands.Clear()
                Cursor = Cursors.Default
                MsgBox(ex.Message, vbExclamation)
            End Try
        End If
        results = Nothing
        Cursor = Cursors.Default
        FormNewTask.Dispose()
        Dim node() As TreeNode
        ' Searches all levels of the tree for the node keyed AVD-Automate and selects the first
        ' match.
        node = AZTreeView.Nodes.Find("AVD-Automate", True)
        AZTreeView.SelectedNode = node(0)
    End Sub

    ''' <summary>
    ''' A right-click on a data row attaches the runbook context menu and selects that row. A header
    ''' row (index -1) or any other button detaches the menu, so no menu opens there.
    ''' </summary>
    Private Sub AutoAccRunBooks_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles AutoAccRunBooks.CellMouseDown
        If e.Button = MouseButtons.Right And Not e.RowIndex = -1 Then
            AutoAccRunBooks.ContextMenuStrip = AutoRBContextMenu
            AutoAccRunBooks.Rows(e.RowIndex).Selected = True
        Else
            AutoAccRunBooks.ContextMenuStrip = Nothing
        End If
    End Sub
End Class
