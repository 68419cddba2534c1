<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTopicTaskEditor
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnCommitTE = New System.Windows.Forms.Button()
        Me.btnCancelTE = New System.Windows.Forms.Button()
        Me.dtpTE = New System.Windows.Forms.DateTimePicker()
        Me.cbxProgressTE = New System.Windows.Forms.ComboBox()
        Me.cbxPriorityTE = New System.Windows.Forms.ComboBox()
        Me.txbDurationTE = New System.Windows.Forms.TextBox()
        Me.cbxDurationUnitTE = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dtpStartTE = New System.Windows.Forms.DateTimePicker()
        Me.chkbxMilestone = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 92)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Due"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 160)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Progress"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 124)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 17)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Priority"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 193)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 17)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Duration"
        '
        'btnCommitTE
        '
        Me.btnCommitTE.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnCommitTE.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnCommitTE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCommitTE.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnCommitTE.Location = New System.Drawing.Point(275, 187)
        Me.btnCommitTE.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCommitTE.Name = "btnCommitTE"
        Me.btnCommitTE.Size = New System.Drawing.Size(100, 28)
        Me.btnCommitTE.TabIndex = 5
        Me.btnCommitTE.Text = "Commit"
        Me.btnCommitTE.UseVisualStyleBackColor = False
        '
        'btnCancelTE
        '
        Me.btnCancelTE.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnCancelTE.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelTE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelTE.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnCancelTE.Location = New System.Drawing.Point(275, 148)
        Me.btnCancelTE.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCancelTE.Name = "btnCancelTE"
        Me.btnCancelTE.Size = New System.Drawing.Size(100, 28)
        Me.btnCancelTE.TabIndex = 6
        Me.btnCancelTE.Text = "Cancel"
        Me.btnCancelTE.UseVisualStyleBackColor = False
        '
        'dtpTE
        '
        Me.dtpTE.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTE.Location = New System.Drawing.Point(91, 89)
        Me.dtpTE.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.dtpTE.Name = "dtpTE"
        Me.dtpTE.Size = New System.Drawing.Size(159, 22)
        Me.dtpTE.TabIndex = 7
        '
        'cbxProgressTE
        '
        Me.cbxProgressTE.FormattingEnabled = True
        Me.cbxProgressTE.Items.AddRange(New Object() {"Not started", "10%", "25%", "35%", "50%", "65%", "75%", "90%", "100% - Complete"})
        Me.cbxProgressTE.Location = New System.Drawing.Point(91, 156)
        Me.cbxProgressTE.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxProgressTE.Name = "cbxProgressTE"
        Me.cbxProgressTE.Size = New System.Drawing.Size(111, 24)
        Me.cbxProgressTE.TabIndex = 8
        '
        'cbxPriorityTE
        '
        Me.cbxPriorityTE.FormattingEnabled = True
        Me.cbxPriorityTE.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cbxPriorityTE.Location = New System.Drawing.Point(91, 121)
        Me.cbxPriorityTE.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxPriorityTE.Name = "cbxPriorityTE"
        Me.cbxPriorityTE.Size = New System.Drawing.Size(47, 24)
        Me.cbxPriorityTE.TabIndex = 9
        '
        'txbDurationTE
        '
        Me.txbDurationTE.Location = New System.Drawing.Point(91, 190)
        Me.txbDurationTE.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txbDurationTE.Name = "txbDurationTE"
        Me.txbDurationTE.Size = New System.Drawing.Size(39, 22)
        Me.txbDurationTE.TabIndex = 10
        '
        'cbxDurationUnitTE
        '
        Me.cbxDurationUnitTE.FormattingEnabled = True
        Me.cbxDurationUnitTE.Items.AddRange(New Object() {"Minute(s)", "Hour(s)", "Day(s)", "Week(s)", "Month(s)"})
        Me.cbxDurationUnitTE.Location = New System.Drawing.Point(139, 190)
        Me.cbxDurationUnitTE.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxDurationUnitTE.Name = "cbxDurationUnitTE"
        Me.cbxDurationUnitTE.Size = New System.Drawing.Size(111, 24)
        Me.cbxDurationUnitTE.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 55)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 17)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Start"
        '
        'dtpStartTE
        '
        Me.dtpStartTE.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpStartTE.Location = New System.Drawing.Point(91, 52)
        Me.dtpStartTE.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.dtpStartTE.Name = "dtpStartTE"
        Me.dtpStartTE.Size = New System.Drawing.Size(159, 22)
        Me.dtpStartTE.TabIndex = 13
        '
        'chkbxMilestone
        '
        Me.chkbxMilestone.AutoSize = True
        Me.chkbxMilestone.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkbxMilestone.Location = New System.Drawing.Point(156, 119)
        Me.chkbxMilestone.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkbxMilestone.Name = "chkbxMilestone"
        Me.chkbxMilestone.Size = New System.Drawing.Size(87, 21)
        Me.chkbxMilestone.TabIndex = 14
        Me.chkbxMilestone.Text = "Milestone"
        Me.chkbxMilestone.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(144, 11)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(94, 25)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Edit Task"
        '
        'frmTopicTaskEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(387, 228)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chkbxMilestone)
        Me.Controls.Add(Me.dtpStartTE)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cbxDurationUnitTE)
        Me.Controls.Add(Me.txbDurationTE)
        Me.Controls.Add(Me.cbxPriorityTE)
        Me.Controls.Add(Me.cbxProgressTE)
        Me.Controls.Add(Me.dtpTE)
        Me.Controls.Add(Me.btnCancelTE)
        Me.Controls.Add(Me.btnCommitTE)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "frmTopicTaskEditor"
        Me.Opacity = 0.9R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Topic Task Editor"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnCommitTE As System.Windows.Forms.Button
    Friend WithEvents btnCancelTE As System.Windows.Forms.Button
    Friend WithEvents dtpTE As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbxProgressTE As System.Windows.Forms.ComboBox
    Friend WithEvents cbxPriorityTE As System.Windows.Forms.ComboBox
    Friend WithEvents txbDurationTE As System.Windows.Forms.TextBox
    Friend WithEvents cbxDurationUnitTE As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dtpStartTE As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkbxMilestone As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
