' Event handlers for tree-view menu actions that delete snapshots, images and VMs, capture a VM as
' an image, and restore a VM's OS disk from a snapshot. Synchronous lookups go through the PS
' runspace and land in the shared results field. The Azure change itself is built as quoted
' command text and queued on PS2 with start-job, after CheckTokens and stopworker have been
' called. Because start-job returns once the job is queued, each handler then updates the tree
' straight away, pauses one second on the UI thread, sets currentnode to a parent node and calls
' RefreshJobs.
Imports Azure.Identity
Imports Microsoft.Azure.Management.Monitor.Fluent.Models
Imports System.Collections.ObjectModel
Imports System.Security
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Management
Imports System.Management.Automation
Imports System.Management.Automation.Runspaces
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region "Treeview"
    ''' <summary>
    ''' The node's Name is the snapshot name and SnapRGVal.Text is its resource group. The node is
    ''' removed from the tree once the job is queued, not when the deletion finishes.
    ''' </summary>
    Private Sub DeleteSnap_Click(sender As Object, e As EventArgs) Handles DeleteSnap.Click
        Dim selectednodeText, selectednodeType As String
        selectednodeText = AZTreeView.SelectedNode.Name
        selectednodeType = AZTreeView.SelectedNode.Tag.ToString
        ' Any answer other than Cancel goes ahead with the deletion.
        If MsgBoxResult.Cancel <> MsgBox("Are you sure that you want to delete Snapshot: " & selectednodeText & "?", MsgBoxStyle.OkCancel, "Delete Snapshot") Then
            Try
                ' If the node's tag is not "Snapshot", nothing is queued, but the pause and the
                ' job refresh below still run.
                If selectednodeType = "Snapshot" Then
                    CheckTokens()
                    Dim scriptblock As String
                    scriptblock = "{remove-azsnapshot -name " & QuotePS(selectednodeText) & " -ResourceGroupName " & QuotePS(SnapRGVal.Text) & " -force}"
                    stopworker()
                    ' The job name is "RemoveSnapshot:" plus the snapshot name, and PS2.Invoke
                    ' returns as soon as the job starts.
                    PS2.AddScript("start-job -name " & QuotePS("RemoveSnapshot:" & selectednodeText) & " -scriptblock " & scriptblock)
                    PS2.Invoke()
                    PS2.Commands.Clear()
                    AZTreeView.Enabled = False
                    AZTreeView.SelectedNode.Remove()
                    AZTreeView.SelectedNode = SShotsnode
                    AZTreeView.Enabled = True
                End If
            Catch ex As Exception
                PS2.Commands.Clear()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
            ' This pause runs on both the success and the failure path, before RefreshJobs reads
            ' the job list with the Snapshots node as currentnode.
            Thread.Sleep(1000)
            currentnode = SShotsnode
            RefreshJobs()
        End If
    End Sub
    ''' <summary>
    ''' Only a VM that is stopped or deallocated can be captured. The image is made from the VM's
    ''' managed OS disk, and the VM can optionally be deleted in the same background job.
    ''' </summary>
    Private Sub CreateImage_Click(sender As Object, e As EventArgs) Handles CreateImage.Click
        Dim selectednodeText, selectednodeType As String
        currentnode = AZTreeView.SelectedNode
        selectednodeText = AZTreeView.SelectedNode.Name
        selectednodeType = AZTreeView.SelectedNode.Tag.ToString
        CheckTokens()
        ' The timestamp is taken once, at the click, so the default image name reflects when the
        ' action started rather than when the dialog closed.
        Dim ƒrunstamp As DateTime = Date.Now
        Dim strPS As String
        ' Other node types skip the power check but still reach the dialog and the Get-Azvm lookup
        ' by the same name.
        If selectednodeType = "VM" Then
            Dim strVMID As String = VMIDVal.Text
            Dim strPowerstate As String
            Try
                PS.AddScript("Get-AzVM -name " & QuotePS(selectednodeText) & " -status")
                results = PS.Invoke()
                PS.Commands.Clear()
                ' If Get-AzVM returns nothing, results(0) throws here inside the Try, so the user
                ' sees the message and the handler exits.
                strPowerstate = results(0).Members("PowerState").Value
            Catch ex As Exception
                PS.Commands.Clear()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                Exit Sub
            End Try
            ' Both sides are lowercased, so "VM Stopped" and "vm stopped" are treated the same.
            If LCase(strPowerstate) = "vm deallocated" Or LCase(strPowerstate) = "vm stopped" Then
            Else
                MsgBox(selectednodeText & " cannot create image. Powerstate:" & strPowerstate & ". Please stop the VM first.", MsgBoxStyle.OkOnly, "Create Image")
                Exit Sub
            End If
        End If
        FormCreateImage.ImageStorage.Text = FormCreateImage.ImageStorage.Items(0)
        ' The "yyyy.MMdd.HHmm" format gives a four-digit year, then month and day, then hour and
        ' minute in 24-hour time, so a VM named web01 gets "web01-" followed by those three
        ' dot-separated groups.
        FormCreateImage.ImageName.Text = selectednodeText & "-" & ƒrunstamp.ToString("yyyy.MMdd.HHmm")
        If FormCreateImage.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            FormCreateImage.Dispose()
            Exit Sub
        Else
            Dim strStorageType As String = FormCreateImage.ImageStorage.Text
            Dim strImageName As String = FormCreateImage.ImageName.Text
            Try
                CheckTokens()
                ' The disk is found by VM name alone; the first result's ID becomes the image's
                ' ManagedDiskId.
                PS.AddScript("Get-Azvm -name " & QuotePS(selectednodeText) & " | select-object -expandproperty storageprofile | Select-Object -ExpandProperty osdisk | Select-Object -ExpandProperty ManagedDisk")
                results = PS.Invoke()
                PS.Commands.Clear()
                Dim strDiskID As String = results(0).Members("ID").Value.ToString
                ' The checkbox is read before FormCreateImage.Dispose, because the form is not
                ' used again after that.
                Dim CreateImageDeleteVM As Boolean = FormCreateImage.ImageDeleteVM.Checked
                FormCreateImage.Dispose()
                ' The generalize step targets strMasterRG, while New-AzImage and the optional
                ' removal use VMRGVal.Text. The image config is Hyper-V generation V2,
                ' zone-resilient, with a Windows generalized OS disk.
                strPS = "set-azvm -name " & QuotePS(selectednodeText) & " -resourcegroupname " & QuotePS(strMasterRG) & " -Generalized;" &
                    "$imageconfig=New-AzImageConfig -Location " & QuotePS(VMLocVal.Text) & " -HyperVGeneration V2 -ZoneResilient;" &
                    "Set-AzImageOsDisk -Image $imageConfig -OsType 'Windows' -OsState 'Generalized' -StorageAccountType " & QuotePS(strStorageType) & " -Caching ReadWrite" &
                    " -ManagedDiskId " & QuotePS(strDiskID) & ";New-AzImage -Image $imageConfig -ImageName " & QuotePS(strImageName) & " -ResourceGroupName " & QuotePS(VMRGVal.Text) & ";"
                ' The removal is appended to the same script block, so it runs only after
                ' New-AzImage within the one job.
                If CreateImageDeleteVM Then
                    strPS = strPS & "remove-azvm -name " & QuotePS(selectednodeText) & " -ResourceGroupName " & QuotePS(VMRGVal.Text) & " -force;"
                End If
                Dim scriptblock As String
                scriptblock = "{" & strPS & "}"
                stopworker()
                PS2.AddScript("start-job -name " & QuotePS("ImageVM:" & selectednodeText) & " -scriptblock " & scriptblock)
                PS2.Invoke()
                PS2.Commands.Clear()
                AZTreeView.Enabled = False
                ' The node is removed only when deletion was chosen; in both cases the selection
                ' moves to the VMs node.
                If CreateImageDeleteVM Then
                    AZTreeView.SelectedNode.Remove()
                End If
                AZTreeView.SelectedNode = VMsnode
                AZTreeView.Enabled = True
            Catch ex As Exception
                ' Both runspaces are cleared because the failure may come from the PS lookup or
                ' from the PS2 submission.
                PS.Commands.Clear()
                PS2.Commands.Clear()
                FormCreateImage.Dispose()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
            results = Nothing
            Thread.Sleep(1000)
            currentnode = VMsnode
            RefreshJobs()
        End If
    End Sub
    ''' <summary>
    ''' Deletion is refused while ImageAssigned shows any scale sets. This check runs after the user
    ''' has confirmed.
    ''' </summary>
    Private Sub DeleteImage_Click(sender As Object, e As EventArgs) Handles DeleteImage.Click
        Dim selectednodeText, selectednodeType As String
        selectednodeText = AZTreeView.SelectedNode.Name
        selectednodeType = AZTreeView.SelectedNode.Tag.ToString
        If MsgBoxResult.Cancel <> MsgBox("Are you sure that you want To delete Image " & selectednodeText & "?", MsgBoxStyle.OkCancel, "Delete Image") Then
            If ImageAssigned.Text.Length > 0 Then
                MsgBox(ImageNameVal.Text & " cannot be deleted as it Is assigned to the following Scale Sets." & vbCrLf & vbCrLf & ImageAssigned.Text, MsgBoxStyle.OkOnly, "Delete Image")
                Exit Sub
            End If
            Try
                If selectednodeType = "Image" Then
                    CheckTokens()
                    Dim scriptblock As String
                    ' The image's resource group comes from ImageRGVal.Text, not from the VM
                    ' fields.
                    scriptblock = "{remove-azimage -imagename " & QuotePS(selectednodeText) & " -ResourceGroupName " & QuotePS(ImageRGVal.Text) & " -force}"
                    stopworker()
                    PS2.AddScript("start-job -name " & QuotePS("RemoveImage:" & selectednodeText) & " -scriptblock " & scriptblock)
                    PS2.Invoke()
                    PS2.Commands.Clear()
                    AZTreeView.Enabled = False
                    AZTreeView.SelectedNode.Remove()
                    AZTreeView.SelectedNode = imagesnode
                    AZTreeView.Enabled = True
                End If
            Catch ex As Exception
                ' Unlike snapshot deletion, no message is shown here; the pending command is
                ' cleared and the flow goes on to the refresh.
                PS2.Commands.Clear()
            End Try
            Thread.Sleep(1000)
            currentnode = imagesnode
            RefreshJobs()
        End If
    End Sub
    ''' <summary>
    ''' A new OS disk is copied from a chosen snapshot in the VM's resource group and swapped into
    ''' the VM. The old disk, named by VMOSDiskVal.Text, is then deleted.
    ''' </summary>
    Private Sub RestoreSnapshot_Click(sender As Object, e As EventArgs) Handles RestoreSnapshot.Click
        Dim selectednodeText, selectednodeType As String
        currentnode = AZTreeView.SelectedNode
        selectednodeText = AZTreeView.SelectedNode.Name
        selectednodeType = AZTreeView.SelectedNode.Tag.ToString
        Dim ƒrunstamp As DateTime = Date.Now
        Dim strPS As String
        If selectednodeType = "VM" Then
            Dim strVMID As String = VMIDVal.Text
            Try
                CheckTokens()
                PS.AddScript("Get-AzVM -name " & QuotePS(selectednodeText) & " -status")
                results = PS.Invoke()
                PS.Commands.Clear()
            Catch ex As Exception
                PS.Commands.Clear()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                Exit Sub
            End Try
            ' This read is outside the Try, so an empty result throws to the caller instead of
            ' showing a message.
            Dim strPowerstate As String = (results(0).Members("PowerState").Value)
            ' Only the exact, case-sensitive string "VM deallocated" passes; a VM that is stopped
            ' but still allocated is rejected.
            If strPowerstate = "VM deallocated" Then
            Else
                MsgBox(selectednodeText & " cannot restore snapshot. Powerstate:" & strPowerstate & ". Please stop the VM first.", MsgBoxStyle.OkOnly, "Restore Snapshot")
                Exit Sub
            End If
        End If
        'Restore Snapshot
        Dim strVMOSDISK As String = VMOSDiskVal.Text
        Try
            ' Sorting by creation time, newest first, puts the most recent snapshot at index 0.
            PS.AddScript("Get-azsnapshot -resourcegroupname " & QuotePS(VMRGVal.Text) & " | sort-object -Property timecreated -descending")
            results = PS.Invoke()
            PS.Commands.Clear()
        Catch ex As Exception
            PS.Commands.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try
        ' With zero snapshots the handler stops before the dialog is shown.
        If results.Count > 0 Then
            For Each result In results
                FormRestoreSnapshot.RSnapshotName.Items.Add(result.Members("Name").Value)
                ' Each pass resets the text to item 0, so the default choice ends up as the newest
                ' snapshot.
                FormRestoreSnapshot.RSnapshotName.Text = FormRestoreSnapshot.RSnapshotName.Items(0)
            Next
        Else
            MsgBox("There are no available snapshots", MsgBoxStyle.OkOnly, "Restore Snapshot")
            Exit Sub
        End If
        ' The third storage option is the default, so VMDiskStorage must hold at least three
        ' items.
        FormRestoreSnapshot.VMDiskStorage.Text = FormRestoreSnapshot.VMDiskStorage.Items(2)
        ' "yyyyMMMdd-HHmm" uses the abbreviated month name, so a VM vm1 gets "vm1-OSDisk-"
        ' followed by year, month abbreviation, day, a dash, then hour and minute.
        Dim strOSDiskName As String = selectednodeText & "-OSDisk-" & ƒrunstamp.ToString("yyyyMMMdd-HHmm")
        If FormRestoreSnapshot.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
            FormRestoreSnapshot.Dispose()
            Exit Sub
        Else
            Dim StorageType As String = FormRestoreSnapshot.VMDiskStorage.Text
            Dim SnapshotName As String = FormRestoreSnapshot.RSnapshotName.Text
            FormRestoreSnapshot.Dispose()
            Try
                ' The lookup is by name in the VM's resource group, where the list above came
                ' from, and the match's ID is used as the copy source.
                PS.AddScript("get-AZSnapshot -name " & QuotePS(SnapshotName) & " -ResourceGroupName " & QuotePS(VMRGVal.Text))
                results = PS.Invoke()
                PS.Commands.Clear()
                Dim DiskID As String = (results(0).Members("ID").Value).ToString
                ' The job's steps run in order: create the copy disk, attach it with
                ' Set-AzVMOSDisk, apply it with update-azvm, and only then remove the old disk by
                ' the name captured before the dialog.
                Dim stablock As String = "{" &
                    "$VirtualMachine=get-azvm -name " & QuotePS(selectednodeText) & ";" &
                    "$diskConfig = New-AzDiskConfig -SkuName " & QuotePS(StorageType) & " -Location " & QuotePS(VMLocVal.Text) & " -CreateOption Copy -SourceResourceId " & QuotePS(DiskID) & " -OsType Windows;" &
                    "$disk = New-AzDisk -Disk $diskConfig -ResourceGroupName " & QuotePS(VMRGVal.Text) & " -name " & QuotePS(strOSDiskName) & ";" &
                    "Set-AzVMOSDisk -VM $VirtualMachine -ManagedDiskId $disk.Id -name " & QuotePS(strOSDiskName) & ";" &
                    "update-azvm -VM $virtualmachine -ResourceGroupName " & QuotePS(VMRGVal.Text) & ";" &
                    "get-azdisk -name " & QuotePS(strVMOSDISK) & " | remove-azdisk -force}"
                stopworker()
                PS2.AddScript("start-job -name " & QuotePS("RestoreSnapshot:" & selectednodeText) & " -scriptblock " & stablock)
                PS2.Invoke()
                PS2.Commands.Clear()
            Catch ex As Exception
                PS2.Commands.Clear()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End If
        ' currentnode keeps the node selected at the start, because this handler does not change
        ' the tree.
        results = Nothing
        Thread.Sleep(1000)
        RefreshJobs()
    End Sub
    ''' <summary>
    ''' The node's Name is the VM name and VMRGVal.Text is its resource group; the node leaves the
    ''' tree as soon as the job is queued.
    ''' </summary>
    Private Sub DeleteVM_Click(sender As Object, e As EventArgs) Handles DeleteVM.Click
        Dim selectednodeText, selectednodeType As String
        selectednodeText = AZTreeView.SelectedNode.Name
        selectednodeType = AZTreeView.SelectedNode.Tag.ToString
        If MsgBoxResult.Cancel <> MsgBox("Are you sure that you want to delete VM: " & selectednodeText & "?", MsgBoxStyle.OkCancel, "Delete VM") Then
            CheckTokens()
            Try
                If selectednodeType = "VM" Then
                    CheckTokens()
                    Dim scriptblock As String
                    scriptblock = "{remove-azvm -name " & QuotePS(selectednodeText) & " -ResourceGroupName " & QuotePS(VMRGVal.Text) & " -force}"
                    stopworker()
                    PS2.AddScript("start-job -name " & QuotePS("DeleteVM:" & selectednodeText) & " -scriptblock " & scriptblock)
                    PS2.Invoke()
                    PS2.Commands.Clear()
                    AZTreeView.Enabled = False
                    AZTreeView.SelectedNode.Remove()
                    AZTreeView.SelectedNode = VMsnode
                    AZTreeView.Enabled = True
                End If
            Catch ex As Exception
                ' As with image deletion, a failure only clears PS2; the pause and the refresh
                ' still run.
                PS2.Commands.Clear()
            End Try
            ' The refresh runs with the VMs node as currentnode, matching the selection set above.
            Thread.Sleep(1000)
            currentnode = VMsnode
            RefreshJobs()
        End If
    End Sub
#End Region

End Class
