' Dialog for a runbook entry whose caption sets the mode. The user picks a PowerShell script, and
' in "New Runbook" mode the script's file name fills the name box. For a known set of names it
' also fills the description. On OK the name must be made only of letters, digits and hyphens and
' must not start with a hyphen. In "New Runbook" mode, Form1's shared PowerShell pipeline then
' checks that no Azure Automation runbook with that name exists. The form closes with OK only when
' every check passes and a script is chosen.
Imports System.IO
Public Class FormNewRBook
    Private Sub NewTaskBrowse_Click(sender As Object, e As EventArgs) Handles NewTaskBrowse.Click
        Try
            'browse for PS1 file to add to runbook
            Dim PShellFileBrowse As New OpenFileDialog With {
                   .Filter = "Select script file | *.ps1",
                   .DefaultExt = "ps1"
               }

            ' Default folder under the user's local application data, used as the starting folder
            ' only when it exists.
            Dim defaultPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData).ToString & "\Quavavex\AVDManage\Scripts\AVD-Automate"

            If Directory.Exists(defaultPath) = True Then
                PShellFileBrowse.InitialDirectory = defaultPath
            End If

            Dim dr = PShellFileBrowse.ShowDialog()

            ' Cancelling leaves the earlier script path, name and description as they were.
            If dr = DialogResult.Cancel Then
                PShellFileBrowse.Dispose()
                Exit Sub
            End If

            NewTaskScript.Text = Nothing

            Dim strScriptFile = PShellFileBrowse.FileName
            NewTaskScript.Text = strScriptFile

            ' The form caption decides the mode, so only a new runbook gets its name and
            ' description filled from the chosen file.
            If Text = "New Runbook" AndAlso dr = DialogResult.OK Then
                ' Keeps the text after the last backslash or slash and removes ".ps1", so
                ' C:\S\Task-Stop-SS.ps1 gives Task-Stop-SS, which the case below maps to "Stop
                ' Scale Set". A name not listed keeps the description already there.
                Dim strRBook As String = strScriptFile.ToString.Split("\"c, "/"c).Last.Replace(".ps1", "")
                NewTaskName.Text = strRBook
                Select Case strRBook
                    Case "Task-ReDeploy-SS"
                        NewTaskDescription.Text = "Re-deploy Scale Set"
                    Case "Task-ReImage-SS"
                        NewTaskDescription.Text = "Re-image Scale Set"
                    Case "Task-Restart-SS"
                        NewTaskDescription.Text = "Restart Scale Set"
                    Case "Task-Start-SS"
                        NewTaskDescription.Text = "Start Scale Set"
                    Case "Task-Stop-SS"
                        NewTaskDescription.Text = "Stop Scale Set"
                    Case "Task-Update-SS"
                        NewTaskDescription.Text = "Update Scale Set"
                    Case "Task-DisableLogons-SSAVD"
                        NewTaskDescription.Text = "Disable AVD Logons"
                    Case "Task-LogOffSessions-SSAVD"
                        NewTaskDescription.Text = "Logoff AVD Sessions"
                    Case "Task-EnableLogons-SSAVD"
                        NewTaskDescription.Text = "Enable AVD Logons"
                End Select
            End If


            PShellFileBrowse.Dispose()
        Catch ex As Exception
            ' Any error while browsing is shown as a warning and the form stays open.
            MsgBox(ex.Message, vbExclamation)

        End Try
    End Sub

    Private Sub NewTaskOK_Click(sender As Object, e As EventArgs) Handles NewTaskOK.Click
        ' An empty name stops OK before any other check runs.
        If NewTaskName.Text.Length < 1 Then
            MsgBox("Please enter a valid Runbook name.", vbOKOnly, "New Runbook")
            Exit Sub
        End If

        Dim inputval = NewTaskName.Text
        ' Each character is tested alone against the class of letters, digits and hyphen.
        For Each pChar As String In inputval
            If System.Text.RegularExpressions.Regex.IsMatch(pChar, ("[A-Za-z0-9-]")) = False Then
                MsgBox("Invalid Name. Runbook names can only contain AlphaNumeric characters and hyphens and cannot start with a hyphen.", vbOKOnly, "New Runbook")
                Exit Sub
            End If
        Next

        ' The character loop accepts a hyphen anywhere, so a leading one is rejected here.
        If NewTaskName.Text.StartsWith("-") Then
            MsgBox("Invalid Name. Runbook names can only contain AlphaNumeric characters and hyphens and cannot start with a hyphen.", vbOKOnly, "New Runbook")
            Exit Sub

        End If

        If Text = "New Runbook" Then
            Try
                ' Queues a lookup by name in the resource group held in Form1.strSSRG on the
                ' pipeline shared with Form1.
                Form1.PS.AddCommand("Get-AzAutomationRunbook").AddParameter("Name", NewTaskName.Text).AddParameter("ResourceGroupName", Form1.strSSRG).AddParameter("AutomationAccountName", "AVD-Automate")
                Dim results = Form1.PS.Invoke()
                ' Clearing the commands keeps this lookup from running again on the next use of
                ' the shared pipeline.
                Form1.PS.Commands.Clear()
                ' Any runbook returned means the name is already taken.
                If results.Count > 0 Then
                    MsgBox("A Runbook named " & NewTaskName.Text & " exists already.", vbOKOnly, "New Runbook")
                    Exit Sub
                End If
            Catch ex As Exception
                ' A failed lookup shows the message and the dialog stays open.
                Form1.PS.Commands.Clear()
                MsgBox(ex.Message, vbExclamation)
                Exit Sub
            End Try
        End If

        ' The script is checked last, so the name lookup still runs when no script was chosen.
        If NewTaskScript.Text.Length < 1 Then
            MsgBox("Please select a valid script for the runbook.", vbOKOnly, "New Task")
            Exit Sub
        End If

        ' Setting DialogResult makes the caller's ShowDialog return OK.
        DialogResult = DialogResult.OK
        Close()

    End Sub

    Private Sub NewTaskCancel_Click(sender As Object, e As EventArgs) Handles NewTaskCancel.Click
        ' The caller sees Cancel and nothing entered in the form is used.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
