<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAZImageDefinition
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormAZImageDefinition))
        Me.NewAZGallCancel = New System.Windows.Forms.Button()
        Me.NewAZGallOK = New System.Windows.Forms.Button()
        Me.NewAZIDDesc = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NewAZIDGallName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NewAZIDLoc = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NewAZIDRG = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NewAZIDName = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NewAZIDOsState = New System.Windows.Forms.ComboBox()
        Me.NewAZIDSecType = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.NewAZIDPublisher = New System.Windows.Forms.TextBox()
        Me.Plan = New System.Windows.Forms.Label()
        Me.NewAZIDOffer = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.NewAZIDSKU = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'NewAZGallCancel
        '
        Me.NewAZGallCancel.Location = New System.Drawing.Point(354, 265)
        Me.NewAZGallCancel.Name = "NewAZGallCancel"
        Me.NewAZGallCancel.Size = New System.Drawing.Size(75, 23)
        Me.NewAZGallCancel.TabIndex = 25
        Me.NewAZGallCancel.Text = "Cancel"
        Me.NewAZGallCancel.UseVisualStyleBackColor = True
        '
        'NewAZGallOK
        '
        Me.NewAZGallOK.Location = New System.Drawing.Point(273, 265)
        Me.NewAZGallOK.Name = "NewAZGallOK"
        Me.NewAZGallOK.Size = New System.Drawing.Size(75, 23)
        Me.NewAZGallOK.TabIndex = 24
        Me.NewAZGallOK.Text = "OK"
        Me.NewAZGallOK.UseVisualStyleBackColor = True
        '
        'NewAZIDDesc
        '
        Me.NewAZIDDesc.Location = New System.Drawing.Point(125, 110)
        Me.NewAZIDDesc.MaxLength = 80
        Me.NewAZIDDesc.Name = "NewAZIDDesc"
        Me.NewAZIDDesc.Size = New System.Drawing.Size(304, 20)
        Me.NewAZIDDesc.TabIndex = 2
        Me.NewAZIDDesc.TabStop = False
        Me.NewAZIDDesc.Text = "Created by AVDManage Plus"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 110)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Description"
        '
        'NewAZIDGallName
        '
        Me.NewAZIDGallName.Enabled = False
        Me.NewAZIDGallName.Location = New System.Drawing.Point(125, 60)
        Me.NewAZIDGallName.MaxLength = 80
        Me.NewAZIDGallName.Name = "NewAZIDGallName"
        Me.NewAZIDGallName.Size = New System.Drawing.Size(304, 20)
        Me.NewAZIDGallName.TabIndex = 21
        Me.NewAZIDGallName.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Gallery Name"
        '
        'NewAZIDLoc
        '
        Me.NewAZIDLoc.Enabled = False
        Me.NewAZIDLoc.Location = New System.Drawing.Point(125, 35)
        Me.NewAZIDLoc.MaxLength = 80
        Me.NewAZIDLoc.Name = "NewAZIDLoc"
        Me.NewAZIDLoc.Size = New System.Drawing.Size(304, 20)
        Me.NewAZIDLoc.TabIndex = 19
        Me.NewAZIDLoc.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Location"
        '
        'NewAZIDRG
        '
        Me.NewAZIDRG.Enabled = False
        Me.NewAZIDRG.Location = New System.Drawing.Point(125, 10)
        Me.NewAZIDRG.MaxLength = 80
        Me.NewAZIDRG.Name = "NewAZIDRG"
        Me.NewAZIDRG.Size = New System.Drawing.Size(304, 20)
        Me.NewAZIDRG.TabIndex = 17
        Me.NewAZIDRG.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Resource Group"
        '
        'NewAZIDName
        '
        Me.NewAZIDName.Location = New System.Drawing.Point(125, 85)
        Me.NewAZIDName.MaxLength = 80
        Me.NewAZIDName.Name = "NewAZIDName"
        Me.NewAZIDName.Size = New System.Drawing.Size(304, 20)
        Me.NewAZIDName.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 85)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Name"
        '
        'NewAZIDOsState
        '
        Me.NewAZIDOsState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewAZIDOsState.FormattingEnabled = True
        Me.NewAZIDOsState.Items.AddRange(New Object() {"generalized", "specialized"})
        Me.NewAZIDOsState.Location = New System.Drawing.Point(125, 210)
        Me.NewAZIDOsState.Name = "NewAZIDOsState"
        Me.NewAZIDOsState.Size = New System.Drawing.Size(304, 21)
        Me.NewAZIDOsState.TabIndex = 34
        Me.NewAZIDOsState.TabStop = False
        '
        'NewAZIDSecType
        '
        Me.NewAZIDSecType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewAZIDSecType.FormattingEnabled = True
        Me.NewAZIDSecType.Items.AddRange(New Object() {"Standard", "TrustedLaunch"})
        Me.NewAZIDSecType.Location = New System.Drawing.Point(125, 235)
        Me.NewAZIDSecType.Name = "NewAZIDSecType"
        Me.NewAZIDSecType.Size = New System.Drawing.Size(304, 21)
        Me.NewAZIDSecType.TabIndex = 35
        Me.NewAZIDSecType.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(5, 210)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(50, 13)
        Me.Label9.TabIndex = 36
        Me.Label9.Text = "OS State"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(5, 235)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 13)
        Me.Label10.TabIndex = 37
        Me.Label10.Text = "Security Type"
        '
        'NewAZIDPublisher
        '
        Me.NewAZIDPublisher.Location = New System.Drawing.Point(125, 135)
        Me.NewAZIDPublisher.MaxLength = 80
        Me.NewAZIDPublisher.Name = "NewAZIDPublisher"
        Me.NewAZIDPublisher.Size = New System.Drawing.Size(304, 20)
        Me.NewAZIDPublisher.TabIndex = 3
        '
        'Plan
        '
        Me.Plan.AutoSize = True
        Me.Plan.Location = New System.Drawing.Point(5, 135)
        Me.Plan.Name = "Plan"
        Me.Plan.Size = New System.Drawing.Size(50, 13)
        Me.Plan.TabIndex = 38
        Me.Plan.Text = "Publisher"
        '
        'NewAZIDOffer
        '
        Me.NewAZIDOffer.Location = New System.Drawing.Point(125, 160)
        Me.NewAZIDOffer.MaxLength = 80
        Me.NewAZIDOffer.Name = "NewAZIDOffer"
        Me.NewAZIDOffer.Size = New System.Drawing.Size(304, 20)
        Me.NewAZIDOffer.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(5, 160)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(30, 13)
        Me.Label11.TabIndex = 40
        Me.Label11.Text = "Offer"
        '
        'NewAZIDSKU
        '
        Me.NewAZIDSKU.Location = New System.Drawing.Point(125, 185)
        Me.NewAZIDSKU.MaxLength = 80
        Me.NewAZIDSKU.Name = "NewAZIDSKU"
        Me.NewAZIDSKU.Size = New System.Drawing.Size(304, 20)
        Me.NewAZIDSKU.TabIndex = 5
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(5, 185)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(29, 13)
        Me.Label12.TabIndex = 42
        Me.Label12.Text = "SKU"
        '
        'FormAZImageDefinition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 292)
        Me.Controls.Add(Me.NewAZIDSKU)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.NewAZIDOffer)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.NewAZIDPublisher)
        Me.Controls.Add(Me.Plan)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.NewAZIDSecType)
        Me.Controls.Add(Me.NewAZIDOsState)
        Me.Controls.Add(Me.NewAZIDName)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.NewAZGallCancel)
        Me.Controls.Add(Me.NewAZGallOK)
        Me.Controls.Add(Me.NewAZIDDesc)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.NewAZIDGallName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NewAZIDLoc)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.NewAZIDRG)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormAZImageDefinition"
        Me.Text = "Create Image Definition"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NewAZGallCancel As Button
    Friend WithEvents NewAZGallOK As Button
    Friend WithEvents NewAZIDDesc As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents NewAZIDGallName As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents NewAZIDLoc As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents NewAZIDRG As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents NewAZIDName As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents NewAZIDOsState As ComboBox
    Friend WithEvents NewAZIDSecType As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents NewAZIDPublisher As TextBox
    Friend WithEvents Plan As Label
    Friend WithEvents NewAZIDOffer As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents NewAZIDSKU As TextBox
    Friend WithEvents Label12 As Label
End Class
