''' <summary>
''' Builds the add-in's ribbon tab and its groups.
''' </summary>
Module mRibbon
    Public Function CreateRibbon(ByVal oApp As Mindjet.MindManager.Interop.Application, ByVal sProgIdBase As String, ByVal sUri As String) As Mindjet.MindManager.Interop.RibbonTab
        ' Both helpers only pass their arguments to the host's Add methods and return the new tab
        ' or group, and the module keeps no reference to either.
        Return oApp.Ribbon.Tabs.Add(sProgIdBase, sUri)
    End Function

    Public Function CreateGroupTab(ByVal oTab As Mindjet.MindManager.Interop.RibbonTab, ByVal sCaption As String, ByVal sUri As String) As Mindjet.MindManager.Interop.RibbonGroup
        Return oTab.Groups.Add(sCaption, sUri)
    End Function
End Module
