<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTrialWarning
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
        Me.btnActivate = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TXT5 = New System.Windows.Forms.TextBox()
        Me.TXT2 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TXT1 = New System.Windows.Forms.TextBox()
        Me.TXT4 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TXT3 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnGetCode = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnActivate
        '
        Me.btnActivate.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnActivate.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnActivate.Enabled = False
        Me.btnActivate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnActivate.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnActivate.Location = New System.Drawing.Point(302, 84)
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.Size = New System.Drawing.Size(75, 23)
        Me.btnActivate.TabIndex = 0
        Me.btnActivate.Text = "Activate"
        Me.btnActivate.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnCancel.Location = New System.Drawing.Point(221, 84)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Close"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label1.Location = New System.Drawing.Point(28, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(299, 13)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Example Code Format:  TM - MXX - XXXXX - XXXXX - XXXXX"
        '
        'TXT5
        '
        Me.TXT5.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.TXT5.Location = New System.Drawing.Point(319, 38)
        Me.TXT5.Name = "TXT5"
        Me.TXT5.Size = New System.Drawing.Size(58, 20)
        Me.TXT5.TabIndex = 29
        Me.TXT5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TXT2
        '
        Me.TXT2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.TXT2.Location = New System.Drawing.Point(132, 38)
        Me.TXT2.Name = "TXT2"
        Me.TXT2.Size = New System.Drawing.Size(35, 20)
        Me.TXT2.TabIndex = 22
        Me.TXT2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label8.Location = New System.Drawing.Point(307, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(13, 17)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "-"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label3.Location = New System.Drawing.Point(8, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 13)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Activation Code:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label9.Location = New System.Drawing.Point(237, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(13, 17)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "-"
        '
        'TXT1
        '
        Me.TXT1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.TXT1.Location = New System.Drawing.Point(98, 38)
        Me.TXT1.Name = "TXT1"
        Me.TXT1.Size = New System.Drawing.Size(25, 20)
        Me.TXT1.TabIndex = 21
        Me.TXT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TXT4
        '
        Me.TXT4.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.TXT4.Location = New System.Drawing.Point(249, 38)
        Me.TXT4.Name = "TXT4"
        Me.TXT4.Size = New System.Drawing.Size(58, 20)
        Me.TXT4.TabIndex = 26
        Me.TXT4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label6.Location = New System.Drawing.Point(122, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 17)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "-"
        '
        'TXT3
        '
        Me.TXT3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.TXT3.Location = New System.Drawing.Point(179, 38)
        Me.TXT3.Name = "TXT3"
        Me.TXT3.Size = New System.Drawing.Size(58, 20)
        Me.TXT3.TabIndex = 25
        Me.TXT3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label7.Location = New System.Drawing.Point(167, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(13, 17)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "-"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label2.Location = New System.Drawing.Point(8, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(226, 13)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "This trial version of Task4Maps will expire on:  "
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(289, 110)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Activate"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnGetCode
        '
        Me.btnGetCode.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnGetCode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnGetCode.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnGetCode.Location = New System.Drawing.Point(11, 84)
        Me.btnGetCode.Name = "btnGetCode"
        Me.btnGetCode.Size = New System.Drawing.Size(113, 23)
        Me.btnGetCode.TabIndex = 32
        Me.btnGetCode.Text = "Get Activation Code"
        Me.btnGetCode.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label4.Location = New System.Drawing.Point(246, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Label4"
        '
        'frmTrialWarning
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(389, 118)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnGetCode)
        Me.Controls.Add(Me.TXT1)
        Me.Controls.Add(Me.TXT4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TXT5)
        Me.Controls.Add(Me.TXT2)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TXT3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnActivate)
        Me.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmTrialWarning"
        Me.Opacity = 0.9R
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Task4Maps Trial Period"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnActivate As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TXT5 As System.Windows.Forms.TextBox
    Friend WithEvents TXT2 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TXT1 As System.Windows.Forms.TextBox
    Friend WithEvents TXT4 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TXT3 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnGetCode As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
