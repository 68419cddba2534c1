''' <summary>
''' Folders the add-in reads from, each ending in a backslash: images, templates and the user guide
''' beside the add-in, and the user's own dashboards folder.
''' </summary>
Module task4mapsVariables
    Private ReadOnly pathAddin As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location) & "\"
    Public ReadOnly pathImagesRibbonTask4Maps As String = pathAddin & "Images\"
    Public ReadOnly pathTemplatesTask4Maps As String = pathAddin & "Templates\"
    Public ReadOnly pathUserGuide As String = pathAddin & "UserGuide\"
    Public ReadOnly pathMyTask4Maps As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\My Task4Maps\"
End Module
