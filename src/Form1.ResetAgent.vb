' Resets the AVD agent on a selected scale set instance by queuing a PowerShell background job,
' and manages the auto-refresh worker around that. The click handler reads the selected instance
' from the grid and checks its state and sessions. It then halts the worker through stopworker,
' adds a start-job script to the shared PS2 instance and refreshes the job list. The worker's
' completion handler refreshes jobs only under a job-count condition, and Dispose releases
' designer components before the base form.
Imports System.Threading.Thread
Imports System.Management.Automation
Imports System.ComponentModel

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Private Sub WVDResetAgent_Click(sender As Object, e As EventArgs) Handles WVDResetAgent.Click

        ' The tree node's Name serves as the scale set name, and the selected grid row supplies
        ' the instance id (cell 0), VM name (1), status (3), session count (9) and session host
        ' (10).
        currentnode = AZTreeView.SelectedNode
        Dim ScaleSetName As String = AZTreeView.SelectedNode.Name
        Dim ScaleSetStatus As String = VSSInstanceGridView.SelectedRows(0).Cells(3).Value.ToString

        Dim VMInstanceName As String = VSSInstanceGridView.SelectedRows(0).Cells(1).Value.ToString
        ' Only instances whose status is Succeeded or Failed may be reset, so any other status
        ' ends the handler here.
        If ScaleSetStatus <> "Succeeded" And ScaleSetStatus <> "Failed" Then
            msgbox("Vm Instance " + VMInstanceName + " has a current operation. Please wait.", MsgBoxStyle.OkOnly, "Reset AVD Agent")
            Exit Sub
        End If

        Dim SessionHostName As String = VSSInstanceGridView.SelectedRows(0).Cells(10).Value.ToString
        Dim instanceid As String = VSSInstanceGridView.SelectedRows(0).Cells(0).Value.ToString
        Dim activesessions As String = VSSInstanceGridView.SelectedRows(0).Cells(9).Value.ToString
        ' Check to see if any active sessions are going to be dismissed
        If activesessions > 0 Then
            If msgbox(SessionHostName + " has " + activesessions + " sessions. They will be disconnected if you reset the AVD Agent. Are you sure that you want to reset the AVD Agent?", MsgBoxStyle.OkCancel, "Reset AVD Agent") = vbCancel Then
                Exit Sub
            End If
        End If

        CheckTokens()
        stopworker()

        ' Uniform mode addresses the instance id inside the scale set; otherwise the instance id
        ' is passed as a VM name with the stored location, and the command runs asynchronously.
        If VSSOrchMode.Text = "Uniform" Then
            Try
                ' The job name carries the session host; the remote script stops the GenevaTask
                ' tasks and RDAgentBootLoader, deletes the HealthCheckReport key, restarts both
                ' and prints getticks().
                PS2.AddScript("start-job -name " + PSQuote("ResetAVDAgent:" + SessionHostName) + " -scriptblock " + "{Invoke-AzVmssVMRunCommand -ResourceGroupName " + PSQuote(strSSRG) + " -VMScaleSetName " + PSQuote(ScaleSetName) + " -InstanceId " + PSQuote(instanceid) + " -CommandId RunPowerShellScript -ScriptString {$ErrorActionPreference='SilentlyContinue';Get-ScheduledTask -TaskName GenevaTask* | Stop-ScheduledTask;Stop-Service -Name RDAgentBootLoader -Force;Remove-Item -Path 'HKLM:\SOFTWARE\Microsoft\RDInfraAgent\HealthCheckReport' -Recurse -Force;Get-ScheduledTask -TaskName GenevaTask* | Start-ScheduledTask;Start-Service -Name RDAgentBootLoader;write-host " + getticks() + ";}}")
                PSresults = PS2.Invoke()

                PS2.Commands.Clear()
            Catch ex As Exception
                PS2.Commands.Clear()
                WVDResetAgent.Visible = False
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)

            End Try
        Else
            Try
                PS2.AddScript("start-job -name " + PSQuote("ResetAVDAgent:" + SessionHostName) + " -scriptblock " + "{Set-AzVmRunCommand -AsyncExecution -ResourceGroupName " + PSQuote(strSSRG) + " -Location " + PSQuote(strLocation) + " -VMName " + PSQuote(instanceid) + " -RunCommandName RunPowerShellScript -SourceScript {$ErrorActionPreference='SilentlyContinue';Get-ScheduledTask -TaskName GenevaTask* | Stop-ScheduledTask;Stop-Service -Name RDAgentBootLoader -Force;Remove-Item -Path 'HKLM:\SOFTWARE\Microsoft\RDInfraAgent\HealthCheckReport' -Recurse -Force;Get-ScheduledTask -TaskName GenevaTask* | Start-ScheduledTask;Start-Service -Name RDAgentBootLoader;write-host " + getticks() + ";}}")
                PSresults = PS2.Invoke()
                PS2.Commands.Clear()
            Catch ex As Exception
                PS2.Commands.Clear()
                WVDResetAgent.Visible = False
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)

            End Try

        End If

        ' The button is hidden whether or not queuing succeeded, and the handler pauses 1.5
        ' seconds before RefreshJobs.
        WVDResetAgent.Visible = False
        PSresults = Nothing

        Sleep(1500)

        RefreshJobs()

    End Sub


    Private Sub AutoRefreshWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles AutoRefreshWorker.RunWorkerCompleted

        ' Refreshes only when jobcount is below RunningJobs or is zero: 2 against 3 triggers a
        ' refresh, while 3 against 3 does not.
        If jobcount < RunningJobs Or jobcount = 0 Then
            RefreshJobs()

        End If


        Try
            GC.Collect()
        Catch ex As Exception

        End Try

    End Sub


    Function stopworker()
        Try
            If AutoRefreshWorker.IsBusy Then
                AutoRefreshWorker.CancelAsync()
                ' RunWorkerCompleted is raised on the UI thread, and IsBusy clears only once that
                ' message is processed, so DoEvents pumps messages while polling every 100 ms; a
                ' plain wait here would never end.
                Do While AutoRefreshWorker.IsBusy
                    System.Windows.Forms.Application.DoEvents()
                    Sleep(100)
                Loop
                Sleep(50)
            End If
        Catch ex As Exception

        End Try

        Try
            GC.Collect()
        Catch ex As Exception

        End Try

        ' Always returns 0, which the shown caller ignores.
        Return (0)
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub



End Class
