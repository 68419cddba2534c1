''' <summary>
''' State and helpers shared by Connect and the forms.
''' </summary>
Module MGlobal
    Public OOptions As ClsOptions
    ''' <summary>
    ''' True while the add-in runs on its trial.
    ''' </summary>
    Public appStatusTrial As Boolean = False

    ''' <summary>
    ''' Shows the splash modally, as the About dialogue when bShowAsAbout is set. It shows when asked,
    ''' or when ShowSplash or ForceSplash is on.
    ''' </summary>
    Public Sub p_ModalSplash(ByVal bShowAsAbout As Boolean, ByVal bShowAlways As Boolean)
        If bShowAsAbout Or bShowAlways Or OOptions.ShowSplash Or OOptions.ForceSplash Then
            Using oSplash As New FrmSplash
                oSplash.BShowAsAboutDialogue = bShowAsAbout
                oSplash.ShowDialog()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Fills the placeholders of a resource string: %version% with the add-in version and %1%, %2%
    ''' ... with the values in order.
    ''' </summary>
    Public Function f_Format(ByVal sText As String, ByVal ParamArray aValues() As Object) As String
        sText = sText.Replace("%version%", Modules.MCheckForUpdates.Version)
        For i As Integer = 0 To aValues.Length - 1
            sText = sText.Replace("%" & (i + 1) & "%", CStr(aValues(i)))
        Next
        Return sText
    End Function

    Public Sub p_SetToolTip(ByVal oTip As ToolTip, ByVal oControl As Control, ByVal sText As String)
        oTip.SetToolTip(oControl, sText)
    End Sub
End Module
