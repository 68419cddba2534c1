' Listens for object-modified events in the active MindManager document and, after each one,
' refreshes task status, categories and metrics for maps tagged with the add-in's attribute
' namespace. EventInit registers two document events and EventDeInit disables and releases them,
' so the handler fires only between those two calls.
Imports Mindjet.MindManager
Imports Mindjet.MindManager.Interop
Module mEventObjectModified
    Private WithEvents m_EventObjectModified As Mindjet.MindManager.Interop.Event
    Private WithEvents m_EventObjectModifiedAfter As Mindjet.MindManager.Interop.Event
    ''' <summary>
    ''' Immutable pair of a topic GUID and its progress value, set only through the constructor.
    ''' </summary>
    Public Class c_topicProgress
        Private GUID As String
        Private Progress As Integer

        Sub New(ByVal TopicGUID As String, ByVal TopicProgress As Integer)
            GUID = TopicGUID
            Progress = TopicProgress
        End Sub

        Public ReadOnly Property tGUID As String
            Get
                Return GUID
            End Get
        End Property

        Public ReadOnly Property tProgress As Integer
            Get
                Return Progress
            End Get
        End Property
    End Class


    Private topicCollection As ArrayList = New ArrayList
    Private ProgressChanged As Boolean
    ''' <summary>
    ''' Registration errors are swallowed, leaving a field Nothing; p_DestroyEvent's null check then
    ''' skips it.
    ''' </summary>
    Friend Sub EventInit()
        Try
            Dim v_ModifiedType As Integer = 4
            m_EventObjectModified = Connect.o_MM.Events.AddDocumentEvent(v_ModifiedType, True, False, Nothing)
            m_EventObjectModifiedAfter = Connect.o_MM.Events.AddDocumentEvent(v_ModifiedType, False, True, Nothing)
        Catch ex As Exception
            'ignore error
        End Try
    End Sub
    ''' <summary>
    ''' Acts on the active document rather than pSource, running done status, main-topic category
    ''' and category metrics in that order.
    ''' </summary>
    Private Sub m_EventObjectModifiedAfter_Fire( _
       ByVal eventFlag As Integer, _
       ByVal time As Mindjet.MindManager.Interop.MmEventTime, _
       ByVal pSource As Object, _
       ByRef pExtra As Object) _
        Handles m_EventObjectModifiedAfter.Fire

        Dim o_CurrentDoc As Document = Connect.o_MM.ActiveDocument

        Try


            ' Only maps whose central topic carries this namespace are processed, and only while
            ' the auto-schedule setting is on.
            If o_CurrentDoc.CentralTopic.HasAttributesNamespace("http://www.brimevia.co.uk/Task4Maps") = True Then
                If My.Settings.autoScheduleOnnOff = True Then

                    updateTaskDoneStatus()
                    updateMainTopicCategory()
                    updateCategoryMetrics()
                End If
            End If

        Catch exc As Exception
            MsgBox(exc.ToString)
        End Try

        o_CurrentDoc = Nothing

    End Sub
    ''' <summary>
    ''' A non-Document makes DirectCast throw, which is caught and returned as Nothing, as is
    ''' Nothing input.
    ''' </summary>
    Friend Function f_ObjectToDocument(ByRef o_Object As Object) As Document
        'null returned on fail
        Dim o_Document As Document = Nothing

        If Not o_Object Is Nothing Then
            Try
                o_Document = DirectCast(o_Object, Document)
            Catch exc As Exception
                o_Document = Nothing
            End Try
        End If

        f_ObjectToDocument = o_Document
    End Function
    Friend Sub EventDeInit()
        p_DestroyEvent(m_EventObjectModified)
        p_DestroyEvent(m_EventObjectModifiedAfter)
    End Sub
    ''' <summary>
    ''' ByRef lets this clear the caller's field after disabling the event so it stops firing.
    ''' </summary>
    Private Sub p_DestroyEvent( _
       ByRef m_Event As Mindjet.MindManager.Interop.Event)

        If Not m_Event Is Nothing Then
            m_Event.Enabled = False
            m_Event = Nothing
        End If

    End Sub
End Module
