''' <summary>
''' Dialog that accepts a new compute gallery name and closes with OK only when the name passes
''' every check. The OK handler checks the allowed characters, then leading or trailing dots and
''' underscores, then that the name is not empty. It then asks Azure, through Form1's shared
''' PowerShell pipeline, for a gallery with that name in Form1.strLocation. Any failure shows a
''' message, refocuses the name box and leaves the dialog open.
''' </summary>
Public Class FormAZGallery
    Private Sub NewAZGallOK_Click(sender As Object, e As EventArgs) Handles NewAZGallOK.Click


        'no special characters allowed but alphanumeric, periods and underscores
        Dim strInput As String = NewAZGallName.Text
        For Each c As Char In strInput
            ' Each character is tested alone, so "my.gallery_1" passes while "a-b" stops at the
            ' hyphen.
            If Not System.Text.RegularExpressions.Regex.IsMatch(c, "[A-Za-z0-9_.]") Then
                MsgBox("Invalid Name. Gallery names can only contain AlphaNumeric characters, underscores and periods.", MsgBoxStyle.OkOnly, "Create Compute Gallery")
                NewAZGallName.Select()
                Exit Sub
            End If
        Next

        'must not begin or end with underscore or period
        If NewAZGallName.Text.StartsWith(".") _
            Or NewAZGallName.Text.StartsWith("_") _
            Or NewAZGallName.Text.EndsWith(".") _
            Or NewAZGallName.Text.EndsWith("_") Then _
                MsgBox("Invalid Name. Gallery names cannot start or end with underscores or periods.", MsgBoxStyle.OkOnly, "Create Compute Gallery") : NewAZGallName.Select() : Exit Sub

        Try

            ' An empty name reaches this point because the loop and the start and end tests find
            ' nothing to reject.
            If NewAZGallName.Text.Length < 1 Then
                Dim strtemp = MsgBox("Please supply a Gallery Name", MsgBoxStyle.OkOnly, "Create Compute Gallery")
                NewAZGallName.Select()
                Exit Sub
            End If

            Form1.CheckTokens()

            Form1.PS.AddScript("Get-AZGallery -name " & NewAZGallName.Text & " | Where-Object {$_.Location -eq """ & Form1.strLocation & """}")
            Dim results As System.Collections.ObjectModel.Collection(Of System.Management.Automation.PSObject)
            results = Form1.PS.Invoke
            ' Clearing the shared pipeline stops this script from running again on Form1's next
            ' Invoke; the Catch does the same.
            Form1.PS.Commands.Clear()

            If results.Count > 0 Then
                MsgBox("A Gallery with the name: " & NewAZGallName.Text & " already exists", MsgBoxStyle.OkOnly, "Create Compute Gallery")
                NewAZGallName.Select()
                Exit Sub
            End If

        Catch ex As Exception
            Form1.PS.Commands.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try


        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub NewAZGallCancel_Click(sender As Object, e As EventArgs) Handles NewAZGallCancel.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
