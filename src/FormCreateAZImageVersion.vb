' Collects the gallery, image definition and storage type for a new Azure image version, querying
' Azure through the shared PowerShell instance Form1.PS. Choosing a gallery looks up its resource
' group and fills the definition list. Choosing a definition looks up its OS state and shows it.
' That state text then sets the warning and the delete checkbox. Each query clears
' Form1.PS.Commands after it runs or fails, so the next handler starts with an empty pipeline.
Imports System.Collections.ObjectModel
Imports System.Management.Automation

Public Class FormCreateAZImageVersion
    Private Sub NewAZIVDelete_CheckedChanged(sender As Object, e As EventArgs) Handles NewAZIVDelete.CheckedChanged

    End Sub

    ' Is triggered on gallery name selection
    Private Sub NewAZIVGallName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NewAZIVGallName.SelectedIndexChanged
        Dim Results As Collection(Of PSObject)
        Dim Result As PSObject
        Dim Members As PSMemberInfoCollection(Of PSMemberInfo)

        ' delete all data in combos
        NewAZIVImageDef.Items.Clear()

        ' Get resource Group Name
        Dim GallName As String = NewAZIVGallName.Text

        Dim RGName
        Try
            ' The gallery name goes in as a script parameter rather than being joined into the
            ' script text, so a name with spaces or quotes reaches the cmdlet as one value. The
            ' resource group fetched here is needed by Get-AzGalleryImageDefinition below.
            Form1.PS.AddScript("param($GalleryName) Get-AzGallery -GalleryName $GalleryName").AddArgument(GallName)
            Results = Form1.PS.Invoke()
            ' Form1.PS is shared, so without this clear the next AddScript would be appended to
            ' this pipeline and both scripts would run again.
            Form1.PS.Commands.Clear()
        Catch ex As Exception
            ' Also cleared on failure so the failed script is not left queued for the next call on
            ' Form1.PS.
            Form1.PS.Commands.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try
        ' Takes the resource group from the first gallery returned; results are PSObjects, so the
        ' property is read by member name.
        RGName = Results.Item(0).Members("ResourceGroupName").Value

        ' Get Image definitions matching gallery name
        Try
            ' The label is compared in lower case, so any casing matches; in that case only
            ' definitions whose Features values contain the feature named in the script are
            ' listed.
            If LCase(Form1.vmlabelSectypeVal.Text) = "trustedlaunch" Then
                Form1.PS.AddScript("param($GalleryName, $ResourceGroupName) Get-AzGalleryImageDefinition -GalleryName $GalleryName -ResourceGroupName $ResourceGroupName | Where-Object {$_.Features.value -Contains 'TrustedLaunch'}").AddArgument(GallName).AddArgument(RGName)
            Else
                Form1.PS.AddScript("param($GalleryName, $ResourceGroupName) Get-AzGalleryImageDefinition -GalleryName $GalleryName -ResourceGroupName $ResourceGroupName").AddArgument(GallName).AddArgument(RGName)
            End If
            Results = Form1.PS.Invoke()
            Form1.PS.Commands.Clear()
        Catch ex As Exception
            Form1.PS.Commands.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try

        ' load all image definitions in combo box
        Dim Result2 As PSObject
        Dim Members2 As PSMemberInfoCollection(Of PSMemberInfo)
        For Each Result2 In Results
            ' Only each definition's Name is shown; picking one runs
            ' NewAZIVImageDef_SelectedIndexChanged to fetch its state.
            NewAZIVImageDef.Items.Add(Result2.Members("Name").Value)
        Next


    End Sub

    ' On OK check that we have minimum the gallery and image def names
    Private Sub NewAZGallOK_Click(sender As Object, e As EventArgs) Handles NewAZGallOK.Click

        ' Fields are checked in the order gallery, definition, storage; the first empty one gets
        ' focus and the dialog stays open.
        If NewAZIVGallName.Text.Length < 1 Then
            MsgBox("Please supply a Gallery name.", MsgBoxStyle.OkOnly, "Create Image Version")
            NewAZIVGallName.Select()
            Exit Sub
        End If
        If NewAZIVImageDef.Text.Length < 1 Then
            MsgBox("Please supply an Image Definition name.", MsgBoxStyle.OkOnly, "Create Image Version")
            NewAZIVImageDef.Select()
            Exit Sub
        End If
        If NewAZIVStorage.Text.Length < 1 Then
            MsgBox("Please supply a Storage Type.", MsgBoxStyle.OkOnly, "Create Image Version")
            NewAZIVStorage.Select()
            Exit Sub
        End If
        ' The caller reads this value from ShowDialog to decide whether to go on with the image
        ' version.
        Me.DialogResult = DialogResult.OK

        Me.Close()
    End Sub

    Private Sub NewAZGallCancel_Click(sender As Object, e As EventArgs) Handles NewAZGallCancel.Click
        ' Returns Cancel to the caller.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ' Triggered on image definition selection
    Private Sub NewAZIVImageDef_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NewAZIVImageDef.SelectedIndexChanged
        Dim Results As Collection(Of PSObject)
        Dim Result As PSObject
        Dim Members As PSMemberInfoCollection(Of PSMemberInfo)

        ' Clear previous definition (if any)
        NewAZIVImageDefState.Text = ""

        ' Get resource group and definition state for display
        Dim RGName
        Dim GallName As String = NewAZIVGallName.Text
        Dim ImageDefState As String
        ' Get resource Group Name
        Try
            ' The resource group is looked up again from the gallery combo text, because nothing
            ' is kept between handlers.
            Form1.PS.AddScript("param($GalleryName) Get-AzGallery -GalleryName $GalleryName").AddArgument(GallName)
            Results = Form1.PS.Invoke()
            Form1.PS.Commands.Clear()
        Catch ex As Exception
            Form1.PS.Commands.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try
        RGName = Results.Item(0).Members("ResourceGroupName").Value
        ' Get Image definitions matching gallery name
        Try
            ' -Name narrows the query to the selected definition, and select OsState keeps only
            ' that property.
            Form1.PS.AddScript("param($GalleryName, $ResourceGroupName, $Name) Get-AzGalleryImageDefinition -GalleryName $GalleryName -ResourceGroupName $ResourceGroupName -Name $Name | select OsState").AddArgument(GallName).AddArgument(RGName).AddArgument(NewAZIVImageDef.Text)
            Results = Form1.PS.Invoke()
            Form1.PS.Commands.Clear()
        Catch ex As Exception
            Form1.PS.Commands.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try
        ' Assigning this text to the state label below fires NewAZIVImageDefState_TextChanged.
        ImageDefState = Results.Item(0).Members("OsState").Value.ToString

        NewAZIVImageDefState.Text = ImageDefState


    End Sub

    ' On change of the image definition state, indicate to delete master if generalised
    Private Sub NewAZIVImageDefState_TextChanged(sender As Object, e As EventArgs) Handles NewAZIVImageDefState.TextChanged
        ' Clear existing comment and checkbox
        NewAZIVImageComment.Text = ""
        ' Resetting first means a change from generalized to specialized does not leave the delete
        ' box ticked. Any other state, including the empty text set on a new selection, leaves the
        ' comment hidden.
        NewAZIVImageComment.Visible = False
        NewAZIVDelete.Checked = False


        If LCase(NewAZIVImageDefState.Text) = "specialized" Then
            NewAZIVImageComment.Text = "Ensure that you have taken a snapshot of the specialised Master VM."
            NewAZIVImageComment.ForeColor = System.Drawing.Color.Red
            NewAZIVImageComment.Visible = True
        ElseIf LCase(NewAZIVImageDefState.Text) = "generalized" Then
            NewAZIVImageComment.Text = "Ensure that you have taken a snapshot of the Master VM and run sysprep."
            NewAZIVImageComment.ForeColor = System.Drawing.Color.Red
            ' Only the generalized state pre-ticks delete; the user can still untick it, as
            ' NewAZIVDelete_CheckedChanged does nothing.
            NewAZIVDelete.Checked = True
            NewAZIVImageComment.Visible = True
        End If
    End Sub
End Class
