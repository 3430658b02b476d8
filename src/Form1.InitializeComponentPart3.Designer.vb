Partial Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Label66.ForeColor = System.Drawing.SystemColors.Highlight
        Label66.Location = New System.Drawing.Point(5, 10)
        Label66.Name = "Label66"
        Label66.Size = New System.Drawing.Size(201, 20)
        Label66.TabIndex = 24
        Label66.Text = "Application Registration"
        ServPCreated.AutoSize = True
        ServPCreated.Location = New System.Drawing.Point(120, 60)
        ServPCreated.MinimumSize = New System.Drawing.Size(280, 13)
        ServPCreated.Name = "ServPCreated"
        ServPCreated.Size = New System.Drawing.Size(280, 13)
        ServPCreated.TabIndex = 20
        ServPCreated.Text = "N/A"
        Label73.AutoSize = True
        Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label73.Location = New System.Drawing.Point(10, 80)
        Label73.Name = "Label73"
        Label73.Size = New System.Drawing.Size(20, 13)
        Label73.TabIndex = 19
        Label73.Text = "ID"
        ServPName.AutoSize = True
        ServPName.Location = New System.Drawing.Point(120, 40)
        ServPName.MinimumSize = New System.Drawing.Size(280, 13)
        ServPName.Name = "ServPName"
        ServPName.Size = New System.Drawing.Size(280, 13)
        ServPName.TabIndex = 11
        ServPName.Text = "N/A"
        Label82.AutoSize = True
        Label82.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label82.Location = New System.Drawing.Point(10, 40)
        Label82.Name = "Label82"
        Label82.Size = New System.Drawing.Size(39, 13)
        Label82.TabIndex = 0
        Label82.Text = "Name"
        DGJob.AllowUserToDeleteRows = False
        DGJob.AllowUserToOrderColumns = True
        DGJob.AllowUserToResizeRows = False
        DGJob.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        DGJob.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        DGJob.BorderStyle = BorderStyle.Fixed3D
        DataGridViewCellStyle42.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle42.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle42.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle42.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle42.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle42.WrapMode = DataGridViewTriState.[True]
        DGJob.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle42
        DGJob.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DGJob.Columns.AddRange(New DataGridViewColumn() {Me.DGVJob, Me.DGVStart, Me.DGVEnd, Me.DGVStatus, Me.DGVID})
        DGJob.Location = New System.Drawing.Point(10, 570)
        DGJob.MaximumSize = New System.Drawing.Size(1240, 160)
        DGJob.MinimumSize = New System.Drawing.Size(1240, 22)
        DGJob.MultiSelect = False
        DGJob.Name = "DGJob"
        DGJob.RowHeadersVisible = False
        DGJob.ScrollBars = ScrollBars.Vertical
        DGJob.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DGJob.Size = New System.Drawing.Size(1240, 22)
        DGJob.TabIndex = 11
        DGJob.TabStop = False
        DGVJob.HeaderText = "Job Name"
        DGVJob.Name = "DGVJob"
        DGVJob.ReadOnly = True
        DGVStart.HeaderText = "Start Time"
        DGVStart.Name = "DGVStart"
        DGVStart.ReadOnly = True
        DGVEnd.HeaderText = "End Time"
        DGVEnd.Name = "DGVEnd"
        DGVStatus.HeaderText = "Job Status"
        DGVStatus.Name = "DGVStatus"
        DGVID.HeaderText = "JobID"
        DGVID.Name = "DGVID"
        DGVID.Visible = False
        JobContextMenu.Items.AddRange(New ToolStripItem() {JobDetails})
        JobContextMenu.Name = "JobContextMenu"
        JobContextMenu.Size = New System.Drawing.Size(110, 26)
        JobDetails.Name = "JobDetails"
        JobDetails.Size = New System.Drawing.Size(109, 22)
        JobDetails.Text = "Details"
        ButtonRefresh.Location = New System.Drawing.Point(1190, 540)
        ButtonRefresh.Name = "ButtonRefresh"
        ButtonRefresh.Size = New System.Drawing.Size(60, 20)
        ButtonRefresh.TabIndex = 12
        ButtonRefresh.Text = "Refresh"
        ButtonRefresh.UseVisualStyleBackColor = True
        ButtonRefresh.Visible = False
        Label25.AutoSize = True
        Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label25.ForeColor = System.Drawing.SystemColors.Highlight
        Label25.Location = New System.Drawing.Point(10, 540)
        Label25.Name = "Label25"
        Label25.Size = New System.Drawing.Size(47, 20)
        Label25.TabIndex = 25
        Label25.Text = "Jobs"
        VSSContextMenu.Items.AddRange(New ToolStripItem() {Me.NewVSS})
        VSSContextMenu.Name = "VSSContextMenu"
        VSSContextMenu.Size = New System.Drawing.Size(148, 26)
        NewVSS.Name = "NewVSS"
        NewVSS.Size = New System.Drawing.Size(147, 22)
        NewVSS.Text = "New Scale Set"
        SSContextMenu.Items.AddRange(New ToolStripItem() {Me.ModifyScaleSet, Me.SSNewTask, Me.SSPower, Me.SSOps, Me.SSWVD, Me.DeleteScaleSet})
        SSContextMenu.Name = "SSContextMenu"
        SSContextMenu.Size = New System.Drawing.Size(159, 136)
        ModifyScaleSet.Name = "ModifyScaleSet"
        ModifyScaleSet.Size = New System.Drawing.Size(158, 22)
        ModifyScaleSet.Text = "Modify ScaleSet"
        SSNewTask.Name = "SSNewTask"
        SSNewTask.Size = New System.Drawing.Size(158, 22)
        SSNewTask.Text = "New Task"
        SSNewTask.Visible = False
        SSPower.DropDownItems.AddRange(New ToolStripItem() {Me.SSStartAll, Me.SSRestartAll, Me.SSStopAll})
        SSPower.Name = "SSPower"
        SSPower.Size = New System.Drawing.Size(158, 22)
        SSPower.Text = "Power"
        SSStartAll.Name = "SSStartAll"
        SSStartAll.Size = New System.Drawing.Size(127, 22)
        SSStartAll.Text = "Start All"
        SSRestartAll.Name = "SSRestartAll"
        SSRestartAll.Size = New System.Drawing.Size(127, 22)
        SSRestartAll.Text = "Restart All"
        SSStopAll.Name = "SSStopAll"
        SSStopAll.Size = New System.Drawing.Size(127, 22)
        SSStopAll.Text = "Stop All"
        SSOps.DropDownItems.AddRange(New ToolStripItem() {Me.SSUpdateAll, Me.SSRedployAll, Me.SSReImageAll})
        SSOps.Name = "SSOps"
        SSOps.Size = New System.Drawing.Size(158, 22)
        SSOps.Text = "Operations"
        SSUpdateAll.Name = "SSUpdateAll"
        SSUpdateAll.Size = New System.Drawing.Size(146, 22)
        SSUpdateAll.Text = "Update All"
        SSRedployAll.Name = "SSRedployAll"
        SSRedployAll.Size = New System.Drawing.Size(146, 22)
        SSRedployAll.Text = "Re-Deploy All"
        SSReImageAll.Name = "SSReImageAll"
        SSReImageAll.Size = New System.Drawing.Size(146, 22)
        SSReImageAll.Text = "Re-Image All"
        SSWVD.DropDownItems.AddRange(New ToolStripItem() {Me.SSWVDEnableLogons, Me.SSWVDDisableLogons})
        SSWVD.Name = "SSWVD"
        SSWVD.Size = New System.Drawing.Size(158, 22)
        SSWVD.Text = "AVD"
        SSWVD.Visible = False
        SSWVDEnableLogons.Name = "SSWVDEnableLogons"
        SSWVDEnableLogons.Size = New System.Drawing.Size(154, 22)
        SSWVDEnableLogons.Text = "Enable Logons"
        SSWVDDisableLogons.Name = "SSWVDDisableLogons"
        SSWVDDisableLogons.Size = New System.Drawing.Size(154, 22)
        SSWVDDisableLogons.Text = "Disable Logons"
        DeleteScaleSet.Name = "DeleteScaleSet"
        DeleteScaleSet.Size = New System.Drawing.Size(158, 22)
        DeleteScaleSet.Text = "Delete Scale Set"
        VSSPanel.BorderStyle = BorderStyle.Fixed3D
        VSSPanel.Controls.Add(VSSDisableAVDLogons)
        VSSPanel.Controls.Add(VSSAVDTokenExpiry)
        VSSPanel.Controls.Add(VSSGenWVDToken)
        VSSPanel.Controls.Add(Label76)
        VSSPanel.Controls.Add(VSSProfileUpdated)
        VSSPanel.Controls.Add(VSSOrchMode)
        VSSPanel.Controls.Add(VSSDiskController)
        VSSPanel.Controls.Add(Label126)
        VSSPanel.Controls.Add(VSSIMGallery)
        VSSPanel.Controls.Add(VSSXLNIC)
        VSSPanel.Controls.Add(Label105)
        VSSPanel.Controls.Add(VSSVMImageOsState)
        VSSPanel.Controls.Add(VMSSIMAGEID)
        VSSPanel.Controls.Add(VMSSID)
        VSSPanel.Controls.Add(LinkVMSS)
        VSSPanel.Controls.Add(ButtonGetVMs)
        VSSPanel.Controls.Add(VSSWVDHostPool)
        VSSPanel.Controls.Add(labelVSSWVDHostPool)
        VSSPanel.Controls.Add(Label52)
        VSSPanel.Controls.Add(VSSImageIDVAL)
        VSSPanel.Controls.Add(labelVSSJoinDomain)
        VSSPanel.Controls.Add(labelVSSJoinUser)
        VSSPanel.Controls.Add(labelVSSJoinOU)
        VSSPanel.Controls.Add(VSSJoinADDomainUser)
        VSSPanel.Controls.Add(VSSJoinADOrgUnit)
        VSSPanel.Controls.Add(VSSJoinADDomainName)
        VSSPanel.Controls.Add(labelVSSJoinType)
        VSSPanel.Controls.Add(VSSVMImageID)
        VSSPanel.Controls.Add(Label41)
        VSSPanel.Controls.Add(Label37)
        VSSPanel.Controls.Add(VSSIMOffer)
        VSSPanel.Controls.Add(VSSIMPublisher)
        VSSPanel.Controls.Add(VSSIMSKU)
        VSSPanel.Controls.Add(Label44)
        VSSPanel.Controls.Add(Label46)
        VSSPanel.Controls.Add(VSImageVal)
        VSSPanel.Controls.Add(VSSVMNamePrefixVal)
        VSSPanel.Controls.Add(Label38)
        VSSPanel.Controls.Add(Label36)
        VSSPanel.Controls.Add(VSSInstanceGridView)
        VSSPanel.Controls.Add(VSSDiskStorageVal)
        VSSPanel.Controls.Add(Label45)
        VSSPanel.Controls.Add(Label31)
        VSSPanel.Controls.Add(VSSSUbnetVal)
        VSSPanel.Controls.Add(Label40)
        VSSPanel.Controls.Add(VSSSubnetNameVal)
        VSSPanel.Controls.Add(Label42)
        VSSPanel.Controls.Add(VSSSecType)
        VSSPanel.Controls.Add(labelVSsectype)
        VSSPanel.Controls.Add(VSSUpdateVal)
        VSSPanel.Controls.Add(Label47)
        VSSPanel.Controls.Add(VSSSubnetIDVAL)
        VSSPanel.Controls.Add(Label49)
        VSSPanel.Controls.Add(VSSCapacityVal)
        VSSPanel.Controls.Add(labelVSSCapacity)
        VSSPanel.Controls.Add(VSSCreatedVal)
        VSSPanel.Controls.Add(Label53)
        VSSPanel.Controls.Add(VSSProvStateVal)
        VSSPanel.Controls.Add(VSSCachingVal)
        VSSPanel.Controls.Add(Label57)
        VSSPanel.Controls.Add(VSSSizeGBVal)
        VSSPanel.Controls.Add(Label59)
        VSSPanel.Controls.Add(VSSNameVal)
        VSSPanel.Controls.Add(VSSLocVal)
        VSSPanel.Controls.Add(VSSVMSizeVal)
        VSSPanel.Controls.Add(VSSCacheLocVal)
        VSSPanel.Controls.Add(VSSRGVal)
        VSSPanel.Controls.Add(Label68)
        VSSPanel.Controls.Add(Label69)
        VSSPanel.Controls.Add(Label70)
        VSSPanel.Controls.Add(Label71)
        VSSPanel.Controls.Add(Label72)
        VSSPanel.Location = New System.Drawing.Point(370, 35)
        VSSPanel.Name = "VSSPanel"
        VSSPanel.Size = New System.Drawing.Size(880, 490)
        VSSPanel.TabIndex = 26
        VSSPanel.Visible = False
        VSSDisableAVDLogons.AutoSize = True
        VSSDisableAVDLogons.Location = New System.Drawing.Point(795, 93)
        VSSDisableAVDLogons.Name = "VSSDisableAVDLogons"
        VSSDisableAVDLogons.Size = New System.Drawing.Size(120, 13)
        VSSDisableAVDLogons.TabIndex = 81
        VSSDisableAVDLogons.Text = "VSSDisableAVDLogons"
        VSSDisableAVDLogons.Visible = False
        VSSAVDTokenExpiry.AutoSize = True
        VSSAVDTokenExpiry.Location = New System.Drawing.Point(630, 213)
        VSSAVDTokenExpiry.MaximumSize = New System.Drawing.Size(150, 13)
        VSSAVDTokenExpiry.MinimumSize = New System.Drawing.Size(150, 13)
        VSSAVDTokenExpiry.Name = "VSSAVDTokenExpiry"
        VSSAVDTokenExpiry.Size = New System.Drawing.Size(150, 13)
        VSSAVDTokenExpiry.TabIndex = 80
        VSSAVDTokenExpiry.Text = "N/A"
        VSSGenWVDToken.Location = New System.Drawing.Point(550, 210)
        VSSGenWVDToken.Name = "VSSGenWVDToken"
        VSSGenWVDToken.Size = New System.Drawing.Size(75, 20)
        VSSGenWVDToken.TabIndex = 79
        VSSGenWVDToken.Text = "New Token"
        ServPToolTip.SetToolTip(VSSGenWVDToken, "Renew AVD Token")
        VSSGenWVDToken.UseVisualStyleBackColor = True
        Label76.AutoSize = True
        Label76.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label76.Location = New System.Drawing.Point(190, 306)
        Label76.Name = "Label76"
        Label76.Size = New System.Drawing.Size(74, 13)
        Label76.TabIndex = 78
        Label76.Text = "Profile Date"
        VSSProfileUpdated.AutoSize = True
        VSSProfileUpdated.Location = New System.Drawing.Point(190, 326)
        VSSProfileUpdated.MaximumSize = New System.Drawing.Size(150, 13)
        VSSProfileUpdated.MinimumSize = New System.Drawing.Size(150, 13)
        VSSProfileUpdated.Name = "VSSProfileUpdated"
        VSSProfileUpdated.Size = New System.Drawing.Size(150, 13)
        VSSProfileUpdated.TabIndex = 77
        VSSProfileUpdated.Text = "N/A"
        VSSOrchMode.AutoSize = True
        VSSOrchMode.Location = New System.Drawing.Point(180, 5)
        VSSOrchMode.MaximumSize = New System.Drawing.Size(100, 13)
        VSSOrchMode.MinimumSize = New System.Drawing.Size(100, 13)
        VSSOrchMode.Name = "VSSOrchMode"
        VSSOrchMode.Size = New System.Drawing.Size(100, 13)
        VSSOrchMode.TabIndex = 76
        VSSOrchMode.Text = "N/A"
        VSSDiskController.AutoSize = True
        VSSDiskController.Location = New System.Drawing.Point(495, 150)
        VSSDiskController.MaximumSize = New System.Drawing.Size(150, 13)
        VSSDiskController.MinimumSize = New System.Drawing.Size(150, 13)
        VSSDiskController.Name = "VSSDiskController"
        VSSDiskController.Size = New System.Drawing.Size(150, 13)
        VSSDiskController.TabIndex = 75
        VSSDiskController.Text = "N/A"
        Label126.AutoSize = True
        Label126.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label126.Location = New System.Drawing.Point(360, 150)
        Label126.Name = "Label126"
        Label126.Size = New System.Drawing.Size(90, 13)
        Label126.TabIndex = 74
        Label126.Text = "Disk Controller"
        VSSIMGallery.AutoSize = True
        VSSIMGallery.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        VSSIMGallery.Location = New System.Drawing.Point(145, 195)
        VSSIMGallery.MaximumSize = New System.Drawing.Size(100, 13)
        VSSIMGallery.MinimumSize = New System.Drawing.Size(100, 13)
        VSSIMGallery.Name = "VSSIMGallery"
        VSSIMGallery.Size = New System.Drawing.Size(100, 13)
        VSSIMGallery.TabIndex = 73
        VSSIMGallery.Text = "N/A"
        VSSXLNIC.AutoSize = True
        VSSXLNIC.Location = New System.Drawing.Point(495, 30)
        VSSXLNIC.MaximumSize = New System.Drawing.Size(200, 13)
        VSSXLNIC.MinimumSize = New System.Drawing.Size(200, 13)
        VSSXLNIC.Name = "VSSXLNIC"
        VSSXLNIC.Size = New System.Drawing.Size(200, 13)
        VSSXLNIC.TabIndex = 72
        VSSXLNIC.Text = "N/A"
        Label105.AutoSize = True
        Label105.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label105.Location = New System.Drawing.Point(360, 30)
        Label105.Name = "Label105"
        Label105.Size = New System.Drawing.Size(100, 13)
        Label105.TabIndex = 71
        Label105.Text = "Accelerated NIC"
        VSSVMImageOsState.AutoSize = True
        VSSVMImageOsState.Location = New System.Drawing.Point(10, 295)
        VSSVMImageOsState.MaximumSize = New System.Drawing.Size(180, 13)
        VSSVMImageOsState.MinimumSize = New System.Drawing.Size(180, 13)
        VSSVMImageOsState.Name = "VSSVMImageOsState"
        VSSVMImageOsState.Size = New System.Drawing.Size(180, 13)
        VSSVMImageOsState.TabIndex = 70
        VSSVMImageOsState.Text = "N/A"
        VSSVMImageOsState.Visible = False
        VMSSIMAGEID.AutoSize = True
        VMSSIMAGEID.Location = New System.Drawing.Point(796, 73)
        VMSSIMAGEID.Name = "VMSSIMAGEID"
        VMSSIMAGEID.Size = New System.Drawing.Size(73, 13)
        VMSSIMAGEID.TabIndex = 69
        VMSSIMAGEID.Text = "VSSIMAGEID"
        VMSSIMAGEID.Visible = False
        VMSSID.AutoSize = True
        VMSSID.Location = New System.Drawing.Point(821, 50)
        VMSSID.Name = "VMSSID"
        VMSSID.Size = New System.Drawing.Size(48, 13)
        VMSSID.TabIndex = 68
        VMSSID.Text = "VMSSID"
        VMSSID.Visible = False
        LinkVMSS.AutoSize = True
        LinkVMSS.Location = New System.Drawing.Point(100, 5)
        LinkVMSS.Name = "LinkVMSS"
        LinkVMSS.Size = New System.Drawing.Size(65, 13)
        LinkVMSS.TabIndex = 67
        LinkVMSS.TabStop = True
        LinkVMSS.Text = "View Details"
        ButtonGetVMs.Location = New System.Drawing.Point(125, 322)
        ButtonGetVMs.Name = "ButtonGetVMs"
        ButtonGetVMs.Size = New System.Drawing.Size(60, 20)
        ButtonGetVMs.TabIndex = 27
        ButtonGetVMs.Text = "Get VMs"
        ButtonGetVMs.UseVisualStyleBackColor = True
        VSSWVDHostPool.AutoSize = True
        VSSWVDHostPool.Location = New System.Drawing.Point(495, 235)
        VSSWVDHostPool.MaximumSize = New System.Drawing.Size(260, 13)
        VSSWVDHostPool.MinimumSize = New System.Drawing.Size(260, 13)
        VSSWVDHostPool.Name = "VSSWVDHostPool"
        VSSWVDHostPool.Size = New System.Drawing.Size(260, 13)
        VSSWVDHostPool.TabIndex = 66
        VSSWVDHostPool.Text = "N/A"
        labelVSSWVDHostPool.AutoSize = True
        labelVSSWVDHostPool.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        labelVSSWVDHostPool.Location = New System.Drawing.Point(360, 235)
        labelVSSWVDHostPool.Name = "labelVSSWVDHostPool"
        labelVSSWVDHostPool.Size = New System.Drawing.Size(62, 13)
        labelVSSWVDHostPool.TabIndex = 65
        labelVSSWVDHostPool.Text = "Host Pool"
        Label52.AutoSize = True
        Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label52.ForeColor = System.Drawing.SystemColors.Highlight
        Label52.Location = New System.Drawing.Point(355, 210)
        Label52.Name = "Label52"
        Label52.Size = New System.Drawing.Size(185, 20)
        Label52.TabIndex = 64
        Label52.Text = "Azure Virtual Desktop"
        VSSImageIDVAL.AutoSize = True
        VSSImageIDVAL.Location = New System.Drawing.Point(821, 30)
        VSSImageIDVAL.Name = "VSSImageIDVAL"
        VSSImageIDVAL.Size = New System.Drawing.Size(47, 13)
        VSSImageIDVAL.TabIndex = 63
        VSSImageIDVAL.Text = "ImageID"
        VSSImageIDVAL.Visible = False
        labelVSSJoinDomain.AutoSize = True
        labelVSSJoinDomain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        labelVSSJoinDomain.Location = New System.Drawing.Point(360, 280)
        labelVSSJoinDomain.Name = "labelVSSJoinDomain"
        labelVSSJoinDomain.Size = New System.Drawing.Size(85, 13)
        labelVSSJoinDomain.TabIndex = 62
        labelVSSJoinDomain.Text = "Domain Name"
        labelVSSJoinUser.AutoSize = True
        labelVSSJoinUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        labelVSSJoinUser.Location = New System.Drawing.Point(360, 300)
        labelVSSJoinUser.Name = "labelVSSJoinUser"
        labelVSSJoinUser.Size = New System.Drawing.Size(54, 13)
        labelVSSJoinUser.TabIndex = 61
        labelVSSJoinUser.Text = "AD User"
        labelVSSJoinOU.AutoSize = True
        labelVSSJoinOU.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        labelVSSJoinOU.Location = New System.Drawing.Point(360, 320)
        labelVSSJoinOU.Name = "labelVSSJoinOU"
        labelVSSJoinOU.Size = New System.Drawing.Size(54, 13)
        labelVSSJoinOU.TabIndex = 60
        labelVSSJoinOU.Text = "Org Unit"
        VSSJoinADDomainUser.AutoSize = True
        VSSJoinADDomainUser.Location = New System.Drawing.Point(495, 300)
        VSSJoinADDomainUser.MaximumSize = New System.Drawing.Size(260, 13)
        VSSJoinADDomainUser.MinimumSize = New System.Drawing.Size(260, 13)
        VSSJoinADDomainUser.Name = "VSSJoinADDomainUser"
        VSSJoinADDomainUser.Size = New System.Drawing.Size(260, 13)
        VSSJoinADDomainUser.TabIndex = 59
        VSSJoinADDomainUser.Text = "N/A"
        VSSJoinADOrgUnit.AutoSize = True
        VSSJoinADOrgUnit.Location = New System.Drawing.Point(495, 320)
        VSSJoinADOrgUnit.MaximumSize = New System.Drawing.Size(360, 26)
        VSSJoinADOrgUnit.MinimumSize = New System.Drawing.Size(360, 26)
        VSSJoinADOrgUnit.Name = "VSSJoinADOrgUnit"
        VSSJoinADOrgUnit.Size = New System.Drawing.Size(360, 26)
        VSSJoinADOrgUnit.TabIndex = 58
        VSSJoinADOrgUnit.Text = "N/A"
        VSSJoinADDomainName.AutoSize = True
        VSSJoinADDomainName.Location = New System.Drawing.Point(495, 280)
        VSSJoinADDomainName.MaximumSize = New System.Drawing.Size(260, 13)
        VSSJoinADDomainName.MinimumSize = New System.Drawing.Size(260, 13)
        VSSJoinADDomainName.Name = "VSSJoinADDomainName"
        VSSJoinADDomainName.Size = New System.Drawing.Size(260, 13)
        VSSJoinADDomainName.TabIndex = 57
        VSSJoinADDomainName.Text = "N/A"
        labelVSSJoinType.AutoSize = True
        labelVSSJoinType.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        labelVSSJoinType.ForeColor = System.Drawing.SystemColors.Highlight
        labelVSSJoinType.Location = New System.Drawing.Point(355, 255)
        labelVSSJoinType.Name = "labelVSSJoinType"
        labelVSSJoinType.Size = New System.Drawing.Size(135, 20)
        labelVSSJoinType.TabIndex = 56
        labelVSSJoinType.Text = "Active Directory"
        VSSVMImageID.AutoSize = True
        VSSVMImageID.Location = New System.Drawing.Point(125, 275)
        VSSVMImageID.MaximumSize = New System.Drawing.Size(200, 13)
        VSSVMImageID.MinimumSize = New System.Drawing.Size(200, 13)
        VSSVMImageID.Name = "VSSVMImageID"
        VSSVMImageID.Size = New System.Drawing.Size(200, 13)
        VSSVMImageID.TabIndex = 55
        VSSVMImageID.Text = "N/A"
        Label41.AutoSize = True
        Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label41.Location = New System.Drawing.Point(10, 275)
        Label41.Name = "Label41"
        Label41.Size = New System.Drawing.Size(41, 13)
        Label41.TabIndex = 54
        Label41.Text = "Image"
        Label37.AutoSize = True
        Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label37.Location = New System.Drawing.Point(10, 235)
        Label37.Name = "Label37"
        Label37.Size = New System.Drawing.Size(35, 13)
        Label37.TabIndex = 53
        Label37.Text = "Offer"
        VSSIMOffer.AutoSize = True
        VSSIMOffer.Location = New System.Drawing.Point(125, 235)
        VSSIMOffer.MaximumSize = New System.Drawing.Size(200, 13)
        VSSIMOffer.MinimumSize = New System.Drawing.Size(200, 13)
        VSSIMOffer.Name = "VSSIMOffer"
        VSSIMOffer.Size = New System.Drawing.Size(200, 13)
        VSSIMOffer.TabIndex = 52
        VSSIMOffer.Text = "N/A"
        VSSIMPublisher.AutoSize = True
        VSSIMPublisher.Location = New System.Drawing.Point(125, 215)
        VSSIMPublisher.MaximumSize = New System.Drawing.Size(200, 13)
        VSSIMPublisher.MinimumSize = New System.Drawing.Size(200, 13)
        VSSIMPublisher.Name = "VSSIMPublisher"
        VSSIMPublisher.Size = New System.Drawing.Size(200, 13)
        VSSIMPublisher.TabIndex = 51
        VSSIMPublisher.Text = "N/A"
        VSSIMSKU.AutoSize = True
        VSSIMSKU.Location = New System.Drawing.Point(125, 255)
        VSSIMSKU.MaximumSize = New System.Drawing.Size(200, 13)
        VSSIMSKU.MinimumSize = New System.Drawing.Size(200, 13)
        VSSIMSKU.Name = "VSSIMSKU"
        VSSIMSKU.Size = New System.Drawing.Size(200, 13)
        VSSIMSKU.TabIndex = 50
        VSSIMSKU.Text = "N/A"
        Label44.AutoSize = True
        Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label44.Location = New System.Drawing.Point(10, 255)
        Label44.Name = "Label44"
        Label44.Size = New System.Drawing.Size(32, 13)
        Label44.TabIndex = 49
        Label44.Text = "SKU"
        Label46.AutoSize = True
        Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label46.Location = New System.Drawing.Point(10, 215)
        Label46.Name = "Label46"
        Label46.Size = New System.Drawing.Size(59, 13)
        Label46.TabIndex = 48
        Label46.Text = "Publisher"
        VSImageVal.AutoSize = True
        VSImageVal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        VSImageVal.ForeColor = System.Drawing.SystemColors.Highlight
        VSImageVal.Location = New System.Drawing.Point(5, 190)
        VSImageVal.Name = "VSImageVal"
        VSImageVal.Size = New System.Drawing.Size(121, 20)
        VSImageVal.TabIndex = 47
        VSImageVal.Text = "Source Image"
        VSSVMNamePrefixVal.AutoSize = True
        VSSVMNamePrefixVal.Location = New System.Drawing.Point(495, 190)
        VSSVMNamePrefixVal.MaximumSize = New System.Drawing.Size(150, 13)
        VSSVMNamePrefixVal.MinimumSize = New System.Drawing.Size(150, 13)
        VSSVMNamePrefixVal.Name = "VSSVMNamePrefixVal"
        VSSVMNamePrefixVal.Size = New System.Drawing.Size(150, 13)
        VSSVMNamePrefixVal.TabIndex = 46
        VSSVMNamePrefixVal.Text = "N/A"
        Label38.AutoSize = True
        Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label38.Location = New System.Drawing.Point(360, 190)
        Label38.Name = "Label38"
        Label38.Size = New System.Drawing.Size(132, 13)
        Label38.TabIndex = 45
        Label38.Text = "Computer Name Prefix"
        Label36.AutoSize = True
        Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label36.ForeColor = System.Drawing.SystemColors.Highlight
        Label36.Location = New System.Drawing.Point(5, 322)
        Label36.Name = "Label36"
        Label36.Size = New System.Drawing.Size(119, 20)
        Label36.TabIndex = 44
        Label36.Text = "VM Instances"
        VSSInstanceGridView.AllowUserToAddRows = False
        VSSInstanceGridView.AllowUserToDeleteRows = False
        VSSInstanceGridView.AllowUserToOrderColumns = True
        VSSInstanceGridView.AllowUserToResizeRows = False
        VSSInstanceGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        VSSInstanceGridView.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        VSSInstanceGridView.BorderStyle = BorderStyle.Fixed3D
        DataGridViewCellStyle43.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle43.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle43.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle43.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle43.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle43.WrapMode = DataGridViewTriState.[True]
        VSSInstanceGridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle43
        VSSInstanceGridView.ColumnHeadersHeight = 22
        VSSInstanceGridView.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        VSSInstanceGridView.Columns.AddRange(New DataGridViewColumn() {Me.VSInstanceID, Me.VSINComputerName, Me.VSInPower, Me.VSINStatus, Me.VSINName, Me.VSSVMSize, Me.VMUptoDate, Me.WVDStatus, Me.LogonsEnabled, Me.SessionCount, Me.WVDName})
        VSSInstanceGridView.Location = New System.Drawing.Point(10, 347)
        VSSInstanceGridView.MaximumSize = New System.Drawing.Size(860, 125)
        VSSInstanceGridView.MinimumSize = New System.Drawing.Size(860, 22)
        VSSInstanceGridView.MultiSelect = False
        VSSInstanceGridView.Name = "VSSInstanceGridView"
        VSSInstanceGridView.ReadOnly = True
        VSSInstanceGridView.RowHeadersVisible = False
        VSSInstanceGridView.ScrollBars = ScrollBars.Vertical
        VSSInstanceGridView.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        VSSInstanceGridView.Size = New System.Drawing.Size(860, 22)
        VSSInstanceGridView.TabIndex = 43
        VSSInstanceGridView.TabStop = False
        VSInstanceID.HeaderText = "ID"
        VSInstanceID.Name = "VSInstanceID"
        VSInstanceID.ReadOnly = True
        VSINComputerName.HeaderText = "Name"
        VSINComputerName.Name = "VSINComputerName"
        VSINComputerName.ReadOnly = True
        VSInPower.HeaderText = "Status"
        VSInPower.Name = "VSInPower"
        VSInPower.ReadOnly = True
        VSINStatus.HeaderText = "State"
        VSINStatus.Name = "VSINStatus"
        VSINStatus.ReadOnly = True
        VSINName.HeaderText = "VMName"
        VSINName.Name = "VSINName"
        VSINName.ReadOnly = True
        VSSVMSize.HeaderText = "Size"
        VSSVMSize.Name = "VSSVMSize"
        VSSVMSize.ReadOnly = True
        VMUptoDate.HeaderText = "Current"
        VMUptoDate.Name = "VMUptoDate"
        VMUptoDate.ReadOnly = True
        WVDStatus.HeaderText = "AVD Status"
        WVDStatus.Name = "WVDStatus"
        WVDStatus.ReadOnly = True
        WVDStatus.Visible = False
        LogonsEnabled.HeaderText = "Logons Enabled"
        LogonsEnabled.Name = "LogonsEnabled"
        LogonsEnabled.ReadOnly = True
        LogonsEnabled.Visible = False
        SessionCount.HeaderText = "Sessions"
        SessionCount.Name = "SessionCount"
        SessionCount.ReadOnly = True
        SessionCount.Visible = False
        WVDName.HeaderText = "WVDName"
        WVDName.Name = "WVDName"
        WVDName.ReadOnly = True
        WVDName.Visible = False
        VSSDiskStorageVal.AutoSize = True
        VSSDiskStorageVal.Location = New System.Drawing.Point(495, 170)
        VSSDiskStorageVal.MaximumSize = New System.Drawing.Size(150, 13)
        VSSDiskStorageVal.MinimumSize = New System.Drawing.Size(150, 13)
        VSSDiskStorageVal.Name = "VSSDiskStorageVal"
        VSSDiskStorageVal.Size = New System.Drawing.Size(150, 13)
        VSSDiskStorageVal.TabIndex = 42
        VSSDiskStorageVal.Text = "N/A"
        Label45.AutoSize = True
        Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label45.Location = New System.Drawing.Point(360, 170)
        Label45.Name = "Label45"
        Label45.Size = New System.Drawing.Size(51, 13)
        Label45.TabIndex = 41
        Label45.Text = "Storage"
        Label31.AutoSize = True
        Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label31.Location = New System.Drawing.Point(10, 50)
        Label31.Name = "Label31"
        Label31.Size = New System.Drawing.Size(110, 13)
        Label31.TabIndex = 40
        Label31.Text = "Provisioning State"
        VSSSUbnetVal.AutoSize = True
        VSSSUbnetVal.Location = New System.Drawing.Point(495, 70)
        VSSSUbnetVal.MaximumSize = New System.Drawing.Size(150, 13)
        VSSSUbnetVal.MinimumSize = New System.Drawing.Size(150, 13)
        VSSSUbnetVal.Name = "VSSSUbnetVal"
        VSSSUbnetVal.Size = New System.Drawing.Size(150, 13)
        VSSSUbnetVal.TabIndex = 34
        VSSSUbnetVal.Text = "N/A"
        Label40.AutoSize = True
        Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label40.Location = New System.Drawing.Point(360, 70)
        Label40.Name = "Label40"
        Label40.Size = New System.Drawing.Size(47, 13)
        Label40.TabIndex = 33
        Label40.Text = "Subnet"
        VSSSubnetNameVal.AutoSize = True
        VSSSubnetNameVal.Location = New System.Drawing.Point(495, 50)
        VSSSubnetNameVal.MaximumSize = New System.Drawing.Size(260, 13)
        VSSSubnetNameVal.MinimumSize = New System.Drawing.Size(260, 13)
        VSSSubnetNameVal.Name = "VSSSubnetNameVal"
        VSSSubnetNameVal.Size = New System.Drawing.Size(260, 13)
        VSSSubnetNameVal.TabIndex = 32
        VSSSubnetNameVal.Text = "N/A"
        Label42.AutoSize = True
        Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label42.Location = New System.Drawing.Point(360, 50)
        Label42.Name = "Label42"
        Label42.Size = New System.Drawing.Size(83, 13)
        Label42.TabIndex = 31
        Label42.Text = "Subnet Name"
        VSSSecType.AutoSize = True
        VSSSecType.Location = New System.Drawing.Point(495, 10)
        VSSSecType.MaximumSize = New System.Drawing.Size(260, 13)
        VSSSecType.MinimumSize = New System.Drawing.Size(260, 13)
        VSSSecType.Name = "VSSSecType"
        VSSSecType.Size = New System.Drawing.Size(260, 13)
        VSSSecType.TabIndex = 29
        VSSSecType.Text = "N/A"
        labelVSsectype.AutoSize = True
        labelVSsectype.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        labelVSsectype.Location = New System.Drawing.Point(360, 10)
        labelVSsectype.Name = "labelVSsectype"
        labelVSsectype.Size = New System.Drawing.Size(85, 13)
        labelVSsectype.TabIndex = 28
        labelVSsectype.Text = "Security Type"
        VSSUpdateVal.AutoSize = True
        VSSUpdateVal.Location = New System.Drawing.Point(125, 170)
        VSSUpdateVal.MaximumSize = New System.Drawing.Size(200, 13)
        VSSUpdateVal.MinimumSize = New System.Drawing.Size(200, 13)
        VSSUpdateVal.Name = "VSSUpdateVal"
        VSSUpdateVal.Size = New System.Drawing.Size(200, 13)
        VSSUpdateVal.TabIndex = 27
        VSSUpdateVal.Text = "N/A"
        Label47.AutoSize = True
        Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label47.Location = New System.Drawing.Point(10, 170)
        Label47.Name = "Label47"
        Label47.Size = New System.Drawing.Size(83, 13)
        Label47.TabIndex = 26
        Label47.Text = "Update Mode"
        VSSSubnetIDVAL.AutoSize = True
        VSSSubnetIDVAL.Location = New System.Drawing.Point(821, 10)
        VSSSubnetIDVAL.Name = "VSSSubnetIDVAL"
        VSSSubnetIDVAL.Size = New System.Drawing.Size(52, 13)
        VSSSubnetIDVAL.TabIndex = 25
        VSSSubnetIDVAL.Text = "SubnetID"
        VSSSubnetIDVAL.Visible = False
        Label49.AutoSize = True
        Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label49.ForeColor = System.Drawing.SystemColors.Highlight
        Label49.Location = New System.Drawing.Point(5, 5)
        Label49.Name = "Label49"
        Label49.Size = New System.Drawing.Size(87, 20)
        Label49.TabIndex = 24
        Label49.Text = "Scale Set"
        VSSCapacityVal.AutoSize = True
        VSSCapacityVal.Location = New System.Drawing.Point(125, 150)
        VSSCapacityVal.MaximumSize = New System.Drawing.Size(200, 13)
        VSSCapacityVal.MinimumSize = New System.Drawing.Size(200, 13)
        VSSCapacityVal.Name = "VSSCapacityVal"
        VSSCapacityVal.Size = New System.Drawing.Size(200, 13)
        VSSCapacityVal.TabIndex = 22
        VSSCapacityVal.Text = "N/A"
        labelVSSCapacity.AutoSize = True
        labelVSSCapacity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        labelVSSCapacity.Location = New System.Drawing.Point(10, 150)
        labelVSSCapacity.Name = "labelVSSCapacity"
        labelVSSCapacity.Size = New System.Drawing.Size(56, 13)
        labelVSSCapacity.TabIndex = 21
        labelVSSCapacity.Text = "Capacity"
        VSSCreatedVal.AutoSize = True
        VSSCreatedVal.Location = New System.Drawing.Point(125, 130)
        VSSCreatedVal.MaximumSize = New System.Drawing.Size(200, 13)
        VSSCreatedVal.MinimumSize = New System.Drawing.Size(200, 13)
        VSSCreatedVal.Name = "VSSCreatedVal"
        VSSCreatedVal.Size = New System.Drawing.Size(200, 13)
        VSSCreatedVal.TabIndex = 20
        VSSCreatedVal.Text = "N/A"
        Label53.AutoSize = True
        Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label53.Location = New System.Drawing.Point(10, 130)
        Label53.Name = "Label53"
        Label53.Size = New System.Drawing.Size(51, 13)
        Label53.TabIndex = 19
        Label53.Text = "Created"
        VSSProvStateVal.AutoSize = True
        VSSProvStateVal.Location = New System.Drawing.Point(125, 50)
        VSSProvStateVal.MaximumSize = New System.Drawing.Size(200, 13)
        VSSProvStateVal.MinimumSize = New System.Drawing.Size(200, 13)
        VSSProvStateVal.Name = "VSSProvStateVal"
        VSSProvStateVal.Size = New System.Drawing.Size(200, 13)
        VSSProvStateVal.TabIndex = 18
        VSSProvStateVal.Text = "N/A"
        VSSCachingVal.AutoSize = True
        VSSCachingVal.Location = New System.Drawing.Point(495, 110)
        VSSCachingVal.MaximumSize = New System.Drawing.Size(150, 13)
        VSSCachingVal.MinimumSize = New System.Drawing.Size(150, 13)
        VSSCachingVal.Name = "VSSCachingVal"
        VSSCachingVal.Size = New System.Drawing.Size(150, 13)
        VSSCachingVal.TabIndex = 16
        VSSCachingVal.Text = "N/A"
        Label57.AutoSize = True
        Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label57.Location = New System.Drawing.Point(360, 110)
        Label57.Name = "Label57"
        Label57.Size = New System.Drawing.Size(53, 13)
        Label57.TabIndex = 15
        Label57.Text = "Caching"
        VSSSizeGBVal.AutoSize = True
        VSSSizeGBVal.Location = New System.Drawing.Point(495, 90)
        VSSSizeGBVal.MaximumSize = New System.Drawing.Size(150, 13)
        VSSSizeGBVal.MinimumSize = New System.Drawing.Size(150, 13)
        VSSSizeGBVal.Name = "VSSSizeGBVal"
        VSSSizeGBVal.Size = New System.Drawing.Size(150, 13)
        VSSSizeGBVal.TabIndex = 14
        VSSSizeGBVal.Text = "N/A"
        Label59.AutoSize = True
        Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label59.Location = New System.Drawing.Point(360, 90)
        Label59.Name = "Label59"
        Label59.Size = New System.Drawing.Size(81, 13)
        Label59.TabIndex = 13
        Label59.Text = "Disk Size GB"
        VSSNameVal.AutoSize = True
        VSSNameVal.Location = New System.Drawing.Point(125, 30)
        VSSNameVal.MaximumSize = New System.Drawing.Size(200, 13)
        VSSNameVal.MinimumSize = New System.Drawing.Size(200, 13)
        VSSNameVal.Name = "VSSNameVal"
        VSSNameVal.Size = New System.Drawing.Size(200, 13)
        VSSNameVal.TabIndex = 11
        VSSNameVal.Text = "N/A"
        VSSLocVal.AutoSize = True
        VSSLocVal.Location = New System.Drawing.Point(125, 90)
        VSSLocVal.MaximumSize = New System.Drawing.Size(200, 13)
        VSSLocVal.MinimumSize = New System.Drawing.Size(200, 13)
        VSSLocVal.Name = "VSSLocVal"
        VSSLocVal.Size = New System.Drawing.Size(200, 13)
        VSSLocVal.TabIndex = 10
        VSSLocVal.Text = "N/A"
        VSSVMSizeVal.AutoSize = True
        VSSVMSizeVal.Location = New System.Drawing.Point(125, 110)
        VSSVMSizeVal.MaximumSize = New System.Drawing.Size(200, 13)
        VSSVMSizeVal.MinimumSize = New System.Drawing.Size(200, 13)
        VSSVMSizeVal.Name = "VSSVMSizeVal"
        VSSVMSizeVal.Size = New System.Drawing.Size(200, 13)
        VSSVMSizeVal.TabIndex = 9
        VSSVMSizeVal.Text = "N/A"
        VSSCacheLocVal.AutoSize = True
        VSSCacheLocVal.Location = New System.Drawing.Point(495, 130)
        VSSCacheLocVal.MaximumSize = New System.Drawing.Size(150, 13)
        VSSCacheLocVal.MinimumSize = New System.Drawing.Size(150, 13)
        VSSCacheLocVal.Name = "VSSCacheLocVal"
        VSSCacheLocVal.Size = New System.Drawing.Size(150, 13)
        VSSCacheLocVal.TabIndex = 8
        VSSCacheLocVal.Text = "N/A"
        VSSRGVal.AutoSize = True
        VSSRGVal.Location = New System.Drawing.Point(125, 70)
        VSSRGVal.MaximumSize = New System.Drawing.Size(200, 13)
        VSSRGVal.MinimumSize = New System.Drawing.Size(200, 13)
        VSSRGVal.Name = "VSSRGVal"
        VSSRGVal.Size = New System.Drawing.Size(200, 13)
        VSSRGVal.TabIndex = 6
        VSSRGVal.Text = "N/A"
        Label68.AutoSize = True
        Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label68.Location = New System.Drawing.Point(360, 130)
        Label68.Name = "Label68"
        Label68.Size = New System.Drawing.Size(96, 13)
        Label68.TabIndex = 4
        Label68.Text = "Cache Location"
        Label69.AutoSize = True
        Label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label69.Location = New System.Drawing.Point(10, 110)
        Label69.Name = "Label69"
        Label69.Size = New System.Drawing.Size(31, 13)
        Label69.TabIndex = 3
        Label69.Text = "Size"
        Label70.AutoSize = True
        Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label70.Location = New System.Drawing.Point(10, 90)
        Label70.Name = "Label70"
        Label70.Size = New System.Drawing.Size(56, 13)
        Label70.TabIndex = 2
        Label70.Text = "Location"
        Label71.AutoSize = True
        Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label71.Location = New System.Drawing.Point(10, 70)
        Label71.Name = "Label71"
        Label71.Size = New System.Drawing.Size(99, 13)
        Label71.TabIndex = 1
        Label71.Text = "Resource Group"
        Label72.AutoSize = True
        Label72.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label72.Location = New System.Drawing.Point(10, 30)
        Label72.Name = "Label72"
        Label72.Size = New System.Drawing.Size(39, 13)
        Label72.TabIndex = 0
        Label72.Text = "Name"
        SSVMContextMenu.Items.AddRange(New ToolStripItem() {Me.SSVMPower, Me.SSVMWVD, Me.SSVMUpdate, Me.SSVMDelete, Me.SSVMRedeploy, Me.SSVMReimage})
        SSVMContextMenu.Name = "SSVMContextMenu"
        SSVMContextMenu.Size = New System.Drawing.Size(134, 136)
        SSVMPower.DropDownItems.AddRange(New ToolStripItem() {Me.StartVMToolStripMenuItem, Me.RestartVMToolStripMenuItem, Me.StopVMToolStripMenuItem})
        SSVMPower.Name = "SSVMPower"
        SSVMPower.Size = New System.Drawing.Size(133, 22)
        SSVMPower.Text = "Power"
        StartVMToolStripMenuItem.Name = "StartVMToolStripMenuItem"
        StartVMToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        StartVMToolStripMenuItem.Text = "Start VM"
        RestartVMToolStripMenuItem.Name = "RestartVMToolStripMenuItem"
        RestartVMToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        RestartVMToolStripMenuItem.Text = "Restart VM"
        StopVMToolStripMenuItem.Name = "StopVMToolStripMenuItem"
        StopVMToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        StopVMToolStripMenuItem.Text = "Stop VM"
        SSVMWVD.DropDownItems.AddRange(New ToolStripItem() {Me.WVDEnableLogons, Me.WVDDisableLogons, Me.WVDResetAgent})
        SSVMWVD.Name = "SSVMWVD"
        SSVMWVD.Size = New System.Drawing.Size(133, 22)
        SSVMWVD.Text = "AVD"
        SSVMWVD.Visible = False
        WVDEnableLogons.Name = "WVDEnableLogons"
        WVDEnableLogons.Size = New System.Drawing.Size(154, 22)
        WVDEnableLogons.Text = "Enable Logons"
        WVDDisableLogons.Name = "WVDDisableLogons"
        WVDDisableLogons.Size = New System.Drawing.Size(154, 22)
        WVDDisableLogons.Text = "Disable Logons"
        WVDResetAgent.Name = "WVDResetAgent"
        WVDResetAgent.Size = New System.Drawing.Size(154, 22)
        WVDResetAgent.Text = "Reset Agent"
        WVDResetAgent.Visible = False
        SSVMUpdate.Name = "SSVMUpdate"
        SSVMUpdate.Size = New System.Drawing.Size(133, 22)
        SSVMUpdate.Text = "Update VM"
        SSVMDelete.Name = "SSVMDelete"
        SSVMDelete.Size = New System.Drawing.Size(133, 22)
        SSVMDelete.Text = "Delete VM"
        SSVMRedeploy.Name = "SSVMRedeploy"
        SSVMRedeploy.Size = New System.Drawing.Size(133, 22)
        SSVMRedeploy.Text = "Re-Deploy"
        SSVMReimage.Name = "SSVMReimage"
        SSVMReimage.Size = New System.Drawing.Size(133, 22)
        SSVMReimage.Text = "Re-Image"
        AutoMatePanel.BorderStyle = BorderStyle.Fixed3D
        AutoMatePanel.Controls.Add(LinkAutoAcc)
        AutoMatePanel.Controls.Add(AutoAccRunBooks)
        AutoMatePanel.Controls.Add(Label74)
        AutoMatePanel.Controls.Add(AutoAccRoles)
        AutoMatePanel.Controls.Add(Label56)
        AutoMatePanel.Controls.Add(Label55)
        AutoMatePanel.Controls.Add(AutoAccJobs)
        AutoMatePanel.Controls.Add(AutoAccObjID)
        AutoMatePanel.Controls.Add(Label54)
        AutoMatePanel.Controls.Add(Label58)
        AutoMatePanel.Controls.Add(AutoAccDateCreate)
        AutoMatePanel.Controls.Add(Label63)
        AutoMatePanel.Controls.Add(AutoAccName)
        AutoMatePanel.Controls.Add(AutoAccLoc)
        AutoMatePanel.Controls.Add(AutoAccRG)
        AutoMatePanel.Controls.Add(Label78)
        AutoMatePanel.Controls.Add(Label79)
        AutoMatePanel.Controls.Add(Label80)
        AutoMatePanel.Location = New System.Drawing.Point(370, 35)
        AutoMatePanel.Name = "AutoMatePanel"
        AutoMatePanel.Size = New System.Drawing.Size(880, 490)
        AutoMatePanel.TabIndex = 27
        AutoMatePanel.Visible = False
        LinkAutoAcc.AutoSize = True
        LinkAutoAcc.Location = New System.Drawing.Point(185, 10)
        LinkAutoAcc.Name = "LinkAutoAcc"
        LinkAutoAcc.Size = New System.Drawing.Size(65, 13)
        LinkAutoAcc.TabIndex = 69
        LinkAutoAcc.TabStop = True
        LinkAutoAcc.Text = "View Details"
        AutoAccRunBooks.AllowUserToAddRows = False
        AutoAccRunBooks.AllowUserToDeleteRows = False
        AutoAccRunBooks.AllowUserToOrderColumns = True
        AutoAccRunBooks.AllowUserToResizeRows = False
        AutoAccRunBooks.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        AutoAccRunBooks.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        AutoAccRunBooks.BorderStyle = BorderStyle.Fixed3D
        DataGridViewCellStyle44.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle44.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle44.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle44.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle44.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle44.WrapMode = DataGridViewTriState.[True]
        AutoAccRunBooks.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle44
        AutoAccRunBooks.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        AutoAccRunBooks.Columns.AddRange(New DataGridViewColumn() {Me.AutoRunBookName, Me.AutoRunBookState, Me.AutoRunBookDesc})
        AutoAccRunBooks.Location = New System.Drawing.Point(10, 335)
        AutoAccRunBooks.MaximumSize = New System.Drawing.Size(860, 140)
        AutoAccRunBooks.MinimumSize = New System.Drawing.Size(860, 22)
        AutoAccRunBooks.MultiSelect = False
        AutoAccRunBooks.Name = "AutoAccRunBooks"
        AutoAccRunBooks.ReadOnly = True
        AutoAccRunBooks.RowHeadersVisible = False
        AutoAccRunBooks.ScrollBars = ScrollBars.Vertical
        AutoAccRunBooks.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        AutoAccRunBooks.Size = New System.Drawing.Size(860, 22)
        AutoAccRunBooks.TabIndex = 32
        AutoAccRunBooks.TabStop = False
        AutoRunBookName.HeaderText = "Name"
        AutoRunBookName.Name = "AutoRunBookName"
        AutoRunBookName.ReadOnly = True
        AutoRunBookState.HeaderText = "State"
        AutoRunBookState.Name = "AutoRunBookState"
        AutoRunBookState.ReadOnly = True
        AutoRunBookDesc.HeaderText = "Description"
        AutoRunBookDesc.Name = "AutoRunBookDesc"
        AutoRunBookDesc.ReadOnly = True
        Label74.AutoSize = True
        Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label74.ForeColor = System.Drawing.SystemColors.Highlight
        Label74.Location = New System.Drawing.Point(10, 310)
        Label74.Name = "Label74"
        Label74.Size = New System.Drawing.Size(90, 20)
        Label74.TabIndex = 31
        Label74.Text = "Runbooks"
        AutoAccRoles.AutoSize = True
        AutoAccRoles.Location = New System.Drawing.Point(530, 40)
        AutoAccRoles.MaximumSize = New System.Drawing.Size(280, 115)
        AutoAccRoles.MinimumSize = New System.Drawing.Size(280, 115)
        AutoAccRoles.Name = "AutoAccRoles"
        AutoAccRoles.Size = New System.Drawing.Size(280, 115)
        AutoAccRoles.TabIndex = 30
        AutoAccRoles.Text = "N/A"
        Label56.AutoSize = True
        Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label56.Location = New System.Drawing.Point(420, 40)
        Label56.Name = "Label56"
        Label56.Size = New System.Drawing.Size(107, 13)
        Label56.TabIndex = 29
        Label56.Text = "Role Assignments"
        Label55.AutoSize = True
        Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label55.ForeColor = System.Drawing.SystemColors.Highlight
        Label55.Location = New System.Drawing.Point(5, 140)
        Label55.Name = "Label55"
        Label55.Size = New System.Drawing.Size(146, 20)
        Label55.TabIndex = 28
        Label55.Text = "Scheduled Tasks"
        AutoAccJobs.AllowUserToAddRows = False
        AutoAccJobs.AllowUserToDeleteRows = False
        AutoAccJobs.AllowUserToOrderColumns = True
        AutoAccJobs.AllowUserToResizeRows = False
        AutoAccJobs.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        AutoAccJobs.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        AutoAccJobs.BorderStyle = BorderStyle.Fixed3D
        DataGridViewCellStyle45.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle45.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle45.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle45.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle45.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle45.WrapMode = DataGridViewTriState.[True]
        AutoAccJobs.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle45
        AutoAccJobs.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        AutoAccJobs.Columns.AddRange(New DataGridViewColumn() {Me.AutoJobID, Me.AutoRBName, Me.AutoSchedName, Me.AutoHP, Me.AutoSS, Me.AutoNextRun})
        AutoAccJobs.Location = New System.Drawing.Point(10, 165)
        AutoAccJobs.MaximumSize = New System.Drawing.Size(860, 140)
        AutoAccJobs.MinimumSize = New System.Drawing.Size(860, 22)
        AutoAccJobs.MultiSelect = False
        AutoAccJobs.Name = "AutoAccJobs"
        AutoAccJobs.ReadOnly = True
    End Sub

End Class
