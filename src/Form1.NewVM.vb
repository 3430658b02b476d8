Imports System.Threading
Imports System.Management.Automation

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub NewVM_Click(sender As Object, e As EventArgs) Handles NewVM.Click
        Dim NICID, newnicname As String
        ' The selected node is stored in currentnode for the duration of the handler and replaced
        ' with VMsnode at the end, whichever way the dialog closes.
        currentnode = AZTreeView.SelectedNode
        Dim strVM As String = AZTreeView.SelectedNode.Name
        ' The handler needs a selected tree node with a non-Nothing Tag; otherwise it throws here,
        ' before any PowerShell call or dialog.
        Dim strVMRG As String = AZTreeView.SelectedNode.Tag.ToString
        Dim iResult As DialogResult
        ' The time is captured once so that the OS disk name is fixed before any script is built.
        ' The name created in the disk step and the name removed in the cleanup step therefore
        ' always match.
        Dim datenow As DateTime = DateTime.Now
        Dim strosdisk As String

        ' CheckTokens runs before the first use of the shared PS runspace; it runs again later,
        ' before the job is started on PS2.
        Call CheckTokens()

        Try
            ' Only networks whose Location equals strLocation are listed, sorted by name, so the
            ' dialog offers networks in the same region the NIC and VM will use.
            PS.AddScript("Get-AzVirtualNetwork | where-object {$_.Location -eq '" & strLocation & "'} | select Name | sort-object -property Name")
            ' results is a form-level field shared with the rest of the handler; it is reused for
            ' the subnet and NIC lookups and set to Nothing at the end.
            results = PS.Invoke
            PS.Commands.Clear()
        Catch ex As Exception
            PS.Commands.Clear()
            MsgBox(ex.Message, vbExclamation)
        End Try

        If results IsNot Nothing Then
            For Each result In results
                ' Each returned object is read through its "Name" member; the values are appended
                ' to the dialog's virtual network list before the dialog is shown.
                FormCreateVM.NewVMVirtNetwork.Items.Add(result.Members("Name").Value)
            Next
        End If

        FormCreateVM.NewVMLoc.Text = strLocation

        FormCreateVM.NewVMRG.Text = strMasterRG

        ' The dialog is modal, so nothing below runs until it closes. A result other than OK or
        ' Cancel skips creation but still reaches the cleanup at the end.
        iResult = FormCreateVM.ShowDialog()

        If iResult = DialogResult.Cancel Then
            ' On Cancel the dialog is disposed and the handler returns early, so the closing
            ' refresh and node reset are not run on this path.
            FormCreateVM.Dispose()
            Exit Sub
        ElseIf iResult = DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor

            ' The NIC name is derived from the VM name; for VM "vm01" it is "vm01-nic". The
            ' cleanup statement appended to the script removes a NIC by this same name.
            newnicname = FormCreateVM.NewVMName.Text & "-nic"

            'create nic
            Dim selsubnet As String = FormCreateVM.NewVMVirtSubnet.Text
            Dim strsubnet As String = System.Text.RegularExpressions.Regex.Replace(selsubnet, "-[^-]*$", "")
            ' The name is the VM name plus "-OSDisk-" and a stamp of year, three-letter month,
            ' two-digit day, a dash, then 24-hour hours and minutes.
            strosdisk = FormCreateVM.NewVMName.Text & "-OSDisk-" & datenow.ToString("yyyyMMMdd-HHmm")
            Dim snetid As Object
            Try
                ' The subnet is found by exact name inside the chosen network. If none matches,
                ' results(0) throws and the Catch below reports a NIC failure.
                PS.AddScript("Get-AzVirtualNetwork -Name " & FormCreateVM.NewVMVirtNetwork.Text & " | Select-Object -ExpandProperty subnets | Where-Object {$_.Name -eq '" & strsubnet & "'}")
                results = PS.Invoke
                PS.Commands.Clear()
                snetid = results(0).Members("ID").Value

                ' The NIC is created synchronously on the UI thread in the dialog's resource
                ' group. Everything after this runs later inside a background job.
                PS.AddScript("New-AzNetworkInterface -Name " + newnicname + " -ResourceGroupName " + FormCreateVM.NewVMRG.Text + " -Location " + strLocation + " -SubnetId " + snetid + " -Force")
                results = PS.Invoke
                PS.Commands.Clear()
                ' NICID is embedded in every image branch below through Add-AzVMNetworkInterface
                ' with -DeleteOption Delete.
                NICID = results(0).Members("ID").Value

            Catch ex As Exception
                ' On any failure in the subnet lookup or NIC creation, the cursor is restored, two
                ' messages are shown, and the dialog is disposed. The handler then exits before
                ' any VM script is built.
                PS.Commands.Clear()
                Me.Cursor = Cursors.Default
                MsgBox(ex.Message, vbExclamation)
                MsgBox("Unable to create the NIC. Please check your permissions for Virtual Network: " & FormCreateVM.NewVMVirtNetwork.Text & " and the Resource Group", vbOKOnly, "Create VM")
                FormCreateVM.Dispose()
                Exit Sub
            End Try

            ' Each branch appends PowerShell statements separated by semicolons, all threading the
            ' same $VirtualMachine variable. The statements are later run together as one script
            ' block, so their order is the order of execution.
            Dim AzVMcreate As String = Nothing
            ' If the image source text matches none of the four cases, AzVMcreate stays Nothing.
            ' VB then treats it as an empty string in the appends that follow.
            Select Case FormCreateVM.NewVMImageSource.Text
                Case "Azure Gallery"
                    ' The local admin password and user name pass through PSQuote before being
                    ' embedded in the script text. The secure string and PSCredential are then
                    ' built inside the job, not in this process.
                    AzVMcreate = "$LocPass=ConvertTo-SecureString " + PSQuote(FormCreateVM.NewVMLocalPwd.Text) + " -AsPlainText -Force;"
                    AzVMcreate += "$LocalCreds = New-Object System.Management.Automation.PSCredential (" + PSQuote(FormCreateVM.NewVMLocalAdmin.Text) + ", $LocPass);"
                    AzVMcreate += "$VirtualMachine = New-AzVMConfig -VMName " + FormCreateVM.NewVMName.Text + " -VMSize " + FormCreateVM.NewVMSize.Text + ";"
                    ' Only the exact text "TrustedLaunch" is passed on as a security type; any
                    ' other selection sends an empty security type.
                    If FormCreateVM.NewVMSecType.Text = "TrustedLaunch" Then
                        AzVMcreate += "$VirtualMachine = Set-AzVMSecurityProfile -VM $VirtualMachine -SecurityType " + FormCreateVM.NewVMSecType.Text + ";"
                    Else
                        AzVMcreate += "$VirtualMachine = Set-AzVMSecurityProfile -VM $VirtualMachine -SecurityType '';"
                    End If
                    ' Publisher, offer and SKU come from the dialog, and the image version is
                    ' always 'latest'.
                    AzVMcreate += "$VirtualMachine = Set-AzVMSourceImage -VM $VirtualMachine -PublisherName '" + FormCreateVM.NewVMAzurePublisher.Text + "' -Offer '" + FormCreateVM.NewVMAzureOffer.Text + "' -Skus '" + FormCreateVM.NewVMAzureSKU.Text + "' -Version 'latest';"
                    AzVMcreate += "$VirtualMachine = Set-AzVMOperatingSystem -VM $VirtualMachine -Windows -ComputerName " + FormCreateVM.NewVMName.Text + " -ProvisionVMAgent -Credential $LocalCreds;"
                    AzVMcreate += "$VirtualMachine = Add-AzVMNetworkInterface -VM $VirtualMachine -Id " + NICID + " -DeleteOption Delete;"
                Case "Managed Image"
                    AzVMcreate = "$LocPass=ConvertTo-SecureString " + PSQuote(FormCreateVM.NewVMLocalPwd.Text) + " -AsPlainText -Force;"
                    AzVMcreate += "$LocalCreds = New-Object System.Management.Automation.PSCredential (" + PSQuote(FormCreateVM.NewVMLocalAdmin.Text) + ", $LocPass);"
                    AzVMcreate += "$VirtualMachine = New-AzVMConfig -VMName " + FormCreateVM.NewVMName.Text + " -VMSize " + FormCreateVM.NewVMSize.Text + ";"
                    ' The managed image is resolved by name inside the job, and its resource id
                    ' becomes the source image.
                    AzVMcreate += "$CustomSourceImageUri=(get-AzImage -name " + FormCreateVM.NewVMSource.Text + ").id;"
                    AzVMcreate += "$VirtualMachine = Set-AzVMSourceImage -VM $VirtualMachine -Id $CustomSourceImageUri;"
                    AzVMcreate += "$VirtualMachine = Set-AzVMOperatingSystem -VM $VirtualMachine -Windows -ComputerName " + FormCreateVM.NewVMName.Text + " -Credential $LocalCreds;"
                    AzVMcreate += "$VirtualMachine = Add-AzVMNetworkInterface -VM $VirtualMachine -Id " + NICID + " -DeleteOption Delete;"
                Case "Snapshot"
                    ' The Snapshot source gets no credentials, OS profile or source image here.
                    ' Its OS disk comes from the snapshot copy built in the Persistent disk
                    ' branch.
                    AzVMcreate = "$VirtualMachine = New-AzVMConfig -VMName " + FormCreateVM.NewVMName.Text + " -VMSize " + FormCreateVM.NewVMSize.Text + ";"
                    AzVMcreate += "$VirtualMachine = Add-AzVMNetworkInterface -VM $VirtualMachine -Id " + NICID + " -DeleteOption Delete;"
                Case "Compute Gallery"
                    ' For a "Specialized" image version, credentials and the OS profile are
                    ' skipped. In that case the first append below starts from Nothing.
                    If FormCreateVM.NewVMImageVersion.Text <> "Specialized" Then
                        AzVMcreate = "$LocPass=ConvertTo-SecureString " + PSQuote(FormCreateVM.NewVMLocalPwd.Text) + " -AsPlainText -Force;"
                        AzVMcreate += "$LocalCreds = New-Object System.Management.Automation.PSCredential (" + PSQuote(FormCreateVM.NewVMLocalAdmin.Text) + ", $LocPass);"
                    End If
                    AzVMcreate += "$VirtualMachine = New-AzVMConfig -VMName " + FormCreateVM.NewVMName.Text + " -VMSize " + FormCreateVM.NewVMSize.Text + ";"
                    If FormCreateVM.NewVMSecType.Text = "TrustedLaunch" Then
                        AzVMcreate += "$VirtualMachine = Set-AzVMSecurityProfile -VM $VirtualMachine -SecurityType " + FormCreateVM.NewVMSecType.Text + ";"
                    Else
                        AzVMcreate += "$VirtualMachine = Set-AzVMSecurityProfile -VM $VirtualMachine -SecurityType '';"
                    End If
                    ' The dialog's SKU text is used as the gallery image version name. Gallery,
                    ' resource group and image definition come from FormCreateVM fields.
                    AzVMcreate += "$CustomSourceImageUri=(Get-AzGalleryImageVersion -name " + FormCreateVM.NewVMAzureSKU.Text + " -ResourceGroupName " + FormCreateVM.azGalleryRG + " -GalleryName " + FormCreateVM.azGallery + " -GalleryImageDefinitionName " + FormCreateVM.azgalleryimdef + ").id;"
                    AzVMcreate += "$VirtualMachine = Set-AzVMSourceImage -VM $VirtualMachine -Id $CustomSourceImageUri;"
                    If FormCreateVM.NewVMImageVersion.Text <> "Specialized" Then
                        AzVMcreate += "$VirtualMachine = Set-AzVMOperatingSystem -VM $VirtualMachine -Windows -ComputerName " + FormCreateVM.NewVMName.Text + " -Credential $LocalCreds;"
                    End If
                    AzVMcreate += "$VirtualMachine = Add-AzVMNetworkInterface -VM $VirtualMachine -Id " + NICID + " -DeleteOption Delete;"
            End Select


            Select Case FormCreateVM.NewVMOSDiskType.Text
                Case "Persistent"
                    ' With a snapshot, the snapshot is copied into a new managed disk named
                    ' strosdisk with the chosen SKU in strLocation. That disk is then attached
                    ' rather than created from an image.
                    If FormCreateVM.NewVMImageSource.Text = "Snapshot" Then
                        AzVMcreate += "$CustomSourceImageUri=(Get-AzSnapshot -name " + FormCreateVM.NewVMSource.Text + ").id;"
                        AzVMcreate += "$diskConfig = New-AzDiskConfig -SkuName " + FormCreateVM.NewVMPersistDiskType.Text + " -Location " + strLocation + " -CreateOption Copy -SourceResourceId $CustomSourceImageUri -OsType Windows;"
                        AzVMcreate += "$disk = New-AzDisk -DiskName " + strosdisk + " -Disk $diskConfig -ResourceGroupName " + FormCreateVM.NewVMRG.Text + " ;"
                        AzVMcreate += "$VirtualMachine = Set-AzVMOSDisk -VM $VirtualMachine -ManagedDiskId $disk.Id -CreateOption Attach -Windows -DeleteOption Delete;"
                    Else
                        ' Other sources create the OS disk from the image under the fixed name
                        ' strosdisk. The disk is deleted with the VM, and the cleanup step can
                        ' also find it by that name.
                        AzVMcreate += "$VirtualMachine = Set-AzVMOSDisk -DiskName " + strosdisk + " -VM $VirtualMachine -CreateOption FromImage -Caching ReadWrite -Windows -DeleteOption Delete -StorageAccountType " + FormCreateVM.NewVMPersistDiskType.Text + ";"
                    End If
                Case "Ephemeral"
                    ' The ephemeral case sets no disk name or delete option. Disk placement comes
                    ' from the dialog and caching is ReadOnly.
                    AzVMcreate += "$VirtualMachine = Set-AzVMOSDisk -VM $VirtualMachine -CreateOption FromImage -DiffDiskSetting Local -DiffDiskPlacement " + FormCreateVM.NewVMEphDiskLoc.Text + " -Caching ReadOnly -Windows;"
            End Select

            ' Boot diagnostics are disabled before New-AzVM, which is the statement that actually
            ' deploys the configured VM.
            AzVMcreate += "$VirtualMachine = Set-AzVMBootDiagnostic -VM $VirtualMachine -Disable;"
            AzVMcreate += "New-AzVM -ResourceGroupName " + FormCreateVM.NewVMRG.Text + " -Location " + strLocation + " -VM $VirtualMachine -DisableBginfoExtension -Verbose;"

            'deal with extensions is deploying from Compute Gallery or specialised image

            Dim strrename As String = "N"
            Dim fileuri As String
            Dim strMain As String

            ' Extensions are added only for non-snapshot sources. The -Rename flag is "Y" for
            ' Specialized versions and "N" otherwise.
            If FormCreateVM.NewVMImageSource.Text <> "Snapshot" Then
                Select Case FormCreateVM.NewVMImageVersion.Text
                    Case "Specialized"
                        strrename = "Y"
                        'add extension for rename
                        If FormCreateVM.NewVMJoinADDomain.Checked = True Then
                            fileuri = "https://scripts.example/AVDManage/AVD-Turbo5.ps1"
                            ' Domain, admin and OU go into public Settings. The password appears
                            ' only inside commandToExecute in ProtectedSettings, with each
                            ' argument passed through CmdArg and the whole command through
                            ' PSQuote.
                            AzVMcreate += "$Settings = @{""fileUris""=,""" + fileuri + """ ; ""ADDomain""=" + PSQuote(FormCreateVM.NewVMJoinADDomainName.Text) + " ; ""ADAdmin""=" + PSQuote(FormCreateVM.NewVMJoinADUser.Text) + "; ""OU""=" + PSQuote(FormCreateVM.NewVMJoinOrgUnit.Text) + "};"
                            AzVMcreate += "$PSettings = @{""commandToExecute""=" + PSQuote("powershell.exe -ExecutionPolicy ByPass -NoProfile -NoLogo -NoProfile -NoLogo -File AVD-Turbo5.ps1 -Rename " + strrename + " -ADDomain " + CmdArg(FormCreateVM.NewVMJoinADDomainName.Text) + " -OU " + CmdArg(FormCreateVM.NewVMJoinOrgUnit.Text) + " -ADAdmin " + CmdArg(FormCreateVM.NewVMJoinADUser.Text) + " -ADAdminPW " + CmdArg(FormCreateVM.NewVMJoinADUserPwd.Text)) + "};"
                            AzVMcreate += "$VirtualMachine=Set-AzVMExtension -Name 'AVDTurbo' -VMName " + FormCreateVM.NewVMName.Text + " -ResourceGroupName " + FormCreateVM.NewVMRG.Text + " -Publisher Microsoft.Compute -Type CustomScriptExtension -TypeHandlerVersion 1.10 -Settings $Settings -ProtectedSettings $PSettings;"
                        Else
                            fileuri = "https://scripts.example/AVDManage/AVD-Turbo5.ps1"
                            AzVMcreate += "$Settings = @{""fileUris""=,""" + fileuri + """};"
                            ' Without domain join, a Specialized image still gets the extension so
                            ' the script runs with -Rename Y and no domain arguments.
                            AzVMcreate += "$PSettings = @{""commandToExecute""=""powershell.exe -ExecutionPolicy ByPass -NoProfile -NoLogo -NoProfile -NoLogo -File AVD-Turbo5.ps1 -Rename " + strrename + " ""};"
                            AzVMcreate += "$VirtualMachine=Set-AzVMExtension -Name 'AVDTurbo' -VMName " + FormCreateVM.NewVMName.Text + " -ResourceGroupName " + FormCreateVM.NewVMRG.Text + " -Publisher Microsoft.Compute -Type CustomScriptExtension -TypeHandlerVersion 1.10 -Settings $Settings -ProtectedSettings $PSettings;"
                        End If
                    ' Non-Specialized images get the extension only when domain join is checked;
                    ' otherwise no extension statement is appended.
                    Case Else
                        strrename = "N"
                        If FormCreateVM.NewVMJoinADDomain.Checked = True Then
                            fileuri = "https://scripts.example/AVDManage/AVD-Turbo5.ps1"
                            AzVMcreate += "$Settings = @{""fileUris""=,""" + fileuri + """ ; ""ADDomain""=" + PSQuote(FormCreateVM.NewVMJoinADDomainName.Text) + " ; ""ADAdmin""=" + PSQuote(FormCreateVM.NewVMJoinADUser.Text) + "; ""OU""=" + PSQuote(FormCreateVM.NewVMJoinOrgUnit.Text) + "};"
                            AzVMcreate += "$PSettings = @{""commandToExecute""=" + PSQuote("powershell.exe -ExecutionPolicy ByPass -NoProfile -NoLogo -NoProfile -NoLogo -File AVD-Turbo5.ps1 -Rename " + strrename + " -ADDomain " + CmdArg(FormCreateVM.NewVMJoinADDomainName.Text) + " -OU " + CmdArg(FormCreateVM.NewVMJoinOrgUnit.Text) + " -ADAdmin " + CmdArg(FormCreateVM.NewVMJoinADUser.Text) + " -ADAdminPW " + CmdArg(FormCreateVM.NewVMJoinADUserPwd.Text)) + "};"
                            AzVMcreate += "$VirtualMachine=Set-AzVMExtension -Name 'AVDTurbo' -VMName " + FormCreateVM.NewVMName.Text + " -ResourceGroupName " + FormCreateVM.NewVMRG.Text + " -Publisher Microsoft.Compute -Type CustomScriptExtension -TypeHandlerVersion 1.10 -Settings $Settings -ProtectedSettings $PSettings;"
                        End If
                End Select

            End If

            'if the VM was not created, remove the nic and the disk
            AzVMcreate += "if (-not(get-azvm -ResourceGroupName " + strMasterRG + " -Name " + FormCreateVM.NewVMName.Text + ")){start-sleep -seconds 181;" + "Remove-AzNetworkInterface -Name " + newnicname + " -ResourceGroupName " + FormCreateVM.NewVMRG.Text + " -Force; Remove-AzDisk -Name " + strosdisk + " -ResourceGroupName " + FormCreateVM.NewVMRG.Text + " -Force;}"
            ' The last appended statement checks for the VM in strMasterRG. If it is absent, the
            ' script waits 181 seconds, then removes the NIC and OS disk from the dialog's
            ' resource group. The braces make the whole text a script block literal for Start-Job.
            strMain = "{" + AzVMcreate + "}"

            Try
                Call CheckTokens()

                Call stopworker()

                ' The job is named "CreateVM:" plus the VM name, for example "CreateVM:vm01".
                ' Start-Job returns once the job is started, so creation continues in the
                ' background after Invoke returns.
                PS2.AddScript("start-job -name CreateVM:" + FormCreateVM.NewVMName.Text + " -scriptblock " + strMain)
                PSresults = PS2.Invoke
                PS2.Commands.Clear()

                Me.Cursor = Cursors.Default
            Catch ex As Exception
                PS2.Commands.Clear()
                Me.Cursor = Cursors.Default
                MsgBox(ex.Message, vbExclamation)
            End Try

            ' The dialog is disposed on the OK path whether the job started or the Catch reported
            ' an error.
            FormCreateVM.Dispose()

        End If


        ' Clearing the shared result fields keeps this run's objects from being read by later
        ' code.
        results = Nothing
        PSresults = Nothing

        ' The one-second pause blocks the UI thread, giving the new job time to be registered
        ' before RefreshJobs runs.
        Thread.Sleep(1000)

        Me.Cursor = Cursors.Default

        ' The current node is reset to the VMs node, then RefreshJobs runs as the last step of
        ' every non-cancel path.
        currentnode = VMsnode

        RefreshJobs()
    End Sub

End Class
