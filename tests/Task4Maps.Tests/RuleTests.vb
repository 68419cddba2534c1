Imports System.Windows.Forms
Imports MM = Mindjet.MindManager.Interop

''' <summary>
''' The rules, branches and error paths that the commands rest on.
''' </summary>
Public Class RuleTests
    ''' <summary>
    ''' Each AddTask call's third argument is the due date as days from today, and each task's text
    ''' names its starting category and that offset. The expected lists give the buckets: 1 day goes
    ''' to Today, 2 to Tomorrow, 3 to 5 to Soon, 10 and 20 to Backlog, and below zero to Overdue.
    ''' Tasks that stay keep their place and arrivals follow them.
    ''' </summary>
    <Fact>
    Public Sub UpdateMap_MovesEachTaskToTheCategoryOfItsDaysTillDue()
        Dim host As New AddinHost()
        host.OpenDashboard()
        host.AddTask("_backlog", "backlog +3", 3)
        host.AddTask("_backlog", "backlog +20", 20)
        host.AddTask("_soon", "soon +20", 20)
        host.AddTask("_soon", "soon +1", 1)
        host.AddTask("_today", "today +2", 2)
        host.AddTask("_today", "today -1", -1)
        host.AddTask("_overdue", "overdue +10", 10)
        host.AddTask("_tomorrow", "tomorrow +5", 5)
        ' An open task is not kept in Done. At 4 days it returns to Soon, which is why Done ends
        ' empty.
        host.AddTask("_done", "open in done +4", 4)
        ' Indexing the topic by AddinHost.URI reaches the add-in's attributes on it, and the
        ' refresh reads the a_Parked value set here.
        host.AddTask("_parked", "released -3", -3)(AddinHost.URI).SetAttributeValue("a_Parked", "0")
        ' This task is marked "1" while in Backlog, so the refresh pulls it into Waiting instead
        ' of placing it by its 30 days.
        host.AddTask("_backlog", "parked +30", 30)(AddinHost.URI).SetAttributeValue("a_Parked", "1")
        host.AddTask("_today", "waiting +5", 5)(AddinHost.URI).SetAttributeValue("a_Parked", "0")
        ' Every move in this test happens in this single Update Map click.
        host.Click("cmdRefreshMap")
        Assert.Equal({"backlog +20", "soon +20", "overdue +10"}, host.Tasks("_backlog"))
        Assert.Equal({"backlog +3", "tomorrow +5", "open in done +4"}, host.Tasks("_soon"))
        ' A task carrying a_Parked "0" is kept out of the date passes.
        Assert.Equal({"waiting +5", "soon +1"}, host.Tasks("_today"))
        Assert.Equal({"today +2"}, host.Tasks("_tomorrow"))
        Assert.Equal({"today -1", "released -3"}, host.Tasks("_overdue"))
        ' A task marked waiting goes to Waiting; one unmarked there is sorted again.
        Assert.Equal({"parked +30"}, host.Tasks("_parked"))
        Assert.Empty(host.Tasks("_done"))
    End Sub

    <Fact>
    Public Sub UpdateMap_FilesDoneTasksUnderDoneAndClearsTheirWaitingMark()
        Dim host As New AddinHost()
        host.OpenDashboard()
        ' The fourth argument is percent complete. At 100 a task counts as done whatever its
        ' category or date, and Nothing leaves it without a due date.
        host.AddTask("_today", "undated", Nothing, 100)
        host.AddTask("_parked", "parked", 2, 100)(AddinHost.URI).SetAttributeValue("a_Parked", "1")
        host.AddTask("_done", "already", 0, 100)
        ' This topic is complete but lacks the cs_topicTaskEditor control strip that the child
        ' below is given explicitly, so the refresh does not treat it as a task and it stays in
        ' Soon.
        host.Category("_soon").AddSubTopic("no strip").Task.Complete = 100
        host.Click("cmdRefreshMap")
        Assert.Equal({"already", "undated", "parked"}, host.Tasks("_done"))
        ' Index 1 is "undated": a done task with no due date is given today's date as it is filed.
        Assert.Equal(Date.Today, host.Category("_done").SubTopics.Cast(Of MM.Topic)()(1).Task.DueDate)
        ' Index 2 is "parked": filing a task in Done resets its a_Parked mark to "0".
        Assert.Equal("0", host.Category("_done").SubTopics.Cast(Of MM.Topic)()(2)(AddinHost.URI).GetAttributeValue("a_Parked"))
        Assert.Equal({"no strip"}, host.Tasks("_soon"))
        ' A done task with a done subtask moves once, the subtask inside it.
        Dim parent As MM.Topic = host.AddTask("_today", "parent", 0, 100)
        Dim child As MM.Topic = parent.AddSubTopic("child")
        child.Task.Complete = 100
        child.AddControlStripType("cs_topicTaskEditor")
        ' A second refresh leaves the earlier done tasks in order and appends "parent" once. The
        ' child is not filed as a task of its own.
        host.Click("cmdRefreshMap")
        Assert.Equal({"already", "undated", "parked", "parent"}, host.Tasks("_done"))
        Assert.Equal("child", host.Category("_done").SubTopics.Cast(Of MM.Topic)()(3).SubTopics.Cast(Of MM.Topic).Single().Text)
    End Sub

    <Fact>
    Public Sub OpeningADashboard_ArchivesDoneTasksMoreThanTenDaysPastDue()
        Dim host As New AddinHost()
        Dim doc As MM.Document = host.OpenDashboard()
        ' The due offsets are chosen around the limit: tasks done 11 days past due go to Archived,
        ' while 10 days and undated stay, so only more than ten days archives.
        host.AddTask("_done", "eleven days", -11, 100)
        host.AddTask("_done", "ten days", -10, 100)
        host.AddTask("_done", "undated", Nothing, 100)
        ' Saving, closing and reopening the document makes the add-in run its checks for an opened
        ' dashboard, which is where archiving happens.
        doc.Save()
        doc.Close()
        host.App.Documents.Open(doc.FullName)
        Assert.Equal({"eleven days"}, host.Tasks("_archived"))
        Assert.Equal({"ten days", "undated"}, host.Tasks("_done"))
    End Sub

    <Fact>
    Public Sub UpdateMap_TotalsEachCategoryAndColoursOverdue()
        Dim host As New AddinHost()
        host.OpenDashboard()
        Dim half As MM.Topic = host.AddTask("_soon", "half", 5, 50)
        ' The durations are 90, 30 and 1 minutes, 121 minutes in all, which the category reports
        ' as "2" Total Task Time. The undated task still counts, giving 3 Tasks.
        half.Task.SetDuration(MM.MmDurationUnit.mmDurationUnitMinute, 90)
        host.AddTask("_soon", "quarter", 4, 25).Task.SetDuration(MM.MmDurationUnit.mmDurationUnitMinute, 30)
        host.AddTask("_soon", "undated", Nothing, 80).Task.SetDuration(MM.MmDurationUnit.mmDurationUnitMinute, 1)
        host.AddTask("_overdue", "late", -2)
        host.Click("cmdRefreshMap")
        Dim metrics = host.Category("_soon").DataContainer.CustomProperties.CustomPropertyCollection.Cast(Of MM.CustomProperty).ToDictionary(Function(p) p.CustomPropertyName, Function(p) CStr(p.Value))
        Assert.Equal("3", metrics("Tasks"))
        Assert.Equal("2", metrics("Total Task Time"))
        ' StartsWith accepts whatever follows the leading digits of the progress value.
        Assert.StartsWith("25", metrics("Total Task Progress"))
        ' An empty category shows "N/A" in its last property instead of a figure.
        Assert.Equal("N/A", host.Category("_backlog").DataContainer.CustomProperties.CustomPropertyCollection.Cast(Of MM.CustomProperty).Last().Value)
        ' One overdue task gives this fill. Adding a second and refreshing changes it to the other
        ' colour, so the fill follows the number of overdue tasks.
        Assert.Equal("#FF000080", host.Category("_overdue").FillColor.ToString())
        host.AddTask("_overdue", "later", -3)
        host.Click("cmdRefreshMap")
        Assert.Equal("#FFFF0000", host.Category("_overdue").FillColor.ToString())
    End Sub

    <Fact>
    Public Sub Licence_RefusesEveryKeyThatBreaksThePatternOrTheChecksum()
        ' With connect:=False the add-in is not connected, so ClsLicense is exercised on its own.
        Dim host As New AddinHost(connect:=False)
        Dim license As New Task4Maps.ClsLicense
        For Each key In {"TM-M01-ABCDE-00000-AB00", "TX-M01-ABCDE-00000-AB000", "TM-M01-ABCD1-00000-AB000",
                         "TM-M01-ABCDE-X0000-AB000", "TM-M01-ABCDE-0X000-AB000", "TM-M01-ABCDE-00000-A 000",
                         "TM-M01-ABCDE-01000-AB000", "TM-M01-ABCDE-00000-AB006"}
            ' Setting KeyText is enough for LicenseStatus and LicenseStatusAsColor to reflect the
            ' new key. Every key in the list must end with the same invalid status and colour.
            license.KeyText = key
            Assert.Equal(Task4Maps.ClsLicense.EnumLicenseKeyStatus.LksInvalidKey, license.LicenseStatus)
            Assert.Equal(System.Drawing.Color.LightCoral, license.LicenseStatusAsColor)
        Next
    End Sub

    <Fact>
    Public Sub Licence_RunsOnTrialAndStopsTheAddinOnceTheTrialHasRunOut()
        Dim host As New AddinHost(connect:=False)
        Dim license As New Task4Maps.ClsLicense
        ' With no key stored, the default indexer reports a running trial, and a fresh trial shows
        ' 30 days left.
        Assert.True(license(-1))
        Assert.True(Task4Maps.MGlobal.appStatusTrial)
        Assert.Equal(Task4Maps.ClsLicense.EnumLicenseKeyStatus.LksTrial, license.LicenseStatus)
        Assert.Contains("30 day(s) left", license.LicenseStatusAsString)
        Assert.True(license(10))
        ' Moving InstallDate ten days back turns license(10) false while license(-1) stays true.
        ' The argument is therefore a day count weighed against the days since installation.
        Task4Maps.My.Settings.InstallDate = Date.Today.AddDays(-10).ToString("yyyy-MM-dd")
        Assert.False(license(10))
        Assert.True(license(-1))
        ' Three install dates end the trial: 30 days ago, tomorrow, and a string that is not a
        ' date. A future or unreadable date counts as run out, just as a full 30 days does.
        For Each start In {Date.Today.AddDays(-30).ToString("yyyy-MM-dd"), Date.Today.AddDays(1).ToString("yyyy-MM-dd"), "soon"}
            Task4Maps.My.Settings.InstallDate = start
            Assert.False(license(-1))
            Assert.Equal(Task4Maps.ClsLicense.EnumLicenseKeyStatus.LksTrialExpired, license.LicenseStatus)
        Next
        Task4Maps.My.Settings.Save()
        Dim splashShown As Boolean = False
        ' The splash still appears on an expired trial. The handler presses Continue so that
        ' connection finishes without a user.
        host.OnDialog(Of Task4Maps.FrmSplash)(Sub(f)
                                                 splashShown = True
                                                 f.btnContinue.PerformClick()
                                             End Sub)
        host.Addin.OnConnection(host.App, Extensibility.ext_ConnectMode.ext_cm_Startup, Nothing, New Object() {})
        Assert.True(splashShown)
        ' After connecting on an expired trial the ribbon has no tabs, so the add-in builds no
        ' commands.
        Assert.Empty(host.App.Ribbon.Tabs.Cast(Of MM.RibbonTab))
    End Sub

    <Fact>
    Public Sub Splash_IsForcedOnTrialAndClosesOnAClick()
        Dim host As New AddinHost()
        ' Turning ShowSplash off in the options must not stop the splash while on trial.
        Task4Maps.MGlobal.OOptions.ShowSplash = False
        Dim closedByPicture As Boolean = False
        host.OnDialog(Of Task4Maps.FrmSplash)(Sub(f)
                                                 Dim closing As FormClosingEventHandler = Sub() closedByPicture = True
                                                 AddHandler f.FormClosing, closing
                                                 ' OnClick is protected on Control, so reflection
                                                 ' raises the click on the picture the way a user
                                                 ' click would.
                                                 GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.PictureBox1, {EventArgs.Empty})
                                                 ' Removing the handler before f.Close means the flag
                                                 ' is true only if the picture click itself closed
                                                 ' the form.
                                                 RemoveHandler f.FormClosing, closing
                                                 f.Close()
                                             End Sub)
        Task4Maps.MGlobal.p_ModalSplash(False, False)
        ' On trial the splash is forced whatever the choice; a click on its picture closes it.
        Assert.True(closedByPicture)
        Assert.True(Task4Maps.MGlobal.OOptions.ForceSplash)
        ' Forcing the splash sets ForceSplash in the options but leaves the saved ShowSplash
        ' choice False.
        Assert.False(Task4Maps.My.Settings.ShowSplash)
    End Sub

    <Fact>
    Public Sub StartupComplete_RecordsTheFirstInstallThenFlagsAnUpgrade()
        Dim host As New AddinHost()
        ' The first startup stores the running version "1.0" and flags no update.
        host.Addin.OnStartupComplete(New Object() {})
        Assert.Equal("1.0", Task4Maps.My.Settings.settT4MVersion)
        Assert.False(Task4Maps.My.Settings.settUpdateAvailable)
        Assert.False(host.State("cmdTask4MapsUdpdate").Item2)
        ' A stored version older than 1.0 makes the next startup flag an update, turn on the
        ' update commands with their caption, and write 1.0 back.
        Task4Maps.My.Settings.settT4MVersion = "0.9"
        host.Addin.OnStartupComplete(New Object() {})
        Assert.Equal("1.0", Task4Maps.My.Settings.settT4MVersion)
        Assert.True(Task4Maps.My.Settings.settUpdateAvailable)
        Assert.True(host.State("cmdTask4MapsUdpdate").Item2)
        Assert.Equal(Tuple.Create(True, True), host.State("updateCmd2"))
        Assert.Equal("Update available - click to download", host.Command("updateCmd2").Caption)
        ' Because 1.0 was written back, a third startup finds no change and clears the flag.
        host.Addin.OnStartupComplete(New Object() {})
        Assert.False(Task4Maps.My.Settings.settUpdateAvailable)
    End Sub

    <Fact>
    Public Sub RibbonStates_FollowTheMapAndTheSelection()
        Dim host As New AddinHost()
        ' With no map open the quick tasks keep the state passed in, and Fit Map is off.
        Assert.Equal(Tuple.Create(True, True), host.State("cmdQuickTodayTask", True, True))
        Assert.Equal(Tuple.Create(False, False), host.State("cmdFitMap"))
        ' A minimal .mmap with a central topic and one child, written to a uniquely named temp
        ' file, acts as a map that is not a dashboard.
        Dim plain As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".mmap")
        IO.File.WriteAllText(plain, "<Map><Topic Text=""Plain""><Topic Text=""Idea""/></Topic></Map>")
        host.App.Documents.Open(plain)
        For Each name In {"cmdQuickBacklogTask", "cmdQuickSoonTask", "cmdQuickTodayTask", "cmdQuickTomorrowTask", "cmdFocusPast", "cmdShowAll"}
            Assert.Equal(Tuple.Create(False, False), host.State(name))
        Next
        ' Fit Map turns on once any map is open. The False passed in comes back as Item2.
        Assert.Equal(Tuple.Create(True, False), host.State("cmdFitMap", False))
        ' With a dashboard active the dashboard commands turn on, and Item2 keeps the False passed
        ' in.
        host.OpenDashboard()
        For Each name In {"cmdQuickBacklogTask", "cmdQuickSoonTask", "cmdQuickTodayTask", "cmdQuickTomorrowTask", "cmdFocusPast", "cmdShowAll"}
            Assert.Equal(Tuple.Create(True, False), host.State(name, False))
        Next
        ' Sorting needs a category; the central topic is refused.
        Assert.Equal(Tuple.Create(False, False), host.State("cmdFilterPriority"))
        ' With nothing selected, the commands on the selected topic are off.
        host.App.ActiveDocument.Selection.PrimaryTopic = Nothing
        For Each name In {"cmdQuickParkTask", "cmdQuickLessonTask", "cmdMouseConvertTopic"}
            Assert.Equal(Tuple.Create(False, False), host.State(name))
        Next
        ' Selecting a category enables sorting by due date, which the central topic was refused.
        host.Category("_soon").SelectOnly()
        Assert.Equal(Tuple.Create(True, False), host.State("cmdFilterDueDate", False))
        ' A lesson needs a task with a start date.
        Assert.Equal(Tuple.Create(False, False), host.State("cmdQuickLessonTask"))
        host.AddTask("_soon", "started", 3).Task.StartDate = Date.Today
        host.Category("_soon").SubTopics.Cast(Of MM.Topic).Single().SelectOnly()
        ' Once the selected task has a start date, the lesson command turns on.
        Assert.Equal(Tuple.Create(True, False), host.State("cmdQuickLessonTask", False))
        ' Update Map is offered only while Auto Update is off.
        Assert.Equal(Tuple.Create(False, False), host.State("cmdRefreshMap"))
        ' Auto Update is on by default, which is why Update Map was off until here.
        Task4Maps.My.Settings.autoScheduleOnnOff = False
        Assert.Equal(Tuple.Create(True, False), host.State("cmdRefreshMap", False))
        ' The True passed in comes back False because Auto Update has just been turned off.
        Assert.Equal(Tuple.Create(True, False), host.State("cmdAutoSchedule", False, True))
        ' Convert offers Convert for a task without the strip.
        host.Category("_soon").SubTopics.Cast(Of MM.Topic).Single().RemoveControlStripType("cs_topicTaskEditor")
        ' State is called here for its effect of setting the command's caption.
        host.State("cmdMouseConvertTopic")
        Assert.Equal("Convert Topic", host.Command("cmdMouseConvertTopic").Caption)
        ' Show Waiting is checked while the category holds a task.
        host.Category("_soon").SubTopics.Cast(Of MM.Topic).Single()(AddinHost.URI).SetAttributeValue("a_Parked", "1")
        Assert.Equal(Tuple.Create(True, False), host.State("cmdShowParked", False))
        ' The mark alone leaves Show Waiting unchecked. Only after the refresh moves the task into
        ' Waiting does it read checked.
        host.Click("cmdRefreshMap")
        Assert.Equal(Tuple.Create(True, True), host.State("cmdShowParked", False))
    End Sub

    <Fact>
    Public Sub Settings_KeepTheirDefaultsThroughASaveAndReload()
        Dim host As New AddinHost()
        Task4Maps.My.Settings.Save()
        ' Reload rereads the stored values, so the default task text must survive the round trip
        ' through storage.
        Task4Maps.My.Settings.Reload()
        Assert.Equal("New T4M Task", Task4Maps.My.Settings.settTODText)
    End Sub

    <Fact>
    Public Sub Settings_KeepsSoonsDueDateBelowItsProximityAndStoresEachType()
        Dim host As New AddinHost()
        Dim seen As New List(Of Object)
        host.OnDialog(Of Task4Maps.Dialogs.FrmSettings)(Sub(f)
                                                           ' Type 1 is Soon: its text ends in settSOOText, and
                                                           ' it shows the proximity box.
                                                           JobTests.SelectTaskType(f, 1)
                                                           seen.Add(f.numDueDateProximity.Visible)
                                                           ' Asking for 7 days reads back as 6, so the days
                                                           ' added are held below the proximity.
                                                           f.nudDatePlus.Value = 7
                                                           seen.Add(f.nudDatePlus.Value)
                                                           f.nudDatePlus.Value = 5
                                                           ' Setting the proximity to 5 while the days are 5
                                                           ' pushes the days down to 4, one below. That 4 is
                                                           ' what settSOODDateAdd keeps.
                                                           f.numDueDateProximity.Value = 5
                                                           seen.Add(f.nudDatePlus.Value)
                                                           f.txtDefaultTaskText.Text = "Soon task"
                                                           ' Apply only stores the current type and keeps the
                                                           ' form open for the next one.
                                                           f.btnApplyOnly.PerformClick()
                                                           JobTests.SelectTaskType(f, 3)
                                                           ' Type 3 is Today: its days box is disabled, and the
                                                           ' 3 entered is not stored, so settTODDDateAdd stays
                                                           ' 0.
                                                           seen.Add(f.nudDatePlus.Enabled)
                                                           f.nudDatePlus.Value = 3
                                                           f.btnApplyOnly.PerformClick()
                                                           JobTests.SelectTaskType(f, 2)
                                                           ' Type 2 is Tomorrow, showing its stored 1 day. Its
                                                           ' priority choice is saved by Apply and Close.
                                                           seen.Add(f.nudDatePlus.Value)
                                                           f.cboTaskPriority.SelectedIndex = 2
                                                           f.btnApplyClose.PerformClick()
                                                       End Sub)
        ' updateCmd3 opens the settings dialog, which the handler above drives.
        host.Click("updateCmd3")
        Assert.Equal(New Object() {True, 6D, 4D, False, 1D}, seen.ToArray())
        Assert.Equal(4, Task4Maps.My.Settings.settSOODDateAdd)
        Assert.Equal(5, Task4Maps.My.Settings.settSOODueDatePrximity)
        Assert.Equal("Soon task", Task4Maps.My.Settings.settSOOText)
        Assert.Equal(0, Task4Maps.My.Settings.settTODDDateAdd)
        Assert.Equal(1, Task4Maps.My.Settings.settTOMDDateAdd)
        Assert.Equal(2, Task4Maps.My.Settings.settTOMPriority)
    End Sub
End Class
