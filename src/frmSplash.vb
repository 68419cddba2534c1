' Shows a splash or About window whose captions and tooltips come from resource strings, passed
' through f_Format and through f_CropShortcut, which cuts a caption at its first line feed or
' "%lf%" marker. Load fills the text, then p_Resize sets the license controls and the show-splash
' checkbox from OOptions. Clicking the title, text or panel closes the form without saving.
' Continue, Help and Purchase go through p_SaveAndClose, which stores the checkbox state unless
' the splash is forced. Entering a key writes it to OOptions.License and calls p_Resize again to
' refresh the status.
Imports System.Windows.Forms
Public Class FrmSplash

#Region "Constants & Variables"
  ''' <summary>
  ''' Callers must set this before the form loads, because Load reads it to choose the OK or
  ''' Continue captions and p_Resize reads it to show the license controls.
  ''' </summary>
  Friend BShowAsAboutDialogue As Boolean = False

#End Region

  Private Sub frmSplash_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
    Dim sHelpFeature As String

    Me.StartPosition = FormStartPosition.CenterParent
    Me.Text = f_Format(My.Resources.T_SplashCaption)
    Me.lblSplashTitle.Text = f_Format(My.Resources.T_SplashTitle)
    Me.lblSplashVersion.Text = f_Format(My.Resources.T_SplashVersion)
    Me.lblSplashBody.Text = f_Format(My.Resources.T_SplashBody, Format(f_CropShortcut(My.Resources.T_BtnHelpCaption)))
    Me.lblSplashCopyright.Text = f_Format(My.Resources.T_SplashCopy)
    Me.grpLicense.Text = f_Format(My.Resources.T_SplashLicense)
    ' Cropping again after f_Format also cuts at any line feed or marker found in the formatted
    ' text.
    Me.btnEnter.Text = f_CropShortcut(f_Format(f_CropShortcut(My.Resources.T_BtnEnterCaption)))
    p_SetToolTip(Me.tipEnter, Me.btnEnter, f_Format(f_CropShortcut(My.Resources.T_BtnEnterTip)))
    Me.chkShowSplash.Text = f_Format(f_CropShortcut(My.Resources.T_ChkShowSplashCaption))
    sHelpFeature = f_Format(f_CropShortcut(My.Resources.T_TabCaption))
    p_SetToolTip(Me.tipShowSplash, Me.chkShowSplash, f_Format(My.Resources.T_ChkShowSplashTip, sHelpFeature))
    Me.btnHelp.Text = f_CropShortcut(f_Format(f_CropShortcut(My.Resources.T_BtnHelpCaption)))
    p_SetToolTip(Me.tipHelp, Me.btnHelp, f_Format(My.Resources.T_BtnHelpTip))
    Me.btnPurchase.Text = f_CropShortcut(f_Format(f_CropShortcut(My.Resources.T_BtnPurchaseCaption)))
    p_SetToolTip(Me.tipPurchase, Me.btnPurchase, f_Format(My.Resources.T_BtnPurchaseTip))
    If Me.BShowAsAboutDialogue Then
      Me.btnContinue.Text = f_CropShortcut(f_Format(f_CropShortcut(My.Resources.T_BtnOKCaption)))
      p_SetToolTip(Me.tipContinue, Me.btnContinue, f_Format(f_CropShortcut(My.Resources.T_BtnOKTip)))
    Else
      Me.btnContinue.Text = f_CropShortcut(f_Format(f_CropShortcut(My.Resources.T_BtnContinueCaption)))
      p_SetToolTip(Me.tipContinue, Me.btnContinue, f_Format(My.Resources.T_BtnContinueTip))
    End If
    Me.btnContinue.Select()

    p_Resize()
  End Sub

  Private Sub p_Resize()
    ' True for any status other than non-expiring, or whenever the form is shown as About; it
    ' controls the key box, Enter and Purchase together.
    Dim bLicenseActive As Boolean = (OOptions.License.LicenseStatus <> ClsLicense.EnumLicenseKeyStatus.LksNonExpiring) Or Me.BShowAsAboutDialogue

    Me.lblLicenseStatus.Text = OOptions.License.LicenseStatusAsString
    Me.lblLicenseStatus.BackColor = OOptions.License.LicenseStatusAsColor
    Me.txtLicense.Visible = bLicenseActive
    Me.btnEnter.Visible = bLicenseActive
    If bLicenseActive Then
      Me.txtLicense.Text = OOptions.License.KeyText
      ' This must follow the Text assignment, since setting Text can raise TextChanged, which
      ' re-enables Enter.
      Me.btnEnter.Enabled = False
    End If

    Me.chkShowSplash.Checked = OOptions.ShowSplash
    ' When the splash is forced, the box is locked and p_SaveAndClose will not write it back.
    Me.chkShowSplash.Enabled = Not OOptions.ForceSplash
    Me.btnPurchase.Visible = bLicenseActive
  End Sub

  ''' <summary>
  ''' Clicks on the content areas use p_Close rather than p_SaveAndClose, so any checkbox change
  ''' made here is discarded.
  ''' </summary>
  Private Sub panelSplash_Click(ByVal sender As Object, ByVal e As EventArgs) Handles panelSplash.Click
    p_Close()
  End Sub

  Private Sub picSplashTitle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox1.Click
    p_Close()
  End Sub

  Private Sub lblSplashTitle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblSplashTitle.Click
    p_Close()
  End Sub

  Private Sub lblSplashVersion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblSplashVersion.Click
    p_Close()
  End Sub

  Private Sub lblSplashBody_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblSplashBody.Click
    p_Close()
  End Sub

  Private Sub lblSplashCopyright_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblSplashCopyright.Click
    p_Close()
  End Sub


  '   #####     REGISTRATION SYSTEM    #####
#Region "Registration System"
  '-----License logic-----

  Private Sub p_txtLicense_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtLicense.TextChanged
    ' Any edit, including the one p_Resize makes, enables Enter.
    Me.btnEnter.Enabled = True
  End Sub

  Private Sub btnEnter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEnter.Click
    ' p_Resize then rereads the status, text and colour after the new key is assigned.
    OOptions.License.KeyText = Me.txtLicense.Text
    Me.lblSplashVersion.Text = f_Format(My.Resources.T_SplashVersion)
    p_Resize()
  End Sub


  Private Sub p_Purchase_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPurchase.Click
    ' Opens the purchase address through the shell, then saves the checkbox state and closes.
    System.Diagnostics.Process.Start(My.Resources.Buy_URL)
    p_SaveAndClose()
  End Sub

#End Region

  Private Sub frmSplash_KeyDown(ByVal oSender As Object, ByVal oKeyEventArgs As KeyEventArgs) Handles Me.KeyDown
    p_ConsumeF1Key(oKeyEventArgs)
  End Sub


#Region "Help and Continue buttons"
  Private Sub p_ConsumeF1Key(ByRef oKeyEventArgs As KeyEventArgs)
    If oKeyEventArgs.KeyValue = Keys.F1 Then
      ' Marking the F1 key as handled stops further processing of that key.
      oKeyEventArgs.Handled = True
      p_MyHelp()
    End If
  End Sub


  Private Sub p_Help_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click
    p_MyHelp()
    p_SaveAndClose()
  End Sub

  Private Sub p_MyHelp()
    Try
      ' Opens the user guide map from the user-guide folder. Any exception is only shown in a
      ' message box, so callers such as p_Help_Click still go on to close the form.
      Connect.o_MM.Documents(False).Open(task4mapsVariables.pathUserGuide + "Task4Maps User Guide.mmap", "", True)
    Catch ex As Exception
      MsgBox(ex.ToString)
    End Try
  End Sub


  Private Sub p_Continue_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnContinue.Click
    p_SaveAndClose()
  End Sub

  Private Sub p_SaveAndClose()
    If Not OOptions.ForceSplash Then OOptions.ShowSplash = Me.chkShowSplash.Checked
    p_Close()
  End Sub

  Private Sub p_Close()
    Me.Close()
  End Sub
#End Region

  Friend Function f_CropShortcut(ByVal sCaption As String) As String
    Const sLineBreak = vbLf
    Const sHotKey = "%lf%"
    Dim nShortcutStart As Integer
    Dim sShortcutIndicator As String
    'Check if the tip contains a line break. If it does, the tip will be trimmed into the first part
    For Each sShortcutIndicator In {sLineBreak, sHotKey}
      nShortcutStart = sCaption.IndexOf(sShortcutIndicator, StringComparison.Ordinal)
      ' A marker at index 0, or one that is absent (-1), leaves the caption unchanged. "Help" +
      ' vbLf + "F1" becomes "Help", and that result is then checked for "%lf%".
      If nShortcutStart > 0 Then
        sCaption = sCaption.Substring(0, nShortcutStart)
      End If
    Next
    Return sCaption
  End Function

End Class
