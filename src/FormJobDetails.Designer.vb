<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormJobDetails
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormJobDetails))
        Me.Joblogs = New System.Windows.Forms.TextBox()
        Me.JObOKButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Joblogs
        '
        Me.Joblogs.Location = New System.Drawing.Point(5, 5)
        Me.Joblogs.MaximumSize = New System.Drawing.Size(575, 520)
        Me.Joblogs.MinimumSize = New System.Drawing.Size(575, 150)
        Me.Joblogs.Multiline = True
        Me.Joblogs.Name = "Joblogs"
        Me.Joblogs.ReadOnly = True
        Me.Joblogs.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Joblogs.Size = New System.Drawing.Size(575, 320)
        Me.Joblogs.TabIndex = 0
        Me.Joblogs.TabStop = False
        '
        'JObOKButton
        '
        Me.JObOKButton.Location = New System.Drawing.Point(505, 331)
        Me.JObOKButton.Name = "JObOKButton"
        Me.JObOKButton.Size = New System.Drawing.Size(75, 23)
        Me.JObOKButton.TabIndex = 9
        Me.JObOKButton.Text = "OK"
        Me.JObOKButton.UseVisualStyleBackColor = True
        '
        'FormJobDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(584, 361)
        Me.ControlBox = False
        Me.Controls.Add(Me.JObOKButton)
        Me.Controls.Add(Me.Joblogs)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(600, 600)
        Me.MinimizeBox = False
        Me.Name = "FormJobDetails"
        Me.Text = "Job Details"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Joblogs As System.Windows.Forms.TextBox
    Friend WithEvents JObOKButton As System.Windows.Forms.Button
End Class
