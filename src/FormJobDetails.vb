''' <summary>
''' Closes the dialog with DialogResult.OK when its OK button is clicked.
''' </summary>
Public Class FormJobDetails
    Private Sub JObOKButton_Click(sender As Object, e As EventArgs) Handles JObOKButton.Click
        DialogResult = DialogResult.OK
        Close()

    End Sub
End Class
