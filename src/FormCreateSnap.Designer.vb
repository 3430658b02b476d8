<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormCreateSnap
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormCreateSnap))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SnapName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SnapStorage = New System.Windows.Forms.ComboBox()
        Me.SnapOK = New System.Windows.Forms.Button()
        Me.SnapCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name"
        '
        'SnapName
        '
        Me.SnapName.Location = New System.Drawing.Point(10, 30)
        Me.SnapName.MaxLength = 80
        Me.SnapName.Name = "SnapName"
        Me.SnapName.Size = New System.Drawing.Size(370, 20)
        Me.SnapName.TabIndex = 1
        Me.SnapName.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Storage Type"
        '
        'SnapStorage
        '
        Me.SnapStorage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SnapStorage.FormattingEnabled = True
        Me.SnapStorage.Items.AddRange(New Object() {"Standard_LRS", "Premium_LRS", "Standard_ZRS"})
        Me.SnapStorage.Location = New System.Drawing.Point(10, 75)
        Me.SnapStorage.Name = "SnapStorage"
        Me.SnapStorage.Size = New System.Drawing.Size(370, 21)
        Me.SnapStorage.TabIndex = 3
        Me.SnapStorage.TabStop = False
        '
        'SnapOK
        '
        Me.SnapOK.Location = New System.Drawing.Point(262, 106)
        Me.SnapOK.Name = "SnapOK"
        Me.SnapOK.Size = New System.Drawing.Size(56, 22)
        Me.SnapOK.TabIndex = 4
        Me.SnapOK.Text = "OK"
        Me.SnapOK.UseVisualStyleBackColor = True
        '
        'SnapCancel
        '
        Me.SnapCancel.Location = New System.Drawing.Point(324, 106)
        Me.SnapCancel.Name = "SnapCancel"
        Me.SnapCancel.Size = New System.Drawing.Size(56, 22)
        Me.SnapCancel.TabIndex = 5
        Me.SnapCancel.Text = "Cancel"
        Me.SnapCancel.UseVisualStyleBackColor = True
        '
        'FormCreateSnap
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 136)
        Me.Controls.Add(Me.SnapCancel)
        Me.Controls.Add(Me.SnapOK)
        Me.Controls.Add(Me.SnapStorage)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.SnapName)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormCreateSnap"
        Me.ShowInTaskbar = False
        Me.Text = "Create Snapshot"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SnapName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SnapStorage As System.Windows.Forms.ComboBox
    Friend WithEvents SnapOK As System.Windows.Forms.Button
    Friend WithEvents SnapCancel As System.Windows.Forms.Button
End Class
