' Validates the fields of a new gallery image definition dialog and then checks Azure, through the
' PowerShell session held on Form1, that the entry would not clash with an existing definition.
' Fields are checked in a fixed order (name, publisher, offer, SKU, OS state, security type). The
' first failure shows a message, focuses that field and returns, which leaves the dialog open.
' Both queries use the shared Form1.PS pipeline and Form1.strMasterRG, and they clear its commands
' after each run. The caller reads DialogResult, which is OK only when every check passes.
Imports System.Collections.ObjectModel
Imports System.Management.Automation
Imports System.Management.Automation.Language
Imports System.Text.RegularExpressions

Public Class FormAZImageDefinition

    ''' <summary>
    ''' DialogResult is set before closing so the caller can tell a cancel apart from a successful
    ''' OK.
    ''' </summary>
    Private Sub NewAZGallCancel_Click(sender As Object, e As EventArgs) Handles NewAZGallCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Wraps text in single quotes and escapes any quotes inside it, so textbox input reaches
    ''' PowerShell as a literal argument and is not parsed as script. For example, a'b becomes
    ''' 'a''b', and Nothing becomes ''.
    ''' </summary>
    Private Shared Function QuotePS(value As String) As String
        If value Is Nothing Then value = ""
        Return "'" & CodeGeneration.EscapeSingleQuotedStringContent(value) & "'"
    End Function

    Private Sub NewAZGallOK_Click(sender As Object, e As EventArgs) Handles NewAZGallOK.Click
        Dim strData As String = NewAZIDName.Text
        ' Empty text makes this loop run zero times (0 To -1), so a blank name passes here and is
        ' caught by the length check further down.
        For i As Integer = 0 To strData.Length - 1
            ' Each Char is tested on its own against a one-character class in which the period is
            ' literal. For example, "img-1" fails at the hyphen.
            Select Case Regex.IsMatch(strData.Chars(i), "[A-Za-z0-9_.]")
                Case True
                Case Else
                    MsgBox("Invalid Name. Image defintion names can only contain AlphaNumeric characters, underscores and periods.", , "Create Image Defintion")
                    NewAZIDName.Select()
                    Exit Sub
            End Select
        Next
        'Now check the first character
        Select Case (NewAZIDName.Text.StartsWith(".")) Or (NewAZIDName.Text.StartsWith("_")) Or (NewAZIDName.Text.EndsWith(".")) Or (NewAZIDName.Text.EndsWith("_"))
            Case True
                MsgBox("Invalid Name. Image defintion names cannot start or end with underscores or periods.", , "Create Image Defintion")
                NewAZIDName.Select()
                Exit Sub
        End Select
        ' The empty check comes last because an empty string passes both the character loop and
        ' the StartsWith/EndsWith tests.
        Select Case NewAZIDName.Text.Length < 1
            Case True
                MsgBox("Please supply an Image defintion name.", , "Create Image Defintion")
                NewAZIDName.Select()
                Exit Sub
        End Select
        'Publisher, Offer SKU
        strData = NewAZIDPublisher.Text
        ' The publisher follows the same rules as the name, with letters, digits, underscore and
        ' period allowed and no underscore or period at either end.
        For i As Integer = 0 To strData.Length - 1
            Select Case Regex.IsMatch(strData.Chars(i), "[A-Za-z0-9_.]")
                Case True
                Case Else
                    MsgBox("Invalid Publisher Name. Names can only contain AlphaNumeric characters, underscores and periods.", ,
                           "Create Image Defintion")
                    NewAZIDPublisher.Select()
                    Exit Sub
            End Select
        Next
        'Now check the first character
        Select Case (NewAZIDPublisher.Text.StartsWith(".")) Or (NewAZIDPublisher.Text.StartsWith("_")) Or
            (NewAZIDPublisher.Text.EndsWith(".")) Or (NewAZIDPublisher.Text.EndsWith("_"))
            Case True
                MsgBox("Invalid Publisher Name. Names cannot start or end with underscores or periods.", , "Create Image Defintion")
                NewAZIDPublisher.Select()
                Exit Sub
        End Select
        Select Case NewAZIDPublisher.Text.Length < 1
            Case True
                MsgBox("Please supply a Publisher Name.", , "Create Image Defintion")
                NewAZIDPublisher.Select()
                Exit Sub
        End Select
        strData = NewAZIDOffer.Text
        For i As Integer = 0 To strData.Length - 1
            ' A hyphen placed last in the class is literal, so offers also accept hyphens.
            Select Case Regex.IsMatch(strData.Chars(i), "[A-Za-z0-9_.-]")
                Case True
                Case Else
                    MsgBox("Invalid Offer Name. Names can only contain AlphaNumeric characters, underscores,hyphens and periods.", ,
                           "Create Image Defintion")
                    NewAZIDOffer.Select()
                    Exit Sub
            End Select
        Next
        'Now check the first character
        Select Case (NewAZIDOffer.Text.StartsWith(".")) Or (NewAZIDOffer.Text.StartsWith("_")) Or
            (NewAZIDOffer.Text.EndsWith(".")) Or (NewAZIDOffer.Text.EndsWith("_")) Or (NewAZIDOffer.Text.StartsWith("-")) Or (NewAZIDOffer.Text.EndsWith("-"))
            ' Offers are also rejected if they start or end with a hyphen.
            Case True
                MsgBox("Invalid Offer Name. Names cannot start or end with underscores,hyphens or periods.", , "Create Image Defintion")
                NewAZIDOffer.Select()
                Exit Sub
        End Select
        Select Case NewAZIDOffer.Text.Length < 1
            Case True
                MsgBox("Please supply an Offer Name.", , "Create Image Defintion")
                NewAZIDOffer.Select()
                Exit Sub
        End Select
        strData = NewAZIDSKU.Text
        For i As Integer = 0 To strData.Length - 1
            ' The SKU allows the same characters as the offer, but no start or end test is run, so
            ' a value such as "-sku" is accepted.
            Select Case Regex.IsMatch(strData.Chars(i), "[A-Za-z0-9_.-]")
                Case True
                Case Else
                    MsgBox("Invalid SKU Name. Names can only contain AlphaNumeric characters, underscores,hyphens and periods.", ,
                           "Create Image Defintion")
                    NewAZIDSKU.Select()
                    Exit Sub
            End Select
        Next
        Select Case NewAZIDSKU.Text.Length < 1
            Case True
                MsgBox("Please supply an SKU Name.", , "Create Image Defintion")
                NewAZIDSKU.Select()
                Exit Sub
        End Select
        ' OS state and security type are only required to be non-empty, and their content is not
        ' checked.
        Select Case NewAZIDOsState.Text.Length < 1
            Case True
                MsgBox("Please supply an OS State.", , "Create Image Defintion")
                NewAZIDOsState.Select()
                Exit Sub
        End Select
        Select Case NewAZIDSecType.Text.Length < 1
            Case True
                MsgBox("Please supply a Security Type.", , "Create Image Defintion")
                NewAZIDSecType.Select()
                Exit Sub
        End Select

        'Now we check the SKU
        Dim objreturn As Collection(Of PSObject)
        Dim objReturn1 As Collection(Of PSObject)
        Try
            ' Looks up a definition with the exact entered name in the chosen gallery within the
            ' master resource group. Any result means the name is already taken.
            Form1.PS.AddScript("Get-AZGalleryImageDefinition -name " & QuotePS(NewAZIDName.Text) &
                           " -GalleryName " & QuotePS(NewAZIDGallName.Text) & " -ResourceGroupName " & QuotePS(Form1.strMasterRG))
            objreturn = Form1.PS.Invoke()
            ' Clearing the commands keeps the next AddScript from adding to this script, so the
            ' next Invoke runs only the new query.
            Form1.PS.Commands.Clear()
            Select Case objreturn.Count = 0
                Case True
                    'We are now ok
                Case Else
                    MsgBox("An Image Definition with the name: " & NewAZIDName.Text & " already exists", , "Create Image Definition")
                    NewAZIDName.Select()
                    Exit Sub
            End Select
            'Checking SKU, Offer, Publisher across all MasterRg
            Form1.PS.AddScript("get-AzGalleryImageDefinition -ResourceGroupName " &
                QuotePS(Form1.strMasterRG) & " -GalleryName " & QuotePS(NewAZIDGallName.Text) & " | select -ExpandProperty Identifier")
            Form1.CheckTokens()
            objReturn1 = Form1.PS.Invoke()
            Form1.PS.Commands.Clear()
            For Each objitem In objReturn1
                ' All three values must match, and LCase makes the comparison case-insensitive.
                ' For example, an existing PubA/OffA/1 blocks an entry of puba/OFFA/1.
                If LCase(objitem.Members("SKU").Value) = LCase(NewAZIDSKU.Text) And LCase(objitem.Members("Offer").Value) = LCase(NewAZIDOffer.Text) And LCase(objitem.Members("Publisher").Value) = LCase(NewAZIDPublisher.Text) Then
                    MsgBox("An Image Definition with the same Publisher, Offer and SKU already exists. Image definitions must have a unique combination of Publisher, Offer, SKU.", , "Create Image Definition")
                    NewAZIDSKU.Select()
                    Exit Sub
                End If
            Next

        Catch ex As Exception
            ' On any exception the pending commands are cleared so the shared session can still be
            ' used, and the dialog stays open after the message.
            Form1.PS.Commands.Clear()
            MsgBox(ex.Message, vbExclamation)
            Exit Sub
        End Try

        ' This is reached only after every field check and both queries pass. The handler creates
        ' nothing itself and only reports OK to the caller.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
