Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: THE FOLLOWING PROCEDURE IS REQUIRED BY THE WINDOWS FORM DESIGNER
    'IT CAN BE MODIFIED USING THE WINDOWS FORM DESIGNER.  
    'DO NOT MODIFY IT USING THE CODE EDITOR.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.AZTreeView = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.UserID = New System.Windows.Forms.Label()
        Me.VMContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Power = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartVM = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopVM = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestartVM = New System.Windows.Forms.ToolStripMenuItem()
        Me.VMLaunchRDP = New System.Windows.Forms.ToolStripMenuItem()
        Me.TakeSnapshot = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestoreSnapshot = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateAZCGImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteVM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.SnapshotContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteSnap = New System.Windows.Forms.ToolStripMenuItem()
        Me.VMPanel = New System.Windows.Forms.Panel()
        Me.VMLabelDiskController = New System.Windows.Forms.Label()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.VMDiskID = New System.Windows.Forms.Label()
        Me.VMLabelStorageType = New System.Windows.Forms.Label()
        Me.Label125 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.VMDomainUser = New System.Windows.Forms.Label()
        Me.VMDomainOU = New System.Windows.Forms.Label()
        Me.VMDomainName = New System.Windows.Forms.Label()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.LinkVM = New System.Windows.Forms.LinkLabel()
        Me.vmlabelSectypeVal = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.VMProvstateVal = New System.Windows.Forms.Label()
        Me.VMIPVal = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.VMMacAddressVal = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.VMNicNameVal = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.VMOSVersionVal = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.VMOSNameVal = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.VMIDVal = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.VMGenVal = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.VMTimeCreatedVal = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.VMPowerVal = New System.Windows.Forms.Label()
        Me.labelstate = New System.Windows.Forms.Label()
        Me.vmlabelCachingVal = New System.Windows.Forms.Label()
        Me.labelCaching = New System.Windows.Forms.Label()
        Me.vmdisksizeval = New System.Windows.Forms.Label()
        Me.labelDiskSize = New System.Windows.Forms.Label()
        Me.DiskHeader = New System.Windows.Forms.Label()
        Me.VMNameVal = New System.Windows.Forms.Label()
        Me.VMLocVal = New System.Windows.Forms.Label()
        Me.VMSizeVal = New System.Windows.Forms.Label()
        Me.VMOSTypeVal = New System.Windows.Forms.Label()
        Me.VMOSDiskVal = New System.Windows.Forms.Label()
        Me.VMRGVal = New System.Windows.Forms.Label()
        Me.labelOSDIsk = New System.Windows.Forms.Label()
        Me.labelOSType = New System.Windows.Forms.Label()
        Me.labelSize = New System.Windows.Forms.Label()
        Me.labelLocation = New System.Windows.Forms.Label()
        Me.labelResGroup = New System.Windows.Forms.Label()
        Me.labelName = New System.Windows.Forms.Label()
        Me.VirtMContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewVM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigPanel = New System.Windows.Forms.Panel()
        Me.PrefDelADDNS = New System.Windows.Forms.CheckBox()
        Me.Label137 = New System.Windows.Forms.Label()
        Me.ButtonSyncEntraConnect = New System.Windows.Forms.Button()
        Me.LabelADProxy = New System.Windows.Forms.Label()
        Me.PrefDelADDeviceProxy = New System.Windows.Forms.CheckBox()
        Me.Label136 = New System.Windows.Forms.Label()
        Me.LabAADExp = New System.Windows.Forms.Label()
        Me.LabARMExp = New System.Windows.Forms.Label()
        Me.Label135 = New System.Windows.Forms.Label()
        Me.Label134 = New System.Windows.Forms.Label()
        Me.Label132 = New System.Windows.Forms.Label()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.PrefDelEntraDevice = New System.Windows.Forms.CheckBox()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.PrefAutoRefresh = New System.Windows.Forms.CheckBox()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.ButtonSavePrefs = New System.Windows.Forms.Button()
        Me.PrefDelADComp = New System.Windows.Forms.CheckBox()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.PrefOrgUnit = New System.Windows.Forms.TextBox()
        Me.PrefADAdmin = New System.Windows.Forms.TextBox()
        Me.PrefDomain = New System.Windows.Forms.TextBox()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.LabAVDLicComp = New System.Windows.Forms.Label()
        Me.LabelLicTo = New System.Windows.Forms.Label()
        Me.LabAVDLic = New System.Windows.Forms.Label()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.CBMasterWVDRG = New System.Windows.Forms.ComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LabSubName = New System.Windows.Forms.Label()
        Me.LabelSubscriptionName = New System.Windows.Forms.Label()
        Me.ButOpenConfig = New System.Windows.Forms.Button()
        Me.ButSaveConfig = New System.Windows.Forms.Button()
        Me.LabConfigName = New System.Windows.Forms.TextBox()
        Me.CBScaleSetRG = New System.Windows.Forms.ComboBox()
        Me.CBMasterVMRG = New System.Windows.Forms.ComboBox()
        Me.CBLocation = New System.Windows.Forms.ComboBox()
        Me.LabLocation = New System.Windows.Forms.Label()
        Me.CBSubscriptionID = New System.Windows.Forms.ComboBox()
        Me.CBTenantID = New System.Windows.Forms.ComboBox()
        Me.LabTenantID = New System.Windows.Forms.Label()
        Me.LabMasterRG = New System.Windows.Forms.Label()
        Me.LabSSRG = New System.Windows.Forms.Label()
        Me.LabSubscription = New System.Windows.Forms.Label()
        Me.ConfigName = New System.Windows.Forms.Label()
        Me.TTSaveConfig = New System.Windows.Forms.ToolTip(Me.components)
        Me.SnapshotPanel = New System.Windows.Forms.Panel()
        Me.SnapID = New System.Windows.Forms.Label()
        Me.LinkSnap = New System.Windows.Forms.LinkLabel()
        Me.SnapStorageVal = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.SnapGenVal = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SnapTimeCreatedVal = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SnapStateVal = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.SnapDiskSizeVal = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.SnapNameVal = New System.Windows.Forms.Label()
        Me.SnapLocVal = New System.Windows.Forms.Label()
        Me.SnapOSTYpeVal = New System.Windows.Forms.Label()
        Me.SnapRGVal = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ImagePanel = New System.Windows.Forms.Panel()
        Me.ImageprovState = New System.Windows.Forms.Label()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.ImageOSStateVal = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.LinkManImage = New System.Windows.Forms.LinkLabel()
        Me.ImageAssigned = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.ImageID = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ImageGenVal = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ImageStateVal = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ImageCachingVal = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ImageSizeGBVal = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ImageNameVal = New System.Windows.Forms.Label()
        Me.ImageLocVal = New System.Windows.Forms.Label()
        Me.ImageOSTypeVal = New System.Windows.Forms.Label()
        Me.ImageStorageVal = New System.Windows.Forms.Label()
        Me.ImageRGVal = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.BasePanel = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.BaseStatus = New System.Windows.Forms.Label()
        Me.ServPrincePanel = New System.Windows.Forms.Panel()
        Me.ServPRoles = New System.Windows.Forms.TextBox()
        Me.ServPFedCreds = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.ServPID = New System.Windows.Forms.Label()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.LinkAVDJoin = New System.Windows.Forms.LinkLabel()
        Me.ServPObjectID = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.ServPAppID = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.ServPCreated = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.ServPName = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.DGJob = New System.Windows.Forms.DataGridView()
        Me.DGVJob = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVStart = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVEnd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JobContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.JobDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonRefresh = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.VSSContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewVSS = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ModifyScaleSet = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSNewTask = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSPower = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSStartAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSRestartAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSStopAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSOps = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSUpdateAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSRedployAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSReImageAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSWVD = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSWVDEnableLogons = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSWVDDisableLogons = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteScaleSet = New System.Windows.Forms.ToolStripMenuItem()
        Me.VSSPanel = New System.Windows.Forms.Panel()
        Me.VSSDisableAVDLogons = New System.Windows.Forms.Label()
        Me.VSSAVDTokenExpiry = New System.Windows.Forms.Label()
        Me.VSSGenWVDToken = New System.Windows.Forms.Button()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.VSSProfileUpdated = New System.Windows.Forms.Label()
        Me.VSSOrchMode = New System.Windows.Forms.Label()
        Me.VSSDiskController = New System.Windows.Forms.Label()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.VSSIMGallery = New System.Windows.Forms.Label()
        Me.VSSXLNIC = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.VSSVMImageOsState = New System.Windows.Forms.Label()
        Me.VMSSIMAGEID = New System.Windows.Forms.Label()
        Me.VMSSID = New System.Windows.Forms.Label()
        Me.LinkVMSS = New System.Windows.Forms.LinkLabel()
        Me.ButtonGetVMs = New System.Windows.Forms.Button()
        Me.VSSWVDHostPool = New System.Windows.Forms.Label()
        Me.labelVSSWVDHostPool = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.VSSImageIDVAL = New System.Windows.Forms.Label()
        Me.labelVSSJoinDomain = New System.Windows.Forms.Label()
        Me.labelVSSJoinUser = New System.Windows.Forms.Label()
        Me.labelVSSJoinOU = New System.Windows.Forms.Label()
        Me.VSSJoinADDomainUser = New System.Windows.Forms.Label()
        Me.VSSJoinADOrgUnit = New System.Windows.Forms.Label()
        Me.VSSJoinADDomainName = New System.Windows.Forms.Label()
        Me.labelVSSJoinType = New System.Windows.Forms.Label()
        Me.VSSVMImageID = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.VSSIMOffer = New System.Windows.Forms.Label()
        Me.VSSIMPublisher = New System.Windows.Forms.Label()
        Me.VSSIMSKU = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.VSImageVal = New System.Windows.Forms.Label()
        Me.VSSVMNamePrefixVal = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.VSSInstanceGridView = New System.Windows.Forms.DataGridView()
        Me.VSInstanceID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VSINComputerName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VSInPower = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VSINStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VSINName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VSSVMSize = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VMUptoDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WVDStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LogonsEnabled = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SessionCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WVDName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VSSDiskStorageVal = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.VSSSUbnetVal = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.VSSSubnetNameVal = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.VSSSecType = New System.Windows.Forms.Label()
        Me.labelVSsectype = New System.Windows.Forms.Label()
        Me.VSSUpdateVal = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.VSSSubnetIDVAL = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.VSSCapacityVal = New System.Windows.Forms.Label()
        Me.labelVSSCapacity = New System.Windows.Forms.Label()
        Me.VSSCreatedVal = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.VSSProvStateVal = New System.Windows.Forms.Label()
        Me.VSSCachingVal = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.VSSSizeGBVal = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.VSSNameVal = New System.Windows.Forms.Label()
        Me.VSSLocVal = New System.Windows.Forms.Label()
        Me.VSSVMSizeVal = New System.Windows.Forms.Label()
        Me.VSSCacheLocVal = New System.Windows.Forms.Label()
        Me.VSSRGVal = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.SSVMContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SSVMPower = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartVMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestartVMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopVMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSVMWVD = New System.Windows.Forms.ToolStripMenuItem()
        Me.WVDEnableLogons = New System.Windows.Forms.ToolStripMenuItem()
        Me.WVDDisableLogons = New System.Windows.Forms.ToolStripMenuItem()
        Me.WVDResetAgent = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSVMUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSVMDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSVMRedeploy = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSVMReimage = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoMatePanel = New System.Windows.Forms.Panel()
        Me.LinkAutoAcc = New System.Windows.Forms.LinkLabel()
        Me.AutoAccRunBooks = New System.Windows.Forms.DataGridView()
        Me.AutoRunBookName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AutoRunBookState = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AutoRunBookDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.AutoAccRoles = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.AutoAccJobs = New System.Windows.Forms.DataGridView()
        Me.AutoJobID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AutoRBName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AutoSchedName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AutoHP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AutoSS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AutoNextRun = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AutoAccObjID = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.AutoAccDateCreate = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.AutoAccName = New System.Windows.Forms.Label()
        Me.AutoAccLoc = New System.Windows.Forms.Label()
        Me.AutoAccRG = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.AutoMateContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AutoViewSched = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoDeleteJob = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoNodeMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AutoNewRunBook = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoDeleteAcc = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoContextStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CreateNewAutoAcc = New System.Windows.Forms.ToolStripMenuItem()
        Me.AppVersion = New System.Windows.Forms.Label()
        Me.ServPContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ServPCreate = New System.Windows.Forms.ToolStripMenuItem()
        Me.UMICreate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ServPrinceContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteWVDJoin = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetWVDJoin = New System.Windows.Forms.ToolStripMenuItem()
        Me.ServPToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.UMIAppID = New System.Windows.Forms.Label()
        Me.AzureMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.WVDRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckRBAC = New System.Windows.Forms.ToolStripMenuItem()
        Me.RBACPanel = New System.Windows.Forms.Panel()
        Me.RBACDetails = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.AutoRBContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AutoRBModify = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoRBDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.LICStatus = New System.Windows.Forms.Label()
        Me.MasterNodeContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewAZCGallery = New System.Windows.Forms.ToolStripMenuItem()
        Me.AZGalleryContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewAZIMageDefintion = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteGallery = New System.Windows.Forms.ToolStripMenuItem()
        Me.AZGallImageDefContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteImageDefinition = New System.Windows.Forms.ToolStripMenuItem()
        Me.AZGallImageVerContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ImageVerDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.AZCGPanel = New System.Windows.Forms.Panel()
        Me.LabelAzCGID = New System.Windows.Forms.Label()
        Me.LinkGallery = New System.Windows.Forms.LinkLabel()
        Me.LabelAzCGProv = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.LabelAzCGName = New System.Windows.Forms.Label()
        Me.LabelAzCGLoc = New System.Windows.Forms.Label()
        Me.LabelAzCGRG = New System.Windows.Forms.Label()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.AZCGIDPanel = New System.Windows.Forms.Panel()
        Me.LinkGALLID = New System.Windows.Forms.LinkLabel()
        Me.GALLIDID = New System.Windows.Forms.Label()
        Me.LabelAZCGIDProv = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.LabelAZCGIDSecType = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.LabelAZCGIDsku = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.LabelAZCGIDoff = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.LabelAZCGIDPub = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.LabelAZCGIDGen = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.LabelAZCGIDOSState = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.LabelAZCGIDOSType = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.LabelAZCGIDName = New System.Windows.Forms.Label()
        Me.LabelAZCGIDLoc = New System.Windows.Forms.Label()
        Me.LabelAZCGIDRG = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.AZCGIVPanel = New System.Windows.Forms.Panel()
        Me.LabelAZCGIVDate = New System.Windows.Forms.Label()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.LabelAZCGIVASS = New System.Windows.Forms.Label()
        Me.GALLIVID = New System.Windows.Forms.Label()
        Me.LinkManageIVReplica = New System.Windows.Forms.LinkLabel()
        Me.LinkGallIV = New System.Windows.Forms.LinkLabel()
        Me.LabelAZCGIVRegions = New System.Windows.Forms.TextBox()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.LabelAZCGIVProv = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.LabelAZCGIVSrcVM = New System.Windows.Forms.Label()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.LabelAZCGIVName = New System.Windows.Forms.Label()
        Me.LabelAZCGIVloc = New System.Windows.Forms.Label()
        Me.LabelAZCGIVRG = New System.Windows.Forms.Label()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.AutoRefreshWorker = New System.ComponentModel.BackgroundWorker()
        Me.PicTimer = New System.Windows.Forms.PictureBox()
        Me.UMIPanel = New System.Windows.Forms.Panel()
        Me.UMIScaleSets = New System.Windows.Forms.TextBox()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.UMIID = New System.Windows.Forms.Label()
        Me.LinkUMI = New System.Windows.Forms.LinkLabel()
        Me.UMIObjectID = New System.Windows.Forms.Label()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.UMIName = New System.Windows.Forms.Label()
        Me.Label133 = New System.Windows.Forms.Label()
        Me.UMIContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteAVDManage = New System.Windows.Forms.ToolStripMenuItem()
        Me.VMContextMenu.SuspendLayout()
        Me.ImageContextMenu.SuspendLayout()
        Me.SnapshotContextMenu.SuspendLayout()
        Me.VMPanel.SuspendLayout()
        Me.VirtMContextMenu.SuspendLayout()
        Me.ConfigPanel.SuspendLayout()
        Me.SnapshotPanel.SuspendLayout()
        Me.ImagePanel.SuspendLayout()
        Me.BasePanel.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ServPrincePanel.SuspendLayout()
        CType(Me.DGJob, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JobContextMenu.SuspendLayout()
        Me.VSSContextMenu.SuspendLayout()
        Me.SSContextMenu.SuspendLayout()
        Me.VSSPanel.SuspendLayout()
        CType(Me.VSSInstanceGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSVMContextMenu.SuspendLayout()
        Me.AutoMatePanel.SuspendLayout()
        CType(Me.AutoAccRunBooks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AutoAccJobs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AutoMateContextMenu.SuspendLayout()
        Me.AutoNodeMenuStrip.SuspendLayout()
        Me.AutoContextStrip.SuspendLayout()
        Me.ServPContextMenu.SuspendLayout()
        Me.ServPrinceContextMenu.SuspendLayout()
        Me.AzureMenuStrip.SuspendLayout()
        Me.RBACPanel.SuspendLayout()
        Me.AutoRBContextMenu.SuspendLayout()
        Me.MasterNodeContextMenu.SuspendLayout()
        Me.AZGalleryContextMenu.SuspendLayout()
        Me.AZGallImageDefContextMenu.SuspendLayout()
        Me.AZGallImageVerContextMenu.SuspendLayout()
        Me.AZCGPanel.SuspendLayout()
        Me.AZCGIDPanel.SuspendLayout()
        Me.AZCGIVPanel.SuspendLayout()
        CType(Me.PicTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UMIPanel.SuspendLayout()
        Me.UMIContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'AZTreeView
        '
        Me.AZTreeView.ImageIndex = 0
        Me.AZTreeView.ImageList = Me.ImageList1
        Me.AZTreeView.Location = New System.Drawing.Point(10, 30)
        Me.AZTreeView.MaximumSize = New System.Drawing.Size(350, 500)
        Me.AZTreeView.MinimumSize = New System.Drawing.Size(350, 500)
        Me.AZTreeView.Name = "AZTreeView"
        Me.AZTreeView.SelectedImageIndex = 0
        Me.AZTreeView.Size = New System.Drawing.Size(350, 500)
        Me.AZTreeView.TabIndex = 0
        Me.AZTreeView.TabStop = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "A.ico")
        Me.ImageList1.Images.SetKeyName(1, "Images.ico")
        Me.ImageList1.Images.SetKeyName(2, "OSImages.ico")
        Me.ImageList1.Images.SetKeyName(3, "Snaphot.ico")
        Me.ImageList1.Images.SetKeyName(4, "VirtualMachine.ico")
        Me.ImageList1.Images.SetKeyName(5, "VirtualMachines.ico")
        Me.ImageList1.Images.SetKeyName(6, "VMScaleSets.ico")
        Me.ImageList1.Images.SetKeyName(7, "AVD.ico")
        Me.ImageList1.Images.SetKeyName(8, "deployment.ico")
        Me.ImageList1.Images.SetKeyName(9, "open48.ico")
        Me.ImageList1.Images.SetKeyName(10, "save48.ico")
        Me.ImageList1.Images.SetKeyName(11, "rg.ico")
        Me.ImageList1.Images.SetKeyName(12, "automate.ico")
        Me.ImageList1.Images.SetKeyName(13, "ServPrincipal.ico")
        Me.ImageList1.Images.SetKeyName(14, "AZCG.ico")
        Me.ImageList1.Images.SetKeyName(15, "imagedefinition.ico")
        Me.ImageList1.Images.SetKeyName(16, "imageversion.ico")
        Me.ImageList1.Images.SetKeyName(17, "Clock.ico")
        Me.ImageList1.Images.SetKeyName(18, "ManagedIdentities.ico")
        '
        'UserID
        '
        Me.UserID.AutoSize = True
        Me.UserID.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserID.ForeColor = System.Drawing.SystemColors.Highlight
        Me.UserID.Location = New System.Drawing.Point(13, 10)
        Me.UserID.Name = "UserID"
        Me.UserID.Size = New System.Drawing.Size(118, 17)
        Me.UserID.TabIndex = 1
        Me.UserID.Text = "Not Logged On"
        '
        'VMContextMenu
        '
        Me.VMContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Power, Me.VMLaunchRDP, Me.TakeSnapshot, Me.RestoreSnapshot, Me.CreateImage, Me.CreateAZCGImage, Me.DeleteVM})
        Me.VMContextMenu.Name = "VMContextMenu"
        Me.VMContextMenu.Size = New System.Drawing.Size(237, 158)
        '
        'Power
        '
        Me.Power.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StartVM, Me.StopVM, Me.RestartVM})
        Me.Power.Name = "Power"
        Me.Power.Size = New System.Drawing.Size(236, 22)
        Me.Power.Text = "Power"
        '
        'StartVM
        '
        Me.StartVM.Name = "StartVM"
        Me.StartVM.Size = New System.Drawing.Size(131, 22)
        Me.StartVM.Text = "Start VM"
        '
        'StopVM
        '
        Me.StopVM.Name = "StopVM"
        Me.StopVM.Size = New System.Drawing.Size(131, 22)
        Me.StopVM.Text = "Stop VM"
        '
        'RestartVM
        '
        Me.RestartVM.Name = "RestartVM"
        Me.RestartVM.Size = New System.Drawing.Size(131, 22)
        Me.RestartVM.Text = "Restart VM"
        '
        'VMLaunchRDP
        '
        Me.VMLaunchRDP.Name = "VMLaunchRDP"
        Me.VMLaunchRDP.Size = New System.Drawing.Size(236, 22)
        Me.VMLaunchRDP.Text = "RDP Console"
        '
        'TakeSnapshot
        '
        Me.TakeSnapshot.Name = "TakeSnapshot"
        Me.TakeSnapshot.Size = New System.Drawing.Size(236, 22)
        Me.TakeSnapshot.Text = "Create Snapshot"
        '
        'RestoreSnapshot
        '
        Me.RestoreSnapshot.Name = "RestoreSnapshot"
        Me.RestoreSnapshot.Size = New System.Drawing.Size(236, 22)
        Me.RestoreSnapshot.Text = "Restore Snapshot"
        '
        'CreateImage
        '
        Me.CreateImage.Name = "CreateImage"
        Me.CreateImage.Size = New System.Drawing.Size(236, 22)
        Me.CreateImage.Text = "Create Image"
        '
        'CreateAZCGImage
        '
        Me.CreateAZCGImage.Name = "CreateAZCGImage"
        Me.CreateAZCGImage.Size = New System.Drawing.Size(236, 22)
        Me.CreateAZCGImage.Text = "Create Compute Gallery Image"
        Me.CreateAZCGImage.Visible = False
        '
        'DeleteVM
        '
        Me.DeleteVM.Name = "DeleteVM"
        Me.DeleteVM.Size = New System.Drawing.Size(236, 22)
        Me.DeleteVM.Text = "Delete VM"
        '
        'ImageContextMenu
        '
        Me.ImageContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteImage})
        Me.ImageContextMenu.Name = "ImageContextMenu"
        Me.ImageContextMenu.Size = New System.Drawing.Size(144, 26)
        '
        'DeleteImage
        '
        Me.DeleteImage.Name = "DeleteImage"
        Me.DeleteImage.Size = New System.Drawing.Size(143, 22)
        Me.DeleteImage.Text = "Delete Image"
        '
        'SnapshotContextMenu
        '
        Me.SnapshotContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteSnap})
        Me.SnapshotContextMenu.Name = "SnapshotContextMenu"
        Me.SnapshotContextMenu.Size = New System.Drawing.Size(160, 26)
        '
        'DeleteSnap
        '
        Me.DeleteSnap.Name = "DeleteSnap"
        Me.DeleteSnap.Size = New System.Drawing.Size(159, 22)
        Me.DeleteSnap.Text = "Delete Snapshot"
        '
        'VMPanel
        '
        Me.VMPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.VMPanel.Controls.Add(Me.VMLabelDiskController)
        Me.VMPanel.Controls.Add(Me.Label124)
        Me.VMPanel.Controls.Add(Me.VMDiskID)
        Me.VMPanel.Controls.Add(Me.VMLabelStorageType)
        Me.VMPanel.Controls.Add(Me.Label125)
        Me.VMPanel.Controls.Add(Me.Label83)
        Me.VMPanel.Controls.Add(Me.Label104)
        Me.VMPanel.Controls.Add(Me.Label106)
        Me.VMPanel.Controls.Add(Me.VMDomainUser)
        Me.VMPanel.Controls.Add(Me.VMDomainOU)
        Me.VMPanel.Controls.Add(Me.VMDomainName)
        Me.VMPanel.Controls.Add(Me.Label110)
        Me.VMPanel.Controls.Add(Me.LinkVM)
        Me.VMPanel.Controls.Add(Me.vmlabelSectypeVal)
        Me.VMPanel.Controls.Add(Me.Label77)
        Me.VMPanel.Controls.Add(Me.Label1)
        Me.VMPanel.Controls.Add(Me.VMProvstateVal)
        Me.VMPanel.Controls.Add(Me.VMIPVal)
        Me.VMPanel.Controls.Add(Me.Label27)
        Me.VMPanel.Controls.Add(Me.VMMacAddressVal)
        Me.VMPanel.Controls.Add(Me.Label26)
        Me.VMPanel.Controls.Add(Me.VMNicNameVal)
        Me.VMPanel.Controls.Add(Me.Label20)
        Me.VMPanel.Controls.Add(Me.Label14)
        Me.VMPanel.Controls.Add(Me.VMOSVersionVal)
        Me.VMPanel.Controls.Add(Me.Label24)
        Me.VMPanel.Controls.Add(Me.VMOSNameVal)
        Me.VMPanel.Controls.Add(Me.Label16)
        Me.VMPanel.Controls.Add(Me.VMIDVal)
        Me.VMPanel.Controls.Add(Me.Label9)
        Me.VMPanel.Controls.Add(Me.VMGenVal)
        Me.VMPanel.Controls.Add(Me.Label7)
        Me.VMPanel.Controls.Add(Me.VMTimeCreatedVal)
        Me.VMPanel.Controls.Add(Me.Label3)
        Me.VMPanel.Controls.Add(Me.VMPowerVal)
        Me.VMPanel.Controls.Add(Me.labelstate)
        Me.VMPanel.Controls.Add(Me.vmlabelCachingVal)
        Me.VMPanel.Controls.Add(Me.labelCaching)
        Me.VMPanel.Controls.Add(Me.vmdisksizeval)
        Me.VMPanel.Controls.Add(Me.labelDiskSize)
        Me.VMPanel.Controls.Add(Me.DiskHeader)
        Me.VMPanel.Controls.Add(Me.VMNameVal)
        Me.VMPanel.Controls.Add(Me.VMLocVal)
        Me.VMPanel.Controls.Add(Me.VMSizeVal)
        Me.VMPanel.Controls.Add(Me.VMOSTypeVal)
        Me.VMPanel.Controls.Add(Me.VMOSDiskVal)
        Me.VMPanel.Controls.Add(Me.VMRGVal)
        Me.VMPanel.Controls.Add(Me.labelOSDIsk)
        Me.VMPanel.Controls.Add(Me.labelOSType)
        Me.VMPanel.Controls.Add(Me.labelSize)
        Me.VMPanel.Controls.Add(Me.labelLocation)
        Me.VMPanel.Controls.Add(Me.labelResGroup)
        Me.VMPanel.Controls.Add(Me.labelName)
        Me.VMPanel.Location = New System.Drawing.Point(370, 35)
        Me.VMPanel.Name = "VMPanel"
        Me.VMPanel.Size = New System.Drawing.Size(880, 490)
        Me.VMPanel.TabIndex = 6
        Me.VMPanel.Visible = False
        '
        'VMLabelDiskController
        '
        Me.VMLabelDiskController.AutoSize = True
        Me.VMLabelDiskController.Location = New System.Drawing.Point(120, 440)
        Me.VMLabelDiskController.MaximumSize = New System.Drawing.Size(280, 13)
        Me.VMLabelDiskController.MinimumSize = New System.Drawing.Size(280, 13)
        Me.VMLabelDiskController.Name = "VMLabelDiskController"
        Me.VMLabelDiskController.Size = New System.Drawing.Size(280, 13)
        Me.VMLabelDiskController.TabIndex = 80
        Me.VMLabelDiskController.Text = "N/A"
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label124.Location = New System.Drawing.Point(10, 440)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(90, 13)
        Me.Label124.TabIndex = 79
        Me.Label124.Text = "Disk Controller"
        '
        'VMDiskID
        '
        Me.VMDiskID.AutoSize = True
        Me.VMDiskID.Location = New System.Drawing.Point(805, 47)
        Me.VMDiskID.Name = "VMDiskID"
        Me.VMDiskID.Size = New System.Drawing.Size(59, 13)
        Me.VMDiskID.TabIndex = 78
        Me.VMDiskID.Text = "VMDISKID"
        Me.VMDiskID.Visible = False
        '
        'VMLabelStorageType
        '
        Me.VMLabelStorageType.AutoSize = True
        Me.VMLabelStorageType.Location = New System.Drawing.Point(120, 460)
        Me.VMLabelStorageType.MaximumSize = New System.Drawing.Size(280, 13)
        Me.VMLabelStorageType.MinimumSize = New System.Drawing.Size(280, 13)
        Me.VMLabelStorageType.Name = "VMLabelStorageType"
        Me.VMLabelStorageType.Size = New System.Drawing.Size(280, 13)
        Me.VMLabelStorageType.TabIndex = 77
        Me.VMLabelStorageType.Text = "N/A"
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label125.Location = New System.Drawing.Point(10, 460)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(83, 13)
        Me.Label125.TabIndex = 76
        Me.Label125.Text = "Storage Type"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.Location = New System.Drawing.Point(415, 35)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(85, 13)
        Me.Label83.TabIndex = 75
        Me.Label83.Text = "Domain Name"
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label104.Location = New System.Drawing.Point(415, 55)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(54, 13)
        Me.Label104.TabIndex = 74
        Me.Label104.Text = "AD User"
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label106.Location = New System.Drawing.Point(415, 75)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(54, 13)
        Me.Label106.TabIndex = 73
        Me.Label106.Text = "Org Unit"
        '
        'VMDomainUser
        '
        Me.VMDomainUser.AutoSize = True
        Me.VMDomainUser.Location = New System.Drawing.Point(550, 55)
        Me.VMDomainUser.MaximumSize = New System.Drawing.Size(260, 13)
        Me.VMDomainUser.MinimumSize = New System.Drawing.Size(260, 13)
        Me.VMDomainUser.Name = "VMDomainUser"
        Me.VMDomainUser.Size = New System.Drawing.Size(260, 13)
        Me.VMDomainUser.TabIndex = 72
        Me.VMDomainUser.Text = "N/A"
        '
        'VMDomainOU
        '
        Me.VMDomainOU.AutoSize = True
        Me.VMDomainOU.Location = New System.Drawing.Point(550, 75)
        Me.VMDomainOU.MaximumSize = New System.Drawing.Size(300, 26)
        Me.VMDomainOU.MinimumSize = New System.Drawing.Size(300, 26)
        Me.VMDomainOU.Name = "VMDomainOU"
        Me.VMDomainOU.Size = New System.Drawing.Size(300, 26)
        Me.VMDomainOU.TabIndex = 71
        Me.VMDomainOU.Text = "N/A"
        '
        'VMDomainName
        '
        Me.VMDomainName.AutoSize = True
        Me.VMDomainName.Location = New System.Drawing.Point(550, 35)
        Me.VMDomainName.MaximumSize = New System.Drawing.Size(260, 13)
        Me.VMDomainName.MinimumSize = New System.Drawing.Size(260, 13)
        Me.VMDomainName.Name = "VMDomainName"
        Me.VMDomainName.Size = New System.Drawing.Size(260, 13)
        Me.VMDomainName.TabIndex = 70
        Me.VMDomainName.Text = "N/A"
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label110.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label110.Location = New System.Drawing.Point(410, 10)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(135, 20)
        Me.Label110.TabIndex = 69
        Me.Label110.Text = "Active Directory"
        '
        'LinkVM
        '
        Me.LinkVM.AutoSize = True
        Me.LinkVM.Location = New System.Drawing.Point(150, 10)
        Me.LinkVM.Name = "LinkVM"
        Me.LinkVM.Size = New System.Drawing.Size(65, 13)
        Me.LinkVM.TabIndex = 68
        Me.LinkVM.TabStop = True
        Me.LinkVM.Text = "View Details"
        '
        'vmlabelSectypeVal
        '
        Me.vmlabelSectypeVal.AutoSize = True
        Me.vmlabelSectypeVal.Location = New System.Drawing.Point(120, 240)
        Me.vmlabelSectypeVal.MaximumSize = New System.Drawing.Size(280, 13)
        Me.vmlabelSectypeVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.vmlabelSectypeVal.Name = "vmlabelSectypeVal"
        Me.vmlabelSectypeVal.Size = New System.Drawing.Size(280, 13)
        Me.vmlabelSectypeVal.TabIndex = 43
        Me.vmlabelSectypeVal.Text = "N/A"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.Location = New System.Drawing.Point(10, 240)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(85, 13)
        Me.Label77.TabIndex = 42
        Me.Label77.Text = "Security Type"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 220)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 13)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Provisioning State"
        '
        'VMProvstateVal
        '
        Me.VMProvstateVal.AutoSize = True
        Me.VMProvstateVal.Location = New System.Drawing.Point(120, 220)
        Me.VMProvstateVal.MaximumSize = New System.Drawing.Size(280, 13)
        Me.VMProvstateVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.VMProvstateVal.Name = "VMProvstateVal"
        Me.VMProvstateVal.Size = New System.Drawing.Size(280, 13)
        Me.VMProvstateVal.TabIndex = 39
        Me.VMProvstateVal.Text = "N/A"
        '
        'VMIPVal
        '
        Me.VMIPVal.AutoSize = True
        Me.VMIPVal.Location = New System.Drawing.Point(120, 320)
        Me.VMIPVal.MaximumSize = New System.Drawing.Size(280, 13)
        Me.VMIPVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.VMIPVal.Name = "VMIPVal"
        Me.VMIPVal.Size = New System.Drawing.Size(280, 13)
        Me.VMIPVal.TabIndex = 36
        Me.VMIPVal.Text = "N/A"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(10, 320)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(68, 13)
        Me.Label27.TabIndex = 35
        Me.Label27.Text = "IP Address"
        '
        'VMMacAddressVal
        '
        Me.VMMacAddressVal.AutoSize = True
        Me.VMMacAddressVal.Location = New System.Drawing.Point(120, 300)
        Me.VMMacAddressVal.MaximumSize = New System.Drawing.Size(280, 13)
        Me.VMMacAddressVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.VMMacAddressVal.Name = "VMMacAddressVal"
        Me.VMMacAddressVal.Size = New System.Drawing.Size(280, 13)
        Me.VMMacAddressVal.TabIndex = 34
        Me.VMMacAddressVal.Text = "N/A"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(10, 300)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(33, 13)
        Me.Label26.TabIndex = 33
        Me.Label26.Text = "MAC"
        '
        'VMNicNameVal
        '
        Me.VMNicNameVal.AutoSize = True
        Me.VMNicNameVal.Location = New System.Drawing.Point(120, 280)
        Me.VMNicNameVal.MaximumSize = New System.Drawing.Size(280, 13)
        Me.VMNicNameVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.VMNicNameVal.Name = "VMNicNameVal"
        Me.VMNicNameVal.Size = New System.Drawing.Size(280, 13)
        Me.VMNicNameVal.TabIndex = 32
        Me.VMNicNameVal.Text = "N/A"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(10, 280)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(28, 13)
        Me.Label20.TabIndex = 31
        Me.Label20.Text = "NIC"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label14.Location = New System.Drawing.Point(10, 260)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(54, 13)
        Me.Label14.TabIndex = 30
        Me.Label14.Text = "Network"
        '
        'VMOSVersionVal
        '
        Me.VMOSVersionVal.AutoSize = True
        Me.VMOSVersionVal.Location = New System.Drawing.Point(120, 200)
        Me.VMOSVersionVal.MaximumSize = New System.Drawing.Size(280, 13)
        Me.VMOSVersionVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.VMOSVersionVal.Name = "VMOSVersionVal"
        Me.VMOSVersionVal.Size = New System.Drawing.Size(280, 13)
        Me.VMOSVersionVal.TabIndex = 29
        Me.VMOSVersionVal.Text = "N/A"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(10, 200)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(66, 13)
        Me.Label24.TabIndex = 28
        Me.Label24.Text = "OSVersion"
        '
        'VMOSNameVal
        '
        Me.VMOSNameVal.AutoSize = True
        Me.VMOSNameVal.Location = New System.Drawing.Point(120, 180)
        Me.VMOSNameVal.MaximumSize = New System.Drawing.Size(280, 13)
        Me.VMOSNameVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.VMOSNameVal.Name = "VMOSNameVal"
        Me.VMOSNameVal.Size = New System.Drawing.Size(280, 13)
        Me.VMOSNameVal.TabIndex = 27
        Me.VMOSNameVal.Text = "N/A"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(10, 180)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 13)
        Me.Label16.TabIndex = 26
        Me.Label16.Text = "OSName"
        '
        'VMIDVal
        '
        Me.VMIDVal.AutoSize = True
        Me.VMIDVal.Location = New System.Drawing.Point(821, 23)
        Me.VMIDVal.Name = "VMIDVal"
        Me.VMIDVal.Size = New System.Drawing.Size(34, 13)
        Me.VMIDVal.TabIndex = 25
        Me.VMIDVal.Text = "VMID"
        Me.VMIDVal.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label9.Location = New System.Drawing.Point(5, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(133, 20)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Virtual Machine"
        '
        'VMGenVal
        '
        Me.VMGenVal.AutoSize = True
        Me.VMGenVal.Location = New System.Drawing.Point(120, 160)
        Me.VMGenVal.MaximumSize = New System.Drawing.Size(280, 13)
        Me.VMGenVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.VMGenVal.Name = "VMGenVal"
        Me.VMGenVal.Size = New System.Drawing.Size(280, 13)
        Me.VMGenVal.TabIndex = 22
        Me.VMGenVal.Text = "N/A"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(10, 160)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Generation"
        '
        'VMTimeCreatedVal
        '
        Me.VMTimeCreatedVal.AutoSize = True
        Me.VMTimeCreatedVal.Location = New System.Drawing.Point(120, 140)
        Me.VMTimeCreatedVal.MaximumSize = New System.Drawing.Size(280, 13)
        Me.VMTimeCreatedVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.VMTimeCreatedVal.Name = "VMTimeCreatedVal"
        Me.VMTimeCreatedVal.Size = New System.Drawing.Size(280, 13)
        Me.VMTimeCreatedVal.TabIndex = 20
        Me.VMTimeCreatedVal.Text = "N/A"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 140)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Created"
        '
        'VMPowerVal
        '
        Me.VMPowerVal.AutoSize = True
        Me.VMPowerVal.Location = New System.Drawing.Point(120, 60)
        Me.VMPowerVal.MaximumSize = New System.Drawing.Size(280, 13)
        Me.VMPowerVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.VMPowerVal.Name = "VMPowerVal"
        Me.VMPowerVal.Size = New System.Drawing.Size(280, 13)
        Me.VMPowerVal.TabIndex = 18
        Me.VMPowerVal.Text = "N/A"
        '
        'labelstate
        '
        Me.labelstate.AutoSize = True
        Me.labelstate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelstate.Location = New System.Drawing.Point(10, 60)
        Me.labelstate.Name = "labelstate"
        Me.labelstate.Size = New System.Drawing.Size(37, 13)
        Me.labelstate.TabIndex = 17
        Me.labelstate.Text = "State"
        '
        'vmlabelCachingVal
        '
        Me.vmlabelCachingVal.AutoSize = True
        Me.vmlabelCachingVal.Location = New System.Drawing.Point(120, 420)
        Me.vmlabelCachingVal.MaximumSize = New System.Drawing.Size(280, 13)
        Me.vmlabelCachingVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.vmlabelCachingVal.Name = "vmlabelCachingVal"
        Me.vmlabelCachingVal.Size = New System.Drawing.Size(280, 13)
        Me.vmlabelCachingVal.TabIndex = 16
        Me.vmlabelCachingVal.Text = "N/A"
        '
        'labelCaching
        '
        Me.labelCaching.AutoSize = True
        Me.labelCaching.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCaching.Location = New System.Drawing.Point(10, 420)
        Me.labelCaching.Name = "labelCaching"
        Me.labelCaching.Size = New System.Drawing.Size(53, 13)
        Me.labelCaching.TabIndex = 15
        Me.labelCaching.Text = "Caching"
        '
        'vmdisksizeval
        '
        Me.vmdisksizeval.AutoSize = True
        Me.vmdisksizeval.Location = New System.Drawing.Point(120, 400)
        Me.vmdisksizeval.MaximumSize = New System.Drawing.Size(280, 13)
        Me.vmdisksizeval.MinimumSize = New System.Drawing.Size(280, 13)
        Me.vmdisksizeval.Name = "vmdisksizeval"
        Me.vmdisksizeval.Size = New System.Drawing.Size(280, 13)
        Me.vmdisksizeval.TabIndex = 14
        Me.vmdisksizeval.Text = "N/A"
        '
        'labelDiskSize
        '
        Me.labelDiskSize.AutoSize = True
        Me.labelDiskSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelDiskSize.Location = New System.Drawing.Point(10, 400)
        Me.labelDiskSize.Name = "labelDiskSize"
        Me.labelDiskSize.Size = New System.Drawing.Size(52, 13)
        Me.labelDiskSize.TabIndex = 13
        Me.labelDiskSize.Text = "Size GB"
        '
        'DiskHeader
        '
        Me.DiskHeader.AutoSize = True
        Me.DiskHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DiskHeader.ForeColor = System.Drawing.SystemColors.Highlight
        Me.DiskHeader.Location = New System.Drawing.Point(10, 340)
        Me.DiskHeader.Name = "DiskHeader"
        Me.DiskHeader.Size = New System.Drawing.Size(32, 13)
        Me.DiskHeader.TabIndex = 12
        Me.DiskHeader.Text = "Disk"
        '
        'VMNameVal
        '
        Me.VMNameVal.AutoSize = True
        Me.VMNameVal.Location = New System.Drawing.Point(120, 40)
        Me.VMNameVal.MaximumSize = New System.Drawing.Size(280, 13)
        Me.VMNameVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.VMNameVal.Name = "VMNameVal"
        Me.VMNameVal.Size = New System.Drawing.Size(280, 13)
        Me.VMNameVal.TabIndex = 11
        Me.VMNameVal.Text = "N/A"
        '
        'VMLocVal
        '
        Me.VMLocVal.AutoSize = True
        Me.VMLocVal.Location = New System.Drawing.Point(120, 100)
        Me.VMLocVal.MaximumSize = New System.Drawing.Size(280, 13)
        Me.VMLocVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.VMLocVal.Name = "VMLocVal"
        Me.VMLocVal.Size = New System.Drawing.Size(280, 13)
        Me.VMLocVal.TabIndex = 10
        Me.VMLocVal.Text = "N/A"
        '
        'VMSizeVal
        '
        Me.VMSizeVal.AutoSize = True
        Me.VMSizeVal.Location = New System.Drawing.Point(120, 120)
        Me.VMSizeVal.MaximumSize = New System.Drawing.Size(280, 13)
        Me.VMSizeVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.VMSizeVal.Name = "VMSizeVal"
        Me.VMSizeVal.Size = New System.Drawing.Size(280, 13)
        Me.VMSizeVal.TabIndex = 9
        Me.VMSizeVal.Text = "N/A"
        '
        'VMOSTypeVal
        '
        Me.VMOSTypeVal.AutoSize = True
        Me.VMOSTypeVal.Location = New System.Drawing.Point(120, 360)
        Me.VMOSTypeVal.MaximumSize = New System.Drawing.Size(280, 13)
        Me.VMOSTypeVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.VMOSTypeVal.Name = "VMOSTypeVal"
        Me.VMOSTypeVal.Size = New System.Drawing.Size(280, 13)
        Me.VMOSTypeVal.TabIndex = 8
        Me.VMOSTypeVal.Text = "N/A"
        '
        'VMOSDiskVal
        '
        Me.VMOSDiskVal.AutoSize = True
        Me.VMOSDiskVal.Location = New System.Drawing.Point(120, 380)
        Me.VMOSDiskVal.MaximumSize = New System.Drawing.Size(280, 13)
        Me.VMOSDiskVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.VMOSDiskVal.Name = "VMOSDiskVal"
        Me.VMOSDiskVal.Size = New System.Drawing.Size(280, 13)
        Me.VMOSDiskVal.TabIndex = 7
        Me.VMOSDiskVal.Text = "N/A"
        '
        'VMRGVal
        '
        Me.VMRGVal.AutoSize = True
        Me.VMRGVal.Location = New System.Drawing.Point(120, 80)
        Me.VMRGVal.MaximumSize = New System.Drawing.Size(280, 13)
        Me.VMRGVal.MinimumSize = New System.Drawing.Size(280, 13)
        Me.VMRGVal.Name = "VMRGVal"
        Me.VMRGVal.Size = New System.Drawing.Size(280, 13)
        Me.VMRGVal.TabIndex = 6
        Me.VMRGVal.Text = "N/A"
        '
        'labelOSDIsk
        '
        Me.labelOSDIsk.AutoSize = True
        Me.labelOSDIsk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelOSDIsk.Location = New System.Drawing.Point(10, 380)
        Me.labelOSDIsk.Name = "labelOSDIsk"
        Me.labelOSDIsk.Size = New System.Drawing.Size(53, 13)
        Me.labelOSDIsk.TabIndex = 5
        Me.labelOSDIsk.Text = "OS Disk"
        '
        'labelOSType
        '
        Me.labelOSType.AutoSize = True
        Me.labelOSType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub
End Class
