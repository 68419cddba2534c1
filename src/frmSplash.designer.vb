<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSplash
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
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSplash))
    Me.btnContinue = New System.Windows.Forms.Button()
    Me.chkShowSplash = New System.Windows.Forms.CheckBox()
    Me.btnPurchase = New System.Windows.Forms.Button()
    Me.btnHelp = New System.Windows.Forms.Button()
    Me.panelSplash = New System.Windows.Forms.Panel()
    Me.lblSplashVersion = New System.Windows.Forms.Label()
    Me.PictureBox1 = New System.Windows.Forms.PictureBox()
    Me.lblSplashCopyright = New System.Windows.Forms.Label()
    Me.lblSplashBody = New System.Windows.Forms.Label()
    Me.lblSplashTitle = New System.Windows.Forms.Label()
    Me.tipHelp = New System.Windows.Forms.ToolTip(Me.components)
    Me.tipPurchase = New System.Windows.Forms.ToolTip(Me.components)
    Me.tipContinue = New System.Windows.Forms.ToolTip(Me.components)
    Me.tipShowSplash = New System.Windows.Forms.ToolTip(Me.components)
    Me.grpLicense = New System.Windows.Forms.GroupBox()
    Me.lblLicenseStatus = New System.Windows.Forms.Label()
    Me.txtLicense = New System.Windows.Forms.TextBox()
    Me.btnEnter = New System.Windows.Forms.Button()
    Me.tipEnter = New System.Windows.Forms.ToolTip(Me.components)
    Me.panelSplash.SuspendLayout()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpLicense.SuspendLayout()
    Me.SuspendLayout()
    '
    'btnContinue
    '
    Me.btnContinue.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnContinue.Location = New System.Drawing.Point(259, 561)
    Me.btnContinue.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.btnContinue.Name = "btnContinue"
    Me.btnContinue.Size = New System.Drawing.Size(101, 30)
    Me.btnContinue.TabIndex = 4
    Me.btnContinue.Text = "Continue"
    Me.btnContinue.UseVisualStyleBackColor = True
    '
    'chkShowSplash
    '
    Me.chkShowSplash.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.chkShowSplash.AutoSize = True
    Me.chkShowSplash.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.chkShowSplash.Location = New System.Drawing.Point(387, 562)
    Me.chkShowSplash.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.chkShowSplash.Name = "chkShowSplash"
    Me.chkShowSplash.Size = New System.Drawing.Size(177, 21)
    Me.chkShowSplash.TabIndex = 1
    Me.chkShowSplash.Text = "Show splash on startup"
    Me.chkShowSplash.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.chkShowSplash.UseVisualStyleBackColor = True
    '
    'btnPurchase
    '
    Me.btnPurchase.Location = New System.Drawing.Point(149, 561)
    Me.btnPurchase.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.btnPurchase.Name = "btnPurchase"
    Me.btnPurchase.Size = New System.Drawing.Size(101, 30)
    Me.btnPurchase.TabIndex = 3
    Me.btnPurchase.Text = "Purchase"
    Me.btnPurchase.UseVisualStyleBackColor = True
    '
    'btnHelp
    '
    Me.btnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnHelp.Location = New System.Drawing.Point(40, 561)
    Me.btnHelp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.btnHelp.Name = "btnHelp"
    Me.btnHelp.Size = New System.Drawing.Size(101, 30)
    Me.btnHelp.TabIndex = 2
    Me.btnHelp.Text = "Help"
    Me.btnHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.btnHelp.UseVisualStyleBackColor = True
    '
    'panelSplash
    '
    Me.panelSplash.BackColor = System.Drawing.Color.White
    Me.panelSplash.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.panelSplash.Controls.Add(Me.lblSplashVersion)
    Me.panelSplash.Controls.Add(Me.PictureBox1)
    Me.panelSplash.Controls.Add(Me.lblSplashCopyright)
    Me.panelSplash.Controls.Add(Me.lblSplashBody)
    Me.panelSplash.Controls.Add(Me.lblSplashTitle)
    Me.panelSplash.Dock = System.Windows.Forms.DockStyle.Top
    Me.panelSplash.Location = New System.Drawing.Point(0, 0)
    Me.panelSplash.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.panelSplash.Name = "panelSplash"
    Me.panelSplash.Size = New System.Drawing.Size(589, 418)
    Me.panelSplash.TabIndex = 9
    '
    'lblSplashVersion
    '
    Me.lblSplashVersion.AutoSize = True
    Me.lblSplashVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblSplashVersion.Location = New System.Drawing.Point(12, 389)
    Me.lblSplashVersion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.lblSplashVersion.Name = "lblSplashVersion"
    Me.lblSplashVersion.Size = New System.Drawing.Size(56, 17)
    Me.lblSplashVersion.TabIndex = 3
    Me.lblSplashVersion.Text = "Version"
    Me.lblSplashVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'PictureBox1
    '
    Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
    Me.PictureBox1.Location = New System.Drawing.Point(4, 4)
    Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.Size = New System.Drawing.Size(579, 381)
    Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
    Me.PictureBox1.TabIndex = 11
    Me.PictureBox1.TabStop = False
    '
    'lblSplashCopyright
    '
    Me.lblSplashCopyright.AutoSize = True
    Me.lblSplashCopyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblSplashCopyright.Location = New System.Drawing.Point(161, 97)
    Me.lblSplashCopyright.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.lblSplashCopyright.Name = "lblSplashCopyright"
    Me.lblSplashCopyright.Size = New System.Drawing.Size(68, 17)
    Me.lblSplashCopyright.TabIndex = 4
    Me.lblSplashCopyright.Text = "Copyright"
    Me.lblSplashCopyright.Visible = False
    '
    'lblSplashBody
    '
    Me.lblSplashBody.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblSplashBody.ForeColor = System.Drawing.Color.DarkRed
    Me.lblSplashBody.Location = New System.Drawing.Point(16, 124)
    Me.lblSplashBody.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.lblSplashBody.Name = "lblSplashBody"
    Me.lblSplashBody.Size = New System.Drawing.Size(576, 149)
    Me.lblSplashBody.TabIndex = 2
    Me.lblSplashBody.Text = "Body"
    Me.lblSplashBody.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.lblSplashBody.Visible = False
    '
    'lblSplashTitle
    '
    Me.lblSplashTitle.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.lblSplashTitle.AutoSize = True
    Me.lblSplashTitle.Font = New System.Drawing.Font("Arial Narrow", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblSplashTitle.ForeColor = System.Drawing.Color.DarkRed
    Me.lblSplashTitle.Location = New System.Drawing.Point(144, 87)
    Me.lblSplashTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.lblSplashTitle.Name = "lblSplashTitle"
    Me.lblSplashTitle.Size = New System.Drawing.Size(87, 46)
    Me.lblSplashTitle.TabIndex = 1
    Me.lblSplashTitle.Text = "Title"
    Me.lblSplashTitle.Visible = False
    '
    'grpLicense
    '
    Me.grpLicense.Controls.Add(Me.lblLicenseStatus)
    Me.grpLicense.Controls.Add(Me.txtLicense)
    Me.grpLicense.Controls.Add(Me.btnEnter)
    Me.grpLicense.Location = New System.Drawing.Point(16, 426)
    Me.grpLicense.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.grpLicense.Name = "grpLicense"
    Me.grpLicense.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.grpLicense.Size = New System.Drawing.Size(559, 128)
    Me.grpLicense.TabIndex = 10
    Me.grpLicense.TabStop = False
    Me.grpLicense.Text = "License Status"
    '
    'lblLicenseStatus
    '
    Me.lblLicenseStatus.BackColor = System.Drawing.Color.White
    Me.lblLicenseStatus.Location = New System.Drawing.Point(20, 19)
    Me.lblLicenseStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.lblLicenseStatus.Name = "lblLicenseStatus"
    Me.lblLicenseStatus.Padding = New System.Windows.Forms.Padding(7, 4, 7, 4)
    Me.lblLicenseStatus.Size = New System.Drawing.Size(516, 65)
    Me.lblLicenseStatus.TabIndex = 3
    Me.lblLicenseStatus.Text = "License status"
    Me.lblLicenseStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'txtLicense
    '
    Me.txtLicense.Location = New System.Drawing.Point(81, 94)
    Me.txtLicense.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.txtLicense.Name = "txtLicense"
    Me.txtLicense.Size = New System.Drawing.Size(328, 22)
    Me.txtLicense.TabIndex = 1
    '
    'btnEnter
    '
    Me.btnEnter.Location = New System.Drawing.Point(419, 90)
    Me.btnEnter.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.btnEnter.Name = "btnEnter"
    Me.btnEnter.Size = New System.Drawing.Size(117, 30)
    Me.btnEnter.TabIndex = 2
    Me.btnEnter.Text = "Enter"
    Me.btnEnter.UseVisualStyleBackColor = True
    '
    'FrmSplash
    '
    Me.AcceptButton = Me.btnContinue
    Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.BackColor = System.Drawing.Color.WhiteSmoke
    Me.ClientSize = New System.Drawing.Size(589, 606)
    Me.Controls.Add(Me.grpLicense)
    Me.Controls.Add(Me.btnHelp)
    Me.Controls.Add(Me.btnPurchase)
    Me.Controls.Add(Me.chkShowSplash)
    Me.Controls.Add(Me.btnContinue)
    Me.Controls.Add(Me.panelSplash)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.KeyPreview = True
    Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "FrmSplash"
    Me.ShowIcon = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Caption"
    Me.panelSplash.ResumeLayout(False)
    Me.panelSplash.PerformLayout()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grpLicense.ResumeLayout(False)
    Me.grpLicense.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents btnContinue As System.Windows.Forms.Button
  Friend WithEvents chkShowSplash As System.Windows.Forms.CheckBox
  Friend WithEvents btnPurchase As System.Windows.Forms.Button
  Friend WithEvents btnHelp As System.Windows.Forms.Button
  Friend WithEvents panelSplash As System.Windows.Forms.Panel
  Friend WithEvents lblSplashBody As System.Windows.Forms.Label
  Friend WithEvents lblSplashTitle As System.Windows.Forms.Label
  Friend WithEvents lblSplashVersion As System.Windows.Forms.Label
  Friend WithEvents lblSplashCopyright As System.Windows.Forms.Label
  Friend WithEvents tipHelp As System.Windows.Forms.ToolTip
  Friend WithEvents tipPurchase As System.Windows.Forms.ToolTip
  Friend WithEvents tipContinue As System.Windows.Forms.ToolTip
  Friend WithEvents tipShowSplash As System.Windows.Forms.ToolTip
  Friend WithEvents grpLicense As System.Windows.Forms.GroupBox
  Friend WithEvents lblLicenseStatus As System.Windows.Forms.Label
  Friend WithEvents txtLicense As System.Windows.Forms.TextBox
  Friend WithEvents btnEnter As System.Windows.Forms.Button
  Friend WithEvents tipEnter As System.Windows.Forms.ToolTip
  Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
