' Collects and checks the settings for a new Azure virtual machine in a modal dialog, using
' PowerShell Az cmdlets run through the shared runspace Form1.PS. Each query follows the same
' pattern: AddScript, Invoke, then Commands.Clear, so the next query starts from an empty
' pipeline. The image pickers form a cascade. Choosing an image source fills the publisher or
' source list, then the offer list, then the SKU list, and each level clears the levels below it.
' Choosing an OS disk type and then a storage type or ephemeral location rebuilds the size list
' from Form1.vmsizes. NewVMOK_Click checks the inputs in a fixed order and sets DialogResult to OK
' only when every check passes.
Imports System.Management.Automation

''' <summary>
''' Dialog whose controls and public gallery fields hold the chosen VM settings once it closes with
''' OK.
''' </summary>
Public Class FormCreateVM

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Name of the Compute Gallery picked in NewVMAzurePublisher. It is set in
    ''' NewVMAzurePublisher_SelectedIndexChanged and read by the offer handler's gallery queries.
    ''' </summary>
    Public azGallery As String
    ''' <summary>
    ''' Resource group of the chosen Compute Gallery, taken from the Value of the KeyValuePair item.
    ''' It has no As clause, so it is typed Object, and it is concatenated into the gallery scripts.
    ''' </summary>
    Public azGalleryRG
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Image definition name chosen in NewVMAzureOffer for a Compute Gallery source. It is stored
    ''' before the security-type and OS-state queries, which name it with -name.
    ''' </summary>
    Public azgalleryimdef As String
    Public azgalleryimver As String

    ''' <summary>
    ''' Licence state decides which options the dialog offers. A valid licence adds the Compute
    ''' Gallery source and a selectable resource group list. Otherwise the group is locked to the
    ''' master group and the security type is locked to Standard.
    ''' </summary>
    Private Sub Formcreatevm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Form1.LicValid = "True" Then
            NewVMImageSource.Items.Add("Compute Gallery")
            NewVMRG.Enabled = True
            Try
                ' Lists only resource groups in Form1.strLocation. The pipe to select leaves
                ' objects whose ResourceGroupName member is read below.
                Form1.PS.AddScript("Get-AzResourceGroup -Location " & Form1.strLocation & " | select ResourceGroupName")
                Dim ResourceGroups As Collections.ObjectModel.Collection(Of PSObject) = Form1.PS.Invoke()
                Form1.PS.Commands.Clear()
                For Each RG In ResourceGroups
                    NewVMRG.Items.Add(RG.Members("ResourceGroupName").Value)
                    ' Preselects the master resource group. Setting Text on each pass has the same
                    ' effect as setting it once after the loop.
                    NewVMRG.Text = Form1.strMasterRG
                Next
            Catch ex As Exception
                ' Clears the queued command on failure as well, so a failed query does not stay in
                ' Form1.PS and run again with the next AddScript. No message is shown, and the
                ' list keeps whatever was added.
                Form1.PS.Commands.Clear()
            End Try
        Else
            NewVMRG.Items.Add(Form1.strMasterRG)
            NewVMRG.Text = Form1.strMasterRG
            NewVMRG.Enabled = False
            NewVMSecType.Enabled = False
            NewVMSecType.Text = "Standard"
        End If
    End Sub

    ''' <summary>
    ''' Validates from top to bottom. The first failure shows a message, moves focus to the
    ''' offending control and exits, which leaves the dialog open. Reaching the end is the only path
    ''' that sets DialogResult.OK.
    ''' </summary>
    Private Sub NewVMOK_Click(sender As Object, e As EventArgs) Handles NewVMOK.Click
        If NewVMImageSource.Text.Length < 1 Then
            MsgBox("Please select a VM Source", vbOKOnly, "Create VM")
            Me.NewVMImageSource.Select()
            Exit Sub
        End If
        ' Compute Gallery reuses the publisher, offer and SKU boxes for gallery, image definition
        ' and version, so it checks the same three controls as Azure Gallery.
        Select Case NewVMImageSource.Text
            Case "Azure Gallery"
                If NewVMAzurePublisher.Text.Length < 1 Or NewVMAzureOffer.Text.Length < 1 Or NewVMAzureSKU.Text.Length < 1 Then
                    MsgBox("Please select values for the Azure Gallery source image", vbOKOnly, "Create VM")
                    Me.NewVMAzurePublisher.Select()
                    Exit Sub
                End If
            Case "Managed Image"
                If NewVMSource.Text.Length < 1 Then
                    MsgBox("Please select a Managed Image", vbOKOnly, "Create VM")
                    Me.NewVMSource.Select()
                    Exit Sub
                End If
            Case "Snapshot"
                If NewVMSource.Text.Length < 1 Then
                    MsgBox("Please select a Snapshot", vbOKOnly, "Create VM")
                    Me.NewVMSource.Select()
                    Exit Sub
                End If
            Case "Compute Gallery"
                If NewVMAzurePublisher.Text.Length < 1 Or NewVMAzureOffer.Text.Length < 1 Or NewVMAzureSKU.Text.Length < 1 Then
                    MsgBox("Please select a Compute Gallery Image", vbOKOnly, Me.Text)
                    Me.NewVMSource.Select()
                    Exit Sub
                End If
        End Select
#Disable Warning BC42016 ' Implicit conversion from 'Boolean' to 'String'.
        If NewVMOSDiskType.Text.Length < 1 Then
            MsgBox("Please select an OSDiskType", vbOKOnly, "Create VM")
            Me.NewVMOSDiskType.Select()
            Exit Sub
        End If
#Enable Warning BC42016 ' Implicit conversion from 'Boolean' to 'String'.
        ' Each OS disk type needs its own sub-choice: a storage type for Persistent, a placement
        ' for Ephemeral. Other text falls through without a check.
        Select Case NewVMOSDiskType.Text
            Case "Persistent"
                If NewVMPersistDiskType.Text.Length < 1 Then
                    MsgBox("Please select a Persistent disk storage type", vbOKOnly, "Create VM")
                    Me.NewVMPersistDiskType.Select()
                    Exit Sub
                End If
            Case "Ephemeral"
                If NewVMEphDiskLoc.Text.Length < 1 Then
                    MsgBox("Please select an Ephemeral disk location", vbOKOnly, "Create VM")
                    Me.NewVMEphDiskLoc.Select()
                    Exit Sub
                End If
        End Select
#Disable Warning BC42016 ' Implicit conversion from 'Boolean' to 'String'.
        If NewVMSize.Text.Length < 1 Then
            MsgBox("Please select a VM Size", vbOKOnly, "Create VM")
            Me.NewVMSize.Select()
            Exit Sub
        End If
        If NewVMVirtNetwork.Text.Length < 1 Then
            MsgBox("Please select a Virtual Network", vbOKOnly, "Create VM")
            Me.NewVMVirtNetwork.Select()
            Exit Sub
        End If
        If NewVMVirtSubnet.Text.Length < 1 Then
            MsgBox("Please select a Virtual Subnet", vbOKOnly, "Create VM")
            Me.NewVMVirtSubnet.Select()
            Exit Sub
        End If
        ' Snapshot sources skip the name and credential checks. The Snapshot branch of
        ' NewVMImageSource_SelectedIndexChanged disables the admin and domain-join controls.
        If Me.NewVMImageSource.Text <> "Snapshot" Then
            Dim s As String = NewVMName.Text
            Dim n As Integer = 0
            While n < s.Length
                If System.Text.RegularExpressions.Regex.IsMatch(s(n), "[A-Za-z]") Then
                    Exit While
                Else
                    MsgBox("Invalid VM Name. VM names must contain at least one letter.", vbOKOnly, "Create VM")
                    Me.NewVMName.Select()
                    Exit Sub
                End If
            End While
            If NewVMName.Text.Length < 1 Then
                MsgBox("Please supply a VM Name", vbOKOnly, "Create VM")
                Me.NewVMName.Select()
                Exit Sub
            End If
            ' Doubling each single quote keeps the name inside the PowerShell single-quoted
            ' literal. For example, O'Neil becomes 'O''Neil'. Any VM returned means the name is
            ' taken in this location.
            Form1.PS.AddScript("Get-azvm -name '" & Me.NewVMName.Text.Replace("'", "''") & "' -location " & Form1.strLocation)
            Dim AzureVM As Collections.ObjectModel.Collection(Of PSObject) = Form1.PS.Invoke()
            Form1.PS.Commands.Clear()
            If AzureVM.Count > 0 Then
                MsgBox("A VM with the name: " & Me.NewVMName.Text & " already exists", vbOKOnly, "Create VM")
                Me.NewVMName.Select()
                Exit Sub
            End If
            ' A Specialized image keeps its own accounts, so admin credentials are required only
            ' otherwise. The image-version label is set to Specialized from the gallery
            ' definition's OsState in the offer handler.
            If Not NewVMImageVersion.Text = "Specialized" Then
                If Me.NewVMLocalAdmin.Text.Length < 1 Then
                    MsgBox("Please supply a Local VM Admin Name", vbOKOnly, "Create VM")
                    Me.NewVMLocalAdmin.Select()
                    Exit Sub
                ElseIf Me.NewVMLocalPwd.Text.Length < 8 Then
                    MsgBox("Please supply a Local VM Admin Password with eight or more characters", vbOKOnly, "Create VM")
                    Me.NewVMLocalPwd.Select()
                    Exit Sub
                Else
                    Dim pwdillegal As String = "/\|^[]{}<>+=(){}' """

                    ' Rejects the password if it holds any character from pwdillegal, which
                    ' includes a space and both quote kinds.
                    For Each c As Char In pwdillegal
                        If Me.NewVMLocalPwd.Text.Contains(c) Then
                            MsgBox("The Local VM Admin Password cannot spaces or contain the following characters: /\|^[]{}<>+=(){}'""", vbOKOnly, "Create VM")
                            Me.NewVMLocalPwd.Select()
                            Exit Sub
                        End If
                    Next
                    If Me.NewVMLocalPwd.Text.Contains(Chr(34)) Or Me.NewVMLocalPwd.Text.Contains(Chr(39)) Then
                        MsgBox("The Local VM Admin Password cannot contain single or double quotes", vbOKOnly, "Create VM")
                        Me.NewVMLocalPwd.Select()
                        Exit Sub
                    End If
                    ' Form1.Complexpwd returns a value compared as text, and a result of "False"
                    ' rejects the password.
                    If Form1.Complexpwd(Me.NewVMLocalPwd.Text) = "False" Then
                        MsgBox("The Local Administrator password must contain characters each of the following categories. One upper case letter, One lower case letter, A number, One special character.", vbOKOnly, "Create VM")
                        Me.NewVMLocalPwd.Select()
                        Exit Sub
                    End If
                End If
            End If
            ' Each character must match one of letter, digit or hyphen. For example, web-01
            ' passes, while web_01 stops at the underscore.
            Dim VMName As String = NewVMName.Text
            Dim b As Integer = 0
            While b < VMName.Length
                If System.Text.RegularExpressions.Regex.IsMatch(VMName(b), "[A-Za-z0-9-]") Then
                    'all good
                Else
                    MsgBox("Invalid Name. VM names can only contain AlphaNumeric characters and hyphens.", vbOKOnly, "Create VM")
                    Exit Sub
                End If
                b += 1
            End While
        End If
        ' Domain-join fields are checked only when the box is ticked. Domain name, organizational
        ' unit, user and password are tested in that order.
        If Me.NewVMJoinADDomain.Checked = True Then
            ' Under 5 characters counts as missing. For example, ad.lo (5 characters) passes this
            ' test.
            If Me.NewVMJoinADDomainName.Text.Length < 5 Then
                MsgBox("Please supply an Active Directory Domain Name", vbOKOnly, "Create VM")
                Me.NewVMJoinADDomainName.Select()
                Exit Sub
            Else
                Dim illegalADJoinName As String = "@#$%&*!?_/\|^[]{}<>+=(){} '"""
                Dim c2 As Char
                For Each c2 In illegalADJoinName
                    If NewVMJoinADDomainName.Text.Contains(c2) Then
                        MsgBox("The Active Directory Domain Name cannot contain spaces or the following characters: @#$%&*!?_/\|^[]{}<>+=(){}'""", vbOKOnly, Me.Text)
                        Me.NewVMJoinADDomainName.Select()
                        Exit Sub
                    End If
                Next
                If Me.NewVMJoinOrgUnit.Text.Length < 1 Then
                    MsgBox("Please supply an Active Directory Organizational Unit", vbOKOnly, "Create VM")
                    Me.NewVMJoinOrgUnit.Select()
                    Exit Sub
                Else
                    ' Unlike the domain-name list, this one omits '=', and neither list contains a
                    ' comma. A distinguished name such as OU=Hosts,DC=corp,DC=local therefore
                    ' passes.
                    Dim illegalADJoinOU As String = "@#$%&*!?_/\|^[]{}<>+(){} '"""
                    Dim c3 As Char
                    For Each c3 In illegalADJoinOU
                        If NewVMJoinOrgUnit.Text.Contains(c3) Then
                            MsgBox("The Active Directory Organizational Unit cannot contain spaces or the following characters: @#$%&*!?_/\|^[]{}<>+(){}'""", vbOKOnly, Me.Text)
                            Me.NewVMJoinOrgUnit.Select()
                            Exit Sub
                        End If
                    Next
                    If Me.NewVMJoinADUser.Text.Length < 1 Then
                        MsgBox("Please supply an Active Directory AD User", vbOKOnly, "Create VM")
                        Me.NewVMJoinADUser.Select()
                        Exit Sub
                    ElseIf Me.NewVMJoinADUserPwd.Text.Length < 1 Then
                        MsgBox("Please supply an Active Directory AD User Password", vbOKOnly, "Create VM")
                        Me.NewVMJoinADUserPwd.Select()
                        Exit Sub
                    Else
                        ' Uses the same forbidden characters as the local admin password, then the
                        ' same quote and complexity checks.
                        Dim badADJPwd As String = "/\|^[]{}<>+=(){}' """
                        For Each c4 As Char In badADJPwd
                            If Me.NewVMJoinADUserPwd.Text.Contains(c4) Then
                                MsgBox("The Active Directory AD User Password cannot contain spaces or the following characters: /\|^[]{}<>+=(){}'""", vbOKOnly, "Create VM")
                                Me.NewVMJoinADUserPwd.Select()
                                Exit Sub
                            End If
                        Next
                        If Me.NewVMJoinADUserPwd.Text.Contains(Chr(34)) Or Me.NewVMJoinADUserPwd.Text.Contains(Chr(39)) Then
                            MsgBox("The Active Directory AD User Password cannot contain single or double quotes", vbOKOnly, "Create VM")
                            Me.NewVMJoinADUserPwd.Select()
                            Exit Sub
                        End If
                        If Form1.Complexpwd(Me.NewVMJoinADUserPwd.Text) = "False" Then
                            MsgBox("The Active Directory AD User Password must contain characters each of the following categories. One upper case letter, One lower case letter, A number, One special character.", vbOKOnly, "Create VM")
                            Me.NewVMJoinADUserPwd.Select()
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If
        ' Setting DialogResult before Close lets the caller of ShowDialog tell OK from Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub NewVMCancel_Click(sender As Object, e As EventArgs) Handles NewVMCancel.Click
        ' Cancel skips all validation.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the size detail fields from the matching entry in Form1.vmsizes. The fields are
    ''' blanked first, so a name with no match leaves them empty.
    ''' </summary>
    Private Sub NewVMSize_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NewVMSize.SelectedIndexChanged
        Me.Cursor = Cursors.WaitCursor
        Me.NewVMCores.Text = ""
        Me.NewVMmem.Text = ""
        Me.NewVMOSDiskSize.Text = ""
        Me.NewVMResDiskSize.Text = ""
        Me.NewVMNVMEDiskSize.Text = ""
        Me.NewVMDISKC.Text = ""
        NewVMIOPS.Text = ""
        ' XL NIC stays unticked and disabled unless the matched size reports XLNIC as true.
        NewVMXLNIC.Checked = False
        NewVMXLNIC.Enabled = False
        For Each vmsize In Form1.vmsizes
            If vmsize.Members("Name").Value = Me.NewVMSize.Text Then
                Me.NewVMCores.Text = vmsize.Members("vCPUs").Value
                Me.NewVMmem.Text = vmsize.Members("MemoryGB").Value
                ' Raw values are divided by 1024 for display. For example, 131072 is shown as 128.
                ' The MiB and MB fields are scaled the same way.
                Me.NewVMOSDiskSize.Text = (vmsize.Members("CachedDiskBytes").Value / 1024)
                Me.NewVMResDiskSize.Text = vmsize.Members("MaxResourceVolumeMB").Value / 1024
                Me.NewVMNVMEDiskSize.Text = vmsize.Members("NvmeDiskSizeInMiB").Value / 1024
                Me.NewVMIOPS.Text = vmsize.Members("IOPS").Value
                ' Reduces the controller list to one label, preferring NVMe whenever it is
                ' offered. An empty value means SCSI, and any other combination leaves the label
                ' blank.
                Select Case vmsize.Members("DiskControllerTypes").Value
                    Case "SCSI"
                        Me.NewVMDISKC.Text = "SCSI"
                    Case "SCSI,NVMe"
                        Me.NewVMDISKC.Text = "NVMe"
                    Case "NVMe"
                        Me.NewVMDISKC.Text = "NVMe"
                    Case ""
                        Me.NewVMDISKC.Text = "SCSI"
                End Select
                If vmsize.Members("XLNIC").Value Then
                    NewVMXLNIC.Enabled = True
                End If
            End If
        Next
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Resets the cascade for the new source: it hides the publisher, offer, SKU, version and
    ''' gallery-RG controls and re-enables the admin fields, then shows and fills what this source
    ''' needs.
    ''' </summary>
    Private Sub NewVMImageSource_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NewVMImageSource.SelectedIndexChanged
        NewVMImageVersion.Visible = False
        NewVMAzurePublisher.Visible = False
        NewVMAzureOffer.Visible = False
        NewVMAzureSKU.Visible = False
        AzGallRG.Visible = False
        NewVMLocalAdmin.Enabled = True
        NewVMLocalPwd.Enabled = True
        Select Case NewVMImageSource.Text
            Case "Azure Gallery"
                ' Azure Marketplace images get TrustedLaunch as an editable default only with a
                ' valid licence. Otherwise Standard is forced.
                If Form1.LicValid = "True" Then
                    NewVMSecType.Text = "TrustedLaunch"
                    NewVMSecType.Enabled = True
                Else
                    NewVMSecType.Text = "Standard"
                    NewVMSecType.Enabled = False
                End If
                NewVMAzurePublisher.Visible = True
                NewVMSource.Visible = False
                NewVMAzureOffer.Visible = False
                NewVMAzureSKU.Visible = False
                NewVMLocalAdmin.Enabled = True
                NewVMLocalPwd.Enabled = True
                NewVMJoinADDomain.Enabled = True
                NewVMOSDiskType.Enabled = True
                NewVMPersistDiskType.Visible = True
                NewVMEphDiskLoc.Enabled = True
                ' Publishers are a fixed pair. NewVMAzurePublisher_SelectedIndexChanged maps each
                ' one to its offers.
                NewVMAzurePublisher.Items.Clear()
                NewVMAzurePublisher.Items.Add("microsoftwindowsdesktop")
                NewVMAzurePublisher.Items.Add("microsoftwindowsserver")
            Case "Managed Image"
                NewVMSecType.Text = "Standard"
                NewVMSecType.Enabled = False
                NewVMLocalAdmin.Enabled = True
                NewVMLocalPwd.Enabled = True
                NewVMJoinADDomain.Enabled = True
                NewVMOSDiskType.Enabled = True
                NewVMPersistDiskType.Visible = True
                NewVMEphDiskLoc.Enabled = True
                NewVMName.Enabled = True
                NewVMAzurePublisher.Visible = False
                NewVMAzureOffer.Visible = False
                NewVMAzureSKU.Visible = False
                Try
                    NewVMSource.Items.Clear()
                    ' Managed images are read only from Form1.strMasterRG, listed by name in
                    ' descending order.
                    Form1.PS.AddScript("Get-AzImage -resourcegroupname " & Form1.strMasterRG & " | sort-object -Property name -descending")
                    Dim VMImages As Collections.ObjectModel.Collection(Of PSObject) = Form1.PS.Invoke()
                    Form1.PS.Commands.Clear()
                    For Each Image In VMImages
                        NewVMSource.Items.Add(Image.Members("Name").Value)
                    Next
                    NewVMSource.Visible = True
                    VMImages = Nothing
                Catch ex As Exception
                    MsgBox(ex.Message, vbExclamation)
                End Try
            Case "Snapshot"
                ' A snapshot gives no choice of security type, credentials or domain join. The OS
                ' disk is forced to Persistent, and the ephemeral location is hidden.
                NewVMSecType.SelectedIndex = -1
                NewVMSecType.Enabled = False
                NewVMAzurePublisher.Visible = False
                NewVMAzureOffer.Visible = False
                NewVMAzureSKU.Visible = False
                NewVMLocalAdmin.Enabled = False
                NewVMLocalPwd.Enabled = False
                NewVMJoinADDomain.Checked = False
                NewVMJoinADDomain.Enabled = False
                NewVMJoinADDomainName.Enabled = False
                NewVMJoinADUser.Enabled = False
                NewVMJoinADUserPwd.Enabled = False
                NewVMJoinOrgUnit.Enabled = False
                NewVMOSDiskType.Text = "Persistent"
                NewVMOSDiskType.Enabled = False
                NewVMPersistDiskType.Visible = True
                NewVMEphDiskLoc.Enabled = False
                NewVMEphDiskLoc.Visible = False
                Try
                    NewVMSource.Items.Clear()
                    ' Sorting by timecreated descending puts the newest snapshot first in the
                    ' list.
                    Form1.PS.AddScript("Get-AzSnapshot -resourcegroupname " & Form1.strMasterRG & " | sort-object -Property timecreated -descending")
                    Dim VMSnapshots As Collections.ObjectModel.Collection(Of PSObject) = Form1.PS.Invoke()
                    Form1.PS.Commands.Clear()
                    For Each Image In VMSnapshots
                        NewVMSource.Items.Add(Image.Members("Name").Value)
                    Next
                    NewVMSource.Visible = True
                    VMSnapshots = Nothing
                Catch ex As Exception
                    MsgBox(ex.Message, vbExclamation)
                End Try
            Case "Compute Gallery"
                NewVMAzurePublisher.Visible = True
                NewVMSource.Visible = False
                NewVMAzureOffer.Visible = False
                NewVMAzureSKU.Visible = False
                NewVMJoinADDomain.Enabled = True
                NewVMOSDiskType.Enabled = True
                NewVMPersistDiskType.Visible = True
                NewVMEphDiskLoc.Enabled = True
                NewVMSecType.SelectedIndex = -1
                NewVMSecType.Enabled = False
                NewVMAzurePublisher.Items.Clear()
                Try
                    Form1.PS.AddScript("Get-AzGallery")
                    Dim AzureGallery As Collections.ObjectModel.Collection(Of PSObject) = Form1.PS.Invoke()
                    Form1.PS.Commands.Clear()
                    For Each Image In AzureGallery
                        ' Each item pairs the gallery name with its resource group, so
                        ' NewVMAzurePublisher_SelectedIndexChanged can recover both from the
                        ' selected item.
                        Me.NewVMAzurePublisher.Items.Add(New KeyValuePair(Of String, String)(Image.Members("Name").Value, Image.Members("ResourceGroupName").Value))
                    Next
                    ' DisplayMember "Key" makes the box show and report the gallery name as its
                    ' Text, while the resource group stays in Value.
                    NewVMAzurePublisher.DisplayMember = "Key"
                    NewVMAzurePublisher.Visible = True
                    AzureGallery = Nothing
                Catch ex As Exception
                    MsgBox(ex.Message, vbExclamation)
                End Try
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Second level of the cascade. It clears the offer and SKU lists and refills the offers for
    ''' the chosen publisher or gallery.
    ''' </summary>
    Private Sub NewVMAzurePublisher_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NewVMAzurePublisher.SelectedIndexChanged
        NewVMImageVersion.Visible = False
        Select Case NewVMImageSource.Text
            Case "Azure Gallery"
                Try
                    NewVMAzureOffer.Items.Clear()
                    NewVMAzureSKU.Items.Clear()
                    Select Case NewVMAzurePublisher.Text
                        Case "microsoftwindowsserver"
                            NewVMAzureOffer.Items.Add("windowsserver")
                            NewVMAzureOffer.SelectedItem = "windowsServer"
                        ' Desktop publisher offers are fixed here, and their SKUs come from the
                        ' offer handler's query.
                        Case "microsoftwindowsdesktop"
                            NewVMAzureOffer.Items.Add("office-365")
                            NewVMAzureOffer.Items.Add("windows-10")
                            NewVMAzureOffer.Items.Add("windows-11")
                    End Select
                    NewVMAzureOffer.Visible = True
                Catch ex As Exception
                    MsgBox(ex.Message, vbExclamation)
                End Try
                NewVMAzureSKU.Visible = False
            Case "Compute Gallery"
                NewVMImageVersion.Visible = False
                NewVMAzureOffer.Items.Clear()
                NewVMAzureSKU.Items.Clear()
                Dim AzureGallery = Me.NewVMAzurePublisher.SelectedItem
                ' Casting the selected item back to KeyValuePair yields the gallery name and
                ' resource group stored by the Compute Gallery branch of the source handler.
                Dim gall As KeyValuePair(Of String, String) = CType(AzureGallery, KeyValuePair(Of String, String))
                azGallery = gall.Key
                azGalleryRG = gall.Value
                AzGallRG.Text = azGalleryRG
                AzGallRG.Visible = True
                NewVMAzureOffer.Items.Clear()
                NewVMAzureSKU.Items.Clear()
                Try
                    ' Each image definition in the gallery becomes an offer entry, and its name is
                    ' later passed as -GalleryImageDefinitionName.
                    Form1.PS.AddScript("Get-AzGalleryImageDefinition -GalleryName " & azGallery & " -ResourceGroupName " + azGalleryRG)
                    Dim Gallery_Image_def As Collections.ObjectModel.Collection(Of PSObject) = Form1.PS.Invoke()
                    Form1.PS.Commands.Clear()
                    For Each item In Gallery_Image_def
                        NewVMAzureOffer.Items.Add(item.Members("Name").Value)
                    Next
                    NewVMAzureOffer.Visible = True
                    NewVMAzureSKU.Visible = False
                    Gallery_Image_def = Nothing

                Catch ex As Exception
                    MsgBox(ex.Message, vbExclamation)
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Third level of the cascade. It loads SKUs or gallery versions for the chosen offer and, for
    ''' Compute Gallery, also reads the definition's security type and OS state.
    ''' </summary>
    Private Sub NewVMAzureOffer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NewVMAzureOffer.SelectedIndexChanged
        NewVMImageVersion.Visible = False
        Select Case NewVMImageSource.Text
            Case "Azure Gallery"
                Try
                    NewVMAzureSKU.Items.Clear()
                    ' The filter keeps SKUs starting with win11 or ending in g2. For example,
                    ' win11-23h2-avd and 2022-datacenter-g2 are kept, while 2019-datacenter is
                    ' dropped.
                    Form1.PS.AddScript("Get-AzVMImagesku -Location " & Form1.strLocation & " -Publishername " & NewVMAzurePublisher.Text & " -Offer " & NewVMAzureOffer.Text & " | where-object {$_.skus.startswith('win11') -or $_.skus.endswith('g2')}")
                    Dim VMskus As Collections.ObjectModel.Collection(Of PSObject) = Form1.PS.Invoke()
                    Form1.PS.Commands.Clear()
                    For Each VMsku In VMskus
                        NewVMAzureSKU.Items.Add(VMsku.Members("skus").Value)
                    Next
                    NewVMAzureSKU.Visible = True
                    VMskus = Nothing

                Catch ex As Exception
                    MsgBox(ex.Message, vbExclamation)
                End Try
            Case "Compute Gallery"
                NewVMImageVersion.Visible = False
                Try
                    NewVMAzureSKU.Items.Clear()
                    ' Only versions whose ProvisioningState is Succeeded are offered, newest name
                    ' first.
                    Form1.PS.AddScript("Get-AzGalleryImageVersion -ResourceGroupName " + azGalleryRG + " -GalleryName " + azGallery + " -GalleryImageDefinitionName " + NewVMAzureOffer.Text + " | Where-Object{$_.ProvisioningState -eq 'Succeeded'} | sort-object -Property Name -descending")
                    Dim VMskus As Collections.ObjectModel.Collection(Of PSObject) = Form1.PS.Invoke()
                    Form1.PS.Commands.Clear()
                    azgalleryimdef = NewVMAzureOffer.Text
                    For Each VMsku In VMskus
                        NewVMAzureSKU.Items.Add(VMsku.Members("Name").Value)
                    Next
                    'get sec type
                    Form1.PS.AddScript("Get-AzGalleryImageDefinition -GalleryName " + azGallery + " -ResourceGroupName " + azGalleryRG + " -name " + azgalleryimdef + " | Select -ExpandProperty Features | Where-Object {$_.Name -eq 'SecurityType'}")
                    VMskus = Form1.PS.Invoke()
                    Form1.PS.Commands.Clear()
                    Dim out As String = VMskus(0).Members("Value").Value.ToString
                    Select Case out
                        Case "TrustedLaunch"
                            NewVMSecType.Text = VMskus(0).Members("Value").Value.ToString
                        Case "None"
                            NewVMSecType.Text = "Standard"
                    End Select
                    NewVMSecType.Enabled = False
                    ' The definition's OsState (for example Generalized or Specialized) goes into
                    ' NewVMImageVersion. NewVMOK_Click then reads that label to decide whether
                    ' admin credentials are needed.
                    Form1.PS.AddScript("Get-AzGalleryImageDefinition -GalleryName " + azGallery + " -ResourceGroupName " + azGalleryRG + " -name " + azgalleryimdef)
                    VMskus = Form1.PS.Invoke()
                    Form1.PS.Commands.Clear()
                    NewVMImageVersion.Text = VMskus(0).Members("OsState").Value.ToString
                    NewVMImageVersion.Visible = True
                    NewVMAzureSKU.Visible = True
                    VMskus = Nothing

                Catch ex As Exception
                    MsgBox(ex.Message, vbExclamation)
                End Try
        End Select
        ' The comparison ignores case. A specialized image disables the admin fields, and any
        ' other version text enables them again.
        If LCase(NewVMImageVersion.Text) = "specialized" Then
            NewVMLocalAdmin.Enabled = False
            NewVMLocalPwd.Enabled = False
        Else
            NewVMLocalAdmin.Enabled = True
            NewVMLocalPwd.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Changing the OS disk type clears the size details and the size list, and resets both
    ''' sub-choices. The size list is rebuilt by choosing a storage type or an ephemeral location.
    ''' </summary>
    Private Sub NewVMOSDiskType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NewVMOSDiskType.SelectedIndexChanged
        NewVMCores.Text = ""
        NewVMmem.Text = ""
        NewVMOSDiskSize.Text = ""
        NewVMResDiskSize.Text = ""
        NewVMIOPS.Text = ""
        NewVMXLNIC.Checked = False
        NewVMXLNIC.Enabled = False
        NewVMSize.Items.Clear()
        NewVMPersistDiskType.SelectedIndex = -1
        NewVMEphDiskLoc.SelectedIndex = -1
        NewVMSize.Items.Clear()
        Select Case NewVMOSDiskType.Text
            Case "Persistent"
                NewVMEphDiskLoc.Visible = False
                NewVMPersistDiskType.Visible = True
            Case "Ephemeral"
                NewVMPersistDiskType.Visible = False
                NewVMEphDiskLoc.Visible = True
        End Select
    End Sub


    Private Sub NewVMPersistDiskType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NewVMPersistDiskType.SelectedIndexChanged
        NewVMCores.Text = ""
        NewVMmem.Text = ""
        NewVMOSDiskSize.Text = ""
        NewVMResDiskSize.Text = ""
        NewVMIOPS.Text = ""
        NewVMXLNIC.Checked = False
        NewVMXLNIC.Enabled = False
        NewVMSize.Items.Clear()
        ' Premium_LRS offers only sizes with PremiumIO "True". Every other storage type offers all
        ' sizes. Both lists keep only sizes whose HyperVGenerations contains V2.
        Select Case NewVMPersistDiskType.Text
            Case "Premium_LRS"
                Try
                    Me.Cursor = Cursors.WaitCursor
                    NewVMSize.Items.Clear()
                    For Each vmsize In Form1.vmsizes
                        If vmsize.Members("PremiumIO").Value = "True" Then
                            If vmsize.Members("HyperVGenerations").Value.ToString.Contains("V2") Then
                                NewVMSize.Items.Add(vmsize.Members("Name").Value)
                            End If
                        End If
                    Next
                    ' A DefaultVM registry value preselects that size. When it matches a listed
                    ' item, NewVMSize_SelectedIndexChanged fills the detail fields.
                    If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultVM", Nothing) <> Nothing Then
                        NewVMSize.SelectedItem = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultVM", Nothing)
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, vbExclamation)
                End Try
            Case Else
                Try
                    Me.Cursor = Cursors.WaitCursor
                    NewVMSize.Items.Clear()
                    For Each vmsize In Form1.vmsizes
                        If vmsize.Members("HyperVGenerations").Value.ToString.Contains("V2") Then
                            NewVMSize.Items.Add(vmsize.Members("Name").Value)
                        End If
                    Next
                    If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultVM", Nothing) <> Nothing Then
                        NewVMSize.SelectedItem = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultVM", Nothing)
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, vbExclamation)
                End Try
        End Select
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub NewVMEphDiskLoc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NewVMEphDiskLoc.SelectedIndexChanged
        NewVMCores.Text = ""
        NewVMmem.Text = ""
        NewVMOSDiskSize.Text = ""
        NewVMResDiskSize.Text = ""
        NewVMIOPS.Text = ""
        NewVMXLNIC.Checked = False
        NewVMXLNIC.Enabled = False
        NewVMSize.Items.Clear()
        ' Ephemeral OS disks need a size that supports them, offers the chosen placement and
        ' supports V2. The placement's capacity must also exceed 127999: 128000 passes and 127999
        ' does not.
        Select Case NewVMEphDiskLoc.Text
            Case "CacheDisk"
                Try
                    Me.Cursor = Cursors.WaitCursor
                    NewVMSize.Items.Clear()
                    For Each vmsize In Form1.vmsizes
                        If vmsize.Members("EphemeralOSDiskSupported").Value = "True" Then
                            ' CacheDisk placement tests CachedDiskBytes against the threshold.
                            If vmsize.Members("CachedDiskBytes").Value > 127999 Then
                                If vmsize.Members("SupportedEphemeralOSDiskPlacements").Value.ToString.Contains("CacheDisk") Then
                                    If vmsize.Members("HyperVGenerations").Value.ToString.Contains("V2") Then
                                        NewVMSize.Items.Add(vmsize.Members("Name").Value)
                                    End If
                                End If
                            End If
                        End If
                    Next
                    If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultVM", Nothing) <> Nothing Then
                        NewVMSize.SelectedItem = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultVM", Nothing)
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, vbExclamation)
                End Try
            Case "ResourceDisk"
                Try
                    Me.Cursor = Cursors.WaitCursor
                    NewVMSize.Items.Clear()
                    For Each vmsize In Form1.vmsizes
                        If vmsize.Members("EphemeralOSDiskSupported").Value = "True" Then
                            ' ResourceDisk placement tests MaxResourceVolumeMB against the same
                            ' threshold.
                            If vmsize.Members("MaxResourceVolumeMB").Value > 127999 Then
                                If vmsize.Members("SupportedEphemeralOSDiskPlacements").Value.ToString.Contains("ResourceDisk") Then
                                    If vmsize.Members("HyperVGenerations").Value.ToString.Contains("V2") Then
                                        NewVMSize.Items.Add(vmsize.Members("Name").Value)
                                    End If
                                End If
                            End If
                        End If
                    Next
                    If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultVM", Nothing) <> Nothing Then
                        NewVMSize.SelectedItem = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultVM", Nothing)
                    End If
                    Me.Cursor = Cursors.Default
                Catch ex As Exception
                    MsgBox(ex.Message, vbExclamation)
                End Try
        End Select
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub NewVMVirtNetwork_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NewVMVirtNetwork.SelectedIndexChanged
        NewVMVirtSubnet.Items.Clear()
        Try
            Form1.PS.AddScript("Get-AzVirtualNetwork -Name " & NewVMVirtNetwork.Text & " | Select-Object -ExpandProperty subnets")
            Dim subnets As Collections.ObjectModel.Collection(Of PSObject) = Form1.PS.Invoke()
            Form1.PS.Commands.Clear()
            For Each subnet In subnets
                NewVMVirtSubnet.Items.Add(subnet.Members("Name").Value.ToString + "-" + subnet.Members("AddressPrefix").Value(0))
            Next
            subnets = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation)
        End Try
    End Sub

    Private Sub NewVMJoinDomain_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Ticking enables the domain fields and prefills the domain, OU and AD user from the
    ''' DefaultDomain, DefaultOU and DefaultADAdmin registry values when present. Registry errors
    ''' are swallowed. Unticking disables the fields and blanks the domain, OU and user text.
    ''' </summary>
    Private Sub NewVMJoinADDomain_CheckedChanged(sender As Object, e As EventArgs) Handles NewVMJoinADDomain.CheckedChanged
        Select Case NewVMJoinADDomain.Checked
            Case True
                Me.NewVMJoinADDomainName.Enabled = True
                Me.NewVMJoinOrgUnit.Enabled = True
                Me.NewVMJoinADUser.Enabled = True
                Me.NewVMJoinADUserPwd.Enabled = True
                Try
                    If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultDomain", Nothing) <> Nothing Then
                        Me.NewVMJoinADDomainName.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultDomain", Nothing).ToString
                    End If
                    If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultOU", Nothing) <> Nothing Then
                        Me.NewVMJoinOrgUnit.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultOU", Nothing).ToString
                    End If
                    If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultADAdmin", Nothing) <> Nothing Then
                        Me.NewVMJoinADUser.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultADAdmin", Nothing).ToString
                    End If
                Catch ex As Exception

                End Try
            Case Else
                Me.NewVMJoinADDomainName.Enabled = False
                Me.NewVMJoinOrgUnit.Enabled = False
                Me.NewVMJoinADUser.Enabled = False
                Me.NewVMJoinADUserPwd.Enabled = False
                Me.NewVMJoinADDomainName.Text = ""
                Me.NewVMJoinOrgUnit.Text = ""
                Me.NewVMJoinADUser.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Last level of the cascade. For Azure Gallery it shows the highest version of the chosen SKU,
    ''' or warns and hides the label when none exist. For Compute Gallery it only warns when the
    ''' version query is empty.
    ''' </summary>
    Private Sub NewVMAzureSKU_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NewVMAzureSKU.SelectedIndexChanged
        Select Case NewVMImageSource.Text
            Case "Azure Gallery"
                Try
                    Form1.PS.AddScript("Get-AzVMImage -Location " & Form1.strLocation & " -Publishername " & NewVMAzurePublisher.Text & " -Offer " & NewVMAzureOffer.Text & " -skus " & NewVMAzureSKU.Text & " | Sort-Object -Property Version -Descending")
                    Dim VMversions As Collections.ObjectModel.Collection(Of PSObject) = Form1.PS.Invoke()
                    Form1.PS.Commands.Clear()
                    If VMversions.Count = 0 Then
                        MsgBox("There are currently no versions available of this image. Please select another Image.", vbOKOnly, "Create Virtual Machine")
                        NewVMImageVersion.Visible = False
                    Else
                        ' Versions are sorted descending, so item 0 is the newest.
                        NewVMImageVersion.Text = VMversions(0).Members("Version").Value.ToString
                        NewVMImageVersion.Visible = True
                    End If
                    VMversions = Nothing
                Catch ex As Exception
                    MsgBox(ex.Message, vbExclamation)
                End Try
            Case "Compute Gallery"
                Try
                    Form1.PS.AddScript("Get-AzGalleryImageVersion -ResourceGroupName " & Form1.strMasterRG & " -GalleryName " & NewVMAzurePublisher.Text & " -GalleryImageDefinitionName " & NewVMAzureOffer.Text & " | Sort-Object -Property Version -Descending")
                    Dim VMversions As Collections.ObjectModel.Collection(Of PSObject) = Form1.PS.Invoke()
                    Form1.PS.Commands.Clear()
                    If VMversions.Count = 0 Then
                        MsgBox("There are currently no versions available of this image. Please select another Image.", vbOKOnly, "Create Virtual Machine")
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, vbExclamation)
                End Try
        End Select
        ' Repeats the offer handler's check, because this handler can change NewVMImageVersion.
        If LCase(NewVMImageVersion.Text) = "specialized" Then
            NewVMLocalAdmin.Enabled = False
            NewVMLocalPwd.Enabled = False
        Else
            NewVMLocalAdmin.Enabled = True
            NewVMLocalPwd.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Managed images are treated as Generalized. As a result, NewVMOK_Click still requires admin
    ''' credentials for them.
    ''' </summary>
    Private Sub NewVMSource_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NewVMSource.SelectedIndexChanged
        Select Case NewVMImageSource.Text
            Case "Managed Image"
                NewVMImageVersion.Text = "Generalized"
                NewVMImageVersion.Visible = True
        End Select
    End Sub

End Class
