' Sorts task topics in the active mind map among category topics, which are found by a Topic_Id
' attribute in the module's attribute namespace (backlog, soon, today, tomorrow, overdue, done,
' archived, parked), and keeps rollup figures on topics that carry that namespace. Every move
' follows one pattern: add a "New Topic" subtopic under the destination, overwrite its Xml with
' the source topic's Xml, record the source in a list, and after the scan delete the source's
' descendants and then the source itself. updateTaskDoneStatus gathers completed tasks under done,
' updateTaskArchiveStatus moves old entries from done to archived, updateMainTopicCategory
' reroutes tasks by days until due and by the parked flag, and updateCategoryMetrics writes
' counts, hours and progress into custom properties. Each method reads the active document from
' Connect.o_MM and locates its own category topics, so the document is the only state they share.
Imports Mindjet.MindManager.Interop

Module mTaskActions

    ''' <summary>
    ''' Namespace under which every Topic_Id and a_Parked attribute is read and written; category
    ''' topics are found only through attributes in this namespace, so none are found in a map whose
    ''' attributes use another one.
    ''' </summary>
    Public Const myTasksURI As String = "http://www.brimevia.co.uk/Task4Maps"

    Public Sub updateTaskDoneStatus()
        'Topics with a task editor whose task is done are moved under the _done topic

        Dim mydone As Mindjet.MindManager.Interop.Topic
        ' Holds the original topics already copied under done; it serves both as the ancestor
        ' lookup for the skip test below and as the deletion list after the scan.
        Dim doneSubs As New System.Collections.ArrayList
        Dim thistopic As Mindjet.MindManager.Interop.Topic
        Dim mysub As Mindjet.MindManager.Interop.Topic
        Dim mydoc As Mindjet.MindManager.Interop.Document

        mydoc = Connect.o_MM.ActiveDocument

        ' If several topics carry "_done", the last one in range order is the one kept.
        For Each mysub In mydoc.Range(MmRange.mmRangeAllTopics, True)
            If mysub(myTasksURI).GetAttributeValue("Topic_Id") = "_done" Then
                mydone = mysub
            End If
        Next mysub

        For Each thistopic In mydoc.Range(MmRange.mmRangeAllTopics, True)
            ' Only topics showing the task editor control strip are considered; done topics
            ' without it stay where they are.
            If thistopic.ContainsControlStripType("cs_topicTaskEditor") Then
                ' Only done tasks enter this case.
                Select Case thistopic.Task.IsDone
                    Case True
                        ' The due date and parked flag are set before the Xml is read at the copy
                        ' below, so the copy reflects them; updateTaskArchiveStatus acts only on
                        ' topics with a due date, and this stamp gives each completed task a date
                        ' for its 10-day rule to count from.
                        If (Not thistopic.Task.HasDueDate) Then
                            thistopic.Task.DueDate = Date.Today
                        End If
                        ' The flag is set to "0" rather than removed; in updateMainTopicCategory
                        ' any topic that has the attribute at all, even "0", is kept out of the
                        ' due-date routing in the backlog, soon, today, overdue and tomorrow
                        ' passes.
                        If thistopic(myTasksURI).GetAttributeValue("a_Parked") = "1" Then
                            thistopic(myTasksURI).SetAttributeValue("a_Parked", "0")
                        End If
                        ' A task inside one already being moved goes with it and is not copied
                        ' again on its own.
                        Dim movedWithParent As Boolean = False
                        ' Walks ParentTopic up until it is Nothing; a hit means an ancestor was
                        ' copied earlier in this same scan, e.g. done parent P is recorded first,
                        ' then its done child C finds P in doneSubs and is skipped.
                        Dim ancestor As Mindjet.MindManager.Interop.Topic = thistopic.ParentTopic
                        Do While ancestor IsNot Nothing
                            If doneSubs.Contains(ancestor) Then movedWithParent = True
                            ancestor = ancestor.ParentTopic
                        Loop
                        ' Only the direct parent is tested against done and archived, so a task
                        ' already sitting directly in either, or whose parent lies in a rollup
                        ' branch, is left in place.
                        If Not (thistopic.ParentTopic(myTasksURI).GetAttributeValue("Topic_Id") = "_done" _
                                Or thistopic.ParentTopic(myTasksURI).GetAttributeValue("Topic_Id") = "_archived" _
                                Or thistopic.ParentTopic.IsInRollupBranch _
                                Or movedWithParent) Then
                            Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                            ' The placeholder title does not survive, because the Xml assignment
                            ' on the next line replaces the new topic's content with the
                            ' original's.
                            myTempTopic = mydone.AddSubTopic("New Topic")
                            myTempTopic.Xml = thistopic.Xml
                            ' Collapsing keeps a copied branch from opening out under the done
                            ' topic.
                            myTempTopic.Collapsed = True
                            ' The original is only recorded here; deleting it now would change the
                            ' topic range that the enclosing loop is still enumerating.
                            doneSubs.Add(thistopic)
                        End If
                End Select
            End If
        Next thistopic

        'deal with those topics
        If doneSubs.Count > 0 Then
            Dim t As Mindjet.MindManager.Interop.Topic
            For Each t In doneSubs
                ' Descendants listed by AllSubTopics are deleted before the topic itself; the
                ' Count check just skips the inner loop for leaf topics.
                If t.SubTopics.Count > 0 Then
                    Dim s As Mindjet.MindManager.Interop.Topic
                    For Each s In t.AllSubTopics
                        s.Delete()
                    Next s
                End If
                t.Delete()
            Next t
        End If
        doneSubs.Clear()
        mydoc = Nothing
        doneSubs = Nothing
    End Sub

    ''' <summary>
    ''' Moves entries from done into archived once their due date is more than 10 days past, using
    ''' the same copy-then-delete pattern; only direct subtopics of done are checked, and those
    ''' without a due date are never moved by this method.
    ''' </summary>
    Public Sub updateTaskArchiveStatus()

        Dim mydone As Mindjet.MindManager.Interop.Topic
        Dim myarchive As Mindjet.MindManager.Interop.Topic
        Dim thistopic As Mindjet.MindManager.Interop.Topic
        Dim mysub As Mindjet.MindManager.Interop.Topic
        Dim doneSubs As New System.Collections.ArrayList
        Dim mydoc As Mindjet.MindManager.Interop.Document

        mydoc = Connect.o_MM.ActiveDocument

        ' One scan finds both category topics; for either one, if several topics share the id, the
        ' last in range order wins.
        For Each mysub In mydoc.Range(MmRange.mmRangeAllTopics, True)
            If mysub(myTasksURI).GetAttributeValue("Topic_Id") = "_done" Then
                mydone = mysub
            End If
            If mysub(myTasksURI).GetAttributeValue("Topic_Id") = "_archived" Then
                myarchive = mysub
            End If
        Next mysub

        ' Only direct children of done are examined; tasks nested below them travel with their
        ' parent topic.
        For Each thistopic In mydone.SubTopics
            Dim dueDate As Date
            If thistopic.Task.HasDueDate Then
                dueDate = thistopic.Task.DueDate
                ' Date.Today has no time part, so with a date-only due date the gap is whole days:
                ' due on the 1st and run on the 12th gives 11 and moves, run on the 11th gives
                ' exactly 10 and stays; a future due date gives a negative gap and never moves.
                If (Date.Today - dueDate).TotalDays > 10 Then
                    Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                    myTempTopic = myarchive.AddSubTopic("New Topic")
                    myTempTopic.Xml = thistopic.Xml
                    ' Deletion is deferred because done.SubTopics is still being enumerated.
                    doneSubs.Add(thistopic)
                End If
            End If
        Next thistopic

        'deal with those topics
        If doneSubs.Count > 0 Then
            Dim t As Mindjet.MindManager.Interop.Topic
            For Each t In doneSubs
                ' Descendants go first, then the recorded topic, as in updateTaskDoneStatus.
                If t.SubTopics.Count > 0 Then
                    Dim s As Mindjet.MindManager.Interop.Topic
                    For Each s In t.AllSubTopics
                        s.Delete()
                    Next s
                End If
                t.Delete()
            Next t
        End If
        doneSubs.Clear()
        mydoc = Nothing
    End Sub

    ''' <summary>
    ''' For every topic carrying the namespace, tallies its direct subtopics and writes Tasks, Total
    ''' Task Time and Total Task Progress into custom properties of those exact names, and recolours
    ''' the _overdue topic; only properties that already exist are updated, none are created.
    ''' </summary>
    Public Sub updateCategoryMetrics()

        Dim mydoc As Mindjet.MindManager.Interop.Document
        Dim thistopic As Mindjet.MindManager.Interop.Topic
        Dim subTopic As Mindjet.MindManager.Interop.Topic
        Dim cmp As Mindjet.MindManager.Interop.CustomProperty

        mydoc = Connect.o_MM.ActiveDocument
        For Each thistopic In mydoc.Range(MmRange.mmRangeAllTopics, True)
            ' Any topic with an attribute in the namespace qualifies, not only category topics, so
            ' a task carrying just a_Parked is tallied too.
            If thistopic.HasAttributesNamespace(myTasksURI) Then
                Dim subTot As Integer = 0
                Dim durtot As Integer = 0
                Dim comptot As Integer = 0
                Dim progtot As Integer = 0
                For Each subTopic In thistopic.SubTopics
                    If subTopic.IsSubTopic Then
                        subTot += 1
                        ' Each counted subtopic adds 100 to the denominator whether or not it has
                        ' progress: four subtopics give progtot 400.
                        progtot += 100
                        ' Durations are read in minutes and only values above 1 are added, so 0 or
                        ' 1 minute contributes nothing: 90 and 60 minutes give durtot 150.
                        If subTopic.Task.GetDuration(MmDurationUnit.mmDurationUnitMinute) > 1 Then
                            durtot += subTopic.Task.GetDuration(MmDurationUnit.mmDurationUnitMinute)
                        End If
                        ' Complete is counted only for subtopics with a due date, while undated
                        ' ones still raise subTot and progtot: dated 50 and 100 plus an undated 80
                        ' give 150 out of 300.
                        If subTopic.Task.HasDueDate Then
                            If subTopic.Task.Complete > 0 Then
                                comptot += subTopic.Task.Complete
                            End If
                        End If
                    End If
                Next subTopic
                ' Properties are written only when the data container is of the custom-properties
                ' type; otherwise the totals are computed and dropped.
                If thistopic.DataContainer.DataContainerType = MmDataContainerType.mmDataContainerTypeCustomProperties Then
                    For Each cmp In thistopic.DataContainer.CustomProperties.CustomPropertyCollection
                        If cmp.CustomPropertyName = "Tasks" Then
                            cmp.Value = subTot
                        End If
                        If cmp.CustomPropertyName = "Total Task Time" Then
                            ' VB's / on Integers yields a Double, so 150 minutes is written as 2.5
                            ' hours rather than 2.
                            cmp.Value = durtot / (60)
                        End If
                        If cmp.CustomPropertyName = "Total Task Progress" Then
                            If comptot > 0 Then
                                ' The "p" format multiplies by 100 and adds the current culture's
                                ' percent sign: 150/300 = 0.5 shows as about "50.00 %"; taking
                                ' "N/A" when comptot is 0 also keeps the division away from a zero
                                ' progtot when there are no subtopics.
                                cmp.Value = (comptot / progtot).ToString("p")
                            Else
                                cmp.Value = ("N/A")
                            End If
                        End If
                    Next cmp
                End If
                ' The overdue topic turns opaque red (alpha 255 first) only with two or more
                ' subtopics; with none or one it is set to dark blue 0,0,128.
                If thistopic(myTasksURI).GetAttributeValue("Topic_Id") = "_overdue" Then
                    If thistopic.SubTopics.Count > 1 Then
                        thistopic.FillColor.SetARGB(255, 255, 0, 0)
                    Else
                        thistopic.FillColor.SetARGB(255, 0, 0, 128)
                    End If
                End If
            End If
        Next thistopic
    End Sub

    ''' <summary>
    ''' Reroutes tasks between category topics in a fixed sequence of passes over backlog, soon,
    ''' today, overdue, tomorrow, done and then parked, each over the bucket's direct subtopics. A
    ''' pass computes days until due, copies each matching topic to its new bucket, then deletes the
    ''' originals before the next pass starts.
    ''' </summary>
    Public Sub updateMainTopicCategory()

        Dim backlog As Mindjet.MindManager.Interop.Topic
        Dim soon As Mindjet.MindManager.Interop.Topic
        Dim today As Mindjet.MindManager.Interop.Topic
        Dim overdue As Mindjet.MindManager.Interop.Topic
        Dim tomorrow As Mindjet.MindManager.Interop.Topic
        Dim done As Mindjet.MindManager.Interop.Topic
        Dim archived As Mindjet.MindManager.Interop.Topic
        Dim parked As Mindjet.MindManager.Interop.Topic
        Dim thistopic As Mindjet.MindManager.Interop.Topic
        ' Reused by every pass and cleared after each, so a pass deletes only the originals it
        ' copied itself.
        Dim movedTopics As New System.Collections.ArrayList
        ' True only when a _parked topic exists; every move into or out of parked is guarded by
        ' it.
        Dim parkedCheck As Boolean = False

        Dim mydoc As Mindjet.MindManager.Interop.Document

        mydoc = Connect.o_MM.ActiveDocument

        ' If several topics share a category id, the last in range order is the one kept.
        For Each thistopic In mydoc.Range(MmRange.mmRangeAllTopics, True)
            If thistopic(myTasksURI).GetAttributeValue("Topic_Id") = "_backlog" Then
                backlog = thistopic
            End If
            If thistopic(myTasksURI).GetAttributeValue("Topic_Id") = "_soon" Then
                soon = thistopic
            End If
            If thistopic(myTasksURI).GetAttributeValue("Topic_Id") = "_today" Then
                today = thistopic
            End If
            If thistopic(myTasksURI).GetAttributeValue("Topic_Id") = "_overdue" Then
                overdue = thistopic
            End If
            If thistopic(myTasksURI).GetAttributeValue("Topic_Id") = "_tomorrow" Then
                tomorrow = thistopic
            End If
            If thistopic(myTasksURI).GetAttributeValue("Topic_Id") = "_done" Then
                done = thistopic
            End If
            If thistopic(myTasksURI).GetAttributeValue("Topic_Id") = "_archived" Then
                archived = thistopic
            End If
            If thistopic(myTasksURI).GetAttributeValue("Topic_Id") = "_parked" Then
                parked = thistopic
                parkedCheck = True
            End If
        Next thistopic

        'Backlog tasks due within seven days move to soon
        For Each thistopic In backlog.SubTopics
            ' In this and the next four passes, a topic carrying a_Parked at all is never routed
            ' by date: with "1" and a parked topic present it goes to parked, with any other value
            ' it stays; only topics without the attribute reach the due-date branch.
            If thistopic(myTasksURI).HasAttribute("a_Parked") Then
                If parkedCheck Then
                    If thistopic(myTasksURI).GetAttributeValue("a_Parked") = "1" Then
                        Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                        myTempTopic = parked.AddSubTopic("New Topic")
                        myTempTopic.Xml = thistopic.Xml
                        movedTopics.Add(thistopic)

                    End If
                End If

            Else
                ' Topics without a due date stay in their bucket.
                If thistopic.Task.HasDueDate Then
                    Dim dueDate As Date
                    Dim taskDueInDays As TimeSpan
                    dueDate = thistopic.Task.DueDate
                    ' Due date minus midnight today, in days: due in 3 days gives 3, yesterday
                    ' gives −1, and a due time of noon tomorrow gives 1.5.
                    taskDueInDays = dueDate - Date.Today
                    ' The test has no lower bound, so an overdue backlog task goes to soon as
                    ' well, e.g. −3 passes <= 7.
                    If taskDueInDays.TotalDays <= 7 Then
                        Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                        myTempTopic = soon.AddSubTopic("New Topic")
                        myTempTopic.Xml = thistopic.Xml
                        movedTopics.Add(thistopic)
                    End If
                End If
            End If
        Next thistopic
        ' Later passes enumerate their bucket afresh, so a copy added to a bucket whose pass comes
        ' later is examined again: if it keeps its due date, a −3 task sent from backlog to soon
        ' then meets soon's <= 1 test, and the today pass sends it on to overdue.
        If movedTopics.Count > 0 Then
            For Each mt As Mindjet.MindManager.Interop.Topic In movedTopics
                If mt.SubTopics.Count > 0 Then
                    For Each s As Mindjet.MindManager.Interop.Topic In mt.AllSubTopics
                        s.Delete()
                    Next s
                End If
                mt.Delete()
            Next mt
        End If
        movedTopics.Clear()

        For Each thistopic In soon.SubTopics
            If thistopic(myTasksURI).HasAttribute("a_Parked") Then
                If parkedCheck Then
                    If thistopic(myTasksURI).GetAttributeValue("a_Parked") = "1" Then
                        Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                        myTempTopic = parked.AddSubTopic("New Topic")
                        myTempTopic.Xml = thistopic.Xml
                        movedTopics.Add(thistopic)
                    End If
                End If
            Else
                If thistopic.Task.HasDueDate Then
                Dim dueDate As Date
                Dim taskDueInDays As TimeSpan
                Dim daystilldue As Double
                dueDate = thistopic.Task.DueDate
                taskDueInDays = dueDate - Date.Today
                daystilldue = taskDueInDays.TotalDays
                ' No lower bound here either, so any overdue task in soon goes to today, e.g. −3.
                If daystilldue <= 1 Then
                    Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                    myTempTopic = today.AddSubTopic("New Topic")
                    myTempTopic.Xml = thistopic.Xml
                    movedTopics.Add(thistopic)

                ElseIf daystilldue <= 2 Then
                    Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                    myTempTopic = tomorrow.AddSubTopic("New Topic")
                    myTempTopic.Xml = thistopic.Xml
                    movedTopics.Add(thistopic)

                Else
                    ' Beyond 2 days a task returns to backlog only when it exceeds the user
                    ' setting; with the setting at 7, 9 days goes back and 5 days stays in soon.
                    If daystilldue > My.Settings.settSOODueDatePrximity Then
                        Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                        myTempTopic = backlog.AddSubTopic("New Topic")
                        myTempTopic.Xml = thistopic.Xml
                        movedTopics.Add(thistopic)
                    End If
                End If
            End If
            End If
        Next thistopic
        If movedTopics.Count > 0 Then
            For Each mt As Mindjet.MindManager.Interop.Topic In movedTopics
                If mt.SubTopics.Count > 0 Then
                    For Each s As Mindjet.MindManager.Interop.Topic In mt.AllSubTopics
                        s.Delete()
                    Next s
                End If
                mt.Delete()
            Next mt
        End If
        movedTopics.Clear()

        For Each thistopic In today.SubTopics
            If thistopic(myTasksURI).HasAttribute("a_Parked") Then
                If parkedCheck Then
                    If thistopic(myTasksURI).GetAttributeValue("a_Parked") = "1" Then
                        Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                        myTempTopic = parked.AddSubTopic("New Topic")
                        myTempTopic.Xml = thistopic.Xml
                        movedTopics.Add(thistopic)
                    End If
                End If
            Else
                If thistopic.Task.HasDueDate Then
                Dim dueDate As Date
                Dim taskDueInDays As TimeSpan
                Dim daystilldue As Double
                dueDate = thistopic.Task.DueDate
                taskDueInDays = dueDate - Date.Today
                daystilldue = taskDueInDays.TotalDays
                ' The ranges below are disjoint and leave [0, 1] unmatched, so a task due today
                ' (0) or at midnight tomorrow (1) stays in today.
                If daystilldue > 1 And daystilldue <= 2 Then
                    Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                    myTempTopic = tomorrow.AddSubTopic("New Topic")
                    myTempTopic.Xml = thistopic.Xml
                    movedTopics.Add(thistopic)
                ElseIf daystilldue > 2 And daystilldue <= 7 Then
                    Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                    myTempTopic = soon.AddSubTopic("New Topic")
                    myTempTopic.Xml = thistopic.Xml
                    movedTopics.Add(thistopic)

                ElseIf daystilldue > 7 Then
                    Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                    myTempTopic = backlog.AddSubTopic("New Topic")
                    myTempTopic.Xml = thistopic.Xml
                    movedTopics.Add(thistopic)

                ElseIf daystilldue < 0 Then
                    Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                    myTempTopic = overdue.AddSubTopic("New Topic")
                    myTempTopic.Xml = thistopic.Xml
                    movedTopics.Add(thistopic)
                End If
            End If
            End If
        Next thistopic
        If movedTopics.Count > 0 Then
            For Each mt As Mindjet.MindManager.Interop.Topic In movedTopics
                If mt.SubTopics.Count > 0 Then
                    For Each s As Mindjet.MindManager.Interop.Topic In mt.AllSubTopics
                        s.Delete()
                    Next s
                End If
                mt.Delete()
            Next mt
        End If
        movedTopics.Clear()

        For Each thistopic In overdue.SubTopics
            If thistopic(myTasksURI).HasAttribute("a_Parked") Then
                If parkedCheck Then
                    If thistopic(myTasksURI).GetAttributeValue("a_Parked") = "1" Then
                        Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                        myTempTopic = parked.AddSubTopic("New Topic")
                        myTempTopic.Xml = thistopic.Xml
                        movedTopics.Add(thistopic)
                    End If
                End If
            Else
                If thistopic.Task.HasDueDate Then
                Dim dueDate As Date
                Dim taskDueInDays As TimeSpan
                Dim daystilldue As Double
                dueDate = thistopic.Task.DueDate
                taskDueInDays = dueDate - Date.Today
                daystilldue = taskDueInDays.TotalDays
                ' Starts above 0, so a task due today (0) and any still-negative one remain in
                ' overdue; 0.5 goes to today.
                If daystilldue > 0 And daystilldue <= 1 Then
                    Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                    myTempTopic = today.AddSubTopic("New Topic")
                    myTempTopic.Xml = thistopic.Xml
                    movedTopics.Add(thistopic)
                ElseIf daystilldue > 1 And daystilldue <= 2 Then
                    Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                    myTempTopic = tomorrow.AddSubTopic("New Topic")
                    myTempTopic.Xml = thistopic.Xml
                    movedTopics.Add(thistopic)

                ElseIf daystilldue > 2 And daystilldue <= 7 Then
                    Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                    myTempTopic = soon.AddSubTopic("New Topic")
                    myTempTopic.Xml = thistopic.Xml
                    movedTopics.Add(thistopic)
                ElseIf daystilldue > 7 Then
                    Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                    myTempTopic = backlog.AddSubTopic("New Topic")
                    myTempTopic.Xml = thistopic.Xml
                    movedTopics.Add(thistopic)
                End If
            End If
            End If
        Next thistopic
        If movedTopics.Count > 0 Then
            For Each mt As Mindjet.MindManager.Interop.Topic In movedTopics
                If mt.SubTopics.Count > 0 Then
                    For Each s As Mindjet.MindManager.Interop.Topic In mt.AllSubTopics
                        s.Delete()
                    Next s
                End If
                mt.Delete()
            Next mt
        End If
        movedTopics.Clear()

        For Each thistopic In tomorrow.SubTopics
            If thistopic(myTasksURI).HasAttribute("a_Parked") Then
                If parkedCheck Then
                    If thistopic(myTasksURI).GetAttributeValue("a_Parked") = "1" Then
                        Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                        myTempTopic = parked.AddSubTopic("New Topic")
                        myTempTopic.Xml = thistopic.Xml
                        movedTopics.Add(thistopic)

                    End If
                End If

            Else
                If thistopic.Task.HasDueDate Then
                Dim dueDate As Date
                Dim taskDueInDays As TimeSpan
                Dim daystilldue As Double
                dueDate = thistopic.Task.DueDate
                taskDueInDays = dueDate - Date.Today
                daystilldue = taskDueInDays.TotalDays
                ' No branch covers (1, 2] or 0, so a task due at noon the day after tomorrow (1.5)
                ' or due today stays in tomorrow.
                If daystilldue > 0 And daystilldue <= 1 Then
                    Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                    myTempTopic = today.AddSubTopic("New Topic")
                    myTempTopic.Xml = thistopic.Xml
                    movedTopics.Add(thistopic)
                ElseIf daystilldue > 2 And daystilldue <= 7 Then
                    Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                    myTempTopic = soon.AddSubTopic("New Topic")
                    myTempTopic.Xml = thistopic.Xml
                    movedTopics.Add(thistopic)

                ElseIf daystilldue > 7 Then
                    Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                    myTempTopic = backlog.AddSubTopic("New Topic")
                    myTempTopic.Xml = thistopic.Xml
                    movedTopics.Add(thistopic)

                ElseIf daystilldue < 0 Then
                    Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                    myTempTopic = overdue.AddSubTopic("New Topic")
                    myTempTopic.Xml = thistopic.Xml
                    movedTopics.Add(thistopic)
                End If
            End If
            End If
        Next thistopic
        If movedTopics.Count > 0 Then
            For Each mt As Mindjet.MindManager.Interop.Topic In movedTopics
                If mt.SubTopics.Count > 0 Then
                    For Each s As Mindjet.MindManager.Interop.Topic In mt.AllSubTopics
                        s.Delete()
                    Next s
                End If
                mt.Delete()
            Next mt
        End If
        movedTopics.Clear()

        ' The done pass ignores a_Parked and examines only topics with a due date.
        For Each thistopic In done.SubTopics
            If thistopic.Task.HasDueDate Then
                Dim dueDate As Date
                Dim taskDueInDays As TimeSpan
                Dim daystilldue As Double
                dueDate = thistopic.Task.DueDate
                taskDueInDays = dueDate - Date.Today
                ' Inside this branch HasDueDate is already true, so the choice rests on IsDone.
                If thistopic.Task.HasDueDate = True And thistopic.Task.IsDone = True Then
                    daystilldue = taskDueInDays.TotalDays
                    ' daystilldue is due date minus today, so a done task moves to archived only
                    ' when its due date lies more than 30 days ahead: 31 moves, −40 stays.
                    If daystilldue > 30 Then
                        Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                        myTempTopic = archived.AddSubTopic("New Topic")
                        myTempTopic.Xml = thistopic.Xml
                        movedTopics.Add(thistopic)
                    End If
                Else
                    ' A task here that is not done is sent back out by date; values from 0 to 2
                    ' match no branch and stay in done.
                    daystilldue = taskDueInDays.TotalDays
                    If daystilldue > 2 And daystilldue <= 7 Then
                        Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                        myTempTopic = soon.AddSubTopic("New Topic")
                        myTempTopic.Xml = thistopic.Xml
                        movedTopics.Add(thistopic)
                    ElseIf daystilldue > 7 Then
                        Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                        myTempTopic = backlog.AddSubTopic("New Topic")
                        myTempTopic.Xml = thistopic.Xml
                        movedTopics.Add(thistopic)

                    ElseIf daystilldue < 0 Then
                        Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                        myTempTopic = overdue.AddSubTopic("New Topic")
                        myTempTopic.Xml = thistopic.Xml
                        movedTopics.Add(thistopic)
                    End If
                End If

            End If
        Next thistopic
        If movedTopics.Count > 0 Then
            For Each mt As Mindjet.MindManager.Interop.Topic In movedTopics
                If mt.SubTopics.Count > 0 Then
                    For Each s As Mindjet.MindManager.Interop.Topic In mt.AllSubTopics
                        s.Delete()
                    Next s
                End If
                mt.Delete()
            Next mt
        End If
        movedTopics.Clear()

        ' Without a parked topic this whole pass is skipped.
        If parkedCheck Then
            For Each thistopic In parked.SubTopics
                If thistopic(myTasksURI).HasAttribute("a_Parked") Then
                    ' The empty branch keeps "1" topics parked, and topics without the attribute
                    ' also stay; only a topic whose a_Parked holds another value, such as "0", is
                    ' routed by date.
                    If thistopic(myTasksURI).GetAttributeValue("a_Parked") = "1" Then
                    Else
                        If thistopic.Task.HasDueDate Then
                            Dim dueDate As Date
                            Dim taskDueInDays As TimeSpan
                            Dim daystilldue As Double
                            dueDate = thistopic.Task.DueDate
                            taskDueInDays = dueDate - Date.Today
                            daystilldue = taskDueInDays.TotalDays
                            ' A task due today (0) matches neither > 0 nor < 0, so it stays in
                            ' parked.
                            If daystilldue > 0 And daystilldue <= 1 Then
                                Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                                myTempTopic = today.AddSubTopic("New Topic")
                                myTempTopic.Xml = thistopic.Xml
                                movedTopics.Add(thistopic)
                            ElseIf daystilldue > 1 And daystilldue <= 2 Then
                                Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                                myTempTopic = tomorrow.AddSubTopic("New Topic")
                                myTempTopic.Xml = thistopic.Xml
                                movedTopics.Add(thistopic)
                            ElseIf daystilldue > 2 And daystilldue <= 7 Then
                                Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                                myTempTopic = soon.AddSubTopic("New Topic")
                                myTempTopic.Xml = thistopic.Xml
                                movedTopics.Add(thistopic)
                            ElseIf daystilldue > 7 Then
                                Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                                myTempTopic = backlog.AddSubTopic("New Topic")
                                myTempTopic.Xml = thistopic.Xml
                                movedTopics.Add(thistopic)
                            ElseIf daystilldue < 0 Then
                                Dim myTempTopic As Mindjet.MindManager.Interop.Topic
                                myTempTopic = overdue.AddSubTopic("New Topic")
                                myTempTopic.Xml = thistopic.Xml
                                movedTopics.Add(thistopic)
                            End If
                        End If
                    End If
                End If
            Next thistopic
            ' Same deferred deletion, kept inside the guard because only this pass fills the list
            ' here.
            If movedTopics.Count > 0 Then
                For Each mt As Mindjet.MindManager.Interop.Topic In movedTopics
                    If mt.SubTopics.Count > 0 Then
                        For Each s As Mindjet.MindManager.Interop.Topic In mt.AllSubTopics
                            s.Delete()
                        Next s
                    End If
                    mt.Delete()
                Next mt
            End If
            movedTopics.Clear()
        End If
    End Sub
End Module
