''' <summary>
''' Reorders the children of the task bucket topics in the active map. sortx finds each bucket by
''' its Topic_Id attribute and sorts every one by priority through sortPriority, while sortDueDate
''' does the same by due date. Both sorters rebuild the child list from XML copies instead of moving
''' topics.
''' </summary>
Public Module mTopicSort

    Public Sub sortx()
        Dim backlogTopic As Mindjet.MindManager.Interop.Topic
        Dim soonTopic As Mindjet.MindManager.Interop.Topic
        Dim todayTopic As Mindjet.MindManager.Interop.Topic
        Dim overdueTopic As Mindjet.MindManager.Interop.Topic
        Dim tomorrowTopic As Mindjet.MindManager.Interop.Topic
        Dim doneTopic As Mindjet.MindManager.Interop.Topic
        Dim archiveTopic As Mindjet.MindManager.Interop.Topic

        Dim MMDoc As Mindjet.MindManager.Interop.Document = Connect.o_MM.ActiveDocument

        Dim Topics As Mindjet.MindManager.Interop.Topics = MMDoc.Range(Mindjet.MindManager.Interop.MmRange.mmRangeAllTopics, True)

        Dim mmTopic As Mindjet.MindManager.Interop.Topic
        Dim MMtopicenum As System.Collections.IEnumerator = Topics.GetEnumerator
        While MMtopicenum.MoveNext
            mmTopic = DirectCast(MMtopicenum.Current, Mindjet.MindManager.Interop.Topic)
            ' When two topics share a bucket id, the last one enumerated wins.
            Dim topicID As String = mmTopic(mTaskActions.myTasksURI).GetAttributeValue("Topic_Id")
            Select Case topicID
                Case "_backlog"
                    backlogTopic = mmTopic
                Case "_soon"
                    soonTopic = mmTopic
                Case "_today"
                    todayTopic = mmTopic
                Case "_tomorrow"
                    tomorrowTopic = mmTopic
                Case "_done"
                    doneTopic = mmTopic
                Case "_archived"
                    archiveTopic = mmTopic
                Case "_overdue"
                    overdueTopic = mmTopic
            End Select
        End While
        ' All seven buckets must have been found, since sortPriority reads the subtopics of
        ' whatever topic it is given.
        sortPriority(backlogTopic)
        sortPriority(soonTopic)
        sortPriority(todayTopic)
        sortPriority(overdueTopic)
        sortPriority(tomorrowTopic)
        sortPriority(doneTopic)
        sortPriority(archiveTopic)
    End Sub

    Public Sub sortPriority(ByVal sortTopic As Mindjet.MindManager.Interop.Topic)
        Dim subTopic As Mindjet.MindManager.Interop.Topic
        Dim topicList As New ArrayList

        ' The children are captured into a list first, so adding copies below does not disturb the
        ' set being sorted.
        For Each subTopic In sortTopic.SubTopics(False)
            topicList.Add(subTopic)
        Next

        topicList.Sort(New mCompareTasks.TopicTaskComparer(mCompareTasks.TopicTaskCompareType.Priority))
        Dim sortedTopic As Mindjet.MindManager.Interop.Topic
        For Each sortedTopic In topicList
            ' Each sorted child is appended as a new topic whose XML is replaced by the
            ' original's, then all originals are deleted, e.g. children A, B, C sorted to B, C, A
            ' become A, B, C, B', C', A' and finally B', C', A'.
            sortTopic.AddSubTopic("temp").Xml = sortedTopic.Xml
        Next

        For Each sortedTopic In topicList
            sortedTopic.Delete()
        Next

    End Sub

    Public Sub sortDueDate(ByVal sortTopic As Mindjet.MindManager.Interop.Topic)
        Dim subTopic As Mindjet.MindManager.Interop.Topic
        Dim topicList As New ArrayList

        For Each subTopic In sortTopic.SubTopics(False)
            topicList.Add(subTopic)
        Next

        ' Same rebuild as sortPriority, ordered by the due-date comparer instead.
        topicList.Sort(New mCompareTasks.TopicTaskComparer(mCompareTasks.TopicTaskCompareType.DueDate))
        Dim sortedTopic As Mindjet.MindManager.Interop.Topic
        For Each sortedTopic In topicList
            sortTopic.AddSubTopic("temp").Xml = sortedTopic.Xml
        Next

        For Each sortedTopic In topicList
            sortedTopic.Delete()
        Next

    End Sub

End Module
