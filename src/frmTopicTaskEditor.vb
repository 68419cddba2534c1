''' <summary>
''' Declares an empty public class with no members in this declaration.
''' </summary>
Public Class frmTopicTaskEditor
End Class
