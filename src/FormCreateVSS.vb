' Dialog that collects and checks the settings for creating or modifying an Azure virtual machine
' scale set. The caption text, "Create Scale Set" or "Modify Scale Set", decides which controls
' the handlers enable. Choosing an image source starts a cascade of combo boxes: source, then
' publisher or gallery, then offer or image definition, then SKU or image version, then version.
' Each handler clears the later levels and fills the next one from queries on the PowerShell
' session held by Form1. The OS disk type, with its storage type or ephemeral placement, filters
' Form1's cached VM size list, and the domain, Entra ID and host pool checkboxes set one another's
' state, so their handlers re-enter each other. The OK and Update buttons check the fields in a
' fixed order and set DialogResult.OK only when every check passes.
Imports System.Collections.ObjectModel
Imports System.Management.Automation
Imports System.Management.Automation.Runspaces
Imports System.Text.RegularExpressions
Public Class FormCreateVSS
    ''' <summary>
    ''' Gallery name and resource group, taken from the Compute Gallery entry picked in the
    ''' publisher list. The offer handler reads both to query image versions and the image
    ''' definition, so a publisher must be selected before an offer.
    ''' </summary>
    Public azGallery As String
    Public azGalleryRG
    ''' <summary>
    ''' Image definition name, stored by the offer handler before it runs its two definition
    ''' queries, which pass this field rather than the combo text.
    ''' </summary>
    Public azgalleryimdef As String
    Public azgalleryimver As String

    'Quote a value as a PowerShell single-quoted string literal
    Private Function PSQuote(ByVal value As Object) As String
        ' Wraps the text in single quotes and doubles every single-quote character, including the
        ' typographic ones PowerShell also accepts as quotes, so the value stays one literal
        ' inside AddScript text. For example, O'Neil becomes 'O''Neil'.
        Return "'" + Regex.Replace(Convert.ToString(value), "['\u2018\u2019\u201A\u201B]", "$0$0") + "'"
    End Function

    'set defaults when loading form
    Private Sub FormcreateVSS_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        'Add Compute Gallery support if available
        If Form1.LicValid = "True" Then
            ' The Compute Gallery source is offered only when Form1's licence flag holds the
            ' string "True". In create mode the security type is then left unselected, so the user
            ' must pick one.
            NewVMImageSource.Items.Add("Compute Gallery")
            If Me.Text = "Create Scale Set" Then
                NewVSSecType.Enabled = True
                NewVSSecType.SelectedIndex = -1
            End If
        Else
            ' Without the licence flag the security type is fixed at Standard and locked.
            NewVSSecType.Text = "Standard"
            NewVSSecType.Enabled = False
        End If


        ' Defaults the update mode. The OK handler rejects an empty update mode, so this default
        ' satisfies that check unless the user clears it.
        NewVSUpdateMode.Text = "Manual"

        ' If a host pool name is already present at load, the join checkbox is hidden. The local
        ' disable-logons box is checked when Form1's matching control reads "False".
        If VSSAVDHostPools.Text.length > 0 Then
            VSSJoinAVDHostPool.visible = false
            If Form1.VSSDisableAVDLogons.Text = "False" Then
                VSSDisableAVDLogons.Checked = True
            End If
        End If
        ' In modify mode the security type cannot change. A Flexible set built from a Managed
        ' Image also has its image picker locked.
        If Me.Text = "Modify Scale Set" Then
            NewVSSecType.Enabled = False
            Select Case NewVSOrchMode.Text
                Case "Flexible"
                    If NewVMImageSource.Text = "Managed Image" Then
                        NewVMSource.Enabled = False
                    End If
            End Select
        End If
        Exit Sub
    End Sub

    'Validate required information has been entered
    Private Sub NewVSOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NewVSOK.click
        ' valid is True and serves as the checked value that the checkbox states below are
        ' compared against.
        Dim valid As Boolean = True
        'Verify if we can come up with a valid VM Size Recommendation
        If NewVMImageSource.Text.length < 1 Then
            MsgBox("Please Select a VM Source", vbOKOnly, Me.Text)
            NewVMImageSource.Select()
            Exit Sub
        End If

        Select Case NewVMImageSource.Text
            Case "Azure Gallery"
                ' Azure Gallery needs all four levels down to a version. Compute Gallery, below,
                ' needs only three, because its SKU list already holds image version names.
                If (NewVMAzurePublisher.Text.length < 1 Or NewVMAzureOffer.Text.length < 1 Or NewVMAzureSKU.Text.length < 1 Or NewVMAzureSKUVersion.Text.length < 1) Then
                    MsgBox("Please Select values For the Azure Gallery source image", vbOKOnly, Me.Text)
                    NewVMAzurePublisher.Select()
                    Exit Sub
                End If
            Case "Managed Image"
                If NewVMSource.Text.length < 1 Then
                    MsgBox("Please Select a Managed Image", vbOKOnly, Me.Text)
                    NewVMSource.Select()
                    Exit Sub
                End If
            Case "Compute Gallery"
                If (NewVMAzurePublisher.Text.length < 1 Or NewVMAzureOffer.Text.length < 1 Or NewVMAzureSKU.Text.length < 1) Then
                    MsgBox("Please Select a Compute Gallery Image", vbOKOnly, Me.Text)
                    NewVMAzurePublisher.Select()
                    Exit Sub
                End If
        End Select
        If NewVMOSDiskType.Text.length < 1 Then
            MsgBox("Please Select an OSDiskType", vbOKOnly, Me.Text)
            NewVMOSDiskType.Select()
            Exit Sub
        End If
        ' Each OS disk type needs its own follow-up choice: a storage type for Persistent or a
        ' placement for Ephemeral. Any other text passes without a follow-up check.
        Select Case NewVMOSDiskType.Text
            Case "Persistent"
                If NewVMPersistDiskType.Text.length < 1 Then
                    MsgBox("Please Select a Persistent disk storage type", vbOKOnly, Me.Text)
                    NewVMPersistDiskType.Select()
                    Exit Sub
                End If
            Case "Ephemeral"
                If NewVSEphDiskLoc.Text.length < 1 Then
                    MsgBox("Please Select an Ephemeral disk location", vbOKOnly, Me.Text)
                    NewVSEphDiskLoc.Select()
                    Exit Sub
                End If

        End Select

        If NewVSVMSize.Text.length < 1 Then
            MsgBox("Please Select a VM Size", vbOKOnly, Me.Text)
            NewVSVMSize.Select()
            Exit Sub
        End If
        If NewVSVirtNetwork.Text.length < 1 Then
            MsgBox("Please Select a Virtual Network", vbOKOnly, Me.Text)
            NewVSVirtNetwork.Select()
            Exit Sub
        End If
        If NewVSVirtSubnet.Text.length < 1 Then
            MsgBox("Please Select a Virtual Subnet", vbOKOnly, Me.Text)
            NewVSVirtSubnet.Select()
            Exit Sub
        End If
        If NewVSName.Text.length < 1 Then
            MsgBox("Please supply a Scale Set name", vbOKOnly, Me.Text)
            NewVSName.Select()
            Exit Sub
        End If
        ' Each character is matched on its own as a one-character string. For example, vss-01
        ' passes, while vss_01 stops at the underscore.
        For Each c As Char In NewVSName.Text
            If Not Regex.IsMatch(c, "[A-Za-z0-9-]") Then
                MsgBox("Invalid Name. Scale Set names can only contain AlphaNumeric characters And hyphens.", vbOKOnly, Me.Text)
                Exit Sub
            End If
        Next
        'Verify that VSS with that nit does not already exist...
        Form1.PS.AddScript("Get-azvmss -vmscalesetname " + PSQuote(NewVSName.Text) + " -ResourceGroupName " + PSQuote(Form1.strSSRG))
        Dim PSOutput As Collection(Of PSObject) = Form1.PS.Invoke
        Form1.PS.Commands.Clear()
        If PSOutput.Count > 0 Then
            MsgBox("A Scale Set With the name: " + NewVSName.Text + " already exists", vbOKOnly, Me.Text)
            NewVSName.Select()
            Exit Sub
        End If

        ' The orchestration mode is checked only after the remote name query, so a duplicate name
        ' is reported before a missing mode.
        If NewVSOrchMode.Text.length < 1 Then
            MsgBox("Please Select an Orchestration Mode", vbOKOnly, Me.Text)
            NewVSOrchMode.Select()
            Exit Sub
        End If


        'Verify Creds are supplied for Win2Server targets
        'Scale Sets: Make Admin User and PWD optional when source image version is Specialized

        If LCase(NewVMImageVersion.text) <> "specialized" then 

            ' The credential checks are skipped when the OS state text reads specialized in any
            ' letter case. The offer handler disables these two boxes under the same condition.
            If NewVMLocalAdmin.Text.length < 1 Then
                MsgBox("Please supply a Local VM Admin Name", vbOKOnly, Me.Text)
                NewVMLocalAdmin.Select()
                Exit Sub
            End If
            ' A seven-character password is rejected here, before the character and complexity
            ' checks run.
            If NewVMLocalPwd.Text.length < 8 Then
                MsgBox("Please supply a Local VM Admin Password with eight or more characters", vbOKOnly, Me.Text)
                NewVMLocalPwd.Select()
                Exit Sub
            End If
            ' The list includes a space and both quote marks. It is scanned one character at a
            ' time, and the first character found in the password ends the check.
            Dim invalidChars As String = "/\|^[]{}<>+=(){}' """
            For i as Integer = 0 To invalidchars.length-1
                Dim c as Char = invalidchars(i)
                If NewVMLocalPwd.Text.contains(c) Then
                    MsgBox("The Local VM Admin Password cannot contain spaces or the following characters: /\|^[]{}<>+=(){}'""", vbOKOnly, Me.Text)
                    NewVMLocalPwd.Select()
                    Exit Sub
                End If
            Next 

            If (NewVMLocalPwd.Text.contains("""") Or NewVMLocalPwd.Text.contains("'")) Then
                MsgBox("The Local VM Admin Password cannot contain single or double quotes", vbOKOnly, Me.Text)
                NewVMLocalPwd.Select()
                Exit Sub
            End If
            ' Complexpwd's result is compared as the string "False", so any other result lets the
            ' password through.
            If Form1.Complexpwd(NewVMLocalPwd.Text) = "False" Then
                MsgBox("The Local Administrator password must contain characters from each of the following categories. One upper case letter, One lower case letter, A number, One special character.", vbOKOnly, Me.Text)
                NewVMLocalPwd.Select()
                Exit Sub
            End If
        End If

        'VMNamprefix check for Gallery Img, Managed Image or Generalized Source Img Verstion 
        If (NewVMImageSource.Text  = "Azure Gallery" Or NewVMImageSource.Text  = "Managed Image" Or NewVMImageVersion.text = "Generalized") AndAlso NewVSVMNamePrefix.Text.length < 1 then
            MsgBox("Please provide a VM Name Prefix", vbOKOnly, Me.Text)
            NewVSVMNamePrefix.Select()
            Exit Sub
        End If
        ' The character check runs even when no prefix is required. An empty prefix has no
        ' characters, so it passes.
        For Each c As Char In NewVSVMNamePrefix.Text
            If Not Regex.IsMatch(c, "[A-Za-z0-9-]") Then
                MsgBox("Invalid Name. VM names can only contain AlphaNumeric characters And hyphens.", vbOKOnly, Me.Text)
                Exit Sub
            End If
        Next
        If NewVSUpdateMode.Text.length < 1 Then
            MsgBox("Please provide a Scale Set update mode", vbOKOnly, Me.Text)
            NewVSUpdateMode.Select()
            Exit Sub
        End If
        ' A domain name shorter than five characters is rejected: ab.io passes, a.io does not.
        If NewVMJoinADDomain.Checked = valid Then
            If NewVMJoinADDomainName.Text.length < 5 Then
                MsgBox("Please supply an Active Directory Domain Name", vbOKOnly, Me.Text)
                NewVMJoinADDomainName.Select()
                Exit Sub
            End If
            Dim invalidChars As String = "@#$%&*!?_/\|^[]{}<>+=(){} '"""
            For i as Integer = 0 To invalidchars.length-1
                Dim c as Char = invalidchars(i)
                If NewVMJoinADDomainName.Text.contains(c) Then
                    MsgBox("The Active Directory Domain Name cannot contain spaces or the following characters: @#$%&*!?_/\|^[]{}<>+=(){}'""", vbOKOnly, Me.Text)
                    NewVMJoinADDomainName.Select()
                    Exit Sub
                End If
            Next
            If NewVMJoinOrgUnit.Text.length < 1 Then
                MsgBox("Please supply an Active Directory Organizational Unit", vbOKOnly, Me.Text)
                NewVMJoinOrgUnit.Select()
                Exit Sub
            End If
            ' The equals sign is absent from this list, unlike the domain list, so text such as
            ' OU=Hosts,DC=example,DC=com passes. A space anywhere in the OU is still rejected.
            Dim invalidCharsOU As String = "@#$%&*!?_/\|^[]{}<>+(){} '"""
            For i as Integer = 0 To invalidCharsOU.length-1
                Dim char1 as Char = invalidCharsOU(i)
                If NewVMJoinOrgUnit.Text.contains(char1) Then
                    MsgBox("The Active Directory Organizational Unit cannot contain spaces or the following characters: @#$%&*!?_/\|^[]{}<>+(){}'""", vbOKOnly, Me.Text)
                    NewVMJoinOrgUnit.Select()
                    Exit Sub
                End If
            Next
            If NewVMJoinADUser.Text.length < 1 Then
                MsgBox("Please supply an Active Directory AD User", vbOKOnly, Me.Text)
                NewVMJoinADUser.Select()
                Exit Sub
            End If
            If NewVMJoinADUserPwd.Text.length < 8 Then
                MsgBox("Please supply an Active Directory AD User Password with eight or more characters", vbOKOnly, Me.Text)
                NewVMJoinADUserPwd.Select()
                Exit Sub
            End If
            ' The AD user password follows the same length, character and complexity rules as the
            ' local admin password above.
            Dim invalidCharsADU As String = "/\|^[]{}<>+=(){} '"""
            For i as Integer = 0 To invalidCharsADU.length-1
                Dim char2 as Char = invalidCharsADU(i)
                If NewVMJoinADUserPwd.Text.contains(char2) Then
                    MsgBox("The Active Directory AD User Password cannot contain spaces or the following characters: /\|^[]{}<>+=(){}'""", vbOKOnly, Me.Text)
                    NewVMJoinADUserPwd.Select()
                    Exit Sub
                End If
            Next 
            If (NewVMJoinADUserPwd.Text.contains("""") Or NewVMJoinADUserPwd.Text.contains("'")) Then
                MsgBox("The Active Directory AD User Password cannot contain single or double quotes", vbOKOnly, Me.Text)
                NewVMJoinADUserPwd.Select()
                Exit Sub
            End If
            If Form1.Complexpwd(NewVMJoinADUserPwd.Text) = "False" Then
                MsgBox("The Active Directory AD User Password must contain characters from each of the following categories. One upper case letter, One lower case letter, A number, One special character.", vbOKOnly, Me.Text)
                NewVMJoinADUserPwd.Select()
                Exit Sub

            End If
        End If
        ' With Entra ID chosen, the domain name box holds the DNS suffix (the Entra handler
        ' renames its label). It is checked only for forbidden characters, so it may be left
        ' empty.
        If NewVMJoinEntraID.Checked = valid Then
            Dim invalidChars As String = "@#$%&*!?_/\|^[]{}<>+=(){}' """
            For i as Integer = 0 To invalidchars.length-1
                Dim c as Char = invalidchars(i)
                If NewVMJoinADDomainName.Text.contains(c) Then
                    MsgBox("The DNS Suffix cannot contain spaces or the following characters: @#$%&*!?_/\|^[]{}<>+=(){}'""", vbOKOnly, Me.Text)
                    NewVMJoinADDomainName.Select()
                    Exit Sub
                End If
            Next
        End If
        ' When joining a host pool, a pool must be picked from the list that the host pool
        ' checkbox handler filled.
        If VSSJoinAVDHostPool.Checked = valid Then
            If VSSAVDHostPools.Text.length < 1 Then
                MsgBox("Please Select an AVD Host Pool", vbOKOnly, Me.Text)
                VSSAVDHostPools.Select()
                Exit Sub
            End If
        End If

        ' Setting DialogResult to OK before Close makes ShowDialog return OK to the caller. Every
        ' failed check above leaves it unset.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub NewVSCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NewVSCancel.Click
        ' Cancel lets the caller tell an abandoned dialog from one that passed validation.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub NewVSVMSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NewVSVMSize.SelectedIndexChanged
        'Change Cursor to 'waiting'
        Me.Cursor = Cursors.WaitCursor
        'Reset Displayed values
        NewVMCores.Text = ""
        NewVMmem.Text = ""
        NewVMOSDiskSize.Text = ""
        NewVMResDiskSize.Text = ""
        NewVMIOPS.Text=""
        NewVSSXLNIC.Checked = False 
        NewVSSXLNIC.Enabled = False 
        ' Finds the size whose Name matches the selection in Form1's cached size list and shows
        ' its figures divided by 1024. For example, a MaxResourceVolumeMB of 65536 shows 64. If no
        ' entry matches, the fields stay blank from the reset above.
        For Each vm In Form1.vmsizes
            If vm.Members("Name").Value = NewVSVMSize.Text Then
                NewVMCores.Text = vm.Members("vCPUs").Value
                NewVMmem.Text = vm.Members("MemoryGB").Value
                NewVMOSDiskSize.Text = vm.Members("CachedDiskBytes").Value / 1024
                NewVMResDiskSize.Text = vm.Members("MaxResourceVolumeMB").Value / 1024
                NewVMnvmeDiskSize.Text = vm.Members("NvmeDiskSizeInMiB").Value/1024
                NewVMIOPS.Text = vm.Members("IOPS").Value

                ' "SCSI,NVMe" and "NVMe" both show NVMe, and an empty value shows SCSI. Any other
                ' value leaves the previous controller text in place.
                Select Case vm.Members("DiskControllerTypes").Value
                    Case "SCSI"
                        NewVSSDISKC.text = "SCSI"
                    Case "SCSI,NVMe" 
                        NewVSSDISKC.text = "NVMe"
                    Case "NVMe" 
                        NewVSSDISKC.text = "NVMe"
                    Case ""
                        NewVSSDISKC.text = "SCSI"
                End Select 
                ' The XLNIC box is set and enabled only for sizes whose XLNIC value is true.
                ' Otherwise it keeps the unchecked, disabled state from the reset.
                if vm.Members("XLNIC").Value then 
                    NewVSSXLNIC.checked = vm.Members("XLNIC").Value 
                    NewVSSXLNIC.Enabled = True 
                End If
            End If
        Next
        Me.Cursor = Cursors.Default
        Exit Sub
    End Sub

    Private Sub NewVMImageSource_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NewVMImageSource.SelectedIndexChanged
        ' The OS state is reset with its visibility, so the OK checks never read the state of
        ' the source chosen before.
        NewVMImageVersion.Visible = false
        NewVMImageVersion.Text = ""
        ' The name limit goes back to 15 and the name is cleared, because a Specialized Compute
        ' Gallery definition may have lowered the limit to 11.
        NewVSName.MaxLength  = 15
        NewVMAzurePublisher.Visible = false
        NewVMAzureOffer.Visible = false
        NewVMAzureSKU.Visible = false
        NewVMAzureSKUVersion.Visible = false
        AzGallRG.Visible = false
        NewVSName.Text = ""
        Select Case NewVMImageSource.Text
            Case "Azure Gallery"
                ' Gallery sources allow up to 1000 instances. The Managed Image branch lowers this
                ' to 600.
                NewVSInstances.Maximum = 1000
                NewVMAzurePublisher.Visible = True
                NewVMSource.Visible = False
                'Reenable all VM Size support options as defaults for an Image Gallery image are assumed for now
                NewVMLocalAdmin.Enabled = True
                NewVMLocalPwd.Enabled = True
                NewVMJoinADDomain.Enabled = True
                NewVMOSDiskType.Enabled = True
                NewVSEphDiskLoc.Enabled = True
                'Get list of Image Publisher
                NewVMAzurePublisher.Items.Clear()

                ' Only these two publishers are offered, and the publisher handler knows offers
                ' for these two names only.
                NewVMAzurePublisher.Items.Add("microsoftwindowsdesktop")
                NewVMAzurePublisher.Items.Add("microsoftwindowsserver")
                ' Reopens the security type choice, which the Managed Image and Compute Gallery
                ' branches lock.
                If Form1.LicValid = "True" Then
                    NewVSSecType.Enabled = True
                    NewVSSecType.SelectedIndex = -1
                End If
            Case "Compute Gallery"
                NewVSInstances.Maximum = 1000
                NewVMAzurePublisher.Visible = True
                NewVMSource.Visible = False
                'Reenable all VM Size support options as defaults for an Image Gallery image are assumed for now
                NewVMLocalAdmin.Enabled = True
                NewVMLocalPwd.Enabled = True
                NewVMJoinADDomain.Enabled = True
                NewVMOSDiskType.Enabled = True
                NewVSEphDiskLoc.Enabled = True
                ' For Compute Gallery the security type stays locked, because the offer handler
                ' sets it from the image definition.
                NewVSSecType.Enabled = False
                'Get list of Image Publisher
                NewVMAzurePublisher.Items.Clear()
                Try
                    ' Each gallery is added as a pair of gallery name and resource group.
                    ' DisplayMember "Key" shows the name, and the publisher handler reads the pair
                    ' back from SelectedItem.
                    Form1.PS.AddScript("Get-AzGallery")
                    Dim PSOutput As Collection(Of PSObject) = Form1.PS.Invoke
                    Form1.PS.Commands.Clear()

                    For Each vm In PSOutput
                        NewVMAzurePublisher.Items.Add(New KeyValuePair(Of String, String)(vm.members("Name").value, vm.members("ResourceGroupName").value))
                    Next
                    NewVMAzurePublisher.DisplayMember = "Key"

                    NewVMAzurePublisher.Visible = True
                    PSOutput = Nothing
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try


            Case "Managed Image"
                NewVSInstances.Maximum = 600
                ' Managed images are fixed at the Standard security type.
                NewVSSecType.Enabled = False
                NewVSSecType.Text = "Standard"
                'Reenable all VM Size support options as defaults for an Managed Image based VM are undefined
                NewVMLocalAdmin.Enabled = True
                NewVMLocalPwd.Enabled = True
                NewVMJoinADDomain.Enabled = True
                NewVMOSDiskType.Enabled = True
                NewVSEphDiskLoc.Enabled = True
                NewVSName.Enabled = True
                NewVMAzurePublisher.Visible = False
                NewVMAzureOffer.Visible = false
                NewVMAzureSKU.Visible = false

                'Get list of Managed Images
                Try
                    NewVMSource.Items.Clear()

                    ' Lists the images in Form1's master resource group, sorted by name in
                    ' descending order.
                    Form1.PS.AddScript("Get-AzImage -resourcegroupname " + PSQuote(Form1.strMasterRG) + " | sort-object -Property name -descending")
                    Dim PSOutput As Collection(Of PSObject) = Form1.PS.Invoke
                    Form1.PS.Commands.Clear()

                    For Each vm In PSOutput
                        NewVMSource.Items.Add(vm.members("Name").value)
                    Next
                    NewVMSource.Visible = True
                    PSOutput = Nothing
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try

        End Select

    End Sub

    Private Sub NewVMAzurePublisher_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NewVMAzurePublisher.SelectedIndexChanged
        NewVMAzureOffer.Visible = false
        NewVMAzureSKU.Visible = false
        ' A new publisher hides the offer and SKU levels and the gallery resource group until they
        ' are refilled below. It also re-enables the prefix that a Specialized definition had
        ' disabled.
        AzGallRG.Visible = false
        'Re-enable VM name prefix if disabled due to Specialized source
        NewVSVMNamePrefix.enabled = true

        Select Case NewVMImageSource.Text
            Case "Azure Gallery"
                NewVMImageVersion.Visible = false
                Try
                    NewVMAzureOffer.Items.Clear()
                    NewVMAzureSKU.Items.Clear()
                    ' Choosing microsoftwindowsserver selects its only offer at once, which fires
                    ' the offer handler without further user action.
                    Select Case NewVMAzurePublisher.Text
                        Case "microsoftwindowsserver"
                            NewVMAzureOffer.Items.Add("windowsserver")
                            NewVMAzureOffer.SelectedItem = ("windowsserver")
                        Case "microsoftwindowsdesktop"
                            NewVMAzureOffer.Items.Add("office-365")
                            NewVMAzureOffer.Items.Add("windows-10")
                            NewVMAzureOffer.Items.Add("windows-11")
                    End Select
                    NewVMAzureOffer.Visible = True
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try

            Case "Compute Gallery"
                NewVMImageVersion.Visible = false
                'Get list of Image Offers
                'Clear Existing values
                NewVMAzureOffer.Items.Clear()
                NewVMAzureSKU.Items.Clear()
                'Get selected item in NewVMAzurePublisher (Gallery name)
                Dim deSelected As KeyValuePair(Of String, String) = NewVMAzurePublisher.SelectedItem
                azGallery = deSelected.Key
                azGalleryRG = deSelected.Value
                AzGallRG.Text = azGalleryRG
                AzGallRG.Visible=True
                Try
                    ' The gallery's image definitions become the offer list. Selecting one runs
                    ' the Compute Gallery branch of the offer handler.
                    Form1.PS.AddScript("Get-AzGalleryImageDefinition -GalleryName " + PSQuote(azGallery) + " -ResourceGroupName " + PSQuote(azGalleryRG))
                    Dim PSOutput As Collection(Of PSObject) = Form1.PS.Invoke
                    Form1.PS.Commands.Clear()

                    For Each vm In PSOutput
                        NewVMAzureOffer.Items.Add(vm.members("Name").value)
                    Next
                    NewVMAzureOffer.Visible = True
                    PSOutput = Nothing
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try

        End Select


    End Sub
    Private Sub NewVMAzureOffer_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NewVMAzureOffer.SelectedIndexChanged
        NewVMAzureSKU.Visible = False
        NewVMAzureSKUVersion.Visible = false

        Select Case NewVMImageSource.Text
            Case "Azure Gallery"
                NewVMImageVersion.Visible = false
                'Get list of Image SKUs
                Try
                    NewVMAzureSKU.Items.Clear()
                    ' Keeps only SKUs that start with win11 or end with g2. For example,
                    ' 2022-datacenter-g2 is kept and 2022-datacenter is dropped.
                    Form1.PS.AddScript("Get-AzVMImagesku -Location " + PSQuote(Form1.strLocation) + " -Publishername " + PSQuote(NewVMAzurePublisher.Text) + " -Offer " + PSQuote(NewVMAzureOffer.Text) + " | where-object {$_.skus.startswith('win11') -or $_.skus.endswith('g2')}")
                    Dim PSOutput As Collection(Of PSObject) = Form1.PS.Invoke
                    Form1.PS.Commands.Clear()

                    For Each vm In PSOutput
                        NewVMAzureSKU.Items.Add(vm.members("skus").value)
                    Next
                    NewVMAzureSKU.Visible = True
                    PSOutput = Nothing
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try

            Case "Compute Gallery"
                NewVMImageVersion.Visible = false
                'Pre-select SecType value based on IMDef (SecType currently void in PS), populate VM Sizes with appropriate list
                'Get IMdef for SelectionChangedEvent - compensation for no SecType in PS
                Try
                    azgalleryimdef = NewVMAzureOffer.Text
                    NewVMAzureSKU.Items.Clear()
                    ' Image versions are sorted by name in descending order, and only those with
                    ' provisioning state Succeeded are kept. Their names fill the SKU list, which
                    ' is why the SKU handler does nothing for this source.
                    Form1.PS.AddScript("Get-AzGalleryImageVersion -ResourceGroupName " + PSQuote(azGalleryRG) + " -GalleryName " + PSQuote(azGallery) + " -GalleryImageDefinitionName " + PSQuote(NewVMAzureOffer.Text) + " | Sort-Object -Property name -Descending | Where-Object{$_.ProvisioningState -eq 'Succeeded'}")
                    Dim PSOutput As Collection(Of PSObject) = Form1.PS.Invoke
                    Form1.PS.Commands.Clear()
                    For Each vm In PSOutput
                        NewVMAzureSKU.Items.Add(vm.members("Name").value)
                    Next
                    ' Reads the SecurityType feature of the selected definition, which sets the
                    ' locked security type below.
                    Form1.PS.AddScript("Get-AzGalleryImageDefinition -GalleryName " + PSQuote(azGallery) + " -ResourceGroupName " + PSQuote(azGalleryRG) + " -name " + PSQuote(azgalleryimdef) + " | Select -ExpandProperty Features | Where-Object {$_.Name -eq 'SecurityType'}")
                    PSOutput = Form1.PS.Invoke
                    Form1.PS.Commands.Clear()
                    ' A definition without a SecurityType feature, or with the value None, maps
                    ' to Standard, because the list only offers Standard and TrustedLaunch.
                    If PSOutput.Count = 0 OrElse PSOutput(0).Members("Value").Value = "None" Then
                        NewVSSecType.Text = "Standard"
                    Else
                        ' Any value other than None is shown as it stands, for example
                        ' TrustedLaunch.
                        NewVSSecType.Text = PSOutput(0).Members("Value").Value.ToString
                    End If
                    NewVSSecType.Enabled = False
                    Form1.PS.AddScript("Get-AzGalleryImageDefinition -GalleryName " + PSQuote(azGallery) + " -ResourceGroupName " + PSQuote(azGalleryRG) + " -name " + PSQuote(azgalleryimdef))
                    PSOutput = Form1.PS.Invoke
                    Form1.PS.Commands.Clear()
                    ' The OS state comes from the first definition returned. Any exception in this
                    ' block, including one from an empty result, is caught without a message.
                    NewVMImageVersion.Text = PSOutput(0).Members("OsState").Value.ToString
                    NewVMImageVersion.Visible=True
                    NewVMAzureSKU.Visible = True
                    ' Generalized enables the prefix and allows 15-character names. Any other
                    ' state disables the prefix and caps the name at 11, so a Specialized
                    ' definition limits the scale set name to 11 characters.
                    If NewVMImageVersion.Text = "Generalized" Then
                        NewVSVMNamePrefix.enabled = true
                        NewVSName.MaxLength = 15
                    Else
                        NewVSVMNamePrefix.enabled = false
                        NewVSName.MaxLength = 11
                    End If
                    PSOutput = Nothing
                Catch ex As Exception      
                End Try    

        End Select
        ' Runs after either branch. Local admin boxes follow the OS state text for any source,
        ' under the same condition the OK handler uses to skip credential checks.
        If LCase(NewVMImageVersion.text) = "specialized" then
            NewVMLocalAdmin.Enabled = False
            NewVMLocalPwd.Enabled = False
        Else
            NewVMLocalAdmin.Enabled = True
            NewVMLocalPwd.Enabled = True
        End If


    End Sub

    Private Sub NewVMOSDiskType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NewVMOSDiskType.SelectedIndexChanged
        'Reset Displayed values
        NewVMCores.Text = ""
        NewVMmem.Text = ""
        NewVMOSDiskSize.Text = ""
        NewVMResDiskSize.Text = ""
        NewVMIOPS.Text = ""
        ' Clearing the storage type and placement can fire their own handlers, which refill the
        ' size list. The size list is cleared after these resets so that it stays empty until a
        ' real choice is made.
        NewVMPersistDiskType.Text = ""
        NewVSSXLNIC.Checked = False 
        NewVSSXLNIC.Enabled = False 

        'refresh VM Size list with options based on OS Disk Type
        NewVMPersistDiskType.SelectedIndex = -1
        NewVSEphDiskLoc.SelectedIndex = -1
        NewVSVMSize.Items.Clear()
        ' Only the follow-up control for the chosen disk type is shown, and it is left unselected,
        ' so picking any item fires its handler to build the size list.
        Select Case NewVMOSDiskType.Text
            Case "Persistent"
                NewVSEphDiskLoc.Visible = False
                NewVMPersistDiskType.Visible = True
                NewVMPersistDiskType.SelectedIndex = -1
            Case "Ephemeral"
                NewVMPersistDiskType.Visible = False
                NewVSEphDiskLoc.Visible = True
                NewVSEphDiskLoc.SelectedIndex = -1
        End Select
    End Sub

    Private Sub NewVMPersistDiskType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NewVMPersistDiskType.SelectedIndexChanged
        Me.Cursor = Cursors.WaitCursor
        'Reset Displayed values
        NewVMCores.Text = ""
        NewVMmem.Text = ""
        NewVMOSDiskSize.Text = ""
        NewVMResDiskSize.Text = ""
        NewVMIOPS.Text = ""
        NewVSSXLNIC.Checked = False 
        NewVSSXLNIC.Enabled = False 
        NewVSVMSize.Items.Clear()
        ' Premium_LRS keeps sizes whose PremiumIO is "True" and whose HyperVGenerations contain
        ' V2. Every other storage type keeps V2 sizes only.
        Select Case NewVMPersistDiskType.Text
            Case "Premium_LRS"
                Try
                    For Each vm In Form1.vmsizes
                        If vm.Members("PremiumIO").Value = "True" Then
                            If vm.Members("HyperVGenerations").Value.ToString().contains("V2") Then
                                NewVSVMSize.Items.Add(vm.Members("Name").Value)
                            End If
                        End If
                    Next
                    ' A missing DefaultVM, or a stored name that is not in the list, leaves
                    ' nothing selected.
                    NewVSVMSize.SelectedItem = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultVM", Nothing)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
            Case Else
                Try
                    For Each vm In Form1.vmsizes
                        If vm.Members("HyperVGenerations").Value.ToString().contains("V2") Then
                            NewVSVMSize.Items.Add(vm.Members("Name").Value)
                        End If
                    Next
                    ' Preselects the DefaultVM value from the user's registry config. A match
                    ' fires the size handler and fills in the details.
                    NewVSVMSize.SelectedItem = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultVM", Nothing)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
        End Select
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub NewVSEphDiskLoc_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NewVSEphDiskLoc.SelectedIndexChanged
        Me.Cursor = Cursors.WaitCursor
        'Reset Displayed values
        NewVMCores.Text = ""
        NewVMmem.Text = ""
        NewVMOSDiskSize.Text = ""
        NewVMResDiskSize.Text = ""
        NewVMIOPS.Text = ""
        NewVSSXLNIC.Checked = False 
        NewVSSXLNIC.Enabled = False 
        NewVSVMSize.Items.Clear()
        ' Each placement keeps sizes that support ephemeral OS disks, list that placement, include
        ' V2, and have their placement size field above 127999. For example, a MaxResourceVolumeMB
        ' of 128000 qualifies for ResourceDisk, while 127999 does not. With nothing selected, no
        ' case matches and the list stays empty.
        Select Case NewVSEphDiskLoc.SelectedItem
            Case "CacheDisk"
                Try
                    For Each vm In Form1.vmsizes
                        If vm.Members("EphemeralOSDiskSupported").Value = "True" AndAlso vm.Members("CachedDiskBytes").Value > 127999 Then
                            If vm.Members("SupportedEphemeralOSDiskPlacements").Value.ToString().contains("CacheDisk") Then
                                If vm.Members("HyperVGenerations").Value.ToString().contains("V2") Then
                                    NewVSVMSize.Items.Add(vm.Members("Name").Value)
                                End If
                            End If
                        End If
                    Next
                    NewVSVMSize.SelectedItem = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultVM", Nothing)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
            Case "ResourceDisk"
                Try
                    For Each vm In Form1.vmsizes
                        If vm.Members("EphemeralOSDiskSupported").Value = "True" AndAlso vm.Members("MaxResourceVolumeMB").Value > 127999 Then
                            If vm.Members("SupportedEphemeralOSDiskPlacements").Value.ToString().contains("ResourceDisk") Then
                                If vm.Members("HyperVGenerations").Value.ToString().contains("V2") Then
                                    NewVSVMSize.Items.Add(vm.Members("Name").Value)
                                End If
                            End If
                        End If
                    Next
                    NewVSVMSize.SelectedItem = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultVM", Nothing)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
            Case "NvmeDisk"
                Try
                    For Each vm In Form1.vmsizes
                        If vm.Members("EphemeralOSDiskSupported").Value = "True" AndAlso vm.Members("NvmeDiskSizeInMiB").Value > 127999 Then
                            If vm.Members("SupportedEphemeralOSDiskPlacements").Value.ToString().contains("NvmeDisk") Then
                                If vm.Members("HyperVGenerations").Value.ToString().contains("V2") Then
                                    NewVSVMSize.Items.Add(vm.Members("Name").Value)
                                End If
                            End If
                        End If
                    Next
                    NewVSVMSize.SelectedItem = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultVM", Nothing)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try

        End Select
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub NewVSVirtNetwork_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NewVSVirtNetwork.SelectedIndexChanged
        NewVSVirtSubnet.Items.Clear()
        Try
            ' Each subnet appears as its name, a hyphen, and its first address prefix, for example
            ' default- followed by that prefix.
            Form1.PS.AddScript("Get-AzVirtualNetwork -Name " + PSQuote(NewVSVirtNetwork.Text) + " | Select-Object -ExpandProperty subnets")
            Dim PSOutput As Collection(Of PSObject) = Form1.PS.Invoke
            Form1.PS.Commands.Clear()

            For Each subnet In PSOutput
                NewVSVirtSubnet.Items.Add(subnet.Members("Name").Value.ToString + "-" + subnet.Members("AddressPrefix").Value(0))
            Next
            PSOutput = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    Private Sub NewVMJoinDomain_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    'Add User and Pwd requirement based on Check Event - dynamically enable / disable control based on Checked
    Private Sub NewVMJoinADDomain_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NewVMJoinADDomain.CheckedChanged
        ' The same handler serves both modes and branches on the caption. In create mode it
        ' unlocks and fills the AD fields; in modify mode it unlocks only what the existing set
        ' does not already have.
        Dim valid As Boolean = True 
        Select Case NewVMJoinADDomain.Checked 
            Case valid
                If Me.Text = "Create Scale Set" Then 
                    ' Unchecking Entra ID fires its handler, which in create mode disables and
                    ' clears the domain name and unchecks the host pool. The lines after this
                    ' re-enable them, so they must stay after this line.
                    NewVMJoinEntraID.Enabled = false 
                    NewVMJoinEntraID.Checked = False 
                    NewVMJoinADDomainName.Enabled = true 
                    NewVMJoinOrgUnit.Enabled = true 
                    ' A non-empty managed identity resource ID on Form1 is needed before the host
                    ' pool can be joined. Without it, Entra ID stays disabled too.
                    If Form1.strUMIResourceID.length > 0 Then 
                        VSSJoinAVDHostPool.Enabled = True 
                    Else 
                        VSSJoinAVDHostPool.Enabled = False 
                        NewVMJoinEntraID.Enabled = False 
                    End If
                    NewVMJoinADUser.Enabled = true 
                    NewVMJoinADUserPwd.Enabled = true 
                    Try 
                        ' Fills the domain, OU and admin from the DefaultDomain, DefaultOU and
                        ' DefaultADAdmin registry values when present. Any registry error is
                        ' ignored and leaves the fields as they were.
                        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultDomain", Nothing) <> Nothing Then NewVMJoinADDomainName.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultDomain", Nothing).ToString
                        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultOU", Nothing) <> Nothing Then NewVMJoinOrgUnit.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultOU", Nothing).ToString
                        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultADAdmin", Nothing) <> Nothing Then NewVMJoinADUser.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultADAdmin", Nothing).ToString
                    Catch ex As Exception
                    End Try

                End If
                If Me.Text = "Modify Scale Set" Then 
                    NewVMJoinEntraID.Enabled = false 
                    NewVMJoinEntraID.Checked = False 
                    ' When Form1 shows N/A for the set's domain, the name and OU become editable
                    ' and are filled from the defaults. Otherwise the existing values stay locked,
                    ' while the user and password are enabled in both cases.
                    If Form1.VSSJoinADDomainName.Text = "N/A" Then     
                        Try 
                            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultDomain", Nothing) <> Nothing Then NewVMJoinADDomainName.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultDomain", Nothing).ToString
                            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultOU", Nothing) <> Nothing Then NewVMJoinOrgUnit.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultOU", Nothing).ToString
                            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultADAdmin", Nothing) <> Nothing Then NewVMJoinADUser.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DefaultADAdmin", Nothing).ToString
                        Catch ex As Exception
                        End Try 
                        NewVMJoinADDomainName.Enabled = True 
                        NewVMJoinOrgUnit.Enabled = True 
                    End If
                    NewVMJoinADUser.Enabled = True 
                    NewVMJoinADUserPwd.Enabled = True 
                    ' In modify mode the host pool can be joined only when the set has none yet
                    ' and a managed identity is configured.
                    If Form1.VSSWVDHostPool.Text = "N/A" AndAlso Form1.strUMIResourceID.length > 0 Then 
                        VSSJoinAVDHostPool.Enabled = True 
                    End If
                End If
            Case else
                ' Unchecking in create mode clears every AD field. Unchecking the host pool fires
                ' its handler, which empties and disables the pool list.
                If Me.Text = "Create Scale Set" Then 
                    If Form1.strUMIResourceID.length > 0 Then 
                        NewVMJoinEntraID.Enabled = True 
                    End If
                    VSSJoinAVDHostPool.checked = false 
                    VSSJoinAVDHostPool.Enabled = False 
                    VSSDisableAVDLogons.Enabled = False 
                    VSSDisableAVDLogons.CheckState = False 
                    NewVMJoinADDomainName.Enabled = false 
                    NewVMJoinOrgUnit.Enabled = false 
                    NewVMJoinADUser.Enabled = false 
                    NewVMJoinADUserPwd.Enabled = false 
                    NewVMJoinADDomainName.Text = ""
                    NewVMJoinOrgUnit.Text = ""
                    NewVMJoinADUser.Text = "" 
                    NewVMJoinADUserPwd.Text = ""
                End If
                ' Unchecking in modify mode keeps the name, OU and user text and clears only the
                ' password. The host pool is reset only when the set has none yet.
                If Me.Text = "Modify Scale Set" Then 
                    If Form1.VSSJoinADDomainName.Text = "N/A" AndAlso Form1.strUMIResourceID.length > 0 Then 
                        NewVMJoinEntraID.Enabled = True 
                    End If
                    If Form1.VSSWVDHostPool.Text = "N/A" Then 
                        VSSDisableAVDLogons.Enabled = False 
                        VSSDisableAVDLogons.Checked = False 
                        VSSJoinAVDHostPool.Enabled = False 
                        VSSJoinAVDHostPool.Checked = False 
                    End If
                    NewVMJoinADDomainName.Enabled = false 
                    NewVMJoinOrgUnit.Enabled = false 
                    NewVMJoinADUser.Enabled = false 
                    NewVMJoinADUserPwd.Enabled = false 
                    NewVMJoinADUserPwd.Text = ""
                End If
        End Select

    End Sub

    Private Sub NewVSVirtSubnet_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NewVSVirtSubnet.SelectedIndexChanged
    End Sub

    Private Sub NewVMSource_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NewVMSource.SelectedIndexChanged
        'Get OS Version or selected managed image and validate that it is not a Specialized VM. Display type if not a Generalized VM
        NewVMImageVersion.Visible = False
        If NewVMImageSource.Text = "Managed Image" Then
            ' Reads the OS state of the chosen managed image. Indexing the first result assumes
            ' the image is found in Form1's master resource group.
            Form1.PS.AddScript("Get-AzImage -ResourceGroupName " + PSQuote(Form1.strMasterRG) + " -ImageName " + PSQuote(NewVMSource.Text) + " | select -ExpandProperty storageprofile | select -ExpandProperty osdisk | select osstate")
            Dim PSOutput As Collection(Of PSObject) = Form1.PS.Invoke
            Form1.PS.Commands.Clear()
            NewVMImageVersion.Text = PSOutput(0).Members("OsState").Value.ToString
            NewVMImageVersion.Visible = True
            PSOutput = Nothing
        End If
    End Sub


    Private Sub NewVSUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NewVSUpdate.Click
        Dim valid As Boolean = True
        'check for required fields for current config
        'if Join Active Directory Domain is checked (selected option in dropdown = "Join Existing Domain"), make sure there is a name, AD User and PWD provided
        If NewVMJoinADDomain.Checked = valid Then
            If NewVMJoinADDomainName.Text.length < 5 Then
                MsgBox("Please supply an Active Directory Domain Name", vbOKOnly, Me.Text)
                NewVMJoinADDomainName.Select()
                Exit Sub
            End If
            ' Unlike the create path, this list omits the space and quote marks, so only the
            ' characters listed here are refused.
            Dim invalidChars As String = "@#$%&*!?_/\|^[]{}<>+=(){}"
            For i as Integer = 0 To invalidchars.length-1
                Dim c as Char = invalidchars(i)
                If NewVMJoinADDomainName.Text.contains(c) Then
                    MsgBox("The Active Directory Domain Name cannot contain the following characters: @#$%&*!?_/\|^[]{}<>+=(){}", vbOKOnly, Me.Text)
                    NewVMJoinADDomainName.Select()
                    Exit Sub
                End If
            Next
            If NewVMJoinOrgUnit.Text.length < 1 Then
                MsgBox("Please supply an Active Directory Organizational Unit", vbOKOnly, Me.Text)
                NewVMJoinOrgUnit.Select()
                Exit Sub
            End If
            If NewVMJoinADUser.Text.length < 1 Then
                MsgBox("Please supply an Active Directory AD User", vbOKOnly, Me.Text)
                NewVMJoinADUser.Select()
                Exit Sub
            End If
            If NewVMJoinADUserPwd.Text.length < 8 Then
                MsgBox("Please supply an Active Directory AD User Password with eight or more characters", vbOKOnly, Me.Text)
                NewVMJoinADUserPwd.Select()
                Exit Sub
            End If
            Dim invalidCharsADU As String = "/\|^[]{}<>+=(){}"
            For i as Integer = 0 To invalidCharsADU.length-1
                Dim char2 as Char = invalidCharsADU(i)
                If NewVMJoinADUserPwd.Text.contains(char2) Then
                    MsgBox("The Active Directory AD User Password cannot contain the following characters: /\|^[]{}<>+=(){}", vbOKOnly, Me.Text)
                    NewVMJoinADUserPwd.Select()
                    Exit Sub
                End If
            Next 
            If (NewVMJoinADUserPwd.Text.contains("""") Or NewVMJoinADUserPwd.Text.contains("'")) Then
                MsgBox("The Active Directory AD User Password cannot contain single or double quotes", vbOKOnly, Me.Text)
                NewVMJoinADUserPwd.Select()
                Exit Sub
            End If
            If Form1.Complexpwd(NewVMJoinADUserPwd.Text) = "False" Then
                MsgBox("The Active Directory AD User Password must contain characters from each of the following categories. One upper case letter, One lower case letter, A number, One special character.", vbOKOnly, Me.Text)
                NewVMJoinADUserPwd.Select()
                Exit Sub
            End If
        End If
        'Verify if Join AVD Host Pool is checked (selected option in dropdown = "Join an existing AVD Host Pool") if make sure that a hostpool is selected, Directory password is entered, and check join domain
        If VSSAVDHostPools.Text.length < 1 And VSSJoinAVDHostPool.Checked = True Then
            MsgBox("Please supply an AVD Host Pool", vbOKOnly, Me.Text)
            VSSAVDHostPools.Select()
            Exit Sub
        End If
        ' Without Entra ID, a host pool needs AD credentials. Checking the domain box fires its
        ' handler, which enables the AD boxes (and in modify mode may fill defaults) before focus
        ' moves to the missing field.
        If NewVMJoinEntraID.Checked = False Then
            'verify that if a host pool is selected, a AD Domain Password is entered
            If VSSJoinAVDHostPool.Checked = True And NewVMJoinADUserPwd.Text.length < 1 Then
                MsgBox("When assigning a Host Pool, you also need to confirm the Active Directory Domain password.", vbOKOnly, Me.Text)
                NewVMJoinADDomain.Checked = True
                NewVMJoinADUserPwd.Select()
                Exit Sub
            End If
            'Verify that if a host pool is selected, that AD User Name is entered
            If VSSJoinAVDHostPool.Checked = True And NewVMJoinADUser.Text.length < 1 Then
                MsgBox("When assigning a Host Pool, you also need to confirm the Active Directory Domain AD User.", vbOKOnly, Me.Text)
                NewVMJoinADDomain.Checked = True
                NewVMJoinADUser.Select()
                Exit Sub
            End If
        End If
        'Verify if we can come up with a valid VM Size Recommendation
        Select Case NewVMImageSource.Text
            Case "Azure Gallery"
                If (NewVMAzurePublisher.Text.length < 1 Or NewVMAzureOffer.Text.length < 1 Or NewVMAzureSKU.Text.length < 1 Or NewVMAzureSKUVersion.Text.length < 1) Then
                    MsgBox("Please select values for the Azure Gallery source image", vbOKOnly, Me.Text)
                    NewVMAzurePublisher.Select()
                    Exit Sub
                End If
            Case "Managed Image"
                If NewVMSource.Text.length < 1 Then
                    MsgBox("Please select a Managed Image", vbOKOnly, Me.Text)
                    NewVMSource.Select()
                    Exit Sub
                End If
            Case "Compute Gallery"
                If (NewVMAzurePublisher.Text.length < 1 Or NewVMAzureOffer.Text.length < 1 Or NewVMAzureSKU.Text.length < 1) Then
                    MsgBox("Please select values for the Compute Gallery source image", vbOKOnly, Me.Text)
                    NewVMAzurePublisher.Select()
                    Exit Sub
                End If
        End Select


        ' Only reached when every check passed, so ShowDialog returns OK to the caller.
        DialogResult = DialogResult.OK
        Close()
        Exit Sub
    End Sub


    'Make sure that there is an AVD Host Pool name available
    Private Sub VSSJoinAVDHostPool_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles VSSJoinAVDHostPool.CheckedChanged
        ' Checking asks for a join method, loads the pools, and then decides by mode whether they
        ' can be changed. Unchecking clears and locks them.
        Dim valid As Boolean = True
        Select Case VSSJoinAVDHostPool.Checked
            Case valid
                'Verify that an option to join a domain is selected if joining an AVD Host Pool, else clear selection and exit sub
                If NewVMJoinADDomain.Checked = False And NewVMJoinEntraID.Checked = False Then
                    MsgBox("You must choose to join an Active Directory Domain (and update the password), or join Entra ID before selecting Join AVD Host Pool.", 0, "Join AVD Host Pool")
                    VSSJoinAVDHostPool.Checked = False
                    Exit Sub
                End If
                'Get list of AVD Host Pools 
                VSSAVDHostPools.Items.Clear()
                VSSAVDHostPools.Enabled = True
                Try
                    ' Pools come from Form1's AVD resource group. A query error shows a message
                    ' but still leaves the list enabled.
                    Form1.PS.AddScript("Get-AzWvdHostPool -ResourceGroupName " + PSQuote(Form1.strWVDRG))
                    Dim PSOutput As Collection(Of PSObject) = Form1.PS.Invoke
                    Form1.PS.Commands.Clear()
                    For Each vm In PSOutput
                        VSSAVDHostPools.Items.Add(vm.Members("Name").Value.ToString)
                    Next
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
                If Me.text = "Create Scale Set" Then
                    VSSAVDHostPools.Enabled = True 
                    VSSDisableAVDLogons.Enabled = True 
                End If

                If Me.text = "Modify Scale Set" Then 
                    ' A set that already has a pool keeps it: the list and the disable-logons box
                    ' are locked even though the list was just refilled.
                    If Form1.VSSWVDHostPool.Text <> "N/A" Then 
                        VSSAVDHostPools.Enabled = False 
                        VSSDisableAVDLogons.Enabled = False 
                    Else
                        VSSAVDHostPools.Enabled = True 
                        VSSDisableAVDLogons.Enabled = True 
                    End If
                End If
                Exit Sub
            Case else
                ' Clears the pools and locks the disable-logons option together with the list.
                VSSAVDHostPools.Items.Clear() 
                VSSAVDHostPools.Enabled = False 
                VSSDisableAVDLogons.Enabled = False 
                VSSDisableAVDLogons.CheckState = False 

                Exit Sub
        End Select

    End Sub

    Private Sub Label25_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub NewVMAzureSKU_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NewVMAzureSKU.SelectedIndexChanged
        'get available versions - used in Powershell VM Create
        If NewVMImageSource.Text = "Azure Gallery" Then
            Try
                ' Lists the image versions for the chosen publisher, offer and SKU at Form1's
                ' location, newest version first.
                Form1.PS.AddScript("Get-AzVMImage -Location " + PSQuote(Form1.strLocation) + " -PublisherName " + PSQuote(NewVMAzurePublisher.Text) + " -Offer " + PSQuote(NewVMAzureOffer.Text) + " -skus " + PSQuote(NewVMAzureSKU.Text) + " | Sort-Object -Property Version -Descending")
                Dim PSOutput As Collection(Of PSObject) = Form1.PS.Invoke
                Form1.PS.Commands.Clear()
                ' No versions empties and hides the version list of the previous SKU.
                If PSOutput.Count = 0 Then
                    MsgBox("There are currently no versions available of this image. Please select another Image.", 0, "Create Virtual Machine")
                    NewVMAzureSKUVersion.Items.Clear()
                    NewVMAzureSKUVersion.Visible = False
                Else
                    NewVMAzureSKUVersion.Items.Clear()
                    For Each vm In PSOutput
                        NewVMAzureSKUVersion.Items.Add(vm.Members("Version").Value.ToString)
                    Next
                    NewVMAzureSKUVersion.Visible = True
                End If
                PSOutput = Nothing
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End If
        Exit Sub
    End Sub

    Private Sub NewVMJoinEntraID_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NewVMJoinEntraID.CheckedChanged
        Dim valid As Boolean = True
        Select Case NewVMJoinEntraID.Checked
            Case valid
                ' With Entra ID the domain name box holds the DNS suffix instead, which the OK
                ' handler checks for forbidden characters.
                LabelJoinDomainName.Text = "DNS Suffix"
                If Me.Text = "Create Scale Set" Then 
                    ' Unchecking the domain box fires its handler's unchecked branch, which clears
                    ' and disables the AD fields. This handler then re-enables only the suffix box
                    ' and clears it.
                    NewVMJoinADDomain.Enabled = false 
                    NewVMJoinADDomain.Checked = false 
                    NewVMJoinADDomainName.Enabled = true 
                    NewVMJoinOrgUnit.Enabled = false 
                    If Form1.strUMIResourceID.length > 0 Then 
                        VSSJoinAVDHostPool.Enabled = True    
                    End If
                    NewVMJoinADUser.Enabled = false 
                    NewVMJoinADUserPwd.Enabled = false 
                    NewVMJoinADDomainName.Text = ""
                    NewVMJoinOrgUnit.Text = ""
                    NewVMJoinADUser.Text = "" 
                    NewVMJoinADUserPwd.Text = ""
                End If
                If Me.Text = "Modify Scale Set" Then 
                    NewVMJoinADDomain.Enabled = false 
                    NewVMJoinADDomain.Checked = false 
                    ' In modify mode the suffix box is editable only when the set has no domain
                    ' recorded. An existing domain value stays shown and locked.
                    If Form1.VSSJoinADDomainName.Text = "N/A" Then 
                        NewVMJoinADDomainName.Enabled = true 
                        NewVMJoinADDomainName.Text = ""
                    End If
                    NewVMJoinOrgUnit.Enabled = false 
                    If Form1.strUMIResourceID.length > 0 Then 
                        VSSJoinAVDHostPool.Enabled = True 
                    End If
                    NewVMJoinADUser.Enabled = false 
                    NewVMJoinADUserPwd.Enabled = false 
                    NewVMJoinOrgUnit.Text = ""
                    NewVMJoinADUser.Text = "" 
                    NewVMJoinADUserPwd.Text = "" 
                    Exit Sub
                End If
            Case else
                ' Restores the domain label. The suffix box is cleared and locked until the domain
                ' box is checked again.
                LabelJoinDomainName.Text = "Domain Name"
                If Me.Text = "Create Scale Set" Then 
                    NewVMJoinADDomain.Enabled = true
                    NewVMJoinADDomainName.Enabled = false 
                    NewVMJoinADDomainName.Text = "" 
                    VSSJoinAVDHostPool.checked = false 
                    VSSJoinAVDHostPool.Enabled = false             
                End If
                If Me.Text = "Modify Scale Set" Then 
                    NewVMJoinADDomain.Enabled = true
                    NewVMJoinADDomainName.Enabled = false 
                    NewVMJoinADDomainName.Text = ""
                    ' A set that already has a host pool keeps its pool settings. Only a set
                    ' without one has its pool options reset.
                    If Form1.VSSWVDHostPool.Text = "N/A" Then 
                        VSSDisableAVDLogons.Enabled = False 
                        VSSDisableAVDLogons.Checked = False 
                        VSSJoinAVDHostPool.Enabled = false 
                        VSSJoinAVDHostPool.checked = false 
                    End If
                End If
                Exit Sub
        End Select
    End Sub

End Class
