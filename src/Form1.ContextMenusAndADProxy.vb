' Runs the form's context-menu and cleanup-preference handlers against Azure and Active Directory
' through two shared PowerShell instances, PS and PS2. To disable logons, it queries the selected
' scale set's instances on PS, turns each one into a session host name, and sends the chained
' update commands to PS2. CheckADProxy restores preferences from the current user's registry key
' and probes the stored proxy VMs with get-azvm, keeping the first one that is running. It then
' enables or disables the AD computer and Entra device deletion options according to the modules
' and sign-in it finds. State passes between steps through form fields such as results, PSresults,
' DeleteADProxy, DeleteADDNS and DeleteEntra, and the checkbox handlers write each change back to
' the registry.
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports Microsoft.Win32
Imports System.Threading
Imports System.Text.RegularExpressions
Imports System.Runtime
Imports System.ComponentModel
Imports System.Management.Automation
Imports System.Management.Automation.Runspaces
Imports System.Collections.ObjectModel
Imports System.Security.Cryptography.X509Certificates

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation, lists the scale set's live instances, builds one session host name
    ''' per instance and marks each as not accepting new sessions in the host pool typed in
    ''' VSSWVDHostPool. Both reads of the selected node run before the prompt and outside any Try,
    ''' so a missing selection or Tag raises an error before the user is asked anything.
    ''' </summary>
    Private Sub SSWVDDisableLogons_Click(sender As Object, e As EventArgs) Handles SSWVDDisableLogons.Click
        Dim strSS As String = AZTreeView.SelectedNode.Name
        Dim strVMSS As String = AZTreeView.SelectedNode.Tag.ToString()
        Dim answer = MsgBox("Are you sure that you want to disable AVD logons for Scale Set: " & strSS & "?", MsgBoxStyle.OkCancel, "Disable AVD Logons")
        ' With OkCancel the only answers are Ok and Cancel, and closing the box counts as Cancel,
        ' so only an explicit Ok continues.
        If (answer <> MsgBoxResult.Cancel) Then
            Dim VSSMode As String = VSSOrchMode.Text
            Dim localDomainName As String = VSSJoinADDomainName.Text
            Dim localPool As String = VSSWVDHostPool.Text
            Try
                ' The mode text must be exactly "Uniform" to use Get-AzVmssVM. Any other text,
                ' including empty, takes the resource-group query that matches VMs on their scale
                ' set ID.
                If (VSSMode = "Uniform") Then
                    ' Instances whose provisioning state is Deleting are left out, so hosts that
                    ' are being removed are not updated. Underscores are stripped from names, so
                    ' "pool_3" becomes "pool3".
                    PS.AddScript("$vms=Get-AzVmssVM -ResourceGroupName " & PSQuote(strSSRG) & " -VMScaleSetName " & PSQuote(strSS) & " -instanceview | where-object {$_.ProvisioningState -ne 'Deleting'}")
                    ' Both modes project each VM into the same four properties, so the loop below
                    ' reads the same member names whichever query ran.
                    PS.AddScript("foreach ($s in $vms) {New-Object PSObject -Property @{Name = $s.Name.replace('_',''); InstanceID = $s.instanceid; ComputerName = $s.OSProfile.ComputerName; ProvisioningState = $s.ProvisioningState}}")
                Else
                    ' Outside Uniform mode there is no instance ID, so the VM name fills
                    ' InstanceID.
                    PS.AddScript("$vms=get-azvm -ResourceGroupName " & PSQuote(strSSRG) & " -status | Where-Object {$_.VirtualMachineScaleSet.Id -eq " & PSQuote(VMSSID.Text) & "} | where-object {$_.ProvisioningState -ne 'Deleting'}")
                    PS.AddScript("foreach ($s in $vms) {New-Object PSObject -Property @{Name = $s.Name.replace('_',''); InstanceID = $s.Name; ComputerName = $s.OSProfile.ComputerName; ProvisioningState = $s.ProvisioningState}}")
                End If
                ' results is a shared form field. Clearing Commands after every Invoke, in both
                ' the success and failure paths, keeps the next AddScript from appending to an old
                ' script.
                results = PS.Invoke()
                PS.Commands.Clear()
            Catch ex As Exception
                PS.Commands.Clear()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                ' Leaving here stops the loop from walking a results value left over from an
                ' earlier call.
                Exit Sub
            End Try
            ' allcommands starts as Nothing, which VB concatenation treats as an empty string, so
            ' the first append needs no setup.
            Dim allcommands As String
            Dim rfqdn As String
            For Each result As PSObject In results
                ' When ComputerName is missing or empty, the underscore-stripped VM name is used
                ' as the host name instead.
                If (result.Members("ComputerName").Value <> Nothing) Then
                    rfqdn = result.Members("ComputerName").Value.ToString
                Else
                    rfqdn = result.Members("Name").Value.ToString
                End If
                ' Entra ID joined hosts are registered under the bare computer name, and every
                ' other join type gets the AD domain appended. For example, "avd-0" with domain
                ' "corp.example" becomes "avd-0.corp.example".
                If labelVSSJoinType.Text = "Entra ID" Then
                    rfqdn = rfqdn
                Else
                    rfqdn = rfqdn & "." & localDomainName
                End If
                ' Each host adds one Update-AzWvdSessionHost call with AllowNewSession set to
                ' false, ended by a semicolon, so one script on PS2 updates every host in turn.
                allcommands = allcommands & "Update-AzWvdSessionHost -HostPoolName " & PSQuote(localPool) & " -ResourceGroupName " & PSQuote(strWVDRG) & " -Name " & PSQuote(rfqdn) & " -AllowNewSession:$False -Force;"
            Next
            Try
                PS2.AddScript(allcommands)
                PSresults = PS2.Invoke()
                PS2.Commands.Clear()
            Catch ex As Exception
                PS2.Commands.Clear()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
            PSresults = Nothing
            ' Blocks the UI thread for 1500 ms, then refreshes the job list.
            System.Threading.Thread.Sleep(1500)
            RefreshJobs()
        End If
    End Sub

    ''' <summary>
    ''' Stores the checkbox state as the text "True" or "False" and mirrors it in DeleteEntra.
    ''' CheckADProxy sets this checkbox in code, which fires this handler and writes the same value
    ''' again.
    ''' </summary>
    Private Sub PrefDelEntraDevice_CheckedChanged(sender As Object, e As EventArgs) Handles PrefDelEntraDevice.CheckedChanged
        Dim DeleteEntraCheck As Boolean = True
        Select Case PrefDelEntraDevice.Checked
            Case True
                Select Case DeleteEntraCheck
                    Case True
                        Try
                            ' DeleteEntra changes only after the registry write succeeds, because
                            ' a failed SetValue jumps past it to the message box.
                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteEntraDevice", "True")
                            DeleteEntra = "True"
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                        End Try
                End Select
            Case False
                Try
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteEntraDevice", "False")
                    DeleteEntra = "False"
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
        End Select
    End Sub

    Private Sub VMContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles VMContextMenu.Opening
        ' Each Opening handler in this group calls CheckTokens before its menu appears.
        CheckTokens()
    End Sub

    Private Sub ImageContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles ImageContextMenu.Opening
        CheckTokens()
    End Sub

    Private Sub SnapshotContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles SnapshotContextMenu.Opening
        CheckTokens()
    End Sub

    Private Sub VirtMContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles VirtMContextMenu.Opening
        CheckTokens()
    End Sub

    Private Sub VSSContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles VSSContextMenu.Opening
        CheckTokens()
    End Sub

    Private Sub SSContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles SSContextMenu.Opening
        CheckTokens()
    End Sub

    Private Sub JobContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles JobContextMenu.Opening
        CheckTokens()
    End Sub

    ''' <summary>
    ''' The reset-agent item appears only when column 7 of the first selected row reads exactly
    ''' "NeedsAssistance". Any exception, including one from CheckTokens, no selected row, or a
    ''' value that cannot be compared, hides the item.
    ''' </summary>
    Private Sub SSVMContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles SSVMContextMenu.Opening
        Try
            CheckTokens()
            If (VSSInstanceGridView.SelectedRows(0).Cells(7).Value = "NeedsAssistance") Then
                WVDResetAgent.Visible = True
            Else
                WVDResetAgent.Visible = False
            End If
        Catch ex As Exception
            WVDResetAgent.Visible = False
        End Try
    End Sub

    Private Sub AutoNodeMenuStrip_Opening(sender As Object, e As CancelEventArgs) Handles AutoNodeMenuStrip.Opening
        CheckTokens()
    End Sub

    Private Sub AutoContextStrip_Opening(sender As Object, e As CancelEventArgs) Handles AutoContextStrip.Opening
        CheckTokens()
    End Sub

    Private Sub ServPContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles ServPContextMenu.Opening
        CheckTokens()
    End Sub

    Private Sub ServPrinceContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles ServPrinceContextMenu.Opening
        CheckTokens()
    End Sub

    Private Sub UMIContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles UMIContextMenu.Opening
        CheckTokens()
    End Sub

    Private Sub AzureMenuStrip_Opening(sender As Object, e As CancelEventArgs) Handles AzureMenuStrip.Opening
        CheckTokens()
    End Sub

    Private Sub AutoRBContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles AutoRBContextMenu.Opening
        CheckTokens()
    End Sub

    Private Sub MasterNodeContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles MasterNodeContextMenu.Opening
        CheckTokens()
    End Sub

    Private Sub AZGalleryContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles AZGalleryContextMenu.Opening
        CheckTokens()
    End Sub

    Private Sub AZGallImageDefContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles AZGallImageDefContextMenu.Opening
        CheckTokens()
    End Sub

    Private Sub AZGallImageVerContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles AZGallImageVerContextMenu.Opening
        CheckTokens()
    End Sub

    ''' <summary>
    ''' Unchecking clears the proxy and turns off the sync button and the DNS option. Checking runs
    ''' the full CheckADProxy probe again. Indeterminate is ignored, and errors are swallowed.
    ''' </summary>
    Private Sub PrefDelADDeviceProxy_CheckedChanged(sender As Object, e As EventArgs) Handles PrefDelADDeviceProxy.CheckedChanged
        Try
            Select Case PrefDelADDeviceProxy.CheckState
                Case CheckState.Unchecked
                    DeleteADProxy = Nothing
                    ButtonSyncEntraConnect.Enabled = False
                    ' Unticking PrefDelADDNS fires its own handler, which saves "False" for
                    ' DeleteADDNS.
                    PrefDelADDNS.Checked = False
                    PrefDelADDNS.Enabled = False
                Case CheckState.Checked
                    CheckADProxy()
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each stage sits in its own Try, so a failure in the registry defaults, the domain fields,
    ''' the proxy probe or a module check does not skip the later stages. It returns 0 on every
    ''' path.
    ''' </summary>
    Function CheckADProxy()
        ' Set Reg Config if not defined
        Try
            ' AutoRefresh defaults to "True" when absent, and that default is written back, so the
            ' next read finds it.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "AutoRefresh", Nothing) <> Nothing Then
                AutoRefresh = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "AutoRefresh", Nothing).ToString
            Else
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "AutoRefresh", "True")
                AutoRefresh = "True"
            End If
            If AutoRefresh = "True" Then
                PrefAutoRefresh.Checked = True
            Else
                PrefAutoRefresh.Checked = False
            End If
            ' A DefaultVM value is written only when none is stored, and an existing one is left
            ' as it is.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultVM", Nothing) <> Nothing Then
            Else
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultVM", "Standard_DS3_v2")
            End If
        Catch ex As Exception
        End Try

        Try
            PrefDomain.Enabled = True
            PrefOrgUnit.Enabled = True
            PrefADAdmin.Enabled = True
            ' Stored domain, OU and admin values are copied into the now enabled fields. Absent
            ' values leave the current text unchanged.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultDomain", Nothing) <> Nothing Then
                PrefDomain.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultDomain", Nothing).ToString
            End If
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultOU", Nothing) <> Nothing Then
                PrefOrgUnit.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultOU", Nothing).ToString
            End If
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultADAdmin", Nothing) <> Nothing Then
                PrefADAdmin.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultADAdmin", Nothing).ToString
            End If
        Catch ex As Exception
        End Try

        Try
            'DELETE AD PROXY
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADProxy", Nothing) <> Nothing Then
                DeleteADProxy = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADProxy", Nothing).ToString
                ' A stored proxy list shorter than 3 characters counts as no proxy. The stored
                ' list and the DNS option are reset, so the next start begins from the same state.
                If DeleteADProxy.length < 3 Then
                    DeleteADProxy = Nothing
                    LabelADProxy.Visible = False
                    PrefDelADDeviceProxy.Enabled = False
                    PrefDelADDeviceProxy.Checked = False
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADProxy", "")
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADDNS", "False")
                Else

                    LabelADProxy.Visible = True
                    ' The stored value is a comma-separated list of VM names tried in order, and
                    ' the first one that is running wins. For "vmA,vmB" with vmA stopped and vmB
                    ' running, the loop ends with DeleteADProxy and the label both set to "vmB".
                    Dim arrADProxyVMs As Array = DeleteADProxy.ToString.Split(",")
                    For Each str As Object In arrADProxyVMs
                        ' get-azvm is called without a resource group, and only a single match is
                        ' accepted, so a name that matches no VM or several VMs is passed over.
                        PS.AddScript("get-azvm -Name " + str + " -status | select *")
                        results = PS.Invoke()
                        PS.Commands.Clear()
                        If results.Count = 1 Then
                            If results(0).Members("PowerState").Value = "VM running" Then
                                DeleteADProxy = str
                                LabelADProxy.Text = str
                                Exit For
                            Else
                                LabelADProxy.Text = str
                            End If
                        End If
                    Next
                    ' The test uses results from the last probe. After Exit For that is the
                    ' running VM. Otherwise it is the last name tried, so a list ending in a name
                    ' that matches nothing leaves the option disabled and the label red.
                    If results.Count <> 1 OrElse results(0).Members("PowerState").Value <> "VM running" Then
                        PrefDelADDeviceProxy.Enabled = False
                        LabelADProxy.ForeColor = Color.Red
                        DeleteADProxy = Nothing
                        DeleteADDNS = Nothing
                    Else
                        ' Name, resource group and location are kept for the run command that
                        ' ButtonSyncEntraConnect_Click builds.
                        DeleteADProxyName = results(0).Members("Name").Value.ToString
                        DeleteADProxyRG = results(0).Members("ResourceGroupName").Value.ToString
                        DeleteADProxyLoc = results(0).Members("Location").Value.ToString
                        ' The DNS option is ticked only when the stored value is "true" in any
                        ' letter case. Any other stored value leaves the checkbox untouched.
                        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADDNS", Nothing) <> Nothing Then
                            DeleteADDNS = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADDNS", Nothing)
                            If LCase(DeleteADDNS) = "true" Then
                                PrefDelADDNS.Checked = True
                            End If
                        End If
                        LabelADProxy.ForeColor = Color.Green
                        ' If the box was unchecked, this raises CheckedChanged, whose handler
                        ' calls CheckADProxy again. In that nested call the box is already
                        ' checked, so the nesting goes no deeper.
                        PrefDelADDeviceProxy.Checked = True
                        PrefDelADDeviceProxy.Enabled = True
                        PrefDelADDNS.Enabled = True
                        ButtonSyncEntraConnect.Enabled = True
                    End If
                End If
            Else
                DeleteADProxy = Nothing
                DeleteADDNS = Nothing
            End If
            results = Nothing
        Catch ex As Exception
            results = Nothing
            ' Clears the pending script so that a failed probe does not leave commands queued on
            ' PS for the next caller.
            PS.Commands.Clear()
        End Try
        Try
            ' The local ActiveDirectory module is looked for only when no running proxy was
            ' selected above. If it is absent, the AD computer option is disabled and "False" is
            ' stored.
            If DeleteADProxy = Nothing Then
                'Determine if AD Powershell Module Is Available
                PS.AddScript("$ProgressPreference='SilentlyContinue'")
                PS.AddScript("Get-Module -Name ActiveDirectory -ListAvailable | Sort-Object Name -Unique")
                results = PS.Invoke()
                PS.Commands.Clear()
                If results.Count < 1 Then
                    PrefDelADComp.Enabled = False
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADComputer", "False")
                Else
                    PrefDelADComp.Enabled = True
                    ' The stored value must equal "True" exactly before the option is ticked and
                    ' DeleteAD is loaded.
                    If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADComputer", Nothing) = "True" Then
                        DeleteAD = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADComputer", Nothing).ToString
                        PrefDelADComp.Checked = True
                        PrefDelADComp.Enabled = True
                    End If
                End If
            End If
            results = Nothing
        Catch ex As Exception
            results = Nothing
            PS.Commands.Clear()
        End Try
        ' Determine if AAD Powershell Module Is Available
        Try
            ' Reads the EnableLoginByWAM setting from the Az configuration. If the setting is not
            ' returned, results(0) throws, and the Catch turns Entra device deletion off.
            PS.AddScript("get-azconfig | Where-Object {$_.Key -eq 'EnableLoginByWAM'}  | select value")
            results = PS.Invoke()
            PS.Commands.Clear()
            WAM = results(0).Members("Value").Value.ToString
            If WAM = "True" Then
                PS.AddScript("$ProgressPreference='SilentlyContinue'")
                PS.AddScript("Get-Module -ListAvailable Microsoft.Graph.Identity.DirectoryManagement | Sort-Object Name -Unique")
                results = PS.Invoke()
                PS.Commands.Clear()
                If results.Count < 1 Then
                    PrefDelEntraDevice.Enabled = False
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteEntraDevice", "False")
                    PrefDelEntraDevice.Checked = False
                    PrefDelEntraDevice.Enabled = False
                    DeleteEntra = "False"
                Else
                    ' Check AAD Connection
                    PS.AddScript("$at=(Get-AzAccessToken -ResourceTypeName MSGraph).Token;Connect-MgGraph -AccessToken $at;")
                    PSresults = PS.Invoke()
                    PS.Commands.Clear()
                    If PSresults.Count > 0 Then
                        PrefDelEntraDevice.Enabled = True
                        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteEntraDevice", Nothing) = "True" Then
                            PrefDelEntraDevice.Checked = True
                            DeleteEntra = "True"
                        End If
                    Else
                        ' Without output the option stays enabled, but it is stored and shown as
                        ' off.
                        PrefDelEntraDevice.Enabled = True
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteEntraDevice", "False")
                        PrefDelEntraDevice.Checked = False
                        DeleteEntra = "False"
                    End If
                End If
            Else
                ' When WAM sign-in is not "True", the Graph module is never checked, and the
                ' option is stored as off.
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteEntraDevice", "False")
                PrefDelEntraDevice.Checked = False
                DeleteEntra = "False"
                PrefDelEntraDevice.Enabled = "False"
            End If
            results = Nothing
        Catch ex As Exception
            results = Nothing
            PS.Commands.Clear()
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteEntraDevice", "False")
            PrefDelEntraDevice.Checked = False
            PrefDelEntraDevice.Enabled = False
            DeleteEntra = "False"
        End Try
        ' Every path through the stages ends with the save button disabled and the cursor reset to
        ' the default.
        ButtonSavePrefs.Enabled = False
        results = Nothing
        Try
            GC.Collect()
        Catch ex As Exception
            results = Nothing
        End Try
        Me.Cursor = Cursors.Default
        Return 0
    End Function

    ''' <summary>
    ''' Starts a delta sync cycle on the selected proxy VM through an Azure run command, using the
    ''' name, group and location found by CheckADProxy. It does nothing when no proxy is set.
    ''' stopworker runs before the job starts.
    ''' </summary>
    Private Sub ButtonSyncEntraConnect_Click(sender As Object, e As EventArgs) Handles ButtonSyncEntraConnect.Click
        Try
            If DeleteADProxy <> Nothing Then
                ' The script ends by writing the current Unix time from getticks, so scripts
                ' submitted in different seconds have different text.
                Dim SyncADVMCommand As Object = "Set-AzVMRunCommand -ErrorAction Continue -AsyncExecution -RunCommandName RunPowerShellScript -VMName " + PSQuote(DeleteADProxyName) + " -ResourceGroupName " + PSQuote(DeleteADProxyRG) + " -Location " + PSQuote(DeleteADProxyLoc) + " -SourceScript {" + "Start-ADSyncSyncCycle -PolicyType Delta;write-host " + getticks() + ";}"
                stopworker()
                ' Wrapping the run command in start-job means Invoke returns as soon as the
                ' EntraConnectSync job has started, and the job is then listed by RefreshJobs.
                PS2.AddScript("start-job -name EntraConnectSync -scriptblock {" + SyncADVMCommand + "}")
                PS2.Invoke()
                PS2.Commands.Clear()
            End If
        Catch ex As Exception
            PS2.Commands.Clear()
        End Try
        results = Nothing
        System.Threading.Thread.Sleep(1500)
        RefreshJobs()
    End Sub

    ''' <summary>
    ''' Works the same way as the Entra device handler, but saves the DNS option under DeleteADDNS
    ''' and mirrors it in the field of the same name.
    ''' </summary>
    Private Sub PrefDelADDNS_CheckedChanged(sender As Object, e As EventArgs) Handles PrefDelADDNS.CheckedChanged
        Dim DeleteEntraCheck As Boolean = True
        Select Case PrefDelADDNS.Checked
            Case True
                Select Case DeleteEntraCheck
                    Case True
                        Try
                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADDNS", "True")
                            DeleteADDNS = "True"
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                        End Try
                End Select
            Case False
                Try
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADDNS", "False")
                    DeleteADDNS = "False"
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
        End Select
    End Sub

    Function getticks()
        ' Returns the current time as a string of whole seconds since the Unix epoch.
        getticks = DateTimeOffset.Now.ToUnixTimeSeconds.ToString
    End Function

    ' Wraps a value as a single-quoted PowerShell string literal
    Private Function PSQuote(value As Object) As String
        ' Doubles every straight or typographic single quote, because PowerShell reads a doubled
        ' quote inside single quotes as one literal quote. For example, it's becomes 'it''s', and
        ' Nothing becomes '' because CStr turns it into an empty string.
        Return "'" & Regex.Replace(CStr(value), "['\u2018\u2019\u201A\u201B]", "$0$0") & "'"
    End Function

End Class
