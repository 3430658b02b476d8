<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAZGallery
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormAZGallery))
        Me.NewAZGallLoc = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NewAZGallRG = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NewAZGallName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NewAZGallDesc = New System.Windows.Forms.TextBox()
        Me.NewAZGallCancel = New System.Windows.Forms.Button()
        Me.NewAZGallOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'NewAZGallLoc
        '
        Me.NewAZGallLoc.Enabled = False
        Me.NewAZGallLoc.Location = New System.Drawing.Point(125, 35)
        Me.NewAZGallLoc.MaxLength = 80
        Me.NewAZGallLoc.Name = "NewAZGallLoc"
        Me.NewAZGallLoc.Size = New System.Drawing.Size(304, 20)
        Me.NewAZGallLoc.TabIndex = 9
        Me.NewAZGallLoc.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Location"
        '
        'NewAZGallRG
        '
        Me.NewAZGallRG.Enabled = False
        Me.NewAZGallRG.Location = New System.Drawing.Point(125, 10)
        Me.NewAZGallRG.MaxLength = 80
        Me.NewAZGallRG.Name = "NewAZGallRG"
        Me.NewAZGallRG.Size = New System.Drawing.Size(304, 20)
        Me.NewAZGallRG.TabIndex = 7
        Me.NewAZGallRG.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Resource Group"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Gallery Name"
        '
        'NewAZGallName
        '
        Me.NewAZGallName.Location = New System.Drawing.Point(125, 60)
        Me.NewAZGallName.MaxLength = 80
        Me.NewAZGallName.Name = "NewAZGallName"
        Me.NewAZGallName.Size = New System.Drawing.Size(304, 20)
        Me.NewAZGallName.TabIndex = 11
        Me.NewAZGallName.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 85)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Description"
        '
        'NewAZGallDesc
        '
        Me.NewAZGallDesc.Location = New System.Drawing.Point(125, 85)
        Me.NewAZGallDesc.MaxLength = 80
        Me.NewAZGallDesc.Name = "NewAZGallDesc"
        Me.NewAZGallDesc.Size = New System.Drawing.Size(304, 20)
        Me.NewAZGallDesc.TabIndex = 13
        Me.NewAZGallDesc.TabStop = False
        Me.NewAZGallDesc.Text = "Created by AVDManage Plus"
        '
        'NewAZGallCancel
        '
        Me.NewAZGallCancel.Location = New System.Drawing.Point(354, 110)
        Me.NewAZGallCancel.Name = "NewAZGallCancel"
        Me.NewAZGallCancel.Size = New System.Drawing.Size(75, 23)
        Me.NewAZGallCancel.TabIndex = 15
        Me.NewAZGallCancel.Text = "Cancel"
        Me.NewAZGallCancel.UseVisualStyleBackColor = True
        '
        'NewAZGallOK
        '
        Me.NewAZGallOK.Location = New System.Drawing.Point(273, 110)
        Me.NewAZGallOK.Name = "NewAZGallOK"
        Me.NewAZGallOK.Size = New System.Drawing.Size(75, 23)
        Me.NewAZGallOK.TabIndex = 14
        Me.NewAZGallOK.Text = "OK"
        Me.NewAZGallOK.UseVisualStyleBackColor = True
        '
        'FormAZGallery
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 141)
        Me.Controls.Add(Me.NewAZGallCancel)
        Me.Controls.Add(Me.NewAZGallOK)
        Me.Controls.Add(Me.NewAZGallDesc)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.NewAZGallName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NewAZGallLoc)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.NewAZGallRG)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormAZGallery"
        Me.Text = "Create Compute Gallery"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NewAZGallLoc As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents NewAZGallRG As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents NewAZGallName As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents NewAZGallDesc As TextBox
    Friend WithEvents NewAZGallCancel As Button
    Friend WithEvents NewAZGallOK As Button
End Class
