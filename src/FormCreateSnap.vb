' Acts as the create-snapshot dialog, which closes with OK only when the snapshot name is
' non-empty and made only of letters, digits, underscores, periods or hyphens, and a storage type
' is set. Cancel closes with Cancel.
Imports System.Text.RegularExpressions
Public Class FormCreateSnap

    Private Sub SnapOK_Click(sender As Object, e As EventArgs) Handles SnapOK.Click
        If SnapName.Text.Length < 1 Then
            MsgBox("You must specify a Snapshot name.", vbOKOnly, "Snapshot Name")
            Exit Sub
        End If

        Dim checkname As String = SnapName.Text
        For Each Checkchar As Char In checkname
            ' Checks one character at a time, so the first disallowed character, such as "/" in
            ' "snap/1", stops validation with a message.
            If Not Regex.IsMatch(Checkchar, "[A-Za-z0-9_.-]") Then
                MsgBox("Invalid Name. Snapshot names can only contain AlphaNumeric characters, hyphens and underscores.", vbOKOnly, "Snapshot Name")
                Exit Sub
            End If
        Next

        If SnapStorage.Text.Length < 1 Then
            MsgBox("You must specify a storage type.", vbOKOnly, "Snapshot Name")
            Exit Sub
        End If

        ' Every check above exits on failure, so OK is reached only with valid input.
        DialogResult = DialogResult.OK
        Close()

    End Sub

    Private Sub SnapCancel_Click(sender As Object, e As EventArgs) Handles SnapCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
