<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormCreateImage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormCreateImage))
        Me.ImageCancel = New System.Windows.Forms.Button()
        Me.ImageOK = New System.Windows.Forms.Button()
        Me.ImageStorage = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ImageName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ImageDeleteVM = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'ImageCancel
        '
        Me.ImageCancel.Location = New System.Drawing.Point(321, 130)
        Me.ImageCancel.Name = "ImageCancel"
        Me.ImageCancel.Size = New System.Drawing.Size(56, 22)
        Me.ImageCancel.TabIndex = 11
        Me.ImageCancel.Text = "Cancel"
        Me.ImageCancel.UseVisualStyleBackColor = True
        '
        'ImageOK
        '
        Me.ImageOK.Location = New System.Drawing.Point(259, 130)
        Me.ImageOK.Name = "ImageOK"
        Me.ImageOK.Size = New System.Drawing.Size(56, 22)
        Me.ImageOK.TabIndex = 10
        Me.ImageOK.Text = "OK"
        Me.ImageOK.UseVisualStyleBackColor = True
        '
        'ImageStorage
        '
        Me.ImageStorage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ImageStorage.FormattingEnabled = True
        Me.ImageStorage.Items.AddRange(New Object() {"Standard_LRS", "Premium_LRS"})
        Me.ImageStorage.Location = New System.Drawing.Point(10, 75)
        Me.ImageStorage.Name = "ImageStorage"
        Me.ImageStorage.Size = New System.Drawing.Size(370, 21)
        Me.ImageStorage.TabIndex = 9
        Me.ImageStorage.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Storage Type"
        '
        'ImageName
        '
        Me.ImageName.Location = New System.Drawing.Point(10, 30)
        Me.ImageName.MaxLength = 80
        Me.ImageName.Name = "ImageName"
        Me.ImageName.Size = New System.Drawing.Size(370, 20)
        Me.ImageName.TabIndex = 7
        Me.ImageName.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Name"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(10, 105)
        Me.Label3.MinimumSize = New System.Drawing.Size(350, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(370, 26)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Ensure that you have taken a snapshot of the Master VM and run sysprep."
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 140)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(94, 13)
        Me.Label7.TabIndex = 45
        Me.Label7.Text = "Delete Source VM"
        '
        'ImageDeleteVM
        '
        Me.ImageDeleteVM.AutoSize = True
        Me.ImageDeleteVM.Location = New System.Drawing.Point(130, 140)
        Me.ImageDeleteVM.Name = "ImageDeleteVM"
        Me.ImageDeleteVM.Size = New System.Drawing.Size(15, 14)
        Me.ImageDeleteVM.TabIndex = 44
        Me.ImageDeleteVM.TabStop = False
        Me.ImageDeleteVM.UseVisualStyleBackColor = True
        '
        'FormCreateImage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 161)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ImageDeleteVM)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ImageCancel)
        Me.Controls.Add(Me.ImageOK)
        Me.Controls.Add(Me.ImageStorage)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ImageName)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormCreateImage"
        Me.ShowInTaskbar = False
        Me.Text = "Create Image"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageCancel As System.Windows.Forms.Button
    Friend WithEvents ImageOK As System.Windows.Forms.Button
    Friend WithEvents ImageStorage As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ImageName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ImageDeleteVM As CheckBox
End Class
