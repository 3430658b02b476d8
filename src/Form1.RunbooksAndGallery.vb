' Handles the main form's actions for Azure Automation runbooks, Azure Compute Gallery galleries,
' image definitions and image versions, plus links that open the selected resource in the Azure
' portal. Each action reads the selected tree node or grid row, may show a dialog form, then
' builds PowerShell command text with the user-entered text passed through QuotePSArg. Runbook
' changes and quick lookups run synchronously on the shared PS object. Gallery and image work is
' wrapped in a script block and launched with Start-Job on PS2, with stopworker called before and
' RefreshJobs after. AutoRefreshWorker polls jobs on PS3 until fewer than RunningJobs stay active,
' and the shared results fields and currentnode are reused across handlers.
Imports System.Collections.ObjectModel
Imports System.Management.Automation
Imports System.Management.Automation.Runspaces
Imports System.Threading
Imports System.Security
Imports Azure.Identity
Imports Azure.Core

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns any string into a PowerShell single-quoted literal, so it is passed as plain text with
    ''' no variable or subexpression expansion. Nothing becomes the empty literal ''. PowerShell
    ''' accepts the straight quote and the four typographic single quotes as quote characters, so
    ''' each one is doubled to stand for itself; for example O'Brien becomes 'O''Brien'.
    ''' </summary>
    Private Shared Function QuotePSArg(value As String) As String
        If value Is Nothing Then value = ""
        For Each ch As Char In New Char() {"'"c, ChrW(&H2018), ChrW(&H2019), ChrW(&H201A), ChrW(&H201B)}
            value = value.Replace(CStr(ch), ch & ch)
        Next
        Return "'" & value & "'"
    End Function

    'AUTOMATION ACCOUNT SECTION
    Private Sub AutoRBDelete_Click(sender As Object, e As EventArgs) Handles AutoRBDelete.Click

        ' Saved so the same node can be reselected at the end, which runs the tree's selection
        ' handling again.
        currentnode = AZTreeView.SelectedNode

        ' The account name is fixed rather than read from AutoAccName; the portal link for the
        ' account uses the same fixed name.
        Dim strAutoName As String = "AVD-Automate"
        Dim strRunbookName As String

        Me.Cursor = Cursors.WaitCursor

        ' Requires a selected grid row; the first cell is taken as the runbook name.
        strRunbookName = AutoAccRunBooks.SelectedRows(0).Cells(0).Value.ToString

        Try

            'CHECK TOKENS
            CheckTokens()

            ' Any returned object means the runbook is linked to a schedule, and deletion is
            ' refused.
            PS.AddScript("Get-AzAutomationScheduledRunbook -ResourceGroupName " & QuotePSArg(strSSRG) & " -AutomationAccountName " & QuotePSArg(strAutoName) & " -RunbookName " & QuotePSArg(strRunbookName))
            results = PS.Invoke()
            ' Commands added to PS stay queued until cleared, so every Invoke is followed by
            ' Clear; otherwise the next AddScript would run this script again along with its own.
            PS.Commands.Clear()

            If results.Count > 0 Then
                MsgBox("Cannot delete Runbook as it is in use by existing Scheduled Tasks.", , "Delete Runbook")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' -Force skips the cmdlet's confirmation prompt.
            PS.AddScript("remove-AzAutomationRunbook -ResourceGroupName " & QuotePSArg(strSSRG) & " -AutomationAccountName " & QuotePSArg(strAutoName) & " -RunbookName " & QuotePSArg(strRunbookName) & " -Force")
            results = PS.Invoke()
            PS.Commands.Clear()

        Catch ex As Exception
            ' Cleared here too so a script whose Invoke threw is not left queued for the next
            ' caller.
            PS.Commands.Clear()
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try


        results = Nothing
        Me.Cursor = Cursors.Default

        ' FormNewTask is disposed on every path past the early exit, whether or not the delete
        ' succeeded.
        FormNewTask.Dispose()

        'refresh the node
        AZTreeView.SelectedNode = Nothing
        ' Setting the selection to Nothing first makes this assignment a real change, so the
        ' TreeView raises its selection events again for the same node.
        AZTreeView.SelectedNode = currentnode

    End Sub

    Private Sub AutoRBModify_Click(sender As Object, e As EventArgs) Handles AutoRBModify.Click
        Dim strAutoName As String


        currentnode = AZTreeView.SelectedNode

        ' The runbook dialog serves both creation and modification, so its title and button are
        ' relabelled for modify mode.
        FormNewRBook.Text = "Modify Runbook"
        FormNewRBook.NewTaskOK.Text = "Modify"

        strAutoName = AutoAccName.Text

        FormNewRBook.NewTaskName.Text = AutoAccRunBooks.SelectedRows(0).Cells(0).Value.ToString
        ' The name is locked because Import with -Force overwrites the runbook of that name; a
        ' different name would create a new runbook instead.
        FormNewRBook.NewTaskName.Enabled = False

        FormNewRBook.NewTaskDescription.Text = AutoAccRunBooks.SelectedRows(0).Cells(2).Value.ToString

        ' Only Cancel and OK are handled; any other result skips both branches and falls through
        ' to the cleanup below.
        Dim result = FormNewRBook.ShowDialog()

        Dim strRBScriptName As String
        Dim strRBDescription As String

        If (result = System.Windows.Forms.DialogResult.Cancel) Then
            FormNewRBook.Dispose()
            Exit Sub
        ElseIf (result = System.Windows.Forms.DialogResult.OK) Then
            Me.Cursor = Cursors.WaitCursor
            ' An empty description stays Nothing, which QuotePSArg turns into '' so -Description
            ' still receives a value.
            strRBDescription = Nothing
            ' The script path is a local file that the cmdlet uploads; it is quoted like the other
            ' arguments.
            strRBScriptName = QuotePSArg(FormNewRBook.NewTaskScript.Text)

            If FormNewRBook.NewTaskDescription.Text.Length > 0 Then
                strRBDescription = FormNewRBook.NewTaskDescription.Text
            End If

            ' -Published publishes the imported runbook straight away, and -ErrorAction Stop turns
            ' cmdlet errors into exceptions so they reach the Catch below.
            Dim strcreateMGForm As String = "Import-AzAutomationRunbook -Path " & strRBScriptName & " -Name " & QuotePSArg(FormNewRBook.NewTaskName.Text) & " -ResourceGroupName " & QuotePSArg(strSSRG) & " -Type PowerShell -AutomationAccountName " & QuotePSArg(AutoAccName.Text) & " -Description " & QuotePSArg(strRBDescription) & " -Published -Force -ErrorAction Stop;"
            Try
                'CHECK TOKENS
                CheckTokens()

                PS.AddScript(strcreateMGForm)
                results = PS.Invoke()
                PS.Commands.Clear()

                ' The imported runbook object is read from the first result; any State other than
                ' Published is reported, while an empty result shows nothing.
                If results.Count > 0 Then
                    If ((results(0).Members.Item("State").Value).ToString <> "Published") Then
                        MsgBox("Failed to update Runbook " & FormNewRBook.NewTaskName.Text & ".", , "Create Runbook")
                    End If
                End If

            Catch ex As Exception
                PS.Commands.Clear()
                Me.Cursor = Cursors.Default
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End If

        results = Nothing
        Me.Cursor = Cursors.Default

        FormNewRBook.Dispose()

        'refresh the node
        AZTreeView.SelectedNode = Nothing
        AZTreeView.SelectedNode = currentnode

    End Sub

    Private Sub NewAZCGallery_Click(sender As Object, e As EventArgs) Handles NewAZCGallery.Click

        currentnode = AZTreeView.SelectedNode

        Dim nodeName As String = AZTreeView.SelectedNode.Name
        Dim nodeTag As String = AZTreeView.SelectedNode.Tag.ToString
        Dim RefreshDate As Date = Date.Now

        'DISPLAY FORM
        FormAZGallery.NewAZGallRG.Text = strMasterRG
        ' The dialog is prefilled with the master resource group and location, and the command
        ' below uses these same fields, not what the dialog shows.
        FormAZGallery.NewAZGallLoc.Text = strLocation

        Dim result = FormAZGallery.ShowDialog()

        Dim strCGName As String
        Dim strCGDescription As String

        If (result = System.Windows.Forms.DialogResult.Cancel) Then
            FormAZGallery.Dispose()
            Exit Sub
        ElseIf (result = System.Windows.Forms.DialogResult.OK) Then
            Me.Cursor = Cursors.WaitCursor
            strCGName = FormAZGallery.NewAZGallName.Text
            strCGDescription = FormAZGallery.NewAZGallDesc.Text

            Dim strComm As String

            ' Values are written into the command text rather than referenced as variables,
            ' because Start-Job runs the block in a separate process where this session's
            ' variables do not exist.
            strComm = "New-AzGallery -ResourceGroupName " & QuotePSArg(strMasterRG) & " -Name " & QuotePSArg(strCGName) & " -Location " & QuotePSArg(strLocation) & " -Description " & QuotePSArg(strCGDescription)

            ' The braces make the text a script block literal for Start-Job's -ScriptBlock
            ' parameter.
            strComm = "{" & strComm & "}"

            Try
                'CHECK TOKENS
                CheckTokens()

                ' stopworker is called before PS2 is used, here and in the other handlers that
                ' start jobs.
                stopworker()

                ' The job name joins an action prefix and the gallery name, e.g.
                ' CreateAZGallery:MyGallery, so the job list shows what each job is for.
                PS2.AddScript("start-job -name " & QuotePSArg("CreateAZGallery:" & strCGName) & " -scriptblock " & strComm)
                PSresults = PS2.Invoke()
                PS2.Commands.Clear()


            Catch ex As Exception
                PS2.Commands.Clear()
                Me.Cursor = Cursors.Default
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
            FormAZGallery.Dispose()
        End If

        PSresults = Nothing
        Me.Cursor = Cursors.Default
        ' Pauses the UI thread for one second before RefreshJobs, giving the new job time to
        ' appear.
        System.Threading.Thread.Sleep(1000)
        RefreshJobs()


    End Sub

    Private Sub NewAZIMageDefintion_Click(sender As Object, e As EventArgs) Handles NewAZIMageDefintion.Click
        Dim strSelectedGallery As String

        currentnode = AZTreeView.SelectedNode

        ' The selected node's Name is the gallery the new definition goes into.
        strSelectedGallery = AZTreeView.SelectedNode.Name
        Dim nodeTag As String = AZTreeView.SelectedNode.Tag.ToString
        Dim RefreshDate As Date = Date.Now

        'DISPLAY FORM
        FormAZImageDefinition.NewAZIDRG.Text = strMasterRG
        FormAZImageDefinition.NewAZIDLoc.Text = strLocation
        FormAZImageDefinition.NewAZIDGallName.Text = strSelectedGallery

        Dim result = FormAZImageDefinition.ShowDialog()

        Dim strCGIDName As String
        Dim strGallName As String
        Dim strCGIDVGType As String


        If (result = System.Windows.Forms.DialogResult.Cancel) Then
            FormAZImageDefinition.Dispose()
            Exit Sub
        ElseIf (result = System.Windows.Forms.DialogResult.OK) Then
            Me.Cursor = Cursors.WaitCursor
            strCGIDName = FormAZImageDefinition.NewAZIDName.Text
            strGallName = FormAZImageDefinition.NewAZIDGallName.Text
            strCGIDVGType = FormAZImageDefinition.NewAZIDSecType.Text
            ' Only the exact text TrustedLaunch selects trusted launch; any other value, empty
            ' included, gives SecurityType None. Both variants declare SCSI and NVMe disk
            ' controllers.
            If strCGIDVGType = "TrustedLaunch" Then
                strCGIDVGType = "@(@{Name='SecurityType';Value='TrustedLaunch'},@{Name='DiskControllerTypes';Value='SCSI,NVMe'})"
            Else
                strCGIDVGType = "@(@{Name='SecurityType';Value='None'},@{Name='DiskControllerTypes';Value='SCSI,NVMe'})"
            End If

            ' OS type Windows and Hyper-V generation V2 are fixed; publisher, offer, SKU and OS
            ' state come from the dialog.
            Dim strComm = "New-AzGalleryImageDefinition -ResourceGroupName " & QuotePSArg(strMasterRG) & " -GalleryName " & QuotePSArg(strGallName) & " -Name " & QuotePSArg(strCGIDName) & " -Location " & QuotePSArg(strLocation) & " -Publisher " & QuotePSArg(FormAZImageDefinition.NewAZIDPublisher.Text) & " -Offer " & QuotePSArg(FormAZImageDefinition.NewAZIDOffer.Text) & " -Sku " & QuotePSArg(FormAZImageDefinition.NewAZIDSKU.Text) & " -OsState " & QuotePSArg(FormAZImageDefinition.NewAZIDOsState.Text) & " -OsType 'Windows' -Description " & QuotePSArg(FormAZImageDefinition.NewAZIDDesc.Text) & " -HyperVGeneration 'V2'"
            ' The feature list is appended unquoted so PowerShell evaluates it as an array of
            ' hashtables, each with Name and Value keys.
            strComm = strComm & " -Feature " & strCGIDVGType

            strComm = "{" & strComm & "}"
            Try
                'CHECK TOKENS
                CheckTokens()

                stopworker()

                ' Named CreateAZGalleryImageDefinition: plus the definition name, so it can be
                ' told apart in the job list.
                PS2.AddScript("start-job -name " & QuotePSArg("CreateAZGalleryImageDefinition:" & strCGIDName) & " -scriptblock " & strComm)
                PSresults = PS2.Invoke()
                PS2.Commands.Clear()

            Catch ex As Exception
                PS2.Commands.Clear()
                Me.Cursor = Cursors.Default
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)

            End Try
            FormAZImageDefinition.Dispose()
        End If

        PSresults = Nothing
        Me.Cursor = Cursors.Default
        System.Threading.Thread.Sleep(1000)
        RefreshJobs()

    End Sub

    Private Sub CreateAZCGImage_Click(sender As Object, e As EventArgs) Handles CreateAZCGImage.Click

        currentnode = AZTreeView.SelectedNode
        ' For a VM node the Name is the VM name; other node kinds skip the VM checks below and go
        ' straight to the dialog.
        Dim vmname As String = AZTreeView.SelectedNode.Name
        Dim nodeTag As String = AZTreeView.SelectedNode.Tag.ToString

        CheckTokens()
        Dim RefreshDate As Date = Date.Now

        Dim strAZCGIVVMName As String = Nothing

        If nodeTag = "VM" Then
            Try

                ' -Status adds the power state to the returned VM object.
                PS.AddScript("Get-AzVM -name " & QuotePSArg(vmname) & " -status")
                results = PS.Invoke()
                PS.Commands.Clear()

            Catch ex As Exception
                PS.Commands.Clear()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                Exit Sub
            End Try

            ' PowerState, Id and ProvisioningState are read from the first result; an empty result
            ' makes results(0) throw.
            Dim vmstate As String = results(0).Members.Item("PowerState").Value

            ' The full resource ID is kept so the optional delete step can remove the VM by ID.
            strAZCGIVVMName = results(0).Members.Item("Id").Value
            Dim VMStateVal As String
            VMStateVal = results(0).Members.Item("ProvisioningState").Value

            ' An image is taken only from a VM whose provisioning succeeded.
            If VMStateVal <> "Succeeded" Then
                MsgBox(vmname & " cannot create image. ProvisioningState:" & VMStateVal, , "Create Compute Gallery Image")
                Exit Sub
            End If

            ' Power state is compared case-insensitively; only deallocated or stopped VMs pass, so
            ' for example VM running is refused.
            If (LCase(vmstate) <> "vm deallocated") And (LCase(vmstate) <> "vm stopped") Then
                MsgBox(vmname & " cannot create image. Powerstate:" & vmstate & ". Please stop the VM first.", , "Create Compute Gallery Image")
                Exit Sub
            End If

        End If

        'DISPLAY FORM
        FormCreateAZImageVersion.NewAZIVRG.Text = strMasterRG
        FormCreateAZImageVersion.NewAZIVLoc.Text = strLocation

        Try
            ' Fills the gallery drop-down from every gallery the current context returns; on
            ' failure the error is shown and the dialog still opens.
            PS.AddScript("Get-AzGallery")
            results = PS.Invoke()
            PS.Commands.Clear()

            FormCreateAZImageVersion.NewAZIVGallName.Items.Clear()

            For Each inst As PSObject In results
                FormCreateAZImageVersion.NewAZIVGallName.Items.Add((inst.Members.Item("Name").Value))
            Next

        Catch ex As Exception
            PS.Commands.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

        ' The default version name is year, month-day and hour-minute as three dot-separated
        ' numbers, matching the major.minor.patch form gallery image versions use; two images
        ' started in the same minute get the same default.
        Dim strDateFormat As String = Format(Date.Now, "yyyy.MMdd.HHmm")

        FormCreateAZImageVersion.NewAZIVImageVer.Text = strDateFormat

        Dim newResult = FormCreateAZImageVersion.ShowDialog()

        If (newResult = System.Windows.Forms.DialogResult.Cancel) Then
            FormCreateAZImageVersion.Dispose()
            Exit Sub
        ElseIf (newResult = System.Windows.Forms.DialogResult.OK) Then
            Me.Cursor = Cursors.WaitCursor
            Dim strScriptComm As String = ""

            'check if vm is generalised
            If FormCreateAZImageVersion.NewAZIVImageDefState.Text = "Generalized" Then
                ' For the Generalized state the VM is marked generalized first, in the same job,
                ' so the version is built from a generalized source.
                strScriptComm = strScriptComm & "set-azvm -name " & QuotePSArg(vmname) & " -resourcegroupname " & QuotePSArg(strMasterRG) & " -Generalized;"
            End If

            ' The OS disk source is the ID shown in VMDiskID, and the replica count is numeric so
            ' it is appended without quotes. Full replication mode is fixed.
            strScriptComm = strScriptComm & "New-AzGalleryImageVersion -ReplicationMode Full -ResourceGroupName " & QuotePSArg(strMasterRG) & " -GalleryName " & QuotePSArg(FormCreateAZImageVersion.NewAZIVGallName.Text) & " -GalleryImageDefinitionName " & QuotePSArg(FormCreateAZImageVersion.NewAZIVImageDef.Text) & " -Name " & QuotePSArg(FormCreateAZImageVersion.NewAZIVImageVer.Text) & " -Location " & QuotePSArg(strLocation) & " -OSDiskImage @{Source = @{Id =" & QuotePSArg(VMDiskID.Text) & "}} -StorageAccountType " & QuotePSArg(FormCreateAZImageVersion.NewAZIVStorage.Text) & " -replicacount " & FormCreateAZImageVersion.NewAZIVReplica.Value.ToString
            ' A follow-up update on the new version sets AllowDeletionOfReplicatedLocation.
            strScriptComm = strScriptComm & ";Update-AzGalleryImageVersion -ResourceGroupName " & QuotePSArg(strMasterRG) & " -GalleryName " & QuotePSArg(FormCreateAZImageVersion.NewAZIVGallName.Text) & " -GalleryImageDefinitionName " & QuotePSArg(FormCreateAZImageVersion.NewAZIVImageDef.Text) & " -Name " & QuotePSArg(FormCreateAZImageVersion.NewAZIVImageVer.Text) & " -AllowDeletionOfReplicatedLocation $True"

            ' When deletion is chosen, Remove-AzVM is the last statement of the job, so it runs
            ' after the version commands return; the tree node, however, is removed at once.
            If FormCreateAZImageVersion.NewAZIVDelete.Checked Then
                strScriptComm = strScriptComm & ";remove-azvm -id " & QuotePSArg(strAZCGIVVMName) & " -force"
                AZTreeView.Enabled = False
                AZTreeView.SelectedNode.Remove()
                ' Selection moves to the VMs group node because the removed node can no longer be
                ' selected.
                AZTreeView.SelectedNode = VMsnode
                AZTreeView.Enabled = True
            End If

            ' Semicolons already separate the statements, so the braces turn the whole chain into
            ' one script block for a single job.
            strScriptComm = "{" & strScriptComm & "}"

            Try
                'CHECK TOKENS
                CheckTokens()

                stopworker()
                ' The job is named CreateImageVersion: plus the version name.
                PS2.AddScript("start-job -name " & QuotePSArg("CreateImageVersion:" & FormCreateAZImageVersion.NewAZIVImageVer.Text) & " -scriptblock " & strScriptComm)
                PSresults = PS2.Invoke()
                PS2.Commands.Clear()

            Catch ex As Exception
                PS2.Commands.Clear()
                Me.Cursor = Cursors.Default
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
            FormCreateAZImageVersion.Dispose()
        End If

        results = Nothing
        PSresults = Nothing

        Me.Cursor = Cursors.Default


        System.Threading.Thread.Sleep(1000)

        ' Reset to the master node before refreshing, since the selected VM node may have been
        ' removed.
        currentnode = Masternode
        RefreshJobs()


    End Sub

    ''' <summary>
    ''' Opens the resource in the Azure portal in the default browser; the address joins the tenant
    ''' domain with the resource ID, so the ID text must start with a slash. Any launch error is
    ''' ignored.
    ''' </summary>
    Private Sub LinkVM_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkVM.LinkClicked
        Dim strURL As String
        strURL = "https://portal.azure.com/#@"
        strURL &= AZDomain
        strURL &= "/resource"
        strURL &= VMIDVal.Text
        strURL &= "/overview"
        Try
            System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(strURL))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, using the scale set ID.
    ''' </summary>
    Private Sub LinkVMSS_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkVMSS.LinkClicked
        Dim strURL As String
        strURL = "https://portal.azure.com/#@"
        strURL &= AZDomain
        strURL &= "/resource"
        strURL &= VMSSID.Text
        strURL &= "/overview"
        Try
            System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(strURL))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, using the image version ID.
    ''' </summary>
    Private Sub LinkGallIV_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkGallIV.LinkClicked
        Dim strURL As String
        strURL = "https://portal.azure.com/#@"
        strURL &= AZDomain
        strURL &= "/resource"
        strURL &= GALLIVID.Text
        strURL &= "/overview"
        Try
            System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(strURL))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same address as the image version link but ending in the replication update page instead of
    ''' the overview.
    ''' </summary>
    Private Sub LinkManageIVReplica_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkManageIVReplica.LinkClicked
        Dim strURL As String
        strURL = "https://portal.azure.com/#@"
        strURL &= AZDomain
        strURL &= "/resource"
        strURL &= GALLIVID.Text
        strURL &= "/replicationUpdate"
        Try
            System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(strURL))
        Catch ex As Exception
        End Try


    End Sub


    ''' <summary>
    ''' Same pattern, using the image definition ID.
    ''' </summary>
    Private Sub LinkGALLID_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkGALLID.LinkClicked
        Dim strURL As String
        strURL = "https://portal.azure.com/#@"
        strURL &= AZDomain
        strURL &= "/resource"
        strURL &= GALLIDID.Text
        strURL &= "/overview"
        Try
            System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(strURL))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, using the gallery ID.
    ''' </summary>
    Private Sub LinkGallery_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkGallery.LinkClicked
        Dim strURL As String
        strURL = "https://portal.azure.com/#@"
        strURL &= AZDomain
        strURL &= "/resource"
        strURL &= LabelAzCGID.Text
        strURL &= "/overview"
        Try
            System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(strURL))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, using the snapshot ID.
    ''' </summary>
    Private Sub LinkSnap_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSnap.LinkClicked
        Dim strURL As String
        strURL = "https://portal.azure.com/#@"
        strURL &= AZDomain
        strURL &= "/resource"
        strURL &= SnapID.Text
        strURL &= "/overview"
        Try
            System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(strURL))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, using the managed image ID.
    ''' </summary>
    Private Sub LinkManImage_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkManImage.LinkClicked
        Dim strURL As String
        strURL = "https://portal.azure.com/#@"
        strURL &= AZDomain
        strURL &= "/resource"
        strURL &= ImageID.Text
        strURL &= "/overview"
        Try
            System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(strURL))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds the resource ID from the subscription, the resource group label and the fixed account
    ''' name AVD-Automate, the same name the runbook delete uses.
    ''' </summary>
    Private Sub LinkAutoAcc_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkAutoAcc.LinkClicked
        Dim strURL As String
        strURL = "https://portal.azure.com/#@"
        strURL &= AZDomain
        strURL &= "/resource/subscriptions/"
        strURL &= strSubscriptionID
        strURL &= "/resourceGroups/"
        strURL &= AutoAccRG.Text
        strURL &= "/providers/Microsoft.Automation/automationAccounts/AVD-Automate/overview"
        Try
            System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(strURL))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker's background thread. It polls every second for jobs that are Running or
    ''' Not Started and stops once fewer than RunningJobs remain; e.g. with RunningJobs 2, counts of
    ''' 3 and 2 keep polling and a count of 1 ends the loop. If jobcount already starts below
    ''' RunningJobs, no poll happens.
    ''' </summary>
    Private Sub AutoRefreshWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles AutoRefreshWorker.DoWork

        Thread.Sleep(50)

        ' Clears anything left queued on PS3 before the first poll.
        PS3.Commands.Clear()
        Try
            While jobcount >= RunningJobs
                ' Cancellation is checked before each poll, so a cancel request is seen within
                ' about a second.
                If AutoRefreshWorker.CancellationPending Then
                    e.Cancel = True
                    Exit Sub
                End If
                PS3.AddScript("get-job | select * | Where-Object {$_.state -eq 'Running' -or $_.state -eq 'Not Started'}")
                Dim results = PS3.Invoke()
                PS3.Commands.Clear()
                ' jobcount is a form field, overwritten with each poll's count, and is also what
                ' the loop condition tests.
                jobcount = results.Count
                results = Nothing
                Thread.Sleep(1000)
            End While
            PS3.Commands.Clear()
            ' After the jobs settle, the worker keeps waiting while a second form such as a dialog
            ' is open, and finishes only when one form remains.
            While Application.OpenForms.Count >= 2
                Thread.Sleep(500)
            End While
        Catch ex As Exception
            ' Errors end the worker quietly; only the pipeline is cleared.
            PS3.Commands.Clear()
        End Try

    End Sub

    Private Sub ImageVerDelete_Click(sender As Object, e As EventArgs) Handles ImageVerDelete.Click
        Dim strDelName As String
        Dim nodeTag As String

        ' Name and tag come from the node selected when the button was clicked, before the
        ' confirmation prompt.
        strDelName = AZTreeView.SelectedNode.Name
        nodeTag = AZTreeView.SelectedNode.Tag.ToString

        If MsgBoxResult.Cancel = MsgBox("Are you sure that you want to delete Image Version: " & strDelName & "?", MsgBoxStyle.OkCancel, "Delete Image Version") Then
            Exit Sub
        End If
        Try
            'check if state will allow it to be deleted
            'CHECK TOKENS
            CheckTokens()


            ' Reads the raw resource properties through the generic resource cmdlet with an
            ' explicit API version; the first result's ProvisioningState decides whether deletion
            ' may go ahead.
            PS.AddScript("get-azresource -ResourceId " & QuotePSArg(GALLIVID.Text) & " -ApiVersion 2025-04-01 | select -ExpandProperty properties")
            results = PS.Invoke()
            PS.Commands.Clear()

            Dim provstate As String = results(0).Members.Item("ProvisioningState").Value
            ' Succeeded and Failed are the settled states accepted; transitional states such as
            ' Creating or Deleting are refused.
            If (provstate <> "Succeeded") And (provstate <> "Failed") Then
                MsgBox(strDelName & " cannot be currently deleted. ProvisioningState: " & provstate)
                Exit Sub
            End If

        Catch ex As Exception
            PS.Commands.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try

        ' LabelAZCGIVASS lists the scale sets that use this version; any text there blocks
        ' deletion.
        If LabelAZCGIVASS.Text.Length > 0 Then
            MsgBox(LabelAZCGIVName.Text & " cannot be deleted as it is assigned to the following Scale Sets." & vbCrLf & vbCrLf & LabelAZCGIVASS.Text, , "Delete Image Version")
            Exit Sub
        End If

        Try

            ' Only a node tagged AZIV starts the removal job; other tags skip it but still reach
            ' the job refresh below.
            If nodeTag = "AZIV" Then
                ' Removal by full resource ID runs as a background job; -force skips the
                ' confirmation prompt.
                Dim strComm As String = "{Remove-AzGalleryImageVersion -ResourceId " & QuotePSArg(GALLIVID.Text) & "  -force}"
                stopworker()
                PS2.AddScript("start-job -name " & QuotePSArg("RemoveImage:" & strDelName) & " -scriptblock " & strComm)
                PS2.Invoke()
                PS2.Commands.Clear()
                AZTreeView.Enabled = False
                ' The node leaves the tree straight away, before the job finishes, and selection
                ' returns to the master node.
                AZTreeView.SelectedNode.Remove()
                AZTreeView.SelectedNode = Masternode
                AZTreeView.Enabled = True
            End If
        Catch ex As Exception
            PS2.Commands.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

        results = Nothing
        System.Threading.Thread.Sleep(1000)
        currentnode = Masternode
        RefreshJobs()

    End Sub

End Class
