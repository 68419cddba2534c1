''' <summary>
''' Asks for the new dashboard's name and one of the three templates; OK and Cancel close it via
''' DialogResult.
''' </summary>
Public Class frmNewTask4MapsMap
End Class
