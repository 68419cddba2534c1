Imports System.Windows.Forms
Imports Extensibility
Imports MM = Mindjet.MindManager.Interop

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Loads the add-in on the host stand-in as the host does (registry value, OnConnection), on a
''' fresh profile: the settings are reset before each test. Dialogs are answered from
''' Application.Idle while they are shown.
''' </summary>
Public Class AddinHost
    Public Const URI As String = "http://www.brimevia.co.uk/Task4Maps"
    Public ReadOnly App As New MM.Application
    Public ReadOnly Addin As New Task4Maps.Connect
    Public Shared ReadOnly Library As String = IO.Path.Combine(IO.Path.GetTempPath(), "T4MLibrary" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The texts of the message boxes shown since the host was made; each is closed at once.
    ''' </summary>
    Public Shared ReadOnly Messages As New List(Of String)
    Private custom As Array = New Object() {}

    Shared Sub New()
        AddHandler Application.Idle, Sub(sender, e)
                                         For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                             If f.Visible AndAlso f.GetType().Name = "MessageBoxForm" Then
                                                 Messages.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                                 f.Close()
                                             End If
                                         Next
                                     End Sub
    End Sub

    Public Sub New(Optional ByVal connect As Boolean = True)
        Messages.Clear()
        Task4Maps.My.MySettings.Default.Reset()
        IO.Directory.CreateDirectory(IO.Path.Combine(Library, "Map Parts"))
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Mindjet\MindManager\" & App.Version.Split("."c)(0) & "\Settings").SetValue("LocalLibraryDirectory", Library)
        If connect Then
            OnDialog(Of Task4Maps.FrmSplash)(Sub(f) f.btnContinue.PerformClick())
            Addin.OnConnection(App, ext_ConnectMode.ext_cm_Startup, Nothing, custom)
        End If
    End Sub

    ''' <summary>
    ''' Answers the next dialog of type T.
    ''' </summary>
    Public Sub OnDialog(Of T As Form)(ByVal answer As Action(Of T))
        Dim handler As EventHandler = Nothing
        handler = Sub(sender, e)
                      For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                          If Not f.Visible Then Continue For
                          If TypeOf f Is T Then
                              RemoveHandler Application.Idle, handler
                              answer(DirectCast(f, T))
                              Return
                          End If
                      Next
                  End Sub
        AddHandler Application.Idle, handler
    End Sub

    ''' <summary>
    ''' Opens a copy of a shipped template, as a dashboard the user made.
    ''' </summary>
    Public Function OpenDashboard(Optional ByVal template As Integer = 1) As MM.Document
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".mmap")
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Templates", "Task4Maps-Master-Template-" & template & ".mmap"), file)
        Return App.Documents.Open(file)
    End Function

    Public Function Command(ByVal name As String) As MM.Command
        Return App.Commands.Cast(Of MM.Command).First(Function(c) c.Name = name)
    End Function

    Public Sub Click(ByVal name As String)
        Command(name).DoClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Raises UpdateState with enabled and checked as the host passes them in.
    ''' </summary>
    Public Function State(ByVal name As String, Optional ByVal enabled As Boolean = True, Optional ByVal checked As Boolean = False) As Tuple(Of Boolean, Boolean)
        Command(name).DoUpdateState(enabled, checked)
        Return Tuple.Create(enabled, checked)
    End Function

    ''' <summary>
    ''' The first topic of the active map with that Topic_Id.
    ''' </summary>
    Public Function Category(ByVal id As String) As MM.Topic
        Return App.ActiveDocument.Range(MM.MmRange.mmRangeAllTopics, True).Cast(Of MM.Topic).First(Function(t) t(URI).GetAttributeValue("Topic_Id") = id)
    End Function

    ''' <summary>
    ''' Adds a task under a category, due in dueDays days (Nothing for no due date).
    ''' </summary>
    Public Function AddTask(ByVal id As String, ByVal text As String, ByVal dueDays As Integer?, Optional ByVal complete As Integer = 0) As MM.Topic
        Dim task As MM.Topic = Category(id).AddSubTopic(text)
        If dueDays.HasValue Then task.Task.DueDate = Date.Today.AddDays(dueDays.Value)
        task.Task.Complete = complete
        task.AddControlStripType("cs_topicTaskEditor")
        Return task
    End Function

    ''' <summary>
    ''' The texts of a category's subtopics, in order.
    ''' </summary>
    Public Function Tasks(ByVal id As String) As String()
        Return Category(id).SubTopics.Cast(Of MM.Topic).Select(Function(t) t.Text).ToArray()
    End Function
End Class
