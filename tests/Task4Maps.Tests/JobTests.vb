Imports System.Windows.Forms
Imports MM = Mindjet.MindManager.Interop

''' <summary>
''' The add-in's commands, each run from the start as a user would: the add-in loaded on the host
''' stand-in, a command clicked, the map read back.
''' </summary>
Public Class JobTests
    ''' <summary>
    ''' Read from the HOME environment variable, which must be set, since Path.Combine in
    ''' DashboardsFolder throws on Nothing.
    ''' </summary>
    Private Shared ReadOnly Home As String = Environment.GetEnvironmentVariable("HOME")

    ''' <summary>
    ''' The folder that the dashboard tests copy files into and look for new dashboards in.
    ''' </summary>
    Private Shared Function DashboardsFolder() As String
        Return IO.Path.Combine(Home, "My Task4Maps")
    End Function

    <Fact>
    Public Sub Load_BuildsTheTabStartsTheModulesAndRestoresTheMapPart()
        ' The map part is deleted before the host is built, so if it exists at the end, connecting
        ' the add-in wrote it back.
        Dim part As String = IO.Path.Combine(AddinHost.Library, "Map Parts", "Waiting Tasks awaiting input.mmmp")
        IO.File.Delete(part)
        Dim host As New AddinHost()
        Dim tab = host.App.Ribbon.Tabs.Cast(Of MM.RibbonTab).Single()
        Assert.Equal("Task4Maps", tab.Caption)
        ' The groups are compared in order, and the stub keeps them in the order they were added.
        Assert.Equal({"Task4Maps 1.0", "Dashboard Management", "Quick Tasks", "Tools", "Views"}, tab.Groups.Cast(Of MM.RibbonGroup).Select(Function(g) g.Caption).ToArray())
        Assert.Equal(30, host.App.Commands.Cast(Of MM.Command).Count())
        Assert.True(IO.File.Exists(part))
        ' The document-opened module fills the metrics of a dashboard as it opens.
        host.OpenDashboard()
        ' This value reads as the number of tasks in the category: it is 0 here, and it is 1 in
        ' UpdateMap_MovesTasksByDueDateAndFillsTheMetrics after one task has moved in.
        Assert.Equal("0", CStr(host.Category("_soon").DataContainer.CustomProperties.CustomPropertyCollection.Cast(Of MM.CustomProperty).First().Value))
        ' Called directly, as the host does once start-up is over; after it, the first-install
        ' setting must hold a date other than Date.MinValue.
        host.Addin.OnStartupComplete(New Object() {})
        Assert.NotEqual(Date.MinValue, Task4Maps.My.Settings.settT4MFirstInstall)
    End Sub

    <Fact>
    Public Sub About_ShowsTheLicenceStatusTakesAKeyAndOpensTheGuide()
        Dim host As New AddinHost()
        ' Each captured value starts at the opposite of what is asserted (showSplashEnabled at
        ' True, the strings empty), so the assertions fail if the dialog handler never runs.
        Dim okCaption As String = "", status As String = "", showSplashEnabled As Boolean = True
        ' The handler is registered before the click because the splash is shown during Click;
        ' AddinHost answers it from Application.Idle while it is visible and then removes the
        ' handler.
        host.OnDialog(Of Task4Maps.FrmSplash)(Sub(f)
                                                 okCaption = f.btnContinue.Text
                                                 ' The add-in reports this key as not valid, yet the
                                                 ' test still expects it to be stored in the
                                                 ' LicenceKey setting.
                                                 f.txtLicense.Text = "TM-M01-ABCDE-01000-AB000"
                                                 f.btnEnter.PerformClick()
                                                 ' The Help click leaves the User Guide map as the
                                                 ' active document, which the last assertion checks.
                                                 status = f.lblLicenseStatus.Text
                                                 showSplashEnabled = f.chkShowSplash.Enabled
                                                 f.btnHelp.PerformClick()
                                             End Sub)
        ' The name is used as it stands; Command looks it up with First, which throws if no
        ' command has this name.
        host.Click("cmdTask4MapsUdpdate")
        Assert.Equal("OK", okCaption)
        Assert.Contains("not valid", status)
        Assert.False(showSplashEnabled)
        Assert.Equal("TM-M01-ABCDE-01000-AB000", Task4Maps.My.Settings.LicenceKey)
        Assert.EndsWith("Task4Maps User Guide.mmap", host.App.ActiveDocument.FullName)
    End Sub

    <Fact>
    Public Sub OpenDashboard_OpensTheChosenFileAndActivatesAnOpenOne()
        Dim host As New AddinHost()
        ' The copy gets a random name in the dashboards folder, so a file from an earlier run is
        ' never picked up.
        Dim file As String = IO.Path.Combine(DashboardsFolder(), Guid.NewGuid().ToString("N") & ".mmap")
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Templates", "Task4Maps-Master-Template-1.mmap"), file)
        ' This answers the file-choice dialog. It types the path into the first empty combo box
        ' whose type is exactly ComboBox, so derived combo boxes are passed over, then clicks the
        ' button captioned Open.
        Dim choose As Action(Of Form) = Sub(f)
                                            f.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = "").Text = file
                                            f.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                                        End Sub
        host.OnDialog(Of Form)(choose)
        host.Click("cmdOpenMyTaskMaps")
        Dim opened As MM.Document = host.App.ActiveDocument
        Assert.Equal(file, opened.FullName)
        ' Opening another dashboard makes that one active. The second run must therefore switch
        ' back to the file that is already open rather than open it again, giving the same
        ' document object and still two documents.
        host.OpenDashboard()
        host.OnDialog(Of Form)(choose)
        host.Click("cmdOpenMyTaskMaps")
        Assert.Same(opened, host.App.ActiveDocument)
        Assert.Equal(2, host.App.Documents.Count)
    End Sub

    <Fact>
    Public Sub NewDashboard_CopiesTheTemplateRetitlesItAndOpensIt()
        Dim host As New AddinHost()
        ' The name is unique, so the file cannot exist beforehand and File.Exists shows that the
        ' command wrote it.
        Dim name As String = "Q" & Guid.NewGuid().ToString("N")
        host.OnDialog(Of Task4Maps.frmNewTask4MapsMap)(Sub(f)
                                                          f.TextBox1.Text = name
                                                          f.RadioButton3.Checked = True
                                                          f.btnOK.PerformClick()
                                                      End Sub)
        host.Click("cmdNewTaskMap")
        Dim file As String = IO.Path.Combine(DashboardsFolder(), name & ".mmap")
        Assert.True(IO.File.Exists(file))
        ' The title spans two lines: for the name Q1 it would read Task4Maps : Q1, then a line
        ' break, then Dashboard.
        Assert.Equal("Task4Maps : " & name & vbNewLine & "Dashboard", host.App.ActiveDocument.CentralTopic.Text)
        ' The title must also be in the file on disk, which shows the retitled map was saved.
        Assert.Contains("Task4Maps : " & name, IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub QuickTasks_AddATaskToEachCategoryWithTheDefaults()
        Dim host As New AddinHost()
        host.OpenDashboard()
        ' Single below requires each category to end up with exactly one subtopic, so each click
        ' adds one task to its own category only.
        For Each name In {"cmdQuickBacklogTask", "cmdQuickSoonTask", "cmdQuickTodayTask", "cmdQuickTomorrowTask"}
            host.Click(name)
        Next
        ' Each pair is a category and its due-date offset in days; for example, a Soon task made
        ' today is due 7 days from now.
        For Each expected In {Tuple.Create("_backlog", 10), Tuple.Create("_soon", 7), Tuple.Create("_today", 0), Tuple.Create("_tomorrow", 1)}
            Dim task As MM.Topic = host.Category(expected.Item1).SubTopics.Cast(Of MM.Topic).Single()
            Assert.Equal("New T4M Task", task.Text)
            Assert.Equal(Date.Today.AddDays(expected.Item2), task.Task.DueDate)
            Assert.True(task.ContainsControlStripType("cs_topicTaskEditor"))
            Assert.Equal("Type additional notes here:", task.Notes.Text)
        Next
    End Sub

    <Fact>
    Public Sub Waiting_TogglesTheSelectedTask()
        Dim host As New AddinHost()
        host.OpenDashboard()
        ' AddTask makes the topic due in 5 days and gives it the task-editor strip; SelectOnly
        ' makes it the primary selection the command acts on.
        Dim task As MM.Topic = host.AddTask("_soon", "Call back", 5)
        task.SelectOnly()
        host.Click("cmdQuickParkTask")
        ' The waiting state is kept in the add-in's namespace as the a_Parked attribute: 1 after
        ' the first click and 0 after the second.
        Assert.Equal("1", task(AddinHost.URI).GetAttributeValue("a_Parked"))
        ' State returns enabled and checked as UpdateState leaves them, so Item2 shows whether the
        ' command is checked for the selected task.
        Assert.True(host.State("cmdQuickParkTask").Item2)
        host.Click("cmdQuickParkTask")
        Assert.Equal("0", task(AddinHost.URI).GetAttributeValue("a_Parked"))
        Assert.False(host.State("cmdQuickParkTask").Item2)
    End Sub

    <Fact>
    Public Sub Lesson_IsFiledInTheLessonsDashboardThatViewLessonsOpens()
        Dim host As New AddinHost()
        host.OpenDashboard()
        ' A finished task (100 percent, due yesterday) gets notes so that they can be traced into
        ' the lesson.
        Dim task As MM.Topic = host.AddTask("_done", "Launch", -1, 100)
        task.Notes.Insert("Start earlier")
        task.SelectOnly()
        Dim lesson As String = "Lesson " & Guid.NewGuid().ToString("N")
        host.OnDialog(Of Task4Maps.Dialogs.FrmNewLesson)(Sub(f)
                                                            f.cbxLessonCategory.Text = "Planning"
                                                            f.txtLessonName.Text = lesson
                                                            f.txtLessonKeywords.Text = "red, blue"
                                                            f.btnOK.PerformClick()
                                                        End Sub)
        host.Click("cmdQuickLessonTask")
        host.Click("cmdOpenLessonsMap")
        Dim lessons As MM.Document = host.App.ActiveDocument
        Assert.EndsWith("T4M LLD.mmap", lessons.FullName)
        Dim category As MM.Topic = lessons.CentralTopic.SubTopics.Cast(Of MM.Topic).First(Function(t) t.Text = "Planning")
        Dim filed As MM.Topic = category.SubTopics.Cast(Of MM.Topic).Single(Function(t) t.Text = lesson)
        Assert.Equal("Start earlier", filed.Notes.Text)
        ' The keywords "red, blue" come back as two separate entries, each with its own Text
        ' attribute in the topic's XML.
        Assert.Contains("Text=""red""", filed.Xml)
        Assert.Contains("Text=""blue""", filed.Xml)
        ' The source task's Guid appears in the lesson's XML, which ties the lesson to the task it
        ' came from.
        Assert.Contains(task.Guid, filed.Xml)
    End Sub

    <Fact>
    Public Sub SetDefault_MakesTheDashboardTheStartDocument()
        Dim host As New AddinHost()
        Dim doc As MM.Document = host.OpenDashboard()
        ' The command is enabled while the open dashboard is not yet the start document; once it
        ' is, the same query gives False.
        Assert.True(host.State("cmdMakeMapDefault").Item1)
        host.Click("cmdMakeMapDefault")
        Assert.Equal(doc.FullName, host.App.Options.StartDocument)
        ' Single requires exactly one message box during the test; AddinHost records each one and
        ' closes it.
        Assert.Contains("default start up document has been changed", AddinHost.Messages.Single())
        Assert.False(host.State("cmdMakeMapDefault").Item1)
    End Sub

    <Fact>
    Public Sub ConvertTopic_GivesATaskItsDefaultsAndCleanRemovesTheStrip()
        Dim host As New AddinHost()
        host.OpenDashboard()
        Dim topic As MM.Topic = host.Category("_soon").AddSubTopic("Idea")
        topic.SelectOnly()
        host.Click("cmdMouseConvertTopic")
        Assert.True(topic.ContainsControlStripType("cs_topicTaskEditor"))
        ' Conversion sets the due date to today plus 9 days, the priority to 3 and the duration to
        ' 1 hour.
        Assert.Equal(Date.Today.AddDays(9), topic.Task.DueDate)
        Assert.Equal(MM.MmTaskPriority.mmTaskPriority3, topic.Task.Priority)
        Assert.Equal(1.0, CDbl(topic.Task.DurationInHours))
        ' The caption changes only inside UpdateState, so State is raised before it is read; for a
        ' converted task, the caption offers Clean Topic.
        host.State("cmdMouseConvertTopic")
        Assert.Equal("Clean Topic", host.Command("cmdMouseConvertTopic").Caption)
        host.Click("cmdMouseConvertTopic")
        Assert.False(topic.ContainsControlStripType("cs_topicTaskEditor"))
    End Sub

    <Fact>
    Public Sub TaskEditor_WritesTheEditedFieldsBackOnOK()
        Dim host As New AddinHost()
        host.OpenDashboard()
        host.Click("cmdQuickTodayTask")
        Dim topic As MM.Topic = host.Category("_today").SubTopics.Cast(Of MM.Topic).Single()
        topic.SelectOnly()
        ' The test edits the due date, priority and progress; the progress text 50% must come back
        ' as Complete 50.
        host.OnDialog(Of Task4Maps.frmTopicTaskEditor)(Sub(f)
                                                          f.dtpTE.Value = Date.Today.AddDays(3)
                                                          f.cbxPriorityTE.Text = "2"
                                                          f.cbxProgressTE.Text = "50%"
                                                          f.btnCommitTE.PerformClick()
                                                      End Sub)
        host.Click("cs_topicTaskEditor")
        ' Only the date part is compared, so a time of day stored with the due date does not fail
        ' the test.
        Assert.Equal(Date.Today.AddDays(3), topic.Task.DueDate.Date)
        Assert.Equal(MM.MmTaskPriority.mmTaskPriority2, topic.Task.Priority)
        Assert.Equal(50, topic.Task.Complete)
    End Sub

    <Fact>
    Public Sub UpdateMap_MovesTasksByDueDateAndFillsTheMetrics()
        Dim host As New AddinHost()
        host.OpenDashboard()
        ' Later sits in _today but is due in 5 days, and Finished is due in 20 days but is
        ' complete.
        host.AddTask("_today", "Later", 5)
        host.AddTask("_backlog", "Finished", 20, 100)
        host.Click("cmdRefreshMap")
        ' Finished lands in _done despite its due date 20 days out, so being complete outranks the
        ' due date.
        Assert.Equal({"Later"}, host.Tasks("_soon"))
        Assert.Equal({"Finished"}, host.Tasks("_done"))
        Assert.Empty(host.Tasks("_today"))
        Assert.Equal("1", CStr(host.Category("_soon").DataContainer.CustomProperties.CustomPropertyCollection.Cast(Of MM.CustomProperty).First().Value))
    End Sub

    <Fact>
    Public Sub AutoUpdate_TogglesAndUpdatesAfterATopicChange()
        Dim host As New AddinHost()
        Dim doc As MM.Document = host.OpenDashboard()
        ' The task is due today when added and is then pushed 5 days out, so only an update can
        ' move it to _soon.
        Dim task As MM.Topic = host.AddTask("_today", "Moved", 0)
        task.Task.DueDate = Date.Today.AddDays(5)
        ' Auto-schedule is on after the settings reset (the first toggle turns it off), so this
        ' event alone moves the task.
        host.App.FireDocumentEvent(4, doc)
        Assert.Equal({"Moved"}, host.Tasks("_soon"))
        host.Click("cmdAutoSchedule")
        Assert.False(Task4Maps.My.Settings.autoScheduleOnnOff)
        Assert.False(host.State("cmdAutoSchedule").Item2)
        host.AddTask("_today", "Stays", 5)
        host.App.FireDocumentEvent(4, doc)
        ' With auto-schedule off, the same event leaves a task due in 5 days in _today.
        Assert.Equal({"Stays"}, host.Tasks("_today"))
        ' Turning auto-schedule back on updates the map at once: _today empties without any event
        ' being fired.
        host.Click("cmdAutoSchedule")
        Assert.True(Task4Maps.My.Settings.autoScheduleOnnOff)
        Assert.Empty(host.Tasks("_today"))
    End Sub

    <Fact>
    Public Sub OpeningADashboard_RefreshesArchivesAndSavesIt()
        Dim host As New AddinHost()
        Dim doc As MM.Document = host.OpenDashboard()
        ' Old was finished 11 days ago and Next week is due in 5 days; the map is saved and closed
        ' so that reopening it goes through the add-in's handling of an opened document.
        host.AddTask("_done", "Old", -11, 100)
        host.AddTask("_today", "Next week", 5)
        doc.Save()
        doc.Close()
        doc = host.App.Documents.Open(doc.FullName)
        ' The refresh on opening moves Old to _archived and Next week to _soon.
        Assert.Equal({"Old"}, host.Tasks("_archived"))
        Assert.Equal({"Next week"}, host.Tasks("_soon"))
        Assert.Contains("Next week", IO.File.ReadAllText(doc.FullName))
    End Sub

    <Fact>
    Public Sub ShowHide_TogglesEachCategoryAndItsCaption()
        Dim host As New AddinHost()
        host.OpenDashboard()
        ' Each tuple holds a command, the category it hides or shows, and the word its caption
        ' uses.
        For Each c In {Tuple.Create("cmdShowParked", "_parked", "Waiting"), Tuple.Create("cmdShowFuture", "_future", "Future"),
                       Tuple.Create("cmdShowPresent", "_present", "Present"), Tuple.Create("cmdShowPast", "_past", "Past")}
            host.Click(c.Item1)
            Assert.True(host.Category(c.Item2).Filtered)
            ' State refreshes the caption, which reads Show plus the word while the category is
            ' filtered.
            host.State(c.Item1)
            Assert.Equal("Show " & c.Item3, host.Command(c.Item1).Caption)
            host.Click(c.Item1)
            Assert.False(host.Category(c.Item2).Filtered)
            ' After the second click the category is visible again, and the caption goes back to
            ' Hide plus the word.
            host.State(c.Item1)
            Assert.Equal("Hide " & c.Item3, host.Command(c.Item1).Caption)
        Next
    End Sub

    <Fact>
    Public Sub Focus_ShowsOneGroupAndClearFocusShowsAll()
        Dim host As New AddinHost()
        host.OpenDashboard()
        Dim groups = {"_past", "_present", "_future"}
        For Each focus In groups
            ' The command name is built from the id: _past gives P from its second character and
            ' ast from the rest, so the result is cmdFocusPast.
            host.Click("cmdFocus" & focus.Substring(1, 1).ToUpper() & focus.Substring(2))
            For Each g In groups
                ' Only the focused group stays visible; every other group is filtered.
                Assert.Equal(g <> focus, host.Category(g).Filtered)
            Next
            host.Click("cmdShowAll")
            Assert.DoesNotContain(groups, Function(g) host.Category(g).Filtered)
        Next
    End Sub

    <Fact>
    Public Sub Sort_OrdersACategoryByPriorityThenByDueDate()
        Dim host As New AddinHost()
        host.OpenDashboard()
        ' A has priority 3 and is due in 6 days, B has no priority and is due in 3 days, and C has
        ' priority 1 and no due date.
        host.AddTask("_soon", "A", 6).Task.Priority = MM.MmTaskPriority.mmTaskPriority3
        host.AddTask("_soon", "B", 3)
        host.AddTask("_soon", "C", Nothing).Task.Priority = MM.MmTaskPriority.mmTaskPriority1
        ' The category itself is selected, so the sort commands act on its subtopics.
        host.Category("_soon").SelectOnly()
        host.Click("cmdFilterPriority")
        ' Sorted by priority the order is C (1), A (3), then B with none, so tasks without a
        ' priority go last.
        Assert.Equal({"C", "A", "B"}, host.Tasks("_soon"))
        host.Click("cmdFilterDueDate")
        ' Sorted by due date the order is B (3 days), A (6 days), then C with no date, so undated
        ' tasks go last.
        Assert.Equal({"B", "A", "C"}, host.Tasks("_soon"))
    End Sub

    <Fact>
    Public Sub FitMap_ZoomsTheMapToFit()
        Dim host As New AddinHost()
        Dim doc As MM.Document = host.OpenDashboard()
        host.Click("cmdFitMap")
        Assert.Equal(MM.MmZoomOption.mmZoomOptionFitToMap, doc.LastZoom)
    End Sub

    <Fact>
    Public Sub Settings_StoresTheQuickTaskDefaults()
        Dim host As New AddinHost()
        host.OpenDashboard()
        host.OnDialog(Of Task4Maps.Dialogs.FrmSettings)(Sub(f)
                                                           ' The task type is picked first; the quick Soon task
                                                           ' made afterwards must carry progress index 4 as
                                                           ' Complete 50.
                                                           SelectTaskType(f, 1)
                                                           f.cboTaskProgress.SelectedIndex = 4
                                                           f.btnApplyClose.PerformClick()
                                                       End Sub)
        host.Click("updateCmd3")
        host.Click("cmdQuickSoonTask")
        Assert.Equal(50, host.Category("_soon").SubTopics.Cast(Of MM.Topic).Single().Task.Complete)
    End Sub

    ''' <summary>
    ''' Picks a task type in the settings dialog as the user does, raising SelectionChangeCommitted.
    ''' </summary>
    Friend Shared Sub SelectTaskType(ByVal f As Task4Maps.Dialogs.FrmSettings, ByVal index As Integer)
        ' WinForms raises SelectionChangeCommitted only for a choice the user makes, not when
        ' SelectedIndex is set in code, so the protected OnSelectionChangeCommitted is invoked by
        ' reflection to run the dialog's handler.
        f.cboSelectTaskType.SelectedIndex = index
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.cboSelectTaskType, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub UserGuide_OpensTheGuideMap()
        Dim host As New AddinHost()
        host.Click("updateCmd4")
        Assert.EndsWith("Task4Maps User Guide.mmap", host.App.ActiveDocument.FullName)
    End Sub

    <Fact>
    Public Sub WebEntries_HandTheirPagesToTheDesktop()
        ' This machine has no URL opener, so each entry reports the opener's failure.
        Dim host As New AddinHost()
        host.Click("updateCmd1")
        host.Click("updateCmd2")
        ' Only messages with the opener's failure text are counted, so other message boxes cannot
        ' change the expected count of 2, one per entry.
        Assert.Equal(2, AddinHost.Messages.Where(Function(m) m.Contains("Cannot find the specified file")).Count())
    End Sub

    <Fact>
    Public Sub RibbonStates_ComeFromEachCommandsUpdateState()
        Dim host As New AddinHost()
        host.OpenDashboard()
        host.AddTask("_soon", "Task", 5).SelectOnly()
        ' This raises UpdateState for every command, passing enabled True and checked False, while
        ' a task on a dashboard is selected.
        For Each cmd As MM.Command In host.App.Commands
            host.State(cmd.Name)
        Next
        Assert.Empty(AddinHost.Messages)
        Assert.Equal(Tuple.Create(False, False), host.State("cmdRefreshMap"))
        ' Both values are passed in as False and come back True, so the handler sets them, with
        ' auto-schedule on after the reset.
        Assert.Equal(Tuple.Create(True, True), host.State("cmdAutoSchedule", False, False))
        ' The loop above refreshed the captions; Future is showing, so its command offers Hide.
        Assert.Equal("Hide Future", host.Command("cmdShowFuture").Caption)
        ' updateCmd2 is registered and answers Click, but it is not shown in the ribbon.
        Assert.False(host.Command("updateCmd2").VisibleInRibbon)
    End Sub
End Class
