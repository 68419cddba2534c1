' Stand-in for the host program's object model (not the real host): a document is a tree of
' topics read from and saved to a .mmap file in the stand-in's own XML form (see MapFile).

Imports System.Xml.Linq

Public Class Document
    Private ReadOnly m_App As Application

    Friend Sub New(ByVal app As Application, ByVal fullName As String)
        m_App = app
        Me.FullName = fullName
        Selection = New Selection
        Filter = New Filter(Me)
        MapMarkerGroups = New MapMarkerGroups
    End Sub

    Public ReadOnly Property FullName As String
    Public Property CentralTopic As Topic
    Public ReadOnly Property Selection As Selection
    Public ReadOnly Property Filter As Filter
    Public ReadOnly Property MapMarkerGroups As MapMarkerGroups

    ''' <summary>A snapshot of every topic, the central topic first, in tree order.</summary>
    Public Function Range(ByVal rangeType As MmRange, Optional ByVal flag As Boolean = True) As Topics
        Dim list As New List(Of Topic)
        CentralTopic.AddTree(list)
        Return New Topics(list, Nothing)
    End Function

    Public Sub Save()
        MapFile.Save(Me)
    End Sub

    Public Sub Close()
        m_App.Documents.Remove(Me)
    End Sub

    Public Sub Activate()
        m_App.ActiveDocument = Me
    End Sub

    ''' <summary>The last zoom asked for; the stand-in draws nothing.</summary>
    Public Property LastZoom As MmZoomOption

    Public Sub Zoom(ByVal zoomOption As MmZoomOption)
        LastZoom = zoomOption
    End Sub

    ''' <summary>Selects fallback when the selected topic is no longer in the map.</summary>
    Friend Sub KeepSelection(ByVal fallback As Topic)
        If Selection.PrimaryTopic Is Nothing OrElse Selection.PrimaryTopic.InMap() Then Return
        Selection.PrimaryTopic = If(fallback.InMap(), fallback, CentralTopic)
    End Sub
End Class

Public Class Selection
    Public Property PrimaryTopic As Topic

    Public ReadOnly Property PrimaryObject As DocumentObject
        Get
            If PrimaryTopic Is Nothing Then Return Nothing
            Return New DocumentObject
        End Get
    End Property
End Class

Public Class DocumentObject
    Public ReadOnly Property Type As MmDocumentObjectType = MmDocumentObjectType.mmDocumentObjectTypeTopic
End Class

Public Class Filter
    Private ReadOnly m_Doc As Document

    Friend Sub New(ByVal doc As Document)
        m_Doc = doc
    End Sub

    ''' <summary>
    ''' Hides every topic that is not the selected one, one of its ancestors or one of its
    ''' descendants, and shows those.
    ''' </summary>
    Public Sub FilterSelectedTopics(ByVal filterOption As MmTopicFilterOption)
        Dim sel As Topic = m_Doc.Selection.PrimaryTopic
        If sel Is Nothing Then Return
        For Each t As Topic In m_Doc.Range(MmRange.mmRangeAllTopics)
            t.Filtered = Not (t.IsWithin(sel) OrElse sel.IsWithin(t))
        Next
    End Sub

    Public Sub RevealFilteredTopics()
        For Each t As Topic In m_Doc.Range(MmRange.mmRangeAllTopics)
            t.Filtered = False
        Next
    End Sub
End Class

Public Class MapMarkerGroups
    Implements IEnumerable

    Friend ReadOnly List As New List(Of MapMarkerGroup)

    Public Function AddTextLabelMarkerGroup(ByVal name As String) As MapMarkerGroup
        Dim group As New MapMarkerGroup With {.Name = name}
        List.Add(group)
        Return group
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return List.ToArray().GetEnumerator()
    End Function
End Class

Public Class MapMarkerGroup
    Implements IEnumerable

    Friend ReadOnly List As New List(Of MapMarker)

    Public Property Name As String = ""

    Public ReadOnly Property Count As Integer
        Get
            Return List.Count
        End Get
    End Property

    Public Function AddTextLabelMarker(ByVal label As String) As MapMarker
        Dim marker As New MapMarker With {.Label = label}
        List.Add(marker)
        Return marker
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return List.ToArray().GetEnumerator()
    End Function
End Class

Public Class MapMarker
    Public Property Label As String = ""
End Class

''' <summary>
''' The file form: UTF-8 XML, root &lt;Map&gt; holding one &lt;Topic&gt; (the central topic, see
''' Topic.ToXml) and then &lt;MarkerGroup Name=""&gt;&lt;Marker Label=""/&gt;&lt;/MarkerGroup&gt;
''' elements.
''' </summary>
Friend Module MapFile
    Function Load(ByVal app As Application, ByVal path As String) As Document
        Dim root As XElement = XDocument.Parse(IO.File.ReadAllText(path)).Root
        Dim doc As New Document(app, path)
        doc.CentralTopic = New Topic(doc, Nothing)
        doc.CentralTopic.ReadXml(root.Element("Topic"))
        For Each g As XElement In root.Elements("MarkerGroup")
            Dim group As MapMarkerGroup = doc.MapMarkerGroups.AddTextLabelMarkerGroup(CStr(g.Attribute("Name")))
            For Each m As XElement In g.Elements("Marker")
                group.AddTextLabelMarker(CStr(m.Attribute("Label")))
            Next
        Next
        Return doc
    End Function

    Sub Save(ByVal doc As Document)
        Dim root As New XElement("Map", doc.CentralTopic.ToXml())
        For Each group As MapMarkerGroup In doc.MapMarkerGroups
            Dim g As New XElement("MarkerGroup", New XAttribute("Name", group.Name))
            For Each m As MapMarker In group
                g.Add(New XElement("Marker", New XAttribute("Label", m.Label)))
            Next
            root.Add(g)
        Next
        IO.File.WriteAllText(doc.FullName, "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf & root.ToString() & vbLf, New System.Text.UTF8Encoding(False))
    End Sub
End Module
