<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCreateAZImageVersion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormCreateAZImageVersion))
        Me.NewAZIVLoc = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NewAZIVRG = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.NewAZIVGallName = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NewAZIVImageDef = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NewAZIVReplica = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NewAZGallCancel = New System.Windows.Forms.Button()
        Me.NewAZGallOK = New System.Windows.Forms.Button()
        Me.NewAZIVDelete = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.NewAZIVImageVer = New System.Windows.Forms.MaskedTextBox()
        Me.NewAZIVImageDefState = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.NewAZIVStorage = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.NewAZIVImageComment = New System.Windows.Forms.Label()
        CType(Me.NewAZIVReplica, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NewAZIVLoc
        '
        Me.NewAZIVLoc.Enabled = False
        Me.NewAZIVLoc.Location = New System.Drawing.Point(125, 35)
        Me.NewAZIVLoc.MaxLength = 80
        Me.NewAZIVLoc.Name = "NewAZIVLoc"
        Me.NewAZIVLoc.Size = New System.Drawing.Size(304, 20)
        Me.NewAZIVLoc.TabIndex = 23
        Me.NewAZIVLoc.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Location"
        '
        'NewAZIVRG
        '
        Me.NewAZIVRG.Enabled = False
        Me.NewAZIVRG.Location = New System.Drawing.Point(125, 10)
        Me.NewAZIVRG.MaxLength = 80
        Me.NewAZIVRG.Name = "NewAZIVRG"
        Me.NewAZIVRG.Size = New System.Drawing.Size(304, 20)
        Me.NewAZIVRG.TabIndex = 21
        Me.NewAZIVRG.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Resource Group"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 13)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "Gallery Name"
        '
        'NewAZIVGallName
        '
        Me.NewAZIVGallName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewAZIVGallName.FormattingEnabled = True
        Me.NewAZIVGallName.Location = New System.Drawing.Point(125, 60)
        Me.NewAZIVGallName.Name = "NewAZIVGallName"
        Me.NewAZIVGallName.Size = New System.Drawing.Size(304, 21)
        Me.NewAZIVGallName.TabIndex = 32
        Me.NewAZIVGallName.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 85)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Image Definition"
        '
        'NewAZIVImageDef
        '
        Me.NewAZIVImageDef.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewAZIVImageDef.FormattingEnabled = True
        Me.NewAZIVImageDef.Location = New System.Drawing.Point(125, 85)
        Me.NewAZIVImageDef.Name = "NewAZIVImageDef"
        Me.NewAZIVImageDef.Size = New System.Drawing.Size(304, 21)
        Me.NewAZIVImageDef.TabIndex = 34
        Me.NewAZIVImageDef.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 135)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 13)
        Me.Label4.TabIndex = 36
        Me.Label4.Text = "Image Version"
        '
        'NewAZIVReplica
        '
        Me.NewAZIVReplica.Location = New System.Drawing.Point(125, 185)
        Me.NewAZIVReplica.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.NewAZIVReplica.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NewAZIVReplica.Name = "NewAZIVReplica"
        Me.NewAZIVReplica.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NewAZIVReplica.Size = New System.Drawing.Size(60, 20)
        Me.NewAZIVReplica.TabIndex = 38
        Me.NewAZIVReplica.TabStop = False
        Me.NewAZIVReplica.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 185)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 13)
        Me.Label5.TabIndex = 39
        Me.Label5.Text = "Replicas"
        '
        'NewAZGallCancel
        '
        Me.NewAZGallCancel.Location = New System.Drawing.Point(355, 250)
        Me.NewAZGallCancel.Name = "NewAZGallCancel"
        Me.NewAZGallCancel.Size = New System.Drawing.Size(75, 23)
        Me.NewAZGallCancel.TabIndex = 41
        Me.NewAZGallCancel.Text = "Cancel"
        Me.NewAZGallCancel.UseVisualStyleBackColor = True
        '
        'NewAZGallOK
        '
        Me.NewAZGallOK.Location = New System.Drawing.Point(275, 250)
        Me.NewAZGallOK.Name = "NewAZGallOK"
        Me.NewAZGallOK.Size = New System.Drawing.Size(75, 23)
        Me.NewAZGallOK.TabIndex = 40
        Me.NewAZGallOK.Text = "OK"
        Me.NewAZGallOK.UseVisualStyleBackColor = True
        '
        'NewAZIVDelete
        '
        Me.NewAZIVDelete.AutoSize = True
        Me.NewAZIVDelete.Location = New System.Drawing.Point(125, 210)
        Me.NewAZIVDelete.Name = "NewAZIVDelete"
        Me.NewAZIVDelete.Size = New System.Drawing.Size(15, 14)
        Me.NewAZIVDelete.TabIndex = 42
        Me.NewAZIVDelete.TabStop = False
        Me.NewAZIVDelete.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(5, 210)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(94, 13)
        Me.Label7.TabIndex = 43
        Me.Label7.Text = "Delete Source VM"
        '
        'NewAZIVImageVer
        '
        Me.NewAZIVImageVer.Enabled = False
        Me.NewAZIVImageVer.Location = New System.Drawing.Point(125, 135)
        Me.NewAZIVImageVer.Mask = "0000.0000.0000"
        Me.NewAZIVImageVer.Name = "NewAZIVImageVer"
        Me.NewAZIVImageVer.Size = New System.Drawing.Size(304, 20)
        Me.NewAZIVImageVer.TabIndex = 44
        '
        'NewAZIVImageDefState
        '
        Me.NewAZIVImageDefState.Enabled = False
        Me.NewAZIVImageDefState.Location = New System.Drawing.Point(125, 110)
        Me.NewAZIVImageDefState.MaxLength = 80
        Me.NewAZIVImageDefState.Name = "NewAZIVImageDefState"
        Me.NewAZIVImageDefState.Size = New System.Drawing.Size(304, 20)
        Me.NewAZIVImageDefState.TabIndex = 46
        Me.NewAZIVImageDefState.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(5, 110)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(32, 13)
        Me.Label8.TabIndex = 45
        Me.Label8.Text = "State"
        '
        'NewAZIVStorage
        '
        Me.NewAZIVStorage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewAZIVStorage.FormattingEnabled = True
        Me.NewAZIVStorage.Items.AddRange(New Object() {"Standard_LRS", "Premium_LRS", "Standard_ZRS"})
        Me.NewAZIVStorage.Location = New System.Drawing.Point(125, 160)
        Me.NewAZIVStorage.Name = "NewAZIVStorage"
        Me.NewAZIVStorage.Size = New System.Drawing.Size(304, 21)
        Me.NewAZIVStorage.TabIndex = 48
        Me.NewAZIVStorage.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(5, 160)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 13)
        Me.Label9.TabIndex = 47
        Me.Label9.Text = "Storage Type"
        '
        'NewAZIVImageComment
        '
        Me.NewAZIVImageComment.AutoSize = True
        Me.NewAZIVImageComment.Location = New System.Drawing.Point(5, 230)
        Me.NewAZIVImageComment.MinimumSize = New System.Drawing.Size(420, 13)
        Me.NewAZIVImageComment.Name = "NewAZIVImageComment"
        Me.NewAZIVImageComment.Size = New System.Drawing.Size(420, 13)
        Me.NewAZIVImageComment.TabIndex = 49
        Me.NewAZIVImageComment.Text = "Comment"
        Me.NewAZIVImageComment.Visible = False
        '
        'FormCreateAZImageVersion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 276)
        Me.Controls.Add(Me.NewAZIVImageComment)
        Me.Controls.Add(Me.NewAZIVStorage)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.NewAZIVImageDefState)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.NewAZIVImageVer)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.NewAZIVDelete)
        Me.Controls.Add(Me.NewAZGallCancel)
        Me.Controls.Add(Me.NewAZGallOK)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.NewAZIVReplica)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NewAZIVImageDef)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.NewAZIVGallName)
        Me.Controls.Add(Me.NewAZIVLoc)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.NewAZIVRG)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormCreateAZImageVersion"
        Me.Text = "Create Image Version"
        CType(Me.NewAZIVReplica, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NewAZIVLoc As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents NewAZIVRG As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents NewAZIVGallName As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents NewAZIVImageDef As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents NewAZIVReplica As NumericUpDown
    Friend WithEvents Label5 As Label
    Friend WithEvents NewAZGallCancel As Button
    Friend WithEvents NewAZGallOK As Button
    Friend WithEvents NewAZIVDelete As CheckBox
    Friend WithEvents Label7 As Label
    Friend WithEvents NewAZIVImageVer As MaskedTextBox
    Friend WithEvents NewAZIVImageDefState As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents NewAZIVStorage As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents NewAZIVImageComment As Label
End Class
