<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormRestoreSnapshot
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRestoreSnapshot))
        Me.RestoreCancel = New System.Windows.Forms.Button()
        Me.RestoreOK = New System.Windows.Forms.Button()
        Me.VMDiskStorage = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RSnapshotName = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'RestoreCancel
        '
        Me.RestoreCancel.Location = New System.Drawing.Point(321, 117)
        Me.RestoreCancel.Name = "RestoreCancel"
        Me.RestoreCancel.Size = New System.Drawing.Size(56, 22)
        Me.RestoreCancel.TabIndex = 16
        Me.RestoreCancel.Text = "Cancel"
        Me.RestoreCancel.UseVisualStyleBackColor = True
        '
        'RestoreOK
        '
        Me.RestoreOK.Location = New System.Drawing.Point(259, 117)
        Me.RestoreOK.Name = "RestoreOK"
        Me.RestoreOK.Size = New System.Drawing.Size(56, 22)
        Me.RestoreOK.TabIndex = 15
        Me.RestoreOK.Text = "OK"
        Me.RestoreOK.UseVisualStyleBackColor = True
        '
        'VMDiskStorage
        '
        Me.VMDiskStorage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VMDiskStorage.FormattingEnabled = True
        Me.VMDiskStorage.Items.AddRange(New Object() {"Standard_LRS", "StandardSSD_LRS", "Premium_LRS"})
        Me.VMDiskStorage.Location = New System.Drawing.Point(7, 86)
        Me.VMDiskStorage.Name = "VMDiskStorage"
        Me.VMDiskStorage.Size = New System.Drawing.Size(370, 21)
        Me.VMDiskStorage.TabIndex = 14
        Me.VMDiskStorage.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Storage Type"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Name"
        '
        'RSnapshotName
        '
        Me.RSnapshotName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RSnapshotName.FormattingEnabled = True
        Me.RSnapshotName.Location = New System.Drawing.Point(7, 41)
        Me.RSnapshotName.Name = "RSnapshotName"
        Me.RSnapshotName.Size = New System.Drawing.Size(370, 21)
        Me.RSnapshotName.TabIndex = 17
        Me.RSnapshotName.TabStop = False
        '
        'FormRestoreSnapshot
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 161)
        Me.Controls.Add(Me.RSnapshotName)
        Me.Controls.Add(Me.RestoreCancel)
        Me.Controls.Add(Me.RestoreOK)
        Me.Controls.Add(Me.VMDiskStorage)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormRestoreSnapshot"
        Me.Text = "Restore Snapshot"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RestoreCancel As System.Windows.Forms.Button
    Friend WithEvents RestoreOK As System.Windows.Forms.Button
    Friend WithEvents VMDiskStorage As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RSnapshotName As System.Windows.Forms.ComboBox
End Class
