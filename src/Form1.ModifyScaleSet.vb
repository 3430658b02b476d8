Imports System.Threading.Thread
Imports System.ComponentModel
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens FormCreateVSS as an update dialog prefilled from the selected scale set, with fields
    ''' that cannot change locked. After OK, it builds one PowerShell statement string, strVMSS,
    ''' that holds an Update-Azvmss call only for each setting that differs, and queues it with
    ''' start-job on PS2. A lower instance count first picks the last instances, then queues their
    ''' removal and the matching session host, AD, Entra and proxy cleanup as separate jobs.
    ''' </summary>
    Private Sub ModifyScaleSet_Click(sender As Object, e As EventArgs) Handles ModifyScaleSet.Click
        currentnode = AZTreeView.SelectedNode
        Dim CurrentScaleSet As String = AZTreeView.SelectedNode.Name
        Dim CurrentTenant As String = AZTreeView.SelectedNode.Tag.ToString()
        Dim TenantID As String = VSSProvStateVal.Text
        Dim OrigTime As DateTime = Date.Now
        ' LicValid is compared as the text "False", so a Compute Gallery scale set can be modified
        ' only when that flag holds some other text.
        If VSImageVal.Text = "Compute Gallery" And LicValid = "False" Then
            MsgBox("You cannot modify a Compute Gallery Scale Set without an AVDManage Plus license.", MsgBoxStyle.OkOnly, "Modify Scale Set")
            Exit Sub
        End If
        Dim VMInstances As Decimal
        Dim CurrentInstancesInitvalue As Decimal
        Dim AddedInstances As Decimal
        Dim RemovedInstances As Decimal
        Dim RemoveVMs As System.Collections.ObjectModel.Collection(Of System.Management.Automation.PSObject)
        Try
            ' The scale set is read again here instead of trusting the labels, so the busy check
            ' and the starting capacity reflect the current state. The script emits PSObjects
            ' carrying ID, Name, ProvisioningState, VMSize and Capacity, and the code below reads
            ' the first one.
            PS.AddScript("$vms=get-azvmss -ResourceGroupName" & Space(1) & strSSRG & Space(1) & "-VMScaleSetName" & Space(1) & "" & CurrentScaleSet & ";" & "foreach ($s in $vms) {New-Object PSObject -Property @{ID=$vms.ID; Name = $vms.Name; ProvisioningState = $vms.ProvisioningState; VMSize=$vms.sku.name ; Capacity=$vms.sku.capacity}}")
            results = PS.Invoke()
            PS.Commands.Clear()
            ' Both states are matched case-insensitively. If the query returned nothing, Item(0)
            ' throws, the Catch below shows the message, and the dialog never opens.
            If LCase(results.Item(0).Members("ProvisioningState").Value.ToString) = "updating" Or LCase(results.Item(0).Members("ProvisioningState").Value.ToString) = "creating" Then
                MsgBox("Scale Set " & CurrentScaleSet & " has a current operation. Please wait.", MsgBoxStyle.OkOnly, "Modify Scale Set")
                RefreshJobs()
                Exit Sub
            End If

            ' NewVSInstances.Value is a Decimal, hence the conversion. VMInstances and
            ' CurrentInstancesInitvalue both keep the starting capacity. Later code compares the
            ' entered count against them to choose between shrinking and growing.
            VMInstances = Convert.ToDecimal(results(0).Members("capacity").Value)
            CurrentInstancesInitvalue = VMInstances


            FormCreateVSS.NewVSInstances.Value = VMInstances

        Catch ex As Exception
            PS.Commands.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try
        ' The Compute Gallery choice is offered only when LicValid is exactly "True".
        If LicValid = "True" Then FormCreateVSS.NewVMImageSource.Items.Add("Compute Gallery")

        FormCreateVSS.Text = "Modify Scale Set"
        FormCreateVSS.NewVSLoc.Text = strLocation
        FormCreateVSS.NewVSRG.Text = strSSRG
        FormCreateVSS.NewVMImageSource.Text = VSImageVal.Text
        FormCreateVSS.NewVSSecType.Text = VSSSecType.Text
        ' Settings that an update cannot change are disabled. The OK button is hidden and the
        ' Update button is shown, so the dialog runs in modify mode.
        FormCreateVSS.NewVSSecType.Enabled = False
        FormCreateVSS.NewVMImageSource.Enabled = False
        FormCreateVSS.NewVSOK.Visible = False
        FormCreateVSS.NewVSOK.Enabled = False
        FormCreateVSS.NewVSUpdate.Visible = True
        FormCreateVSS.NewVSUpdate.Enabled = True
        FormCreateVSS.NewVSVMNamePrefix.Enabled = True
        FormCreateVSS.AzGallRG.Visible = False

        FormCreateVSS.NewVSSecType.Text = VSSSecType.Text
        FormCreateVSS.NewVSSecType.Enabled = False
        ' Only the image version can be edited. For Azure Gallery the publisher, offer and SKU are
        ' shown locked, and the version box is prefilled from VSSVMImageID. Managed Image shows
        ' only the source box.
        Select Case VSImageVal.Text
            Case "Azure Gallery"
                FormCreateVSS.NewVMSource.Visible = False
                FormCreateVSS.NewVMAzurePublisher.Text = VSSIMPublisher.Text
                FormCreateVSS.NewVMAzureOffer.Text = VSSIMOffer.Text
                FormCreateVSS.NewVMAzureSKU.Text = VSSIMSKU.Text
                FormCreateVSS.NewVMAzurePublisher.Enabled = False
                FormCreateVSS.NewVMAzureOffer.Enabled = False
                FormCreateVSS.NewVMAzureSKU.Enabled = False
                FormCreateVSS.NewVMAzureSKUVersion.Enabled = True
                FormCreateVSS.NewVMAzureSKUVersion.Text = VSSVMImageID.Text

            Case "Managed Image"
                FormCreateVSS.NewVMSource.Text = VSSVMImageID.Text
                FormCreateVSS.NewVMAzurePublisher.Visible = False
                FormCreateVSS.NewVMAzureOffer.Visible = False
                FormCreateVSS.NewVMAzureSKU.Visible = False
            Case "Compute Gallery"
                Try
                    ' Looks up the scale set's current gallery image version to find its gallery
                    ' and image definition. If the lookup fails, the Catch shows the error and the
                    ' dialog still opens without gallery fields.
                    PS.AddScript("get-azresource -resourceid " & VMSSIMAGEID.Text & " -ApiVersion 2025-04-01")
                    results = PS.Invoke()
                    PS.Commands.Clear()
                    ' For a ParentResource such as "galleries/G1/images/D1", the split gives index
                    ' 1 = G1 (the gallery) and index 3 = D1 (the image definition). Those two
                    ' values are locked below, and only the version in the SKU box stays editable.
                    Dim GalleryDet() As String = CType(results.Item(0).Members("ParentResource").Value, String).Split("/")
                    ' The pair holds the gallery name and its resource group. With DisplayMember
                    ' set to "Key", the combo shows the gallery name.
                    Dim ComputeGallery As New KeyValuePair(Of String, String)(GalleryDet(1).ToString, results.Item(0).Members("ResourceGroupName").Value.ToString)
                    FormCreateVSS.NewVMAzurePublisher.SelectedItem = ComputeGallery
                    FormCreateVSS.NewVMAzurePublisher.DisplayMember = "Key"
                    FormCreateVSS.NewVMAzurePublisher.Visible = True
                    FormCreateVSS.AzGallRG.Text = results.Item(0).Members("ResourceGroupName").Value.ToString
                    FormCreateVSS.AzGallRG.Visible = True
                    FormCreateVSS.NewVSVMNamePrefix.Enabled = False
                    FormCreateVSS.NewVMImageSource.Enabled = False
                    FormCreateVSS.NewVMAzurePublisher.Text = GalleryDet(1)
                    FormCreateVSS.NewVMAzurePublisher.Enabled = False
                    FormCreateVSS.NewVMAzureOffer.Text = GalleryDet(3)
                    FormCreateVSS.NewVMAzureOffer.Enabled = False
                    FormCreateVSS.NewVMAzureOffer.Visible = True
                    FormCreateVSS.NewVMAzureSKU.Text = VSSVMImageID.Text
                    FormCreateVSS.NewVMAzureSKU.Enabled = True
                    FormCreateVSS.NewVMAzureSKU.Visible = True
                Catch ex As Exception
                    PS.Commands.Clear()
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try

        End Select
        ' The OS disk type is taken from the caching label: ReadOnly maps to Ephemeral with its
        ' cache location, and ReadWrite maps to Persistent with its storage type. Any other
        ' caching value leaves the disk fields as they were.
        Select Case VSSCachingVal.Text
            Case "ReadOnly"
                FormCreateVSS.NewVMOSDiskType.Text = "Ephemeral"
                FormCreateVSS.NewVMOSDiskType.Enabled = False
                FormCreateVSS.NewVSEphDiskLoc.Text = VSSCacheLocVal.Text
                FormCreateVSS.NewVSEphDiskLoc.Enabled = False
            Case "ReadWrite"
                FormCreateVSS.NewVMOSDiskType.Text = "Persistent"
                FormCreateVSS.NewVMOSDiskType.Enabled = False
                FormCreateVSS.NewVMPersistDiskType.Text = VSSDiskStorageVal.Text
                FormCreateVSS.NewVMPersistDiskType.Enabled = False
        End Select
        FormCreateVSS.NewVSVMSize.Text = VSSVMSizeVal.Text
        ' The subnet list gets one entry, formed as "name-prefix", which is selected and locked.
        FormCreateVSS.NewVSVirtSubnet.Items.Add(VSSSubnetNameVal.Text & "-" & VSSSUbnetVal.Text)
        FormCreateVSS.NewVSVirtSubnet.SelectedIndex = 0
        FormCreateVSS.NewVSVirtSubnet.Enabled = False
        FormCreateVSS.NewVSVirtNetwork.Enabled = False
        FormCreateVSS.NewVSName.Enabled = False
        FormCreateVSS.NewVSName.Text = VSSNameVal.Text
        FormCreateVSS.NewVSOrchMode.Enabled = False
        FormCreateVSS.NewVSOrchMode.Text = VSSOrchMode.Text
        FormCreateVSS.NewVSUpdateMode.Enabled = False
        FormCreateVSS.NewVSUpdateMode.Text = VSSUpdateVal.Text
        FormCreateVSS.NewVSVMNamePrefix.Enabled = False
        FormCreateVSS.NewVSVMNamePrefix.Text = VSSVMNamePrefixVal.Text

        FormCreateVSS.NewVMLocalAdmin.Enabled = False
        FormCreateVSS.NewVMLocalPwd.Enabled = False
        ' CBool needs the label text to be convertible, such as "True" or "False". Since this line
        ' is outside any Try, other text raises an unhandled error.
        If CBool(VSSXLNIC.Text) = True Then FormCreateVSS.NewVSSXLNIC.Checked = True Else FormCreateVSS.NewVSSXLNIC.Checked = False
        If labelVSSJoinType.Text = "Active Directory" Then
            FormCreateVSS.NewVMJoinADDomainName.Text = VSSJoinADDomainName.Text
            FormCreateVSS.NewVMJoinOrgUnit.Text = VSSJoinADOrgUnit.Text
            FormCreateVSS.NewVMJoinADUser.Text = VSSJoinADDomainUser.Text
            FormCreateVSS.VSSJoinAVDHostPool.Enabled = True
            FormCreateVSS.NewVMJoinEntraID.Enabled = False
        End If
        If labelVSSJoinType.Text = "Entra ID" Then
            FormCreateVSS.NewVMJoinADDomainName.Text = VSSJoinADDomainUser.Text
            FormCreateVSS.NewVMJoinADDomainName.Enabled = False
            FormCreateVSS.NewVMJoinEntraID.Enabled = False
            FormCreateVSS.NewVMJoinEntraID.Checked = True
        End If
        ' For a workgroup scale set, Entra join is offered only when a user-assigned identity
        ' resource ID is known. The Entra branches below attach that identity with -IdentityId
        ' strUMIResourceID.
        If labelVSSJoinType.Text = "WorkGroup" Then
            If strUMIResourceID.Length > 0 Then
                FormCreateVSS.NewVMJoinEntraID.Enabled = True
            Else
                FormCreateVSS.NewVMJoinEntraID.Enabled = False
            End If
        End If
        ' The host pool list holds only the current pool, selected and locked, so the pool cannot
        ' change during a modify.
        If VSSWVDHostPool.Text <> "N/A" Then
            FormCreateVSS.VSSAVDHostPools.Items.Add(VSSWVDHostPool.Text)
            If VSSDisableAVDLogons.Text = "True" Then FormCreateVSS.VSSDisableAVDLogons.Checked = False Else FormCreateVSS.VSSDisableAVDLogons.Checked = True

            FormCreateVSS.VSSAVDHostPools.SelectedIndex = 0
            FormCreateVSS.VSSAVDHostPools.Enabled = False
            FormCreateVSS.VSSJoinAVDHostPool.Enabled = True
        End If

        ' ShowDialog blocks until the dialog closes. Cancel disposes the form and exits. OK runs
        ' the update. Any other result skips straight to disposal and the job refresh.
        Dim result As DialogResult = FormCreateVSS.ShowDialog()

        If (result = DialogResult.Cancel) Then
            FormCreateVSS.Dispose()
            Exit Sub
        ElseIf (result = DialogResult.OK) Then
            ' The entered count is read from the control's text. For example, a capacity of 5
            ' changed to 3 gives RemovedInstances = 2, so "select -last 2" picks the two instances
            ' to delete.
            AddedInstances = Convert.ToDecimal(FormCreateVSS.NewVSinstances.Text)
            If AddedInstances < VMInstances Then
                RemovedInstances = VMInstances - AddedInstances
                Try
                    If VSSOrchMode.Text = "Uniform" Then
                        ' Uniform scale sets list instances with Get-AzVmssVM. Other modes list
                        ' VMs in the resource group whose scale set ID matches VMSSID. Both second
                        ' scripts output Name (the computer name, or the VM name with underscores
                        ' stripped when there is none), InstanceID and ProvisioningState. Both
                        ' scripts run in the same Invoke, so $vms set by the first is read by the
                        ' second.
                        PS.AddScript("$vms=Get-AzVmssVM -ResourceGroupName" & Space(1) & strSSRG & Space(1) & "-VMScaleSetName" & Space(1) & "" & CurrentScaleSet & Space(1) & "-instanceview | select -last " & RemovedInstances.ToString)
                        PS.AddScript("foreach ($s in $vms) {If ($s.OSProfile.ComputerName){New-Object PSObject -Property @{Name = $s.OSProfile.ComputerName;InstanceID = $s.instanceid;ProvisioningState = $s.ProvisioningState}} else {New-Object PSObject -Property @{Name = $s.name.replace('_','');InstanceID = $s.instanceid;ProvisioningState = $s.ProvisioningState}}}")
                    Else
                        PS.AddScript("$vms=get-azvm -ResourceGroupName" & Space(1) & strSSRG & Space(1) & "-status | Where-Object {$_.VirtualMachineScaleSet.Id -eq '" & VMSSID.Text & "'} | select -last " & RemovedInstances.ToString)
                        PS.AddScript("foreach ($s In $vms) {If ($s.OSProfile.ComputerName){New-Object PSObject -Property @{Name = $s.OSProfile.ComputerName;InstanceID = $s.name;ProvisioningState = $s.ProvisioningState}} else {New-Object PSObject -Property @{Name = $s.name.replace('_','');InstanceID = $s.name;ProvisioningState = $s.ProvisioningState}}}")
                    End If
                    ' If this query fails, RemoveVMs stays Nothing, and the shrink path below
                    ' queues nothing.
                    RemoveVMs = PS.Invoke()

                    PS.Commands.Clear()
                Catch ex As Exception
                    PS.Commands.Clear()
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
            End If

            ' strVMSS starts by loading the scale set model into $VMSS. Each changed setting then
            ' appends its own edits and an Update-Azvmss call, so the job runs them in the order
            ' they were added.
            Dim strVMSS As String = ""
            strVMSS = "$VMSS=get-azvmss -ResourceGroupName" & Space(1) & strSSRG & Space(1) & "-VMScaleSetName" & Space(1) & FormCreateVSS.NewVSName.Text & ";"
            ' Select Case takes the first matching Case. When the checkbox still equals the label,
            ' for example "True" and True, the empty first case matches and no networking update
            ' is added.
            Select Case FormCreateVSS.NewVSSXLNIC.Checked.ToString
                Case VSSXLNIC.Text
                Case "True"
                    strVMSS = strVMSS & "$vmss.VirtualMachineProfile.NetworkProfile.NetworkInterfaceConfigurations[0].EnableAcceleratedNetworking='True';"
                    strVMSS = strVMSS & "Update-Azvmss -ResourceGroupName" & Space(1) & strSSRG & Space(1) & "-VMScaleSetName" & Space(1) & "" & CurrentScaleSet & Space(1) & "-VirtualMachineScaleSet $vmss;"
                Case "False"
                    strVMSS = strVMSS & "$vmss.VirtualMachineProfile.NetworkProfile.NetworkInterfaceConfigurations[0].EnableAcceleratedNetworking='';"
                    strVMSS = strVMSS & "Update-Azvmss -ResourceGroupName" & Space(1) & strSSRG & Space(1) & "-VMScaleSetName" & Space(1) & "" & CurrentScaleSet & Space(1) & "-VirtualMachineScaleSet $vmss;"
            End Select

            Dim NewImageID As String = Nothing
            Dim strNewComputerName As String = "N"
            ' A Specialized image makes the extension script run with -Rename Y. Otherwise it runs
            ' with -Rename N.
            If FormCreateVSS.NewVMImageVersion.Text = "Specialized" Then strNewComputerName = "Y"
            Dim strAVDLogons As String
            ' The value sent as AVDLogons is the opposite of the disable checkbox: a checked box
            ' sends "False".
            If FormCreateVSS.VSSDisableAVDLogons.Checked = True Then strAVDLogons = "False" Else strAVDLogons = "True"
            ' These token-exchange values are built from strTenantID and passed on the extension's
            ' command line to the host pool join paths below.
            Dim Audience As String = "api://AzureADTokenExchange"
            Dim issuer As String = "https://login.microsoftonline.com/" & strTenantID & "/v2.0"
            Dim ExchURI As String = "https://login.microsoftonline.com/" & strTenantID & "/oauth2/v2.0/token"
            Dim scope As String = "https://management.azure.com/.default"
            Dim cat As String = "urn:ietf:params:oauth:client-assertion-type:jwt-bearer"
            Dim creds As String = "client_credentials"

            Dim fileUrl As String
            ' AD join without a host pool. Each join branch first removes the previous AVDTurbo
            ' and join extensions, then adds a new AVDTurbo custom script extension. The admin
            ' password goes only into $PSettings, the protected settings, and never into the plain
            ' $Settings.
            If FormCreateVSS.NewVMJoinADDomain.Checked = True And FormCreateVSS.VSSAVDHostPools.Text = "" Then
                ' AD JOIN NO AVD
                fileUrl = "@(""https://raw.githubusercontent.com/QuavavexLimited/AVDManage/refs/heads/main/AVD-Turbo5.ps1"",""https://raw.githubusercontent.com/QuavavexLimited/AVDManage/refs/heads/main/AVD-EntraReg.ps1"")"
                ' Setting $ErrorActionPreference to SilentlyContinue lets the rest of the job keep
                ' going when an extension to remove is absent or another statement fails.
                strVMSS = strVMSS & "$ErrorActionPreference='SilentlyContinue';Remove-AzVmssExtension -VirtualMachineScaleSet $vmss -Name AVDTurbo -ErrorAction SilentlyContinue;Remove-AzVmssExtension -VirtualMachineScaleSet $vmss -Name Join-AD -ErrorAction SilentlyContinue;"
                strVMSS = strVMSS & "$Settings = @{""fileUris""=" & fileUrl & ";""ADDomain""=" & PSQuote(FormCreateVSS.NewVMJoinADDomainName.Text) & ";""ADAdmin""=" & PSQuote(FormCreateVSS.NewVMJoinADUser.Text) & ";""OU""=" & PSQuote(FormCreateVSS.NewVMJoinOrgUnit.Text) & "};"
                strVMSS = strVMSS & "$PSettings = @{""commandToExecute""=" & PSQuote("powershell.exe -ExecutionPolicy ByPass -NoProfile -NoLogo -File AVD-Turbo5.ps1 -Rename " & strNewComputerName & " -EntraJoin N -EntraDNSSuffix None -ADDomain " & CmdArg(FormCreateVSS.NewVMJoinADDomainName.Text) & " -OU " & CmdArg(FormCreateVSS.NewVMJoinOrgUnit.Text) & " -ADAdmin " & CmdArg(FormCreateVSS.NewVMJoinADUser.Text) & " -ADAdminPW " & CmdArg(FormCreateVSS.NewVMJoinADUserPwd.Text)) & "};"
                strVMSS = strVMSS & "Add-AzVmssExtension -VirtualMachineScaleSet $VMSS -Name AVDTurbo -Publisher Microsoft.Compute -Type CustomScriptExtension -TypeHandlerVersion 1.10 -Setting $Settings -ProtectedSetting $PSettings -AutoUpgradeMinorVersion $true;"
                strVMSS = strVMSS & "Update-Azvmss -ResourceGroupName" & Space(1) & strSSRG & Space(1) & "-VMScaleSetName" & Space(1) & "" & CurrentScaleSet & Space(1) & "-VirtualMachineScaleSet $vmss;"
            End If
            ' AD join with a host pool adds the pool, the logon flag and the token-exchange
            ' arguments. It also attaches the user-assigned identity in the Update-Azvmss call.
            If FormCreateVSS.NewVMJoinADDomain.Checked = True And FormCreateVSS.VSSAVDHostPools.Text.Length > 0 Then
                fileUrl = "@(""https://raw.githubusercontent.com/QuavavexLimited/AVDManage/refs/heads/main/AVD-Turbo5.ps1"",""https://raw.githubusercontent.com/QuavavexLimited/AVDManage/refs/heads/main/AVD-EntraReg.ps1"")"
                strVMSS = strVMSS & "$ErrorActionPreference='SilentlyContinue';Remove-AzVmssExtension -VirtualMachineScaleSet $vmss -Name AVDTurbo -ErrorAction SilentlyContinue;Remove-AzVmssExtension -VirtualMachineScaleSet $vmss -Name Join-AD -ErrorAction SilentlyContinue;"
                strVMSS = strVMSS & "$Settings = @{""fileUris""=" & fileUrl & ";""ADDomain""=" & PSQuote(FormCreateVSS.NewVMJoinADDomainName.Text) & ";""ADAdmin""=" & PSQuote(FormCreateVSS.NewVMJoinADUser.Text) & ";""OU""=" & PSQuote(FormCreateVSS.NewVMJoinOrgUnit.Text) & " ; ""HostPool""='" & FormCreateVSS.VSSAVDHostPools.Text & "' ; ""AVDLogons""='" & strAVDLogons & "'};"
                strVMSS = strVMSS & "$PSettings = @{""commandToExecute""=" & PSQuote("powershell.exe -ExecutionPolicy ByPass -NoProfile -NoLogo -File AVD-Turbo5.ps1 -Rename " & strNewComputerName & " -EntraJoin N -EntraDNSSuffix None -ADDomain " & CmdArg(FormCreateVSS.NewVMJoinADDomainName.Text) & " -OU " & CmdArg(FormCreateVSS.NewVMJoinOrgUnit.Text) & " -ADAdmin " & CmdArg(FormCreateVSS.NewVMJoinADUser.Text) & " -ADAdminPW " & CmdArg(FormCreateVSS.NewVMJoinADUserPwd.Text) & " -HostPool " & FormCreateVSS.VSSAVDHostPools.Text & " -RG " & strWVDRG & " -AVDLogons " & strAVDLogons & " -ClientID " + strAVDJoinAppID + " -SubjectID " + strUMIsubject + " -TenantID " + strTenantID + " -SubID " + strSubscriptionID + " -Audience " + Audience + " -issuer " + issuer + " -ExchURI " + ExchURI + " -scope " + scope + " -cat " + cat + " -creds " & creds) & "};"
                strVMSS = strVMSS & "Add-AzVmssExtension -VirtualMachineScaleSet $VMSS -Name AVDTurbo -Publisher Microsoft.Compute -Type CustomScriptExtension -TypeHandlerVersion 1.10 -Setting $Settings -ProtectedSetting $PSettings -AutoUpgradeMinorVersion $true;"
                strVMSS = strVMSS & "Update-Azvmss -ResourceGroupName" & Space(1) & strSSRG & Space(1) & "-VMScaleSetName" & Space(1) & "" & CurrentScaleSet & Space(1) & "-VirtualMachineScaleSet $vmss -IdentityType UserAssigned -IdentityId " + strUMIResourceID + ";"
            End If
            ' Entra join without a host pool applies only to scale sets labelled WorkGroup. The
            ' DNS suffix falls back to "None" when the domain name box is empty.
            If FormCreateVSS.NewVMJoinEntraID.Checked = True And labelVSSJoinType.Text = "WorkGroup" And FormCreateVSS.VSSAVDHostPools.Text = "" Then
                ' Entra NO AVD Join
                fileUrl = "https://raw.githubusercontent.com/QuavavexLimited/AVDManage/refs/heads/main/AVD-Turbo5.ps1"
                strVMSS = strVMSS & "$ErrorActionPreference='SilentlyContinue';Remove-AzVmssExtension -VirtualMachineScaleSet $vmss -Name AVDTurbo -ErrorAction SilentlyContinue;Remove-AzVmssExtension -VirtualMachineScaleSet $vmss -Name JoinAVD-" & FormCreateVSS.VSSAVDHostPools.Text & " -ErrorAction SilentlyContinue;Remove-AzVmssExtension -VirtualMachineScaleSet $vmss -Name JoinAD -ErrorAction SilentlyContinue;"
                Dim EntraDNSSuffix As String = "None"
                If (FormCreateVSS.NewVMJoinADDomainName.Text.Length <> 0) Then
                    EntraDNSSuffix = FormCreateVSS.NewVMJoinADDomainName.Text
                End If
                ' The leading comma is PowerShell's unary array operator, so fileUris becomes a
                ' one-element array holding the single script URL.
                strVMSS = strVMSS & "$Settings = @{""fileUris""=," & Chr(34) & fileUrl & Chr(34) & " ; ""EntraDNSSuffix""='" & EntraDNSSuffix & "'};"
                strVMSS = strVMSS & "$PSettings = @{""commandToExecute""=""powershell.exe -ExecutionPolicy ByPass -NoProfile -NoLogo -File AVD-Turbo5.ps1 -Rename " & strNewComputerName & " -EntraJoin Y  -EntraDNSSuffix " & EntraDNSSuffix & """};"
                strVMSS = strVMSS & "Add-AzVmssExtension -VirtualMachineScaleSet $VMSS -Name AVDTurbo -Publisher Microsoft.Compute -Type CustomScriptExtension -TypeHandlerVersion 1.10 -Setting $Settings -ProtectedSetting $PSettings -AutoUpgradeMinorVersion $true;"
                strVMSS = strVMSS & "Update-Azvmss -ResourceGroupName" & Space(1) & strSSRG & Space(1) & "-VMScaleSetName" & Space(1) & "" & CurrentScaleSet & Space(1) & "-VirtualMachineScaleSet $vmss -IdentityType UserAssigned -IdentityId " + strUMIResourceID + ";"
            End If
            ' Entra join with a host pool is keyed on the join-pool checkbox instead of the
            ' workgroup label. It passes the same pool, logon and token-exchange arguments as the
            ' AD host pool branch.
            If FormCreateVSS.NewVMJoinEntraID.Checked = True And FormCreateVSS.VSSJoinAVDHostPool.Checked = True Then
                ' Entra With AVD Join
                fileUrl = "https://raw.githubusercontent.com/QuavavexLimited/AVDManage/refs/heads/main/AVD-Turbo5.ps1"
                strVMSS = strVMSS & "$ErrorActionPreference='SilentlyContinue';Remove-AzVmssExtension -VirtualMachineScaleSet $vmss -Name AVDTurbo -ErrorAction SilentlyContinue;Remove-AzVmssExtension -VirtualMachineScaleSet $vmss -Name JoinAVD-" & FormCreateVSS.VSSAVDHostPools.Text & " -ErrorAction SilentlyContinue;Remove-AzVmssExtension -VirtualMachineScaleSet $vmss -Name JoinAD -ErrorAction SilentlyContinue;"
                Dim EntraDNSSuffix As String = "None"
                If (FormCreateVSS.NewVMJoinADDomainName.Text.Length <> 0) Then
                    EntraDNSSuffix = FormCreateVSS.NewVMJoinADDomainName.Text
                End If
                strVMSS = strVMSS & "$Settings = @{""fileUris""=," & Chr(34) & fileUrl & Chr(34) & " ; ""EntraDNSSuffix""='" & EntraDNSSuffix & "' ; ""HostPool""='" + FormCreateVSS.VSSAVDHostPools.Text + "' ; ""AVDLogons""='" + strAVDLogons + "'};"
                strVMSS = strVMSS & "$PSettings = @{""commandToExecute""=""powershell.exe -ExecutionPolicy ByPass -NoProfile -NoLogo -File AVD-Turbo5.ps1 -Rename " & strNewComputerName & " -EntraJoin Y -EntraDNSSuffix " & EntraDNSSuffix & " -HostPool " & FormCreateVSS.VSSAVDHostPools.Text + " -RG " & strWVDRG & " -AVDLogons " & strAVDLogons + " -ClientID " + strAVDJoinAppID + " -SubjectID " + strUMIsubject + " -TenantID " + strTenantID + " -SubID " + strSubscriptionID + " -Audience " + Audience + " -issuer " + issuer + " -ExchURI " + ExchURI + " -scope " + scope + " -cat " + cat + " -creds " & creds & """};"
                strVMSS = strVMSS & "Add-AzVmssExtension -VirtualMachineScaleSet $VMSS -Name AVDTurbo -Publisher Microsoft.Compute -Type CustomScriptExtension -TypeHandlerVersion 1.10 -Setting $Settings -ProtectedSetting $PSettings -AutoUpgradeMinorVersion $true;"
                strVMSS = strVMSS & "Update-Azvmss -ResourceGroupName" & Space(1) & strSSRG & Space(1) & "-VMScaleSetName" & Space(1) & "" & CurrentScaleSet & Space(1) & "-VirtualMachineScaleSet $vmss -IdentityType UserAssigned -IdentityId " + strUMIResourceID + ";"
            End If

            ' An image update is added only when the resolved image differs from the current one.
            ' Managed Image and Compute Gallery look up the new image's Id and compare it with
            ' VMSSIMAGEID. If the lookup fails, NewImageID stays Nothing and no image change is
            ' added. Azure Gallery compares only the version text and skips the update when the
            ' current version label is "N/A".
            Select Case FormCreateVSS.NewVMImageSource.Text
                Case "Managed Image"
                    Try
                        PS.AddScript("get-AzImage -name " + FormCreateVSS.NewVMSource.Text)
                        results = PS.Invoke()
                        PS.Commands.Clear()
                        NewImageID = results(0).Members("Id").Value.ToString
                    Catch ex As Exception
                        PS.Commands.Clear()
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                    End Try
                    If NewImageID IsNot Nothing AndAlso NewImageID <> VMSSIMAGEID.Text Then strVMSS = strVMSS & "Update-Azvmss -ResourceGroupName" & Space(1) & strSSRG & Space(1) & "-VMScaleSetName" & Space(1) & "" & CurrentScaleSet & Space(1) & "-VirtualMachineScaleSet $vmss -ImageReferenceId " + NewImageID + ";"
                    Exit Select
                Case "Azure Gallery"
                    If FormCreateVSS.NewVMAzureSKUVersion.Text <> VSSVMImageID.Text And VSSVMImageID.Text <> "N/A" Then strVMSS = strVMSS & "Update-Azvmss -ResourceGroupName" & Space(1) & strSSRG & Space(1) & "-VMScaleSetName" & Space(1) & "" & CurrentScaleSet & Space(1) & "-ImageReferencePublisher " & FormCreateVSS.NewVMAzurePublisher.Text & " -ImageReferenceOffer " & FormCreateVSS.NewVMAzureOffer.Text & " -ImageReferenceSKU " & FormCreateVSS.NewVMAzureSKU.Text & " -ImageReferenceVersion " & FormCreateVSS.NewVMAzureSKUVersion.Text & ";"
                    Exit Select
                Case "Compute Gallery"
                    Try
                        PS.AddScript("get-azgalleryimageversion -ResourceGroupName " & FormCreateVSS.AzGallRG.Text & " -GalleryName " & FormCreateVSS.NewVMAzurePublisher.Text & " -GalleryImageDefinitionName " & FormCreateVSS.NewVMAzureOffer.Text & " -GalleryImageVersionName " & FormCreateVSS.NewVMAzureSKU.Text)
                        results = PS.Invoke()
                        PS.Commands.Clear()
                        NewImageID = results(0).Members("Id").Value.ToString
                    Catch ex As Exception
                        PS.Commands.Clear()
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                    End Try
                    If NewImageID IsNot Nothing AndAlso NewImageID <> VMSSIMAGEID.Text Then strVMSS = strVMSS & "Update-Azvmss -ResourceGroupName" & Space(1) & strSSRG & Space(1) & "-VMScaleSetName" & Space(1) & "" & CurrentScaleSet & Space(1) & "-VirtualMachineScaleSet $vmss -ImageReferenceId " + NewImageID + ";"
            End Select
            ' The size changes only when the dialog's size differs from the current label. The
            ' capacity line below adds -skucapacity only for growth, because shrinking deletes
            ' chosen instances instead.
            If VSSVMSizeVal.Text <> FormCreateVSS.NewVSVMSize.Text Then strVMSS = strVMSS & "Update-Azvmss -ResourceGroupName" & Space(1) & strSSRG & Space(1) & "-VMScaleSetName" & Space(1) & "" & CurrentScaleSet & Space(1) & "-VirtualMachineScaleSet $vmss  -skuname " & FormCreateVSS.NewVSVMSize.Text & ";"
            If AddedInstances > VMInstances Then strVMSS = strVMSS & "Update-Azvmss -ResourceGroupName" & Space(1) & strSSRG & Space(1) & "-VMScaleSetName" & Space(1) & "" & CurrentScaleSet & Space(1) & "-skucapacity " & AddedInstances.ToString & ";"
            'remove session hosts and computer objects before reducing capacity
            Dim strDeleteVMs As String
            Dim strDeleteAVDHosts As String
            Dim strDeleteADHosts As String
            Dim strDeleteEntraHosts As String
            Dim strDeleteADProxy As String
            Dim strEntraDomain As String = VSSJoinADDomainName.Text
            Dim strHostPool As String = VSSWVDHostPool.Text
            ' Shrink path. The cleanup job for Entra devices starts by connecting to Microsoft
            ' Graph with an access token taken from the Az session, then appends one removal per
            ' instance.
            If AddedInstances < VMInstances Then
                strDeleteEntraHosts = "$at=(Get-AzAccessToken -ResourceTypeName MSGraph).Token;Connect-MgGraph -AccessToken $at;"
                If RemoveVMs IsNot Nothing AndAlso RemoveVMs.Count > 0 Then
                    Try
                        strDeleteVMs = "remove-azvmss -ResourceGroupName" & Space(1) & strSSRG & Space(1) & "-VMScaleSetName" & Space(1) & "" & CurrentScaleSet & Space(1) & "-InstanceId "
                        For Each RemoveVM In RemoveVMs
                            ' Instance IDs are joined with commas. For IDs 3 and 4 this builds
                            ' "-InstanceId 3,4," and the trailing comma is trimmed after the loop.
                            strDeleteVMs = strDeleteVMs + RemoveVM.Members("InstanceId").Value + ","

                            Dim strVMToRemove As Object = RemoveVM.Members("Name").Value
                            Dim strFullVMToRemove As String
                            ' Session hosts and Entra devices are matched by a full name. An Entra
                            ' ID scale set uses the bare computer name. Others append the domain
                            ' label, so vm1 with domain ad.example gives vm1.ad.example.
                            If labelVSSJoinType.Text = "Entra ID" Then
                                strFullVMToRemove = strVMToRemove
                            Else
                                strFullVMToRemove = strVMToRemove + "." + strEntraDomain
                            End If
                            If VSSWVDHostPool.Text <> "N/A" Then strDeleteAVDHosts = strDeleteAVDHosts & "if(Get-AzWvdSessionHost -HostPoolName " + strHostPool + " -ResourceGroupName " & strWVDRG & " -Name " & strFullVMToRemove & " -ErrorAction SilentlyContinue) {Remove-AzWvdSessionHost -HostPoolName " + strHostPool + " -ResourceGroupName " & strWVDRG & " -Name " & strFullVMToRemove & " -ErrorAction Continue};"
                            If VSSJoinADOrgUnit.Text <> "N/A" And DeleteAD = "True" Then strDeleteADHosts = strDeleteADHosts + "if($ADComputer=Get-ADComputer -Identity " + RemoveVM.Members("Name").Value + " -ErrorAction Continue) {$ComputerFQDN=$ADComputer.DistinguishedName;Remove-ADObject -Identity $ComputerFQDN -Recursive -Confirm:$False -ErrorAction Continue};"
                            If labelVSSJoinType.Text = "Entra ID" And DeleteEntra = "True" Then strDeleteEntraHosts = strDeleteEntraHosts & "if($devID=(Get-MgDevice -ErrorAction Continue | Where-Object {$_.DisplayName -eq '" & strFullVMToRemove & "'}).id) {remove-mgdevice -DeviceId $devID -ErrorAction Continue};"
                            ' The proxy script removes each AD computer object. It also removes
                            ' the DNS A record when DeleteADDNS is "true", matched
                            ' case-insensitively. The script runs later on the proxy VM through a
                            ' run command.
                            If VSSJoinADOrgUnit.Text <> "N/A" And DeleteADProxy <> Nothing Then
                                If LCase(DeleteADDNS) = "true" Then
                                    strDeleteADProxy = strDeleteADProxy + "if($ADComputer=Get-ADComputer -Identity " + strVMToRemove + " -ErrorAction Continue) {$ComputerFQDN=$ADComputer.DistinguishedName;Remove-ADObject -Identity $ComputerFQDN -Recursive -Confirm:$False -ErrorAction Continue}; Remove-DnsServerResourceRecord -ZoneName " + strEntraDomain + " -Name " + strVMToRemove + " -RRType A -Force -ErrorAction SilentlyContinue;"
                                Else
                                    strDeleteADProxy = strDeleteADProxy + "if($ADComputer=Get-ADComputer -Identity " + strVMToRemove + " -ErrorAction Continue) {$ComputerFQDN=$ADComputer.DistinguishedName;Remove-ADObject -Identity $ComputerFQDN -Recursive -Confirm:$False -ErrorAction Continue};"
                                End If
                            End If
                        Next

                        strDeleteVMs = strDeleteVMs.TrimEnd(CChar(","))
                        strDeleteVMs = strDeleteVMs & " -force;"
                        ' Deletion comes before the strVMSS changes in one block, so the other
                        ' updates run after the instances are removed. The braces turn each string
                        ' into a script block for start-job.
                        strDeleteVMs = "{" & strDeleteVMs & strVMSS & "}"
                        strDeleteAVDHosts = "{" & strDeleteAVDHosts & "}"
                        strDeleteADHosts = "{" & strDeleteADHosts & "}"
                        strDeleteEntraHosts = "{" & strDeleteEntraHosts & "}"
                        stopworker()
                        ' Each cleanup is queued as its own named job, and all of them are sent
                        ' with a single Invoke. If no instances were found, nothing is queued,
                        ' including the other changes in strVMSS.
                        PS2.AddScript("start-job -name ReduceScaleSet:" & CurrentScaleSet & " -scriptblock " & strDeleteVMs)
                        If VSSWVDHostPool.Text <> "N/A" Then PS2.AddScript("start-job -name RemoveAVDSessionHosts:" & CurrentScaleSet & " -scriptblock " & strDeleteAVDHosts)
                        If VSSJoinADOrgUnit.Text <> "N/A" And DeleteAD = "True" Then PS2.AddScript("start-job -name RemoveADComputers:" & CurrentScaleSet & " -scriptblock " & strDeleteADHosts)
                        If labelVSSJoinType.Text = "Entra ID" And DeleteEntra = "True" Then PS2.AddScript("start-job -name DeleteEntraDevice:" & Chr(39) & strTenantName.Replace(" ", "") & Chr(39) & " -scriptblock " & strDeleteEntraHosts)
                        If VSSJoinADOrgUnit.Text <> "N/A" And DeleteADProxy <> Nothing Then
                            ' The ticks value tags the run command's output line together with the
                            ' scale set name.
                            ticks = getticks()
                            Dim strDeleteADProxyCmd = "{" + strDeleteADProxy + "Start-ADSyncSyncCycle -PolicyType Delta;write-host modify" + ticks + ":" + CurrentScaleSet + ";}"
                            Dim CmdScript = "{Set-AzVMRunCommand -ErrorAction Continue -AsyncExecution -RunCommandName RunPowerShellScript -VMName " + DeleteADProxyName + " -ResourceGroupName " + DeleteADProxyRG + " -Location " + DeleteADProxyLoc + " -SourceScript " + strDeleteADProxyCmd + "}"
                            PS2.AddScript("start-job -name DeleteADComputerProxy:'" + strEntraDomain + "' -scriptblock " + CmdScript)
                        End If
                        CheckTokens()
                        PSresults = PS2.Invoke()
                        PS2.Commands.Clear()
                    Catch ex As Exception
                        PS2.Commands.Clear()
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                    End Try
                End If
            Else
                ' Grow or same-count path. A host pool token is generated unless the scale set
                ' starts at 0 and stays at 0.
                CheckTokens()
                Try
                    stopworker()
                    If VSSWVDHostPool.Text <> "N/A" And (CurrentInstancesInitvalue > 0 Or AddedInstances > 0) Then genWVDToken(strHostPool)
                    ' Only when capacity grows on an AD-joined scale set with a proxy does the job
                    ' also queue a delayed delta AD sync on the proxy VM. That sync runs 40
                    ' seconds after the run command starts.
                    If VSSJoinADOrgUnit.Text <> "N/A" And DeleteADProxy <> Nothing And AddedInstances > CurrentInstancesInitvalue Then
                        ticks = getticks()
                        strVMSS = "{" + strVMSS + "Set-AzVMRunCommand -ErrorAction Continue -AsyncExecution -RunCommandName RunPowerShellScript -VMName " + DeleteADProxyName + " -ResourceGroupName " + DeleteADProxyRG + " -Location " + DeleteADProxyLoc + " -SourceScript {Start-Sleep -Seconds 40; Start-ADSyncSyncCycle -PolicyType Delta;write-host modify" + ticks + ":" + CurrentScaleSet + ";}}"
                        PS2.AddScript("start-job -name ModifyScaleSet:" & CurrentScaleSet & " -scriptblock " + strVMSS)
                        PSresults = PS2.Invoke()
                        PS2.Commands.Clear()
                    Else
                        strVMSS = "{" + strVMSS + "}"
                        PS2.AddScript("start-job -name ModifyScaleSet:" & CurrentScaleSet & " -scriptblock " + strVMSS)
                        PSresults = PS2.Invoke()
                        PS2.Commands.Clear()
                    End If

                Catch ex As Exception
                    PS2.Commands.Clear()
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
            End If
        End If
        ' The dialog is disposed on every path that reaches here. Its values are no longer read
        ' after this point.
        FormCreateVSS.Dispose()
        results = Nothing
        ' Blocks the UI thread for 1.5 seconds so that the queued jobs exist before RefreshJobs
        ' lists them.
        Sleep(1500)
        RefreshJobs()

    End Sub

End Class
