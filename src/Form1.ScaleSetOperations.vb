' Handlers on the main form that start, stop, restart, update, redeploy and reimage Azure virtual
' machine scale set instances by queuing PowerShell background jobs on the shared PS2 pipeline.
' Each handler reads its target from the selected instance-grid row or the selected tree node. It
' refuses when the displayed state shows work in progress, asks for confirmation, then builds a
' script-block string and passes it to Start-Job. PS2's command list is cleared after each Invoke,
' whether it succeeded or threw, so later AddScript calls do not re-run old scripts. When an AD
' org unit is shown and DeleteADProxy is set, the job also triggers a delayed delta directory sync
' on a proxy VM.
Imports Azure.Identity
Imports Microsoft.PowerShell
Imports System.Collections.ObjectModel
Imports System.Management.Automation.Language
Imports System.Management.Automation.Runspaces
Imports Azure
Imports System.Media


Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Starts one selected instance, but only when its power-state column (cell 2) reads exactly
    ''' "VM deallocated" or "VM stopped". Any other state shows a message and returns before the
    ''' pause and job refresh.
    ''' </summary>
    Private Sub StartVMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StartVMToolStripMenuItem.Click
        currentnode = AZTreeView.SelectedNode
        Dim VMState As String
        Dim vmname As String
        Dim vmID As String
        Dim VMComputerName As String
        ' Columns read here are cell 0 instance ID, cell 4 name, cell 2 power state and cell 3
        ' computer name. SelectedRows.Item(0) sits outside the Try, so an empty selection raises
        ' an exception that this handler does not catch.
        vmID = VSSInstanceGridView.SelectedRows.Item(0).Cells(0).Value.ToString
        vmname = VSSInstanceGridView.SelectedRows.Item(0).Cells(4).Value.ToString
        VMState = VSSInstanceGridView.SelectedRows.Item(0).Cells(2).Value.ToString
        VMComputerName = VSSInstanceGridView.SelectedRows.Item(0).Cells(3).Value.ToString
        If VMState = "VM deallocated" Or VMState = "VM stopped" Then
            Try
                Dim strSSStartCMD As String
                ' The braces make a PowerShell script-block literal for Start-Job's -ScriptBlock.
                ' For example, with strSSRG "rg1", scale set "ss1" and vmID "3", the string is
                ' "{Start-AzVmss -ResourceGroupName rg1 -VMScaleSetName ss1 -InstanceId 3}".
                strSSStartCMD = "{" & "Start-AzVmss -ResourceGroupName " & strSSRG & " -VMScaleSetName " & VSSNameVal.Text & " -InstanceId " & vmID & "}"
                stopworker()
                ' The job name joins the action and the instance name, such as "StartVM:vm3", so
                ' RefreshJobs can show which instance each job targets. Invoke returns once
                ' Start-Job has created the job, not when the VM has started.
                PS2.AddScript("start-job -name StartVM:" & vmname & " -scriptblock " & strSSStartCMD)
                PSresults = PS2.Invoke()
                PS2.Commands.Clear()
            Catch ex As Exception
                ' Clearing in the Catch as well keeps a failed script from staying queued on PS2
                ' and running with the next handler's script.
                PS2.Commands.Clear()
                MsgBox(ex.Message, vbOKOnly + vbExclamation)
            End Try
        Else
            MsgBox("Cannot start " & vmname & ". It is either running or updating.", MsgBoxStyle.OkOnly, "Start VM")
            Exit Sub
        End If
        ' Once the job is submitted, the results are dropped, and the UI thread blocks for 1.5
        ' seconds before RefreshJobs reloads the job list.
        PSresults = Nothing
        System.Threading.Thread.Sleep(1500)
        RefreshJobs()
    End Sub
    ''' <summary>
    ''' Updates one instance to the scale set's current model. Here cell 3 is read as the
    ''' provisioning state, and only "Succeeded" or "Failed" may proceed.
    ''' </summary>
    Private Sub SSVMUpdate_Click(sender As Object, e As EventArgs) Handles SSVMUpdate.Click
        Dim vmID As String
        Dim vmname As String
        Dim VMState As String

        currentnode = AZTreeView.SelectedNode
        vmID = VSSInstanceGridView.SelectedRows.Item(0).Cells(0).Value.ToString
        vmname = VSSInstanceGridView.SelectedRows.Item(0).Cells(4).Value.ToString
        VMState = VSSInstanceGridView.SelectedRows.Item(0).Cells(3).Value.ToString
        ' Both comparisons must hold to block, so any state other than the two listed, for example
        ' "Updating", shows the message and exits.
        If VMState <> "Succeeded" And VMState <> "Failed" Then
            MsgBox("Vm Instance " + vmname + " has a current operation. Please wait.", vbOKOnly, "Update VM Instance")
            Exit Sub
        End If
        ' With vbOKCancel, MsgBox returns vbOK or vbCancel. Closing the dialog counts as Cancel,
        ' so only an explicit OK reaches the job code.
        Select Case MsgBox("Are you sure that you want to update " & vmname & "? The VM instance will be unavailable while it rebuilds.",
                                  vbOKCancel, "Update VM Instance")
            Case vbCancel
                Exit Sub

            Case vbOK
                Try
                    Dim strSSUpdateCMD As String
                    ' The sync tail is added only when the org-unit text is not the literal "N/A"
                    ' and DeleteADProxy is set. And evaluates both sides.
                    If VSSJoinADOrgUnit.Text <> "N/A" And DeleteADProxy <> Nothing Then
                        ' After Update-AzVmssInstance, Set-AzVMRunCommand with -AsyncExecution
                        ' runs a script on the proxy VM: it waits 120 seconds, starts a Delta sync
                        ' cycle, and writes a marker made of "update", getticks() and the VM name.
                        ' The inner brace closes -SourceScript and the outer one closes the job
                        ' block.
                        strSSUpdateCMD = "{" + "Update-AzVmssInstance -ResourceGroupName " + strSSRG + " -VMScaleSetName " + VSSNameVal.Text + " -InstanceId " + vmID + ";" + "Set-AzVMRunCommand -ErrorAction Continue -AsyncExecution -RunCommandName RunPowerShellScript -VMName " + DeleteADProxyName + " -ResourceGroupName " + DeleteADProxyRG + " -Location " + DeleteADProxyLoc + " -SourceScript {Start-Sleep -Seconds 120; Start-ADSyncSyncCycle -PolicyType Delta;write-host update" + getticks() + ":" + vmname + ";}}"
                    Else
                        strSSUpdateCMD = "{" & "Update-AzVmssInstance -ResourceGroupName " & strSSRG & " -VMScaleSetName " & VSSNameVal.Text & " -InstanceId " & vmID & "}"
                    End If
                    ' Unlike the start handler, this one calls CheckTokens before stopworker, and
                    ' both run ahead of AddScript.
                    CheckTokens()
                    stopworker()
                    PS2.AddScript("start-job -name UpdateVM:" & vmname & " -scriptblock " & strSSUpdateCMD)
                    PSresults = PS2.Invoke()
                    PS2.Commands.Clear()
                Catch ex As Exception
                    PS2.Commands.Clear()
                    MsgBox(ex.Message, vbOKOnly + vbExclamation)
                End Try

        End Select
        PSresults = Nothing
        System.Threading.Thread.Sleep(1500)
        RefreshJobs()
    End Sub
    ''' <summary>
    ''' Redeploys one instance, choosing the cmdlet by the orchestration mode shown in VSSOrchMode.
    ''' Cell 3 is again the provisioning-state gate.
    ''' </summary>
    Private Sub SSVMRedeploy_Click(sender As Object, e As EventArgs) Handles SSVMRedeploy.Click
        Dim vmID As String
        Dim vmname As String
        Dim VMState As String

        currentnode = AZTreeView.SelectedNode
        vmID = VSSInstanceGridView.SelectedRows.Item(0).Cells(0).Value.ToString
        vmname = VSSInstanceGridView.SelectedRows.Item(0).Cells(4).Value.ToString
        VMState = VSSInstanceGridView.SelectedRows.Item(0).Cells(3).Value.ToString
        ' The host pool text is read before any checks. The literal "N/A" means no token is
        ' generated later.
        Dim VMwvdtoken = VSSWVDHostPool.Text
        If VMState <> "Succeeded" And VMState <> "Failed" Then
            ' Although the dialog offers OK and Cancel, both buttons lead to Exit Sub.
            MsgBox("Vm Instance " + vmname + " has a current operation. Please wait.", vbOKCancel, "Re-Deploy VM Instance")
            Exit Sub
        End If
        Select Case MsgBox("Are you sure that you want to re-deploy " & vmname & "?",
                         vbOKCancel, "Re-Deploy VM Instance")
            Case vbCancel
                Exit Sub

            Case vbOK
                ' stopworker runs before the mode test. If the mode text is neither "Uniform" nor
                ' "Flexible", no job is queued, yet the pause and RefreshJobs still run after End
                ' Select.
                stopworker()
                Dim strSSRedeployCMD As String
                Dim strSSOrchMode = VSSOrchMode.Text
                If strSSOrchMode = "Uniform" Then
                    Try
                        If VSSJoinADOrgUnit.Text <> "N/A" And DeleteADProxy <> Nothing Then
                            ' Uniform mode targets the instance by scale set name and instance ID
                            ' through Set-AzVmss -ReDeploy. The proxy sync waits 150 seconds here
                            ' instead of 120.
                            strSSRedeployCMD = "{" + "Set-AzVmss -ResourceGroupName " + strSSRG + " -VMScaleSetName " + VSSNameVal.Text + " -InstanceId " + vmID + " -ReDeploy;" + "Set-AzVMRunCommand -ErrorAction Continue -AsyncExecution -RunCommandName RunPowerShellScript -VMName " + DeleteADProxyName + " -ResourceGroupName " + DeleteADProxyRG + " -Location " + DeleteADProxyLoc + " -SourceScript {Start-Sleep -Seconds 150; Start-ADSyncSyncCycle -PolicyType Delta;write-host redeploy" + getticks() + ":" + vmname + ";}}"
                        Else
                            strSSRedeployCMD = "{" & "Set-AzVmss -ResourceGroupName " & strSSRG & " -VMScaleSetName " & VSSNameVal.Text & " -InstanceId " & vmID & " -ReDeploy}"
                        End If

                        ' genWVDToken runs only in the Uniform branch and only when a host pool is
                        ' shown. It runs after the command string is built and before the job is
                        ' queued.
                        If VMwvdtoken <> "N/A" Then
                            genWVDToken(VMwvdtoken)
                        End If
                        PS2.AddScript("start-job -name ReDeployVM:" & vmname & " -scriptblock " & strSSRedeployCMD)
                        PSresults = PS2.Invoke()
                        PS2.Commands.Clear()
                    Catch ex As Exception
                        PS2.Commands.Clear()
                        MsgBox(ex.Message, vbOKOnly + vbExclamation)
                    End Try
                ElseIf strSSOrchMode = "Flexible" Then
                    Try
                        If VSSJoinADOrgUnit.Text <> "N/A" And DeleteADProxy <> Nothing Then
                            ' In Flexible mode the cell 0 value is passed as Set-AzVM's -Name
                            ' within strSSRG, with no scale set name. The sync tail is otherwise
                            ' the same as in the Uniform branch.
                            strSSRedeployCMD = "{" + "Set-AzVM -ResourceGroupName " + strSSRG + " -Name " + vmID + " -ReDeploy; Set-AzVMRunCommand -ErrorAction Continue -AsyncExecution -RunCommandName RunPowerShellScript -VMName " + DeleteADProxyName + " -ResourceGroupName " + DeleteADProxyRG + " -Location " + DeleteADProxyLoc + " -SourceScript {Start-Sleep -Seconds 150; Start-ADSyncSyncCycle -PolicyType Delta;write-host redeploy" + getticks() + ":" + vmname + "}}"
                        Else
                            strSSRedeployCMD = "{" & "Set-AzVM -ResourceGroupName " & strSSRG & " -Name " & vmID & " -ReDeploy}"
                        End If

                        ' The Flexible branch calls CheckTokens and does not call genWVDToken,
                        ' even when a host pool is shown.
                        CheckTokens()
                        PS2.AddScript("start-job -name ReDeployVM:" & vmname & " -scriptblock " & strSSRedeployCMD)
                        PSresults = PS2.Invoke()
                        PS2.Commands.Clear()
                    Catch ex As Exception
                        PS2.Commands.Clear()
                        MsgBox(ex.Message, vbOKOnly + vbExclamation)
                    End Try
                End If

        End Select
        PSresults = Nothing
        System.Threading.Thread.Sleep(1500)
        RefreshJobs()
    End Sub
    ''' <summary>
    ''' Reimages one instance through Set-AzVmss -ReImage. It uses the same state gate, confirmation
    ''' and optional 150-second proxy sync as the Uniform redeploy.
    ''' </summary>
    Private Sub SSVMReimage_Click(sender As Object, e As EventArgs) Handles SSVMReimage.Click
        Dim vmID As String
        Dim vmname As String
        Dim VMState As String

        currentnode = AZTreeView.SelectedNode
        vmID = VSSInstanceGridView.SelectedRows.Item(0).Cells(0).Value.ToString
        vmname = VSSInstanceGridView.SelectedRows.Item(0).Cells(4).Value.ToString
        VMState = VSSInstanceGridView.SelectedRows.Item(0).Cells(3).Value.ToString
        If VMState <> "Succeeded" And VMState <> "Failed" Then
            MsgBox("Vm Instance " + vmname + " has a current operation. Please wait.", vbOKCancel, "Re-Image VM Instance")
            Exit Sub
        End If
        Select Case MsgBox("Are you sure that you want to re-image " & vmname & "?",
                         vbOKCancel, "Re-Image VM Instance")
            Case vbCancel
                Exit Sub

            Case vbOK
                Try
                    Dim strSSReimageCMD As String
                    If VSSJoinADOrgUnit.Text <> "N/A" And DeleteADProxy <> Nothing Then
                        ' The marker written on the proxy starts with "Reimage", so its output can
                        ' be told apart from the update and redeploy markers, which also carry
                        ' getticks() and the VM name.
                        strSSReimageCMD = "{" + "Set-AzVmss -ResourceGroupName " + strSSRG + " -VMScaleSetName " + VSSNameVal.Text + " -InstanceId " + vmID + " -ReImage; Set-AzVMRunCommand -ErrorAction Continue -AsyncExecution -RunCommandName RunPowerShellScript -VMName " + DeleteADProxyName + " -ResourceGroupName " + DeleteADProxyRG + " -Location " + DeleteADProxyLoc + " -SourceScript {Start-Sleep -Seconds 150; Start-ADSyncSyncCycle -PolicyType Delta;write-host Reimage" + getticks() + ":" + vmname + ";}}"
                    Else
                        strSSReimageCMD = "{" & "Set-AzVmss -ResourceGroupName " & strSSRG & " -VMScaleSetName " & VSSNameVal.Text & " -InstanceId " & vmID & " -ReImage}"
                    End If
                    CheckTokens()
                    stopworker()
                    PS2.AddScript("start-job -name ReImageVM:" & vmname & " -scriptblock " & strSSReimageCMD)
                    PSresults = PS2.Invoke()
                    PS2.Commands.Clear()
                Catch ex As Exception
                    PS2.Commands.Clear()
                    MsgBox(ex.Message, vbOKOnly + vbExclamation)
                End Try
        End Select
        PSresults = Nothing
        System.Threading.Thread.Sleep(1500)
        RefreshJobs()
    End Sub



    ''' <summary>
    ''' Starts every instance in the selected scale set. The name comes from the tree node's Name,
    ''' and the capacity and provisioning state come from the detail labels.
    ''' </summary>
    Private Sub SSStartAll_Click(sender As Object, e As EventArgs) Handles SSStartAll.Click
        Dim vmssname As String
        Dim VMState As String
        Dim VMCapacity As String

        currentnode = AZTreeView.SelectedNode
        vmssname = AZTreeView.SelectedNode.Name
        VMState = VSSProvStateVal.Text


        VMCapacity = VSSCapacityVal.Text
        ' Comparing the String capacity with 0 relies on implicit numeric conversion, so "0" stops
        ' here. Non-numeric text raises a conversion error outside any Try.
        If VMCapacity = 0 Then
            MsgBox("There are no VM instances in the scaleset.", vbOKCancel, "Start VM instances")
            Exit Sub
        End If
        ' LCase makes the check case-insensitive, so "Updating" and "UPDATING" both block. Every
        ' other state text is allowed through.
        If LCase(VMState) = "updating" Then
            MsgBox("Scale Set " + vmssname + " has a current operation. Please wait.", vbOKCancel, "Start VM instances")
            Exit Sub
        End If
        Select Case MsgBox("Are you sure that you want to start all VM instances?", vbOKCancel, "Start VM instances")
            Case vbCancel
                Exit Sub

            Case vbOK
                Try
                    Dim strSSStartAllCMD As String
                    ' The instance ID "*" addresses all instances of the scale set in one
                    ' Start-AzVmss call. The job name carries the scale set name rather than an
                    ' instance name.
                    strSSStartAllCMD = "{" & "Start-AzVmss -ResourceGroupName " & strSSRG & " -VMScaleSetName " & vmssname & " -InstanceId " & "*" & "}"
                    stopworker()
                    PS2.AddScript("start-job -name StartVMs:" & vmssname & " -scriptblock " & strSSStartAllCMD)
                    PSresults = PS2.Invoke()
                    PS2.Commands.Clear()
                Catch ex As Exception
                    PS2.Commands.Clear()
                    MsgBox(ex.Message, vbOKOnly + vbExclamation)
                End Try
        End Select
        PSresults = Nothing
        System.Threading.Thread.Sleep(1500)
        RefreshJobs()
    End Sub

    ''' <summary>
    ''' Stops all instances, applying the same capacity, updating-state and confirmation checks as
    ''' SSStartAll_Click.
    ''' </summary>
    Private Sub SSStopAll_Click(sender As Object, e As EventArgs) Handles SSStopAll.Click
        Dim VMState As String
        Dim VMCapacity As String
        Dim VMScaleSet As String
        currentnode = AZTreeView.SelectedNode
        VMScaleSet = AZTreeView.SelectedNode.Name
        VMState = VSSProvStateVal.Text

        VMCapacity = VSSCapacityVal.Text
        If VMCapacity = 0 Then
            MsgBox("There are no VM instances in the scaleset.", vbOKCancel, "Stop VM instances")
            Exit Sub
        End If
        If LCase(VMState) = "updating" Then
            MsgBox("Scale Set " + VMScaleSet + " has a current operation. Please wait.", vbOKCancel, "Stop VM instances")
            Exit Sub
        End If
        Select Case MsgBox("Are you sure that you want to stop all VM instances?", vbOKCancel, "Stop VM instances")
            Case vbCancel
                Exit Sub

            Case vbOK
                Try
                    Dim strSSStopAllCMD As String

                    ' -Force skips Stop-AzVmss's confirmation prompt, which otherwise has no one
                    ' to answer it inside a background job.
                    strSSStopAllCMD = "{" & "Stop-AzVmss -ResourceGroupName " & strSSRG & " -VMScaleSetName " & VMScaleSet & " -InstanceId " & "*" & " -Force}"
                    stopworker()
                    PS2.AddScript("start-job -name StopVMs:" & VMScaleSet & " -scriptblock " & strSSStopAllCMD)
                    PSresults = PS2.Invoke()
                    PS2.Commands.Clear()
                Catch ex As Exception
                    PS2.Commands.Clear()
                    MsgBox(ex.Message, vbOKOnly + vbExclamation)
                End Try
        End Select
        PSresults = Nothing
        System.Threading.Thread.Sleep(1500)
        RefreshJobs()
    End Sub
    ''' <summary>
    ''' Restarts all instances with "*" as the instance ID, following the same checks and job flow
    ''' as the start-all and stop-all handlers.
    ''' </summary>
    Private Sub SSRestartAll_Click(sender As Object, e As EventArgs) Handles SSRestartAll.Click
        Dim VMState As String
        Dim VMCapacity As String
        Dim VMScaleSet As String
        currentnode = AZTreeView.SelectedNode
        VMScaleSet = AZTreeView.SelectedNode.Name
        VMState = VSSProvStateVal.Text

        VMCapacity = VSSCapacityVal.Text
        If VMCapacity = 0 Then
            MsgBox("There are no VM instances in the scaleset.", vbOKCancel, "Restart VM instances")
            Exit Sub
        End If
        If LCase(VMState) = "updating" Then
            MsgBox("Scale Set " + VMScaleSet + " has a current operation. Please wait.", vbOKCancel, "Restart VM instances")
            Exit Sub
        End If
        Select Case MsgBox("Are you sure that you want to restart all VM instances?", vbOKCancel, "Restart VM instances")
            Case vbCancel
                Exit Sub

            Case vbOK
                Try
                    Dim strSSRestartAllCMD As String

                    strSSRestartAllCMD = "{" & "Restart-AzVmss -ResourceGroupName " & strSSRG & " -VMScaleSetName " & VMScaleSet & " -InstanceId " & "*" & "}"
                    stopworker()
                    PS2.AddScript("start-job -name RestartVMs:" & VMScaleSet & " -scriptblock " & strSSRestartAllCMD)
                    PSresults = PS2.Invoke()
                    PS2.Commands.Clear()
                Catch ex As Exception
                    PS2.Commands.Clear()
                    MsgBox(ex.Message, vbOKOnly + vbExclamation)
                End Try
        End Select
        PSresults = Nothing
        System.Threading.Thread.Sleep(1500)
        RefreshJobs()
    End Sub
    ''' <summary>
    ''' Updates every instance to the latest model. It combines the all-instances checks with the
    ''' optional proxy sync and host-pool token step of the single-instance handlers.
    ''' </summary>
    Private Sub SSUpdateAll_Click(sender As Object, e As EventArgs) Handles SSUpdateAll.Click
        Dim VMState As String
        Dim VMCapacity As String
        Dim VMScaleSet As String
        currentnode = AZTreeView.SelectedNode
        VMScaleSet = AZTreeView.SelectedNode.Name
        VMState = VSSProvStateVal.Text
        Dim VMwvdtoken = VSSWVDHostPool.Text
        VMCapacity = VSSCapacityVal.Text
        If VMCapacity = 0 Then
            MsgBox("There are no VM instances in the scaleset.", vbOKCancel, "Update VM instances")
            Exit Sub
        End If
        If LCase(VMState) = "updating" Then
            MsgBox("Scale Set " + VMScaleSet + " has a current operation. Please wait.", vbOKCancel, "Update Scale Set")
            Exit Sub
        End If
        Select Case MsgBox("Are you sure that you want to update " & VMScaleSet & "? All VM instances will be unavailable while it rebuilds.",
                                  vbOKCancel, "Update Scale Set")
            Case vbCancel
                Exit Sub

            Case vbOK
                Try
                    Dim strSSUpdateAllCMD As String
                    If VSSJoinADOrgUnit.Text <> "N/A" And DeleteADProxy <> Nothing Then
                        ' The proxy marker uses the scale set name instead of an instance name,
                        ' and the sync delay is 120 seconds, as in the single-instance update.
                        strSSUpdateAllCMD = "{Update-AzVmssInstance -ResourceGroupName " + strSSRG + " -VMScaleSetName " + VMScaleSet + " -InstanceId " + "*" + "; " + "Set-AzVMRunCommand -ErrorAction Continue -AsyncExecution -RunCommandName RunPowerShellScript -VMName " + DeleteADProxyName + " -ResourceGroupName " + DeleteADProxyRG + " -Location " + DeleteADProxyLoc + " -SourceScript {Start-Sleep -Seconds 120; Start-ADSyncSyncCycle -PolicyType Delta;write-host update" + getticks() + ":" + VMScaleSet + ";}}"
                    Else
                        strSSUpdateAllCMD = "{Update-AzVmssInstance -ResourceGroupName " & strSSRG & " -VMScaleSetName " & VMScaleSet & " -InstanceId " & "*" & "}"

                    End If
                    ' The WVD token is generated before stopworker and before the job is queued. A
                    ' host pool text of "N/A" skips this step.
                    If VMwvdtoken <> "N/A" Then
                        genWVDToken(VMwvdtoken)
                    End If

                    stopworker()
                    ' The job name prefix "UpdateScaleSet:" separates this job from the
                    ' per-instance "UpdateVM:" jobs in the refreshed job list.
                    PS2.AddScript("start-job -name UpdateScaleSet:" & VMScaleSet & " -scriptblock " & strSSUpdateAllCMD)
                    PSresults = PS2.Invoke()
                    PS2.Commands.Clear()
                Catch ex As Exception
                    PS2.Commands.Clear()
                    MsgBox(ex.Message, vbOKOnly + vbExclamation)
                End Try
        End Select
        PSresults = Nothing
        System.Threading.Thread.Sleep(1500)
        RefreshJobs()
    End Sub

End Class
