' Acts as the create-image dialog and lets it close with OK only when the name is non-empty, every
' character of the name is a letter, digit, underscore, period or hyphen, and a storage type is
' set. Cancel closes with Cancel.
Imports System.Text.RegularExpressions
Public Class FormCreateImage

    Private Sub ImageOK_Click(sender As Object, e As EventArgs) Handles ImageOK.Click
        If ImageName.Text.Length < 1 Then
            MsgBox("You must specify an Image name.", vbOKOnly, "Image Name")
            Exit Sub
        End If

        Dim checkname As String = ImageName.Text
        For Each Checkchar As Char In checkname
            ' Each Char becomes a one-character string, so a match means that character is in the
            ' class; for example, "disk 1" fails at the space.
            If Not Regex.IsMatch(Checkchar, "[A-Za-z0-9_.-]") Then
                MsgBox("Invalid Name. Image names can only contain AlphaNumeric characters, hyphens and underscores.", vbOKOnly, "Image Name")
                Exit Sub
            End If
        Next

        If ImageStorage.Text.Length < 1 Then
            MsgBox("You must specify a storage type.", vbOKOnly, "Image Name")
            Exit Sub
        End If

        ' Each failed check exits earlier, so OK is returned only when all three pass.
        DialogResult = DialogResult.OK
        Close()

    End Sub

    Private Sub ImageCancel_Click(sender As Object, e As EventArgs) Handles ImageCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
