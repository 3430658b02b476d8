Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.labelOSType.Location = New System.Drawing.Point(10, 360)
        Me.labelOSType.Name = "labelOSType"
        Me.labelOSType.Size = New System.Drawing.Size(52, 13)
        Me.labelOSType.TabIndex = 4
        Me.labelOSType.Text = "OSType"
        '
        'labelSize
        '
        Me.labelSize.AutoSize = True
        Me.labelSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelSize.Location = New System.Drawing.Point(10, 120)
        Me.labelSize.Name = "labelSize"
        Me.labelSize.Size = New System.Drawing.Size(31, 13)
        Me.labelSize.TabIndex = 3
        Me.labelSize.Text = "Size"
        '
        'labelLocation
        '
        Me.labelLocation.AutoSize = True
        Me.labelLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelLocation.Location = New System.Drawing.Point(10, 100)
        Me.labelLocation.Name = "labelLocation"
        Me.labelLocation.Size = New System.Drawing.Size(56, 13)
        Me.labelLocation.TabIndex = 2
        Me.labelLocation.Text = "Location"
        '
        'labelResGroup
        '
        Me.labelResGroup.AutoSize = True
        Me.labelResGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelResGroup.Location = New System.Drawing.Point(10, 80)
        Me.labelResGroup.Name = "labelResGroup"
        Me.labelResGroup.Size = New System.Drawing.Size(99, 13)
        Me.labelResGroup.TabIndex = 1
        Me.labelResGroup.Text = "Resource Group"
        '
        'labelName
        '
        Me.labelName.AutoSize = True
        Me.labelName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelName.Location = New System.Drawing.Point(10, 40)
        Me.labelName.Name = "labelName"
        Me.labelName.Size = New System.Drawing.Size(39, 13)
        Me.labelName.TabIndex = 0
        Me.labelName.Text = "Name"
        '
        'VirtMContextMenu
        '
        Me.VirtMContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewVM})
        Me.VirtMContextMenu.Name = "VirtMContextMenu"
        Me.VirtMContextMenu.Size = New System.Drawing.Size(120, 26)
        '
        'NewVM
        '
        Me.NewVM.Name = "NewVM"
        Me.NewVM.Size = New System.Drawing.Size(119, 22)
        Me.NewVM.Text = "New VM"
        '
        'ConfigPanel
        '
        Me.ConfigPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ConfigPanel.Controls.Add(Me.PrefDelADDNS)
        Me.ConfigPanel.Controls.Add(Me.Label137)
        Me.ConfigPanel.Controls.Add(Me.ButtonSyncEntraConnect)
        Me.ConfigPanel.Controls.Add(Me.LabelADProxy)
        Me.ConfigPanel.Controls.Add(Me.PrefDelADDeviceProxy)
        Me.ConfigPanel.Controls.Add(Me.Label136)
        Me.ConfigPanel.Controls.Add(Me.LabAADExp)
        Me.ConfigPanel.Controls.Add(Me.LabARMExp)
        Me.ConfigPanel.Controls.Add(Me.Label135)
        Me.ConfigPanel.Controls.Add(Me.Label134)
        Me.ConfigPanel.Controls.Add(Me.Label132)
        Me.ConfigPanel.Controls.Add(Me.Label131)
        Me.ConfigPanel.Controls.Add(Me.PrefDelEntraDevice)
        Me.ConfigPanel.Controls.Add(Me.Label127)
        Me.ConfigPanel.Controls.Add(Me.PrefAutoRefresh)
        Me.ConfigPanel.Controls.Add(Me.Label116)
        Me.ConfigPanel.Controls.Add(Me.ButtonSavePrefs)
        Me.ConfigPanel.Controls.Add(Me.PrefDelADComp)
        Me.ConfigPanel.Controls.Add(Me.Label112)
        Me.ConfigPanel.Controls.Add(Me.Label111)
        Me.ConfigPanel.Controls.Add(Me.Label109)
        Me.ConfigPanel.Controls.Add(Me.Label108)
        Me.ConfigPanel.Controls.Add(Me.PrefOrgUnit)
        Me.ConfigPanel.Controls.Add(Me.PrefADAdmin)
        Me.ConfigPanel.Controls.Add(Me.PrefDomain)
        Me.ConfigPanel.Controls.Add(Me.Label107)
        Me.ConfigPanel.Controls.Add(Me.LabAVDLicComp)
        Me.ConfigPanel.Controls.Add(Me.LabelLicTo)
        Me.ConfigPanel.Controls.Add(Me.LabAVDLic)
        Me.ConfigPanel.Controls.Add(Me.Label113)
        Me.ConfigPanel.Controls.Add(Me.CBMasterWVDRG)
        Me.ConfigPanel.Controls.Add(Me.Label51)
        Me.ConfigPanel.Controls.Add(Me.Label11)
        Me.ConfigPanel.Controls.Add(Me.LabSubName)
        Me.ConfigPanel.Controls.Add(Me.LabelSubscriptionName)
        Me.ConfigPanel.Controls.Add(Me.ButOpenConfig)
        Me.ConfigPanel.Controls.Add(Me.ButSaveConfig)
        Me.ConfigPanel.Controls.Add(Me.LabConfigName)
        Me.ConfigPanel.Controls.Add(Me.CBScaleSetRG)
        Me.ConfigPanel.Controls.Add(Me.CBMasterVMRG)
        Me.ConfigPanel.Controls.Add(Me.CBLocation)
        Me.ConfigPanel.Controls.Add(Me.LabLocation)
        Me.ConfigPanel.Controls.Add(Me.CBSubscriptionID)
        Me.ConfigPanel.Controls.Add(Me.CBTenantID)
        Me.ConfigPanel.Controls.Add(Me.LabTenantID)
        Me.ConfigPanel.Controls.Add(Me.LabMasterRG)
        Me.ConfigPanel.Controls.Add(Me.LabSSRG)
        Me.ConfigPanel.Controls.Add(Me.LabSubscription)
        Me.ConfigPanel.Controls.Add(Me.ConfigName)
        Me.ConfigPanel.Location = New System.Drawing.Point(370, 35)
        Me.ConfigPanel.Name = "ConfigPanel"
        Me.ConfigPanel.Size = New System.Drawing.Size(880, 490)
        Me.ConfigPanel.TabIndex = 7
        '
        'PrefDelADDNS
        '
        Me.PrefDelADDNS.AutoSize = True
        Me.PrefDelADDNS.Enabled = False
        Me.PrefDelADDNS.Location = New System.Drawing.Point(425, 437)
        Me.PrefDelADDNS.Name = "PrefDelADDNS"
        Me.PrefDelADDNS.Size = New System.Drawing.Size(15, 14)
        Me.PrefDelADDNS.TabIndex = 66
        Me.PrefDelADDNS.TabStop = False
        Me.PrefDelADDNS.UseVisualStyleBackColor = True
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label137.Location = New System.Drawing.Point(245, 437)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(119, 13)
        Me.Label137.TabIndex = 65
        Me.Label137.Text = "Delete DNS Record"
        '
        'ButtonSyncEntraConnect
        '
        Me.ButtonSyncEntraConnect.Enabled = False
        Me.ButtonSyncEntraConnect.ImageIndex = 99
        Me.ButtonSyncEntraConnect.Location = New System.Drawing.Point(460, 406)
        Me.ButtonSyncEntraConnect.Name = "ButtonSyncEntraConnect"
        Me.ButtonSyncEntraConnect.Size = New System.Drawing.Size(80, 20)
        Me.ButtonSyncEntraConnect.TabIndex = 64
        Me.ButtonSyncEntraConnect.TabStop = False
        Me.ButtonSyncEntraConnect.Text = "Sync Entra"
        Me.TTSaveConfig.SetToolTip(Me.ButtonSyncEntraConnect, "Sync Entra Connect")
        Me.ButtonSyncEntraConnect.UseVisualStyleBackColor = True
        '
        'LabelADProxy
        '
        Me.LabelADProxy.AutoSize = True
        Me.LabelADProxy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelADProxy.Location = New System.Drawing.Point(570, 410)
        Me.LabelADProxy.MinimumSize = New System.Drawing.Size(150, 13)
        Me.LabelADProxy.Name = "LabelADProxy"
        Me.LabelADProxy.Size = New System.Drawing.Size(150, 13)
        Me.LabelADProxy.TabIndex = 63
        Me.LabelADProxy.Text = "Proxy"
        Me.LabelADProxy.Visible = False
        '
        'PrefDelADDeviceProxy
        '
        Me.PrefDelADDeviceProxy.AutoSize = True
        Me.PrefDelADDeviceProxy.Enabled = False
        Me.PrefDelADDeviceProxy.Location = New System.Drawing.Point(425, 410)
        Me.PrefDelADDeviceProxy.Name = "PrefDelADDeviceProxy"
        Me.PrefDelADDeviceProxy.Size = New System.Drawing.Size(15, 14)
        Me.PrefDelADDeviceProxy.TabIndex = 62
        Me.PrefDelADDeviceProxy.TabStop = False
        Me.PrefDelADDeviceProxy.UseVisualStyleBackColor = True
        '
        'Label136
        '
        Me.Label136.AutoSize = True
        Me.Label136.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label136.Location = New System.Drawing.Point(235, 410)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(163, 13)
        Me.Label136.TabIndex = 61
        Me.Label136.Text = "Delete AD Computers Proxy"
        '
        'LabAADExp
        '
        Me.LabAADExp.AutoSize = True
        Me.LabAADExp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabAADExp.Location = New System.Drawing.Point(712, 60)
        Me.LabAADExp.MinimumSize = New System.Drawing.Size(120, 13)
        Me.LabAADExp.Name = "LabAADExp"
        Me.LabAADExp.Size = New System.Drawing.Size(120, 13)
        Me.LabAADExp.TabIndex = 60
        Me.LabAADExp.Text = "AADExp"
        '
        'LabARMExp
        '
        Me.LabARMExp.AutoSize = True
        Me.LabARMExp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabARMExp.Location = New System.Drawing.Point(712, 40)
        Me.LabARMExp.MinimumSize = New System.Drawing.Size(120, 13)
        Me.LabARMExp.Name = "LabARMExp"
        Me.LabARMExp.Size = New System.Drawing.Size(120, 13)
        Me.LabARMExp.TabIndex = 59
        Me.LabARMExp.Text = "ARMExp"
        '
        'Label135
        '
        Me.Label135.AutoSize = True
        Me.Label135.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label135.Location = New System.Drawing.Point(652, 60)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(32, 13)
        Me.Label135.TabIndex = 58
        Me.Label135.Text = "AAD"
        '
        'Label134
        '
        Me.Label134.AutoSize = True
        Me.Label134.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label134.Location = New System.Drawing.Point(652, 40)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(34, 13)
        Me.Label134.TabIndex = 57
        Me.Label134.Text = "ARM"
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label132.Location = New System.Drawing.Point(710, 20)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(41, 13)
        Me.Label132.TabIndex = 56
        Me.Label132.Text = "Expiry"
        '
        'Label131
        '
        Me.Label131.AutoSize = True
        Me.Label131.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label131.Location = New System.Drawing.Point(650, 20)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(43, 13)
        Me.Label131.TabIndex = 55
        Me.Label131.Text = "Token"
        '
        'PrefDelEntraDevice
        '
        Me.PrefDelEntraDevice.AutoSize = True
        Me.PrefDelEntraDevice.Enabled = False
        Me.PrefDelEntraDevice.Location = New System.Drawing.Point(200, 435)
        Me.PrefDelEntraDevice.Name = "PrefDelEntraDevice"
        Me.PrefDelEntraDevice.Size = New System.Drawing.Size(15, 14)
        Me.PrefDelEntraDevice.TabIndex = 54
        Me.PrefDelEntraDevice.TabStop = False
        Me.PrefDelEntraDevice.UseVisualStyleBackColor = True
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label127.Location = New System.Drawing.Point(10, 435)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(169, 13)
        Me.Label127.TabIndex = 53
        Me.Label127.Text = "Delete Entra Joined Devices"
        '
        'PrefAutoRefresh
        '
        Me.PrefAutoRefresh.AutoSize = True
        Me.PrefAutoRefresh.Location = New System.Drawing.Point(200, 460)
        Me.PrefAutoRefresh.Name = "PrefAutoRefresh"
        Me.PrefAutoRefresh.Size = New System.Drawing.Size(15, 14)
        Me.PrefAutoRefresh.TabIndex = 52
        Me.PrefAutoRefresh.TabStop = False
        Me.PrefAutoRefresh.UseVisualStyleBackColor = True
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label116.Location = New System.Drawing.Point(10, 460)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(160, 13)
        Me.Label116.TabIndex = 51
        Me.Label116.Text = "Automatically Refresh Jobs"
        '
        'ButtonSavePrefs
        '
        Me.ButtonSavePrefs.Enabled = False
        Me.ButtonSavePrefs.ImageIndex = 99
        Me.ButtonSavePrefs.Location = New System.Drawing.Point(540, 315)
        Me.ButtonSavePrefs.Name = "ButtonSavePrefs"
        Me.ButtonSavePrefs.Size = New System.Drawing.Size(80, 20)
        Me.ButtonSavePrefs.TabIndex = 50
        Me.ButtonSavePrefs.TabStop = False
        Me.ButtonSavePrefs.Text = "Save Prefs"
        Me.TTSaveConfig.SetToolTip(Me.ButtonSavePrefs, "Save Config")
        Me.ButtonSavePrefs.UseVisualStyleBackColor = True
        '
        'PrefDelADComp
        '
        Me.PrefDelADComp.AutoSize = True
        Me.PrefDelADComp.Enabled = False
        Me.PrefDelADComp.Location = New System.Drawing.Point(200, 410)
        Me.PrefDelADComp.Name = "PrefDelADComp"
        Me.PrefDelADComp.Size = New System.Drawing.Size(15, 14)
        Me.PrefDelADComp.TabIndex = 49
        Me.PrefDelADComp.TabStop = False
        Me.PrefDelADComp.UseVisualStyleBackColor = True
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label112.Location = New System.Drawing.Point(10, 410)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(166, 13)
        Me.Label112.TabIndex = 48
        Me.Label112.Text = "Delete AD Computers Direct"
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label111.Location = New System.Drawing.Point(10, 365)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(155, 13)
        Me.Label111.TabIndex = 47
        Me.Label111.Text = "Active Directory Join User"
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label109.Location = New System.Drawing.Point(10, 340)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(115, 13)
        Me.Label109.TabIndex = 46
        Me.Label109.Text = "Organisational Unit"
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label108.Location = New System.Drawing.Point(10, 315)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(144, 13)
        Me.Label108.TabIndex = 45
        Me.Label108.Text = "Active Directory Domain"
        '
        'PrefOrgUnit
        '
        Me.PrefOrgUnit.Enabled = False
        Me.PrefOrgUnit.Location = New System.Drawing.Point(220, 340)
        Me.PrefOrgUnit.Name = "PrefOrgUnit"
        Me.PrefOrgUnit.Size = New System.Drawing.Size(300, 20)
        Me.PrefOrgUnit.TabIndex = 44
        Me.PrefOrgUnit.TabStop = False
        '
        'PrefADAdmin
        '
        Me.PrefADAdmin.Enabled = False
        Me.PrefADAdmin.Location = New System.Drawing.Point(220, 365)
        Me.PrefADAdmin.Name = "PrefADAdmin"
        Me.PrefADAdmin.Size = New System.Drawing.Size(300, 20)
        Me.PrefADAdmin.TabIndex = 43
        Me.PrefADAdmin.TabStop = False
        '
        'PrefDomain
        '
        Me.PrefDomain.Enabled = False
        Me.PrefDomain.Location = New System.Drawing.Point(220, 315)
        Me.PrefDomain.Name = "PrefDomain"
        Me.PrefDomain.Size = New System.Drawing.Size(300, 20)
        Me.PrefDomain.TabIndex = 42
        Me.PrefDomain.TabStop = False
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label107.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label107.Location = New System.Drawing.Point(10, 290)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(237, 20)
        Me.Label107.TabIndex = 41
        Me.Label107.Text = "Active Directory Preferences"
        '
        'LabAVDLicComp
        '
        Me.LabAVDLicComp.AutoSize = True
        Me.LabAVDLicComp.Location = New System.Drawing.Point(220, 265)
        Me.LabAVDLicComp.MinimumSize = New System.Drawing.Size(150, 13)
        Me.LabAVDLicComp.Name = "LabAVDLicComp"
        Me.LabAVDLicComp.Size = New System.Drawing.Size(150, 13)
        Me.LabAVDLicComp.TabIndex = 40
        Me.LabAVDLicComp.Text = "Free"
        Me.LabAVDLicComp.Visible = False
        '
        'LabelLicTo
        '
        Me.LabelLicTo.AutoSize = True
        Me.LabelLicTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLicTo.Location = New System.Drawing.Point(10, 265)
        Me.LabelLicTo.Name = "LabelLicTo"
        Me.LabelLicTo.Size = New System.Drawing.Size(73, 13)
        Me.LabelLicTo.TabIndex = 39
        Me.LabelLicTo.Text = "Licensed to"
        Me.LabelLicTo.Visible = False
        '
        'LabAVDLic
        '
        Me.LabAVDLic.AutoSize = True
        Me.LabAVDLic.Location = New System.Drawing.Point(220, 240)
        Me.LabAVDLic.MinimumSize = New System.Drawing.Size(150, 13)
        Me.LabAVDLic.Name = "LabAVDLic"
        Me.LabAVDLic.Size = New System.Drawing.Size(150, 13)
        Me.LabAVDLic.TabIndex = 38
        Me.LabAVDLic.Text = "Free"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label113.Location = New System.Drawing.Point(10, 240)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(125, 13)
        Me.Label113.TabIndex = 37
        Me.Label113.Text = "AVDManage License"
        '
        'CBMasterWVDRG
        '
        Me.CBMasterWVDRG.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBMasterWVDRG.FormattingEnabled = True
        Me.CBMasterWVDRG.Location = New System.Drawing.Point(220, 190)
        Me.CBMasterWVDRG.Name = "CBMasterWVDRG"
        Me.CBMasterWVDRG.Size = New System.Drawing.Size(300, 21)
        Me.CBMasterWVDRG.TabIndex = 36
        Me.CBMasterWVDRG.TabStop = False
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(10, 190)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(187, 13)
        Me.Label51.TabIndex = 35
        Me.Label51.Text = "AVD Host Pool Resource Group"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label11.Location = New System.Drawing.Point(5, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 20)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "Config"
        '
        'LabSubName
        '
        Me.LabSubName.AutoSize = True
        Me.LabSubName.Location = New System.Drawing.Point(220, 215)
        Me.LabSubName.MinimumSize = New System.Drawing.Size(150, 13)
        Me.LabSubName.Name = "LabSubName"
        Me.LabSubName.Size = New System.Drawing.Size(150, 13)
        Me.LabSubName.TabIndex = 33
        Me.LabSubName.Visible = False
        '
        'LabelSubscriptionName
        '
        Me.LabelSubscriptionName.AutoSize = True
        Me.LabelSubscriptionName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSubscriptionName.Location = New System.Drawing.Point(10, 215)
        Me.LabelSubscriptionName.Name = "LabelSubscriptionName"
        Me.LabelSubscriptionName.Size = New System.Drawing.Size(113, 13)
        Me.LabelSubscriptionName.TabIndex = 32
        Me.LabelSubscriptionName.Text = "Subscription Name"
        Me.LabelSubscriptionName.Visible = False
        '
        'ButOpenConfig
        '
        Me.ButOpenConfig.ImageIndex = 99
        Me.ButOpenConfig.Location = New System.Drawing.Point(540, 65)
        Me.ButOpenConfig.Name = "ButOpenConfig"
        Me.ButOpenConfig.Size = New System.Drawing.Size(80, 20)
        Me.ButOpenConfig.TabIndex = 31
        Me.ButOpenConfig.TabStop = False
        Me.ButOpenConfig.Text = "Open Config"
        Me.TTSaveConfig.SetToolTip(Me.ButOpenConfig, "Open Config")
        Me.ButOpenConfig.UseVisualStyleBackColor = True
        '
        'ButSaveConfig
        '
        Me.ButSaveConfig.ImageIndex = 99
        Me.ButSaveConfig.Location = New System.Drawing.Point(540, 40)
        Me.ButSaveConfig.Name = "ButSaveConfig"
        Me.ButSaveConfig.Size = New System.Drawing.Size(80, 20)
        Me.ButSaveConfig.TabIndex = 30
        Me.ButSaveConfig.TabStop = False
        Me.ButSaveConfig.Text = "Save Config"
        Me.TTSaveConfig.SetToolTip(Me.ButSaveConfig, "Save Config")
        Me.ButSaveConfig.UseVisualStyleBackColor = True
        '
        'LabConfigName
        '
        Me.LabConfigName.Location = New System.Drawing.Point(220, 40)
        Me.LabConfigName.Name = "LabConfigName"
        Me.LabConfigName.Size = New System.Drawing.Size(300, 20)
        Me.LabConfigName.TabIndex = 29
        Me.LabConfigName.TabStop = False
        '
        'CBScaleSetRG
        '
        Me.CBScaleSetRG.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBScaleSetRG.FormattingEnabled = True
        Me.CBScaleSetRG.Location = New System.Drawing.Point(220, 140)
        Me.CBScaleSetRG.Name = "CBScaleSetRG"
        Me.CBScaleSetRG.Size = New System.Drawing.Size(300, 21)
        Me.CBScaleSetRG.TabIndex = 28
        Me.CBScaleSetRG.TabStop = False
        '
        'CBMasterVMRG
        '
        Me.CBMasterVMRG.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBMasterVMRG.FormattingEnabled = True
        Me.CBMasterVMRG.Location = New System.Drawing.Point(220, 165)
        Me.CBMasterVMRG.Name = "CBMasterVMRG"
        Me.CBMasterVMRG.Size = New System.Drawing.Size(300, 21)
        Me.CBMasterVMRG.TabIndex = 27
        Me.CBMasterVMRG.TabStop = False
        '
        'CBLocation
        '
        Me.CBLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBLocation.FormattingEnabled = True
        Me.CBLocation.Location = New System.Drawing.Point(220, 115)
        Me.CBLocation.Name = "CBLocation"
        Me.CBLocation.Size = New System.Drawing.Size(300, 21)
        Me.CBLocation.TabIndex = 26
        Me.CBLocation.TabStop = False
        '
        'LabLocation
        '
        Me.LabLocation.AutoSize = True
        Me.LabLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabLocation.Location = New System.Drawing.Point(10, 115)
        Me.LabLocation.Name = "LabLocation"
        Me.LabLocation.Size = New System.Drawing.Size(56, 13)
        Me.LabLocation.TabIndex = 25
        Me.LabLocation.Text = "Location"
        '
        'CBSubscriptionID
        '
        Me.CBSubscriptionID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBSubscriptionID.FormattingEnabled = True
        Me.CBSubscriptionID.Location = New System.Drawing.Point(220, 90)
        Me.CBSubscriptionID.Name = "CBSubscriptionID"
        Me.CBSubscriptionID.Size = New System.Drawing.Size(300, 21)
        Me.CBSubscriptionID.TabIndex = 24
        Me.CBSubscriptionID.TabStop = False
        '
        'CBTenantID
        '
        Me.CBTenantID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBTenantID.FormattingEnabled = True
        Me.CBTenantID.Location = New System.Drawing.Point(220, 65)
        Me.CBTenantID.Name = "CBTenantID"
        Me.CBTenantID.Size = New System.Drawing.Size(300, 21)
        Me.CBTenantID.TabIndex = 21
        Me.CBTenantID.TabStop = False
        '
        'LabTenantID
        '
        Me.LabTenantID.AutoSize = True
        Me.LabTenantID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabTenantID.Location = New System.Drawing.Point(10, 65)
        Me.LabTenantID.Name = "LabTenantID"
        Me.LabTenantID.Size = New System.Drawing.Size(64, 13)
        Me.LabTenantID.TabIndex = 17
        Me.LabTenantID.Text = "Tenant ID"
        '
        'LabMasterRG
        '
        Me.LabMasterRG.AutoSize = True
        Me.LabMasterRG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabMasterRG.Location = New System.Drawing.Point(10, 165)
        Me.LabMasterRG.Name = "LabMasterRG"
        Me.LabMasterRG.Size = New System.Drawing.Size(163, 13)
        Me.LabMasterRG.TabIndex = 4
        Me.LabMasterRG.Text = "Master VM Resource Group"
        '
        'LabSSRG
        '
        Me.LabSSRG.AutoSize = True
        Me.LabSSRG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabSSRG.Location = New System.Drawing.Point(10, 140)
        Me.LabSSRG.Name = "LabSSRG"
        Me.LabSSRG.Size = New System.Drawing.Size(158, 13)
        Me.LabSSRG.TabIndex = 2
        Me.LabSSRG.Text = "Scale Set Resource Group"
        '
        'LabSubscription
        '
        Me.LabSubscription.AutoSize = True
        Me.LabSubscription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabSubscription.Location = New System.Drawing.Point(10, 90)
        Me.LabSubscription.Name = "LabSubscription"
        Me.LabSubscription.Size = New System.Drawing.Size(77, 13)
        Me.LabSubscription.TabIndex = 1
        Me.LabSubscription.Text = "Subscription"
        '
        'ConfigName
        '
        Me.ConfigName.AutoSize = True
        Me.ConfigName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConfigName.Location = New System.Drawing.Point(10, 40)
        Me.ConfigName.Name = "ConfigName"
        Me.ConfigName.Size = New System.Drawing.Size(79, 13)
        Me.ConfigName.TabIndex = 0
        Me.ConfigName.Text = "Config Name"
        '
        'SnapshotPanel
        '
        Me.SnapshotPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SnapshotPanel.Controls.Add(Me.SnapID)
        Me.SnapshotPanel.Controls.Add(Me.LinkSnap)
        Me.SnapshotPanel.Controls.Add(Me.SnapStorageVal)
        Me.SnapshotPanel.Controls.Add(Me.Label35)
        Me.SnapshotPanel.Controls.Add(Me.Label28)
        Me.SnapshotPanel.Controls.Add(Me.Label12)
        Me.SnapshotPanel.Controls.Add(Me.SnapGenVal)
        Me.SnapshotPanel.Controls.Add(Me.Label5)
        Me.SnapshotPanel.Controls.Add(Me.SnapTimeCreatedVal)
        Me.SnapshotPanel.Controls.Add(Me.Label4)
        Me.SnapshotPanel.Controls.Add(Me.SnapStateVal)
        Me.SnapshotPanel.Controls.Add(Me.Label6)
        Me.SnapshotPanel.Controls.Add(Me.SnapDiskSizeVal)
        Me.SnapshotPanel.Controls.Add(Me.Label10)
        Me.SnapshotPanel.Controls.Add(Me.SnapNameVal)
        Me.SnapshotPanel.Controls.Add(Me.SnapLocVal)
        Me.SnapshotPanel.Controls.Add(Me.SnapOSTYpeVal)
        Me.SnapshotPanel.Controls.Add(Me.SnapRGVal)
        Me.SnapshotPanel.Controls.Add(Me.Label19)
        Me.SnapshotPanel.Controls.Add(Me.Label21)
        Me.SnapshotPanel.Controls.Add(Me.Label22)
        Me.SnapshotPanel.Controls.Add(Me.Label23)
        Me.SnapshotPanel.Location = New System.Drawing.Point(370, 35)
        Me.SnapshotPanel.Name = "SnapshotPanel"
        Me.SnapshotPanel.Size = New System.Drawing.Size(880, 490)
        Me.SnapshotPanel.TabIndex = 8
        Me.SnapshotPanel.Visible = False
        '
        'SnapID
        '
        Me.SnapID.AutoSize = True
        Me.SnapID.Location = New System.Drawing.Point(772, 15)
        Me.SnapID.MinimumSize = New System.Drawing.Size(20, 13)
        Me.SnapID.Name = "SnapID"
        Me.SnapID.Size = New System.Drawing.Size(38, 13)
        Me.SnapID.TabIndex = 71
        Me.SnapID.Text = "snapid"
        Me.SnapID.Visible = False
        '
        'LinkSnap
        '
        Me.LinkSnap.AutoSize = True
        Me.LinkSnap.Location = New System.Drawing.Point(100, 10)
        Me.LinkSnap.Name = "LinkSnap"
        Me.LinkSnap.Size = New System.Drawing.Size(65, 13)
        Me.LinkSnap.TabIndex = 70
        Me.LinkSnap.TabStop = True
        Me.LinkSnap.Text = "View Details"
        '
        'SnapStorageVal
        '
        Me.SnapStorageVal.AutoSize = True
        Me.SnapStorageVal.Location = New System.Drawing.Point(120, 200)
        Me.SnapStorageVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.SnapStorageVal.Name = "SnapStorageVal"
        Me.SnapStorageVal.Size = New System.Drawing.Size(280, 13)
        Me.SnapStorageVal.TabIndex = 27
        Me.SnapStorageVal.Text = "N/A"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(10, 200)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(51, 13)
        Me.Label35.TabIndex = 26
        Me.Label35.Text = "Storage"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label28.Location = New System.Drawing.Point(10, 160)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(32, 13)
        Me.Label28.TabIndex = 25
        Me.Label28.Text = "Disk"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label12.Location = New System.Drawing.Point(5, 10)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(86, 20)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "Snapshot"
        '
        'SnapGenVal
        '
        Me.SnapGenVal.AutoSize = True
        Me.SnapGenVal.Location = New System.Drawing.Point(120, 120)
        Me.SnapGenVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.SnapGenVal.Name = "SnapGenVal"
        Me.SnapGenVal.Size = New System.Drawing.Size(280, 13)
        Me.SnapGenVal.TabIndex = 22
        Me.SnapGenVal.Text = "N/A"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(10, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Generation"
        '
        'SnapTimeCreatedVal
        '
        Me.SnapTimeCreatedVal.AutoSize = True
        Me.SnapTimeCreatedVal.Location = New System.Drawing.Point(120, 140)
        Me.SnapTimeCreatedVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.SnapTimeCreatedVal.Name = "SnapTimeCreatedVal"
        Me.SnapTimeCreatedVal.Size = New System.Drawing.Size(280, 13)
        Me.SnapTimeCreatedVal.TabIndex = 20
        Me.SnapTimeCreatedVal.Text = "N/A"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(10, 140)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Created"
        '
        'SnapStateVal
        '
        Me.SnapStateVal.AutoSize = True
        Me.SnapStateVal.Location = New System.Drawing.Point(120, 60)
        Me.SnapStateVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.SnapStateVal.Name = "SnapStateVal"
        Me.SnapStateVal.Size = New System.Drawing.Size(280, 13)
        Me.SnapStateVal.TabIndex = 18
        Me.SnapStateVal.Text = "N/A"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(10, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Provisioning State"
        '
        'SnapDiskSizeVal
        '
        Me.SnapDiskSizeVal.AutoSize = True
        Me.SnapDiskSizeVal.Location = New System.Drawing.Point(120, 220)
        Me.SnapDiskSizeVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.SnapDiskSizeVal.Name = "SnapDiskSizeVal"
        Me.SnapDiskSizeVal.Size = New System.Drawing.Size(280, 13)
        Me.SnapDiskSizeVal.TabIndex = 14
        Me.SnapDiskSizeVal.Text = "N/A"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(10, 220)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 13)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "Size GB"
        '
        'SnapNameVal
        '
        Me.SnapNameVal.AutoSize = True
        Me.SnapNameVal.Location = New System.Drawing.Point(120, 40)
        Me.SnapNameVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.SnapNameVal.Name = "SnapNameVal"
        Me.SnapNameVal.Size = New System.Drawing.Size(280, 13)
        Me.SnapNameVal.TabIndex = 11
        Me.SnapNameVal.Text = "N/A"
        '
        'SnapLocVal
        '
        Me.SnapLocVal.AutoSize = True
        Me.SnapLocVal.Location = New System.Drawing.Point(120, 100)
        Me.SnapLocVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.SnapLocVal.Name = "SnapLocVal"
        Me.SnapLocVal.Size = New System.Drawing.Size(280, 13)
        Me.SnapLocVal.TabIndex = 10
        Me.SnapLocVal.Text = "N/A"
        '
        'SnapOSTYpeVal
        '
        Me.SnapOSTYpeVal.AutoSize = True
        Me.SnapOSTYpeVal.Location = New System.Drawing.Point(120, 180)
        Me.SnapOSTYpeVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.SnapOSTYpeVal.Name = "SnapOSTYpeVal"
        Me.SnapOSTYpeVal.Size = New System.Drawing.Size(280, 13)
        Me.SnapOSTYpeVal.TabIndex = 8
        Me.SnapOSTYpeVal.Text = "N/A"
        '
        'SnapRGVal
        '
        Me.SnapRGVal.AutoSize = True
        Me.SnapRGVal.Location = New System.Drawing.Point(120, 80)
        Me.SnapRGVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.SnapRGVal.Name = "SnapRGVal"
        Me.SnapRGVal.Size = New System.Drawing.Size(280, 13)
        Me.SnapRGVal.TabIndex = 6
        Me.SnapRGVal.Text = "N/A"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(10, 180)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(52, 13)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "OSType"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(10, 100)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(56, 13)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "Location"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(10, 80)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(99, 13)
        Me.Label22.TabIndex = 1
        Me.Label22.Text = "Resource Group"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(10, 40)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(39, 13)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "Name"
        '
        'ImagePanel
        '
        Me.ImagePanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ImagePanel.Controls.Add(Me.ImageprovState)
        Me.ImagePanel.Controls.Add(Me.Label130)
        Me.ImagePanel.Controls.Add(Me.ImageOSStateVal)
        Me.ImagePanel.Controls.Add(Me.Label103)
        Me.ImagePanel.Controls.Add(Me.LinkManImage)
        Me.ImagePanel.Controls.Add(Me.ImageAssigned)
        Me.ImagePanel.Controls.Add(Me.Label67)
        Me.ImagePanel.Controls.Add(Me.ImageID)
        Me.ImagePanel.Controls.Add(Me.Label2)
        Me.ImagePanel.Controls.Add(Me.ImageGenVal)
        Me.ImagePanel.Controls.Add(Me.Label8)
        Me.ImagePanel.Controls.Add(Me.ImageStateVal)
        Me.ImagePanel.Controls.Add(Me.Label13)
        Me.ImagePanel.Controls.Add(Me.ImageCachingVal)
        Me.ImagePanel.Controls.Add(Me.Label15)
        Me.ImagePanel.Controls.Add(Me.ImageSizeGBVal)
        Me.ImagePanel.Controls.Add(Me.Label17)
        Me.ImagePanel.Controls.Add(Me.Label18)
        Me.ImagePanel.Controls.Add(Me.ImageNameVal)
        Me.ImagePanel.Controls.Add(Me.ImageLocVal)
        Me.ImagePanel.Controls.Add(Me.ImageOSTypeVal)
        Me.ImagePanel.Controls.Add(Me.ImageStorageVal)
        Me.ImagePanel.Controls.Add(Me.ImageRGVal)
        Me.ImagePanel.Controls.Add(Me.Label29)
        Me.ImagePanel.Controls.Add(Me.Label30)
        Me.ImagePanel.Controls.Add(Me.Label32)
        Me.ImagePanel.Controls.Add(Me.Label33)
        Me.ImagePanel.Controls.Add(Me.Label34)
        Me.ImagePanel.Location = New System.Drawing.Point(370, 35)
        Me.ImagePanel.Name = "ImagePanel"
        Me.ImagePanel.Size = New System.Drawing.Size(880, 490)
        Me.ImagePanel.TabIndex = 9
        Me.ImagePanel.Visible = False
        '
        'ImageprovState
        '
        Me.ImageprovState.AutoSize = True
        Me.ImageprovState.Location = New System.Drawing.Point(120, 60)
        Me.ImageprovState.MinimumSize = New System.Drawing.Size(280, 13)
        Me.ImageprovState.Name = "ImageprovState"
        Me.ImageprovState.Size = New System.Drawing.Size(280, 13)
        Me.ImageprovState.TabIndex = 75
        Me.ImageprovState.Text = "N/A"
        '
        'Label130
        '
        Me.Label130.AutoSize = True
        Me.Label130.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label130.Location = New System.Drawing.Point(10, 60)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(110, 13)
        Me.Label130.TabIndex = 74
        Me.Label130.Text = "Provisioning State"
        '
        'ImageOSStateVal
        '
        Me.ImageOSStateVal.AutoSize = True
        Me.ImageOSStateVal.Location = New System.Drawing.Point(120, 200)
        Me.ImageOSStateVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.ImageOSStateVal.Name = "ImageOSStateVal"
        Me.ImageOSStateVal.Size = New System.Drawing.Size(280, 13)
        Me.ImageOSStateVal.TabIndex = 73
        Me.ImageOSStateVal.Text = "N/A"
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label103.Location = New System.Drawing.Point(10, 200)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(58, 13)
        Me.Label103.TabIndex = 72
        Me.Label103.Text = "OS State"
        '
        'LinkManImage
        '
        Me.LinkManImage.AutoSize = True
        Me.LinkManImage.Location = New System.Drawing.Point(155, 10)
        Me.LinkManImage.Name = "LinkManImage"
        Me.LinkManImage.Size = New System.Drawing.Size(65, 13)
        Me.LinkManImage.TabIndex = 71
        Me.LinkManImage.TabStop = True
        Me.LinkManImage.Text = "View Details"
        '
        'ImageAssigned
        '
        Me.ImageAssigned.AutoSize = True
        Me.ImageAssigned.Location = New System.Drawing.Point(120, 300)
        Me.ImageAssigned.MaximumSize = New System.Drawing.Size(280, 202)
        Me.ImageAssigned.MinimumSize = New System.Drawing.Size(280, 13)
        Me.ImageAssigned.Name = "ImageAssigned"
        Me.ImageAssigned.Size = New System.Drawing.Size(280, 13)
        Me.ImageAssigned.TabIndex = 26
        Me.ImageAssigned.Text = "N/A"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label67.Location = New System.Drawing.Point(10, 280)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(123, 13)
        Me.Label67.TabIndex = 25
        Me.Label67.Text = "Assigned Scale Sets"
        '
        'ImageID
        '
        Me.ImageID.AutoSize = True
        Me.ImageID.Location = New System.Drawing.Point(483, 10)
        Me.ImageID.MinimumSize = New System.Drawing.Size(200, 13)
        Me.ImageID.Name = "ImageID"
        Me.ImageID.Size = New System.Drawing.Size(200, 13)
        Me.ImageID.TabIndex = 24
        Me.ImageID.Text = "VMImageID"
        Me.ImageID.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label2.Location = New System.Drawing.Point(5, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(138, 20)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Managed Image"
        '
        'ImageGenVal
        '
        Me.ImageGenVal.AutoSize = True
        Me.ImageGenVal.Location = New System.Drawing.Point(120, 140)
        Me.ImageGenVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.ImageGenVal.Name = "ImageGenVal"
        Me.ImageGenVal.Size = New System.Drawing.Size(280, 13)
        Me.ImageGenVal.TabIndex = 22
        Me.ImageGenVal.Text = "N/A"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(10, 140)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(69, 13)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Generation"
        '
        'ImageStateVal
        '
        Me.ImageStateVal.AutoSize = True
        Me.ImageStateVal.Location = New System.Drawing.Point(120, 80)
        Me.ImageStateVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.ImageStateVal.Name = "ImageStateVal"
        Me.ImageStateVal.Size = New System.Drawing.Size(280, 13)
        Me.ImageStateVal.TabIndex = 18
        Me.ImageStateVal.Text = "N/A"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(10, 80)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(37, 13)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "State"
        '
        'ImageCachingVal
        '
        Me.ImageCachingVal.AutoSize = True
        Me.ImageCachingVal.Location = New System.Drawing.Point(120, 260)
        Me.ImageCachingVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.ImageCachingVal.Name = "ImageCachingVal"
        Me.ImageCachingVal.Size = New System.Drawing.Size(280, 13)
        Me.ImageCachingVal.TabIndex = 16
        Me.ImageCachingVal.Text = "N/A"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(10, 260)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 13)
        Me.Label15.TabIndex = 15
        Me.Label15.Text = "Caching"
        '
        'ImageSizeGBVal
        '
        Me.ImageSizeGBVal.AutoSize = True
        Me.ImageSizeGBVal.Location = New System.Drawing.Point(120, 240)
        Me.ImageSizeGBVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.ImageSizeGBVal.Name = "ImageSizeGBVal"
        Me.ImageSizeGBVal.Size = New System.Drawing.Size(280, 13)
        Me.ImageSizeGBVal.TabIndex = 14
        Me.ImageSizeGBVal.Text = "N/A"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(10, 240)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(52, 13)
        Me.Label17.TabIndex = 13
        Me.Label17.Text = "Size GB"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label18.Location = New System.Drawing.Point(10, 160)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(32, 13)
        Me.Label18.TabIndex = 12
        Me.Label18.Text = "Disk"
        '
        'ImageNameVal
        '
        Me.ImageNameVal.AutoSize = True
        Me.ImageNameVal.Location = New System.Drawing.Point(120, 40)
        Me.ImageNameVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.ImageNameVal.Name = "ImageNameVal"
        Me.ImageNameVal.Size = New System.Drawing.Size(280, 13)
        Me.ImageNameVal.TabIndex = 11
        Me.ImageNameVal.Text = "N/A"
        '
        'ImageLocVal
        '
        Me.ImageLocVal.AutoSize = True
        Me.ImageLocVal.Location = New System.Drawing.Point(120, 120)
        Me.ImageLocVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.ImageLocVal.Name = "ImageLocVal"
        Me.ImageLocVal.Size = New System.Drawing.Size(280, 13)
        Me.ImageLocVal.TabIndex = 10
        Me.ImageLocVal.Text = "N/A"
        '
        'ImageOSTypeVal
        '
        Me.ImageOSTypeVal.AutoSize = True
        Me.ImageOSTypeVal.Location = New System.Drawing.Point(120, 180)
        Me.ImageOSTypeVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.ImageOSTypeVal.Name = "ImageOSTypeVal"
        Me.ImageOSTypeVal.Size = New System.Drawing.Size(280, 13)
        Me.ImageOSTypeVal.TabIndex = 8
        Me.ImageOSTypeVal.Text = "N/A"
        '
        'ImageStorageVal
        '
        Me.ImageStorageVal.AutoSize = True
        Me.ImageStorageVal.Location = New System.Drawing.Point(120, 220)
        Me.ImageStorageVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.ImageStorageVal.Name = "ImageStorageVal"
        Me.ImageStorageVal.Size = New System.Drawing.Size(280, 13)
        Me.ImageStorageVal.TabIndex = 7
        Me.ImageStorageVal.Text = "N/A"
        '
        'ImageRGVal
        '
        Me.ImageRGVal.AutoSize = True
        Me.ImageRGVal.Location = New System.Drawing.Point(120, 100)
        Me.ImageRGVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.ImageRGVal.Name = "ImageRGVal"
        Me.ImageRGVal.Size = New System.Drawing.Size(280, 13)
        Me.ImageRGVal.TabIndex = 6
        Me.ImageRGVal.Text = "N/A"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(10, 220)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(51, 13)
        Me.Label29.TabIndex = 5
        Me.Label29.Text = "Storage"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(10, 180)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(52, 13)
        Me.Label30.TabIndex = 4
        Me.Label30.Text = "OSType"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(10, 120)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(56, 13)
        Me.Label32.TabIndex = 2
        Me.Label32.Text = "Location"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(10, 100)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(99, 13)
        Me.Label33.TabIndex = 1
        Me.Label33.Text = "Resource Group"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(10, 40)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(39, 13)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "Name"
        '
        'BasePanel
        '
        Me.BasePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BasePanel.Controls.Add(Me.PictureBox1)
        Me.BasePanel.Controls.Add(Me.BaseStatus)
        Me.BasePanel.Location = New System.Drawing.Point(365, 30)
        Me.BasePanel.Name = "BasePanel"
        Me.BasePanel.Size = New System.Drawing.Size(890, 500)
        Me.BasePanel.TabIndex = 10
        Me.BasePanel.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.ErrorImage = CType(resources.GetObject("PictureBox1.ErrorImage"), System.Drawing.Image)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(814, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'BaseStatus
        '
        Me.BaseStatus.AutoSize = True
        Me.BaseStatus.Location = New System.Drawing.Point(110, 151)
        Me.BaseStatus.MaximumSize = New System.Drawing.Size(400, 13)
        Me.BaseStatus.MinimumSize = New System.Drawing.Size(400, 13)
        Me.BaseStatus.Name = "BaseStatus"
        Me.BaseStatus.Size = New System.Drawing.Size(400, 13)
        Me.BaseStatus.TabIndex = 0
        Me.BaseStatus.Text = "_"
        '
        'ServPrincePanel
        '
        Me.ServPrincePanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ServPrincePanel.Controls.Add(Me.ServPRoles)
        Me.ServPrincePanel.Controls.Add(Me.ServPFedCreds)
        Me.ServPrincePanel.Controls.Add(Me.Label75)
        Me.ServPrincePanel.Controls.Add(Me.ServPID)
        Me.ServPrincePanel.Controls.Add(Me.Label117)
        Me.ServPrincePanel.Controls.Add(Me.LinkAVDJoin)
        Me.ServPrincePanel.Controls.Add(Me.ServPObjectID)
        Me.ServPrincePanel.Controls.Add(Me.Label62)
        Me.ServPrincePanel.Controls.Add(Me.Label61)
        Me.ServPrincePanel.Controls.Add(Me.ServPAppID)
        Me.ServPrincePanel.Controls.Add(Me.Label65)
        Me.ServPrincePanel.Controls.Add(Me.Label66)
        Me.ServPrincePanel.Controls.Add(Me.ServPCreated)
        Me.ServPrincePanel.Controls.Add(Me.Label73)
        Me.ServPrincePanel.Controls.Add(Me.ServPName)
        Me.ServPrincePanel.Controls.Add(Me.Label82)
        Me.ServPrincePanel.Location = New System.Drawing.Point(370, 35)
        Me.ServPrincePanel.Name = "ServPrincePanel"
        Me.ServPrincePanel.Size = New System.Drawing.Size(880, 490)
        Me.ServPrincePanel.TabIndex = 28
        '
        'ServPRoles
        '
        Me.ServPRoles.Location = New System.Drawing.Point(535, 40)
        Me.ServPRoles.MaximumSize = New System.Drawing.Size(280, 300)
        Me.ServPRoles.MinimumSize = New System.Drawing.Size(280, 32)
        Me.ServPRoles.Multiline = True
        Me.ServPRoles.Name = "ServPRoles"
        Me.ServPRoles.ReadOnly = True
        Me.ServPRoles.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ServPRoles.Size = New System.Drawing.Size(280, 32)
        Me.ServPRoles.TabIndex = 73
        Me.ServPRoles.TabStop = False
        '
        'ServPFedCreds
        '
        Me.ServPFedCreds.Location = New System.Drawing.Point(10, 165)
        Me.ServPFedCreds.MaximumSize = New System.Drawing.Size(400, 300)
        Me.ServPFedCreds.MinimumSize = New System.Drawing.Size(400, 18)
        Me.ServPFedCreds.Multiline = True
        Me.ServPFedCreds.Name = "ServPFedCreds"
        Me.ServPFedCreds.ReadOnly = True
        Me.ServPFedCreds.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ServPFedCreds.Size = New System.Drawing.Size(400, 48)
        Me.ServPFedCreds.TabIndex = 72
        Me.ServPFedCreds.TabStop = False
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label75.Location = New System.Drawing.Point(5, 140)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(188, 20)
        Me.Label75.TabIndex = 71
        Me.Label75.Text = "Federated Credentials"
        '
        'ServPID
        '
        Me.ServPID.AutoSize = True
        Me.ServPID.Location = New System.Drawing.Point(120, 80)
        Me.ServPID.MinimumSize = New System.Drawing.Size(280, 13)
        Me.ServPID.Name = "ServPID"
        Me.ServPID.Size = New System.Drawing.Size(280, 13)
        Me.ServPID.TabIndex = 70
        Me.ServPID.Text = "N/A"
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label117.Location = New System.Drawing.Point(10, 60)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(51, 13)
        Me.Label117.TabIndex = 69
        Me.Label117.Text = "Created"
        '
        'LinkAVDJoin
        '
        Me.LinkAVDJoin.AutoSize = True
        Me.LinkAVDJoin.Location = New System.Drawing.Point(215, 15)
        Me.LinkAVDJoin.Name = "LinkAVDJoin"
        Me.LinkAVDJoin.Size = New System.Drawing.Size(65, 13)
        Me.LinkAVDJoin.TabIndex = 68
        Me.LinkAVDJoin.TabStop = True
        Me.LinkAVDJoin.Text = "View Details"
        '
        'ServPObjectID
        '
        Me.ServPObjectID.AutoSize = True
        Me.ServPObjectID.Location = New System.Drawing.Point(120, 120)
        Me.ServPObjectID.MinimumSize = New System.Drawing.Size(280, 13)
        Me.ServPObjectID.Name = "ServPObjectID"
        Me.ServPObjectID.Size = New System.Drawing.Size(280, 13)
        Me.ServPObjectID.TabIndex = 34
        Me.ServPObjectID.Text = "N/A"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(10, 120)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(61, 13)
        Me.Label62.TabIndex = 33
        Me.Label62.Text = "Object ID"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(420, 40)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(107, 13)
        Me.Label61.TabIndex = 29
        Me.Label61.Text = "Role Assignments"
        '
        'ServPAppID
        '
        Me.ServPAppID.AutoSize = True
        Me.ServPAppID.Location = New System.Drawing.Point(120, 100)
        Me.ServPAppID.MinimumSize = New System.Drawing.Size(280, 13)
        Me.ServPAppID.Name = "ServPAppID"
        Me.ServPAppID.Size = New System.Drawing.Size(280, 13)
        Me.ServPAppID.TabIndex = 26
        Me.ServPAppID.Text = "N/A"
        Me.ServPToolTip.SetToolTip(Me.ServPAppID, "Click to Copy")
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(10, 100)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(46, 13)
        Me.Label65.TabIndex = 25
        Me.Label65.Text = "App ID"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub
End Class
