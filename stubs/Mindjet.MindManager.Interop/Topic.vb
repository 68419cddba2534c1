' Stand-in for the host program's object model (not the real host): a topic, its subtopics and
' what it carries (attributes, task, notes, custom properties, control strips, labels, colours).

Imports System.Globalization
Imports System.Xml.Linq

Public Class Topic
    Private ReadOnly m_Doc As Document
    Private m_Parent As Topic
    Friend ReadOnly Children As New List(Of Topic)
    ''' <summary>Each entry is {namespace, name, value}.</summary>
    Friend ReadOnly AttributeList As New List(Of String())
    Friend ReadOnly PropertyList As New List(Of CustomProperty)
    Private ReadOnly m_Strips As New List(Of String)
    Private m_Hyperlink As String = ""

    Friend Sub New(ByVal doc As Document, ByVal parent As Topic)
        m_Doc = doc
        m_Parent = parent
        Guid = System.Guid.NewGuid().ToString()
    End Sub

    ''' <summary>The attributes of one namespace; topic(ns) reads the same.</summary>
    Default Public ReadOnly Property Attributes(ByVal ns As String) As Attributes
        Get
            Return New Attributes(Me, ns)
        End Get
    End Property

    Public Function HasAttributesNamespace(ByVal ns As String) As Boolean
        Return AttributeList.Exists(Function(a) a(0) = ns)
    End Function

    Public Property Text As String = ""
    Public ReadOnly Property Guid As String
    Public Property Collapsed As Boolean
    Public Property Filtered As Boolean
    Public ReadOnly Property Task As New Task
    Public ReadOnly Property Notes As New Notes
    Public ReadOnly Property TextLabels As New TextLabels
    Public ReadOnly Property FillColor As New TopicColor
    Public ReadOnly Property TextColor As New TopicColor
    Public ReadOnly Property Shape As New Shape
    Public ReadOnly Property SubTopicsLayout As New SubTopicsLayout

    Public ReadOnly Property Path As String
        Get
            Return m_Doc.FullName
        End Get
    End Property

    Public ReadOnly Property DataContainer As DataContainer
        Get
            Return New DataContainer(Me)
        End Get
    End Property

    ''' <summary>A snapshot of the direct subtopics; the flag is accepted and ignored.</summary>
    Public ReadOnly Property SubTopics(Optional ByVal flag As Boolean = False) As Topics
        Get
            Return New Topics(New List(Of Topic)(Children), Me)
        End Get
    End Property

    Public ReadOnly Property AllSubTopics As Topics
        Get
            Return New Topics(New List(Of Topic)(Children), Me)
        End Get
    End Property

    Public ReadOnly Property ParentTopic As Topic
        Get
            Return m_Parent
        End Get
    End Property

    Public ReadOnly Property IsCentralTopic As Boolean
        Get
            Return m_Doc.CentralTopic Is Me
        End Get
    End Property

    Public ReadOnly Property IsMainTopic As Boolean
        Get
            Return m_Parent IsNot Nothing AndAlso m_Parent.IsCentralTopic
        End Get
    End Property

    Public ReadOnly Property IsSubTopic As Boolean
        Get
            Return m_Parent IsNot Nothing AndAlso Not m_Parent.IsCentralTopic
        End Get
    End Property

    Public ReadOnly Property IsInRollupBranch As Boolean
        Get
            ' In this stub every topic answers False, whereas MindManager reports whether the
            ' topic actually lies in a rollup branch.
            Return False
        End Get
    End Property

    Public Function AddSubTopic(ByVal text As String) As Topic
        Dim t As New Topic(m_Doc, Me) With {.Text = text}
        Children.Add(t)
        Return t
    End Function

    Public Function AddBalancedSubTopic(ByVal text As String) As Topic
        ' In this stub the topic is simply appended like AddSubTopic, whereas MindManager places a
        ' balanced subtopic on the side that keeps the map balanced.
        Return AddSubTopic(text)
    End Function

    ''' <summary>Takes the topic out of the map; it still answers reads.</summary>
    Public Sub Delete()
        If m_Parent Is Nothing Then Return
        m_Parent.Children.Remove(Me)
        m_Doc.KeepSelection(m_Parent)
    End Sub

    Public Sub SelectOnly()
        m_Doc.Selection.PrimaryTopic = Me
    End Sub

    Public Function ContainsControlStripType(ByVal name As String) As Boolean
        Return m_Strips.Contains(name)
    End Function

    Public Sub AddControlStripType(ByVal name As String)
        If Not m_Strips.Contains(name) Then m_Strips.Add(name)
    End Sub

    Public Sub RemoveControlStripType(ByVal name As String)
        m_Strips.Remove(name)
    End Sub

    Public Sub CreateHyperlinkToTopicByGuid(ByVal topicGuid As String, ByVal documentPath As String)
        m_Hyperlink = documentPath & "#" & topicGuid
    End Sub

    ''' <summary>This topic and its whole subtree as one &lt;Topic&gt; element of the file form.</summary>
    Public Property Xml As String
        Get
            Return ToXml().ToString()
        End Get
        Set(ByVal value As String)
            ReadXml(XElement.Parse(value))
            m_Doc.KeepSelection(Me)
        End Set
    End Property

    Friend Sub AddTree(ByVal list As List(Of Topic))
        list.Add(Me)
        For Each t As Topic In Children
            t.AddTree(list)
        Next
    End Sub

    ''' <summary>True when this topic is other or lies under it.</summary>
    Friend Function IsWithin(ByVal other As Topic) As Boolean
        Dim t As Topic = Me
        Do While t IsNot Nothing
            If t Is other Then Return True
            t = t.m_Parent
        Loop
        Return False
    End Function

    Friend Function InMap() As Boolean
        Dim t As Topic = Me
        Do While t.m_Parent IsNot Nothing
            If Not t.m_Parent.Children.Contains(t) Then Return False
            t = t.m_Parent
        Loop
        Return t.IsCentralTopic
    End Function

    ''' <summary>Moves this topic under newParent at index (1 is the first).</summary>
    Friend Sub MoveTo(ByVal newParent As Topic, ByVal index As Integer)
        If m_Parent IsNot Nothing Then m_Parent.Children.Remove(Me)
        m_Parent = newParent
        newParent.Children.Insert(Math.Max(0, Math.Min(index - 1, newParent.Children.Count)), Me)
    End Sub

    Friend Function ToXml() As XElement
        Dim el As New XElement("Topic", New XAttribute("Text", Text), New XAttribute("Guid", Guid))
        If Collapsed Then el.Add(New XAttribute("Collapsed", "True"))
        If Filtered Then el.Add(New XAttribute("Filtered", "True"))
        If FillColor.ToString() <> "" Then el.Add(New XAttribute("FillColor", FillColor.ToString()))
        If TextColor.ToString() <> "" Then el.Add(New XAttribute("TextColor", TextColor.ToString()))
        If m_Hyperlink <> "" Then el.Add(New XAttribute("Hyperlink", m_Hyperlink))
        For Each a As String() In AttributeList
            el.Add(New XElement("Attribute", New XAttribute("Namespace", a(0)), New XAttribute("Name", a(1)), New XAttribute("Value", a(2))))
        Next
        If Not Task.IsDefault Then el.Add(Task.ToXml())
        If Notes.Text <> "" Then el.Add(New XElement("Notes", Notes.Text))
        For Each p As CustomProperty In PropertyList
            el.Add(New XElement("CustomProperty", New XAttribute("Name", p.CustomPropertyName), New XAttribute("Value", Convert.ToString(p.Value, CultureInfo.InvariantCulture))))
        Next
        For Each s As String In m_Strips
            el.Add(New XElement("ControlStrip", New XAttribute("Type", s)))
        Next
        For Each s As String In TextLabels.List
            el.Add(New XElement("TextLabel", New XAttribute("Text", s)))
        Next
        For Each t As Topic In Children
            el.Add(t.ToXml())
        Next
        Return el
    End Function

    ''' <summary>Replaces this topic's content and subtopics with the element's.</summary>
    Friend Sub ReadXml(ByVal el As XElement)
        Text = If(CStr(el.Attribute("Text")), "")
        _Guid = If(CStr(el.Attribute("Guid")), System.Guid.NewGuid().ToString())
        Collapsed = IsTrue(CStr(el.Attribute("Collapsed")))
        Filtered = IsTrue(CStr(el.Attribute("Filtered")))
        FillColor.Parse(CStr(el.Attribute("FillColor")))
        TextColor.Parse(CStr(el.Attribute("TextColor")))
        m_Hyperlink = If(CStr(el.Attribute("Hyperlink")), "")
        AttributeList.Clear()
        PropertyList.Clear()
        m_Strips.Clear()
        TextLabels.List.Clear()
        Children.Clear()
        Task.ReadXml(el.Element("Task"))
        Notes.Text = If(CStr(el.Element("Notes")), "")
        For Each c As XElement In el.Elements()
            Select Case c.Name.LocalName
                Case "Attribute"
                    AttributeList.Add({CStr(c.Attribute("Namespace")), CStr(c.Attribute("Name")), If(CStr(c.Attribute("Value")), "")})
                Case "CustomProperty"
                    PropertyList.Add(New CustomProperty With {.CustomPropertyName = CStr(c.Attribute("Name")), .Value = If(CStr(c.Attribute("Value")), "")})
                Case "ControlStrip"
                    m_Strips.Add(CStr(c.Attribute("Type")))
                Case "TextLabel"
                    TextLabels.List.Add(CStr(c.Attribute("Text")))
                Case "Topic"
                    Dim t As New Topic(m_Doc, Me)
                    t.ReadXml(c)
                    Children.Add(t)
            End Select
        Next
    End Sub

    Friend Shared Function IsTrue(ByVal s As String) As Boolean
        Return String.Equals(s, "True", StringComparison.OrdinalIgnoreCase)
    End Function
End Class

''' <summary>A snapshot of topics, taken when the collection was asked for.</summary>
Public Class Topics
    Implements IEnumerable

    Private ReadOnly m_List As List(Of Topic)
    Private ReadOnly m_Owner As Topic

    Friend Sub New(ByVal list As List(Of Topic), ByVal owner As Topic)
        m_List = list
        m_Owner = owner
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return m_List.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return m_List.GetEnumerator()
    End Function

    ''' <summary>Moves the topic to position index (1 is the first) among the owner's subtopics.</summary>
    Public Sub Insert(ByVal topic As Topic, ByVal index As Integer)
        topic.MoveTo(m_Owner, index)
    End Sub
End Class

Public Class Attributes
    Private ReadOnly m_Topic As Topic
    Private ReadOnly m_Ns As String

    Friend Sub New(ByVal topic As Topic, ByVal ns As String)
        m_Topic = topic
        m_Ns = ns
    End Sub

    Private Function Find(ByVal name As String) As String()
        Return m_Topic.AttributeList.Find(Function(a) a(0) = m_Ns AndAlso a(1) = name)
    End Function

    ''' <summary>"" when the attribute is missing.</summary>
    Public Function GetAttributeValue(ByVal name As String) As String
        Dim a As String() = Find(name)
        Return If(a Is Nothing, "", a(2))
    End Function

    Public Sub SetAttributeValue(ByVal name As String, ByVal value As String)
        Dim a As String() = Find(name)
        If a Is Nothing Then
            m_Topic.AttributeList.Add({m_Ns, name, value})
        Else
            a(2) = value
        End If
    End Sub

    Public Function HasAttribute(ByVal name As String) As Boolean
        Return Find(name) IsNot Nothing
    End Function
End Class

''' <summary>A date crosses the host as an OLE date: a task without one reads OLE date 0 (30 December
''' 1899), and setting Nothing (Date.MinValue, OLE date 0 too) or that date clears it.</summary>
Public Class Task
    Private Shared ReadOnly NoDate As Date = Date.FromOADate(0)
    Private m_Minutes As Double
    Private m_DueDate As Date = NoDate
    Private m_StartDate As Date = NoDate

    Public Property DueDate As Date
        Get
            Return m_DueDate
        End Get
        Set(ByVal value As Date)
            m_DueDate = If(value = Date.MinValue, NoDate, value)
        End Set
    End Property

    Public Property StartDate As Date
        Get
            Return m_StartDate
        End Get
        Set(ByVal value As Date)
            m_StartDate = If(value = Date.MinValue, NoDate, value)
        End Set
    End Property
    Public Property Complete As Integer
    Public Property Priority As MmTaskPriority
    Public Property DurationUnit As MmDurationUnit = MmDurationUnit.mmDurationUnitHour
    Public Property Milestone As Boolean
    Public Property Resources As String = ""

    Public ReadOnly Property HasDueDate As Boolean
        Get
            Return DueDate <> NoDate
        End Get
    End Property

    Public ReadOnly Property HasStartDate As Boolean
        Get
            Return StartDate <> NoDate
        End Get
    End Property

    Public ReadOnly Property IsDone As Boolean
        Get
            Return Complete = 100
        End Get
    End Property

    Public ReadOnly Property IsEmpty As Boolean
        Get
            Return Not HasDueDate AndAlso Not HasStartDate AndAlso Priority = MmTaskPriority.mmTaskPriorityNone AndAlso Complete = 0 AndAlso m_Minutes = 0
        End Get
    End Property

    ''' <summary>Minutes in one unit: a day is 8 hours, a week 5 days, a month 20 days.</summary>
    Private Shared Function UnitMinutes(ByVal unit As MmDurationUnit) As Double
        Select Case unit
            Case MmDurationUnit.mmDurationUnitMinute : Return 1
            Case MmDurationUnit.mmDurationUnitDay : Return 480
            Case MmDurationUnit.mmDurationUnitWeek : Return 2400
            Case MmDurationUnit.mmDurationUnitMonth : Return 9600
            Case Else : Return 60
        End Select
    End Function

    Public Function GetDuration(ByVal unit As MmDurationUnit) As Double
        Return m_Minutes / UnitMinutes(unit)
    End Function

    Public Sub SetDuration(ByVal unit As MmDurationUnit, ByVal value As Double)
        m_Minutes = value * UnitMinutes(unit)
    End Sub

    Public Property DurationInHours As Double
        Get
            Return m_Minutes / 60
        End Get
        Set(ByVal value As Double)
            m_Minutes = value * 60
        End Set
    End Property

    Friend ReadOnly Property IsDefault As Boolean
        Get
            Return IsEmpty AndAlso DurationUnit = MmDurationUnit.mmDurationUnitHour AndAlso Not Milestone AndAlso Resources = ""
        End Get
    End Property

    Friend Function ToXml() As XElement
        Dim inv As CultureInfo = CultureInfo.InvariantCulture
        Return New XElement("Task",
            New XAttribute("DueDate", If(HasDueDate, DueDate.ToString("yyyy-MM-ddTHH:mm:ss", inv), "")),
            New XAttribute("StartDate", If(HasStartDate, StartDate.ToString("yyyy-MM-ddTHH:mm:ss", inv), "")),
            New XAttribute("Complete", Complete.ToString(inv)),
            New XAttribute("Priority", CInt(Priority).ToString(inv)),
            New XAttribute("Duration", m_Minutes.ToString(inv)),
            New XAttribute("DurationUnit", CInt(DurationUnit).ToString(inv)),
            New XAttribute("Milestone", Milestone.ToString()),
            New XAttribute("Resources", Resources))
    End Function

    ''' <summary>Resets every field, then reads those the element gives (Nothing gives none).</summary>
    Friend Sub ReadXml(ByVal el As XElement)
        Dim inv As CultureInfo = CultureInfo.InvariantCulture
        DueDate = Nothing
        StartDate = Nothing
        Complete = 0
        Priority = MmTaskPriority.mmTaskPriorityNone
        m_Minutes = 0
        DurationUnit = MmDurationUnit.mmDurationUnitHour
        Milestone = False
        Resources = ""
        If el Is Nothing Then Return
        Dim s As String
        s = CStr(el.Attribute("DueDate")) : If s <> "" Then DueDate = Date.Parse(s, inv)
        s = CStr(el.Attribute("StartDate")) : If s <> "" Then StartDate = Date.Parse(s, inv)
        s = CStr(el.Attribute("Complete")) : If s <> "" Then Complete = Integer.Parse(s, inv)
        s = CStr(el.Attribute("Priority")) : If s <> "" Then Priority = CType(Integer.Parse(s, inv), MmTaskPriority)
        s = CStr(el.Attribute("Duration")) : If s <> "" Then m_Minutes = Double.Parse(s, inv)
        s = CStr(el.Attribute("DurationUnit")) : If s <> "" Then DurationUnit = CType(Integer.Parse(s, inv), MmDurationUnit)
        Milestone = Topic.IsTrue(CStr(el.Attribute("Milestone")))
        Resources = If(CStr(el.Attribute("Resources")), "")
    End Sub
End Class

''' <summary>Plain text: Text and TextRTF read and write the same string.</summary>
Public Class Notes
    Public Property Text As String = ""

    Public Property TextRTF As String
        Get
            Return Text
        End Get
        Set(ByVal value As String)
            Text = value
        End Set
    End Property

    Public Sub Insert(ByVal value As String)
        Text &= value
    End Sub

    Public Sub Commit()
    End Sub
End Class

Public Class TextLabels
    Friend ReadOnly List As New List(Of String)

    Public Sub AddTextLabel(ByVal text As String, ByVal flag As Boolean)
        List.Add(text)
    End Sub
End Class

''' <summary>ToString gives "#AARRGGBB", or "" while no colour is set.</summary>
Public Class TopicColor
    Private m_Text As String = ""

    Public Sub SetARGB(ByVal a As Integer, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer)
        m_Text = String.Format("#{0:X2}{1:X2}{2:X2}{3:X2}", a, r, g, b)
    End Sub

    ''' <summary>Takes "#AARRGGBB" or a decimal ARGB integer.</summary>
    Friend Sub Parse(ByVal s As String)
        If String.IsNullOrEmpty(s) Then
            m_Text = ""
        ElseIf s.StartsWith("#") Then
            m_Text = s.ToUpperInvariant()
        Else
            m_Text = "#" & (Long.Parse(s, CultureInfo.InvariantCulture) And &HFFFFFFFFL).ToString("X8")
        End If
    End Sub

    Public Overrides Function ToString() As String
        Return m_Text
    End Function
End Class

Public Class Shape
    Friend Standard As MmStandardTopicShape
    Friend Floating As MmFloatingTopicShape
    Friend Callout As MmCalloutTopicShape

    Public Sub SetTypes(ByVal standardShape As MmStandardTopicShape, ByVal floatingShape As MmFloatingTopicShape, ByVal calloutShape As MmCalloutTopicShape)
        Standard = standardShape
        Floating = floatingShape
        Callout = calloutShape
    End Sub
End Class

Public Class SubTopicsLayout
    Public Property ConnectionStyle As MmSubTopicsConnectionStyle
End Class

Public Class DataContainer
    Private ReadOnly m_Topic As Topic

    Friend Sub New(ByVal topic As Topic)
        m_Topic = topic
    End Sub

    Public ReadOnly Property DataContainerType As MmDataContainerType
        Get
            If m_Topic.PropertyList.Count > 0 Then Return MmDataContainerType.mmDataContainerTypeCustomProperties
            Return MmDataContainerType.mmDataContainerTypeNone
        End Get
    End Property

    Public ReadOnly Property CustomProperties As CustomProperties
        Get
            Return New CustomProperties(m_Topic)
        End Get
    End Property
End Class

Public Class CustomProperties
    Private ReadOnly m_Topic As Topic

    Friend Sub New(ByVal topic As Topic)
        m_Topic = topic
    End Sub

    Public ReadOnly Property CustomPropertyCollection As IEnumerable
        Get
            Return m_Topic.PropertyList.ToArray()
        End Get
    End Property
End Class

Public Class CustomProperty
    Public Property CustomPropertyName As String = ""
    Public Property Value As Object = ""
End Class
