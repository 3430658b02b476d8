<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCreateVSS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormCreateVSS))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NewVSName = New System.Windows.Forms.TextBox()
        Me.NewVSRG = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NewVSLoc = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NewVSVMSize = New System.Windows.Forms.ComboBox()
        Me.NewVSOK = New System.Windows.Forms.Button()
        Me.NewVSCancel = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.NewVMCores = New System.Windows.Forms.Label()
        Me.NewVMmem = New System.Windows.Forms.Label()
        Me.NewVMOSDiskSize = New System.Windows.Forms.Label()
        Me.NewVMResDiskSize = New System.Windows.Forms.Label()
        Me.NewVSVirtNetwork = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.NewVMImageSource = New System.Windows.Forms.ComboBox()
        Me.NewVMAzurePublisher = New System.Windows.Forms.ComboBox()
        Me.NewVMAzureOffer = New System.Windows.Forms.ComboBox()
        Me.NewVMAzureSKU = New System.Windows.Forms.ComboBox()
        Me.NewVMSource = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.NewVMOSDiskType = New System.Windows.Forms.ComboBox()
        Me.NewVSEphDiskLoc = New System.Windows.Forms.ComboBox()
        Me.NewVMPersistDiskType = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.NewVSVirtSubnet = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.NewVMLocalAdmin = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.NewVMLocalPwd = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.NewVMJoinADDomainName = New System.Windows.Forms.TextBox()
        Me.LabelJoinDomainName = New System.Windows.Forms.Label()
        Me.NewVMJoinOrgUnit = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.NewVMJoinADUser = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.NewVMJoinADUserPwd = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.NewVMJoinADDomain = New System.Windows.Forms.CheckBox()
        Me.NewVSVMNamePrefix = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.NewVSUpdateMode = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.NewVSInstances = New System.Windows.Forms.NumericUpDown()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.NewVSUpdate = New System.Windows.Forms.Button()
        Me.VSSJoinAVDHostPool = New System.Windows.Forms.CheckBox()
        Me.VSSAVDHostPools = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.NewVMIOPS = New System.Windows.Forms.Label()
        Me.NewVMImageVersion = New System.Windows.Forms.Label()
        Me.Label_SecType = New System.Windows.Forms.Label()
        Me.NewVSSecType = New System.Windows.Forms.ComboBox()
        Me.AzGallRG = New System.Windows.Forms.Label()
        Me.NewVSSXLNIC = New System.Windows.Forms.CheckBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.NewVSSDISKC = New System.Windows.Forms.Label()
        Me.NewVMnvmeDiskSize = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.NewVSOrchMode = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.NewVMAzureSKUVersion = New System.Windows.Forms.ComboBox()
        Me.NewVMJoinEntraID = New System.Windows.Forms.CheckBox()
        Me.VSSDisableAVDLogons = New System.Windows.Forms.CheckBox()
        CType(Me.NewVSInstances, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 405)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Scale Set  Name"
        '
        'NewVSName
        '
        Me.NewVSName.Location = New System.Drawing.Point(125, 405)
        Me.NewVSName.MaxLength = 15
        Me.NewVSName.Name = "NewVSName"
        Me.NewVSName.Size = New System.Drawing.Size(304, 20)
        Me.NewVSName.TabIndex = 1
        '
        'NewVSRG
        '
        Me.NewVSRG.Enabled = False
        Me.NewVSRG.Location = New System.Drawing.Point(125, 10)
        Me.NewVSRG.MaxLength = 80
        Me.NewVSRG.Name = "NewVSRG"
        Me.NewVSRG.Size = New System.Drawing.Size(304, 20)
        Me.NewVSRG.TabIndex = 3
        Me.NewVSRG.TabStop = False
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
        'NewVSLoc
        '
        Me.NewVSLoc.Enabled = False
        Me.NewVSLoc.Location = New System.Drawing.Point(125, 35)
        Me.NewVSLoc.MaxLength = 80
        Me.NewVSLoc.Name = "NewVSLoc"
        Me.NewVSLoc.Size = New System.Drawing.Size(304, 20)
        Me.NewVSLoc.TabIndex = 5
        Me.NewVSLoc.TabStop = False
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
        Me.Label4.Location = New System.Drawing.Point(5, 235)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Size"
        '
        'NewVSVMSize
        '
        Me.NewVSVMSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVSVMSize.FormattingEnabled = True
        Me.NewVSVMSize.Location = New System.Drawing.Point(125, 235)
        Me.NewVSVMSize.Name = "NewVSVMSize"
        Me.NewVSVMSize.Size = New System.Drawing.Size(304, 21)
        Me.NewVSVMSize.TabIndex = 7
        Me.NewVSVMSize.TabStop = False
        '
        'NewVSOK
        '
        Me.NewVSOK.Location = New System.Drawing.Point(273, 732)
        Me.NewVSOK.Name = "NewVSOK"
        Me.NewVSOK.Size = New System.Drawing.Size(75, 23)
        Me.NewVSOK.TabIndex = 10
        Me.NewVSOK.Text = "OK"
        Me.NewVSOK.UseVisualStyleBackColor = True
        '
        'NewVSCancel
        '
        Me.NewVSCancel.Location = New System.Drawing.Point(354, 732)
        Me.NewVSCancel.Name = "NewVSCancel"
        Me.NewVSCancel.Size = New System.Drawing.Size(75, 23)
        Me.NewVSCancel.TabIndex = 20
        Me.NewVSCancel.Text = "Cancel"
        Me.NewVSCancel.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 285)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Memory GB"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 265)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "vCPUs"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(120, 265)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(118, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "OSCache Disk Size GB"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(120, 285)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(118, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Resource Disk Size GB"
        '
        'NewVMCores
        '
        Me.NewVMCores.AutoSize = True
        Me.NewVMCores.Location = New System.Drawing.Point(80, 265)
        Me.NewVMCores.Name = "NewVMCores"
        Me.NewVMCores.Size = New System.Drawing.Size(13, 13)
        Me.NewVMCores.TabIndex = 14
        Me.NewVMCores.Text = "0"
        '
        'NewVMmem
        '
        Me.NewVMmem.AutoSize = True
        Me.NewVMmem.Location = New System.Drawing.Point(80, 285)
        Me.NewVMmem.Name = "NewVMmem"
        Me.NewVMmem.Size = New System.Drawing.Size(13, 13)
        Me.NewVMmem.TabIndex = 15
        Me.NewVMmem.Text = "0"
        '
        'NewVMOSDiskSize
        '
        Me.NewVMOSDiskSize.AutoSize = True
        Me.NewVMOSDiskSize.Location = New System.Drawing.Point(250, 265)
        Me.NewVMOSDiskSize.Name = "NewVMOSDiskSize"
        Me.NewVMOSDiskSize.Size = New System.Drawing.Size(13, 13)
        Me.NewVMOSDiskSize.TabIndex = 16
        Me.NewVMOSDiskSize.Text = "0"
        '
        'NewVMResDiskSize
        '
        Me.NewVMResDiskSize.AutoSize = True
        Me.NewVMResDiskSize.Location = New System.Drawing.Point(250, 285)
        Me.NewVMResDiskSize.Name = "NewVMResDiskSize"
        Me.NewVMResDiskSize.Size = New System.Drawing.Size(13, 13)
        Me.NewVMResDiskSize.TabIndex = 17
        Me.NewVMResDiskSize.Text = "0"
        '
        'NewVSVirtNetwork
        '
        Me.NewVSVirtNetwork.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVSVirtNetwork.FormattingEnabled = True
        Me.NewVSVirtNetwork.Location = New System.Drawing.Point(125, 355)
        Me.NewVSVirtNetwork.Name = "NewVSVirtNetwork"
        Me.NewVSVirtNetwork.Size = New System.Drawing.Size(304, 21)
        Me.NewVSVirtNetwork.TabIndex = 19
        Me.NewVSVirtNetwork.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(5, 355)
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
        Me.NewVMImageSource.Items.AddRange(New Object() {"Azure Gallery", "Managed Image"})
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
        Me.Label11.Location = New System.Drawing.Point(5, 185)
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
        Me.NewVMOSDiskType.Location = New System.Drawing.Point(125, 185)
        Me.NewVMOSDiskType.Name = "NewVMOSDiskType"
        Me.NewVMOSDiskType.Size = New System.Drawing.Size(304, 21)
        Me.NewVMOSDiskType.TabIndex = 27
        Me.NewVMOSDiskType.TabStop = False
        '
        'NewVSEphDiskLoc
        '
        Me.NewVSEphDiskLoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVSEphDiskLoc.FormattingEnabled = True
        Me.NewVSEphDiskLoc.Items.AddRange(New Object() {"CacheDisk", "ResourceDisk", "NvmeDisk"})
        Me.NewVSEphDiskLoc.Location = New System.Drawing.Point(125, 210)
        Me.NewVSEphDiskLoc.Name = "NewVSEphDiskLoc"
        Me.NewVSEphDiskLoc.Size = New System.Drawing.Size(304, 21)
        Me.NewVSEphDiskLoc.TabIndex = 28
        Me.NewVSEphDiskLoc.TabStop = False
        Me.NewVSEphDiskLoc.Visible = False
        '
        'NewVMPersistDiskType
        '
        Me.NewVMPersistDiskType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVMPersistDiskType.FormattingEnabled = True
        Me.NewVMPersistDiskType.Items.AddRange(New Object() {"Premium_LRS", "Standard_LRS", "StandardSSD_LRS"})
        Me.NewVMPersistDiskType.Location = New System.Drawing.Point(125, 210)
        Me.NewVMPersistDiskType.Name = "NewVMPersistDiskType"
        Me.NewVMPersistDiskType.Size = New System.Drawing.Size(304, 21)
        Me.NewVMPersistDiskType.TabIndex = 29
        Me.NewVMPersistDiskType.TabStop = False
        Me.NewVMPersistDiskType.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(5, 210)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(105, 13)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "Storage / Placement"
        '
        'NewVSVirtSubnet
        '
        Me.NewVSVirtSubnet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVSVirtSubnet.FormattingEnabled = True
        Me.NewVSVirtSubnet.Location = New System.Drawing.Point(125, 380)
        Me.NewVSVirtSubnet.Name = "NewVSVirtSubnet"
        Me.NewVSVirtSubnet.Size = New System.Drawing.Size(304, 21)
        Me.NewVSVirtSubnet.TabIndex = 32
        Me.NewVSVirtSubnet.TabStop = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(5, 380)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(73, 13)
        Me.Label13.TabIndex = 31
        Me.Label13.Text = "Virtual Subnet"
        '
        'NewVMLocalAdmin
        '
        Me.NewVMLocalAdmin.Location = New System.Drawing.Point(125, 530)
        Me.NewVMLocalAdmin.MaxLength = 20
        Me.NewVMLocalAdmin.Name = "NewVMLocalAdmin"
        Me.NewVMLocalAdmin.Size = New System.Drawing.Size(304, 20)
        Me.NewVMLocalAdmin.TabIndex = 3
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(5, 530)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 13)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "Local Administrator"
        '
        'NewVMLocalPwd
        '
        Me.NewVMLocalPwd.Location = New System.Drawing.Point(125, 555)
        Me.NewVMLocalPwd.MaxLength = 123
        Me.NewVMLocalPwd.Name = "NewVMLocalPwd"
        Me.NewVMLocalPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.NewVMLocalPwd.Size = New System.Drawing.Size(304, 20)
        Me.NewVMLocalPwd.TabIndex = 4
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(25, 555)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 13)
        Me.Label15.TabIndex = 35
        Me.Label15.Text = "Password"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NewVMJoinADDomainName
        '
        Me.NewVMJoinADDomainName.Enabled = False
        Me.NewVMJoinADDomainName.Location = New System.Drawing.Point(125, 605)
        Me.NewVMJoinADDomainName.MaxLength = 255
        Me.NewVMJoinADDomainName.Name = "NewVMJoinADDomainName"
        Me.NewVMJoinADDomainName.Size = New System.Drawing.Size(304, 20)
        Me.NewVMJoinADDomainName.TabIndex = 5
        '
        'LabelJoinDomainName
        '
        Me.LabelJoinDomainName.AutoSize = True
        Me.LabelJoinDomainName.Location = New System.Drawing.Point(25, 605)
        Me.LabelJoinDomainName.Name = "LabelJoinDomainName"
        Me.LabelJoinDomainName.Size = New System.Drawing.Size(74, 13)
        Me.LabelJoinDomainName.TabIndex = 38
        Me.LabelJoinDomainName.Text = "Domain Name"
        '
        'NewVMJoinOrgUnit
        '
        Me.NewVMJoinOrgUnit.Enabled = False
        Me.NewVMJoinOrgUnit.Location = New System.Drawing.Point(125, 630)
        Me.NewVMJoinOrgUnit.MaxLength = 400
        Me.NewVMJoinOrgUnit.Name = "NewVMJoinOrgUnit"
        Me.NewVMJoinOrgUnit.Size = New System.Drawing.Size(304, 20)
        Me.NewVMJoinOrgUnit.TabIndex = 6
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(25, 630)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 13)
        Me.Label17.TabIndex = 40
        Me.Label17.Text = "Org Unit"
        '
        'NewVMJoinADUser
        '
        Me.NewVMJoinADUser.Enabled = False
        Me.NewVMJoinADUser.Location = New System.Drawing.Point(125, 655)
        Me.NewVMJoinADUser.MaxLength = 64
        Me.NewVMJoinADUser.Name = "NewVMJoinADUser"
        Me.NewVMJoinADUser.Size = New System.Drawing.Size(304, 20)
        Me.NewVMJoinADUser.TabIndex = 7
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(25, 655)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(47, 13)
        Me.Label18.TabIndex = 42
        Me.Label18.Text = "AD User"
        '
        'NewVMJoinADUserPwd
        '
        Me.NewVMJoinADUserPwd.Enabled = False
        Me.NewVMJoinADUserPwd.Location = New System.Drawing.Point(125, 680)
        Me.NewVMJoinADUserPwd.MaxLength = 127
        Me.NewVMJoinADUserPwd.Name = "NewVMJoinADUserPwd"
        Me.NewVMJoinADUserPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.NewVMJoinADUserPwd.Size = New System.Drawing.Size(304, 20)
        Me.NewVMJoinADUserPwd.TabIndex = 8
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(25, 680)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(53, 13)
        Me.Label19.TabIndex = 44
        Me.Label19.Text = "Password"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NewVMJoinADDomain
        '
        Me.NewVMJoinADDomain.AutoSize = True
        Me.NewVMJoinADDomain.Location = New System.Drawing.Point(5, 580)
        Me.NewVMJoinADDomain.Name = "NewVMJoinADDomain"
        Me.NewVMJoinADDomain.Size = New System.Drawing.Size(162, 17)
        Me.NewVMJoinADDomain.TabIndex = 46
        Me.NewVMJoinADDomain.TabStop = False
        Me.NewVMJoinADDomain.Text = "Join Active Directory Domain"
        Me.NewVMJoinADDomain.UseVisualStyleBackColor = True
        '
        'NewVSVMNamePrefix
        '
        Me.NewVSVMNamePrefix.Location = New System.Drawing.Point(125, 505)
        Me.NewVSVMNamePrefix.MaxLength = 9
        Me.NewVSVMNamePrefix.Name = "NewVSVMNamePrefix"
        Me.NewVSVMNamePrefix.Size = New System.Drawing.Size(304, 20)
        Me.NewVSVMNamePrefix.TabIndex = 2
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(5, 505)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(83, 13)
        Me.Label20.TabIndex = 47
        Me.Label20.Text = "VM Name Prefix"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(5, 430)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(100, 13)
        Me.Label21.TabIndex = 49
        Me.Label21.Text = "Orchestration Mode"
        '
        'NewVSUpdateMode
        '
        Me.NewVSUpdateMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVSUpdateMode.FormattingEnabled = True
        Me.NewVSUpdateMode.Items.AddRange(New Object() {"Manual", "Automatic"})
        Me.NewVSUpdateMode.Location = New System.Drawing.Point(125, 480)
        Me.NewVSUpdateMode.Name = "NewVSUpdateMode"
        Me.NewVSUpdateMode.Size = New System.Drawing.Size(304, 21)
        Me.NewVSUpdateMode.TabIndex = 52
        Me.NewVSUpdateMode.TabStop = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(5, 480)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(72, 13)
        Me.Label22.TabIndex = 51
        Me.Label22.Text = "Update Mode"
        '
        'NewVSInstances
        '
        Me.NewVSInstances.Location = New System.Drawing.Point(125, 455)
        Me.NewVSInstances.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NewVSInstances.Name = "NewVSInstances"
        Me.NewVSInstances.Size = New System.Drawing.Size(60, 20)
        Me.NewVSInstances.TabIndex = 53
        Me.NewVSInstances.TabStop = False
        Me.NewVSInstances.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(5, 455)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(72, 13)
        Me.Label23.TabIndex = 54
        Me.Label23.Text = "VM Instances"
        '
        'NewVSUpdate
        '
        Me.NewVSUpdate.Location = New System.Drawing.Point(273, 732)
        Me.NewVSUpdate.Name = "NewVSUpdate"
        Me.NewVSUpdate.Size = New System.Drawing.Size(75, 23)
        Me.NewVSUpdate.TabIndex = 11
        Me.NewVSUpdate.Text = "Update"
        Me.NewVSUpdate.UseVisualStyleBackColor = True
        Me.NewVSUpdate.Visible = False
        '
        'VSSJoinAVDHostPool
        '
        Me.VSSJoinAVDHostPool.AutoSize = True
        Me.VSSJoinAVDHostPool.Enabled = False
        Me.VSSJoinAVDHostPool.Location = New System.Drawing.Point(5, 710)
        Me.VSSJoinAVDHostPool.Name = "VSSJoinAVDHostPool"
        Me.VSSJoinAVDHostPool.Size = New System.Drawing.Size(15, 14)
        Me.VSSJoinAVDHostPool.TabIndex = 56
        Me.VSSJoinAVDHostPool.TabStop = False
        Me.VSSJoinAVDHostPool.UseVisualStyleBackColor = True
        '
        'VSSAVDHostPools
        '
        Me.VSSAVDHostPools.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VSSAVDHostPools.Enabled = False
        Me.VSSAVDHostPools.FormattingEnabled = True
        Me.VSSAVDHostPools.Location = New System.Drawing.Point(125, 705)
        Me.VSSAVDHostPools.Name = "VSSAVDHostPools"
        Me.VSSAVDHostPools.Size = New System.Drawing.Size(304, 21)
        Me.VSSAVDHostPools.TabIndex = 57
        Me.VSSAVDHostPools.TabStop = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(290, 265)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(55, 13)
        Me.Label26.TabIndex = 62
        Me.Label26.Text = "Max IOPS"
        '
        'NewVMIOPS
        '
        Me.NewVMIOPS.AutoSize = True
        Me.NewVMIOPS.Location = New System.Drawing.Point(355, 265)
        Me.NewVMIOPS.Name = "NewVMIOPS"
        Me.NewVMIOPS.Size = New System.Drawing.Size(13, 13)
        Me.NewVMIOPS.TabIndex = 63
        Me.NewVMIOPS.Text = "0"
        '
        'NewVMImageVersion
        '
        Me.NewVMImageVersion.AutoSize = True
        Me.NewVMImageVersion.Location = New System.Drawing.Point(5, 160)
        Me.NewVMImageVersion.MaximumSize = New System.Drawing.Size(100, 13)
        Me.NewVMImageVersion.MinimumSize = New System.Drawing.Size(100, 13)
        Me.NewVMImageVersion.Name = "NewVMImageVersion"
        Me.NewVMImageVersion.Size = New System.Drawing.Size(100, 13)
        Me.NewVMImageVersion.TabIndex = 64
        Me.NewVMImageVersion.Text = "ImageVersion"
        Me.NewVMImageVersion.Visible = False
        '
        'Label_SecType
        '
        Me.Label_SecType.AutoSize = True
        Me.Label_SecType.Location = New System.Drawing.Point(5, 330)
        Me.Label_SecType.Name = "Label_SecType"
        Me.Label_SecType.Size = New System.Drawing.Size(72, 13)
        Me.Label_SecType.TabIndex = 69
        Me.Label_SecType.Text = "Security Type"
        '
        'NewVSSecType
        '
        Me.NewVSSecType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVSSecType.Enabled = False
        Me.NewVSSecType.FormattingEnabled = True
        Me.NewVSSecType.Items.AddRange(New Object() {"Standard", "TrustedLaunch"})
        Me.NewVSSecType.Location = New System.Drawing.Point(125, 330)
        Me.NewVSSecType.Name = "NewVSSecType"
        Me.NewVSSecType.Size = New System.Drawing.Size(304, 21)
        Me.NewVSSecType.TabIndex = 68
        Me.NewVSSecType.TabStop = False
        '
        'AzGallRG
        '
        Me.AzGallRG.AutoSize = True
        Me.AzGallRG.Location = New System.Drawing.Point(5, 85)
        Me.AzGallRG.Name = "AzGallRG"
        Me.AzGallRG.Size = New System.Drawing.Size(53, 13)
        Me.AzGallRG.TabIndex = 70
        Me.AzGallRG.Text = "AzGallRG"
        Me.AzGallRG.Visible = False
        '
        'NewVSSXLNIC
        '
        Me.NewVSSXLNIC.AutoSize = True
        Me.NewVSSXLNIC.Enabled = False
        Me.NewVSSXLNIC.Location = New System.Drawing.Point(415, 285)
        Me.NewVSSXLNIC.Name = "NewVSSXLNIC"
        Me.NewVSSXLNIC.Size = New System.Drawing.Size(15, 14)
        Me.NewVSSXLNIC.TabIndex = 71
        Me.NewVSSXLNIC.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(290, 285)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(121, 13)
        Me.Label27.TabIndex = 72
        Me.Label27.Text = "Accelerated Networking"
        '
        'NewVSSDISKC
        '
        Me.NewVSSDISKC.AutoSize = True
        Me.NewVSSDISKC.Location = New System.Drawing.Point(10, 305)
        Me.NewVSSDISKC.MaximumSize = New System.Drawing.Size(64, 13)
        Me.NewVSSDISKC.MinimumSize = New System.Drawing.Size(100, 13)
        Me.NewVSSDISKC.Name = "NewVSSDISKC"
        Me.NewVSSDISKC.Size = New System.Drawing.Size(100, 13)
        Me.NewVSSDISKC.TabIndex = 73
        Me.NewVSSDISKC.Text = "DISK"
        '
        'NewVMnvmeDiskSize
        '
        Me.NewVMnvmeDiskSize.AutoSize = True
        Me.NewVMnvmeDiskSize.Location = New System.Drawing.Point(250, 305)
        Me.NewVMnvmeDiskSize.Name = "NewVMnvmeDiskSize"
        Me.NewVMnvmeDiskSize.Size = New System.Drawing.Size(13, 13)
        Me.NewVMnvmeDiskSize.TabIndex = 75
        Me.NewVMnvmeDiskSize.Text = "0"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(120, 305)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(102, 13)
        Me.Label25.TabIndex = 74
        Me.Label25.Text = "NVMe Disk Size GB"
        '
        'NewVSOrchMode
        '
        Me.NewVSOrchMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVSOrchMode.FormattingEnabled = True
        Me.NewVSOrchMode.Items.AddRange(New Object() {"Uniform", "Flexible"})
        Me.NewVSOrchMode.Location = New System.Drawing.Point(125, 430)
        Me.NewVSOrchMode.Name = "NewVSOrchMode"
        Me.NewVSOrchMode.Size = New System.Drawing.Size(304, 21)
        Me.NewVSOrchMode.TabIndex = 76
        Me.NewVSOrchMode.TabStop = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(20, 710)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(100, 13)
        Me.Label24.TabIndex = 77
        Me.Label24.Text = "Join AVD Host Pool"
        '
        'NewVMAzureSKUVersion
        '
        Me.NewVMAzureSKUVersion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewVMAzureSKUVersion.FormattingEnabled = True
        Me.NewVMAzureSKUVersion.Location = New System.Drawing.Point(125, 160)
        Me.NewVMAzureSKUVersion.Name = "NewVMAzureSKUVersion"
        Me.NewVMAzureSKUVersion.Size = New System.Drawing.Size(304, 21)
        Me.NewVMAzureSKUVersion.TabIndex = 78
        Me.NewVMAzureSKUVersion.TabStop = False
        Me.NewVMAzureSKUVersion.Visible = False
        '
        'NewVMJoinEntraID
        '
        Me.NewVMJoinEntraID.AutoSize = True
        Me.NewVMJoinEntraID.Location = New System.Drawing.Point(200, 580)
        Me.NewVMJoinEntraID.Name = "NewVMJoinEntraID"
        Me.NewVMJoinEntraID.Size = New System.Drawing.Size(87, 17)
        Me.NewVMJoinEntraID.TabIndex = 79
        Me.NewVMJoinEntraID.TabStop = False
        Me.NewVMJoinEntraID.Text = "Join Entra ID"
        Me.NewVMJoinEntraID.UseVisualStyleBackColor = True
        '
        'VSSDisableAVDLogons
        '
        Me.VSSDisableAVDLogons.AutoSize = True
        Me.VSSDisableAVDLogons.Enabled = False
        Me.VSSDisableAVDLogons.Location = New System.Drawing.Point(25, 735)
        Me.VSSDisableAVDLogons.Name = "VSSDisableAVDLogons"
        Me.VSSDisableAVDLogons.Size = New System.Drawing.Size(99, 17)
        Me.VSSDisableAVDLogons.TabIndex = 80
        Me.VSSDisableAVDLogons.TabStop = False
        Me.VSSDisableAVDLogons.Text = "Disable Logons"
        Me.VSSDisableAVDLogons.UseVisualStyleBackColor = True
        '
        'FormCreateVSS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 761)
        Me.Controls.Add(Me.VSSDisableAVDLogons)
        Me.Controls.Add(Me.NewVMJoinEntraID)
        Me.Controls.Add(Me.NewVMAzureSKUVersion)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.NewVSOrchMode)
        Me.Controls.Add(Me.NewVMnvmeDiskSize)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.NewVSSDISKC)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.NewVSSXLNIC)
        Me.Controls.Add(Me.AzGallRG)
        Me.Controls.Add(Me.Label_SecType)
        Me.Controls.Add(Me.NewVSSecType)
        Me.Controls.Add(Me.NewVMImageVersion)
        Me.Controls.Add(Me.NewVMIOPS)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.VSSAVDHostPools)
        Me.Controls.Add(Me.VSSJoinAVDHostPool)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.NewVSInstances)
        Me.Controls.Add(Me.NewVSUpdateMode)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.NewVSVMNamePrefix)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.NewVMJoinADDomain)
        Me.Controls.Add(Me.NewVMJoinADUserPwd)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.NewVMJoinADUser)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.NewVMJoinOrgUnit)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.NewVMJoinADDomainName)
        Me.Controls.Add(Me.LabelJoinDomainName)
        Me.Controls.Add(Me.NewVMLocalPwd)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.NewVMLocalAdmin)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.NewVSVirtSubnet)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.NewVMPersistDiskType)
        Me.Controls.Add(Me.NewVSEphDiskLoc)
        Me.Controls.Add(Me.NewVMOSDiskType)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.NewVMSource)
        Me.Controls.Add(Me.NewVMAzureSKU)
        Me.Controls.Add(Me.NewVMAzureOffer)
        Me.Controls.Add(Me.NewVMAzurePublisher)
        Me.Controls.Add(Me.NewVMImageSource)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.NewVSVirtNetwork)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.NewVMResDiskSize)
        Me.Controls.Add(Me.NewVMOSDiskSize)
        Me.Controls.Add(Me.NewVMmem)
        Me.Controls.Add(Me.NewVMCores)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.NewVSCancel)
        Me.Controls.Add(Me.NewVSVMSize)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.NewVSLoc)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.NewVSRG)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.NewVSName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NewVSOK)
        Me.Controls.Add(Me.NewVSUpdate)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormCreateVSS"
        Me.Text = "Create Scale Set"
        CType(Me.NewVSInstances, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents NewVSName As TextBox
    Friend WithEvents NewVSRG As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents NewVSLoc As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents NewVSVMSize As ComboBox
    Friend WithEvents NewVSOK As Button
    Friend WithEvents NewVSCancel As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents NewVMCores As Label
    Friend WithEvents NewVMmem As Label
    Friend WithEvents NewVMOSDiskSize As Label
    Friend WithEvents NewVMResDiskSize As Label
    Friend WithEvents NewVSVirtNetwork As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents NewVMImageSource As ComboBox
    Friend WithEvents NewVMAzurePublisher As ComboBox
    Friend WithEvents NewVMAzureOffer As ComboBox
    Friend WithEvents NewVMAzureSKU As ComboBox
    Friend WithEvents NewVMSource As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents NewVMOSDiskType As ComboBox
    Friend WithEvents NewVSEphDiskLoc As ComboBox
    Friend WithEvents NewVMPersistDiskType As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents NewVSVirtSubnet As ComboBox
    Friend WithEvents Label13 As Label
    Friend WithEvents NewVMLocalAdmin As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents NewVMLocalPwd As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents NewVMJoinADDomainName As TextBox
    Friend WithEvents LabelJoinDomainName As Label
    Friend WithEvents NewVMJoinOrgUnit As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents NewVMJoinADUser As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents NewVMJoinADUserPwd As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents NewVMJoinADDomain As CheckBox
    Friend WithEvents NewVSVMNamePrefix As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents NewVSUpdateMode As ComboBox
    Friend WithEvents Label22 As Label
    Friend WithEvents NewVSInstances As NumericUpDown
    Friend WithEvents Label23 As Label
    Friend WithEvents NewVSUpdate As Button
    Friend WithEvents VSSJoinAVDHostPool As CheckBox
    Friend WithEvents VSSAVDHostPools As ComboBox
    Friend WithEvents Label26 As Label
    Friend WithEvents NewVMIOPS As Label
    Friend WithEvents NewVMImageVersion As Label
    Friend WithEvents Label_SecType As Label
    Friend WithEvents NewVSSecType As ComboBox
    Friend WithEvents AzGallRG As Label
    Friend WithEvents NewVSSXLNIC As CheckBox
    Friend WithEvents Label27 As Label
    Friend WithEvents NewVSSDISKC As Label
    Friend WithEvents NewVMnvmeDiskSize As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents NewVSOrchMode As ComboBox
    Friend WithEvents Label24 As Label
    Friend WithEvents NewVMAzureSKUVersion As ComboBox
    Friend WithEvents NewVMJoinEntraID As CheckBox
    Friend WithEvents VSSDisableAVDLogons As CheckBox
End Class
