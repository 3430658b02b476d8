' These event handlers manage the instances of one VM scale set through shared PowerShell sessions
' named PS, PS2 and PS4, plus the job list that tracks work on them. ButtonGetVMs queries the
' instances synchronously on PS and fills VSSInstanceGridView by cloning row 0. When a host pool
' is set, it also asks for each instance's session host status. The restart, stop and delete menu
' handlers read cells from the selected grid row, call stopworker, and queue start-job background
' jobs on PS2, then pause and call RefreshJobs. JobDetails reads a job ID from DGJob and gathers
' the child job streams through PS4. Each handler clears Commands after Invoke and in its Catch,
' because AddScript adds to the same shared pipeline.
Imports System.Management.Automation
Imports System.Management.Automation.Runspaces
Imports System.Runtime.InteropServices
Imports Microsoft.Identity.Client
Imports System.IdentityModel.Tokens.Jwt
Imports System.DirectoryServices.ActiveDirectory
Imports Azure.Core
Imports Azure.Identity
Imports Azure
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub JobDetails_Click(sender As Object, e As EventArgs) Handles JobDetails.Click
        Try

            ' Column 0 holds the job's display name, used only as the dialog title, and column 4
            ' holds the job ID passed to Get-Job.
            Dim x As String = DGJob.SelectedRows(0).Cells(0).Value.ToString
            Dim jid As String = DGJob.SelectedRows(0).Cells(4).Value.ToString
            Dim jobinfo As String = Nothing
            Dim joberrors As String = Nothing
            Dim warnings As String = Nothing
            Dim jobinformation As String = Nothing
            Dim joboutput As String = Nothing


            ' When the AZrsJob pool is not Available, the click does nothing and shows no message.
            If AZrsJob.RunspacePoolAvailability = RunspacePoolAvailability.Available Then
                CheckTokens()
                ' One script returns a single object with five properties: the error, warning,
                ' output and information streams of the first returned job's child jobs, each
                ' flattened to text with Format-List | Out-String, plus their JobStateInfo.
                PS4.AddScript("$j=get-job -IncludeChildJob -Id " & PSQuote(jid) & ";New-Object PSObject -Property @{errz = $j[0].childjobs.error | Format-List | out-string;warnz=$j[0].childjobs.warning | Format-List | out-string;outz=$j[0].childjobs.output | Format-List | out-string;JobStateInfo=$j[0].childjobs.JobStateInfo;infoz=$j[0].childjobs.Information | Format-List | out-string}")
                Dim jobs = PS4.Invoke
                PS4.Commands.Clear()
                ' jobs(0) expects at least one result, so an empty result or an error from Get-Job
                ' ends in the Catch below and is shown as a message.
                jobinfo = jobs(0).Members.Item("JobStateInfo").Value.ToString
                ' Joining onto Nothing in VB gives a string that starts with a line break, so an
                ' errz value of "E1" becomes vbCrLf & "E1". A null stream leaves the variable as
                ' Nothing, which prints as empty text.
                If IsNothing(jobs(0).Members.Item("errz").Value) = False Then
                    joberrors = joberrors & vbCrLf & jobs(0).Members.Item("errz").Value.ToString
                End If
                If IsNothing(jobs(0).Members.Item("warnz").Value) = False Then
                    warnings = warnings & vbCrLf & jobs(0).Members.Item("warnz").Value.ToString
                End If
                If IsNothing(jobs(0).Members.Item("infoz").Value) = False Then
                    jobinformation = jobinformation & vbCrLf & jobs(0).Members.Item("infoz").Value.ToString
                End If
                If IsNothing(jobs(0).Members.Item("outz").Value) = False Then
                    joboutput = joboutput & vbCrLf & jobs(0).Members.Item("outz").Value.ToString
                End If
                FormJobDetails.Text = x
                FormJobDetails.Joblogs.Text = Nothing
                FormJobDetails.Joblogs.Text = "Job:" & x & vbCrLf & vbCrLf & "Info: " & jobinfo & vbCrLf & "Errors:" & vbCrLf & joberrors & vbCrLf & "Warnings:" & vbCrLf & warnings & vbCrLf & vbCrLf & "Information:" & vbCrLf & jobinformation & vbCrLf & "Output:" & joboutput
                ' FormJobDetails is disposed only when the dialog returns OK. Any other result
                ' keeps the form instance for the next call.
                If FormJobDetails.ShowDialog = System.Windows.Forms.DialogResult.OK Then FormJobDetails.Dispose()
            End If
        Catch ex As Exception
            ' Clearing here stops a half-built script from running again with the next PS4.Invoke.
            PS4.Commands.Clear()
            Dim jobs = Nothing
            MsgBox(ex.Message, vbExclamation)
        End Try
    End Sub

    Private Sub DGJob_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGJob.CellMouseDown
        ' Only a right click on a data row attaches the job menu. It also selects that row, so the
        ' menu handlers read the clicked job through SelectedRows(0). A left click, or a right
        ' click on the header (RowIndex -1), removes the menu.
        If e.Button = MouseButtons.Right And e.RowIndex <> -1 Then
            Me.DGJob.ContextMenuStrip = Me.JobContextMenu
            DGJob.Rows(e.RowIndex).Selected = True
        Else
            Me.DGJob.ContextMenuStrip = Nothing
        End If
    End Sub
    Private Sub ButtonGetVMs_Click(sender As Object, e As EventArgs) Handles ButtonGetVMs.Click
        Me.Cursor = Cursors.WaitCursor
        currentnode = AZTreeView.SelectedNode
        Dim VMScaleSetName As String = AZTreeView.SelectedNode().Name
        Dim rgname As String = AZTreeView.SelectedNode().Tag.ToString
        Dim getLatestModelApplied As String
        Dim getOrchestrationMode As String
        Dim DefaultProfileTime As String
        Dim ProfileImageID As String
        ' A failure in CheckTokens is ignored here, and the query below still runs.
        Try
            CheckTokens()
        Catch ex As Exception
        End Try

        getOrchestrationMode = VSSOrchMode.Text
        ProfileImageID = VMSSIMAGEID.Text
        DefaultProfileTime = Format(CDate(VSSProfileUpdated.Text).ToUniversalTime, "yyyyMMddHHmm")
        Try

            ' The grid is cleared and shrunk to header height first, so a failed or empty query
            ' leaves no rows on show.
            VSSInstanceGridView.RowsDefaultCellStyle.BackColor = Color.White
            VSSInstanceGridView.Rows.Clear()
            VSSInstanceGridView.Height = VSSInstanceGridView.ColumnHeadersHeight
            ' Uniform sets list their members with Get-AzVmssVM -InstanceView. PowerState is the
            ' display status of the status entry whose code starts with "PowerState".
            If getOrchestrationMode = "Uniform" Then
                PS.AddScript("$vms=Get-AzVmssVM -ResourceGroupName " & PSQuote(strSSRG) & " -VMScaleSetName " & PSQuote(VMScaleSetName) & " -instanceview | where-object {$_.ProvisioningState -ne 'Deleting'}")
                PS.AddScript("foreach ($s in $vms) {New-Object PSObject -Property @{Name = $s.Name; InstanceID = $s.instanceid; ComputerName = $s.OSProfile.ComputerName; ProvisioningState = $s.ProvisioningState; VMSize = $s.HardwareProfile.VmSize; LatestModelApplied = $s.LatestModelApplied;ImageID=$s.StorageProfile.ImageReference.ID;ExactVersion=$s.StorageProfile.ImageReference.ExactVersion; PowerState=($s.InstanceView.Statuses | Where-Object {$_.code -like 'PowerState*'}).displaystatus}}")
            Else
                ' Other orchestration modes list every VM in the group with -Status and keep those
                ' whose scale set ID matches VMSSID.Text. InstanceID is filled with the VM name,
                ' so column 0 holds a name rather than a numeric ID.
                PS.AddScript("$vms=get-azvm -ResourceGroupName " & PSQuote(strSSRG) & " -status | Where-Object {$_.VirtualMachineScaleSet.Id -eq " & PSQuote(VMSSID.Text) & "} | where-object {$_.ProvisioningState -ne 'Deleting'}")
                PS.AddScript("foreach ($s in $vms) {New-Object PSObject -Property @{Name = $s.Name; InstanceID = $s.Name; ComputerName = $s.OSProfile.ComputerName; ProvisioningState = $s.ProvisioningState; VMSize = $s.HardwareProfile.VmSize; LatestModelApplied = $s.LatestModelApplied; PowerState=$s.PowerState; ImageID=$s.StorageProfile.ImageReference.ID; ProfileTime=$s.Tags['VirtualMachineProfileTimeCreated']; ExactVersion=$s.StorageProfile.ImageReference.ExactVersion}}")
            End If

            ' results is a form field and is read again by the sizing block below, which is why it
            ' is cleared only at the end of the method.
            results = PS.Invoke()
            PS.Commands.Clear()

        Catch ex As Exception
            PS.Commands.Clear()
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Nothing)
        End Try

        Try
            WVDStatus.Visible = False
            LogonsEnabled.Visible = False
            SessionCount.Visible = False
            SSVMWVD.Visible = False


            ' Once Rows.Clear has run, allowing added rows gives the grid a new-row placeholder at
            ' index 0. Cloning it gives each instance a row with the grid's column layout. It is
            ' switched off again after the loop.
            VSSInstanceGridView.AllowUserToAddRows = True
            For Each instance In results
                SSOps.Visible = True
                If instance.Members.Item("ProvisioningState").Value <> "Deleting" Then
                    r = VSSInstanceGridView.Rows(0).Clone
                    r.Cells(0).Value = instance.Members.Item("InstanceID").Value.ToString
                    Dim vmname As String
                    ' A null or empty ComputerName counts as Nothing here, so the row falls back
                    ' to the resource name with underscores removed: "ss_4" becomes "ss4".
                    If instance.Members.Item("ComputerName").Value <> Nothing Then
                        vmname = instance.Members.Item("ComputerName").Value.ToString
                        r.Cells(1).Value = vmname
                    Else
                        vmname = instance.Members.Item("Name").Value.ToString.Replace("_", "")
                        r.Cells(1).Value = vmname
                    End If
                    If instance.Members.Item("PowerState").Value <> Nothing Then
                        r.Cells(2).Value = instance.Members.Item("PowerState").Value.ToString
                        ' Any power state other than exactly "VM running", such as "VM
                        ' deallocated", turns the cell orange.
                        If r.Cells(2).Value.ToString = "VM running" Then r.Cells(2).Style.BackColor = Color.White Else r.Cells(2).Style.BackColor = Color.Orange
                    End If
                    If instance.Members.Item("ProvisioningState").Value.ToString <> Nothing Then r.Cells(3).Value = instance.Members.Item("ProvisioningState").Value.ToString
                    If r.Cells(3).Value = "Succeeded" Then r.Cells(3).Style.BackColor = Color.White Else r.Cells(3).Style.BackColor = Color.Orange
                    If instance.Members.Item("Name").Value <> Nothing Then r.Cells(4).Value = instance.Members.Item("Name").Value.ToString
                    If instance.Members.Item("VMSize").Value <> Nothing Then r.Cells(5).Value = instance.Members.Item("VMSize").Value.ToString
                    ' Column 6 shows whether the instance is on the latest model. Uniform sets
                    ' report this flag directly. Other modes work it out by comparing image data
                    ' to the scale set profile.
                    If getOrchestrationMode = "Uniform" Then
                        getLatestModelApplied = instance.Members.Item("LatestModelApplied").Value.ToString
                        r.Cells(6).Value = getLatestModelApplied
                    Else

                        ' For "Azure Gallery" images, the instance's ExactVersion must equal
                        ' VSSVMImageID.Text. Otherwise the image reference ID must equal
                        ' VMSSIMAGEID.Text, read earlier into ProfileImageID. For example, "1.0.3"
                        ' against "1.0.4" gives "False".
                        Select Case VSImageVal.Text
                            Case "Azure Gallery"
                                If VSSVMImageID.Text = instance.Members.Item("ExactVersion").Value.ToString Then
                                    r.Cells(6).Value = "True"
                                Else
                                    r.Cells(6).Value = "False"
                                End If
                            Case Else

                                If instance.Members.Item("ImageID").Value = ProfileImageID Then
                                    r.Cells(6).Value = "True"
                                Else
                                    r.Cells(6).Value = "False"
                                End If
                        End Select
                    End If
                    ' Any value other than the string "True" turns the cell red.
                    If r.Cells(6).Value = "True" Then
                        r.Cells(6).Style.BackColor = Color.Green
                    Else
                        r.Cells(6).Style.BackColor = Color.Red
                    End If
                    ' Columns 7 and 8 start white, so rows with no session host match stay
                    ' neutral.
                    r.Cells(7).Style.BackColor = Color.White
                    r.Cells(8).Style.BackColor = Color.White
                    ''get WVD session host status
                    If VSSWVDHostPool.Text <> "N/A" Then
                        ' Session host names are the bare computer name for Entra ID joins and the
                        ' domain-qualified name otherwise, for example "vm01" becomes
                        ' "vm01.corp.example".
                        Dim WVDHostPool As String = VSSWVDHostPool.Text
                        Dim DomainName As String = VSSJoinADDomainName.Text
                        Dim VMName2 As String
                        If Me.labelVSSJoinType.Text = "Entra ID" Then VMName2 = vmname Else VMName2 = vmname & "." & DomainName
                        WVDStatus.Visible = True
                        LogonsEnabled.Visible = True
                        SessionCount.Visible = True
                        SSVMWVD.Visible = True
                        ' One synchronous call per instance on PS, so load time grows with the
                        ' number of instances.
                        PS.AddScript("Get-AzWvdSessionHost -ResourceGroupName " & PSQuote(strWVDRG) & " -HostPoolName " & PSQuote(WVDHostPool) & " -name " & PSQuote(VMName2))
                        Dim PSSresults = PS.Invoke
                        PS.Commands.Clear()
                        ' When no session host matches, this loop is skipped and cells 7 to 10
                        ' stay empty.
                        For Each sessionhost In PSSresults
                            ' WVDResetAgent is hidden and then shown again for each session host,
                            ' so its final visibility follows the last host processed across all
                            ' rows.
                            WVDResetAgent.Visible = False
                            SSWVD.Visible = True
                            Dim statWVDsh = sessionhost.Members.Item("Status").Value.ToString
                            r.Cells(7).Style.BackColor = Color.White
                            r.Cells(7).Value = statWVDsh
                            Select Case statWVDsh
                                Case "Available"
                                    r.Cells(7).Style.BackColor = Color.Green
                                Case "Unavailable"
                                    r.Cells(7).Style.BackColor = Color.Red
                                Case "NeedsAssistance"
                                    WVDResetAgent.Visible = True
                                    r.Cells(7).Style.BackColor = Color.Orange
                                Case Else
                                    r.Cells(7).Style.BackColor = Color.Orange
                            End Select
                            r.Cells(8).Value = sessionhost.Members.Item("AllowNewSession").Value.ToString
                            ' AllowNewSession arrives as text, so the cases compare the strings
                            ' "True" and "False".
                            Select Case r.Cells(8).Value
                                Case "True"
                                    r.Cells(8).Style.BackColor = Color.Green
                                Case "False"
                                    r.Cells(8).Style.BackColor = Color.Orange
                                Case Else
                                    r.Cells(8).Style.BackColor = Color.White
                            End Select
                            r.Cells(9).Value = sessionhost.Members.Item("Session").Value.ToString
                            Dim SSname As Object = sessionhost.Members.Item("Name").Value.ToString
                            ' Session host names come back in the form "pool/host". The part after
                            ' the first slash is kept, so "pool1/vm01.corp.example" gives
                            ' "vm01.corp.example". A name with no slash throws, and the Catch
                            ' stops filling the remaining rows.
                            r.Cells(10).Value = Split(SSname, "/")(1)
                        Next
                    Else
                        WVDStatus.Visible = False
                        LogonsEnabled.Visible = False
                        SessionCount.Visible = False
                        SSVMWVD.Visible = False

                    End If
                    VSSInstanceGridView.Rows.Add(r)
                End If
            Next
            VSSInstanceGridView.AllowUserToAddRows = False
        Catch ex As Exception
            PS.Commands.Clear()
            VSSInstanceGridView.AllowUserToAddRows = False
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, vbExclamation)
        End Try
        Try
            ' The grid's height is the header height plus one row height for each result, for
            ' example 25 + 22 × 4 = 113. With no rows, Rows(0) throws, and with results left
            ' Nothing, Count throws. In both cases the Catch only resets the grid flags.
            Dim rowheight = VSSInstanceGridView.Rows(0).Height
            Dim countrow = results.Count
            VSSInstanceGridView.Height = VSSInstanceGridView.ColumnHeadersHeight + rowheight * countrow
            VSSInstanceGridView.AllowUserToAddRows = False
            ' This removes the grid's automatic selection of the first row.
            VSSInstanceGridView.Rows(0).Selected = False
        Catch ex As Exception
            VSSInstanceGridView.AllowUserToAddRows = False
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
        PS.Commands.Clear()
        ' Clearing the shared field stops the next call's sizing block from reading old results.
        results = Nothing
    End Sub
    Private Sub RestartVMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RestartVMToolStripMenuItem.Click
        currentnode = AZTreeView.SelectedNode
        ' Cells 0 to 3 are instance ID, computer name, power state and provisioning state, as
        ' filled by ButtonGetVMs.
        Dim vminstance As String = VSSInstanceGridView.SelectedRows(0).Cells(0).Value.ToString
        Dim vmcomputername As String = VSSInstanceGridView.SelectedRows(0).Cells(1).Value.ToString
        Dim vmpowerstate As String = VSSInstanceGridView.SelectedRows(0).Cells(2).Value.ToString
        Dim vmprovstate As String = VSSInstanceGridView.SelectedRows(0).Cells(3).Value.ToString

        If MsgBoxResult.Cancel <> MsgBox("Are you sure that you want to restart " & vmcomputername & "?", MsgBoxStyle.OkCancel, "Restart VM Instance") Then
            ' Restart is queued only for instances that are both "VM running" and "Succeeded". Any
            ' other pair shows a message and exits before the job list is refreshed.
            If vmpowerstate = "VM running" And vmprovstate = "Succeeded" Then
                Try
                    ' The braces make the command a script block for start-job. The job name
                    ' "RestartVM:<computer>" is what the job grid later shows.
                    Dim block As String = "{" & "Restart-AzVmss -ResourceGroupName " & PSQuote(strSSRG) & " -VMScaleSetName " & PSQuote(VSSNameVal.Text) & " -InstanceId " & PSQuote(vminstance) & "}"
                    stopworker()
                    PS2.AddScript("start-job -name " & PSQuote("RestartVM:" & vmcomputername) & " -scriptblock " & block)
                    PSresults = PS2.Invoke()
                    PS2.Commands.Clear()
                Catch ex As Exception
                    PS2.Commands.Clear()
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, Nothing)
                End Try
            Else
                MsgBox("Cannot restart " & vmcomputername & ". It is either not running or updating.")
                Exit Sub
            End If
            PSresults = Nothing
            ' The UI thread pauses for 1.5 seconds before RefreshJobs reloads the job list.
            Thread.Sleep(1500)
            RefreshJobs()
        End If


    End Sub
    Private Sub DGJob_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub VSSInstanceGridView_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles VSSInstanceGridView.CellMouseDown
        ' Same right-click rule as the job grid: the instance menu appears only for data rows, and
        ' the clicked row becomes SelectedRows(0).
        If e.Button = MouseButtons.Right And e.RowIndex <> -1 Then
            Me.VSSInstanceGridView.ContextMenuStrip = Me.SSVMContextMenu
            VSSInstanceGridView.Rows(e.RowIndex).Selected = True
        Else
            Me.VSSInstanceGridView.ContextMenuStrip = Nothing
        End If
    End Sub

    Private Sub SSVMDelete_Click(sender As Object, e As EventArgs) Handles SSVMDelete.Click
        currentnode = AZTreeView.SelectedNode
        Dim vmcomputername As String = VSSInstanceGridView.SelectedRows(0).Cells(1).Value.ToString
        Dim vmadcomputername As String
        ' Domain-joined instances are looked up in the host pool by computer name plus the domain.
        ' Entra ID joins use the bare name.
        If Me.labelVSSJoinType.Text = "Entra ID" Then vmadcomputername = vmcomputername Else vmadcomputername = vmcomputername & "." & VSSJoinADDomainName.Text
        If MsgBoxResult.Cancel <> MsgBox("Are you sure that you want to delete " & vmcomputername & "?", MsgBoxStyle.OkCancel, "Delete VM Instance") Then
            Try
                ''varaibles

                Dim vminstance As String = VSSInstanceGridView.SelectedRows(0).Cells(0).Value.ToString
                Dim vmpowerstate As String = VSSInstanceGridView.SelectedRows(0).Cells(2).Value.ToString
                Dim vmprovstate As String = VSSInstanceGridView.SelectedRows(0).Cells(3).Value.ToString
                ''WVD validate
                Dim WVDHostPool As String = VSSWVDHostPool.Text
                Dim DomainName As String = VSSJoinADDomainName.Text
                ' Unlike restart and stop, the delete path applies no power or provisioning state
                ' check before queueing.
                Dim block = "Remove-AzVmss -ResourceGroupName " & PSQuote(strSSRG) & " -VMScaleSetName " & PSQuote(VSSNameVal.Text) & " -InstanceId " & PSQuote(vminstance) & " -force;"
                Dim avdblock As String
                Dim adcomputer As String
                Dim entraComputer As String

                ' Every AddScript below adds to the same PS2 pipeline, and the single Invoke at
                ' the end starts them all. Each cleanup becomes its own background job, and VM
                ' removal does not wait for any of them.
                stopworker()
                ''set up AVD/WVD delete block
                If WVDHostPool <> "N/A" Then
                    ' The existence check with SilentlyContinue lets a host that is not in the
                    ' pool be skipped without an error.
                    avdblock = "if (Get-AzWvdSessionHost -HostPoolName " & PSQuote(WVDHostPool) & " -ResourceGroupName " & PSQuote(strWVDRG) & " -Name " & PSQuote(vmadcomputername) & " -ErrorAction SilentlyContinue) {Remove-AzWvdSessionHost -HostPoolName " & PSQuote(WVDHostPool) & " -ResourceGroupName " & PSQuote(strWVDRG) & " -Name " & PSQuote(vmadcomputername) & " -ErrorAction Continue};"
                    avdblock = "{" & avdblock & "}"
                    PS2.AddScript("start-job -name " & PSQuote("DeleteAVDSessionHost:" & vmadcomputername) & " -scriptblock " & avdblock)
                End If
                ''End AVD
                If VSSJoinADOrgUnit.Text <> "N/A" And DeleteAD = "True" Then
                    ' With DeleteAD set to "True", the job removes the computer object from this
                    ' machine's AD session. -Recursive also removes its child objects.
                    adcomputer = "if($ADComputer=Get-ADComputer -Identity " & PSQuote(vmcomputername) & " -ErrorAction Continue) {$ComputerFQDN=$ADComputer.DistinguishedName;Remove-ADObject -Identity $ComputerFQDN -Recursive -Confirm:$False -ErrorAction Continue}; "
                    adcomputer = "{" & adcomputer & "}"
                    PS2.AddScript("start-job -name " & PSQuote("DeleteADComputer:" & vmcomputername) & " -scriptblock " & adcomputer)
                End If
                ' When DeleteADProxy is set, the AD cleanup runs on a separate proxy VM. If
                ' DeleteAD is also "True", both this path and the direct one above are queued.
                If VSSJoinADOrgUnit.Text <> "N/A" And DeleteADProxy <> Nothing Then
                    Dim blockADDNS As String
                    ' LCase makes the DeleteADDNS check case-insensitive, so "True" and "TRUE"
                    ' both add removal of the computer's A record in the zone named after the
                    ' domain.
                    If LCase(DeleteADDNS) = "true" Then
                        blockADDNS = "if($ADComputer=Get-ADComputer -Identity " & PSQuote(vmcomputername) & " -ErrorAction Continue) {$ComputerFQDN=$ADComputer.DistinguishedName;Remove-ADObject -Identity $ComputerFQDN -Recursive -Confirm:$False -ErrorAction Continue};" & "Remove-DnsServerResourceRecord -ZoneName " & PSQuote(DomainName) & " -Name " & PSQuote(vmcomputername) & " -RRType A -Force -ErrorAction SilentlyContinue"
                    Else
                        blockADDNS = "if($ADComputer=Get-ADComputer -Identity " & PSQuote(vmcomputername) & " -ErrorAction Continue) {$ComputerFQDN=$ADComputer.DistinguishedName;Remove-ADObject -Identity $ComputerFQDN -Recursive -Confirm:$False -ErrorAction Continue}"
                    End If

                    ' Set-AzVMRunCommand -AsyncExecution runs the script on the proxy VM without
                    ' waiting for it to finish. After the removal, a delta directory sync cycle
                    ' starts and a tagged "delete…:<computer>" line is written.
                    adcomputer = "Set-AzVMRunCommand -ErrorAction Continue " & "-AsyncExecution -RunCommandName RunPowerShellScript -VMName " & PSQuote(DeleteADProxyName) & " -ResourceGroupName " & PSQuote(DeleteADProxyRG) & " -Location " & PSQuote(DeleteADProxyLoc) & " -SourceScript {" & blockADDNS & ";Start-ADSyncSyncCycle -PolicyType Delta;write-host " & PSQuote("delete" & getticks() & ":" & vmcomputername) & ";}"
                    adcomputer = "{" & adcomputer & "}"
                    PS2.AddScript("start-job -name " & PSQuote("DeleteADComputerProxy:" & vmcomputername) & " -scriptblock " & adcomputer)
                End If
                If labelVSSJoinType.Text = "Entra ID" And DeleteEntra = "True" Then
                    ' A Microsoft Graph token from the current Az context is used to connect with
                    ' Connect-MgGraph. Devices are then matched by display name against the
                    ' computer name.
                    entraComputer = "$at=(Get-AzAccessToken -ResourceTypeName MSGraph).Token;Connect-MgGraph -AccessToken $at; if($devID=(Get-MgDevice -ErrorAction Continue | Where-Object {$_.DisplayName -eq " & PSQuote(vmcomputername) & "}).id) {remove-mgdevice -DeviceId $devID -ErrorAction Continue};"
                    entraComputer = "{" & entraComputer & "}"
                    PS2.AddScript("start-job -name " & PSQuote("DeleteEntraDevice:" & vmcomputername) & " -scriptblock " & entraComputer)
                End If
                ' The VM removal job is added last, after all cleanup jobs.
                block = "{" & block & "}"
                PS2.AddScript("start-job -name " & PSQuote("DeleteVM:" & vmcomputername) & " -scriptblock " & block)
                PSresults = PS2.Invoke()
                PS2.Commands.Clear()
            Catch ex As Exception
                PS2.Commands.Clear()
                MsgBox(ex.Message, vbExclamation)
            End Try
            PSresults = Nothing
            ' The same 1.5-second pause and job refresh as restart, run even when queueing failed.
            Thread.Sleep(1500)
            RefreshJobs()
        End If
    End Sub

    Private Sub StopVMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StopVMToolStripMenuItem.Click
        currentnode = AZTreeView.SelectedNode
        Dim vminstance As String = VSSInstanceGridView.SelectedRows(0).Cells(0).Value.ToString
        ' Unlike restart, the job name here uses column 4, the resource name, rather than the
        ' computer name in column 1.
        Dim vmcomputername As String = VSSInstanceGridView.SelectedRows(0).Cells(4).Value.ToString
        Dim vmpowerstate As String = VSSInstanceGridView.SelectedRows(0).Cells(2).Value.ToString
        Dim vmprovstate As String = VSSInstanceGridView.SelectedRows(0).Cells(3).Value.ToString
        If MsgBoxResult.Cancel <> MsgBox("Are you sure that you want stop " & vmcomputername & "?", MsgBoxStyle.OkCancel, "Stop VM Instance") Then
            ' As with restart, only instances that are "VM running" and "Succeeded" can be
            ' stopped.
            If vmpowerstate = "VM running" And vmprovstate = "Succeeded" Then
                Try

                    ' -Force skips Stop-AzVmss's confirmation, which could not be answered inside
                    ' a background job.
                    Dim block As String = "{" & "Stop-AzVmss -ResourceGroupName " & PSQuote(strSSRG) & " -VMScaleSetName " & PSQuote(VSSNameVal.Text) & " -InstanceId " & PSQuote(vminstance) & " -Force}"
                    stopworker()
                    PS2.AddScript("start-job -name " & PSQuote("StopVM:" & vmcomputername) & " -scriptblock " & block)
                    PSresults = PS2.Invoke()
                    PS2.Commands.Clear()
                Catch ex As Exception
                    PS2.Commands.Clear()
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, Nothing)
                End Try
            Else
                MsgBox("Cannot stop " & vmcomputername & ". It is either not running or updating.")
                Exit Sub
            End If
            PSresults = Nothing
            Thread.Sleep(1500)
            RefreshJobs()
        End If
    End Sub

End Class
