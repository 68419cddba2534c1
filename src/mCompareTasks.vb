''' <summary>
''' Orders task topics for ArrayList.Sort.
''' </summary>
Module mCompareTasks
    Public Enum TopicTaskCompareType
        Priority
        DueDate
    End Enum

    ''' <summary>
    ''' Priority puts 1 first and no priority last; DueDate puts the earliest first and undated last.
    ''' </summary>
    Public Class TopicTaskComparer
        Implements IComparer

        ''' <summary>
        ''' The sort key is fixed when the comparer is built, and Compare reads it on every call, so
        ''' one comparer sorts by one key only.
        ''' </summary>
        Private ReadOnly compareType As TopicTaskCompareType

        Public Sub New(ByVal compareType As TopicTaskCompareType)
            Me.compareType = compareType
        End Sub

        ''' <summary>
        ''' Both items are cast to Topic before their tasks are read, so the list must hold only
        ''' topics, and any other item makes CType throw. Equal ranks return 0, and ArrayList.Sort
        ''' does not keep such items in their original order.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim taskX As Mindjet.MindManager.Interop.Task = CType(x, Mindjet.MindManager.Interop.Topic).Task
            Dim taskY As Mindjet.MindManager.Interop.Task = CType(y, Mindjet.MindManager.Interop.Topic).Task
            If compareType = TopicTaskCompareType.Priority Then
                Return f_PriorityRank(taskX).CompareTo(f_PriorityRank(taskY))
            End If
            Return f_DueRank(taskX).CompareTo(f_DueRank(taskY))
        End Function

        Private Function f_PriorityRank(ByVal task As Mindjet.MindManager.Interop.Task) As Integer
            ' No priority maps to Integer.MaxValue, which is above every real rank. For example,
            ' priorities 2, none and 1 give ranks 2, MaxValue and 1, which sort as 1, 2, none.
            If task.Priority = Mindjet.MindManager.Interop.MmTaskPriority.mmTaskPriorityNone Then Return Integer.MaxValue
            Return task.Priority
        End Function

        Private Function f_DueRank(ByVal task As Mindjet.MindManager.Interop.Task) As Date
            ' Date.MaxValue does the same job for tasks with no due date, so they come after any
            ' real date, and two undated tasks compare equal.
            If task.HasDueDate Then Return task.DueDate
            Return Date.MaxValue
        End Function
    End Class
End Module
