' Stand-in for the host program's object model (not the real host): the ribbon, kept as lists of
' tabs, groups and controls in the order they were added.

Public Class Ribbon
    Public ReadOnly Property Tabs As New RibbonTabs
End Class

Public Class RibbonTabs
    Implements IEnumerable

    Friend ReadOnly List As New List(Of RibbonTab)

    Public Function Add(ByVal caption As String, ByVal uri As String) As RibbonTab
        Dim tab As New RibbonTab(Me) With {.Caption = caption}
        List.Add(tab)
        Return tab
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return List.ToArray().GetEnumerator()
    End Function
End Class

Public Class RibbonTab
    Private ReadOnly m_Owner As RibbonTabs

    Friend Sub New(ByVal owner As RibbonTabs)
        m_Owner = owner
    End Sub

    Public Property Caption As String = ""
    Public ReadOnly Property Groups As New RibbonGroups

    Public Sub Delete()
        m_Owner.List.Remove(Me)
    End Sub
End Class

Public Class RibbonGroups
    Implements IEnumerable

    Friend ReadOnly List As New List(Of RibbonGroup)

    Public Function Add(ByVal caption As String, ByVal uri As String) As RibbonGroup
        Dim group As New RibbonGroup(Me) With {.Caption = caption}
        List.Add(group)
        Return group
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return List.ToArray().GetEnumerator()
    End Function
End Class

Public Class RibbonGroup
    Private ReadOnly m_Owner As RibbonGroups

    Friend Sub New(ByVal owner As RibbonGroups)
        m_Owner = owner
    End Sub

    Public Property Caption As String = ""
    Public ReadOnly Property GroupControls As New Controls

    Public Sub Delete()
        m_Owner.List.Remove(Me)
    End Sub
End Class

''' <summary>A separator is a Control whose Command is Nothing.</summary>
Public Class Controls
    Implements IEnumerable

    Private ReadOnly m_List As New List(Of Control)

    Public Function AddButton(ByVal cmd As Command, Optional ByVal style As Integer = 0) As Control
        Dim ctl As New Control With {.Command = cmd}
        m_List.Add(ctl)
        Return ctl
    End Function

    Public Function AddTwoPartButton(ByVal cmd As Command) As Control
        Return AddButton(cmd)
    End Function

    Public Sub AddSeparator()
        m_List.Add(New Control)
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return m_List.ToArray().GetEnumerator()
    End Function
End Class

Public Class Control
    Public Property Command As Command
    ''' <summary>The drop-down entries of a two-part button.</summary>
    Public ReadOnly Property Controls As New Controls
End Class
