' Handles Azure actions and user preferences for the main form: deleting compute galleries and
' image definitions, creating and deleting a user-assigned managed identity with its federated
' credential, generating host pool registration tokens, enabling session-host logons, and saving
' preferences under a per-user registry key. Checks run synchronously on the PS runspace, and
' every Invoke is followed by clearing its commands, in both the success and Catch paths, so the
' next AddScript starts from an empty pipeline. Removals are started as named background jobs on
' PS2 after stopworker is called. Results go through the shared results and PSresults fields,
' which handlers set to Nothing when finished. Handlers then point currentnode at a root node and
' call RefreshJobs or LoadTree, so the tree and the job list show the change.
Imports System.Management.Automation
Imports System.Threading
Imports System.ComponentModel


Partial Public Class Form1
    Inherits Form

    Private Sub DeleteImageDefinition_Click(sender As Object, e As EventArgs) Handles DeleteImageDefinition.Click
        ' The selected node's Name is the image definition, its Tag is the node type, and its
        ' Parent's Name is the gallery, so this handler expects a definition node that sits under
        ' a gallery node.
        Dim gid As String = AZTreeView.SelectedNode.Name
        Dim idtype As String = AZTreeView.SelectedNode.Tag.ToString
        Dim gcid As String = AZTreeView.SelectedNode.Parent.Name

        Dim Bresults As DialogResult = MsgBox("Are you sure that you want to delete Image Definition: " & gid & "?", MsgBoxStyle.OkCancel, "Delete Image Definition")
        If Bresults = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        Try
            'Refresh tokens
            CheckTokens()

            'Check Image Versions in Image Definition
            PS.AddScript("Get-AzGalleryImageVersion -ResourceGroupName " & strMasterRG & " -GalleryName " & gcid & " -GalleryImageDefinitionName " & gid)
            ' Get-AzGalleryImageVersion returns one object per version in the definition, so
            ' results.Count is the number of versions checked below.
            results = PS.Invoke
            PS.Commands.Clear()
        Catch ex As Exception
            PS.Commands.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            ' Leaving here on a failed lookup means results is never tested below with stale or
            ' missing data.
            Exit Sub
        End Try
        ' Any existing version blocks the deletion. For example, a definition with two versions
        ' returns Count 2 and the handler stops, leaving the tree untouched.
        If results.Count > 0 Then
            MsgBox(gid & " cannot be deleted as it is has Image Versions.", MsgBoxStyle.OkOnly, "Delete Image Definition")
            Exit Sub
        End If

        Try
            ' Only nodes tagged AZID are removed. Any other tag skips the removal but still runs
            ' the cleanup and job refresh at the end.
            If idtype = "AZID" Then
                ' The resource ID comes from the GALLIDID label rather than from the node, and
                ' -force suppresses the cmdlet's own confirmation prompt because the job runs
                ' without a console.
                Dim removescript As String = "{Remove-AzGalleryImageDefinition -ResourceId " & GALLIDID.Text & "  -force}"
                stopworker()
                ' The job name combines a fixed prefix with the definition name, for example
                ' RemoveImageDefinition:img1, so the job list can tell which resource each job
                ' acts on.
                PS2.AddScript("start-job -name RemoveImageDefinition:" & gid & " -scriptblock " & removescript)
                PS2.Invoke()
                PS2.Commands.Clear()
                AZTreeView.Enabled = False
                ' The node is removed from the tree as soon as the job starts, without waiting for
                ' the job to finish in Azure.
                AZTreeView.SelectedNode.Remove()
                AZTreeView.SelectedNode = Masternode
                AZTreeView.Enabled = True
            End If
        Catch ex As Exception
            ' A failure while starting the job is swallowed after PS2 is cleared, so the flow
            ' still continues to the refresh below.
            PS2.Commands.Clear()
        End Try
        results = Nothing
        ' The one-second pause comes before RefreshJobs, giving the job started above time to
        ' appear in the job list it reads.
        System.Threading.Thread.Sleep(1000)
        currentnode = Masternode
        RefreshJobs()
    End Sub

    Private Sub DeleteGallery_Click(sender As Object, e As EventArgs) Handles DeleteGallery.Click
        ' Expects a gallery node selected: its Name is the gallery and its Tag must be AZCG for
        ' the removal to run.
        Dim gid As String = AZTreeView.SelectedNode.Name
        Dim idtype As String = AZTreeView.SelectedNode.Tag.ToString
        Dim Bresults As DialogResult = MsgBox("Are you sure that you want to delete Compute Gallery: " & gid & "?", MsgBoxStyle.OkCancel, "Delete Compute Gallery")
        If Bresults = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        Try
            'Refresh tokens
            CheckTokens()
            'Check Provisioning State of Azure Compute Gallery
            PS.AddScript("get-azresource -ResourceId " & LabelAzCGID.Text & " -ApiVersion 2025-04-01 | select -ExpandProperty properties")
            results = PS.Invoke
            PS.Commands.Clear()
            ' If the lookup returned nothing, indexing results(0) throws, and the Catch below
            ' reports it and exits.
            Dim ProvState As String = results(0).Members.Item("ProvisioningState").Value
            ' Only the Succeeded and Failed states allow deletion. Any other state, for example
            ' Updating, stops the handler with a message that shows the current state.
            If Not (ProvState = "Succeeded" Or ProvState = "Failed") Then
                MsgBox(gid & " cannot be currently deleted. ProvisioningState: " & ProvState, MsgBoxStyle.OkOnly, Nothing)
                Exit Sub
            End If
        Catch ex As Exception
            PS.Commands.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Nothing)
            Exit Sub
        End Try

        Try
            'Check Image Definitions in Compute Gallery
            PS.AddScript("Get-AzGalleryImageDefinition -ResourceGroupName " & strMasterRG & " -GalleryName " & gid)
            results = PS.Invoke
            PS.Commands.Clear()
        Catch ex As Exception
            PS.Commands.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Nothing)
            Exit Sub
        End Try
        If results.Count > 0 Then
            MsgBox(gid & " cannot be deleted as it is has Image Definitions.", MsgBoxStyle.OkOnly, "Delete Compute Gallery")
            Exit Sub
        End If

        Try
            If idtype = "AZCG" Then
                ' The resource ID is taken from LabelAzCGID, the same label used for the
                ' provisioning-state lookup above.
                Dim removescript As String = "{Remove-AzGallery -ResourceId " & LabelAzCGID.Text & " -force}"
                stopworker()
                PS2.AddScript("start-job -name RemoveComputeGallery:" & gid & " -scriptblock " & removescript)
                PS2.Invoke()
                PS2.Commands.Clear()
                AZTreeView.Enabled = False
                AZTreeView.SelectedNode.Remove()
                AZTreeView.SelectedNode = Masternode
                AZTreeView.Enabled = True
            End If
        Catch ex As Exception
            PS2.Commands.Clear()
        End Try
        results = Nothing
        System.Threading.Thread.Sleep(1000)
        currentnode = Masternode
        RefreshJobs()
    End Sub

    Private Sub LinkAVDJoin_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkAVDJoin.LinkClicked
        ' Builds the portal address for the app registration by appending the text of ServPAppID.
        ' A failure to launch the browser is ignored.
        Dim url As String = "https://portal.azure.com/#view/Microsoft_AAD_RegisteredApps/ApplicationMenuBlade/~/Overview/appId/"
        url += ServPAppID.Text
        Try
            System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(url))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ButtonSavePrefs_Click(sender As Object, e As EventArgs) Handles ButtonSavePrefs.Click

        Try
            ' Both branches store the box's text, with an empty box stored as an empty string, so
            ' each of the three text values is always written and cleared text replaces the old
            ' value.
            If PrefDomain.Text.Length > 0 Then
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultDomain", PrefDomain.Text)
            Else
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultDomain", "")
            End If
            If PrefOrgUnit.Text.Length > 0 Then
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultOU", PrefOrgUnit.Text)
            Else
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultOU", "")
            End If
            If PrefADAdmin.Text.Length > 0 Then
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultADAdmin", PrefADAdmin.Text)
            Else
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultADAdmin", "")
            End If
            ' Flags are stored as the strings True and False, the same strings the checkbox
            ' handlers assign to DeleteAD and AutoRefresh.
            If PrefDelADComp.Checked = True Then
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADComputer", "True")
            Else
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADComputer", "False")
            End If
            If PrefDelEntraDevice.Checked = True Then
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteEntraDevice", "True")
            Else
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteEntraDevice", "False")
            End If

            ' The button is disabled only if every write succeeded. An exception skips this line,
            ' so the button stays enabled and the user can retry.
            ButtonSavePrefs.Enabled = False
        Catch ex As Exception
        End Try

        Try
            ' After saving, the in-memory flags are re-read from the registry. A missing value
            ' leaves the field unchanged, and read errors are ignored.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADComputer", Nothing) <> Nothing Then
                DeleteAD = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADComputer", Nothing).ToString
            End If
        Catch ex As Exception
        End Try

        Try
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteEntraDevice", Nothing) <> Nothing Then
                DeleteEntra = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteEntraDevice", Nothing).ToString
            End If
        Catch ex As Exception
        End Try

        Try
            ' AutoRefresh is not written by this handler. It is re-read here from the value stored
            ' by the auto-refresh checkbox handler.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "AutoRefresh", Nothing) <> Nothing Then
                AutoRefresh = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "AutoRefresh", Nothing).ToString
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub PrefDomain_TextChanged(sender As Object, e As EventArgs) Handles PrefDomain.TextChanged
        ' Any edit to a text preference re-enables the save button, which stays disabled after a
        ' successful save until the next change.
        ButtonSavePrefs.Enabled = True
    End Sub

    Private Sub PrefOrgUnit_TextChanged(sender As Object, e As EventArgs) Handles PrefOrgUnit.TextChanged
        ButtonSavePrefs.Enabled = True
    End Sub

    Private Sub PrefADAdmin_TextChanged(sender As Object, e As EventArgs) Handles PrefADAdmin.TextChanged
        ButtonSavePrefs.Enabled = True
    End Sub

    Private Sub PrefDelADComp_CheckedChanged(sender As Object, e As EventArgs) Handles PrefDelADComp.CheckedChanged
        'Delete AD Computer Account when deleting Hosts checkbox changed, save change instantly
        Select Case PrefDelADComp.Checked
            Case True
                Try
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADComputer", "True")
                    DeleteAD = "True"
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
            Case False
                Try
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteADComputer", "False")
                    DeleteAD = "False"
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
        End Select
    End Sub

    Private Sub Form1_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        'Closing the form, clear variables, stop and dispose of workers
        If RunningJobs > 0 Then
            Dim Cresults As DialogResult = MsgBox("You currently have " & RunningJobs.ToString & " jobs running. If you exit, the jobs may not complete." & ControlChars.CrLf & ControlChars.CrLf &
                                                  "Are you sure that you want to exit?", MsgBoxStyle.OkCancel, "Close AVDManage")
            If Cresults = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        Try
            credential = Nothing
            clioptions = Nothing
            AutoRefreshWorker.Dispose()
            ' Environment.Exit ends the whole process at this point. If Dispose throws first, the
            ' exception is swallowed, Exit is skipped and the normal close continues.
            Environment.Exit(0)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PrefAutoRefresh_CheckedChanged(sender As Object, e As EventArgs) Handles PrefAutoRefresh.CheckedChanged
        'Autorefresh jobs checkbox changed, save change instantly
        Try
            ' Only the Checked and Unchecked states are handled. An Indeterminate state writes
            ' nothing and leaves AutoRefresh as it was.
            Select Case PrefAutoRefresh.CheckState
                Case CheckState.Checked
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "AutoRefresh", "True")
                    AutoRefresh = "True"
                    ' The job refresh runs only when a tree node is selected, because RefreshJobs
                    ' is called only after a node selection exists.
                    If AZTreeView.SelectedNode IsNot Nothing Then
                        RefreshJobs()
                    End If
                Case CheckState.Unchecked
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "AutoRefresh", "False")
                    AutoRefresh = "False"
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Sub UMILink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUMI.LinkClicked
        ' Builds a portal address from the tenant domain and the identity's resource ID. Azure
        ' resource IDs begin with a slash, so the ID is appended directly after the resource
        ' segment.
        Dim url As String = "https://portal.azure.com/#@"
        url += AZDomain
        url += "/resource"
        url += UMIID.Text
        url += "/overview"
        Try
            System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(url))
        Catch ex As Exception
        End Try

    End Sub

    Private Sub UMICreate_Click(sender As Object, e As EventArgs) Handles UMICreate.Click
        Dim Cresults As DialogResult = MsgBox("Do you want to create Managed Identity: AVDManage?" & ControlChars.CrLf & ControlChars.CrLf &
                                              "A new User assigned Managed Identity will be created and assigned a Federated Credential to AVD-Join." & ControlChars.CrLf & ControlChars.CrLf &
                                              "AVDManage will be assigned as a Managed Identity to Scale Sets that join Entra ID or join an AVD Host Pool.", MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton1, "New Managed Identity")
        If Cresults = MsgBoxResult.Cancel Then
            Exit Sub
        End If
        Try
            ' The three scopes checked are the shared-services resource group ID, the
            ' subscription, and the subscription's resourceGroups path. A role at any of them is
            ' enough.
            Dim AVDIMSIRGID As String = strSSRGID
            Dim AVDIMSISUBID As String = "/subscriptions/" & strSubscriptionID
            Dim AVDIMSIMGTID As String = "/subscriptions/" & strSubscriptionID & "/resourceGroups"
            Dim VMRBAC As Integer = 0
            'Refresh tokens
            CheckTokens()
            'Check if User has sufficient rights on Subscription, Shared Services RG (Task and Group Management) or Management Group to create User Managed Identity
            PS.AddScript("Get-AzRoleAssignment -SignInName " & UserID.Text & " -ExpandPrincipalGroups | Where-Object {($_.scope.equals('" & AVDIMSIRGID & "')) -or ($_.scope.equals('" & AVDIMSISUBID & "')) -or ($_.scope.equals('" & AVDIMSIMGTID & "'))}")
            results = PS.Invoke
            PS.Commands.Clear()
            For Each objItem In results
                ' Any one of Owner, Contributor or Managed Identity Contributor sets VMRBAC to 1.
                ' For example, a user who is Contributor on the subscription passes even with no
                ' role on the resource group.
                Select Case objItem.Members.Item("RoleDefinitionName").Value
                    Case "Owner"
                        VMRBAC = 1
                    Case "Contributor"
                        VMRBAC = 1
                    Case "Managed Identity Contributor"
                        VMRBAC = 1
                End Select
            Next
            If VMRBAC = 0 Then
                ' The wait cursor is set only after this check passes, so resetting it here simply
                ' keeps it at the default.
                Me.Cursor = Cursors.Default
                MsgBox("Your account does not have sufficient permissions to the " & strSSRG & " Resource Group to create AVDManage.", MsgBoxStyle.OkOnly, "New User Managed identity")
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            'Create a User Managed Identity
            PS.AddScript("New-AzUserAssignedIdentity -Name AVDManage -ResourceGroupName " & strSSRG & " -Location " & strLocation)
            results = PS.Invoke
            PS.Commands.Clear()
            ' An empty result from New-AzUserAssignedIdentity is reported as a permission problem
            ' in the shared-services group.
            If results.Count < 1 Then
                Me.Cursor = Cursors.Default
                MsgBox("Your account does not have sufficient permissions to the " & strSSRG & " Resource Group to create AVDManage.", MsgBoxStyle.OkOnly, "New User Managed identity")
                Exit Sub
            End If
            ' PrincipalId and ID are kept in shared fields. The principal ID becomes the federated
            ' subject and is also part of the credential name that DeleteAVDManage later searches
            ' for.
            strUMIsubject = results(0).Members.Item("PrincipalId").Value.ToString
            strUMIResourceID = results(0).Members.Item("ID").Value.ToString
            'Create Federated Credential for User Managed Identity in AVD-Join Entra Service Principal
            Dim FedId As String = "https://login.microsoftonline.com/" & strTenantID & "/v2.0"
            PS.AddScript("New-AzADAppFederatedCredential -ApplicationObjectId " + strAVDJoinID + " -audience 'api://AzureADTokenExchange' -issuer " + FedId + " -subject " + strUMIsubject + " -name AVDManage-" + strUMIsubject)
            results = PS.Invoke
            PS.Commands.Clear()
            ' If the credential is not created, the identity still exists but the create button is
            ' shown again.
            If results.Count < 1 Then
                MsgBox("Unable to create a Federated Credential with AVD-Join for AVDManage.", MsgBoxStyle.OkOnly, "New User Managed identity")
                UMICreate.Visible = True
                Me.Cursor = Cursors.Default
                ' Setting lastloadtree one day back makes the last load look stale before LoadTree
                ' runs.
                lastloadtree = Date.Now.AddDays(-1)
                LoadTree()
            Else
                ' On success, both the create button and DeleteWVDJoin are hidden.
                UMICreate.Visible = False
                DeleteWVDJoin.Visible = False
            End If
        Catch ex As Exception
            PS.Commands.Clear()
            UMICreate.Visible = True
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        results = Nothing
        PSresults = Nothing
        ' Whatever the outcome, the handler clears the shared results, selects the subscription
        ' node and reloads the tree.
        currentnode = aznode
        Me.Cursor = Cursors.Default
        lastloadtree = Date.Now.AddDays(-1)
        LoadTree()
    End Sub

    Private Sub DeleteAVDManage_Click(sender As Object, e As EventArgs) Handles DeleteAVDManage.Click
        currentnode = AZTreeView.SelectedNode
        Dim Cresults As DialogResult = MsgBox("Are you sure that you want to delete Managed Identity: AVDManage?" & ControlChars.CrLf & ControlChars.CrLf &
                                              "You will not be able to join Scale Set VM Instances to Entra ID or AVD Host Pools until a new Managed Identity has been created and assigned to existing Virtual Machine Scale Sets.", MsgBoxStyle.OkCancel, "Delete AVDManage")
        If Cresults = MsgBoxResult.Cancel Then
            Exit Sub
        End If
        Dim script As Object
        Me.Cursor = Cursors.WaitCursor
        Try
            'Refresh tokens
            CheckTokens()
            ' Deleting requires Owner on the shared-services resource group itself. The scope
            ' check here is narrower than the three scopes, and the role list smaller than the
            ' three roles, accepted for creation.
            Dim ValRBAC As Integer = 0
            'Check if User has sufficient rights on AVD Shared Services Resource Groups to delete User Managed Identity
            PS.AddScript("Get-AzRoleAssignment -SignInName " & UserID.Text & " -ResourceGroupName " & strSSRG)
            results = PS.Invoke
            PS.Commands.Clear()
            For Each objItem In results
                If objItem.Members.Item("RoleDefinitionName").Value = "Owner" Then
                    ValRBAC = 1
                End If
            Next
            If ValRBAC = 0 Then
                Me.Cursor = Cursors.Default
                MsgBox("Your account does not have sufficient permissions to the " & strSSRG & " Resource Group to delete AVDManage.", MsgBoxStyle.OkOnly, "Delete AVDManage")
                Exit Sub
            End If
            'Remove Federated Credential for User Managed Identity from AVD-Join Entra Service Principal and remove User Managed Identity
            script = "{$FID=(Get-AzADAppFederatedCredential -ApplicationObjectId " + strAVDJoinID + " | where-object {$_.Name -eq 'AVDManage-" + strUMIsubject + "'}).id;remove-AzADAppFederatedCredential -ApplicationObjectId " + strAVDJoinID + " -FederatedCredentialId $FID;Remove-AzUserAssignedIdentity -Name AVDManage -ResourceGroupName " + strSSRG + " }"
            stopworker()
            PS2.AddScript("start-job -name DeleteManagedIdentity:AVDManage -scriptblock " + script)
            PSresults = PS2.Invoke()
            PS2.Commands.Clear()
            ' The tree node is removed as soon as the job starts, without waiting for the job to
            ' finish.
            AZTreeView.Nodes.Remove(currentnode)
            AZTreeView.SelectedNode = aznode
            ' Clearing the stored IDs does not affect the running job, because their values were
            ' already concatenated into the script text.
            strUMIResourceID = ""
            strUMIsubject = ""
            UMICreate.Visible = True
            DeleteWVDJoin.Visible = True
            DeleteAVDManage.Visible = True
        Catch ex As Exception
            PS.Commands.Clear()
            PS2.Commands.Clear()
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        results = Nothing
        PSresults = Nothing
        currentnode = aznode
        ' Waits 1.5 seconds before refreshing the job list so the newly started job has time to
        ' show up in it.
        Thread.Sleep(1500)
        RefreshJobs()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub VSSGenWVDToken_Click(sender As Object, e As EventArgs) Handles VSSGenWVDToken.Click
        Dim hostpool As String = VSSWVDHostPool.Text
        ' The wait cursor covers the token call. genWVDToken also resets the cursor itself when it
        ' reports an error.
        Me.Cursor = Cursors.WaitCursor
        genWVDToken(hostpool)
        Me.Cursor = Cursors.Default
    End Sub

    Public Function genWVDToken(ByVal hostpool As String) As Object
        'Refresh tokens and generate new WVD Token that is valid for 8 hours
        CheckTokens()
        Try
            ' The expiration is eight hours from now in UTC, formatted as an ISO 8601 timestamp
            ' with seven fractional digits and a trailing Z.
            PS.AddScript("New-AzWvdRegistrationInfo -ResourceGroupName " & strWVDRG & " -HostPoolName " & hostpool & " -ExpirationTime $((get-date).ToUniversalTime().AddHours(8).ToString('yyyy-MM-ddTHH:mm:ss.fffffffZ'))")
            Dim output As System.Collections.ObjectModel.Collection(Of PSObject) = PS.Invoke()
            PS.Commands.Clear()
            ' Only the first output object is read. If there is no output, the indexing throws and
            ' the Catch shows the error.
            VSSAVDTokenExpiry.Text = output(0).Members.Item("expirationtime").Value.ToString
        Catch ex As Exception
            PS.Commands.Clear()
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Function

    Private Sub SSWVDEnableLogons_Click(sender As Object, e As EventArgs) Handles SSWVDEnableLogons.Click
        Dim vmsname As String = AZTreeView.SelectedNode.Name
        Dim vmstype As String = AZTreeView.SelectedNode.Tag.ToString
        Dim Bresults As DialogResult = MsgBox("Are you sure that you want to enable AVD logons for Scale Set: " & vmsname & "?", MsgBoxStyle.OkCancel, "Enable AVD Logons")
        If Bresults = MsgBoxResult.Cancel Then
            Exit Sub
        End If
        ' The orchestration mode, AD domain and host pool are read from the scale-set detail
        ' labels, not from the tree node.
        Dim OrchMode As String = VSSOrchMode.Text
        Dim strADDomain As String = VSSJoinADDomainName.Text
        Dim vmshostpool As String = VSSWVDHostPool.Text

        Try
            'Uniform Scale Sets are addressed with id+1, Flex Scale Sets use Computer name (auto-generated random value)
            If OrchMode = "Uniform" Then
                ' Instances that are being deleted are excluded, so hosts on their way out are not
                ' re-enabled.
                PS.AddScript("$vms=Get-AzVmssVM -ResourceGroupName " & strSSRG & " -VMScaleSetName " & vmsname & " -instanceview | where-object {$_.ProvisioningState -ne 'Deleting'}")
                PS.AddScript("foreach ($s in $vms) {New-Object PSObject -Property @{Name = $s.Name.replace('_',''); InstanceID = $s.instanceid; ComputerName = $s.OSProfile.ComputerName; ProvisioningState = $s.ProvisioningState}}")
            Else
                ' Flexible instances are separate VMs, so every VM in the resource group is listed
                ' and filtered to those whose scale set ID matches VMSSID.
                PS.AddScript("$vms=get-azvm -ResourceGroupName " & strSSRG & " -status | Where-Object {$_.VirtualMachineScaleSet.Id -eq '" & VMSSID.Text & "'} | where-object {$_.ProvisioningState -ne 'Deleting'}")
                PS.AddScript("foreach ($s in $vms) {New-Object PSObject -Property @{Name = $s.Name.replace('_',''); InstanceID = $s.Name; ComputerName = $s.OSProfile.ComputerName; ProvisioningState = $s.ProvisioningState}}")
            End If
            results = PS.Invoke
            PS.Commands.Clear()
        Catch ex As Exception
            PS.Commands.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try
        Dim vmsname2 As String
        Dim FullCmd As String
        'For each instance found in Scale Set, enable AVD logons on new session hosts
        For Each objItem In results
            ' The session host name comes from the OS computer name when one is reported, and
            ' otherwise from the instance name with underscores removed.
            If objItem.Members.Item("ComputerName").Value <> Nothing Then
                vmsname2 = objItem.Members.Item("ComputerName").Value.ToString
            Else
                vmsname2 = objItem.Members.Item("Name").Value.ToString
            End If
            ' Entra ID joined hosts are registered under their bare computer name. AD-joined hosts
            ' need the domain appended, for example host01 with domain ad.local becomes
            ' host01.ad.local.
            If labelVSSJoinType.Text = "Entra ID" Then
                vmsname2 = vmsname2
            Else
                vmsname2 = vmsname2 & "." & strADDomain
            End If
            ' One Update-AzWvdSessionHost command per instance is joined with semicolons, so two
            ' instances give two commands run as one script.
            FullCmd = FullCmd & "Update-AzWvdSessionHost -HostPoolName " & vmshostpool & " -ResourceGroupName " & strWVDRG & " -Name " & vmsname2 & " -AllowNewSession:$True -Force;"
        Next
        Try
            ' The combined script runs synchronously on PS2 rather than as a background job, so
            ' the handler waits until every host has been updated.
            PS2.AddScript(FullCmd)
            PSresults = PS2.Invoke()
            PS2.Commands.Clear()
        Catch ex As Exception
            PS2.Commands.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        PSresults = Nothing
        Thread.Sleep(1500)
        RefreshJobs()
    End Sub

End Class
