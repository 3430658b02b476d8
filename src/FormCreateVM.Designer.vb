<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormCreateVM
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormCreateVM))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NewVMName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NewVMLoc = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NewVMSize = New System.Windows.Forms.ComboBox()
        Me.NewVMOK = New System.Windows.Forms.Button()
        Me.NewVMCancel = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.NewVMCores = New System.Windows.Forms.Label()
        Me.NewVMmem = New System.Windows.Forms.Label()
        Me.NewVMOSDiskSize = New System.Windows.Forms.Label()
        Me.NewVMResDiskSize = New System.Windows.Forms.Label()
        Me.NewVMVirtNetwork = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.NewVMImageSource = New System.Windows.Forms.ComboBox()
        Me.NewVMAzurePublisher = New System.Windows.Forms.ComboBox()
        Me.NewVMAzureOffer = New System.Windows.Forms.ComboBox()
        Me.NewVMAzureSKU = New System.Windows.Forms.ComboBox()
        Me.NewVMSource = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.NewVMOSDiskType = New System.Windows.Forms.ComboBox()
        Me.NewVMEphDiskLoc = New System.Windows.Forms.ComboBox()
        Me.NewVMPersistDiskType = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.NewVMVirtSubnet = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.NewVMLocalAdmin = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.NewVMLocalPwd = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.NewVMJoinADDomainName = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.NewVMJoinOrgUnit = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.NewVMJoinADUser = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.NewVMJoinADUserPwd = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.NewVMJoinADDomain = New System.Windows.Forms.CheckBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.NewVMIOPS = New System.Windows.Forms.Label()
        Me.NewVMImageVersion = New System.Windows.Forms.Label()
        Me.NewVMSecType = New System.Windows.Forms.ComboBox()
        Me.Label_SecType = New System.Windows.Forms.Label()
        Me.AzGallRG = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.NewVMXLNIC = New System.Windows.Forms.CheckBox()
        Me.NewVMRG = New System.Windows.Forms.ComboBox()
        Me.NewVMDISKC = New System.Windows.Forms.Label()
        Me.NewVMNVMEDiskSize = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 380)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "VM Name"
        '
        'NewVMName
        '
        Me.NewVMName.Location = New System.Drawing.Point(125, 380)
        Me.NewVMName.MaxLength = 15
        Me.NewVMName.Name = "NewVMName"
        Me.NewVMName.Size = New System.Drawing.Size(304, 20)
        Me.NewVMName.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Resource Group"
        '
        'NewVMLoc
        '
        Me.NewVMLoc.Enabled = False
        Me.NewVMLoc.Location = New System.Drawing.Point(125, 35)
        Me.NewVMLoc.MaxLength = 80
        Me.NewVMLoc.Name = "NewVMLoc"
        Me.NewVMLoc.Size = New System.Drawing.Size(304, 20)
        Me.NewVMLoc.TabIndex = 5
        Me.NewVMLoc.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Location"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 210)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Size"
        '
        'NewVMSize
        '
        Me.NewVMSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVMSize.FormattingEnabled = True
        Me.NewVMSize.Location = New System.Drawing.Point(125, 210)
        Me.NewVMSize.Name = "NewVMSize"
        Me.NewVMSize.Size = New System.Drawing.Size(304, 21)
        Me.NewVMSize.TabIndex = 7
        Me.NewVMSize.TabStop = False
        '
        'NewVMOK
        '
        Me.NewVMOK.Location = New System.Drawing.Point(273, 575)
        Me.NewVMOK.Name = "NewVMOK"
        Me.NewVMOK.Size = New System.Drawing.Size(75, 23)
        Me.NewVMOK.TabIndex = 8
        Me.NewVMOK.Text = "OK"
        Me.NewVMOK.UseVisualStyleBackColor = True
        '
        'NewVMCancel
        '
        Me.NewVMCancel.Location = New System.Drawing.Point(354, 575)
        Me.NewVMCancel.Name = "NewVMCancel"
        Me.NewVMCancel.Size = New System.Drawing.Size(75, 23)
        Me.NewVMCancel.TabIndex = 9
        Me.NewVMCancel.Text = "Cancel"
        Me.NewVMCancel.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 260)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Memory GB"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 240)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "vCPUs"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(120, 240)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(121, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "OS Cache Disk Size GB"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(120, 260)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(118, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Resource Disk Size GB"
        '
        'NewVMCores
        '
        Me.NewVMCores.AutoSize = True
        Me.NewVMCores.Location = New System.Drawing.Point(80, 240)
        Me.NewVMCores.Name = "NewVMCores"
        Me.NewVMCores.Size = New System.Drawing.Size(13, 13)
        Me.NewVMCores.TabIndex = 14
        Me.NewVMCores.Text = "0"
        '
        'NewVMmem
        '
        Me.NewVMmem.AutoSize = True
        Me.NewVMmem.Location = New System.Drawing.Point(80, 260)
        Me.NewVMmem.Name = "NewVMmem"
        Me.NewVMmem.Size = New System.Drawing.Size(13, 13)
        Me.NewVMmem.TabIndex = 15
        Me.NewVMmem.Text = "0"
        '
        'NewVMOSDiskSize
        '
        Me.NewVMOSDiskSize.AutoSize = True
        Me.NewVMOSDiskSize.Location = New System.Drawing.Point(250, 240)
        Me.NewVMOSDiskSize.Name = "NewVMOSDiskSize"
        Me.NewVMOSDiskSize.Size = New System.Drawing.Size(13, 13)
        Me.NewVMOSDiskSize.TabIndex = 16
        Me.NewVMOSDiskSize.Text = "0"
        '
        'NewVMResDiskSize
        '
        Me.NewVMResDiskSize.AutoSize = True
        Me.NewVMResDiskSize.Location = New System.Drawing.Point(250, 260)
        Me.NewVMResDiskSize.Name = "NewVMResDiskSize"
        Me.NewVMResDiskSize.Size = New System.Drawing.Size(13, 13)
        Me.NewVMResDiskSize.TabIndex = 17
        Me.NewVMResDiskSize.Text = "0"
        '
        'NewVMVirtNetwork
        '
        Me.NewVMVirtNetwork.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVMVirtNetwork.FormattingEnabled = True
        Me.NewVMVirtNetwork.Location = New System.Drawing.Point(125, 330)
        Me.NewVMVirtNetwork.Name = "NewVMVirtNetwork"
        Me.NewVMVirtNetwork.Size = New System.Drawing.Size(304, 21)
        Me.NewVMVirtNetwork.TabIndex = 19
        Me.NewVMVirtNetwork.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(5, 330)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(79, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Virtual Network"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(5, 60)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 13)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "VM Source"
        '
        'NewVMImageSource
        '
        Me.NewVMImageSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVMImageSource.FormattingEnabled = True
        Me.NewVMImageSource.Items.AddRange(New Object() {"Azure Gallery", "Managed Image", "Snapshot"})
        Me.NewVMImageSource.Location = New System.Drawing.Point(125, 60)
        Me.NewVMImageSource.Name = "NewVMImageSource"
        Me.NewVMImageSource.Size = New System.Drawing.Size(304, 21)
        Me.NewVMImageSource.TabIndex = 1
        Me.NewVMImageSource.TabStop = False
        '
        'NewVMAzurePublisher
        '
        Me.NewVMAzurePublisher.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVMAzurePublisher.FormattingEnabled = True
        Me.NewVMAzurePublisher.Items.AddRange(New Object() {"microsoftwindowsdesktop", "microsoftwindowsserver"})
        Me.NewVMAzurePublisher.Location = New System.Drawing.Point(125, 85)
        Me.NewVMAzurePublisher.Name = "NewVMAzurePublisher"
        Me.NewVMAzurePublisher.Size = New System.Drawing.Size(304, 21)
        Me.NewVMAzurePublisher.TabIndex = 22
        Me.NewVMAzurePublisher.TabStop = False
        Me.NewVMAzurePublisher.Visible = False
        '
        'NewVMAzureOffer
        '
        Me.NewVMAzureOffer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVMAzureOffer.FormattingEnabled = True
        Me.NewVMAzureOffer.Location = New System.Drawing.Point(125, 110)
        Me.NewVMAzureOffer.Name = "NewVMAzureOffer"
        Me.NewVMAzureOffer.Size = New System.Drawing.Size(304, 21)
        Me.NewVMAzureOffer.TabIndex = 23
        Me.NewVMAzureOffer.TabStop = False
        Me.NewVMAzureOffer.Visible = False
        '
        'NewVMAzureSKU
        '
        Me.NewVMAzureSKU.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVMAzureSKU.FormattingEnabled = True
        Me.NewVMAzureSKU.Location = New System.Drawing.Point(125, 135)
        Me.NewVMAzureSKU.Name = "NewVMAzureSKU"
        Me.NewVMAzureSKU.Size = New System.Drawing.Size(304, 21)
        Me.NewVMAzureSKU.TabIndex = 24
        Me.NewVMAzureSKU.TabStop = False
        Me.NewVMAzureSKU.Visible = False
        '
        'NewVMSource
        '
        Me.NewVMSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVMSource.FormattingEnabled = True
        Me.NewVMSource.Items.AddRange(New Object() {"microsoftwindowsdesktop", "microsoftwindowsserver"})
        Me.NewVMSource.Location = New System.Drawing.Point(125, 85)
        Me.NewVMSource.Name = "NewVMSource"
        Me.NewVMSource.Size = New System.Drawing.Size(304, 21)
        Me.NewVMSource.TabIndex = 2
        Me.NewVMSource.TabStop = False
        Me.NewVMSource.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(5, 160)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(73, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "OS Disk Type"
        '
        'NewVMOSDiskType
        '
        Me.NewVMOSDiskType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVMOSDiskType.FormattingEnabled = True
        Me.NewVMOSDiskType.Items.AddRange(New Object() {"Persistent", "Ephemeral"})
        Me.NewVMOSDiskType.Location = New System.Drawing.Point(125, 160)
        Me.NewVMOSDiskType.Name = "NewVMOSDiskType"
        Me.NewVMOSDiskType.Size = New System.Drawing.Size(304, 21)
        Me.NewVMOSDiskType.TabIndex = 27
        Me.NewVMOSDiskType.TabStop = False
        '
        'NewVMEphDiskLoc
        '
        Me.NewVMEphDiskLoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVMEphDiskLoc.FormattingEnabled = True
        Me.NewVMEphDiskLoc.Items.AddRange(New Object() {"CacheDisk", "ResourceDisk"})
        Me.NewVMEphDiskLoc.Location = New System.Drawing.Point(125, 185)
        Me.NewVMEphDiskLoc.Name = "NewVMEphDiskLoc"
        Me.NewVMEphDiskLoc.Size = New System.Drawing.Size(304, 21)
        Me.NewVMEphDiskLoc.TabIndex = 28
        Me.NewVMEphDiskLoc.TabStop = False
        Me.NewVMEphDiskLoc.Visible = False
        '
        'NewVMPersistDiskType
        '
        Me.NewVMPersistDiskType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVMPersistDiskType.FormattingEnabled = True
        Me.NewVMPersistDiskType.Items.AddRange(New Object() {"Premium_LRS", "Standard_LRS", "StandardSSD_LRS"})
        Me.NewVMPersistDiskType.Location = New System.Drawing.Point(125, 185)
        Me.NewVMPersistDiskType.Name = "NewVMPersistDiskType"
        Me.NewVMPersistDiskType.Size = New System.Drawing.Size(304, 21)
        Me.NewVMPersistDiskType.TabIndex = 29
        Me.NewVMPersistDiskType.TabStop = False
        Me.NewVMPersistDiskType.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(5, 185)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(105, 13)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "Storage / Placement"
        '
        'NewVMVirtSubnet
        '
        Me.NewVMVirtSubnet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVMVirtSubnet.FormattingEnabled = True
        Me.NewVMVirtSubnet.Location = New System.Drawing.Point(125, 355)
        Me.NewVMVirtSubnet.Name = "NewVMVirtSubnet"
        Me.NewVMVirtSubnet.Size = New System.Drawing.Size(304, 21)
        Me.NewVMVirtSubnet.TabIndex = 32
        Me.NewVMVirtSubnet.TabStop = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(5, 355)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(73, 13)
        Me.Label13.TabIndex = 31
        Me.Label13.Text = "Virtual Subnet"
        '
        'NewVMLocalAdmin
        '
        Me.NewVMLocalAdmin.Location = New System.Drawing.Point(125, 405)
        Me.NewVMLocalAdmin.MaxLength = 20
        Me.NewVMLocalAdmin.Name = "NewVMLocalAdmin"
        Me.NewVMLocalAdmin.Size = New System.Drawing.Size(304, 20)
        Me.NewVMLocalAdmin.TabIndex = 2
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(5, 405)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 13)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "Local Administrator"
        '
        'NewVMLocalPwd
        '
        Me.NewVMLocalPwd.Location = New System.Drawing.Point(125, 430)
        Me.NewVMLocalPwd.MaxLength = 123
        Me.NewVMLocalPwd.Name = "NewVMLocalPwd"
        Me.NewVMLocalPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.NewVMLocalPwd.Size = New System.Drawing.Size(304, 20)
        Me.NewVMLocalPwd.TabIndex = 3
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(25, 430)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 13)
        Me.Label15.TabIndex = 35
        Me.Label15.Text = "Password"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NewVMJoinADDomainName
        '
        Me.NewVMJoinADDomainName.Enabled = False
        Me.NewVMJoinADDomainName.Location = New System.Drawing.Point(125, 475)
        Me.NewVMJoinADDomainName.MaxLength = 255
        Me.NewVMJoinADDomainName.Name = "NewVMJoinADDomainName"
        Me.NewVMJoinADDomainName.Size = New System.Drawing.Size(304, 20)
        Me.NewVMJoinADDomainName.TabIndex = 4
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(25, 475)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(74, 13)
        Me.Label16.TabIndex = 38
        Me.Label16.Text = "Domain Name"
        '
        'NewVMJoinOrgUnit
        '
        Me.NewVMJoinOrgUnit.Enabled = False
        Me.NewVMJoinOrgUnit.Location = New System.Drawing.Point(125, 500)
        Me.NewVMJoinOrgUnit.MaxLength = 400
        Me.NewVMJoinOrgUnit.Name = "NewVMJoinOrgUnit"
        Me.NewVMJoinOrgUnit.Size = New System.Drawing.Size(304, 20)
        Me.NewVMJoinOrgUnit.TabIndex = 5
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(25, 500)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 13)
        Me.Label17.TabIndex = 40
        Me.Label17.Text = "Org Unit"
        '
        'NewVMJoinADUser
        '
        Me.NewVMJoinADUser.Enabled = False
        Me.NewVMJoinADUser.Location = New System.Drawing.Point(125, 525)
        Me.NewVMJoinADUser.MaxLength = 64
        Me.NewVMJoinADUser.Name = "NewVMJoinADUser"
        Me.NewVMJoinADUser.Size = New System.Drawing.Size(304, 20)
        Me.NewVMJoinADUser.TabIndex = 6
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(25, 525)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(47, 13)
        Me.Label18.TabIndex = 42
        Me.Label18.Text = "AD User"
        '
        'NewVMJoinADUserPwd
        '
        Me.NewVMJoinADUserPwd.Enabled = False
        Me.NewVMJoinADUserPwd.Location = New System.Drawing.Point(125, 550)
        Me.NewVMJoinADUserPwd.MaxLength = 127
        Me.NewVMJoinADUserPwd.Name = "NewVMJoinADUserPwd"
        Me.NewVMJoinADUserPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.NewVMJoinADUserPwd.Size = New System.Drawing.Size(304, 20)
        Me.NewVMJoinADUserPwd.TabIndex = 7
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(25, 550)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(53, 13)
        Me.Label19.TabIndex = 44
        Me.Label19.Text = "Password"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NewVMJoinADDomain
        '
        Me.NewVMJoinADDomain.AutoSize = True
        Me.NewVMJoinADDomain.Location = New System.Drawing.Point(5, 455)
        Me.NewVMJoinADDomain.Name = "NewVMJoinADDomain"
        Me.NewVMJoinADDomain.Size = New System.Drawing.Size(162, 17)
        Me.NewVMJoinADDomain.TabIndex = 46
        Me.NewVMJoinADDomain.TabStop = False
        Me.NewVMJoinADDomain.Text = "Join Active Directory Domain"
        Me.NewVMJoinADDomain.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(290, 240)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(55, 13)
        Me.Label26.TabIndex = 63
        Me.Label26.Text = "Max IOPS"
        '
        'NewVMIOPS
        '
        Me.NewVMIOPS.AutoSize = True
        Me.NewVMIOPS.Location = New System.Drawing.Point(370, 240)
        Me.NewVMIOPS.Name = "NewVMIOPS"
        Me.NewVMIOPS.Size = New System.Drawing.Size(13, 13)
        Me.NewVMIOPS.TabIndex = 64
        Me.NewVMIOPS.Text = "0"
        '
        'NewVMImageVersion
        '
        Me.NewVMImageVersion.AutoSize = True
        Me.NewVMImageVersion.Location = New System.Drawing.Point(5, 140)
        Me.NewVMImageVersion.MaximumSize = New System.Drawing.Size(100, 13)
        Me.NewVMImageVersion.MinimumSize = New System.Drawing.Size(100, 13)
        Me.NewVMImageVersion.Name = "NewVMImageVersion"
        Me.NewVMImageVersion.Size = New System.Drawing.Size(100, 13)
        Me.NewVMImageVersion.TabIndex = 65
        Me.NewVMImageVersion.Text = "ImageVersion"
        Me.NewVMImageVersion.Visible = False
        '
        'NewVMSecType
        '
        Me.NewVMSecType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVMSecType.FormattingEnabled = True
        Me.NewVMSecType.Items.AddRange(New Object() {"Standard", "TrustedLaunch"})
        Me.NewVMSecType.Location = New System.Drawing.Point(125, 305)
        Me.NewVMSecType.Name = "NewVMSecType"
        Me.NewVMSecType.Size = New System.Drawing.Size(304, 21)
        Me.NewVMSecType.TabIndex = 66
        Me.NewVMSecType.TabStop = False
        '
        'Label_SecType
        '
        Me.Label_SecType.AutoSize = True
        Me.Label_SecType.Location = New System.Drawing.Point(5, 305)
        Me.Label_SecType.Name = "Label_SecType"
        Me.Label_SecType.Size = New System.Drawing.Size(72, 13)
        Me.Label_SecType.TabIndex = 67
        Me.Label_SecType.Text = "Security Type"
        '
        'AzGallRG
        '
        Me.AzGallRG.AutoSize = True
        Me.AzGallRG.Location = New System.Drawing.Point(5, 85)
        Me.AzGallRG.Name = "AzGallRG"
        Me.AzGallRG.Size = New System.Drawing.Size(53, 13)
        Me.AzGallRG.TabIndex = 72
        Me.AzGallRG.Text = "AzGallRG"
        Me.AzGallRG.Visible = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(290, 260)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(121, 13)
        Me.Label27.TabIndex = 74
        Me.Label27.Text = "Accelerated Networking"
        '
        'NewVMXLNIC
        '
        Me.NewVMXLNIC.AutoSize = True
        Me.NewVMXLNIC.Enabled = False
        Me.NewVMXLNIC.Location = New System.Drawing.Point(415, 260)
        Me.NewVMXLNIC.Name = "NewVMXLNIC"
        Me.NewVMXLNIC.Size = New System.Drawing.Size(15, 14)
        Me.NewVMXLNIC.TabIndex = 73
        Me.NewVMXLNIC.UseVisualStyleBackColor = True
        '
        'NewVMRG
        '
        Me.NewVMRG.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVMRG.FormattingEnabled = True
        Me.NewVMRG.Location = New System.Drawing.Point(125, 10)
        Me.NewVMRG.Name = "NewVMRG"
        Me.NewVMRG.Size = New System.Drawing.Size(304, 21)
        Me.NewVMRG.TabIndex = 75
        Me.NewVMRG.TabStop = False
        '
        'NewVMDISKC
        '
        Me.NewVMDISKC.AutoSize = True
        Me.NewVMDISKC.Location = New System.Drawing.Point(10, 280)
        Me.NewVMDISKC.MaximumSize = New System.Drawing.Size(100, 13)
        Me.NewVMDISKC.MinimumSize = New System.Drawing.Size(100, 13)
        Me.NewVMDISKC.Name = "NewVMDISKC"
        Me.NewVMDISKC.Size = New System.Drawing.Size(100, 13)
        Me.NewVMDISKC.TabIndex = 76
        Me.NewVMDISKC.Text = "DISK"
        '
        'NewVMNVMEDiskSize
        '
        Me.NewVMNVMEDiskSize.AutoSize = True
        Me.NewVMNVMEDiskSize.Location = New System.Drawing.Point(250, 280)
        Me.NewVMNVMEDiskSize.Name = "NewVMNVMEDiskSize"
        Me.NewVMNVMEDiskSize.Size = New System.Drawing.Size(13, 13)
        Me.NewVMNVMEDiskSize.TabIndex = 78
        Me.NewVMNVMEDiskSize.Text = "0"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(120, 280)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(102, 13)
        Me.Label21.TabIndex = 77
        Me.Label21.Text = "NVMe Disk Size GB"
        '
        'FormCreateVM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 606)
        Me.Controls.Add(Me.NewVMNVMEDiskSize)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.NewVMDISKC)
        Me.Controls.Add(Me.NewVMRG)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.NewVMXLNIC)
        Me.Controls.Add(Me.AzGallRG)
        Me.Controls.Add(Me.Label_SecType)
        Me.Controls.Add(Me.NewVMSecType)
        Me.Controls.Add(Me.NewVMImageVersion)
        Me.Controls.Add(Me.NewVMIOPS)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.NewVMJoinADDomain)
        Me.Controls.Add(Me.NewVMJoinADUserPwd)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.NewVMJoinADUser)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.NewVMJoinOrgUnit)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.NewVMJoinADDomainName)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.NewVMLocalPwd)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.NewVMLocalAdmin)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.NewVMVirtSubnet)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.NewVMPersistDiskType)
        Me.Controls.Add(Me.NewVMEphDiskLoc)
        Me.Controls.Add(Me.NewVMOSDiskType)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.NewVMSource)
        Me.Controls.Add(Me.NewVMAzureSKU)
        Me.Controls.Add(Me.NewVMAzureOffer)
        Me.Controls.Add(Me.NewVMAzurePublisher)
        Me.Controls.Add(Me.NewVMImageSource)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.NewVMVirtNetwork)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.NewVMResDiskSize)
        Me.Controls.Add(Me.NewVMOSDiskSize)
        Me.Controls.Add(Me.NewVMmem)
        Me.Controls.Add(Me.NewVMCores)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.NewVMCancel)
        Me.Controls.Add(Me.NewVMOK)
        Me.Controls.Add(Me.NewVMSize)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.NewVMLoc)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.NewVMName)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormCreateVM"
        Me.Text = "Create VM"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents NewVMName As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents NewVMLoc As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents NewVMSize As ComboBox
    Friend WithEvents NewVMOK As Button
    Friend WithEvents NewVMCancel As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents NewVMCores As Label
    Friend WithEvents NewVMmem As Label
    Friend WithEvents NewVMOSDiskSize As Label
    Friend WithEvents NewVMResDiskSize As Label
    Friend WithEvents NewVMVirtNetwork As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents NewVMImageSource As ComboBox
    Friend WithEvents NewVMAzurePublisher As ComboBox
    Friend WithEvents NewVMAzureOffer As ComboBox
    Friend WithEvents NewVMAzureSKU As ComboBox
    Friend WithEvents NewVMSource As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents NewVMOSDiskType As ComboBox
    Friend WithEvents NewVMEphDiskLoc As ComboBox
    Friend WithEvents NewVMPersistDiskType As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents NewVMVirtSubnet As ComboBox
    Friend WithEvents Label13 As Label
    Friend WithEvents NewVMLocalAdmin As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents NewVMLocalPwd As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents NewVMJoinADDomainName As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents NewVMJoinOrgUnit As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents NewVMJoinADUser As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents NewVMJoinADUserPwd As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents NewVMJoinADDomain As CheckBox
    Friend WithEvents Label26 As Label
    Friend WithEvents NewVMIOPS As Label
    Friend WithEvents NewVMImageVersion As Label
    Friend WithEvents NewVMSecType As ComboBox
    Friend WithEvents Label_SecType As Label
    Friend WithEvents AzGallRG As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents NewVMXLNIC As CheckBox
    Friend WithEvents NewVMRG As ComboBox
    Friend WithEvents NewVMDISKC As Label
    Friend WithEvents NewVMNVMEDiskSize As Label
    Friend WithEvents Label21 As Label
End Class
