''' <summary>
''' Shows the selected topic's Topic_Id; see mDevelopmentTools.ViewAttributes.
''' </summary>
Public Class frmEditCustomAttributes
End Class
