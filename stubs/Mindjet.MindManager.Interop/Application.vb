' Stand-in for the host program's object model (not the real host): the application, its open
' documents, commands, options, control strip types and document events.

Public Class Application
    Private ReadOnly m_Documents As Documents

    Public Sub New()
        m_Documents = New Documents(Me)
    End Sub

    Public Property ActiveDocument As Document

    ''' <summary>The flag is accepted and ignored: every open document is listed.</summary>
    Public ReadOnly Property Documents(Optional ByVal flag As Boolean = False) As Documents
        Get
            Return m_Documents
        End Get
    End Property

    Public ReadOnly Property Commands As New Commands
    Public ReadOnly Property Options As New Options
    Public ReadOnly Property ControlStripTypeRegistry As New ControlStripTypeRegistry
    Public ReadOnly Property Events As New Events
    Public ReadOnly Property Ribbon As New Ribbon
    Public ReadOnly Property Version As String = "21.0.261"

    ''' <summary>
    ''' Raises Fire on every enabled event registered for the flag: first those registered for
    ''' before, then those for after. The list is copied first, since handlers may register again.
    ''' </summary>
    Public Sub FireDocumentEvent(ByVal flag As Integer, ByVal source As Object)
        Dim list As [Event]() = Events.List.ToArray()
        For Each e As [Event] In list
            If e.Enabled AndAlso e.Flag = flag AndAlso e.Before Then e.Raise(MmEventTime.mmEventTimeBefore, source)
        Next
        For Each e As [Event] In list
            If e.Enabled AndAlso e.Flag = flag AndAlso e.After Then e.Raise(MmEventTime.mmEventTimeAfter, source)
        Next
    End Sub
End Class

Public Class Documents
    Implements IEnumerable

    Private ReadOnly m_App As Application
    Friend ReadOnly List As New List(Of Document)

    Friend Sub New(ByVal app As Application)
        m_App = app
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return List.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return List.ToArray().GetEnumerator()
    End Function

    ''' <summary>
    ''' A file already open gives its document. A new one is read from the file; when visible it
    ''' becomes active with its central topic selected, and then the document-opened event (128)
    ''' fires.
    ''' </summary>
    Public Function Open(ByVal path As String, Optional ByVal password As String = "", Optional ByVal visible As Boolean = True) As Document
        For Each d As Document In List
            If SamePath(d.FullName, path) Then
                If visible Then d.Activate()
                Return d
            End If
        Next
        Dim doc As Document = MapFile.Load(m_App, path)
        List.Add(doc)
        If visible Then
            doc.Activate()
            doc.CentralTopic.SelectOnly()
            m_App.FireDocumentEvent(128, doc)
        End If
        Return doc
    End Function

    Friend Sub Remove(ByVal doc As Document)
        List.Remove(doc)
        If m_App.ActiveDocument Is doc Then
            m_App.ActiveDocument = If(List.Count > 0, List(List.Count - 1), Nothing)
        End If
    End Sub

    Private Shared Function SamePath(ByVal a As String, ByVal b As String) As Boolean
        Return String.Equals(a.Replace("\", "/"), b.Replace("\", "/"), StringComparison.OrdinalIgnoreCase)
    End Function
End Class

Public Class Commands
    Implements IEnumerable

    Private ReadOnly m_List As New List(Of Command)

    Public Function Add(ByVal progId As String, ByVal name As String) As Command
        Dim cmd As New Command With {.Name = name}
        m_List.Add(cmd)
        Return cmd
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return m_List.ToArray().GetEnumerator()
    End Function
End Class

Public Class Command
    Public Property Name As String = ""
    Public Property Caption As String = ""
    Public Property ToolTip As String = ""
    Public Property ImagePath As String = ""
    Public Property LargeImagePath As String = ""
    Public Property BasicCommand As Boolean
    Public Property AutomaticCallbackContext As Boolean
    Public Property VisibleInRibbon As Boolean = True

    Public Event Click()
    Public Event UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean)

    ''' <summary>What the host does when the user clicks the command.</summary>
    Public Sub DoClick()
        RaiseEvent Click()
    End Sub

    ''' <summary>What the host does when it asks the command for its state.</summary>
    Public Sub DoUpdateState(ByRef enabled As Boolean, ByRef checked As Boolean)
        RaiseEvent UpdateState(enabled, checked)
    End Sub
End Class

Public Class Options
    Public Property StartDocument As String = ""

    Public Sub SetDocumentOnStartupUseExisting(ByVal path As String)
        StartDocument = path
    End Sub
End Class

Public Class ControlStripTypeRegistry
    Private ReadOnly m_List As New List(Of ControlStripType)

    Public Function RegisterControlStripType(ByVal name As String, ByVal imagePath As String, ByVal flag As Boolean) As ControlStripType
        Dim strip As New ControlStripType With {.Name = name}
        m_List.Add(strip)
        Return strip
    End Function

    Public Sub UnRegisterControlStripType(ByVal name As String)
        m_List.RemoveAll(Function(s) s.Name = name)
    End Sub
End Class

Public Class ControlStripType
    Friend Name As String
    Public Property FriendlyName As String = ""
    Public Property Command As Command
End Class

Public Class Events
    Friend ReadOnly List As New List(Of [Event])

    Public Function AddDocumentEvent(ByVal flag As Integer, ByVal before As Boolean, ByVal after As Boolean, ByVal filter As Object) As [Event]
        Dim e As New [Event] With {.Flag = flag, .Before = before, .After = after}
        List.Add(e)
        Return e
    End Function
End Class

Public Class [Event]
    Friend Flag As Integer
    Friend Before As Boolean
    Friend After As Boolean

    Public Property Enabled As Boolean = True

    Public Event Fire(ByVal eventFlag As Integer, ByVal time As MmEventTime, ByVal pSource As Object, ByRef pExtra As Object)

    Friend Sub Raise(ByVal time As MmEventTime, ByVal source As Object)
        Dim extra As Object = Nothing
        RaiseEvent Fire(Flag, time, source, extra)
    End Sub
End Class
