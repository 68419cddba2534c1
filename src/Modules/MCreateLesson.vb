' Files a lesson into a separate lessons-learned dashboard map kept in the user's application-data
' folder. NewLesson opens that map, finds or creates a main topic for the category, adds a topic
' for the lesson that copies the source topic's notes and links back to it, turns comma-separated
' keywords into text-label markers and labels, then saves and closes the map.
Namespace Modules
Module MCreateLesson

    Public Sub NewLesson(ByVal lessonCategory As String, ByVal lessonName As String, ByVal lessonKeywords As String, ByRef lessonTopic As Mindjet.MindManager.Interop.Topic)
        Dim i_lessonCategoryExisits As Boolean = False
        Dim o_lessonCategoryTopicRef As Mindjet.MindManager.Interop.Topic
        Dim lessonNameTopic As Mindjet.MindManager.Interop.Topic

        Dim i_Topics As Mindjet.MindManager.Interop.Topics
        Dim i_Doc As Mindjet.MindManager.Interop.Document

        Dim t4mLesson As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\BrimeVia\Task4Maps\" & "T4M LLD.mmap"
        If System.IO.File.Exists(t4mLesson) = True Then
            i_Doc = Connect.o_MM.Documents.Open(t4mLesson, , False)
        Else
            MsgBox("Task4Maps could not locate the Lesson Learned Dashboard. Please check it has not been moved or become corrupt.", MsgBoxStyle.Information, "Task4Maps Notification")
            Exit Sub
        End If

        i_Topics = i_Doc.Range(Mindjet.MindManager.Interop.MmRange.mmRangeAllTopics, True)

        Dim i_Topic As Mindjet.MindManager.Interop.Topic
        Dim i_enumTopic As System.Collections.IEnumerator = i_Topics.GetEnumerator
        ' Only main topics are compared with the category, by their text; the first match is used
        ' and ends the scan.
        While i_enumTopic.MoveNext
            i_Topic = DirectCast(i_enumTopic.Current, Mindjet.MindManager.Interop.Topic)

            If i_Topic.IsMainTopic = True Then
                If i_Topic.Text = lessonCategory Then
                    i_lessonCategoryExisits = True
                    o_lessonCategoryTopicRef = i_Topic
                    Exit While
                End If
            End If
        End While

        ' The Then branch is empty: only a missing category needs a new topic, added under the
        ' central topic and styled as a rounded rectangle with a dark red fill and white text.
        If i_lessonCategoryExisits = True Then
        Else
            o_lessonCategoryTopicRef = i_Doc.CentralTopic.AddBalancedSubTopic(lessonCategory)
            With o_lessonCategoryTopicRef
                .Shape.SetTypes(Mindjet.MindManager.Interop.MmStandardTopicShape.mmStandardTopicShapeRoundedRectangle, Mindjet.MindManager.Interop.MmFloatingTopicShape.mmFloatingTopicShapeNone, Mindjet.MindManager.Interop.MmCalloutTopicShape.mmCalloutTopicShapeNone)
                .FillColor.SetARGB(255, 128, 0, 0)
                .TextColor.SetARGB(255, 255, 255, 255)
                .SubTopicsLayout.ConnectionStyle = Mindjet.MindManager.Interop.MmSubTopicsConnectionStyle.mmSubTopicsConnectionStyleRoundedElbow
            End With
        End If

        lessonNameTopic = o_lessonCategoryTopicRef.AddSubTopic(lessonName)
        With lessonNameTopic

            .Shape.SetTypes(Mindjet.MindManager.Interop.MmStandardTopicShape.mmStandardTopicShapeNone, Mindjet.MindManager.Interop.MmFloatingTopicShape.mmFloatingTopicShapeNone, Mindjet.MindManager.Interop.MmCalloutTopicShape.mmCalloutTopicShapeNone)
            ' Alpha 0 makes the lesson topic's fill fully transparent, leaving only the dark grey
            ' text.
            .FillColor.SetARGB(0, 0, 0, 0)
            .TextColor.SetARGB(255, 50, 50, 50)
            ' The notes are copied as RTF so their formatting carries over, then committed on the
            ' new topic.
            .Notes.TextRTF = lessonTopic.Notes.TextRTF
            .Notes.Commit()

            ' The hyperlink points at the source topic through its Guid and Path, tying the lesson
            ' back to where it came from.
            .CreateHyperlinkToTopicByGuid(lessonTopic.Guid, lessonTopic.Path)

            If lessonKeywords.Length > 0 Then
                Dim mmg_exists As Boolean = False
                Dim mMarkerGrp As Mindjet.MindManager.Interop.MapMarkerGroup
                ' After Exit For, mMarkerGrp still holds the matched group; if none matched it is
                ' replaced by a newly added one, so the code below always works on the T4M Lessons
                ' group.
                For Each mMarkerGrp In i_Doc.MapMarkerGroups
                    If mMarkerGrp.Name = "T4M Lessons" Then
                        mmg_exists = True
                        Exit For
                    End If
                Next
                If mmg_exists = False Then
                    mMarkerGrp = i_Doc.MapMarkerGroups.AddTextLabelMarkerGroup("T4M Lessons")
                ElseIf mmg_exists = True Then

                End If
                ' Keywords are split on commas and trimmed, e.g. "cost, risk" gives "cost" and
                ' "risk".
                Dim keyWordList As String() = Split(lessonKeywords, ",")
                Dim keyWordTrimmedList As New ArrayList()
                For Each kw In keyWordList
                    kw = Trim(kw)
                    keyWordTrimmedList.Add(kw)
                Next

                Dim keyword As Object
                ' Each keyword is added as a marker in the group unless a marker with that label
                ' already exists, so repeated lessons do not duplicate markers.
                For Each keyword In keyWordTrimmedList
                    Dim marker_exists As Boolean = False
                    If mMarkerGrp.Count > 0 Then
                        Dim marker As Mindjet.MindManager.Interop.MapMarker
                        For Each marker In mMarkerGrp
                            If marker.Label = keyword Then
                                marker_exists = True
                            End If
                        Next
                    End If
                    If marker_exists = False Then
                        mMarkerGrp.AddTextLabelMarker(keyword)
                    ElseIf marker_exists = True Then

                    End If
                Next

                Dim keyword2 As String
                ' The labels are then attached to the lesson topic itself, after the pass above
                ' has made sure each exists in the marker group.
                For Each keyword2 In keyWordTrimmedList
                    .TextLabels.AddTextLabel(keyword2, True)
                Next
            End If

        End With

        ' The map is saved before closing so the new lesson is kept; it is opened and closed
        ' within each call.
        i_Doc.Save()
        i_Doc.Close()
    End Sub
End Module
End Namespace
