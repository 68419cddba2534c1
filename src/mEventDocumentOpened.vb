''' <summary>
''' Hooks a document event in MindManager and, when it fires for a document whose central topic
''' carries the tasks attribute namespace, runs the task update routines and saves that document.
''' f_ObjectToDocument turns the event source into a document, and EventDeInitDocumentOpened
''' detaches the handler again.
''' </summary>
Module mEventDocumentOpened
    Private WithEvents m_EventDocumentOpened As Mindjet.MindManager.Interop.Event

    Friend Sub EventInitDocumentOpened()
        Try
            ' The flag value is passed as given; any registration failure is swallowed and leaves
            ' the field Nothing, so no handler runs.
            Dim m_EventFlag As Integer = 128
            m_EventDocumentOpened = Connect.o_MM.Events.AddDocumentEvent(m_EventFlag, False, True, Nothing)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub m_EventDocumentOpened_Fire(ByVal eventFlag As Integer, ByVal time As Mindjet.MindManager.Interop.MmEventTime, ByVal pSource As Object, ByRef pExtra As Object) Handles m_EventDocumentOpened.Fire
        Dim o_Document As Mindjet.MindManager.Interop.Document = f_ObjectToDocument(pSource)
        Try
            If Not o_Document Is Nothing Then
                Dim doesNamespaceExist As Boolean = o_Document.CentralTopic.HasAttributesNamespace(mTaskActions.myTasksURI)
                ' The namespace on the central topic is what marks a map as a dashboard; other
                ' documents are left untouched.
                If doesNamespaceExist = True Then 'Dashboard

                    ' The four updates run in this fixed order and the save happens only after all
                    ' succeed; an exception shows its full text and skips the save.
                    mTaskActions.updateTaskDoneStatus()
                    mTaskActions.updateMainTopicCategory()
                    mTaskActions.updateCategoryMetrics()
                    mTaskActions.updateTaskArchiveStatus()
                    o_Document.Save()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Exit Sub
        End Try
        o_Document = Nothing
    End Sub

    ''' <summary>
    ''' Nothing and objects that are not documents both come back as Nothing, so callers need only
    ''' one check.
    ''' </summary>
    Friend Function f_ObjectToDocument(ByRef o_Object As Object) As Mindjet.MindManager.Interop.Document
        Dim o_CastObject As Mindjet.MindManager.Interop.Document = Nothing
        If Not o_Object Is Nothing Then
            Try
                o_CastObject = CType(o_Object, Mindjet.MindManager.Interop.Document)
            Catch ex As Exception
                o_CastObject = Nothing
            End Try
        End If
        Return o_CastObject
    End Function

    Friend Sub EventDeInitDocumentOpened()
        p_DestroyEvent(m_EventDocumentOpened)
    End Sub

    ''' <summary>
    ''' Clearing the ByRef WithEvents field detaches the Fire handler; a second call finds Nothing
    ''' and does nothing.
    ''' </summary>
    Private Sub p_DestroyEvent(ByRef m_Event As Mindjet.MindManager.Interop.Event)
        If Not m_Event Is Nothing Then
            m_Event.Enabled = False
            m_Event = Nothing
        End If
    End Sub


End Module
