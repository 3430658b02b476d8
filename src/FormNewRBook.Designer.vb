<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormNewRBook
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormNewRBook))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NewTaskName = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NewTaskScript = New System.Windows.Forms.TextBox()
        Me.NewTaskBrowse = New System.Windows.Forms.Button()
        Me.NewTaskOK = New System.Windows.Forms.Button()
        Me.NewTaskCancel = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NewTaskDescription = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Runbook Name"
        '
        'NewTaskName
        '
        Me.NewTaskName.Location = New System.Drawing.Point(100, 10)
        Me.NewTaskName.MaxLength = 63
        Me.NewTaskName.Name = "NewTaskName"
        Me.NewTaskName.Size = New System.Drawing.Size(321, 20)
        Me.NewTaskName.TabIndex = 1
        Me.NewTaskName.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 70)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Script"
        '
        'NewTaskScript
        '
        Me.NewTaskScript.Location = New System.Drawing.Point(100, 70)
        Me.NewTaskScript.MaxLength = 63
        Me.NewTaskScript.Name = "NewTaskScript"
        Me.NewTaskScript.ReadOnly = True
        Me.NewTaskScript.Size = New System.Drawing.Size(321, 20)
        Me.NewTaskScript.TabIndex = 18
        Me.NewTaskScript.TabStop = False
        '
        'NewTaskBrowse
        '
        Me.NewTaskBrowse.Location = New System.Drawing.Point(100, 95)
        Me.NewTaskBrowse.Name = "NewTaskBrowse"
        Me.NewTaskBrowse.Size = New System.Drawing.Size(75, 23)
        Me.NewTaskBrowse.TabIndex = 0
        Me.NewTaskBrowse.Text = "Browse"
        Me.NewTaskBrowse.UseVisualStyleBackColor = True
        '
        'NewTaskOK
        '
        Me.NewTaskOK.Location = New System.Drawing.Point(265, 115)
        Me.NewTaskOK.Name = "NewTaskOK"
        Me.NewTaskOK.Size = New System.Drawing.Size(75, 23)
        Me.NewTaskOK.TabIndex = 20
        Me.NewTaskOK.TabStop = False
        Me.NewTaskOK.Text = "OK"
        Me.NewTaskOK.UseVisualStyleBackColor = True
        '
        'NewTaskCancel
        '
        Me.NewTaskCancel.Location = New System.Drawing.Point(346, 115)
        Me.NewTaskCancel.Name = "NewTaskCancel"
        Me.NewTaskCancel.Size = New System.Drawing.Size(75, 23)
        Me.NewTaskCancel.TabIndex = 21
        Me.NewTaskCancel.TabStop = False
        Me.NewTaskCancel.Text = "Cancel"
        Me.NewTaskCancel.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Description"
        '
        'NewTaskDescription
        '
        Me.NewTaskDescription.Location = New System.Drawing.Point(100, 40)
        Me.NewTaskDescription.MaxLength = 63
        Me.NewTaskDescription.Name = "NewTaskDescription"
        Me.NewTaskDescription.Size = New System.Drawing.Size(321, 20)
        Me.NewTaskDescription.TabIndex = 23
        Me.NewTaskDescription.TabStop = False
        '
        'FormNewRBook
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 144)
        Me.ControlBox = False
        Me.Controls.Add(Me.NewTaskDescription)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.NewTaskCancel)
        Me.Controls.Add(Me.NewTaskOK)
        Me.Controls.Add(Me.NewTaskBrowse)
        Me.Controls.Add(Me.NewTaskScript)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.NewTaskName)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(100, 110)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormNewRBook"
        Me.Text = "New Runbook"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents NewTaskName As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents NewTaskScript As TextBox
    Friend WithEvents NewTaskBrowse As Button
    Friend WithEvents NewTaskOK As Button
    Friend WithEvents NewTaskCancel As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents NewTaskDescription As TextBox
End Class
