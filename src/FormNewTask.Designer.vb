<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormNewTask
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormNewTask))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.label2 = New System.Windows.Forms.Label()
        Me.NewTaskTimeZone = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NewTaskTime = New System.Windows.Forms.DateTimePicker()
        Me.labelTaskStartTime = New System.Windows.Forms.Label()
        Me.NewTaskFrequency = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NewTaskSunday = New System.Windows.Forms.CheckBox()
        Me.NewTaskSaturday = New System.Windows.Forms.CheckBox()
        Me.NewTaskFriday = New System.Windows.Forms.CheckBox()
        Me.NewTaskThursday = New System.Windows.Forms.CheckBox()
        Me.NewtaskWednesday = New System.Windows.Forms.CheckBox()
        Me.NewTaskTuesday = New System.Windows.Forms.CheckBox()
        Me.NewTaskMonday = New System.Windows.Forms.CheckBox()
        Me.NewTaskOK = New System.Windows.Forms.Button()
        Me.NewTaskCancel = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.NewTaskHostPool = New System.Windows.Forms.TextBox()
        Me.NewTaskScaleSet = New System.Windows.Forms.TextBox()
        Me.NewTaskRunBook = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NewTaskName = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Runbook"
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(10, 60)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(53, 13)
        Me.label2.TabIndex = 2
        Me.label2.Text = "Scale Set"
        '
        'NewTaskTimeZone
        '
        Me.NewTaskTimeZone.FormattingEnabled = True
        Me.NewTaskTimeZone.Location = New System.Drawing.Point(90, 110)
        Me.NewTaskTimeZone.Name = "NewTaskTimeZone"
        Me.NewTaskTimeZone.Size = New System.Drawing.Size(321, 21)
        Me.NewTaskTimeZone.TabIndex = 3
        Me.NewTaskTimeZone.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 110)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Time Zone"
        '
        'NewTaskTime
        '
        Me.NewTaskTime.CustomFormat = "dd-MMM-yyyy HH:mm:ss"
        Me.NewTaskTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.NewTaskTime.Location = New System.Drawing.Point(90, 135)
        Me.NewTaskTime.Name = "NewTaskTime"
        Me.NewTaskTime.ShowUpDown = True
        Me.NewTaskTime.Size = New System.Drawing.Size(321, 20)
        Me.NewTaskTime.TabIndex = 4
        '
        'labelTaskStartTime
        '
        Me.labelTaskStartTime.AutoSize = True
        Me.labelTaskStartTime.Location = New System.Drawing.Point(10, 135)
        Me.labelTaskStartTime.Name = "labelTaskStartTime"
        Me.labelTaskStartTime.Size = New System.Drawing.Size(55, 13)
        Me.labelTaskStartTime.TabIndex = 7
        Me.labelTaskStartTime.Text = "Start Time"
        '
        'NewTaskFrequency
        '
        Me.NewTaskFrequency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewTaskFrequency.FormattingEnabled = True
        Me.NewTaskFrequency.Items.AddRange(New Object() {"One Time", "Daily", "Weekly"})
        Me.NewTaskFrequency.Location = New System.Drawing.Point(90, 160)
        Me.NewTaskFrequency.Name = "NewTaskFrequency"
        Me.NewTaskFrequency.Size = New System.Drawing.Size(321, 21)
        Me.NewTaskFrequency.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 160)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Frequency"
        '
        'NewTaskSunday
        '
        Me.NewTaskSunday.AutoSize = True
        Me.NewTaskSunday.Enabled = False
        Me.NewTaskSunday.Location = New System.Drawing.Point(200, 225)
        Me.NewTaskSunday.Name = "NewTaskSunday"
        Me.NewTaskSunday.Size = New System.Drawing.Size(62, 17)
        Me.NewTaskSunday.TabIndex = 10
        Me.NewTaskSunday.TabStop = False
        Me.NewTaskSunday.Text = "Sunday"
        Me.NewTaskSunday.UseVisualStyleBackColor = True
        '
        'NewTaskSaturday
        '
        Me.NewTaskSaturday.AutoSize = True
        Me.NewTaskSaturday.Enabled = False
        Me.NewTaskSaturday.Location = New System.Drawing.Point(200, 205)
        Me.NewTaskSaturday.Name = "NewTaskSaturday"
        Me.NewTaskSaturday.Size = New System.Drawing.Size(68, 17)
        Me.NewTaskSaturday.TabIndex = 11
        Me.NewTaskSaturday.TabStop = False
        Me.NewTaskSaturday.Text = "Saturday"
        Me.NewTaskSaturday.UseVisualStyleBackColor = True
        '
        'NewTaskFriday
        '
        Me.NewTaskFriday.AutoSize = True
        Me.NewTaskFriday.Enabled = False
        Me.NewTaskFriday.Location = New System.Drawing.Point(200, 185)
        Me.NewTaskFriday.Name = "NewTaskFriday"
        Me.NewTaskFriday.Size = New System.Drawing.Size(54, 17)
        Me.NewTaskFriday.TabIndex = 12
        Me.NewTaskFriday.TabStop = False
        Me.NewTaskFriday.Text = "Friday"
        Me.NewTaskFriday.UseVisualStyleBackColor = True
        '
        'NewTaskThursday
        '
        Me.NewTaskThursday.AutoSize = True
        Me.NewTaskThursday.Enabled = False
        Me.NewTaskThursday.Location = New System.Drawing.Point(90, 245)
        Me.NewTaskThursday.Name = "NewTaskThursday"
        Me.NewTaskThursday.Size = New System.Drawing.Size(70, 17)
        Me.NewTaskThursday.TabIndex = 13
        Me.NewTaskThursday.TabStop = False
        Me.NewTaskThursday.Text = "Thursday"
        Me.NewTaskThursday.UseVisualStyleBackColor = True
        '
        'NewtaskWednesday
        '
        Me.NewtaskWednesday.AutoSize = True
        Me.NewtaskWednesday.Enabled = False
        Me.NewtaskWednesday.Location = New System.Drawing.Point(90, 225)
        Me.NewtaskWednesday.Name = "NewtaskWednesday"
        Me.NewtaskWednesday.Size = New System.Drawing.Size(83, 17)
        Me.NewtaskWednesday.TabIndex = 14
        Me.NewtaskWednesday.TabStop = False
        Me.NewtaskWednesday.Text = "Wednesday"
        Me.NewtaskWednesday.UseVisualStyleBackColor = True
        '
        'NewTaskTuesday
        '
        Me.NewTaskTuesday.AutoSize = True
        Me.NewTaskTuesday.Enabled = False
        Me.NewTaskTuesday.Location = New System.Drawing.Point(90, 205)
        Me.NewTaskTuesday.Name = "NewTaskTuesday"
        Me.NewTaskTuesday.Size = New System.Drawing.Size(67, 17)
        Me.NewTaskTuesday.TabIndex = 15
        Me.NewTaskTuesday.TabStop = False
        Me.NewTaskTuesday.Text = "Tuesday"
        Me.NewTaskTuesday.UseVisualStyleBackColor = True
        '
        'NewTaskMonday
        '
        Me.NewTaskMonday.AutoSize = True
        Me.NewTaskMonday.Enabled = False
        Me.NewTaskMonday.Location = New System.Drawing.Point(90, 185)
        Me.NewTaskMonday.Name = "NewTaskMonday"
        Me.NewTaskMonday.Size = New System.Drawing.Size(64, 17)
        Me.NewTaskMonday.TabIndex = 16
        Me.NewTaskMonday.TabStop = False
        Me.NewTaskMonday.Text = "Monday"
        Me.NewTaskMonday.UseVisualStyleBackColor = True
        '
        'NewTaskOK
        '
        Me.NewTaskOK.Location = New System.Drawing.Point(255, 265)
        Me.NewTaskOK.Name = "NewTaskOK"
        Me.NewTaskOK.Size = New System.Drawing.Size(75, 23)
        Me.NewTaskOK.TabIndex = 20
        Me.NewTaskOK.TabStop = False
        Me.NewTaskOK.Text = "OK"
        Me.NewTaskOK.UseVisualStyleBackColor = True
        '
        'NewTaskCancel
        '
        Me.NewTaskCancel.Location = New System.Drawing.Point(336, 265)
        Me.NewTaskCancel.Name = "NewTaskCancel"
        Me.NewTaskCancel.Size = New System.Drawing.Size(75, 23)
        Me.NewTaskCancel.TabIndex = 21
        Me.NewTaskCancel.TabStop = False
        Me.NewTaskCancel.Text = "Cancel"
        Me.NewTaskCancel.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 85)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "AVD Host Pool"
        '
        'NewTaskHostPool
        '
        Me.NewTaskHostPool.Enabled = False
        Me.NewTaskHostPool.Location = New System.Drawing.Point(90, 85)
        Me.NewTaskHostPool.MaxLength = 63
        Me.NewTaskHostPool.Name = "NewTaskHostPool"
        Me.NewTaskHostPool.ReadOnly = True
        Me.NewTaskHostPool.Size = New System.Drawing.Size(321, 20)
        Me.NewTaskHostPool.TabIndex = 23
        Me.NewTaskHostPool.TabStop = False
        '
        'NewTaskScaleSet
        '
        Me.NewTaskScaleSet.Enabled = False
        Me.NewTaskScaleSet.Location = New System.Drawing.Point(90, 60)
        Me.NewTaskScaleSet.MaxLength = 63
        Me.NewTaskScaleSet.Name = "NewTaskScaleSet"
        Me.NewTaskScaleSet.ReadOnly = True
        Me.NewTaskScaleSet.Size = New System.Drawing.Size(321, 20)
        Me.NewTaskScaleSet.TabIndex = 24
        Me.NewTaskScaleSet.TabStop = False
        '
        'NewTaskRunBook
        '
        Me.NewTaskRunBook.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewTaskRunBook.FormattingEnabled = True
        Me.NewTaskRunBook.Location = New System.Drawing.Point(90, 35)
        Me.NewTaskRunBook.Name = "NewTaskRunBook"
        Me.NewTaskRunBook.Size = New System.Drawing.Size(321, 21)
        Me.NewTaskRunBook.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Task Name"
        '
        'NewTaskName
        '
        Me.NewTaskName.Location = New System.Drawing.Point(90, 10)
        Me.NewTaskName.MaxLength = 128
        Me.NewTaskName.Name = "NewTaskName"
        Me.NewTaskName.Size = New System.Drawing.Size(321, 20)
        Me.NewTaskName.TabIndex = 0
        '
        'FormNewTask
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 295)
        Me.ControlBox = False
        Me.Controls.Add(Me.NewTaskName)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.NewTaskRunBook)
        Me.Controls.Add(Me.NewTaskScaleSet)
        Me.Controls.Add(Me.NewTaskHostPool)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.NewTaskCancel)
        Me.Controls.Add(Me.NewTaskOK)
        Me.Controls.Add(Me.NewTaskMonday)
        Me.Controls.Add(Me.NewTaskTuesday)
        Me.Controls.Add(Me.NewtaskWednesday)
        Me.Controls.Add(Me.NewTaskThursday)
        Me.Controls.Add(Me.NewTaskFriday)
        Me.Controls.Add(Me.NewTaskSaturday)
        Me.Controls.Add(Me.NewTaskSunday)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.NewTaskFrequency)
        Me.Controls.Add(Me.labelTaskStartTime)
        Me.Controls.Add(Me.NewTaskTime)
        Me.Controls.Add(Me.NewTaskTimeZone)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(100, 110)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormNewTask"
        Me.Text = "New Task"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents label2 As Label
    Friend WithEvents NewTaskTimeZone As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents NewTaskTime As DateTimePicker
    Friend WithEvents labelTaskStartTime As Label
    Friend WithEvents NewTaskFrequency As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents NewTaskSunday As CheckBox
    Friend WithEvents NewTaskSaturday As CheckBox
    Friend WithEvents NewTaskFriday As CheckBox
    Friend WithEvents NewTaskThursday As CheckBox
    Friend WithEvents NewtaskWednesday As CheckBox
    Friend WithEvents NewTaskTuesday As CheckBox
    Friend WithEvents NewTaskMonday As CheckBox
    Friend WithEvents NewTaskOK As Button
    Friend WithEvents NewTaskCancel As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents NewTaskHostPool As TextBox
    Friend WithEvents NewTaskScaleSet As TextBox
    Friend WithEvents NewTaskRunBook As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents NewTaskName As TextBox
End Class
