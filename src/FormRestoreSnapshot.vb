''' <summary>
''' Acts as the restore-snapshot dialog, which closes with OK only after a snapshot and a disk
''' storage type are both given. It checks only that they are non-empty.
''' </summary>
Public Class FormRestoreSnapshot
    Private Sub RestoreOK_Click(sender As Object, e As EventArgs) Handles RestoreOK.Click
        If RSnapshotName.Text.Length < 1 Then
            MsgBox("Please select a snapshot to restore", vbOKOnly, "Restore Snapshot")
            Exit Sub
        End If

        If VMDiskStorage.Text.Length < 1 Then
            MsgBox("Please select a disk storage type", vbOKOnly, "Restore Snapshot")
            Exit Sub
        End If

        ' Both checks passed, so the caller's dialog result is OK.
        DialogResult = DialogResult.OK
        Close()

    End Sub


    Private Sub RestoreCancel_Click(sender As Object, e As EventArgs) Handles RestoreCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
