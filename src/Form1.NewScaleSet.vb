' Creates an Azure virtual machine scale set from a dialog by assembling one PowerShell script and
' running it as a background job. The handler first lists the region's virtual networks in the PS
' runspace to fill the dialog, then, after OK, looks up the chosen subnet's ID there. It builds
' the scale set configuration from the image source, network, disk and join choices, adds a custom
' script extension for domain, Entra ID or host pool join, and appends creation, identity and
' capacity commands. The whole text is wrapped as a script block and started on PS2 with
' start-job, after which the job list is refreshed. PSLiteral and CmdArg quote typed values so
' each reaches PowerShell or the VM's command line as one literal.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Text.RegularExpressions
Imports System.Net.Mail
Imports System.Threading
Imports System.Management.Automation
Imports Azure.Identity


Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Runs in two phases split by the modal dialog: a synchronous query to fill the dialog, then,
    ''' only on OK, a script built as text and handed to a background job, so the form is not
    ''' blocked while Azure creates the scale set.
    ''' </summary>
    Private Sub NewVSS_Click(sender As Object, e As EventArgs) Handles NewVSS.Click
        Me.Cursor = Cursors.WaitCursor
        ' The selected tree node is read before anything else; the handler ends by setting
        ' currentnode back to aznode.
        currentnode = AZTreeView.SelectedNode
        Dim poolname As String = currentnode.Name
        Dim hostpool As String = currentnode.Tag.ToString
        Dim Err As Boolean = False
        Dim VMIP As String
        Dim d As Date = Date.Now
        Dim AVDStopFile As String = ""
        Dim Script As String = ""
        Dim c As String
        Dim CustomScriptName As String
        Dim RAID As String = ""
        Dim HostPoolStatus As String
        Dim AddRAID As Boolean = False
        Dim RestartHostPool As Boolean = False
        Dim AVDOK As DialogResult

        ' CheckTokens is called before each batch of Azure calls in this handler: here, before the
        ' subnet lookup, and again just before the job is started.
        CheckTokens()

        Try
            ' Only networks whose Location equals strLocation are listed, sorted by name, so the
            ' dialog offers just the networks in the scale set's region.
            PS.AddScript("Get-AzVirtualNetwork | where-object {$_.Location -eq " + PSLiteral(strLocation) + "} | select Name | sort-object -property Name")
            results = PS.Invoke()
            PS.Commands.Clear()
        Catch ex As Exception
            ' Commands are cleared on both paths; otherwise the next AddScript on the shared PS
            ' runspace would append to the failed command and run it again.
            PS.Commands.Clear()
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, vbExclamation)
            Exit Sub
        End Try

        ' Each result carries only a Name property because of the select in the query, so the
        ' dropdown holds plain network names.
        For Each resultItem As PSObject In results
            FormCreateVSS.NewVSVirtNetwork.Items.Add(resultItem.Members("Name").Value)
        Next resultItem

        FormCreateVSS.NewVSLoc.Text = strLocation
        FormCreateVSS.NewVSRG.Text = strSSRG

        ' Entra ID join is offered only when a user-assigned identity resource ID is known,
        ' because that identity is attached to the scale set later whenever Entra join or host
        ' pool join is chosen.
        If strUMIResourceID.Length > 0 Then
            FormCreateVSS.NewVMJoinEntraID.Enabled = True
        Else
            FormCreateVSS.NewVMJoinEntraID.Enabled = False
        End If

        Me.Cursor = Cursors.Default

        ' Do formNewVSS
        '******************************************************************************************************************************************
        AVDOK = FormCreateVSS.ShowDialog()

        ' Cancel disposes the dialog and leaves at once. A result other than OK or Cancel skips
        ' both branches and goes straight to the cleanup at the end of the handler.
        If AVDOK = System.Windows.Forms.DialogResult.Cancel Then
            FormCreateVSS.Dispose()
            Exit Sub
        End If

        If AVDOK = System.Windows.Forms.DialogResult.OK Then

            Me.Cursor = Cursors.WaitCursor

            'Get Subnet ID
            Dim arrSubnet As String()
            Dim strSubnet As String
            Dim SubnetID As Object
            Dim bvnet As Boolean = False

            arrSubnet = FormCreateVSS.NewVSVirtSubnet.Text.Split(New Char() {"-"c})
            strSubnet = Regex.Replace(FormCreateVSS.NewVSVirtSubnet.Text, "-[^-]*$", "")

            CheckTokens()
            Try
                ' The chosen network's subnets are expanded and matched by exact name, so results
                ' holds at most the one subnet whose ID is needed for the NIC configuration.
                PS.AddScript("Get-AzVirtualNetwork -Name " + PSLiteral(FormCreateVSS.NewVSVirtNetwork.Text) + " | Select-Object -ExpandProperty subnets | Where-Object {$_.Name -eq " + PSLiteral(strSubnet) + "}")
                results = PS.Invoke
                PS.Commands.Clear()
                ' If no subnet matches, item(0) throws, the catch shows the permissions message, and
                ' the method exits before anything is built.
                SubnetID = results.item(0).Members("ID").Value
            Catch ex As Exception
                PS.Commands.Clear()
                Me.Cursor = Cursors.Default
                MsgBox(ex.Message, vbExclamation)
                MsgBox("Unable to create the NIC. Please check your permissions for Virtual Network: " + FormCreateVSS.NewVSVirtNetwork.Text + " and the Resource Group", vbOKOnly, "Create Scale Set")
                Exit Sub
            End Try

            ' Script building and the job launch share one Try, so an exception anywhere while
            ' building shows its message and no job is started.
            Try
                Dim Command As String
                Dim VMName As String
                Dim VMStatus As String
                Dim azdeployment As String
                Dim targetOUDN As String
                Dim domain As String
                Dim OU As String
                Dim SKUImages As String
                Dim offer As String
                Dim sku As String
                Dim skuversion As String
                Dim saskey As String
                Dim WVDRegToken As String
                Dim vmss As String
                Dim disktype As String
                Dim AADJoinType As String
                Dim laUsageDate As Date
                Dim laGuid As String
                Dim laEPS As String
                Dim buildvmss As Boolean
                Dim VMJoinDomain As Boolean
                Dim VMEntraID As Boolean
                Dim VSSEntraID As Boolean
                Dim RandomNumber As Integer
                Dim RandomLetter As Char
                Dim SuffStr As String
                Dim newvssname As String
                Dim VMJoinADDomainName As String
                Dim VMJoinADUser As String
                Dim VMJoinADPwd As String
                Dim VMJoinOrgUnit As String
                Dim AVDLogons As String
                Dim NewVMImageSource As String
                Dim azureoffer As String
                Dim azureSKU As String
                Dim azureSKUVersion As String
                Dim CustomSourceImageUri As String
                Dim VMOSDiskType As String
                Dim VMPersistDiskType As String
                Dim VMEphDiskLoc As String
                Dim VMJoinAADUsers As String
                Dim NewVMJoinEntraID As Boolean
                Dim AVDLocalAdmin As String
                Dim AVDDomainAdmin As String
                Dim AVDAdditionalAdmin As String
                Dim ResourceGroupRole As String
                Dim OrchestrationMode As String
                Dim audience As String
                Dim issuer As String
                Dim exchangeURI As String
                Dim scope As String
                Dim clientassertiontype As String
                Dim granttype As String
                Dim credentials As String
                Dim specialized As String
                Dim DisableAVDLogons As String
                Dim VMSource As String
                Dim NewVmssExtension As String
                Dim vmssname As String
                Dim vmssstatus As String
                Dim VMAADJoin As Boolean
                Dim VMHybridJoin As Boolean
                Dim VMJoinAVDHostPool As Boolean
                Dim GoldenImageEU As String
                Dim VMImageEphemeral As Boolean
                Dim JoinAzureAD As String
                Dim GenRegToken As Boolean
                Dim TenantID As String
                Dim credential As PSCredential
                Dim Cred As String
                Dim SubID As String
                Dim SSDeploymentsCmdbld As String

                ' The image source picks how $VMSS and its image reference are created. Each
                ' branch starts Script afresh with New-AzVmssConfig, so the later steps always
                ' append to a configuration built here.
                NewVMImageSource = FormCreateVSS.NewVMImageSource.Text
                Select Case NewVMImageSource
                    Case "Managed Image"
                        ' Only Uniform orchestration gets -Overprovision $False; any other mode
                        ' builds the same configuration without that switch.
                        If FormCreateVSS.NewVSOrchMode.Text = "Uniform" Then
                            Script = "$VMSS = New-AzVmssConfig -Location " + PSLiteral(strLocation) + " -SkuName " + PSLiteral(FormCreateVSS.NewVSVMSize.Text) +
                                " -SecurityType " + PSLiteral(FormCreateVSS.NewVSSecType.Text) + " -OrchestrationMode " + PSLiteral(FormCreateVSS.NewVSOrchMode.Text) +
                                " -UpgradePolicyMode " + PSLiteral(FormCreateVSS.NewVSUpdateMode.Text) + " -Overprovision $False;"
                        Else
                            Script = "$VMSS = New-AzVmssConfig -Location " + PSLiteral(strLocation) + " -SkuName " + PSLiteral(FormCreateVSS.NewVSVMSize.Text) +
                                " -SecurityType " + PSLiteral(FormCreateVSS.NewVSSecType.Text) + " -OrchestrationMode " + PSLiteral(FormCreateVSS.NewVSOrchMode.Text) +
                                " -UpgradePolicyMode " + PSLiteral(FormCreateVSS.NewVSUpdateMode.Text) + ";"
                        End If
                        ' The local admin name and password go into the OS profile; automatic
                        ' updates are off and patching is set to Manual.
                        Script = Script +
                            "Set-AzVmssOsProfile -VirtualMachineScaleSet $VMSS -ComputerNamePrefix " + PSLiteral(FormCreateVSS.NewVSVMNamePrefix.Text) +
                            " -AdminUsername " + PSLiteral(FormCreateVSS.NewVMLocalAdmin.Text) + " -AdminPassword " + PSLiteral(FormCreateVSS.NewVMLocalPwd.Text) +
                            " -WindowsConfigurationEnableAutomaticUpdate $false -WindowsConfigurationPatchMode Manual;"
                        ' The managed image is looked up by name at run time in the job, and its
                        ' resource ID becomes the image reference.
                        Script = Script + "$CustomSourceImageUri=(get-AzImage -name " + PSLiteral(FormCreateVSS.NewVMSource.Text) + ").id;"
                        Script = Script + "Set-AzVmssStorageProfile -VirtualMachineScaleSet $VMSS -OsDiskCreateOption FromImage -OsDiskOsType Windows -ImageReferenceId $CustomSourceImageUri;"

                    Case "Azure Gallery"
                        '** Add Source Image **
                        If FormCreateVSS.NewVSOrchMode.Text = "Uniform" Then
                            Script = "$VMSS = New-AzVmssConfig -Location " + PSLiteral(strLocation) + " -SkuName " + PSLiteral(FormCreateVSS.NewVSVMSize.Text) +
                                " -SecurityType " + PSLiteral(FormCreateVSS.NewVSSecType.Text) + " -OrchestrationMode " + PSLiteral(FormCreateVSS.NewVSOrchMode.Text) +
                                " -UpgradePolicyMode " + PSLiteral(FormCreateVSS.NewVSUpdateMode.Text) + " -Overprovision $False;"
                        Else
                            Script = "$VMSS = New-AzVmssConfig -Location " + PSLiteral(strLocation) + " -SkuName " + PSLiteral(FormCreateVSS.NewVSVMSize.Text) +
                                " -SecurityType " + PSLiteral(FormCreateVSS.NewVSSecType.Text) + " -OrchestrationMode " + PSLiteral(FormCreateVSS.NewVSOrchMode.Text) +
                                " -UpgradePolicyMode " + PSLiteral(FormCreateVSS.NewVSUpdateMode.Text) + ";"
                        End If
                        Script = Script +
                            "Set-AzVmssOsProfile -VirtualMachineScaleSet $VMSS -ComputerNamePrefix " + PSLiteral(FormCreateVSS.NewVSVMNamePrefix.Text) +
                            " -AdminUsername " + PSLiteral(FormCreateVSS.NewVMLocalAdmin.Text) + " -AdminPassword " + PSLiteral(FormCreateVSS.NewVMLocalPwd.Text) +
                             " -WindowsConfigurationEnableAutomaticUpdate $false -WindowsConfigurationPatchMode Manual;"
                        ' A marketplace image is referenced by its four parts, publisher, offer,
                        ' SKU and version, all taken from the dialog.
                        Script = Script +
                            "Set-AzVmssStorageProfile -VirtualMachineScaleSet $VMSS -OsDiskCreateOption FromImage -ImageReferencePublisher " + PSLiteral(FormCreateVSS.NewVMAzurePublisher.Text) +
                            " -ImageReferenceOffer " + PSLiteral(FormCreateVSS.NewVMAzureOffer.Text) + " -ImageReferenceSku " + PSLiteral(FormCreateVSS.NewVMAzureSKU.Text) +
                            " -ImageReferenceVersion " + PSLiteral(FormCreateVSS.NewVMAzureSKUVersion.Text) + ";"

                    Case "Compute Gallery"
                        If FormCreateVSS.NewVSOrchMode.Text = "Uniform" Then
                            Script = "$VMSS = New-AzVmssConfig -Location " + PSLiteral(strLocation) + " -SkuName " + PSLiteral(FormCreateVSS.NewVSVMSize.Text) +
                                " -SecurityType " + PSLiteral(FormCreateVSS.NewVSSecType.Text) + " -OrchestrationMode " + PSLiteral(FormCreateVSS.NewVSOrchMode.Text) +
                                " -UpgradePolicyMode " + PSLiteral(FormCreateVSS.NewVSUpdateMode.Text) + " -Overprovision $False;"
                        Else
                            Script = "$VMSS = New-AzVmssConfig -Location " + PSLiteral(strLocation) + " -SkuName " + PSLiteral(FormCreateVSS.NewVSVMSize.Text) +
                                " -SecurityType " + PSLiteral(FormCreateVSS.NewVSSecType.Text) + " -OrchestrationMode " + PSLiteral(FormCreateVSS.NewVSOrchMode.Text) +
                                " -UpgradePolicyMode " + PSLiteral(FormCreateVSS.NewVSUpdateMode.Text) + ";"
                        End If
                        ' Only a generalized image gets an OS profile, so for a specialized image
                        ' the configuration carries no computer name prefix and no admin account.
                        If FormCreateVSS.NewVMImageVersion.Text = "Generalized" Then
                            Script = Script +
                                "Set-AzVmssOsProfile -VirtualMachineScaleSet $VMSS -ComputerNamePrefix " + PSLiteral(FormCreateVSS.NewVSVMNamePrefix.Text) +
                                " -AdminUsername " + PSLiteral(FormCreateVSS.NewVMLocalAdmin.Text) + " -AdminPassword " + PSLiteral(FormCreateVSS.NewVMLocalPwd.Text) +
                                 " -WindowsConfigurationEnableAutomaticUpdate $False -WindowsConfigurationPatchMode Manual;"

                        End If
                        ' The text of NewVMAzureSKU is used as the image version name here; the
                        ' gallery, its resource group and the image definition come from fields
                        ' held by the dialog.
                        Script = Script + "$CustomSourceImageUri=(Get-AzGalleryImageVersion -name " + PSLiteral(FormCreateVSS.NewVMAzureSKU.Text) + " -ResourceGroupName " + PSLiteral(FormCreateVSS.azGalleryRG) +
                            " -GalleryName " + PSLiteral(FormCreateVSS.azGallery) + " -GalleryImageDefinitionName " + PSLiteral(FormCreateVSS.azgalleryimdef) + ").id;"
                        Script = Script + "Set-AzVmssStorageProfile -VirtualMachineScaleSet $VMSS -OsDiskCreateOption FromImage -OsDiskOsType Windows -ImageReferenceId $CustomSourceImageUri;"
                End Select

                ' SubnetID is the object read from the subnet lookup and is turned into text for
                ' PSLiteral. The scale set gets one primary IPv4 configuration on that subnet.
                Script = Script + "$IPConfig = New-AzVmssIPConfig -Name NIC -SubnetId " + PSLiteral(SubnetID) + " -Primary True -PrivateIPAddressVersion IPv4;"

                ' Accelerated networking is added only when its box is ticked; both branches add
                ' the same single primary NIC configuration.
                If FormCreateVSS.NewVSSXLNIC.Checked = True Then
                    Script = Script + "Add-AzVmssNetworkInterfaceConfiguration -VirtualMachineScaleSet $VMSS -Name IPConfig -ipconfiguration $IPConfig -primary $True -EnableAcceleratedNetworking;"
                Else
                    Script = Script + "Add-AzVmssNetworkInterfaceConfiguration -VirtualMachineScaleSet $VMSS -Name IPConfig -ipconfiguration $IPConfig -primary $True;"
                End If

                ' Set-AzVmssStorageProfile is called a second time on the same $VMSS, this time
                ' with only the OS disk settings. Persistent disks use the chosen managed disk
                ' type with ReadWrite caching, and ephemeral disks are local with ReadOnly caching
                ' and the chosen placement.
                VMOSDiskType = FormCreateVSS.NewVMOSDiskType.Text
                Select Case VMOSDiskType
                    Case "Persistent"
                        Script = Script + "Set-AzVmssStorageProfile -VirtualMachineScaleSet $VMSS -ManagedDisk " + PSLiteral(FormCreateVSS.NewVMPersistDiskType.Text) + " -OsDiskCaching ReadWrite;"

                    Case "Ephemeral"
                        Script = Script + "Set-AzVmssStorageProfile -VirtualMachineScaleSet $VMSS -OsDiskCaching ReadOnly -DiffDiskSetting Local -DiffDiskPlacement " + PSLiteral(FormCreateVSS.NewVSEphDiskLoc.Text) + ";"
                End Select

                ' These token exchange values are not used by this handler's own calls. They are
                ' passed as arguments to the script on each VM in the two host pool branches
                ' below, with the tenant ID inserted into the issuer and token URIs.
                Dim audience2 As String = "api://AzureADTokenExchange"
                Dim issuer2 As String = "https://login.microsoftonline.com/" + strTenantID + "/v2.0"
                Dim exchangeURI2 As String = "https://login.microsoftonline.com/" + strTenantID + "/oauth2/v2.0/token"
                Dim scope2 As String = "https://management.azure.com/.default"
                Dim clientassertiontype2 As String = "urn:ietf:params:oauth:client-assertion-type:jwt-bearer"
                Dim granttype2 As String = "client_credentials"
                Dim AVDDeployScriptFileUri As String
                ' specialized becomes the script's -Rename argument: "N" by default and "Y" for a
                ' specialized image.
                specialized = "N"
                ' The value is inverted from the box: ticked gives "False" and unticked gives
                ' "True". That text is sent as AVDLogons in the host pool branches.
                If FormCreateVSS.VSSDisableAVDLogons.Checked = True Then
                    DisableAVDLogons = "False"
                Else
                    DisableAVDLogons = "True"
                End If

                ' A specialized image with no AD, host pool or Entra join still gets the
                ' extension, with only -Rename Y on its command line.
                If FormCreateVSS.NewVMImageVersion.Text = "Specialized" Then
                    specialized = "Y"
                    If FormCreateVSS.NewVMJoinADDomain.Checked = False And FormCreateVSS.VSSJoinAVDHostPool.Checked = False And FormCreateVSS.NewVMJoinEntraID.Checked = False Then
                        AVDDeployScriptFileUri = "https://raw.githubusercontent.com/MidaZa/AVDManage/refs/heads/main/AVD-Turbo5.ps1"
                        ' The comma before the URI is the PowerShell unary array operator, so
                        ' fileUris is a one-element array rather than a single string.
                        Script = Script + "$Settings = @{" + """fileUris""=," + """" + AVDDeployScriptFileUri + """" + "};"
                        Script = Script + "$PSettings = @{" + """commandToExecute""=" + """" + "powershell.exe -ExecutionPolicy ByPass -NoProfile -NoLogo -File AVD-Turbo5.ps1 -Rename " + specialized + """" + "};"
                        ' Each branch adds the extension under the same name, AVDTurbo, as a
                        ' CustomScriptExtension. The command line is in ProtectedSetting, and the
                        ' public settings carry only the file list and the join details.
                        Script = Script + "Add-AzVmssExtension -VirtualMachineScaleSet $VMSS -Name AVDTurbo -Publisher Microsoft.Compute -Type CustomScriptExtension -TypeHandlerVersion 1.10 -Setting $Settings -ProtectedSetting $PSettings -AutoUpgradeMinorVersion $true;"
                    End If

                End If

                'VM Join AD
                '*****************************************************************************************************************
                If FormCreateVSS.NewVMJoinADDomain.Checked = True And FormCreateVSS.VSSJoinAVDHostPool.Checked = False Then
                    ' Two script files are downloaded for the AD join, built as a PowerShell array
                    ' expression @("...","..."). The public settings expose the domain, admin user
                    ' and OU, but not the password.
                    AVDDeployScriptFileUri = "@(" + """" + "https://raw.githubusercontent.com/MidaZa/AVDManage/refs/heads/main/AVD-Turbo5.ps1" + """" + "," + """" +
                        "https://raw.githubusercontent.com/MidaZa/AVDManage/refs/heads/main/AVD-EntraReg.ps1" + """" + ")"
                    Script = Script + "$Settings = @{" + """fileUris""=" + AVDDeployScriptFileUri + ";" + """ADDomain""=" + PSLiteral(FormCreateVSS.NewVMJoinADDomainName.Text) + ";" + """ADAdmin""=" + PSLiteral(FormCreateVSS.NewVMJoinADUser.Text) + ";" + """OU""=" + PSLiteral(FormCreateVSS.NewVMJoinOrgUnit.Text) + "};"
                    ' The command is built as one single-quoted literal with its typed values each
                    ' quoted by CmdArg, so each reaches the script as one argument. The password
                    ' goes only into ProtectedSetting, never into the public $Settings.
                    Script = Script + "$PSettings = @{" + """commandToExecute""=" + PSLiteral("powershell.exe -ExecutionPolicy ByPass -NoProfile -NoLogo -File AVD-Turbo5.ps1 -Rename " + specialized + " -EntraJoin N -EntraDNSSuffix None -ADDomain " + CmdArg(FormCreateVSS.NewVMJoinADDomainName.Text) + " -OU " + CmdArg(FormCreateVSS.NewVMJoinOrgUnit.Text) + " -ADAdmin " + CmdArg(FormCreateVSS.NewVMJoinADUser.Text) + " -ADAdminPW " + CmdArg(FormCreateVSS.NewVMJoinADUserPwd.Text)) + "};"
                    Script = Script + "Add-AzVmssExtension -VirtualMachineScaleSet $VMSS -Name AVDTurbo -Publisher Microsoft.Compute -Type CustomScriptExtension -TypeHandlerVersion 1.10 -Setting $Settings -ProtectedSetting $PSettings -AutoUpgradeMinorVersion $true;"
                End If
                '*****************************************************************************************************************************

                'Domain Joined to AD and Hostpool

                If FormCreateVSS.NewVMJoinADDomain.Checked = True And FormCreateVSS.VSSJoinAVDHostPool.Checked = True Then
                    ' Same as the AD-only branch, plus the host pool name and the AVDLogons value
                    ' in the public settings.
                    AVDDeployScriptFileUri = "@(" + """" + "https://raw.githubusercontent.com/MidaZa/AVDManage/refs/heads/main/AVD-Turbo5.ps1" + """" + "," + """" +
                        "https://raw.githubusercontent.com/MidaZa/AVDManage/refs/heads/main/AVD-EntraReg.ps1" + """" + ")"
                    Script = Script + "$Settings = @{" + """fileUris""=" + AVDDeployScriptFileUri + ";" + """ADDomain""=" + PSLiteral(FormCreateVSS.NewVMJoinADDomainName.Text) + ";" + """ADAdmin""=" + PSLiteral(FormCreateVSS.NewVMJoinADUser.Text) + ";" + """OU""=" + PSLiteral(FormCreateVSS.NewVMJoinOrgUnit.Text) + " ; " + """HostPool""=" + PSLiteral(FormCreateVSS.VSSAVDHostPools.Text) + " ; " + """AVDLogons""=" + PSLiteral(DisableAVDLogons) + "};"
                    ' The host pool, resource group, identity and token values follow the AD
                    ' values inside the same single-quoted literal. The script on the VM receives
                    ' them as named arguments, which lets it register the host with the pool.
                    Script = Script + "$PSettings = @{" + """commandToExecute""=" + PSLiteral("powershell.exe -ExecutionPolicy ByPass -NoProfile -NoLogo -File AVD-Turbo5.ps1 -Rename " + specialized + " -EntraJoin N -EntraDNSSuffix None -ADDomain " + CmdArg(FormCreateVSS.NewVMJoinADDomainName.Text) + " -OU " + CmdArg(FormCreateVSS.NewVMJoinOrgUnit.Text) + " -ADAdmin " + CmdArg(FormCreateVSS.NewVMJoinADUser.Text) + " -ADAdminPW " + CmdArg(FormCreateVSS.NewVMJoinADUserPwd.Text) + " -HostPool " + FormCreateVSS.VSSAVDHostPools.Text + " -RG " + strWVDRG + " -AVDLogons " + DisableAVDLogons + " -ClientID " + strAVDJoinAppID + " -SubjectID " + strUMIsubject + " -TenantID " + strTenantID + " -SubID " + strSubscriptionID + " -Audience " + audience2 + " -issuer " + issuer2 + " -ExchURI " + exchangeURI2 + " -scope " + scope2 + " -cat " + clientassertiontype2 + " -creds " + granttype2) + "};"
                    Script = Script + "Add-AzVmssExtension -VirtualMachineScaleSet $VMSS -Name AVDTurbo -Publisher Microsoft.Compute -Type CustomScriptExtension -TypeHandlerVersion 1.10 -Setting $Settings -ProtectedSetting $PSettings -AutoUpgradeMinorVersion $true;"
                End If
                '*****************************************************************************************************************************

                'Entra ID only version
                '*************************************************************************************************************************

                If FormCreateVSS.NewVMJoinEntraID.Checked = True And FormCreateVSS.VSSJoinAVDHostPool.Checked = False Then
                    ' The AD domain name box is used as the Entra DNS suffix. When it is empty,
                    ' the literal None is sent, so the argument is never blank: empty gives
                    ' -EntraDNSSuffix None, and corp.local gives -EntraDNSSuffix corp.local.
                    AVDDeployScriptFileUri = "https://raw.githubusercontent.com/MidaZa/AVDManage/refs/heads/main/AVD-Turbo5.ps1"
                    Dim domain2 As String = "None"
                    If FormCreateVSS.NewVMJoinADDomainName.Text.Length <> 0 Then
                        domain2 = FormCreateVSS.NewVMJoinADDomainName.Text
                    End If
                    Script = Script + "$Settings = @{" + """fileUris""=," + """" + AVDDeployScriptFileUri + """" + " ; " + """EntraDNSSuffix""=" + PSLiteral(domain2) + "};"
                    Script = Script + "$PSettings = @{" + """commandToExecute""=" + PSLiteral("powershell.exe -ExecutionPolicy ByPass -NoProfile -NoLogo -File AVD-Turbo5.ps1 -Rename " + specialized + " -EntraJoin Y " + " -EntraDNSSuffix " + domain2) + "};"
                    Script = Script + "Add-AzVmssExtension -VirtualMachineScaleSet $VMSS -Name AVDTurbo -Publisher Microsoft.Compute -Type CustomScriptExtension -TypeHandlerVersion 1.10 -Setting $Settings -ProtectedSetting $PSettings -AutoUpgradeMinorVersion $true;"
                End If

                'Entra ID and AVD
                '*************************************************************************************************************************
                If FormCreateVSS.NewVMJoinEntraID.Checked = True And FormCreateVSS.VSSJoinAVDHostPool.Checked = True Then
                    ' Same as the Entra-only branch, plus the host pool, resource group, identity
                    ' and token exchange arguments used for host pool registration.
                    Dim domain2 As String = "None"
                    If FormCreateVSS.NewVMJoinADDomainName.Text.Length <> 0 Then
                        domain2 = FormCreateVSS.NewVMJoinADDomainName.Text
                    End If
                    AVDDeployScriptFileUri = "https://raw.githubusercontent.com/MidaZa/AVDManage/refs/heads/main/AVD-Turbo5.ps1"
                    Script = Script + "$Settings = @{" + """fileUris""=," + """" + AVDDeployScriptFileUri + """" + " ; " + """EntraDNSSuffix""=" + PSLiteral(domain2) + " ; " + """HostPool""=" + PSLiteral(FormCreateVSS.VSSAVDHostPools.Text) + " ; " + """AVDLogons""=" + PSLiteral(DisableAVDLogons) + "};"
                    Script = Script + "$PSettings = @{" + """commandToExecute""=" + PSLiteral("powershell.exe -ExecutionPolicy ByPass -NoProfile -NoLogo -File AVD-Turbo5.ps1 -Rename " + specialized + " -EntraJoin Y -EntraDNSSuffix " + domain2 + " -HostPool " + FormCreateVSS.VSSAVDHostPools.Text + " -RG " + strWVDRG + " -AVDLogons " + DisableAVDLogons + " -ClientID " + strAVDJoinAppID + " -SubjectID " + strUMIsubject + " -TenantID " + strTenantID + " -SubID " + strSubscriptionID + " -Audience " + audience2 + " -issuer " + issuer2 + " -ExchURI " + exchangeURI2 + " -scope " + scope2 + " -cat " + clientassertiontype2 + " -creds " + granttype2) + "};"
                    Script = Script + "Add-AzVmssExtension -VirtualMachineScaleSet $VMSS -Name AVDTurbo -Publisher Microsoft.Compute -Type CustomScriptExtension -TypeHandlerVersion 1.10 -Setting $Settings -ProtectedSetting $PSettings -AutoUpgradeMinorVersion $true;"
                End If

                ' Create scaleset **************
                Script = Script + "New-AzVmss -ResourceGroupName " + PSLiteral(strSSRG) + " -VMScaleSetName " + PSLiteral(FormCreateVSS.NewVSName.Text) + " -VirtualMachineScaleSet $vmss;"

                ' Add User Managed Identity if required for Entra ID join or AVD host pool
                If FormCreateVSS.VSSJoinAVDHostPool.Checked = True Or FormCreateVSS.NewVMJoinEntraID.Checked = True Then
                    ' The user-assigned identity is attached after creation, with a separate
                    ' update, whenever Entra join or host pool join is chosen.
                    Script = Script + "Update-Azvmss -ResourceGroupName " + PSLiteral(strSSRG) + " -VMScaleSetName " + PSLiteral(FormCreateVSS.NewVSName.Text) + " -IdentityType UserAssigned -IdentityId " + PSLiteral(strUMIResourceID) + ";"
                End If

                ' Add instances of Scaleset
                Script = Script + "Update-Azvmss -ResourceGroupName " + PSLiteral(strSSRG) + " -VMScaleSetName " + PSLiteral(FormCreateVSS.NewVSName.Text) + " -SkuCapacity " + FormCreateVSS.NewVSInstances.Value.ToString

                ' Only for an AD join with a proxy VM configured and at least one instance, a run
                ' command is started asynchronously on that VM. It waits 40 seconds, runs a delta
                ' directory sync, and writes a "create" + ticks + ":" + scale set name marker.
                If FormCreateVSS.NewVMJoinADDomain.Checked = True And DeleteADProxy <> Nothing And FormCreateVSS.NewVSInstances.Value > 0 Then
                    ticks = getticks()
                    Script = Script + ";Set-AzVMRunCommand -ErrorAction Continue -AsyncExecution -RunCommandName RunPowerShellScript -VMName " + PSLiteral(DeleteADProxyName) + " -ResourceGroupName " + PSLiteral(DeleteADProxyRG) + " -Location " + PSLiteral(DeleteADProxyLoc) +
                        " -SourceScript {Start-Sleep -Seconds 40; Start-ADSyncSyncCycle -PolicyType Delta;write-host " + PSLiteral("create" + ticks + ":" + FormCreateVSS.NewVSName.Text) + ";}"
                End If

                '****************************
                Script = "{" + Script + "}"

                ' Check access tokens still valid
                CheckTokens()

                ' Get WVD Reg Token
                If FormCreateVSS.VSSJoinAVDHostPool.Checked = True And FormCreateVSS.NewVSInstances.Value > 0 Then
                    ' A registration token is generated for the chosen host pool only when
                    ' instances will join it; with zero instances this step is skipped.
                    genWVDToken(FormCreateVSS.VSSAVDHostPools.Text)
                End If

                'Start background powershell to create new session hosts
                stopworker()
                ' The job is named "CreateScaleSet:" plus the scale set name. Invoke returns once
                ' the job has started, while the Azure work runs in the background job.
                PS2.AddScript("start-job -name " + PSLiteral("CreateScaleSet:" + FormCreateVSS.NewVSName.Text) + " -scriptblock " + Script)
                PSresults = PS2.Invoke()
                PS2.Commands.Clear()

                Me.Cursor = Cursors.Default

            Catch ex As Exception
                ' PS2 is cleared on failure so a partly added command is not run by its next use.
                PS2.Commands.Clear()
                Me.Cursor = Cursors.Default
                MsgBox(ex.Message, vbExclamation)
            End Try
            Me.Cursor = Cursors.Default
            ' The dialog is disposed only on the OK path here; the Cancel path disposes it before
            ' leaving.
            FormCreateVSS.Dispose()
        End If

        ' Results are dropped and the handler waits one second before currentnode is set back to
        ' aznode and the job list is refreshed.
        results = Nothing
        PSresults = Nothing
        Thread.Sleep(1000)
        Me.Cursor = Cursors.Default
        currentnode = aznode
        RefreshJobs()


    End Sub

    ''' <summary>
    ''' Wraps the value in single quotes and escapes any quote characters inside it, so PowerShell
    ''' reads it as literal text with no $ expansion. For example, O'Neil becomes 'O''Neil', and
    ''' Nothing becomes ''.
    ''' </summary>
    Private Shared Function PSLiteral(value As String) As String
        If value Is Nothing Then value = ""
        Return "'" + System.Management.Automation.Language.CodeGeneration.EscapeSingleQuotedStringContent(value) + "'"
    End Function

    ''' <summary>
    ''' Returns the value as one argument of a Windows command line: in double quotes, with its
    ''' double quotes and the backslashes before them or at its end escaped. For example,
    ''' My "Pass" becomes "My \"Pass\"", and Nothing becomes "".
    ''' </summary>
    Private Shared Function CmdArg(value As String) As String
        ' Group 1 is a run of backslashes and group 2 is either a double quote or the end of the
        ' text. Only backslashes before a quote or at the end are doubled, and a quote becomes \".
        ' For example, C:\dir\ gives "C:\dir\\": the inner backslash stays, and the final one is
        ' doubled so the closing quote is not escaped.
        Return """" + Regex.Replace(If(value, ""), "(\\*)(""|$)", Function(m) m.Groups(1).Value + m.Groups(1).Value + If(m.Groups(2).Value = "", "", "\""")) + """"
    End Function

End Class
