Namespace Dialogs
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSettings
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.numDueDateProximity = New System.Windows.Forms.NumericUpDown()
        Me.lblProximity = New System.Windows.Forms.Label()
        Me.cbxIncludeNotes = New System.Windows.Forms.CheckBox()
        Me.cbxMilestone = New System.Windows.Forms.CheckBox()
        Me.txtResources = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboTaskDurationUnit = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.nudTaskDuration = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboDatePlusUnit = New System.Windows.Forms.ComboBox()
        Me.nudDatePlus = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboTaskProgress = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboTaskPriority = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDefaultTaskText = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboSelectTaskType = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnApplyClose = New System.Windows.Forms.Button()
        Me.btnApplyOnly = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.numDueDateProximity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTaskDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDatePlus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(386, 270)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.numDueDateProximity)
        Me.TabPage1.Controls.Add(Me.lblProximity)
        Me.TabPage1.Controls.Add(Me.cbxIncludeNotes)
        Me.TabPage1.Controls.Add(Me.cbxMilestone)
        Me.TabPage1.Controls.Add(Me.txtResources)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.cboTaskDurationUnit)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.nudTaskDuration)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.cboDatePlusUnit)
        Me.TabPage1.Controls.Add(Me.nudDatePlus)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.cboTaskProgress)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.cboTaskPriority)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.txtDefaultTaskText)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.cboSelectTaskType)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(378, 244)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Task Defaults"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(15, 193)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(76, 13)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "Include Notes:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(15, 175)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(82, 13)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "Task Milestone:"
        '
        'numDueDateProximity
        '
        Me.numDueDateProximity.Location = New System.Drawing.Point(121, 212)
        Me.numDueDateProximity.Name = "numDueDateProximity"
        Me.numDueDateProximity.Size = New System.Drawing.Size(52, 20)
        Me.numDueDateProximity.TabIndex = 21
        Me.numDueDateProximity.Visible = False
        '
        'lblProximity
        '
        Me.lblProximity.AutoSize = True
        Me.lblProximity.Location = New System.Drawing.Point(15, 214)
        Me.lblProximity.Name = "lblProximity"
        Me.lblProximity.Size = New System.Drawing.Size(100, 13)
        Me.lblProximity.TabIndex = 20
        Me.lblProximity.Text = "Due Date Proximity:"
        Me.lblProximity.Visible = False
        '
        'cbxIncludeNotes
        '
        Me.cbxIncludeNotes.AutoSize = True
        Me.cbxIncludeNotes.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxIncludeNotes.Enabled = False
        Me.cbxIncludeNotes.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbxIncludeNotes.Location = New System.Drawing.Point(121, 194)
        Me.cbxIncludeNotes.Name = "cbxIncludeNotes"
        Me.cbxIncludeNotes.Size = New System.Drawing.Size(13, 12)
        Me.cbxIncludeNotes.TabIndex = 19
        Me.cbxIncludeNotes.UseVisualStyleBackColor = True
        '
        'cbxMilestone
        '
        Me.cbxMilestone.AutoSize = True
        Me.cbxMilestone.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxMilestone.Enabled = False
        Me.cbxMilestone.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbxMilestone.Location = New System.Drawing.Point(121, 176)
        Me.cbxMilestone.Name = "cbxMilestone"
        Me.cbxMilestone.Size = New System.Drawing.Size(13, 12)
        Me.cbxMilestone.TabIndex = 18
        Me.cbxMilestone.UseVisualStyleBackColor = True
        '
        'txtResources
        '
        Me.txtResources.Enabled = False
        Me.txtResources.Location = New System.Drawing.Point(121, 150)
        Me.txtResources.Name = "txtResources"
        Me.txtResources.Size = New System.Drawing.Size(244, 20)
        Me.txtResources.TabIndex = 17
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(15, 153)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Resources:"
        '
        'cboTaskDurationUnit
        '
        Me.cboTaskDurationUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaskDurationUnit.Enabled = False
        Me.cboTaskDurationUnit.FormattingEnabled = True
        Me.cboTaskDurationUnit.Items.AddRange(New Object() {"Minute(s)", "Hour(s)", "Workday(s)", "Week(s)", "Month(s)"})
        Me.cboTaskDurationUnit.Location = New System.Drawing.Point(275, 123)
        Me.cboTaskDurationUnit.Name = "cboTaskDurationUnit"
        Me.cboTaskDurationUnit.Size = New System.Drawing.Size(90, 21)
        Me.cboTaskDurationUnit.TabIndex = 15
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(236, 126)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Unit:"
        '
        'nudTaskDuration
        '
        Me.nudTaskDuration.Enabled = False
        Me.nudTaskDuration.Location = New System.Drawing.Point(121, 124)
        Me.nudTaskDuration.Name = "nudTaskDuration"
        Me.nudTaskDuration.Size = New System.Drawing.Size(52, 20)
        Me.nudTaskDuration.TabIndex = 13
        Me.nudTaskDuration.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 126)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(50, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Duration:"
        '
        'cboDatePlusUnit
        '
        Me.cboDatePlusUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDatePlusUnit.Enabled = False
        Me.cboDatePlusUnit.FormattingEnabled = True
        Me.cboDatePlusUnit.Items.AddRange(New Object() {"Day", "Week", "Month"})
        Me.cboDatePlusUnit.Location = New System.Drawing.Point(275, 96)
        Me.cboDatePlusUnit.Name = "cboDatePlusUnit"
        Me.cboDatePlusUnit.Size = New System.Drawing.Size(90, 21)
        Me.cboDatePlusUnit.TabIndex = 11
        '
        'nudDatePlus
        '
        Me.nudDatePlus.Enabled = False
        Me.nudDatePlus.Location = New System.Drawing.Point(217, 97)
        Me.nudDatePlus.Name = "nudDatePlus"
        Me.nudDatePlus.Size = New System.Drawing.Size(52, 20)
        Me.nudDatePlus.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(119, 99)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(92, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Current Date Add:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 99)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Planned Due Date:"
        '
        'cboTaskProgress
        '
        Me.cboTaskProgress.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaskProgress.Enabled = False
        Me.cboTaskProgress.FormattingEnabled = True
        Me.cboTaskProgress.Items.AddRange(New Object() {"0%", "10%", "25%", "35%", "50%", "65%", "75%", "90%", "100%"})
        Me.cboTaskProgress.Location = New System.Drawing.Point(275, 69)
        Me.cboTaskProgress.Name = "cboTaskProgress"
        Me.cboTaskProgress.Size = New System.Drawing.Size(90, 21)
        Me.cboTaskProgress.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(214, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Progress:"
        '
        'cboTaskPriority
        '
        Me.cboTaskPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaskPriority.Enabled = False
        Me.cboTaskPriority.FormattingEnabled = True
        Me.cboTaskPriority.Items.AddRange(New Object() {"None", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cboTaskPriority.Location = New System.Drawing.Point(121, 69)
        Me.cboTaskPriority.Name = "cboTaskPriority"
        Me.cboTaskPriority.Size = New System.Drawing.Size(90, 21)
        Me.cboTaskPriority.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Priority:"
        '
        'txtDefaultTaskText
        '
        Me.txtDefaultTaskText.Enabled = False
        Me.txtDefaultTaskText.Location = New System.Drawing.Point(121, 43)
        Me.txtDefaultTaskText.Name = "txtDefaultTaskText"
        Me.txtDefaultTaskText.Size = New System.Drawing.Size(244, 20)
        Me.txtDefaultTaskText.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Default Text:"
        '
        'cboSelectTaskType
        '
        Me.cboSelectTaskType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSelectTaskType.FormattingEnabled = True
        Me.cboSelectTaskType.Items.AddRange(New Object() {"Backlog", "Soon", "Tomorrow", "Today"})
        Me.cboSelectTaskType.Location = New System.Drawing.Point(121, 16)
        Me.cboSelectTaskType.Name = "cboSelectTaskType"
        Me.cboSelectTaskType.Size = New System.Drawing.Size(90, 21)
        Me.cboSelectTaskType.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Select Task Type:"
        '
        'btnApplyClose
        '
        Me.btnApplyClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnApplyClose.Enabled = False
        Me.btnApplyClose.Location = New System.Drawing.Point(281, 288)
        Me.btnApplyClose.Name = "btnApplyClose"
        Me.btnApplyClose.Size = New System.Drawing.Size(100, 23)
        Me.btnApplyClose.TabIndex = 1
        Me.btnApplyClose.Tag = "ApplyClose"
        Me.btnApplyClose.Text = "Apply && Close"
        Me.btnApplyClose.UseVisualStyleBackColor = True
        '
        'btnApplyOnly
        '
        Me.btnApplyOnly.Enabled = False
        Me.btnApplyOnly.Location = New System.Drawing.Point(200, 288)
        Me.btnApplyOnly.Name = "btnApplyOnly"
        Me.btnApplyOnly.Size = New System.Drawing.Size(75, 23)
        Me.btnApplyOnly.TabIndex = 2
        Me.btnApplyOnly.Tag = "Apply"
        Me.btnApplyOnly.Text = "Apply"
        Me.btnApplyOnly.UseVisualStyleBackColor = True
        '
        'FrmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(410, 320)
        Me.Controls.Add(Me.btnApplyOnly)
        Me.Controls.Add(Me.btnApplyClose)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrmSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Task4Maps Settings"
        Me.TopMost = True
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.numDueDateProximity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTaskDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDatePlus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents cbxMilestone As System.Windows.Forms.CheckBox
    Friend WithEvents txtResources As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboTaskDurationUnit As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents nudTaskDuration As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboDatePlusUnit As System.Windows.Forms.ComboBox
    Friend WithEvents nudDatePlus As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboTaskProgress As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboTaskPriority As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDefaultTaskText As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboSelectTaskType As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnApplyClose As System.Windows.Forms.Button
    Friend WithEvents cbxIncludeNotes As System.Windows.Forms.CheckBox
    Friend WithEvents numDueDateProximity As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblProximity As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnApplyOnly As System.Windows.Forms.Button
End Class
End Namespace
