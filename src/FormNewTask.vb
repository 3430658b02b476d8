' Validates a new-task dialog's input before it closes with OK. Choosing a frequency enables the
' seven day boxes only for "Weekly", and otherwise disables and clears them. The OK handler checks
' the name's characters and asks Form1's shared PowerShell session whether a schedule with that
' name already exists. It then checks the runbook and, for weekly tasks, that at least one day is
' ticked. Any failed check shows a message and returns, leaving the dialog open.
Imports System.Text.RegularExpressions
Public Class FormNewTask
    Private Sub NewTaskFrequency_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NewTaskFrequency.SelectedIndexChanged
        Select Case Me.NewTaskFrequency.Text
            Case "Weekly"
                Me.NewTaskMonday.Enabled = True
                Me.NewTaskTuesday.Enabled = True
                Me.NewtaskWednesday.Enabled = True
                Me.NewTaskThursday.Enabled = True
                Me.NewTaskFriday.Enabled = True
                Me.NewTaskSaturday.Enabled = True
                Me.NewTaskSunday.Enabled = True
            Case Else
                Me.NewTaskMonday.Enabled = False
                Me.NewTaskTuesday.Enabled = False
                Me.NewtaskWednesday.Enabled = False
                Me.NewTaskThursday.Enabled = False
                Me.NewTaskFriday.Enabled = False
                Me.NewTaskSaturday.Enabled = False
                Me.NewTaskSunday.Enabled = False
                ' Clears every CheckBox placed directly in the form's Controls, so days ticked
                ' under "Weekly" don't stay set after switching to another frequency.
                For Each checkbox As CheckBox In Me.Controls.OfType(Of CheckBox)()
                    checkbox.Checked = False
                Next
        End Select
    End Sub

    Private Sub NewTaskOK_Click(sender As Object, e As EventArgs) Handles NewTaskOK.Click

        If Me.NewTaskName.Text.Length < 1 Then
            MsgBox("Please enter a valid Task name.", MsgBoxStyle.OkOnly, Title:="New Task")
            Return
        Else
            ' Each character is matched on its own against the character class, so a single
            ' character outside it, such as "_" in "a_b", rejects the whole name.
            For Each ch As String In Me.NewTaskName.Text
                If Not Regex.IsMatch(ch, "[A-Za-z0-9-/\s/]") Then
                    MsgBox("Invalid Name. Task names can only contain AlphaNumeric characters and hyphens and cannot start with a hyphen.", MsgBoxStyle.OkOnly, Title:="New Task")
                    Return
                End If
            Next
            If Me.NewTaskName.Text.StartsWith("-") Then
                MsgBox("Invalid Name. Task names can only contain AlphaNumeric characters and hyphens and cannot start with a hyphen.", MsgBoxStyle.OkOnly, Title:="New Task")
                Return
            End If
        End If

        Try 'Is there a task with the same name?
            Form1.PS.AddScript("Get-Azautomationschedule -name '" & Me.NewTaskName.Text & "' -ResourceGroupName " & Form1.strSSRG & " -automationaccountname AVD-Automate")
            ' Any returned object means the name is taken, and an empty result lets the check
            ' pass.
            Dim taken = Form1.PS.Invoke().Count > 0
            ' The shared session keeps its commands between calls, so clearing them stops this
            ' script from running again with the next AddScript. The Catch clears them for the
            ' same reason.
            Form1.PS.Commands.Clear()
            If taken Then
                MsgBox("A Task named " & Me.NewTaskName.Text & " exists already.", MsgBoxStyle.OkOnly, Title:="New Task")
                Return
            End If
        Catch ex As Exception
            Form1.PS.Commands.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Return
        End Try

        If Me.NewTaskRunBook.Text.Length < 1 Then
            MsgBox("Please select a valid Runbook.", MsgBoxStyle.OkOnly, Title:="New Task")
            Return
        End If

        Select Case Me.NewTaskFrequency.Text
            Case "Weekly"
                Dim checkedBoxes As Integer
                ' Counts every ticked CheckBox on the form. This check runs only for the weekly
                ' frequency.
                For Each checkbox As CheckBox In Me.Controls.OfType(Of CheckBox)()
                    If checkbox.Checked = True Then checkedBoxes += 1
                Next
                If checkedBoxes = 0 Then
                    MsgBox("Please select the required days for your weekly schedule.", MsgBoxStyle.OkOnly, Title:="New Task")
                    Return
                End If
        End Select
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub NewTaskCancel_Click(sender As Object, e As EventArgs) Handles NewTaskCancel.Click
        ' Cancel closes the dialog without running any of the checks.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
