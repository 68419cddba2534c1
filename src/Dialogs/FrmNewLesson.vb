Namespace Dialogs
''' <summary>
''' Asks for the lesson's category, name and keywords; OK and Cancel close it via DialogResult.
''' </summary>
Public Class FrmNewLesson
End Class
End Namespace
