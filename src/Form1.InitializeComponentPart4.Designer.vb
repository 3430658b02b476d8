Partial Public Class Form1
    Inherits Form
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.AutoAccJobs.RowHeadersVisible = False
        Me.AutoAccJobs.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.AutoAccJobs.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.AutoAccJobs.Size = New System.Drawing.Size(860, 22)
        Me.AutoAccJobs.TabIndex = 27
        Me.AutoAccJobs.TabStop = False
        '
        'AutoJobID
        '
        Me.AutoJobID.HeaderText = "ID"
        Me.AutoJobID.Name = "AutoJobID"
        Me.AutoJobID.ReadOnly = True
        '
        'AutoRBName
        '
        Me.AutoRBName.HeaderText = "RunBook"
        Me.AutoRBName.Name = "AutoRBName"
        Me.AutoRBName.ReadOnly = True
        '
        'AutoSchedName
        '
        Me.AutoSchedName.HeaderText = "Schedule"
        Me.AutoSchedName.Name = "AutoSchedName"
        Me.AutoSchedName.ReadOnly = True
        '
        'AutoHP
        '
        Me.AutoHP.HeaderText = "AVD Host Pool"
        Me.AutoHP.Name = "AutoHP"
        Me.AutoHP.ReadOnly = True
        '
        'AutoSS
        '
        Me.AutoSS.HeaderText = "Scale Set"
        Me.AutoSS.Name = "AutoSS"
        Me.AutoSS.ReadOnly = True
        '
        'AutoNextRun
        '
        Me.AutoNextRun.HeaderText = "Next Run"
        Me.AutoNextRun.Name = "AutoNextRun"
        Me.AutoNextRun.ReadOnly = True
        '
        'AutoAccObjID
        '
        Me.AutoAccObjID.AutoSize = True
        Me.AutoAccObjID.Location = New System.Drawing.Point(120, 120)
        Me.AutoAccObjID.MinimumSize = New System.Drawing.Size(280, 13)
        Me.AutoAccObjID.Name = "AutoAccObjID"
        Me.AutoAccObjID.Size = New System.Drawing.Size(280, 13)
        Me.AutoAccObjID.TabIndex = 26
        Me.AutoAccObjID.Text = "N/A"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(10, 120)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(61, 13)
        Me.Label54.TabIndex = 25
        Me.Label54.Text = "Object ID"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label58.Location = New System.Drawing.Point(5, 10)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(172, 20)
        Me.Label58.TabIndex = 24
        Me.Label58.Text = "Automation Account"
        '
        'AutoAccDateCreate
        '
        Me.AutoAccDateCreate.AutoSize = True
        Me.AutoAccDateCreate.Location = New System.Drawing.Point(120, 100)
        Me.AutoAccDateCreate.MinimumSize = New System.Drawing.Size(280, 13)
        Me.AutoAccDateCreate.Name = "AutoAccDateCreate"
        Me.AutoAccDateCreate.Size = New System.Drawing.Size(280, 13)
        Me.AutoAccDateCreate.TabIndex = 20
        Me.AutoAccDateCreate.Text = "N/A"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(10, 100)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(51, 13)
        Me.Label63.TabIndex = 19
        Me.Label63.Text = "Created"
        '
        'AutoAccName
        '
        Me.AutoAccName.AutoSize = True
        Me.AutoAccName.Location = New System.Drawing.Point(120, 40)
        Me.AutoAccName.MinimumSize = New System.Drawing.Size(280, 13)
        Me.AutoAccName.Name = "AutoAccName"
        Me.AutoAccName.Size = New System.Drawing.Size(280, 13)
        Me.AutoAccName.TabIndex = 11
        Me.AutoAccName.Text = "N/A"
        '
        'AutoAccLoc
        '
        Me.AutoAccLoc.AutoSize = True
        Me.AutoAccLoc.Location = New System.Drawing.Point(120, 80)
        Me.AutoAccLoc.MinimumSize = New System.Drawing.Size(280, 13)
        Me.AutoAccLoc.Name = "AutoAccLoc"
        Me.AutoAccLoc.Size = New System.Drawing.Size(280, 13)
        Me.AutoAccLoc.TabIndex = 10
        Me.AutoAccLoc.Text = "N/A"
        '
        'AutoAccRG
        '
        Me.AutoAccRG.AutoSize = True
        Me.AutoAccRG.Location = New System.Drawing.Point(120, 60)
        Me.AutoAccRG.MinimumSize = New System.Drawing.Size(280, 13)
        Me.AutoAccRG.Name = "AutoAccRG"
        Me.AutoAccRG.Size = New System.Drawing.Size(280, 13)
        Me.AutoAccRG.TabIndex = 6
        Me.AutoAccRG.Text = "N/A"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.Location = New System.Drawing.Point(10, 80)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(56, 13)
        Me.Label78.TabIndex = 2
        Me.Label78.Text = "Location"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.Location = New System.Drawing.Point(10, 60)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(99, 13)
        Me.Label79.TabIndex = 1
        Me.Label79.Text = "Resource Group"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.Location = New System.Drawing.Point(10, 40)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(39, 13)
        Me.Label80.TabIndex = 0
        Me.Label80.Text = "Name"
        '
        'AutoMateContextMenu
        '
        Me.AutoMateContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutoViewSched, Me.AutoDeleteJob})
        Me.AutoMateContextMenu.Name = "AutoMateContextMenu"
        Me.AutoMateContextMenu.Size = New System.Drawing.Size(151, 48)
        '
        'AutoViewSched
        '
        Me.AutoViewSched.Name = "AutoViewSched"
        Me.AutoViewSched.Size = New System.Drawing.Size(150, 22)
        Me.AutoViewSched.Text = "View Schedule"
        '
        'AutoDeleteJob
        '
        Me.AutoDeleteJob.Name = "AutoDeleteJob"
        Me.AutoDeleteJob.Size = New System.Drawing.Size(150, 22)
        Me.AutoDeleteJob.Text = "Delete"
        '
        'AutoNodeMenuStrip
        '
        Me.AutoNodeMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutoNewRunBook, Me.AutoDeleteAcc})
        Me.AutoNodeMenuStrip.Name = "AutoNodeMenuStrip"
        Me.AutoNodeMenuStrip.Size = New System.Drawing.Size(223, 48)
        '
        'AutoNewRunBook
        '
        Me.AutoNewRunBook.Name = "AutoNewRunBook"
        Me.AutoNewRunBook.Size = New System.Drawing.Size(222, 22)
        Me.AutoNewRunBook.Text = "New Runbook"
        '
        'AutoDeleteAcc
        '
        Me.AutoDeleteAcc.Name = "AutoDeleteAcc"
        Me.AutoDeleteAcc.Size = New System.Drawing.Size(222, 22)
        Me.AutoDeleteAcc.Text = "Delete Automation Account"
        '
        'AutoContextStrip
        '
        Me.AutoContextStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateNewAutoAcc})
        Me.AutoContextStrip.Name = "AutoContextStrip"
        Me.AutoContextStrip.Size = New System.Drawing.Size(214, 26)
        '
        'CreateNewAutoAcc
        '
        Me.CreateNewAutoAcc.Name = "CreateNewAutoAcc"
        Me.CreateNewAutoAcc.Size = New System.Drawing.Size(213, 22)
        Me.CreateNewAutoAcc.Text = "New Automation Account"
        '
        'AppVersion
        '
        Me.AppVersion.AutoSize = True
        Me.AppVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AppVersion.ForeColor = System.Drawing.SystemColors.Highlight
        Me.AppVersion.Location = New System.Drawing.Point(1172, 10)
        Me.AppVersion.MinimumSize = New System.Drawing.Size(80, 17)
        Me.AppVersion.Name = "AppVersion"
        Me.AppVersion.Size = New System.Drawing.Size(80, 17)
        Me.AppVersion.TabIndex = 29
        Me.AppVersion.Text = "Version"
        Me.AppVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ServPContextMenu
        '
        Me.ServPContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ServPCreate, Me.UMICreate})
        Me.ServPContextMenu.Name = "ServPContextMenu"
        Me.ServPContextMenu.Size = New System.Drawing.Size(239, 48)
        '
        'ServPCreate
        '
        Me.ServPCreate.Name = "ServPCreate"
        Me.ServPCreate.Size = New System.Drawing.Size(238, 22)
        Me.ServPCreate.Text = "Create Application Registration"
        '
        'UMICreate
        '
        Me.UMICreate.Name = "UMICreate"
        Me.UMICreate.Size = New System.Drawing.Size(238, 22)
        Me.UMICreate.Text = "Create Managed Identity"
        Me.UMICreate.Visible = False
        '
        'ServPrinceContextMenu
        '
        Me.ServPrinceContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteWVDJoin, Me.ResetWVDJoin})
        Me.ServPrinceContextMenu.Name = "ServPrinceContextMenu"
        Me.ServPrinceContextMenu.Size = New System.Drawing.Size(159, 26)
        '
        'DeleteWVDJoin
        '
        Me.DeleteWVDJoin.Name = "DeleteWVDJoin"
        Me.DeleteWVDJoin.Size = New System.Drawing.Size(158, 22)
        Me.DeleteWVDJoin.Text = "Delete AVD-Join"
        Me.DeleteWVDJoin.Visible = False
        '
        'ResetWVDJoin
        '
        Me.ResetWVDJoin.Name = "ResetWVDJoin"
        Me.ResetWVDJoin.Size = New System.Drawing.Size(158, 22)
        Me.ResetWVDJoin.Text = "Reset Client Secret"
        '
        'UMIAppID
        '
        Me.UMIAppID.AutoSize = True
        Me.UMIAppID.Location = New System.Drawing.Point(120, 60)
        Me.UMIAppID.MinimumSize = New System.Drawing.Size(280, 13)
        Me.UMIAppID.Name = "UMIAppID"
        Me.UMIAppID.Size = New System.Drawing.Size(280, 13)
        Me.UMIAppID.TabIndex = 26
        Me.UMIAppID.Text = "N/A"
        Me.ServPToolTip.SetToolTip(Me.UMIAppID, "Click to Copy")
        '
        'AzureMenuStrip
        '
        Me.AzureMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WVDRefresh, Me.CheckRBAC})
        Me.AzureMenuStrip.Name = "AzureMenuStrip"
        Me.AzureMenuStrip.Size = New System.Drawing.Size(174, 48)
        '
        'WVDRefresh
        '
        Me.WVDRefresh.Name = "WVDRefresh"
        Me.WVDRefresh.Size = New System.Drawing.Size(173, 22)
        Me.WVDRefresh.Text = "Refresh"
        '
        'CheckRBAC
        '
        Me.CheckRBAC.Name = "CheckRBAC"
        Me.CheckRBAC.Size = New System.Drawing.Size(173, 22)
        Me.CheckRBAC.Text = "Check Permissions"
        '
        'RBACPanel
        '
        Me.RBACPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RBACPanel.Controls.Add(Me.RBACDetails)
        Me.RBACPanel.Controls.Add(Me.Label64)
        Me.RBACPanel.Controls.Add(Me.Label60)
        Me.RBACPanel.Location = New System.Drawing.Point(370, 35)
        Me.RBACPanel.Name = "RBACPanel"
        Me.RBACPanel.Size = New System.Drawing.Size(880, 490)
        Me.RBACPanel.TabIndex = 30
        Me.RBACPanel.Visible = False
        '
        'RBACDetails
        '
        Me.RBACDetails.Location = New System.Drawing.Point(10, 30)
        Me.RBACDetails.MaximumSize = New System.Drawing.Size(860, 440)
        Me.RBACDetails.MinimumSize = New System.Drawing.Size(860, 440)
        Me.RBACDetails.Multiline = True
        Me.RBACDetails.Name = "RBACDetails"
        Me.RBACDetails.ReadOnly = True
        Me.RBACDetails.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.RBACDetails.Size = New System.Drawing.Size(860, 440)
        Me.RBACDetails.TabIndex = 26
        Me.RBACDetails.TabStop = False
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label64.Location = New System.Drawing.Point(5, 5)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(58, 20)
        Me.Label64.TabIndex = 25
        Me.Label64.Text = "RBAC"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(110, 151)
        Me.Label60.MaximumSize = New System.Drawing.Size(400, 13)
        Me.Label60.MinimumSize = New System.Drawing.Size(400, 13)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(400, 13)
        Me.Label60.TabIndex = 0
        Me.Label60.Text = "_"
        '
        'AutoRBContextMenu
        '
        Me.AutoRBContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutoRBModify, Me.AutoRBDelete})
        Me.AutoRBContextMenu.Name = "AutoRBContextMenu"
        Me.AutoRBContextMenu.Size = New System.Drawing.Size(113, 48)
        '
        'AutoRBModify
        '
        Me.AutoRBModify.Name = "AutoRBModify"
        Me.AutoRBModify.Size = New System.Drawing.Size(112, 22)
        Me.AutoRBModify.Text = "Modify"
        '
        'AutoRBDelete
        '
        Me.AutoRBDelete.Name = "AutoRBDelete"
        Me.AutoRBDelete.Size = New System.Drawing.Size(112, 22)
        Me.AutoRBDelete.Text = "Delete"
        '
        'LICStatus
        '
        Me.LICStatus.AutoSize = True
        Me.LICStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LICStatus.ForeColor = System.Drawing.Color.Green
        Me.LICStatus.Location = New System.Drawing.Point(365, 10)
        Me.LICStatus.Name = "LICStatus"
        Me.LICStatus.Size = New System.Drawing.Size(37, 17)
        Me.LICStatus.TabIndex = 31
        Me.LICStatus.Text = "Free"
        '
        'MasterNodeContextMenu
        '
        Me.MasterNodeContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewAZCGallery})
        Me.MasterNodeContextMenu.Name = "ImagesNodeContextMenu"
        Me.MasterNodeContextMenu.Size = New System.Drawing.Size(191, 26)
        '
        'NewAZCGallery
        '
        Me.NewAZCGallery.Name = "NewAZCGallery"
        Me.NewAZCGallery.Size = New System.Drawing.Size(190, 22)
        Me.NewAZCGallery.Text = "New Compute Gallery"
        '
        'AZGalleryContextMenu
        '
        Me.AZGalleryContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewAZIMageDefintion, Me.DeleteGallery})
        Me.AZGalleryContextMenu.Name = "AZGalleryContextMenu"
        Me.AZGalleryContextMenu.Size = New System.Drawing.Size(190, 48)
        '
        'NewAZIMageDefintion
        '
        Me.NewAZIMageDefintion.Name = "NewAZIMageDefintion"
        Me.NewAZIMageDefintion.Size = New System.Drawing.Size(189, 22)
        Me.NewAZIMageDefintion.Text = "New Image Definition"
        '
        'DeleteGallery
        '
        Me.DeleteGallery.Name = "DeleteGallery"
        Me.DeleteGallery.Size = New System.Drawing.Size(189, 22)
        Me.DeleteGallery.Text = "Delete Gallery"
        '
        'AZGallImageDefContextMenu
        '
        Me.AZGallImageDefContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteImageDefinition})
        Me.AZGallImageDefContextMenu.Name = "AZGallImageDefContextMenu"
        Me.AZGallImageDefContextMenu.Size = New System.Drawing.Size(199, 26)
        '
        'DeleteImageDefinition
        '
        Me.DeleteImageDefinition.Name = "DeleteImageDefinition"
        Me.DeleteImageDefinition.Size = New System.Drawing.Size(198, 22)
        Me.DeleteImageDefinition.Text = "Delete Image Definition"
        '
        'AZGallImageVerContextMenu
        '
        Me.AZGallImageVerContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImageVerDelete})
        Me.AZGallImageVerContextMenu.Name = "AZGallImageVerContextMenu"
        Me.AZGallImageVerContextMenu.Size = New System.Drawing.Size(185, 26)
        '
        'ImageVerDelete
        '
        Me.ImageVerDelete.Name = "ImageVerDelete"
        Me.ImageVerDelete.Size = New System.Drawing.Size(184, 22)
        Me.ImageVerDelete.Text = "Delete Image Version"
        '
        'AZCGPanel
        '
        Me.AZCGPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.AZCGPanel.Controls.Add(Me.LabelAzCGID)
        Me.AZCGPanel.Controls.Add(Me.LinkGallery)
        Me.AZCGPanel.Controls.Add(Me.LabelAzCGProv)
        Me.AZCGPanel.Controls.Add(Me.Label96)
        Me.AZCGPanel.Controls.Add(Me.Label85)
        Me.AZCGPanel.Controls.Add(Me.LabelAzCGName)
        Me.AZCGPanel.Controls.Add(Me.LabelAzCGLoc)
        Me.AZCGPanel.Controls.Add(Me.LabelAzCGRG)
        Me.AZCGPanel.Controls.Add(Me.Label99)
        Me.AZCGPanel.Controls.Add(Me.Label100)
        Me.AZCGPanel.Controls.Add(Me.Label101)
        Me.AZCGPanel.Location = New System.Drawing.Point(370, 35)
        Me.AZCGPanel.Name = "AZCGPanel"
        Me.AZCGPanel.Size = New System.Drawing.Size(880, 490)
        Me.AZCGPanel.TabIndex = 33
        Me.AZCGPanel.Visible = False
        '
        'LabelAzCGID
        '
        Me.LabelAzCGID.AutoSize = True
        Me.LabelAzCGID.Location = New System.Drawing.Point(815, 17)
        Me.LabelAzCGID.MinimumSize = New System.Drawing.Size(20, 13)
        Me.LabelAzCGID.Name = "LabelAzCGID"
        Me.LabelAzCGID.Size = New System.Drawing.Size(20, 13)
        Me.LabelAzCGID.TabIndex = 70
        Me.LabelAzCGID.Text = "ID"
        Me.LabelAzCGID.Visible = False
        '
        'LinkGallery
        '
        Me.LinkGallery.AutoSize = True
        Me.LinkGallery.Location = New System.Drawing.Point(210, 10)
        Me.LinkGallery.Name = "LinkGallery"
        Me.LinkGallery.Size = New System.Drawing.Size(65, 13)
        Me.LinkGallery.TabIndex = 69
        Me.LinkGallery.TabStop = True
        Me.LinkGallery.Text = "View Details"
        '
        'LabelAzCGProv
        '
        Me.LabelAzCGProv.AutoSize = True
        Me.LabelAzCGProv.Location = New System.Drawing.Point(120, 100)
        Me.LabelAzCGProv.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAzCGProv.Name = "LabelAzCGProv"
        Me.LabelAzCGProv.Size = New System.Drawing.Size(280, 13)
        Me.LabelAzCGProv.TabIndex = 26
        Me.LabelAzCGProv.Text = "N/A"
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label96.Location = New System.Drawing.Point(10, 100)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(110, 13)
        Me.Label96.TabIndex = 25
        Me.Label96.Text = "Provisioning State"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label85.Location = New System.Drawing.Point(5, 10)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(194, 20)
        Me.Label85.TabIndex = 24
        Me.Label85.Text = "Azure Compute Gallery"
        '
        'LabelAzCGName
        '
        Me.LabelAzCGName.AutoSize = True
        Me.LabelAzCGName.Location = New System.Drawing.Point(120, 40)
        Me.LabelAzCGName.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAzCGName.Name = "LabelAzCGName"
        Me.LabelAzCGName.Size = New System.Drawing.Size(280, 13)
        Me.LabelAzCGName.TabIndex = 11
        Me.LabelAzCGName.Text = "N/A"
        '
        'LabelAzCGLoc
        '
        Me.LabelAzCGLoc.AutoSize = True
        Me.LabelAzCGLoc.Location = New System.Drawing.Point(120, 80)
        Me.LabelAzCGLoc.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAzCGLoc.Name = "LabelAzCGLoc"
        Me.LabelAzCGLoc.Size = New System.Drawing.Size(280, 13)
        Me.LabelAzCGLoc.TabIndex = 10
        Me.LabelAzCGLoc.Text = "N/A"
        '
        'LabelAzCGRG
        '
        Me.LabelAzCGRG.AutoSize = True
        Me.LabelAzCGRG.Location = New System.Drawing.Point(120, 60)
        Me.LabelAzCGRG.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAzCGRG.Name = "LabelAzCGRG"
        Me.LabelAzCGRG.Size = New System.Drawing.Size(280, 13)
        Me.LabelAzCGRG.TabIndex = 6
        Me.LabelAzCGRG.Text = "N/A"
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label99.Location = New System.Drawing.Point(10, 80)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(56, 13)
        Me.Label99.TabIndex = 2
        Me.Label99.Text = "Location"
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label100.Location = New System.Drawing.Point(10, 60)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(99, 13)
        Me.Label100.TabIndex = 1
        Me.Label100.Text = "Resource Group"
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label101.Location = New System.Drawing.Point(10, 40)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(39, 13)
        Me.Label101.TabIndex = 0
        Me.Label101.Text = "Name"
        '
        'AZCGIDPanel
        '
        Me.AZCGIDPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.AZCGIDPanel.Controls.Add(Me.LinkGALLID)
        Me.AZCGIDPanel.Controls.Add(Me.GALLIDID)
        Me.AZCGIDPanel.Controls.Add(Me.LabelAZCGIDProv)
        Me.AZCGIDPanel.Controls.Add(Me.Label95)
        Me.AZCGIDPanel.Controls.Add(Me.LabelAZCGIDSecType)
        Me.AZCGIDPanel.Controls.Add(Me.Label94)
        Me.AZCGIDPanel.Controls.Add(Me.LabelAZCGIDsku)
        Me.AZCGIDPanel.Controls.Add(Me.Label93)
        Me.AZCGIDPanel.Controls.Add(Me.LabelAZCGIDoff)
        Me.AZCGIDPanel.Controls.Add(Me.Label92)
        Me.AZCGIDPanel.Controls.Add(Me.LabelAZCGIDPub)
        Me.AZCGIDPanel.Controls.Add(Me.Label91)
        Me.AZCGIDPanel.Controls.Add(Me.LabelAZCGIDGen)
        Me.AZCGIDPanel.Controls.Add(Me.Label90)
        Me.AZCGIDPanel.Controls.Add(Me.LabelAZCGIDOSState)
        Me.AZCGIDPanel.Controls.Add(Me.Label86)
        Me.AZCGIDPanel.Controls.Add(Me.LabelAZCGIDOSType)
        Me.AZCGIDPanel.Controls.Add(Me.Label84)
        Me.AZCGIDPanel.Controls.Add(Me.Label81)
        Me.AZCGIDPanel.Controls.Add(Me.LabelAZCGIDName)
        Me.AZCGIDPanel.Controls.Add(Me.LabelAZCGIDLoc)
        Me.AZCGIDPanel.Controls.Add(Me.LabelAZCGIDRG)
        Me.AZCGIDPanel.Controls.Add(Me.Label87)
        Me.AZCGIDPanel.Controls.Add(Me.Label88)
        Me.AZCGIDPanel.Controls.Add(Me.Label89)
        Me.AZCGIDPanel.Location = New System.Drawing.Point(370, 35)
        Me.AZCGIDPanel.Name = "AZCGIDPanel"
        Me.AZCGIDPanel.Size = New System.Drawing.Size(880, 490)
        Me.AZCGIDPanel.TabIndex = 34
        Me.AZCGIDPanel.Visible = False
        '
        'LinkGALLID
        '
        Me.LinkGALLID.AutoSize = True
        Me.LinkGALLID.Location = New System.Drawing.Point(220, 10)
        Me.LinkGALLID.Name = "LinkGALLID"
        Me.LinkGALLID.Size = New System.Drawing.Size(65, 13)
        Me.LinkGALLID.TabIndex = 68
        Me.LinkGALLID.TabStop = True
        Me.LinkGALLID.Text = "View Details"
        '
        'GALLIDID
        '
        Me.GALLIDID.AutoSize = True
        Me.GALLIDID.Location = New System.Drawing.Point(789, 15)
        Me.GALLIDID.MinimumSize = New System.Drawing.Size(20, 13)
        Me.GALLIDID.Name = "GALLIDID"
        Me.GALLIDID.Size = New System.Drawing.Size(56, 13)
        Me.GALLIDID.TabIndex = 41
        Me.GALLIDID.Text = "GALLIDID"
        Me.GALLIDID.Visible = False
        '
        'LabelAZCGIDProv
        '
        Me.LabelAZCGIDProv.AutoSize = True
        Me.LabelAZCGIDProv.Location = New System.Drawing.Point(120, 240)
        Me.LabelAZCGIDProv.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDProv.Name = "LabelAZCGIDProv"
        Me.LabelAZCGIDProv.Size = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDProv.TabIndex = 40
        Me.LabelAZCGIDProv.Text = "N/A"
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label95.Location = New System.Drawing.Point(10, 240)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(100, 13)
        Me.Label95.TabIndex = 39
        Me.Label95.Text = "Provisiong State"
        '
        'LabelAZCGIDSecType
        '
        Me.LabelAZCGIDSecType.AutoSize = True
        Me.LabelAZCGIDSecType.Location = New System.Drawing.Point(120, 220)
        Me.LabelAZCGIDSecType.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDSecType.Name = "LabelAZCGIDSecType"
        Me.LabelAZCGIDSecType.Size = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDSecType.TabIndex = 38
        Me.LabelAZCGIDSecType.Text = "N/A"
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label94.Location = New System.Drawing.Point(10, 220)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(85, 13)
        Me.Label94.TabIndex = 37
        Me.Label94.Text = "Security Type"
        '
        'LabelAZCGIDsku
        '
        Me.LabelAZCGIDsku.AutoSize = True
        Me.LabelAZCGIDsku.Location = New System.Drawing.Point(120, 200)
        Me.LabelAZCGIDsku.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDsku.Name = "LabelAZCGIDsku"
        Me.LabelAZCGIDsku.Size = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDsku.TabIndex = 36
        Me.LabelAZCGIDsku.Text = "N/A"
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label93.Location = New System.Drawing.Point(10, 200)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(32, 13)
        Me.Label93.TabIndex = 35
        Me.Label93.Text = "SKU"
        '
        'LabelAZCGIDoff
        '
        Me.LabelAZCGIDoff.AutoSize = True
        Me.LabelAZCGIDoff.Location = New System.Drawing.Point(120, 180)
        Me.LabelAZCGIDoff.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDoff.Name = "LabelAZCGIDoff"
        Me.LabelAZCGIDoff.Size = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDoff.TabIndex = 34
        Me.LabelAZCGIDoff.Text = "N/A"
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label92.Location = New System.Drawing.Point(10, 180)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(35, 13)
        Me.Label92.TabIndex = 33
        Me.Label92.Text = "Offer"
        '
        'LabelAZCGIDPub
        '
        Me.LabelAZCGIDPub.AutoSize = True
        Me.LabelAZCGIDPub.Location = New System.Drawing.Point(120, 160)
        Me.LabelAZCGIDPub.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDPub.Name = "LabelAZCGIDPub"
        Me.LabelAZCGIDPub.Size = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDPub.TabIndex = 32
        Me.LabelAZCGIDPub.Text = "N/A"
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label91.Location = New System.Drawing.Point(10, 160)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(59, 13)
        Me.Label91.TabIndex = 31
        Me.Label91.Text = "Publisher"
        '
        'LabelAZCGIDGen
        '
        Me.LabelAZCGIDGen.AutoSize = True
        Me.LabelAZCGIDGen.Location = New System.Drawing.Point(120, 140)
        Me.LabelAZCGIDGen.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDGen.Name = "LabelAZCGIDGen"
        Me.LabelAZCGIDGen.Size = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDGen.TabIndex = 30
        Me.LabelAZCGIDGen.Text = "N/A"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.Location = New System.Drawing.Point(10, 140)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(69, 13)
        Me.Label90.TabIndex = 29
        Me.Label90.Text = "Generation"
        '
        'LabelAZCGIDOSState
        '
        Me.LabelAZCGIDOSState.AutoSize = True
        Me.LabelAZCGIDOSState.Location = New System.Drawing.Point(120, 120)
        Me.LabelAZCGIDOSState.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDOSState.Name = "LabelAZCGIDOSState"
        Me.LabelAZCGIDOSState.Size = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDOSState.TabIndex = 28
        Me.LabelAZCGIDOSState.Text = "N/A"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.Location = New System.Drawing.Point(10, 120)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(58, 13)
        Me.Label86.TabIndex = 27
        Me.Label86.Text = "OS State"
        '
        'LabelAZCGIDOSType
        '
        Me.LabelAZCGIDOSType.AutoSize = True
        Me.LabelAZCGIDOSType.Location = New System.Drawing.Point(120, 100)
        Me.LabelAZCGIDOSType.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDOSType.Name = "LabelAZCGIDOSType"
        Me.LabelAZCGIDOSType.Size = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDOSType.TabIndex = 26
        Me.LabelAZCGIDOSType.Text = "N/A"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.Location = New System.Drawing.Point(10, 100)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(56, 13)
        Me.Label84.TabIndex = 25
        Me.Label84.Text = "OS Type"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label81.Location = New System.Drawing.Point(5, 10)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(202, 20)
        Me.Label81.TabIndex = 24
        Me.Label81.Text = "Gallery Image Definition"
        '
        'LabelAZCGIDName
        '
        Me.LabelAZCGIDName.AutoSize = True
        Me.LabelAZCGIDName.Location = New System.Drawing.Point(120, 40)
        Me.LabelAZCGIDName.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDName.Name = "LabelAZCGIDName"
        Me.LabelAZCGIDName.Size = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDName.TabIndex = 11
        Me.LabelAZCGIDName.Text = "N/A"
        '
        'LabelAZCGIDLoc
        '
        Me.LabelAZCGIDLoc.AutoSize = True
        Me.LabelAZCGIDLoc.Location = New System.Drawing.Point(120, 80)
        Me.LabelAZCGIDLoc.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDLoc.Name = "LabelAZCGIDLoc"
        Me.LabelAZCGIDLoc.Size = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDLoc.TabIndex = 10
        Me.LabelAZCGIDLoc.Text = "N/A"
        '
        'LabelAZCGIDRG
        '
        Me.LabelAZCGIDRG.AutoSize = True
        Me.LabelAZCGIDRG.Location = New System.Drawing.Point(120, 60)
        Me.LabelAZCGIDRG.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDRG.Name = "LabelAZCGIDRG"
        Me.LabelAZCGIDRG.Size = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIDRG.TabIndex = 6
        Me.LabelAZCGIDRG.Text = "N/A"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.Location = New System.Drawing.Point(10, 80)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(56, 13)
        Me.Label87.TabIndex = 2
        Me.Label87.Text = "Location"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.Location = New System.Drawing.Point(10, 60)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(99, 13)
        Me.Label88.TabIndex = 1
        Me.Label88.Text = "Resource Group"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.Location = New System.Drawing.Point(10, 40)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(39, 13)
        Me.Label89.TabIndex = 0
        Me.Label89.Text = "Name"
        '
        'AZCGIVPanel
        '
        Me.AZCGIVPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.AZCGIVPanel.Controls.Add(Me.LabelAZCGIVDate)
        Me.AZCGIVPanel.Controls.Add(Me.Label118)
        Me.AZCGIVPanel.Controls.Add(Me.Label102)
        Me.AZCGIVPanel.Controls.Add(Me.LabelAZCGIVASS)
        Me.AZCGIVPanel.Controls.Add(Me.GALLIVID)
        Me.AZCGIVPanel.Controls.Add(Me.LinkManageIVReplica)
        Me.AZCGIVPanel.Controls.Add(Me.LinkGallIV)
        Me.AZCGIVPanel.Controls.Add(Me.LabelAZCGIVRegions)
        Me.AZCGIVPanel.Controls.Add(Me.Label98)
        Me.AZCGIVPanel.Controls.Add(Me.LabelAZCGIVProv)
        Me.AZCGIVPanel.Controls.Add(Me.Label97)
        Me.AZCGIVPanel.Controls.Add(Me.LabelAZCGIVSrcVM)
        Me.AZCGIVPanel.Controls.Add(Me.Label114)
        Me.AZCGIVPanel.Controls.Add(Me.Label115)
        Me.AZCGIVPanel.Controls.Add(Me.LabelAZCGIVName)
        Me.AZCGIVPanel.Controls.Add(Me.LabelAZCGIVloc)
        Me.AZCGIVPanel.Controls.Add(Me.LabelAZCGIVRG)
        Me.AZCGIVPanel.Controls.Add(Me.Label119)
        Me.AZCGIVPanel.Controls.Add(Me.Label120)
        Me.AZCGIVPanel.Controls.Add(Me.Label121)
        Me.AZCGIVPanel.Location = New System.Drawing.Point(370, 35)
        Me.AZCGIVPanel.Name = "AZCGIVPanel"
        Me.AZCGIVPanel.Size = New System.Drawing.Size(880, 490)
        Me.AZCGIVPanel.TabIndex = 35
        Me.AZCGIVPanel.Visible = False
        '
        'LabelAZCGIVDate
        '
        Me.LabelAZCGIVDate.AutoSize = True
        Me.LabelAZCGIVDate.Location = New System.Drawing.Point(120, 140)
        Me.LabelAZCGIVDate.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIVDate.Name = "LabelAZCGIVDate"
        Me.LabelAZCGIVDate.Size = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIVDate.TabIndex = 76
        Me.LabelAZCGIVDate.Text = "N/A"
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label118.Location = New System.Drawing.Point(10, 140)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(62, 13)
        Me.Label118.TabIndex = 75
        Me.Label118.Text = "Published"
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label102.Location = New System.Drawing.Point(420, 40)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(123, 13)
        Me.Label102.TabIndex = 74
        Me.Label102.Text = "Assigned Scale Sets"
        '
        'LabelAZCGIVASS
        '
        Me.LabelAZCGIVASS.AutoSize = True
        Me.LabelAZCGIVASS.Location = New System.Drawing.Point(420, 60)
        Me.LabelAZCGIVASS.MaximumSize = New System.Drawing.Size(280, 202)
        Me.LabelAZCGIVASS.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIVASS.Name = "LabelAZCGIVASS"
        Me.LabelAZCGIVASS.Size = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIVASS.TabIndex = 73
        Me.LabelAZCGIVASS.Text = "N/A"
        '
        'GALLIVID
        '
        Me.GALLIVID.AutoSize = True
        Me.GALLIVID.Location = New System.Drawing.Point(813, 14)
        Me.GALLIVID.MinimumSize = New System.Drawing.Size(20, 13)
        Me.GALLIVID.Name = "GALLIVID"
        Me.GALLIVID.Size = New System.Drawing.Size(55, 13)
        Me.GALLIVID.TabIndex = 71
        Me.GALLIVID.Text = "GALLIVID"
        Me.GALLIVID.Visible = False
        '
        'LinkManageIVReplica
        '
        Me.LinkManageIVReplica.AutoSize = True
        Me.LinkManageIVReplica.Location = New System.Drawing.Point(120, 160)
        Me.LinkManageIVReplica.Name = "LinkManageIVReplica"
        Me.LinkManageIVReplica.Size = New System.Drawing.Size(90, 13)
        Me.LinkManageIVReplica.TabIndex = 70
        Me.LinkManageIVReplica.TabStop = True
        Me.LinkManageIVReplica.Text = "Manage Replicas"
        '
        'LinkGallIV
        '
        Me.LinkGallIV.AutoSize = True
        Me.LinkGallIV.Location = New System.Drawing.Point(200, 10)
        Me.LinkGallIV.Name = "LinkGallIV"
        Me.LinkGallIV.Size = New System.Drawing.Size(65, 13)
        Me.LinkGallIV.TabIndex = 68
        Me.LinkGallIV.TabStop = True
        Me.LinkGallIV.Text = "View Details"
        '
        'LabelAZCGIVRegions
        '
        Me.LabelAZCGIVRegions.Location = New System.Drawing.Point(10, 180)
        Me.LabelAZCGIVRegions.MaximumSize = New System.Drawing.Size(400, 300)
        Me.LabelAZCGIVRegions.MinimumSize = New System.Drawing.Size(400, 26)
        Me.LabelAZCGIVRegions.Multiline = True
        Me.LabelAZCGIVRegions.Name = "LabelAZCGIVRegions"
        Me.LabelAZCGIVRegions.ReadOnly = True
        Me.LabelAZCGIVRegions.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.LabelAZCGIVRegions.Size = New System.Drawing.Size(400, 26)
        Me.LabelAZCGIVRegions.TabIndex = 43
        Me.LabelAZCGIVRegions.TabStop = False
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label98.Location = New System.Drawing.Point(10, 160)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(53, 13)
        Me.Label98.TabIndex = 42
        Me.Label98.Text = "Regions"
        '
        'LabelAZCGIVProv
        '
        Me.LabelAZCGIVProv.AutoSize = True
        Me.LabelAZCGIVProv.Location = New System.Drawing.Point(120, 120)
        Me.LabelAZCGIVProv.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIVProv.Name = "LabelAZCGIVProv"
        Me.LabelAZCGIVProv.Size = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIVProv.TabIndex = 40
        Me.LabelAZCGIVProv.Text = "N/A"
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label97.Location = New System.Drawing.Point(10, 120)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(100, 13)
        Me.Label97.TabIndex = 39
        Me.Label97.Text = "Provisiong State"
        '
        'LabelAZCGIVSrcVM
        '
        Me.LabelAZCGIVSrcVM.AutoSize = True
        Me.LabelAZCGIVSrcVM.Location = New System.Drawing.Point(120, 100)
        Me.LabelAZCGIVSrcVM.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIVSrcVM.Name = "LabelAZCGIVSrcVM"
        Me.LabelAZCGIVSrcVM.Size = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIVSrcVM.TabIndex = 26
        Me.LabelAZCGIVSrcVM.Text = "N/A"
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label114.Location = New System.Drawing.Point(10, 100)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(69, 13)
        Me.Label114.TabIndex = 25
        Me.Label114.Text = "Source VM"
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label115.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label115.Location = New System.Drawing.Point(5, 10)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(186, 20)
        Me.Label115.TabIndex = 24
        Me.Label115.Text = "Gallery Image Version"
        '
        'LabelAZCGIVName
        '
        Me.LabelAZCGIVName.AutoSize = True
        Me.LabelAZCGIVName.Location = New System.Drawing.Point(120, 40)
        Me.LabelAZCGIVName.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIVName.Name = "LabelAZCGIVName"
        Me.LabelAZCGIVName.Size = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIVName.TabIndex = 11
        Me.LabelAZCGIVName.Text = "N/A"
        '
        'LabelAZCGIVloc
        '
        Me.LabelAZCGIVloc.AutoSize = True
        Me.LabelAZCGIVloc.Location = New System.Drawing.Point(120, 80)
        Me.LabelAZCGIVloc.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIVloc.Name = "LabelAZCGIVloc"
        Me.LabelAZCGIVloc.Size = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIVloc.TabIndex = 10
        Me.LabelAZCGIVloc.Text = "N/A"
        '
        'LabelAZCGIVRG
        '
        Me.LabelAZCGIVRG.AutoSize = True
        Me.LabelAZCGIVRG.Location = New System.Drawing.Point(120, 60)
        Me.LabelAZCGIVRG.MinimumSize = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIVRG.Name = "LabelAZCGIVRG"
        Me.LabelAZCGIVRG.Size = New System.Drawing.Size(280, 13)
        Me.LabelAZCGIVRG.TabIndex = 6
        Me.LabelAZCGIVRG.Text = "N/A"
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label119.Location = New System.Drawing.Point(10, 80)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(56, 13)
        Me.Label119.TabIndex = 2
        Me.Label119.Text = "Location"
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label120.Location = New System.Drawing.Point(10, 60)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(99, 13)
        Me.Label120.TabIndex = 1
        Me.Label120.Text = "Resource Group"
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label121.Location = New System.Drawing.Point(10, 40)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(39, 13)
        Me.Label121.TabIndex = 0
        Me.Label121.Text = "Name"
        '
        'PicTimer
        '
        Me.PicTimer.ErrorImage = CType(resources.GetObject("PicTimer.ErrorImage"), System.Drawing.Image)
        Me.PicTimer.Image = CType(resources.GetObject("PicTimer.Image"), System.Drawing.Image)
        Me.PicTimer.InitialImage = CType(resources.GetObject("PicTimer.InitialImage"), System.Drawing.Image)
        Me.PicTimer.Location = New System.Drawing.Point(1165, 542)
        Me.PicTimer.Name = "PicTimer"
        Me.PicTimer.Size = New System.Drawing.Size(16, 16)
        Me.PicTimer.TabIndex = 37
        Me.PicTimer.TabStop = False
        Me.PicTimer.Visible = False
        '
        'UMIPanel
        '
        Me.UMIPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UMIPanel.Controls.Add(Me.UMIScaleSets)
        Me.UMIPanel.Controls.Add(Me.Label123)
        Me.UMIPanel.Controls.Add(Me.UMIID)
        Me.UMIPanel.Controls.Add(Me.LinkUMI)
        Me.UMIPanel.Controls.Add(Me.UMIObjectID)
        Me.UMIPanel.Controls.Add(Me.Label122)
        Me.UMIPanel.Controls.Add(Me.UMIAppID)
        Me.UMIPanel.Controls.Add(Me.Label128)
        Me.UMIPanel.Controls.Add(Me.Label129)
        Me.UMIPanel.Controls.Add(Me.UMIName)
        Me.UMIPanel.Controls.Add(Me.Label133)
        Me.UMIPanel.Location = New System.Drawing.Point(370, 35)
        Me.UMIPanel.Name = "UMIPanel"
        Me.UMIPanel.Size = New System.Drawing.Size(880, 490)
        Me.UMIPanel.TabIndex = 38
        Me.UMIPanel.Visible = False
        '
        'UMIScaleSets
        '
        Me.UMIScaleSets.Location = New System.Drawing.Point(10, 130)
        Me.UMIScaleSets.MaximumSize = New System.Drawing.Size(400, 300)
        Me.UMIScaleSets.MinimumSize = New System.Drawing.Size(200, 26)
        Me.UMIScaleSets.Multiline = True
        Me.UMIScaleSets.Name = "UMIScaleSets"
        Me.UMIScaleSets.ReadOnly = True
        Me.UMIScaleSets.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.UMIScaleSets.Size = New System.Drawing.Size(200, 26)
        Me.UMIScaleSets.TabIndex = 73
        Me.UMIScaleSets.TabStop = False
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label123.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label123.Location = New System.Drawing.Point(5, 105)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(175, 20)
        Me.Label123.TabIndex = 70
        Me.Label123.Text = "Assigned Scale Sets"
        '
        'UMIID
        '
        Me.UMIID.AutoSize = True
        Me.UMIID.Location = New System.Drawing.Point(834, 10)
        Me.UMIID.MinimumSize = New System.Drawing.Size(20, 13)
        Me.UMIID.Name = "UMIID"
        Me.UMIID.Size = New System.Drawing.Size(38, 13)
        Me.UMIID.TabIndex = 69
        Me.UMIID.Text = "UMIID"
        Me.UMIID.Visible = False
        '
        'LinkUMI
        '
        Me.LinkUMI.AutoSize = True
        Me.LinkUMI.Location = New System.Drawing.Point(205, 15)
        Me.LinkUMI.Name = "LinkUMI"
        Me.LinkUMI.Size = New System.Drawing.Size(65, 13)
        Me.LinkUMI.TabIndex = 68
        Me.LinkUMI.TabStop = True
        Me.LinkUMI.Text = "View Details"
        '
        'UMIObjectID
        '
        Me.UMIObjectID.AutoSize = True
        Me.UMIObjectID.Location = New System.Drawing.Point(120, 80)
        Me.UMIObjectID.MinimumSize = New System.Drawing.Size(280, 13)
        Me.UMIObjectID.Name = "UMIObjectID"
        Me.UMIObjectID.Size = New System.Drawing.Size(280, 13)
        Me.UMIObjectID.TabIndex = 34
        Me.UMIObjectID.Text = "N/A"
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label122.Location = New System.Drawing.Point(10, 80)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(61, 13)
        Me.Label122.TabIndex = 33
        Me.Label122.Text = "Object ID"
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label128.Location = New System.Drawing.Point(10, 60)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(46, 13)
        Me.Label128.TabIndex = 25
        Me.Label128.Text = "App ID"
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label129.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label129.Location = New System.Drawing.Point(5, 10)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(191, 20)
        Me.Label129.TabIndex = 24
        Me.Label129.Text = "User Managed Identity"
        '
        'UMIName
        '
        Me.UMIName.AutoSize = True
        Me.UMIName.Location = New System.Drawing.Point(120, 40)
        Me.UMIName.MinimumSize = New System.Drawing.Size(280, 13)
        Me.UMIName.Name = "UMIName"
        Me.UMIName.Size = New System.Drawing.Size(280, 13)
        Me.UMIName.TabIndex = 11
        Me.UMIName.Text = "N/A"
        '
        'Label133
        '
        Me.Label133.AutoSize = True
        Me.Label133.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label133.Location = New System.Drawing.Point(10, 40)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(39, 13)
        Me.Label133.TabIndex = 0
        Me.Label133.Text = "Name"
        '
        'UMIContextMenu
        '
        Me.UMIContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteAVDManage})
        Me.UMIContextMenu.Name = "ServPrinceContextMenu"
        Me.UMIContextMenu.Size = New System.Drawing.Size(176, 26)
        '
        'DeleteAVDManage
        '
        Me.DeleteAVDManage.Name = "DeleteAVDManage"
        Me.DeleteAVDManage.Size = New System.Drawing.Size(175, 22)
        Me.DeleteAVDManage.Text = "Delete AVDManage"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1264, 761)
        Me.Controls.Add(Me.PicTimer)
        Me.Controls.Add(Me.LICStatus)
        Me.Controls.Add(Me.AppVersion)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.ButtonRefresh)
        Me.Controls.Add(Me.DGJob)
        Me.Controls.Add(Me.UserID)
        Me.Controls.Add(Me.AZTreeView)
        Me.Controls.Add(Me.ConfigPanel)
        Me.Controls.Add(Me.AutoMatePanel)
        Me.Controls.Add(Me.AZCGIVPanel)
        Me.Controls.Add(Me.AZCGIDPanel)
        Me.Controls.Add(Me.AZCGPanel)
        Me.Controls.Add(Me.SnapshotPanel)
        Me.Controls.Add(Me.ImagePanel)
        Me.Controls.Add(Me.UMIPanel)
        Me.Controls.Add(Me.ServPrincePanel)
        Me.Controls.Add(Me.BasePanel)
        Me.Controls.Add(Me.RBACPanel)
        Me.Controls.Add(Me.VSSPanel)
        Me.Controls.Add(Me.VMPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "AVDManage"
        Me.VMContextMenu.ResumeLayout(False)
        Me.ImageContextMenu.ResumeLayout(False)
        Me.SnapshotContextMenu.ResumeLayout(False)
        Me.VMPanel.ResumeLayout(False)
        Me.VMPanel.PerformLayout()
        Me.VirtMContextMenu.ResumeLayout(False)
        Me.ConfigPanel.ResumeLayout(False)
        Me.ConfigPanel.PerformLayout()
        Me.SnapshotPanel.ResumeLayout(False)
        Me.SnapshotPanel.PerformLayout()
        Me.ImagePanel.ResumeLayout(False)
        Me.ImagePanel.PerformLayout()
        Me.BasePanel.ResumeLayout(False)
        Me.BasePanel.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ServPrincePanel.ResumeLayout(False)
        Me.ServPrincePanel.PerformLayout()
        CType(Me.DGJob, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JobContextMenu.ResumeLayout(False)
        Me.VSSContextMenu.ResumeLayout(False)
        Me.SSContextMenu.ResumeLayout(False)
        Me.VSSPanel.ResumeLayout(False)
        Me.VSSPanel.PerformLayout()
        CType(Me.VSSInstanceGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSVMContextMenu.ResumeLayout(False)
        Me.AutoMatePanel.ResumeLayout(False)
        Me.AutoMatePanel.PerformLayout()
        CType(Me.AutoAccRunBooks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AutoAccJobs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AutoMateContextMenu.ResumeLayout(False)
        Me.AutoNodeMenuStrip.ResumeLayout(False)
        Me.AutoContextStrip.ResumeLayout(False)
        Me.ServPContextMenu.ResumeLayout(False)
        Me.ServPrinceContextMenu.ResumeLayout(False)
        Me.AzureMenuStrip.ResumeLayout(False)
        Me.RBACPanel.ResumeLayout(False)
        Me.RBACPanel.PerformLayout()
        Me.AutoRBContextMenu.ResumeLayout(False)
        Me.MasterNodeContextMenu.ResumeLayout(False)
        Me.AZGalleryContextMenu.ResumeLayout(False)
        Me.AZGallImageDefContextMenu.ResumeLayout(False)
        Me.AZGallImageVerContextMenu.ResumeLayout(False)
        Me.AZCGPanel.ResumeLayout(False)
        Me.AZCGPanel.PerformLayout()
        Me.AZCGIDPanel.ResumeLayout(False)
        Me.AZCGIDPanel.PerformLayout()
        Me.AZCGIVPanel.ResumeLayout(False)
        Me.AZCGIVPanel.PerformLayout()
        CType(Me.PicTimer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UMIPanel.ResumeLayout(False)
        Me.UMIPanel.PerformLayout()
        Me.UMIContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
