' Implements a MindManager add-in that, when OOptions.License(-1) returns True, builds a Task4Maps
' ribbon tab with five groups of commands and a topic control strip, and tears them down again on
' disconnection. The host polls each command's UpdateState handler to decide whether its button is
' enabled, checked or relabelled, and raises Click when it is pressed. Both kinds of handler reach
' the host through the shared o_MM application object, which OnConnection sets, so it must run
' before any handler. Most handlers find dashboard parts by reading the Topic_Id attribute in the
' Task4Maps attribute namespace, such as the _backlog or _future category topics. Quick-task
' clicks add a preset task from user settings under a category topic and attach the task-editor
' control strip, whose command opens an edit dialog.
Imports System.Runtime.InteropServices
Imports Extensibility
Imports Mindjet.MindManager.Interop
Imports Task4Maps.Modules

''' <summary>
''' GuidAttribute fixes the COM class identity, and ProgId gives the name the host uses to create
''' this connector. The ProgId text is the same as AddinProgIdAttr, which is also the first argument
''' of every Commands.Add call below, so keep the two in step.
''' </summary>
<GuidAttribute("CFC225A0-75C0-4689-80B1-1DE1FFE1E1E7"), ProgId("Task4Maps.Connect")> _
Public Class Connect : Implements Extensibility.IDTExtensibility2
    Public Const AddinProgIdBase As String = "Task4Maps"
    ''' <summary>
    ''' Evaluates to Task4Maps.Connect, the same text as the ProgId attribute; it is passed with a
    ''' distinct command name to every Commands.Add call, pairing each command with this add-in.
    ''' </summary>
    Public Const AddinProgIdAttr As String = AddinProgIdBase & ".Connect"
    Public Const AddInProgIdSuffix As String = ".1"

    ''' <summary>
    ''' Shared, so every handler in this class reaches one host application object. OnConnection
    ''' sets it, and both branches of OnDisconnection set it to Nothing, after which any handler
    ''' would fail on its first o_MM access.
    ''' </summary>
    Public Shared o_MM As Mindjet.MindManager.Interop.Application

    ''' <summary>
    ''' The tab is created only when licensing succeeds, and OnDisconnection deletes it only after
    ''' the five groups below.
    ''' </summary>
    Public appRibbonTask4Maps As ribbonTab
    ''' <summary>
    ''' The five groups are created in the order Resource, Dashboard Management, Quick Tasks, Tools,
    ''' Views, and every button in OnConnection is added to one of them, except the four dropdown
    ''' commands.
    ''' </summary>
    Dim appRibbonGroupTask4MapsMapManagement As RibbonGroup
    Dim appRibbonGroupTask4MapsQuickTasks As RibbonGroup
    Dim appRibbonGroupTask4MapsTools As RibbonGroup
    Dim appRibbonGroupTask4MapsResource As RibbonGroup
    Dim appRibbonGroupTask4MapsViews As RibbonGroup

    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind each command's UpdateState and Click events,
    ''' and assigning a new Command to one of these fields rebinds those handlers to it.
    ''' </summary>
    Public WithEvents cmdOpenMyTaskMaps As Command
    Public WithEvents cmdNewTaskMap As Command
    Public WithEvents cmdOpenLessonsMap As Command
    Public WithEvents cmdRefreshMap As Command
    Public WithEvents cmdAutoSchedule As Command
    Public WithEvents cmdFitMap As Command
    Public WithEvents cmdMakeMapDefault As Command
    Public WithEvents cmdFilterPriority As Command
    Public WithEvents cmdFilterDueDate As Command
    Public WithEvents cmdFocusPast As Command
    Public WithEvents cmdFocusPresent As Command
    Public WithEvents cmdFocusFuture As Command
    Public WithEvents cmdShowAll As Command
    Public WithEvents cmdShowParked As Command
    Public WithEvents cmdShowPresent As Command
    Public WithEvents cmdShowPast As Command
    Public WithEvents cmdShowFuture As Command

    ''' <summary>
    ''' The six quick-task commands: the four that add tasks share one UpdateState rule, while
    ''' Waiting and Lesson depend on the selected topic.
    ''' </summary>
    Public WithEvents cmdQuickBacklogTask As Command
    Public WithEvents cmdQuickTodayTask As Command
    Public WithEvents cmdQuickTomorrowTask As Command
    Public WithEvents cmdQuickSoonTask As Command
    Public WithEvents cmdQuickLessonTask As Command
    Public WithEvents cmdQuickParkTask As Command

    ''' <summary>
    ''' The About command, shown as the clickable half of a two-part button whose dropdown holds the
    ''' four private commands below. The field name is spelled Udpdate, and the Handles clauses use
    ''' that spelling.
    ''' </summary>
    Public WithEvents cmdTask4MapsUdpdate As Command
    ''' <summary>
    ''' A control strip type registered with the host under the name cs_topicTaskEditor, with
    ''' cmdtopicTaskEditor as its command. That same name string is used in AddControlStripType,
    ''' ContainsControlStripType, RemoveControlStripType and UnRegisterControlStripType, so all of
    ''' them must change together.
    ''' </summary>
    Public WithEvents cs_topicTaskEditor As Mindjet.MindManager.Interop.ControlStripType
    Public WithEvents cmdtopicTaskEditor As Command

    ''' <summary>
    ''' Becomes True only after OnConnection has created every ribbon object and started the event
    ''' modules. OnDisconnection releases and deletes those objects only when it is True, because
    ''' otherwise they may never have been created.
    ''' </summary>
    Dim ConnectedFlg As Boolean = False
    ''' <summary>
    ''' Holds the Control returned by AddTwoPartButton, so its Controls collection can receive the
    ''' dropdown entries and OnDisconnection can release it.
    ''' </summary>
    Dim UpdateCtrl As Control

    ''' <summary>
    ''' Private commands that appear only as dropdown entries of the About button; they are created
    ''' with Commands.Add but never added to a ribbon group themselves.
    ''' </summary>
    Private WithEvents cmdMoreAddins As Command
    Private WithEvents cmdDownloadUpdate As Command
    Private WithEvents cmdSettings As Command
    Private WithEvents cmdUserGuide As Command
    Private WithEvents cmdMouseConvertTopic As Command

    ''' <summary>
    ''' The percent for each progress index that FrmSettings stores (0%, 10%, ... 100%).
    ''' </summary>
    Private Shared ReadOnly progressPercent() As Integer = {0, 10, 25, 35, 50, 65, 75, 90, 100}

    ''' <summary>
    ''' Runs when the host loads the add-in. The steps must stay in order: o_MM must be set before
    ''' anything touches the host, and OOptions must exist before License is asked. When License(-1)
    ''' returns False, no tab, command, control strip or event hook is created and ConnectedFlg
    ''' stays False.
    ''' </summary>
    Public Sub OnConnection(ByVal application As Object, ByVal connectMode As ext_ConnectMode, ByVal addInInst As Object, ByRef custom As System.Array) Implements IDTExtensibility2.OnConnection
        Try
            ' The host passes itself as a plain Object; if it is not a MindManager Application,
            ' the cast throws InvalidCastException, which the Catch at the end reports.
            o_MM = CType(application, Mindjet.MindManager.Interop.Application)

            ' Creates the options object that the License check below queries, so it must come
            ' before that check.
            OOptions = New ClsOptions

            p_ModalSplash(False, False)

            ' Everything inside this branch builds the user interface; the Else branch returns at
            ' once and leaves the add-in loaded with nothing added to the host.
            If OOptions.License(-1) = True Then
                appRibbonTask4Maps = CreateRibbon(o_MM, AddinProgIdBase, "task4maps.main.ribbon")

                ' The Resource group title appends the version text from MCheckForUpdates, so the
                ' label shows that version; this group holds only the About two-part button.
                appRibbonGroupTask4MapsResource = CreateGroupTab(appRibbonTask4Maps, "Task4Maps " & Modules.MCheckForUpdates.Version, "t4mResource")
                appRibbonGroupTask4MapsMapManagement = CreateGroupTab(appRibbonTask4Maps, "Dashboard Management", "1t4mMapManagement")
                appRibbonGroupTask4MapsQuickTasks = CreateGroupTab(appRibbonTask4Maps, "Quick Tasks", "1t4mQuickTasks")
                appRibbonGroupTask4MapsTools = CreateGroupTab(appRibbonTask4Maps, "Tools", "1t4mTools")
                appRibbonGroupTask4MapsViews = CreateGroupTab(appRibbonTask4Maps, "Views", "1t4mViews")

                'Create Ribbon Commands ************************************************************
                cmdOpenMyTaskMaps = o_MM.Commands.Add(AddinProgIdAttr, "cmdOpenMyTaskMaps")
                ' Every ribbon command below follows the same pattern. It is created under
                ' AddinProgIdAttr with a distinct name, gets a large image, a small image or both
                ' from the ribbon image folder, is marked BasicCommand, gets a tooltip in two
                ' parts joined by a line feed, gets a caption, has AutomaticCallbackContext turned
                ' off, and is added to its group.
                cmdOpenMyTaskMaps.LargeImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_32_Open_Dashboard.png"
                cmdOpenMyTaskMaps.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_16_Open_Dashboard.png"
                cmdOpenMyTaskMaps.BasicCommand = True
                cmdOpenMyTaskMaps.ToolTip = "Open a Task4Maps Dashboard" & vbLf & "Open a Task4Maps Dashboard"
                cmdOpenMyTaskMaps.Caption = "Open"
                cmdOpenMyTaskMaps.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsMapManagement.GroupControls.AddButton(cmdOpenMyTaskMaps, 0)

                cmdNewTaskMap = o_MM.Commands.Add(AddinProgIdAttr, "cmdNewTaskMap")
                cmdNewTaskMap.LargeImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_32_New_Dashboard.png"
                cmdNewTaskMap.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_16_New_Dashboard.png"
                cmdNewTaskMap.BasicCommand = True
                cmdNewTaskMap.ToolTip = "Creates a new Task4Maps Dashboard Map" & vbLf & "Create new Task4Maps Dashboard"
                cmdNewTaskMap.Caption = "New"
                cmdNewTaskMap.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsMapManagement.GroupControls.AddButton(cmdNewTaskMap, 0)
                appRibbonGroupTask4MapsMapManagement.GroupControls.AddSeparator()

                cmdOpenLessonsMap = o_MM.Commands.Add(AddinProgIdAttr, "cmdOpenLessonsMap")
                cmdOpenLessonsMap.LargeImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_32_View_Lessons_Dashboa.png"
                cmdOpenLessonsMap.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_16_Vew_Lessons_Dashboard.png"
                cmdOpenLessonsMap.BasicCommand = True
                cmdOpenLessonsMap.ToolTip = "Open the Lessons Learned Dashboard Map" & vbLf & "View Lessons Learned"
                cmdOpenLessonsMap.Caption = "View Lessons"
                cmdOpenLessonsMap.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsMapManagement.GroupControls.AddButton(cmdOpenLessonsMap, 0)

                ' The Quick Tasks group is filled in this order: Backlog, Soon, Today, Tomorrow, a
                ' separator, Waiting, a separator, then Lesson.
                cmdQuickBacklogTask = o_MM.Commands.Add(AddinProgIdAttr, "cmdQuickBacklogTask")
                cmdQuickBacklogTask.LargeImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_32_Backlog.png"
                cmdQuickBacklogTask.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_16_Backlog.png"
                cmdQuickBacklogTask.BasicCommand = True
                cmdQuickBacklogTask.ToolTip = "Creates a new Task in the Backlog category with default Priority and Due Date" & vbLf & "New Backlog Task"
                cmdQuickBacklogTask.Caption = "Backlog"
                cmdQuickBacklogTask.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsQuickTasks.GroupControls.AddButton(cmdQuickBacklogTask, 0)

                cmdQuickSoonTask = o_MM.Commands.Add(AddinProgIdAttr, "cmdQuickSoonTask")
                cmdQuickSoonTask.LargeImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_32_Soon.png"
                cmdQuickSoonTask.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_16_Soon.png"
                cmdQuickSoonTask.BasicCommand = True
                cmdQuickSoonTask.ToolTip = "Creates a new Task in the Soon category with default Priority and Due Date" & vbLf & "New Quick Soon Task"
                cmdQuickSoonTask.Caption = "Soon"
                cmdQuickSoonTask.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsQuickTasks.GroupControls.AddButton(cmdQuickSoonTask, 0)

                cmdQuickTodayTask = o_MM.Commands.Add(AddinProgIdAttr, "cmdQuickTodayTask")
                cmdQuickTodayTask.LargeImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_32_Today.png"
                cmdQuickTodayTask.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_16_Today.png"
                cmdQuickTodayTask.BasicCommand = True
                cmdQuickTodayTask.ToolTip = "Creates a new Task in the Today category with default Priority and Due Date" & vbLf & "Quick Quick Today Task"
                cmdQuickTodayTask.Caption = "Today"
                cmdQuickTodayTask.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsQuickTasks.GroupControls.AddButton(cmdQuickTodayTask, 0)

                cmdQuickTomorrowTask = o_MM.Commands.Add(AddinProgIdAttr, "cmdQuickTomorrowTask")
                cmdQuickTomorrowTask.LargeImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_32_Tomorrow.png"
                cmdQuickTomorrowTask.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_16_Tomorrow.png"
                cmdQuickTomorrowTask.BasicCommand = True
                cmdQuickTomorrowTask.ToolTip = "Creates a new Task in the Tomorrow category with default Priority and Due Date" & vbLf & "New Quick Tomorrow Task"
                cmdQuickTomorrowTask.Caption = "Tomorrow"
                cmdQuickTomorrowTask.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsQuickTasks.GroupControls.AddButton(cmdQuickTomorrowTask, 0)
                appRibbonGroupTask4MapsQuickTasks.GroupControls.AddSeparator()

                ' Unlike the four quick-task buttons, Waiting acts on the selected topic rather
                ' than adding one, and cmdQuickParkTask_UpdateState resets its caption to Waiting.
                cmdQuickParkTask = o_MM.Commands.Add(AddinProgIdAttr, "cmdQuickParkTask")
                cmdQuickParkTask.LargeImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_32_Waiting.png"
                cmdQuickParkTask.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_16_Waiting.png"
                cmdQuickParkTask.BasicCommand = True
                cmdQuickParkTask.ToolTip = "Mark the selected Task as Waiting until further notice." & vbLf & "Mark selected Task as Waiting"
                cmdQuickParkTask.Caption = "Waiting"
                cmdQuickParkTask.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsQuickTasks.GroupControls.AddButton(cmdQuickParkTask, 0)
                appRibbonGroupTask4MapsQuickTasks.GroupControls.AddSeparator()

                ' cmdQuickLessonTask_UpdateState enables this button only when the selected
                ' topic's task has a start date; a click runs CreateNewLesson.
                cmdQuickLessonTask = o_MM.Commands.Add(AddinProgIdAttr, "cmdQuickLessonTask")
                cmdQuickLessonTask.LargeImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_32_New_Lesson.png"
                cmdQuickLessonTask.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_16_New_Lesson.png"
                cmdQuickLessonTask.BasicCommand = True
                cmdQuickLessonTask.ToolTip = "Create Lesson Learned entry from the selected Task and add it to the Lesson Learned Dashboard" & vbLf & "Create Lesson Learned entry"
                cmdQuickLessonTask.Caption = "Lesson"
                cmdQuickLessonTask.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsQuickTasks.GroupControls.AddButton(cmdQuickLessonTask, 0)

                ' The Tools group holds Set Default Dashboard, Convert Topic, a separator, then
                ' Auto Update and Update Map. The last two are linked: Update Map is disabled
                ' while the auto-update setting is on.
                cmdMakeMapDefault = o_MM.Commands.Add(AddinProgIdAttr, "cmdMakeMapDefault")
                cmdMakeMapDefault.LargeImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_32_Set_Default.png"
                cmdMakeMapDefault.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_16_Set_Default.png"
                cmdMakeMapDefault.BasicCommand = True
                cmdMakeMapDefault.ToolTip = "Sets the current Dashboard Map to open each time MindManager/Mindjet is started." & vbLf & "Set as Default Start Map"
                cmdMakeMapDefault.Caption = "Set Default Dashboard"
                cmdMakeMapDefault.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsTools.GroupControls.AddButton(cmdMakeMapDefault, 0)

                ' cmdMouseConvertTopic_UpdateState switches this caption between Convert Topic and
                ' Clean Topic, depending on whether the selected topic already carries the editor
                ' control strip.
                cmdMouseConvertTopic = o_MM.Commands.Add(AddinProgIdAttr, "cmdMouseConvertTopic")
                cmdMouseConvertTopic.LargeImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_32_Convert.png"
                cmdMouseConvertTopic.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_16_Convert.png"
                cmdMouseConvertTopic.BasicCommand = True
                cmdMouseConvertTopic.ToolTip = "Converts the selected Topic to a Topic4Maps default Topic" & vbLf & "Convert to Task4Maps Default Topic"
                cmdMouseConvertTopic.Caption = "Convert Topic"
                cmdMouseConvertTopic.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsTools.GroupControls.AddButton(cmdMouseConvertTopic, 0)
                appRibbonGroupTask4MapsTools.GroupControls.AddSeparator()

                ' Acts as a toggle: cmdAutoSchedule_UpdateState shows it checked while
                ' My.Settings.autoScheduleOnnOff is True, and a click flips that setting.
                cmdAutoSchedule = o_MM.Commands.Add(AddinProgIdAttr, "cmdAutoSchedule")
                cmdAutoSchedule.LargeImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_32_Auto_Refresh2.png"
                cmdAutoSchedule.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_16_Auto_Refresh2.png"
                cmdAutoSchedule.BasicCommand = True

                cmdAutoSchedule.ToolTip = "Toggles the Auto-Update function which updates Topic changes automatically" & vbLf & "Toggle Auto Update On/Off"
                cmdAutoSchedule.Caption = "Auto Update"
                cmdAutoSchedule.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsTools.GroupControls.AddButton(cmdAutoSchedule, 0)

                cmdRefreshMap = o_MM.Commands.Add(AddinProgIdAttr, "cmdRefreshMap")
                cmdRefreshMap.LargeImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_32_Auto_Refresh.png"
                cmdRefreshMap.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_16_Auto_Refresh.png"
                cmdRefreshMap.BasicCommand = True
                cmdRefreshMap.ToolTip = "Updates changes in the current map. Use if Auto-Update is not active to update your Tasks after changes" & vbLf & "Update the Tasks in the current Map"
                cmdRefreshMap.Caption = "Update Map"
                cmdRefreshMap.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsTools.GroupControls.AddButton(cmdRefreshMap, 0)

                ' The Views group gets buttons in this order: Show/Hide Waiting, Future, Present
                ' and Past, the two sort buttons, Fit Map, a separator, then Clear Focus and the
                ' three Focus buttons. Only Show/Hide Waiting and Clear Focus have large images,
                ' and the Waiting handler swaps its image as the category is hidden or shown.
                cmdShowParked = o_MM.Commands.Add(AddinProgIdAttr, "cmdShowParked")
                cmdShowParked.LargeImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_32_Hide_Waiting.png"
                cmdShowParked.BasicCommand = True
                cmdShowParked.ToolTip = "Show or hide the Waiting category in the Dashboard Map" & vbLf & "Show/Hide Waiting Tasks"
                cmdShowParked.Caption = "Show/Hide Waiting"
                cmdShowParked.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsViews.GroupControls.AddButton(cmdShowParked, 0)

                cmdShowFuture = o_MM.Commands.Add(AddinProgIdAttr, "cmdShowFuture")
                cmdShowFuture.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "T4M_Future_16.png"
                cmdShowFuture.BasicCommand = True
                cmdShowFuture.ToolTip = "Show or hide the Future category in the Dashboard Map" & vbLf & "Show/Hide Future"
                cmdShowFuture.Caption = "Show/Hide Future"
                cmdShowFuture.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsViews.GroupControls.AddButton(cmdShowFuture, 0)

                cmdShowPresent = o_MM.Commands.Add(AddinProgIdAttr, "cmdShowPresent")
                cmdShowPresent.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "T4M_Present_16.png"
                cmdShowPresent.BasicCommand = True
                cmdShowPresent.ToolTip = "Show or hide the Present category in the Dashboard Map" & vbLf & "Show/Hide Present"
                cmdShowPresent.Caption = "Show/Hide Present"
                cmdShowPresent.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsViews.GroupControls.AddButton(cmdShowPresent, 0)

                cmdShowPast = o_MM.Commands.Add(AddinProgIdAttr, "cmdShowPast")
                cmdShowPast.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "T4M_Past_16.png"
                cmdShowPast.BasicCommand = True
                cmdShowPast.ToolTip = "Show or hide the Past category in the Dashboard Map" & vbLf & "Show/Hide Past"
                cmdShowPast.Caption = "Show/Hide Past"
                cmdShowPast.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsViews.GroupControls.AddButton(cmdShowPast, 0)

                ' Both sort buttons use the same small image; they differ only in name, texts and
                ' handlers.
                cmdFilterDueDate = o_MM.Commands.Add(AddinProgIdAttr, "cmdFilterDueDate")
                cmdFilterDueDate.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_16_Sort_Up.png"
                cmdFilterDueDate.BasicCommand = True
                cmdFilterDueDate.ToolTip = "Sort Tasks of the selected category by the Task Due Date" & vbLf & "Sort Topics by Task Due Date"
                cmdFilterDueDate.Caption = "Sort DueDate"
                cmdFilterDueDate.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsViews.GroupControls.AddButton(cmdFilterDueDate, 0)

                cmdFilterPriority = o_MM.Commands.Add(AddinProgIdAttr, "cmdFilterPriority")
                cmdFilterPriority.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_16_Sort_Up.png"
                cmdFilterPriority.BasicCommand = True
                cmdFilterPriority.ToolTip = "Sort Tasks of the selected category by the Task Priority" & vbLf & "Sort Topics by Task Priority"
                cmdFilterPriority.Caption = "Sort Priority"
                cmdFilterPriority.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsViews.GroupControls.AddButton(cmdFilterPriority, 0)

                cmdFitMap = o_MM.Commands.Add(AddinProgIdAttr, "cmdFitMap")
                cmdFitMap.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_16_Fit_Screen.png"
                cmdFitMap.BasicCommand = True
                cmdFitMap.ToolTip = "Makes the current map zoom in/out to fill the available canvas space on the screen" & vbLf & "Fit Map to Screen"
                cmdFitMap.Caption = "Fit Map"
                cmdFitMap.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsViews.GroupControls.AddButton(cmdFitMap, 0)
                appRibbonGroupTask4MapsViews.GroupControls.AddSeparator()

                ' Clear Focus reverses the filter that the three Focus buttons apply, using
                ' RevealFilteredTopics, and then fits the map to the window.
                cmdShowAll = o_MM.Commands.Add(AddinProgIdAttr, "cmdShowAll")
                cmdShowAll.LargeImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_32_Clear_Focus.png"
                cmdShowAll.BasicCommand = True
                cmdShowAll.ToolTip = "Clear the Focus view and return the map so all Categories are in view" & vbLf & "Clear Focus"
                cmdShowAll.Caption = "Clear Focus"
                cmdShowAll.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsViews.GroupControls.AddButton(cmdShowAll, 0)

                cmdFocusFuture = o_MM.Commands.Add(AddinProgIdAttr, "cmdFocusFuture")
                cmdFocusFuture.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_16_Focus_Future.png"
                cmdFocusFuture.BasicCommand = True
                cmdFocusFuture.ToolTip = "Focus the view on the Future category of the map and collapse the other two categories" & vbLf & "Focus on Future Tasks"
                cmdFocusFuture.Caption = "Focus Future"
                cmdFocusFuture.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsViews.GroupControls.AddButton(cmdFocusFuture, 0)

                cmdFocusPast = o_MM.Commands.Add(AddinProgIdAttr, "cmdFocusPast")
                cmdFocusPast.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_16_Focus_Past.png"
                cmdFocusPast.BasicCommand = True
                cmdFocusPast.ToolTip = "Focus the view on the Past category of the map and collapse the other two categories" & vbLf & "Focus on Past Tasks"
                cmdFocusPast.Caption = "Focus Past"
                cmdFocusPast.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsViews.GroupControls.AddButton(cmdFocusPast, 0)

                cmdFocusPresent = o_MM.Commands.Add(AddinProgIdAttr, "cmdFocusPresent")
                cmdFocusPresent.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_16_Focus Present.png"
                cmdFocusPresent.BasicCommand = True
                cmdFocusPresent.ToolTip = "Focus the view on the Present category of the map and collapse the other two categories" & vbLf & "Focus on Present Tasks"
                cmdFocusPresent.Caption = "Focus Present"
                cmdFocusPresent.AutomaticCallbackContext = False
                appRibbonGroupTask4MapsViews.GroupControls.AddButton(cmdFocusPresent, 0)

                ' These four commands get no group of their own; they become the dropdown
                ' entries of the About two-part button below.
                cmdUserGuide = o_MM.Commands.Add(AddinProgIdAttr, "updateCmd4")
                ' These four commands get only an image and a caption: no tooltip, BasicCommand or
                ' AutomaticCallbackContext is set. They are registered under the names updateCmd1
                ' to updateCmd4 rather than their field names.
                cmdUserGuide.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "Help_16.png"
                cmdUserGuide.Caption = "User Guide (Map)"

                cmdMoreAddins = o_MM.Commands.Add(AddinProgIdAttr, "updateCmd1")
                cmdMoreAddins.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "More_Addins_16.png"
                cmdMoreAddins.Caption = "More great MindManagare Add-ins"

                cmdDownloadUpdate = o_MM.Commands.Add(AddinProgIdAttr, "updateCmd2")
                cmdDownloadUpdate.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "Update_16.png"
                ' cmdDownloadUpdate_UpdateState overwrites this caption whenever an update is
                ' flagged, and hides the entry from the ribbon when none is.
                cmdDownloadUpdate.Caption = "Update available - Click to download"

                cmdSettings = o_MM.Commands.Add(AddinProgIdAttr, "updateCmd3")
                cmdSettings.ImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "Settings_16.png"
                cmdSettings.Caption = "Settings"


                ' About is the only command in the Resource group; the two-part button built from
                ' it shows About as the clickable half and the four commands above as its
                ' dropdown.
                cmdTask4MapsUdpdate = o_MM.Commands.Add(AddinProgIdAttr, "cmdTask4MapsUdpdate")
                cmdTask4MapsUdpdate.LargeImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "OL.png"
                cmdTask4MapsUdpdate.ToolTip = "Click to view/enter license key. Use dropdown menu to access User Guide, Website and Updates." & vbLf & "License, User Guide, Updates and other information"
                cmdTask4MapsUdpdate.BasicCommand = True
                cmdTask4MapsUdpdate.Caption = "About"
                cmdTask4MapsUdpdate.AutomaticCallbackContext = False

                ' AddTwoPartButton returns a Control rather than a Command. Its Controls
                ' collection receives the dropdown entries, added in the order User Guide,
                ' Settings, More Add-ins, Download Update.
                UpdateCtrl = appRibbonGroupTask4MapsResource.GroupControls.AddTwoPartButton(cmdTask4MapsUdpdate)

                UpdateCtrl.Controls.AddButton(cmdUserGuide)
                UpdateCtrl.Controls.AddButton(cmdSettings)
                UpdateCtrl.Controls.AddButton(cmdMoreAddins)
                UpdateCtrl.Controls.AddButton(cmdDownloadUpdate)

                ' Registers the strip type with an image and True as its third argument, then
                ' creates a command under the same name and assigns it as the strip's Command, so
                ' a click on the strip raises cmdtopicTaskEditor.Click.
                cs_topicTaskEditor = o_MM.ControlStripTypeRegistry.RegisterControlStripType("cs_topicTaskEditor", task4mapsVariables.pathImagesRibbonTask4Maps & "New_32_Task_Edit.png", True)
                cs_topicTaskEditor.FriendlyName = "Edit Topic Task Info."
                cmdtopicTaskEditor = o_MM.Commands.Add(AddinProgIdAttr, "cs_topicTaskEditor")
                cs_topicTaskEditor.Command = cmdtopicTaskEditor
                ' End Create Ribbon Commands*********************************************************

                'Initialise Modules
                mEventObjectModified.EventInit()
                ' Together with EventInit on the line above, starts the object-modified and
                ' document-opened event modules; OnDisconnection calls the matching DeInit
                ' routines.
                mEventDocumentOpened.EventInitDocumentOpened()
                ' Restores a missing map part file into the host's library; see CheckMapParts. An
                ' exception there, such as a missing registry key, is caught below and leaves
                ' ConnectedFlg False even though the ribbon already exists.
                CheckMapParts()

                ' Set last, so it is True only when every step above succeeded; an exception jumps
                ' to the Catch with the flag still False.
                ConnectedFlg = True
            Else : ConnectedFlg = False
                Exit Sub
            End If
        Catch ex As Exception
            ' ex.ToString shows the exception type, message and stack trace in a message box, so
            ' the exception never reaches the host. The add-in stays loaded in whatever state it
            ' had reached.
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Tears down in this order: unregister the strip type, release every command wrapper and the
    ''' two-part control, delete the groups and then the tab, clear o_MM, stop the event modules,
    ''' and force a garbage collection. All of this is skipped when ConnectedFlg is False; in that
    ''' case only the application reference is dropped.
    ''' </summary>
    Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection
        If ConnectedFlg = True Then
            Try
                ' The strip type is unregistered before cmdtopicTaskEditor, its assigned command,
                ' is released below.
                o_MM.ControlStripTypeRegistry.UnRegisterControlStripType("cs_topicTaskEditor")

                ' ReleaseComObject decrements the runtime wrapper's reference count on each COM
                ' object. Every field listed was assigned in OnConnection before ConnectedFlg
                ' became True, so none of them is Nothing, which would make ReleaseComObject throw
                ' ArgumentNullException.
                Marshal.ReleaseComObject(cmdRefreshMap)
                Marshal.ReleaseComObject(cmdOpenMyTaskMaps)
                Marshal.ReleaseComObject(cmdAutoSchedule)
                Marshal.ReleaseComObject(cmdNewTaskMap)
                Marshal.ReleaseComObject(cmdFitMap)
                Marshal.ReleaseComObject(cmdFocusFuture)
                Marshal.ReleaseComObject(cmdFocusPast)
                Marshal.ReleaseComObject(cmdFocusPresent)
                Marshal.ReleaseComObject(cmdShowAll)
                Marshal.ReleaseComObject(cmdMakeMapDefault)
                Marshal.ReleaseComObject(cmdFilterDueDate)
                Marshal.ReleaseComObject(cmdFilterPriority)
                Marshal.ReleaseComObject(cmdQuickBacklogTask)
                Marshal.ReleaseComObject(cmdQuickSoonTask)
                Marshal.ReleaseComObject(cmdQuickTodayTask)
                Marshal.ReleaseComObject(cmdQuickTomorrowTask)
                Marshal.ReleaseComObject(cmdTask4MapsUdpdate)
                Marshal.ReleaseComObject(cmdOpenLessonsMap)
                Marshal.ReleaseComObject(cmdQuickParkTask)
                Marshal.ReleaseComObject(cmdQuickLessonTask)
                Marshal.ReleaseComObject(cmdShowParked)
                Marshal.ReleaseComObject(cmdShowFuture)
                Marshal.ReleaseComObject(cmdShowPast)
                Marshal.ReleaseComObject(cmdShowPresent)
                Marshal.ReleaseComObject(cs_topicTaskEditor)
                Marshal.ReleaseComObject(cmdtopicTaskEditor)
                Marshal.ReleaseComObject(UpdateCtrl)
                Marshal.ReleaseComObject(cmdMoreAddins)
                Marshal.ReleaseComObject(cmdDownloadUpdate)
                Marshal.ReleaseComObject(cmdSettings)
                Marshal.ReleaseComObject(cmdUserGuide)
                Marshal.ReleaseComObject(cmdMouseConvertTopic)

                ' The groups are deleted before the tab that contains them.
                appRibbonGroupTask4MapsMapManagement.Delete()
                appRibbonGroupTask4MapsQuickTasks.Delete()
                appRibbonGroupTask4MapsTools.Delete()
                appRibbonGroupTask4MapsResource.Delete()
                appRibbonGroupTask4MapsViews.Delete()
                appRibbonTask4Maps.Delete()

                o_MM = Nothing

                mEventObjectModified.EventDeInit()
                mEventDocumentOpened.EventDeInitDocumentOpened()

                System.GC.Collect()
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        Else
            ' Reached when licensing was refused or OnConnection failed before its end; only the
            ' application reference is dropped, and a collection is forced.
            o_MM = Nothing
            System.GC.Collect()
        End If
    End Sub

    ''' <summary>
    ''' The editor strip's command reports itself enabled in every state; pChecked is never
    ''' assigned.
    ''' </summary>
    Sub cmdTopicTaskEditor_UpdateState(ByRef Enabled As Boolean, ByRef pChecked As Boolean) Handles cmdtopicTaskEditor.UpdateState
        Enabled = True
    End Sub

    ''' <summary>
    ''' The host calls UpdateState handlers to refresh a button, and pEnabled and pChecked are ByRef
    ''' outputs; a branch that assigns neither leaves the values the host passed in. Update Map is
    ''' enabled only on a dashboard map while autoScheduleOnnOff is False, and it is never shown
    ''' checked.
    ''' </summary>
    Sub cmdRefreshMap_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdRefreshMap.UpdateState
        If o_MM.Documents(False).Count > 0 Then
            Try
                If o_MM.ActiveDocument IsNot Nothing Then
                    ' A map counts as a Task4Maps dashboard when its central topic has the
                    ' Task4Maps attribute namespace; the same test gates many handlers below. On a
                    ' map without it, this handler leaves the incoming values.
                    If o_MM.ActiveDocument.CentralTopic.HasAttributesNamespace("http://www.brimevia.co.uk/Task4Maps") = True Then
                        If My.Settings.autoScheduleOnnOff = True Then
                            pChecked = False
                            pEnabled = False
                        Else
                            pChecked = False
                            pEnabled = True

                        End If
                    End If
                End If
            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Open needs no open map, so it is enabled in every state.
    ''' </summary>
    Sub cmdOpenMyTaskMaps_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdOpenMyTaskMaps.UpdateState
        Try
            pChecked = False
            pEnabled = True
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' On a dashboard map the checked state mirrors My.Settings.autoScheduleOnnOff and the button
    ''' is enabled. On any other map, or with no documents open, the incoming values stay.
    ''' </summary>
    Sub cmdAutoSchedule_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdAutoSchedule.UpdateState
        If o_MM.Documents(False).Count > 0 Then
            Try
                If o_MM.ActiveDocument IsNot Nothing Then
                    If o_MM.ActiveDocument.CentralTopic.HasAttributesNamespace("http://www.brimevia.co.uk/Task4Maps") = True Then
                        If My.Settings.autoScheduleOnnOff = True Then
                            pChecked = True
                            pEnabled = True
                        Else
                            pChecked = False
                            pEnabled = True
                        End If
                    End If
                End If
            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try
        End If
    End Sub

    ''' <summary>
    ''' New is enabled with or without an open map.
    ''' </summary>
    Sub cmdNewTaskMap_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdNewTaskMap.UpdateState
        Try
            pChecked = False
            pEnabled = True
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Enabled on a dashboard map and disabled on any other map; with no documents or no active
    ''' document, the incoming values stay. The Soon, Today and Tomorrow handlers below apply the
    ''' identical rule.
    ''' </summary>
    Sub cmdQuickBacklogTask_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdQuickBacklogTask.UpdateState
        Try
            If o_MM.Documents(False).Count > 0 Then
                If o_MM.ActiveDocument IsNot Nothing Then
                    If o_MM.ActiveDocument.CentralTopic.HasAttributesNamespace("http://www.brimevia.co.uk/Task4Maps") = True Then
                        pChecked = False
                        pEnabled = True
                        Exit Sub
                    Else
                        pChecked = False
                        pEnabled = False
                        Exit Sub
                    End If
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub
    Sub cmdQuickSoonTask_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdQuickSoonTask.UpdateState
        Try
            If o_MM.Documents(False).Count > 0 Then
                If o_MM.ActiveDocument IsNot Nothing Then
                    If o_MM.ActiveDocument.CentralTopic.HasAttributesNamespace("http://www.brimevia.co.uk/Task4Maps") = True Then
                        pChecked = False
                        pEnabled = True
                        Exit Sub
                    Else
                        pChecked = False
                        pEnabled = False
                        Exit Sub
                    End If
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub
    Sub cmdQuickTodayTask_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdQuickTodayTask.UpdateState
        Try
            If o_MM.Documents(False).Count > 0 Then
                If o_MM.ActiveDocument IsNot Nothing Then
                    If o_MM.ActiveDocument.CentralTopic.HasAttributesNamespace("http://www.brimevia.co.uk/Task4Maps") = True Then
                        pChecked = False
                        pEnabled = True
                        Exit Sub
                    Else
                        pChecked = False
                        pEnabled = False
                        Exit Sub
                    End If
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    Sub cmdQuickTomorrowTask_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdQuickTomorrowTask.UpdateState
        Try
            If o_MM.Documents(False).Count > 0 Then
                If o_MM.ActiveDocument IsNot Nothing Then
                    If o_MM.ActiveDocument.CentralTopic.HasAttributesNamespace("http://www.brimevia.co.uk/Task4Maps") = True Then
                        pChecked = False
                        pEnabled = True
                        Exit Sub
                    Else
                        pChecked = False
                        pEnabled = False
                        Exit Sub
                    End If
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The About button is shown checked whenever settUpdateAvailable is True, and it is always
    ''' enabled.
    ''' </summary>
    Sub cmdTask4MapsUpdate_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdTask4MapsUdpdate.UpdateState
        Try
            If My.Settings.settUpdateAvailable = True Then
                pChecked = True
            Else
                pChecked = False
            End If
            pEnabled = True
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub
    Sub cmdSettings_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdSettings.UpdateState
        Try
            pChecked = False
            pEnabled = True
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Fit Map is enabled whenever at least one document is open, with no dashboard test.
    ''' </summary>
    Sub cmdFitMap_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdFitMap.UpdateState
        Try
            If o_MM.Documents(False).Count > 0 Then
                pChecked = False
                pEnabled = True
            Else
                pChecked = False
                pEnabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Disabled when the active map's FullName equals the text form of Options.StartDocument, and
    ''' enabled otherwise. With no active document the first branch is empty, so the incoming values
    ''' stay.
    ''' </summary>
    Sub cmdMakeMapDefault_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdMakeMapDefault.UpdateState
        Dim o_Map As Document
        o_Map = o_MM.ActiveDocument
        If o_Map Is Nothing Then

        Else
            Try
                If o_Map.FullName = o_MM.Options.StartDocument.ToString Then
                    pChecked = False
                    pEnabled = False
                    Exit Sub
                Else
                    pChecked = False
                    pEnabled = True
                    Exit Sub
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Enabled only when the selected topic itself carries the Task4Maps namespace and is not the
    ''' central topic. A central topic or a plain topic disables it, and no selection leaves the
    ''' incoming values.
    ''' </summary>
    Sub cmdFilterDueDate_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdFilterDueDate.UpdateState
        If o_MM.Documents(False).Count > 0 Then
            Dim o_primeTopic As Topic
            o_primeTopic = o_MM.ActiveDocument.Selection.PrimaryTopic
            If o_primeTopic Is Nothing Then
            Else
                Try
                    If o_primeTopic.HasAttributesNamespace("http://www.brimevia.co.uk/Task4Maps") = True And o_primeTopic.IsCentralTopic = False Then
                        pChecked = False
                        pEnabled = True
                    Else
                        pChecked = False
                        pEnabled = False
                    End If
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same rule as the due-date sort button: a selected, non-central topic in the Task4Maps
    ''' namespace.
    ''' </summary>
    Sub cmdFilterPriority_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdFilterPriority.UpdateState
        If o_MM.Documents(False).Count > 0 Then
            Dim o_primeTopic As Topic
            o_primeTopic = o_MM.ActiveDocument.Selection.PrimaryTopic
            If o_primeTopic Is Nothing Then
            Else
                Try
                    If o_primeTopic.HasAttributesNamespace("http://www.brimevia.co.uk/Task4Maps") = True And o_primeTopic.IsCentralTopic = False Then
                        pChecked = False
                        pEnabled = True
                    Else
                        pChecked = False
                        pEnabled = False
                    End If
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' The three Focus buttons and Clear Focus share one rule: enabled on a dashboard map, disabled
    ''' otherwise, never checked.
    ''' </summary>
    Sub cmdFocusFuture_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdFocusFuture.UpdateState
        If o_MM.Documents(False).Count > 0 Then
            If o_MM.ActiveDocument.CentralTopic.HasAttributesNamespace("http://www.brimevia.co.uk/Task4Maps") = True Then
                pEnabled = True
                pChecked = False
            Else
                pEnabled = False
                pChecked = False
            End If
        End If
    End Sub

    Sub cmdFocusPast_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdFocusPast.UpdateState
        If o_MM.Documents(False).Count > 0 Then
            If o_MM.ActiveDocument.CentralTopic.HasAttributesNamespace("http://www.brimevia.co.uk/Task4Maps") = True Then
                pEnabled = True
                pChecked = False
            Else
                pEnabled = False
                pChecked = False
            End If
        End If
    End Sub

    Sub cmdFocusPresent_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdFocusPresent.UpdateState
        If o_MM.Documents(False).Count > 0 Then
            If o_MM.ActiveDocument.CentralTopic.HasAttributesNamespace("http://www.brimevia.co.uk/Task4Maps") = True Then
                pEnabled = True
                pChecked = False
            Else
                pEnabled = False
                pChecked = False
            End If
        End If
    End Sub

    Sub cmdShowAll_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdShowAll.UpdateState
        If o_MM.Documents(False).Count > 0 Then
            If o_MM.ActiveDocument.CentralTopic.HasAttributesNamespace("http://www.brimevia.co.uk/Task4Maps") = True Then
                pEnabled = True
                pChecked = False
            Else
                pEnabled = False
                pChecked = False
            End If
        End If
    End Sub

    Sub cmdMoreAddins_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdMoreAddins.UpdateState
        Try
            pChecked = False
            pEnabled = True
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' When an update is flagged, sets the caption and shows the entry checked; otherwise it sets
    ''' VisibleInRibbon to False. No line in this class sets VisibleInRibbon back to True.
    ''' </summary>
    Sub cmdDownloadUpdate_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdDownloadUpdate.UpdateState
        If My.Settings.settUpdateAvailable = True Then
            cmdDownloadUpdate.Caption = "Update available - click to download"
            pChecked = True
        Else
            cmdDownloadUpdate.VisibleInRibbon = False
        End If
        pEnabled = True
    End Sub
    Sub cmdUserGuide_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdUserGuide.UpdateState
        Try
            pChecked = False
            pEnabled = True
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' There are three outcomes. A topic that already has the editor strip is enabled with the
    ''' caption Clean Topic; a topic with task data but no strip gets Convert Topic; an empty or
    ''' non-topic selection is disabled. A topic with neither the strip nor task data matches no
    ''' branch, so the incoming state and the previous caption remain.
    ''' </summary>
    Sub cmdMouseConvertTopic_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdMouseConvertTopic.UpdateState
        If o_MM.Documents(False).Count > 0 Then
            Dim o_Map As Document
            Dim o_primeTopic As Topic

            o_Map = o_MM.ActiveDocument

            ' An empty selection, or any selection that is not a topic, disables the command.
            If o_Map.Selection.PrimaryObject IsNot Nothing AndAlso o_Map.Selection.PrimaryObject.Type = MmDocumentObjectType.mmDocumentObjectTypeTopic Then
                o_primeTopic = o_Map.Selection.PrimaryTopic

                ' The strip test comes first, so a topic that has both the strip and task data is
                ' offered Clean Topic.
                If o_primeTopic.ContainsControlStripType("cs_topicTaskEditor") Then
                    pEnabled = True
                    pChecked = False
                    cmdMouseConvertTopic.Caption = "Clean Topic"
                    Exit Sub
                ElseIf o_primeTopic.Task.IsEmpty = False Then
                    pEnabled = True
                    pChecked = False
                    cmdMouseConvertTopic.Caption = "Convert Topic"
                    Exit Sub
                End If
            Else
                pEnabled = False
                pChecked = False
                Exit Sub
            End If

        Else
            pEnabled = False
            pChecked = False
        End If
    End Sub

    Sub cmdOpenLessonsMap_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdOpenLessonsMap.UpdateState
        Try
            pChecked = False
            pEnabled = True
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Checked only while a_Parked is "1". A topic without the attribute shows unchecked and
    ''' enabled, which matches the click treating it as not waiting. With no topic selected it is
    ''' unchecked and disabled. On a map whose central topic lacks the Task4Maps namespace, enabled
    ''' and checked keep the values passed in.
    ''' </summary>
    Sub cmdQuickParkTask_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdQuickParkTask.UpdateState
        If o_MM.Documents(False).Count > 0 Then
            Dim o_Map As Document
            o_Map = o_MM.ActiveDocument
            If o_Map.CentralTopic.HasAttributesNamespace("http://www.brimevia.co.uk/Task4Maps") = True Then
                Dim o_primeTopic As Topic
                o_primeTopic = o_Map.Selection.PrimaryTopic
                If o_primeTopic Is Nothing Then
                    pChecked = False
                    pEnabled = False
                ElseIf o_primeTopic.Attributes("http://www.brimevia.co.uk/Task4Maps").HasAttribute("a_Parked") Then
                    ' Only the exact strings 1 and 0 are recognised; any other a_Parked value
                    ' matches neither test, so enabled, checked and the caption all keep their
                    ' incoming values.
                    If o_primeTopic.Attributes("http://www.brimevia.co.uk/Task4Maps").GetAttributeValue("a_Parked") = "1" Then
                        pChecked = True
                        pEnabled = True
                        cmdQuickParkTask.Caption = "Waiting"
                        Exit Sub
                    ElseIf o_primeTopic.Attributes("http://www.brimevia.co.uk/Task4Maps").GetAttributeValue("a_Parked") = "0" Then
                        pChecked = False
                        pEnabled = True
                        cmdQuickParkTask.Caption = "Waiting"
                        Exit Sub
                    End If
                Else
                    pChecked = False
                    pEnabled = True
                    cmdQuickParkTask.Caption = "Waiting"
                    Exit Sub
                End If
            End If
        Else
            pChecked = False
            pEnabled = False
            cmdQuickParkTask.Caption = "Waiting"
        End If
    End Sub
    ''' <summary>
    ''' Enabled only when a topic is selected and its task has a start date; AndAlso skips the Task
    ''' check when nothing is selected. With no documents open, the incoming values stay.
    ''' </summary>
    Sub cmdQuickLessonTask_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdQuickLessonTask.UpdateState
        If o_MM.Documents(False).Count > 0 Then
            Dim o_map As Document
            o_map = o_MM.ActiveDocument
            If o_map.Selection.PrimaryTopic IsNot Nothing AndAlso o_map.Selection.PrimaryTopic.Task.HasStartDate Then
                pChecked = False
                pEnabled = True
                Exit Sub
            Else
                pChecked = False
                pEnabled = False
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finds the topic whose Topic_Id is _parked and sets two things from it. The caption and large
    ''' image read Show Waiting while that topic is filtered and Hide Waiting while it is visible.
    ''' pChecked is True when the category holds any subtopic. For example, a hidden Waiting
    ''' category with two tasks shows Show Waiting, enabled and checked; if no topic matches,
    ''' nothing changes.
    ''' </summary>
    Sub cmdShowParked_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdShowParked.UpdateState
        If o_MM.Documents(False).Count > 0 Then
            Dim o_Map As Document
            Dim o_Topic As Topic
            o_Map = o_MM.ActiveDocument

            ' The search stops at the first matching topic, through either Exit For or Exit Sub,
            ' so any later topic with the same Topic_Id is ignored.
            For Each o_Topic In o_Map.Range(MmRange.mmRangeAllTopics, True)
                If o_Topic.Attributes("http://www.brimevia.co.uk/Task4Maps").GetAttributeValue("Topic_Id") = "_parked" Then
                    If o_Topic.Filtered = True Then
                        'if the toic is filtered set button caption to 'show'
                        pEnabled = True
                        cmdShowParked.Caption = "Show Waiting"
                        cmdShowParked.LargeImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_32_Show_Waiting.png"
                    ElseIf o_Topic.Filtered = False Then
                        pEnabled = True
                        cmdShowParked.Caption = "Hide Waiting"
                        cmdShowParked.LargeImagePath = task4mapsVariables.pathImagesRibbonTask4Maps & "New_32_Hide_Waiting.png"
                    End If


                    ' A count above zero means at least one task is waiting; both branches end the
                    ' search.
                    If o_Topic.AllSubTopics.Count > 0 Then
                        pChecked = True
                        Exit For
                    Else
                        pChecked = False
                        Exit Sub
                    End If
                End If
            Next
        Else
            pChecked = False
            pEnabled = False
            cmdShowParked.Caption = "Show/Hide Waiting"
        End If
    End Sub
    ''' <summary>
    ''' Checked means the Future category is visible, and the caption names the action a click will
    ''' take: Show Future while it is filtered, Hide Future while it is shown. Present and Past
    ''' below follow the same rule with their own Topic_Id values.
    ''' </summary>
    Sub cmdShowFuture_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdShowFuture.UpdateState
        If o_MM.Documents(False).Count > 0 Then
            Dim o_Map As Document
            Dim o_Topic As Topic
            o_Map = o_MM.ActiveDocument
            For Each o_Topic In o_Map.Range(MmRange.mmRangeAllTopics, True)
                If o_Topic.Attributes("http://www.brimevia.co.uk/Task4Maps").GetAttributeValue("Topic_Id") = "_future" Then
                    If o_Topic.Filtered = True Then
                        pChecked = False
                        pEnabled = True
                        cmdShowFuture.Caption = "Show Future"
                    ElseIf o_Topic.Filtered = False Then
                        pChecked = True
                        pEnabled = True
                        cmdShowFuture.Caption = "Hide Future"
                    End If
                    Exit Sub
                End If
            Next
        Else
            pChecked = False
            pEnabled = False
            cmdShowFuture.Caption = "Show/Hide Future"
        End If
    End Sub
    Sub cmdShowPresent_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdShowPresent.UpdateState
        If o_MM.Documents(False).Count > 0 Then
            Dim o_Map As Document
            Dim o_Topic As Topic
            o_Map = o_MM.ActiveDocument
            For Each o_Topic In o_Map.Range(MmRange.mmRangeAllTopics, True)
                If o_Topic.Attributes("http://www.brimevia.co.uk/Task4Maps").GetAttributeValue("Topic_Id") = "_present" Then
                    If o_Topic.Filtered = True Then
                        pChecked = False
                        pEnabled = True
                        cmdShowPresent.Caption = "Show Present"
                    ElseIf o_Topic.Filtered = False Then
                        pChecked = True
                        pEnabled = True
                        cmdShowPresent.Caption = "Hide Present"
                    End If
                    Exit Sub
                End If
            Next
        Else
            pChecked = False
            pEnabled = False
            cmdShowPresent.Caption = "Show/Hide Present"
        End If
    End Sub
    Sub cmdShowPast_UpdateState(ByRef pEnabled As Boolean, ByRef pChecked As Boolean) Handles cmdShowPast.UpdateState
        If o_MM.Documents(False).Count > 0 Then
            Dim o_Map As Document
            Dim o_Topic As Topic
            o_Map = o_MM.ActiveDocument

            For Each o_Topic In o_Map.Range(MmRange.mmRangeAllTopics, True)
                If o_Topic.Attributes("http://www.brimevia.co.uk/Task4Maps").GetAttributeValue("Topic_Id") = "_past" Then
                    If o_Topic.Filtered = True Then
                        pChecked = False
                        pEnabled = True
                        cmdShowPast.Caption = "Show Past"
                    ElseIf o_Topic.Filtered = False Then
                        pChecked = True
                        pEnabled = True
                        cmdShowPast.Caption = "Hide Past"
                    End If
                    Exit Sub
                End If
            Next
        Else
            pChecked = False
            pEnabled = False
            cmdShowPast.Caption = "Show/Hide Past"
        End If
    End Sub

#Region "Click to Update"
    ''' <summary>
    ''' Opens the task editor dialog at the mouse pointer for the selected topic and fills it from
    ''' that topic's task. On OK it writes the fields back and saves the map; on any other result
    ''' nothing changes. It is reached from the control strip that topics carry.
    ''' </summary>
    Sub cmdTopicTaskEditor_Click() Handles cmdtopicTaskEditor.Click
        Dim o_Map As Document
        Dim o_primeTopic As Topic
        Dim o_Form As frmTopicTaskEditor

        o_Map = o_MM.ActiveDocument
        ' The topic is read once, before the dialog opens, and every write after OK goes to this
        ' same object.
        o_primeTopic = o_MM.ActiveDocument.Selection.PrimaryTopic

        'Instantiate a dialogue box for the Task Editor:
        o_Form = New frmTopicTaskEditor

        'Popup the dialogue box at the mouse position
        o_Form.Location = Windows.Forms.Cursor.Position

        'Set the values of the form elements based on present values
        o_Form.dtpTE.Value = o_primeTopic.Task.DueDate

        o_Form.dtpStartTE.Value = o_primeTopic.Task.StartDate

        ' The progress box is filled with the bare number, for example 25 for a task that is 25%
        ' complete. The write-back further down recognises only labels such as 25% or Not started,
        ' so if the box still shows 25 on OK, no case matches and Complete stays unchanged.
        o_Form.cbxProgressTE.Text = o_primeTopic.Task.Complete.ToString

        If o_primeTopic.Task.Milestone = True Then
            o_Form.chkbxMilestone.Checked = True
        Else
            o_Form.chkbxMilestone.Checked = False
        End If

        ' Maps the nine priorities and None to the texts 1 to 9 and None. The write-back below
        ' matches on these same texts, so the two lists must stay in step.
        Select Case o_primeTopic.Task.Priority
            Case MmTaskPriority.mmTaskPriority1
                o_Form.cbxPriorityTE.Text = "1"
            Case MmTaskPriority.mmTaskPriority2
                o_Form.cbxPriorityTE.Text = "2"
            Case MmTaskPriority.mmTaskPriority3
                o_Form.cbxPriorityTE.Text = "3"
            Case MmTaskPriority.mmTaskPriority4
                o_Form.cbxPriorityTE.Text = "4"
            Case MmTaskPriority.mmTaskPriority5
                o_Form.cbxPriorityTE.Text = "5"
            Case MmTaskPriority.mmTaskPriority6
                o_Form.cbxPriorityTE.Text = "6"
            Case MmTaskPriority.mmTaskPriority7
                o_Form.cbxPriorityTE.Text = "7"
            Case MmTaskPriority.mmTaskPriority8
                o_Form.cbxPriorityTE.Text = "8"
            Case MmTaskPriority.mmTaskPriority9
                o_Form.cbxPriorityTE.Text = "9"
            Case MmTaskPriority.mmTaskPriorityNone
                o_Form.cbxPriorityTE.Text = "None"
        End Select

        ' Get the current duration unit

        If o_primeTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitDay Then
            ' Each branch shows the unit label and the duration expressed in that unit through
            ' GetDuration; a unit outside these five leaves both boxes as the form created them.
            o_Form.cbxDurationUnitTE.Text = "Day(s)"
            o_Form.txbDurationTE.Text = o_primeTopic.Task.GetDuration(MmDurationUnit.mmDurationUnitDay).ToString
        ElseIf o_primeTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitHour Then
            o_Form.cbxDurationUnitTE.Text = "Hour(s)"
            o_Form.txbDurationTE.Text = o_primeTopic.Task.GetDuration(MmDurationUnit.mmDurationUnitHour).ToString
        ElseIf o_primeTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitMinute Then
            o_Form.cbxDurationUnitTE.Text = "Minute(s)"
            o_Form.txbDurationTE.Text = o_primeTopic.Task.GetDuration(MmDurationUnit.mmDurationUnitMinute).ToString
        ElseIf o_primeTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitMonth Then
            o_Form.cbxDurationUnitTE.Text = "Month(s)"
            o_Form.txbDurationTE.Text = o_primeTopic.Task.GetDuration(MmDurationUnit.mmDurationUnitMonth).ToString
        ElseIf o_primeTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitWeek Then
            o_Form.cbxDurationUnitTE.Text = "Week(s)"
            o_Form.txbDurationTE.Text = o_primeTopic.Task.GetDuration(MmDurationUnit.mmDurationUnitWeek).ToString
        End If

        ' The dialog is modal, and writes happen only when it returns OK.
        If o_Form.ShowDialog() = DialogResult.OK Then 'Show the dialogue box!
            o_primeTopic.Task.DueDate = o_Form.dtpTE.Value

            o_primeTopic.Task.StartDate = o_Form.dtpStartTE.Value

            Select Case o_Form.cbxPriorityTE.Text
                Case "1"
                    o_primeTopic.Task.Priority = MmTaskPriority.mmTaskPriority1
                Case "2"
                    o_primeTopic.Task.Priority = MmTaskPriority.mmTaskPriority2
                Case "3"
                    o_primeTopic.Task.Priority = MmTaskPriority.mmTaskPriority3
                Case "4"
                    o_primeTopic.Task.Priority = MmTaskPriority.mmTaskPriority4
                Case "5"
                    o_primeTopic.Task.Priority = MmTaskPriority.mmTaskPriority5
                Case "6"
                    o_primeTopic.Task.Priority = MmTaskPriority.mmTaskPriority6
                Case "7"
                    o_primeTopic.Task.Priority = MmTaskPriority.mmTaskPriority7
                Case "8"
                    o_primeTopic.Task.Priority = MmTaskPriority.mmTaskPriority8
                Case "9"
                    o_primeTopic.Task.Priority = MmTaskPriority.mmTaskPriority9
                Case "None"
                    o_primeTopic.Task.Priority = MmTaskPriority.mmTaskPriorityNone
            End Select

            ' Sets the unit first and then the duration in that unit, passing the text box string
            ' as entered; an unrecognised unit label writes neither.
            Select Case o_Form.cbxDurationUnitTE.Text
                Case "Day(s)"
                    o_primeTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitDay
                    o_primeTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitDay, o_Form.txbDurationTE.Text)
                Case "Hour(s)"
                    o_primeTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitHour
                    o_primeTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitHour, o_Form.txbDurationTE.Text)
                Case "Minute(s)"
                    o_primeTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitMinute
                    o_primeTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitMinute, o_Form.txbDurationTE.Text)
                Case "Month(s)"
                    o_primeTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitMonth
                    o_primeTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitMonth, o_Form.txbDurationTE.Text)
                Case "Week(s)"
                    o_primeTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitWeek
                    o_primeTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitWeek, o_Form.txbDurationTE.Text)
            End Select

            ' Converts the progress label back to a percentage on the same steps as
            ' progressPercent: 0, 10, 25, 35, 50, 65, 75, 90 and 100. Any other text, such as the
            ' bare number placed there earlier, leaves Complete as it was.
            Select Case o_Form.cbxProgressTE.Text
                Case "Not started"
                    o_primeTopic.Task.Complete = 0
                Case "10%"
                    o_primeTopic.Task.Complete = 10
                Case "25%"
                    o_primeTopic.Task.Complete = 25
                Case "35%"
                    o_primeTopic.Task.Complete = 35
                Case "50%"
                    o_primeTopic.Task.Complete = 50
                Case "65%"
                    o_primeTopic.Task.Complete = 65
                Case "75%"
                    o_primeTopic.Task.Complete = 75
                Case "90%"
                    o_primeTopic.Task.Complete = 90
                Case "100% - Complete"
                    o_primeTopic.Task.Complete = 100
            End Select

            If o_Form.chkbxMilestone.Checked = True Then
                o_primeTopic.Task.Milestone = True
            ElseIf o_Form.chkbxMilestone.Checked = False
                o_primeTopic.Task.Milestone = False
            End If
            ' Saves the whole map after the edit; the form is disposed in both outcomes.
            o_Map.Save()
            o_Form.Dispose()
        Else
            o_Form.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Runs the three update routines in a fixed order: done status, main topic category, then
    ''' category metrics. cmdAutoSchedule_Click runs the same sequence when auto-update is switched
    ''' on. An exception stops the remaining steps and is shown in full.
    ''' </summary>
    Sub cmdRefreshMap_Click() Handles cmdRefreshMap.Click
        Try
            updateTaskDoneStatus()
            updateMainTopicCategory()
            updateCategoryMetrics()
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a file, starting in the dashboard folder. If that exact path is already
    ''' open, its window is activated instead of opening it again; cancelling the dialog does
    ''' nothing.
    ''' </summary>
    Sub cmdOpenMyTaskMaps_Click() Handles cmdOpenMyTaskMaps.Click
        Dim openFileDialog1 As OpenFileDialog
        openFileDialog1 = New OpenFileDialog
        Dim o_selFile As String = ""
        openFileDialog1.Filter = "mmap files (*.mmap)|*.mmap|All files (*.*)|*.*"
        openFileDialog1.InitialDirectory = task4mapsVariables.pathMyTask4Maps
        ' RestoreDirectory makes the dialog put the process's current directory back after it
        ' closes.
        openFileDialog1.RestoreDirectory = True
        Dim alreadyOpenFlg As Boolean = False
        Try
            If openFileDialog1.ShowDialog() = DialogResult.OK Then
                o_selFile = openFileDialog1.FileName
            Else : o_selFile = Nothing
                Exit Sub
            End If

            If o_MM.Documents(False).Count > 0 Then
                For Each o_openMap As Document In o_MM.Documents(False)
                    ' Compares the full path text for equality; the same file written as a
                    ' different path string would not match and would fall through to Open.
                    If o_openMap.FullName = o_selFile Then
                        o_openMap.Activate()
                        alreadyOpenFlg = True
                        Exit Sub
                    Else : alreadyOpenFlg = False
                    End If
                Next
            End If
            ' Reached only when no open map matched, since a match leaves the method at once.
            If alreadyOpenFlg = False Then
                o_MM.Documents(False).Open(o_selFile, "", True)
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Flips the saved auto-update flag and persists it with Save. Switching it on also runs the
    ''' three update routines at once, in the same order as cmdRefreshMap_Click, so the map is up to
    ''' date from that moment. Switching it off does nothing more.
    ''' </summary>
    Sub cmdAutoSchedule_Click() Handles cmdAutoSchedule.Click
        Try
            If My.Settings.autoScheduleOnnOff = True Then
                My.Settings.autoScheduleOnnOff = False
                My.Settings.Save()
            ElseIf My.Settings.autoScheduleOnnOff = False Then
                My.Settings.autoScheduleOnnOff = True
                My.Settings.Save()
                updateTaskDoneStatus()
                updateMainTopicCategory()
                updateCategoryMetrics()
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Sub cmdNewTaskMap_Click() Handles cmdNewTaskMap.Click
        mCreateNewDashbboard.DisplayCreateNewDashboardForm()
    End Sub

    ''' <summary>
    ''' Adds a new task under each topic whose Topic_Id is _backlog, set up from the settBAC
    ''' settings: text, progress, due date, priority, duration, resources, a notes placeholder and
    ''' the milestone flag. The new topic gets the editor control strip, becomes the only selection,
    ''' and the map is saved. The Soon, Today and Tomorrow handlers follow the same steps with their
    ''' own Topic_Id and settings prefix.
    ''' </summary>
    Sub cmdQuickBacklogTask_Click() Handles cmdQuickBacklogTask.Click
        Dim o_tskMap As Document
        Dim o_tskTopic As Topic
        Dim o_tskCategory As Topic

        o_tskMap = o_MM.ActiveDocument

        ' The loop does not stop after a match, so each topic carrying the _backlog id gets its
        ' own new task; a map with one Backlog category gets exactly one.
        For Each o_tskTopic In o_tskMap.Range(MmRange.mmRangeAllTopics, False)
            If o_tskTopic.Attributes("http://www.brimevia.co.uk/Task4Maps").GetAttributeValue("Topic_Id") = "_backlog" Then
                o_tskCategory = o_tskTopic
                Try
                    ' Reuses the loop variable to hold the new topic. The For Each enumerator
                    ' keeps its own position, so iteration carries on past the category as normal.
                    o_tskTopic = o_tskCategory.AddSubTopic(My.Settings.settBACText)
                    o_tskCategory.AllSubTopics.Insert(o_tskTopic, 1)
                    ' progressPercent turns the stored index into a percentage; an index of 3, for
                    ' example, gives 35. An index outside 0 to 8 throws IndexOutOfRangeException,
                    ' which the Catch shows before exiting; by then the new topic has been added
                    ' but the map has not been saved.
                    o_tskTopic.Task.Complete = progressPercent(My.Settings.settBACProgress)
                    ' The start date never comes from settings; every new quick task has Nothing
                    ' assigned to it.
                    o_tskTopic.Task.StartDate = Nothing
                    ' The due date is settBACDDateAdd days after today, so 0 means today and 7
                    ' means a week later; Date.Today carries no time of day.
                    o_tskTopic.Task.DueDate = Date.Today.AddDays(My.Settings.settBACDDateAdd)

                    ' A setting of 0 means no priority, and 1 to 9 mean the matching priority; any
                    ' other value keeps the priority the new topic was created with.
                    If My.Settings.settBACPriority = 0 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriorityNone
                    ElseIf My.Settings.settBACPriority = 1 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority1
                    ElseIf My.Settings.settBACPriority = 2 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority2
                    ElseIf My.Settings.settBACPriority = 3 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority3
                    ElseIf My.Settings.settBACPriority = 4 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority4
                    ElseIf My.Settings.settBACPriority = 5 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority5
                    ElseIf My.Settings.settBACPriority = 6 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority6
                    ElseIf My.Settings.settBACPriority = 7 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority7
                    ElseIf My.Settings.settBACPriority = 8 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority8
                    ElseIf My.Settings.settBACPriority = 9 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority9
                    End If

                    ' Duration unit codes are 0 minute, 1 hour, 2 day, 3 week and 4 month. The
                    ' unit is set before the duration in that same unit, and an unknown code sets
                    ' neither.
                    If My.Settings.settBACDurationUnit = 0 Then
                        o_tskTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitMinute
                        o_tskTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitMinute, My.Settings.settBACDuration)
                    ElseIf My.Settings.settBACDurationUnit = 1 Then
                        o_tskTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitHour
                        o_tskTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitHour, My.Settings.settBACDuration)
                    ElseIf My.Settings.settBACDurationUnit = 2 Then
                        o_tskTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitDay
                        o_tskTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitDay, My.Settings.settBACDuration)
                    ElseIf My.Settings.settBACDurationUnit = 3 Then
                        o_tskTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitWeek
                        o_tskTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitWeek, My.Settings.settBACDuration)
                    ElseIf My.Settings.settBACDurationUnit = 4 Then
                        o_tskTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitMonth
                        o_tskTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitMonth, My.Settings.settBACDuration)
                    End If

                    ' Resources are assigned only when the setting is non-empty, so an empty
                    ' setting leaves them as created.
                    If My.Settings.settBACResources.Length > 0 Then
                        o_tskTopic.Task.Resources = My.Settings.settBACResources
                    End If

                    ' When the setting is on, puts placeholder text into the notes and commits it
                    ' so the note is stored on the topic.
                    If My.Settings.settBACNotes = True Then
                        o_tskTopic.Notes.Insert("Type additional notes here:")
                        o_tskTopic.Notes.Commit()
                    End If

                    If My.Settings.settBACMilestone = True Then
                        o_tskTopic.Task.Milestone = True
                    Else
                        o_tskTopic.Task.Milestone = False
                    End If

                    ' Attaches the editor strip by the name registered in OnConnection, so the new
                    ' task can be edited from the map; the topic is then selected alone and the
                    ' map saved.
                    o_tskTopic.AddControlStripType("cs_topicTaskEditor")
                    o_tskTopic.SelectOnly()
                    o_tskMap.Save()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Exit Sub
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same steps as cmdQuickBacklogTask_Click, applied to topics whose Topic_Id is _soon, using
    ''' the settSOO settings.
    ''' </summary>
    Sub cmdQuickSoonTask_Click() Handles cmdQuickSoonTask.Click
        Dim o_tskMap As Document
        Dim o_tskTopic As Topic
        Dim o_tskCategory As Topic

        o_tskMap = o_MM.ActiveDocument

        For Each o_tskTopic In o_tskMap.Range(MmRange.mmRangeAllTopics, False)
            If o_tskTopic.Attributes("http://www.brimevia.co.uk/Task4Maps").GetAttributeValue("Topic_Id") = "_soon" Then
                o_tskCategory = o_tskTopic
                Try
                    o_tskTopic = o_tskCategory.AddSubTopic(My.Settings.settSOOText)
                    o_tskCategory.AllSubTopics.Insert(o_tskTopic, 1)
                    o_tskTopic.Task.Complete = progressPercent(My.Settings.settSOOProgress)
                    o_tskTopic.Task.StartDate = Nothing
                    o_tskTopic.Task.DueDate = Date.Today.AddDays(My.Settings.settSOODDateAdd)

                    If My.Settings.settSOOPriority = 0 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriorityNone
                    ElseIf My.Settings.settSOOPriority = 1 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority1
                    ElseIf My.Settings.settSOOPriority = 2 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority2
                    ElseIf My.Settings.settSOOPriority = 3 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority3
                    ElseIf My.Settings.settSOOPriority = 4 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority4
                    ElseIf My.Settings.settSOOPriority = 5 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority5
                    ElseIf My.Settings.settSOOPriority = 6 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority6
                    ElseIf My.Settings.settSOOPriority = 7 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority7
                    ElseIf My.Settings.settSOOPriority = 8 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority8
                    ElseIf My.Settings.settSOOPriority = 9 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority9
                    End If

                    If My.Settings.settSOODurationUnit = 0 Then
                        o_tskTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitMinute
                        o_tskTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitMinute, My.Settings.settSOODuration)
                    ElseIf My.Settings.settSOODurationUnit = 1 Then
                        o_tskTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitHour
                        o_tskTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitHour, My.Settings.settSOODuration)
                    ElseIf My.Settings.settSOODurationUnit = 2 Then
                        o_tskTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitDay
                        o_tskTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitDay, My.Settings.settSOODuration)
                    ElseIf My.Settings.settSOODurationUnit = 3 Then
                        o_tskTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitWeek
                        o_tskTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitWeek, My.Settings.settSOODuration)
                    ElseIf My.Settings.settSOODurationUnit = 4 Then
                        o_tskTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitMonth
                        o_tskTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitMonth, My.Settings.settSOODuration)
                    End If

                    If My.Settings.settSOOResources.Length > 0 Then
                        o_tskTopic.Task.Resources = My.Settings.settSOOResources
                    End If

                    If My.Settings.settSOONotes = True Then
                        o_tskTopic.Notes.Insert("Type additional notes here:")
                        o_tskTopic.Notes.Commit()
                    End If

                    If My.Settings.settSOOMilestone = True Then
                        o_tskTopic.Task.Milestone = True
                    Else
                        o_tskTopic.Task.Milestone = False
                    End If

                    o_tskTopic.AddControlStripType("cs_topicTaskEditor")
                    o_tskTopic.SelectOnly()
                    o_tskMap.Save()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Exit Sub
                End Try
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same steps for _today with the settTOD settings; here the due date is set before the start
    ''' date is cleared.
    ''' </summary>
    Sub cmdQuickTodayTask_Click() Handles cmdQuickTodayTask.Click
        Dim o_tskMap As Document
        Dim o_tskTopic As Topic
        Dim o_tskCategory As Topic

        o_tskMap = o_MM.ActiveDocument

        For Each o_tskTopic In o_tskMap.Range(MmRange.mmRangeAllTopics, False)
            If o_tskTopic.Attributes("http://www.brimevia.co.uk/Task4Maps").GetAttributeValue("Topic_Id") = "_today" Then
                o_tskCategory = o_tskTopic
                Try
                    o_tskTopic = o_tskCategory.AddSubTopic(My.Settings.settTODText)
                    o_tskCategory.AllSubTopics.Insert(o_tskTopic, 1)
                    o_tskTopic.Task.Complete = progressPercent(My.Settings.settTODProgress)
                    o_tskTopic.Task.DueDate = Date.Today.AddDays(My.Settings.settTODDDateAdd)
                    o_tskTopic.Task.StartDate = Nothing

                    If My.Settings.settTODPriority = 0 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriorityNone
                    ElseIf My.Settings.settTODPriority = 1 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority1
                    ElseIf My.Settings.settTODPriority = 2 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority2
                    ElseIf My.Settings.settTODPriority = 3 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority3
                    ElseIf My.Settings.settTODPriority = 4 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority4
                    ElseIf My.Settings.settTODPriority = 5 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority5
                    ElseIf My.Settings.settTODPriority = 6 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority6
                    ElseIf My.Settings.settTODPriority = 7 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority7
                    ElseIf My.Settings.settTODPriority = 8 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority8
                    ElseIf My.Settings.settTODPriority = 9 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority9
                    End If

                    If My.Settings.settTODDurationUnit = 0 Then
                        o_tskTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitMinute
                        o_tskTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitMinute, My.Settings.settTODDuration)
                    ElseIf My.Settings.settTODDurationUnit = 1 Then
                        o_tskTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitHour
                        o_tskTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitHour, My.Settings.settTODDuration)
                    ElseIf My.Settings.settTODDurationUnit = 2 Then
                        o_tskTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitDay
                        o_tskTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitDay, My.Settings.settTODDuration)
                    ElseIf My.Settings.settTODDurationUnit = 3 Then
                        o_tskTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitWeek
                        o_tskTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitWeek, My.Settings.settTODDuration)
                    ElseIf My.Settings.settTODDurationUnit = 4 Then
                        o_tskTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitMonth
                        o_tskTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitMonth, My.Settings.settTODDuration)
                    End If

                    If My.Settings.settTODResources.Length > 0 Then
                        o_tskTopic.Task.Resources = My.Settings.settTODResources
                    End If

                    If My.Settings.settTODNotes = True Then
                        o_tskTopic.Notes.Insert("Type additional notes here:")
                        o_tskTopic.Notes.Commit()
                    End If

                    If My.Settings.settTODMilestone = True Then
                        o_tskTopic.Task.Milestone = True
                    Else
                        o_tskTopic.Task.Milestone = False
                    End If

                    o_tskTopic.AddControlStripType("cs_topicTaskEditor")
                    o_tskTopic.SelectOnly()
                    o_tskMap.Save()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Exit Sub
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same steps for _tomorrow with the settTOM settings.
    ''' </summary>
    Sub cmdQuickTomorrowTask_Click() Handles cmdQuickTomorrowTask.Click
        Dim o_tskMap As Document
        Dim o_tskTopic As Topic
        Dim o_tskCategory As Topic

        o_tskMap = o_MM.ActiveDocument

        For Each o_tskTopic In o_tskMap.Range(MmRange.mmRangeAllTopics, False)
            If o_tskTopic.Attributes("http://www.brimevia.co.uk/Task4Maps").GetAttributeValue("Topic_Id") = "_tomorrow" Then
                o_tskCategory = o_tskTopic
                Try
                    o_tskTopic = o_tskCategory.AddSubTopic(My.Settings.settTOMText)
                    o_tskCategory.AllSubTopics.Insert(o_tskTopic, 1)
                    o_tskTopic.Task.Complete = progressPercent(My.Settings.settTOMProgress)
                    o_tskTopic.Task.StartDate = Nothing
                    o_tskTopic.Task.DueDate = Date.Today.AddDays(My.Settings.settTOMDDateAdd)

                    If My.Settings.settTOMPriority = 0 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriorityNone
                    ElseIf My.Settings.settTOMPriority = 1 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority1
                    ElseIf My.Settings.settTOMPriority = 2 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority2
                    ElseIf My.Settings.settTOMPriority = 3 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority3
                    ElseIf My.Settings.settTOMPriority = 4 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority4
                    ElseIf My.Settings.settTOMPriority = 5 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority5
                    ElseIf My.Settings.settTOMPriority = 6 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority6
                    ElseIf My.Settings.settTOMPriority = 7 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority7
                    ElseIf My.Settings.settTOMPriority = 8 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority8
                    ElseIf My.Settings.settTOMPriority = 9 Then
                        o_tskTopic.Task.Priority = MmTaskPriority.mmTaskPriority9
                    End If

                    If My.Settings.settTOMDurationUnit = 0 Then
                        o_tskTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitMinute
                        o_tskTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitMinute, My.Settings.settTOMDuration)
                    ElseIf My.Settings.settTOMDurationUnit = 1 Then
                        o_tskTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitHour
                        o_tskTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitHour, My.Settings.settTOMDuration)
                    ElseIf My.Settings.settTOMDurationUnit = 2 Then
                        o_tskTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitDay
                        o_tskTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitDay, My.Settings.settTOMDuration)
                    ElseIf My.Settings.settTOMDurationUnit = 3 Then
                        o_tskTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitWeek
                        o_tskTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitWeek, My.Settings.settTOMDuration)
                    ElseIf My.Settings.settTOMDurationUnit = 4 Then
                        o_tskTopic.Task.DurationUnit = MmDurationUnit.mmDurationUnitMonth
                        o_tskTopic.Task.SetDuration(MmDurationUnit.mmDurationUnitMonth, My.Settings.settTOMDuration)
                    End If

                    If My.Settings.settTOMResources.Length > 0 Then
                        o_tskTopic.Task.Resources = My.Settings.settTOMResources
                    End If

                    If My.Settings.settTOMNotes = True Then
                        o_tskTopic.Notes.Insert("Type additional notes here:")
                        o_tskTopic.Notes.Commit()
                    End If

                    If My.Settings.settTOMMilestone = True Then
                        o_tskTopic.Task.Milestone = True
                    Else
                        o_tskTopic.Task.Milestone = False
                    End If

                    o_tskTopic.AddControlStripType("cs_topicTaskEditor")
                    o_tskTopic.SelectOnly()
                    o_tskMap.Save()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Exit Sub
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the splash through p_ModalSplash with True as the first argument, where OnConnection
    ''' passes False; a failure shows only the exception message.
    ''' </summary>
    Sub cmdTask4MapsUpdate_Click() Handles cmdTask4MapsUdpdate.Click
        Try
            p_ModalSplash(True, False)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Process.Start hands the address stored in the project resources to the shell, which opens it
    ''' with its default handler; a failure shows only the message.
    ''' </summary>
    Sub cmdDownloadUpdate_Click() Handles cmdDownloadUpdate.Click
        Try
            Process.Start(My.Resources.Download_URL)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this handles the More Add-ins entry and opens a fixed web address through
    ''' the shell.
    ''' </summary>
    Sub cmdTask4MapsWeb_Click() Handles cmdMoreAddins.Click
        Try
            Process.Start("http://www.brimevia.co.uk")
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the settings dialog modally and disposes it whichever result closed it; this handler
    ''' saves nothing itself.
    ''' </summary>
    Sub cmdSettings_Click() Handles cmdSettings.Click
        Try
            Dim settingsForm As New Dialogs.FrmSettings
            If settingsForm.ShowDialog() = DialogResult.OK Then
                settingsForm.Dispose()
            Else : settingsForm.Dispose()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Opens the user guide map from the guide folder; any failure from Open is shown in full.
    ''' </summary>
    Sub cmdTask4MapsUserGuide_Click() Handles cmdUserGuide.Click
        Try

            o_MM.Documents(False).Open(task4mapsVariables.pathUserGuide & "Task4Maps User Guide.mmap", "", True)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Zooms the active map to fit its content; with no active map nothing happens.
    ''' </summary>
    Sub cmdFitMap_Click() Handles cmdFitMap.Click
        Dim o_Map As Document = o_MM.ActiveDocument
        Try
            If o_Map IsNot Nothing Then
                o_Map.Zoom(MmZoomOption.mmZoomOptionFitToMap)
            Else
                o_Map = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Refuses a map whose full name does not contain .mmap, which covers a map never saved as a
    ''' file. Otherwise it makes that path the existing document opened at host start-up and
    ''' confirms with the path; Plan.mmap in any folder would be accepted.
    ''' cmdMakeMapDefault_UpdateState disables this button while FullName equals
    ''' Options.StartDocument.
    ''' </summary>
    Sub cmdMakeMapDefault_Click() Handles cmdMakeMapDefault.Click
        Dim o_Map As Document

        If o_MM.Documents(False).Count > 0 Then
            o_Map = o_MM.ActiveDocument

            Dim s_CurrentFilePath As String = ""
            s_CurrentFilePath = o_Map.FullName

            Try
                If o_Map IsNot Nothing Then
                    If s_CurrentFilePath.Contains(".mmap") = False Then
                        MsgBox("This map needs to be saved before it can be used as the defualt start up document", MsgBoxStyle.Information, "Default Map On MindManager Startup")
                        Exit Sub
                    Else
                        o_MM.Options.SetDocumentOnStartupUseExisting(s_CurrentFilePath)
                        MsgBox("The default start up document has been changed to:" & vbCrLf & s_CurrentFilePath, MsgBoxStyle.Information, "Default Map On MindManager Startup")
                        Exit Sub
                    End If
                Else
                    o_Map = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Passes the selected topic to mTopicSort.sortDueDate only when that topic carries the
    ''' Task4Maps namespace; the UpdateState handler also keeps the central topic out.
    ''' </summary>
    Sub cmdFilterDueDate_Click() Handles cmdFilterDueDate.Click
        Dim o_Topic As Topic = o_MM.ActiveDocument.Selection.PrimaryTopic
        If o_Topic Is Nothing Then
        Else
            If o_Topic.HasAttributesNamespace("http://www.brimevia.co.uk/Task4Maps") = True Then
                mTopicSort.sortDueDate(o_Topic)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same test as the due-date sort, then hands the topic to mTopicSort.sortPriority.
    ''' </summary>
    Sub cmdFilterPriority_Click() Handles cmdFilterPriority.Click
        Dim o_Topic As Topic = o_MM.ActiveDocument.Selection.PrimaryTopic
        If o_Topic Is Nothing Then
        Else
            If o_Topic.HasAttributesNamespace("http://www.brimevia.co.uk/Task4Maps") = True Then
                mTopicSort.sortPriority(o_Topic)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finds the first topic whose Topic_Id is _future, selects only it and applies the host's
    ''' show-selected-topic filter, then selects it again so the category is the selection once the
    ''' filter is on. If no topic matches, nothing happens. Past and Present below use the same
    ''' steps, and Clear Focus undoes them.
    ''' </summary>
    Sub cmdFocusFuture_Click() Handles cmdFocusFuture.Click
        Dim o_Map As Document
        Dim o_Topic As Topic

        o_Map = o_MM.ActiveDocument
        For Each o_Topic In o_Map.Range(MmRange.mmRangeAllTopics, True)
            If o_Topic.Attributes("http://www.brimevia.co.uk/Task4Maps").GetAttributeValue("Topic_Id") = "_future" Then
                o_Topic.SelectOnly()
                o_Map.Filter.FilterSelectedTopics(MmTopicFilterOption.mmTopicFilterOptionShowSelectedTopic)
                o_Topic.SelectOnly()
                Exit Sub
            End If
        Next

    End Sub

    Sub cmdFocusPast_Click() Handles cmdFocusPast.Click
        Dim o_Map As Document
        Dim o_Topic As Topic

        o_Map = o_MM.ActiveDocument
        For Each o_Topic In o_Map.Range(MmRange.mmRangeAllTopics, True)
            If o_Topic.Attributes("http://www.brimevia.co.uk/Task4Maps").GetAttributeValue("Topic_Id") = "_past" Then
                o_Topic.SelectOnly()
                o_Map.Filter.FilterSelectedTopics(MmTopicFilterOption.mmTopicFilterOptionShowSelectedTopic)
                o_Topic.SelectOnly()
                Exit Sub
            End If
        Next
    End Sub

    Sub cmdFocusPresent_Click() Handles cmdFocusPresent.Click
        Dim o_Map As Document
        Dim o_Topic As Topic

        o_Map = o_MM.ActiveDocument
        For Each o_Topic In o_Map.Range(MmRange.mmRangeAllTopics, True)
            If o_Topic.Attributes("http://www.brimevia.co.uk/Task4Maps").GetAttributeValue("Topic_Id") = "_present" Then
                o_Topic.SelectOnly()
                o_Map.Filter.FilterSelectedTopics(MmTopicFilterOption.mmTopicFilterOptionShowSelectedTopic)
                o_Topic.SelectOnly()
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reveals every filtered topic, then fits the whole map to the window.
    ''' </summary>
    Sub cmdShowAll_Click() Handles cmdShowAll.Click
        Dim o_Map As Document
        o_Map = o_MM.ActiveDocument
        o_Map.Filter.RevealFilteredTopics()
        o_Map.Zoom(MmZoomOption.mmZoomOptionFitToMap)
    End Sub

    ''' <summary>
    ''' Switches a topic into or out of the Task4Maps form. If the editor strip is present, it only
    ''' removes the strip and leaves the task data. Otherwise it fills missing task data with
    ''' defaults, attaches the strip, selects the topic and saves the map. A primary object that is
    ''' not a topic changes nothing.
    ''' </summary>
    Sub cmdMouseConvertTopic_Click() Handles cmdMouseConvertTopic.Click
        Dim o_Map As Document
        Dim o_primeTopic As Topic

        o_Map = o_MM.ActiveDocument

        If o_Map.Selection.PrimaryObject.Type = MmDocumentObjectType.mmDocumentObjectTypeTopic Then
            o_primeTopic = o_Map.Selection.PrimaryTopic

            If o_primeTopic.ContainsControlStripType("cs_topicTaskEditor") Then
                o_primeTopic.RemoveControlStripType("cs_topicTaskEditor")
            Else

                Try
                    ' Any completion of zero or less becomes 0; positive progress is kept.
                    If o_primeTopic.Task.Complete <= 0 Then
                        o_primeTopic.Task.Complete = 0
                    End If

                    ' A missing start or due date becomes nine days from today; a topic converted
                    ' on the 1st with no dates gets the 10th for both, while existing dates are
                    ' kept.
                    If o_primeTopic.Task.HasStartDate = False Then
                        o_primeTopic.Task.StartDate = Date.Today.AddDays(9)
                    End If

                    If o_primeTopic.Task.HasDueDate = False Then
                        o_primeTopic.Task.DueDate = Date.Today.AddDays(9)
                    End If

                    ' Only a task with no priority is given priority 3; any other priority is
                    ' kept.
                    If o_primeTopic.Task.Priority = MmTaskPriority.mmTaskPriorityNone Then
                        ' Gives priority 3 only to a task that has no priority yet.
                        o_primeTopic.Task.Priority = MmTaskPriority.mmTaskPriority3
                    End If

                    ' A duration of zero hours or less becomes one hour, while a task with 3 hours
                    ' keeps them.
                    If o_primeTopic.Task.DurationInHours <= 0 Then
                        o_primeTopic.Task.DurationInHours = 1
                    End If

                    If o_primeTopic.Task.DurationUnit <> MmDurationUnit.mmDurationUnitHour Then
                        o_primeTopic.Task.DurationUnit = o_primeTopic.Task.DurationUnit
                    End If

                    ' Adds the placeholder only when the notes are empty, so existing notes are
                    ' not overwritten.
                    If o_primeTopic.Notes.Text = "" Then
                        o_primeTopic.Notes.Insert("Type additional notes here:")
                        o_primeTopic.Notes.Commit()
                    End If

                    o_primeTopic.AddControlStripType("cs_topicTaskEditor")
                    o_primeTopic.SelectOnly()
                    o_Map.Save()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
            End If
        End If
    End Sub

#End Region

#Region "Lessons Learnt"
    ''' <summary>
    ''' Opens the Lessons Learned dashboard from a fixed file name in the add-in's folder under the
    ''' user's roaming application data, activates it and shows it at 100% zoom. If the file is
    ''' absent, the user gets a message instead.
    ''' </summary>
    Sub OpenLessonsMap() Handles cmdOpenLessonsMap.Click
        Dim s_filePath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\BrimeVia\Task4Maps\" & "T4M LLD.mmap"
        If System.IO.File.Exists(s_filePath) = True Then
            Dim o_Map As Document = o_MM.Documents(False).Open(s_filePath, "", True)
            o_Map.Activate()
            o_Map.Zoom(MmZoomOption.mmZoomOptionFit100Percent)
        Else
            MsgBox("Task4Maps could not locate the Lesson Learned Dashboard. Please check it has not been moved or become corrupt.", MsgBoxStyle.Information, "Task4Maps Notification")
        End If
    End Sub
    ''' <summary>
    ''' Captures the selected topic before the dialog opens. On OK it passes the chosen category,
    ''' name and keywords, together with that topic, to MCreateLesson.NewLesson; any other result
    ''' creates nothing. The button is enabled only for a selected topic with a start date.
    ''' </summary>
    Sub CreateNewLesson() Handles cmdQuickLessonTask.Click
        Dim o_newLesson As Dialogs.FrmNewLesson
        Dim o_primeTopic As Mindjet.MindManager.Interop.Topic
        Dim s_lessonCat As String
        Dim s_lessonName As String
        Dim s_lessonKeywords As String

        o_newLesson = New Dialogs.FrmNewLesson
        o_primeTopic = o_MM.ActiveDocument.Selection.PrimaryTopic
        If o_newLesson.ShowDialog() = DialogResult.OK Then
            s_lessonCat = o_newLesson.cbxLessonCategory.Text
            s_lessonName = o_newLesson.txtLessonName.Text
            s_lessonKeywords = o_newLesson.txtLessonKeywords.Text
            MCreateLesson.NewLesson(s_lessonCat, s_lessonName, s_lessonKeywords, o_primeTopic)
        End If
        ' The form is closed and disposed whatever the dialog returned.
        o_newLesson.Close()
        o_newLesson.Dispose()
        o_primeTopic = Nothing
    End Sub

#End Region

    ''' <summary>
    ''' Toggles the a_Parked attribute of the selected topic: 1 becomes 0, and anything else,
    ''' including 0 or a missing value, becomes 1. cmdQuickParkTask_UpdateState reads the same
    ''' attribute to show the button checked. The map is not saved here.
    ''' </summary>
    Sub cmdQuickParkTask_Click() Handles cmdQuickParkTask.Click
        Dim o_Map As Document
        Dim o_primeTopic As Topic

        o_Map = o_MM.ActiveDocument
        ' Only a topic selection is toggled; any other primary object leaves the attribute
        ' untouched.
        If o_MM.ActiveDocument.Selection.PrimaryObject.Type = MmDocumentObjectType.mmDocumentObjectTypeTopic Then
            o_primeTopic = o_Map.Selection.PrimaryTopic
            If o_primeTopic.Attributes("http://www.brimevia.co.uk/Task4Maps").GetAttributeValue("a_Parked") = "1" Then
                o_primeTopic.Attributes("http://www.brimevia.co.uk/Task4Maps").SetAttributeValue("a_Parked", "0")
            Else
                If o_primeTopic.Attributes("http://www.brimevia.co.uk/Task4Maps").GetAttributeValue("a_Parked") = "0" Then
                    o_primeTopic.Attributes("http://www.brimevia.co.uk/Task4Maps").SetAttributeValue("a_Parked", "1")
                Else
                    o_primeTopic.Attributes("http://www.brimevia.co.uk/Task4Maps").SetAttributeValue("a_Parked", "1")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Flips the Filtered flag of the first topic whose Topic_Id is _parked, hiding a visible
    ''' Waiting category or revealing a hidden one. cmdShowParked_UpdateState reads the same flag
    ''' for its caption and image. The Future, Present and Past handlers below do the same for their
    ''' own ids.
    ''' </summary>
    Sub cmdShowParked_Click() Handles cmdShowParked.Click
        Dim o_Map As Document
        Dim o_primeTopic As Topic

        o_Map = o_MM.ActiveDocument

        For Each o_primeTopic In o_Map.Range(MmRange.mmRangeAllTopics, True)
            If o_primeTopic.Attributes("http://www.brimevia.co.uk/Task4Maps").GetAttributeValue("Topic_Id") = "_parked" Then
                If o_primeTopic.Filtered = True Then
                    o_primeTopic.Filtered = False
                    Exit Sub
                ElseIf o_primeTopic.Filtered = False
                    o_primeTopic.Filtered = True
                    Exit Sub
                End If
            End If
        Next

    End Sub

    Sub cmdShowFuture_Click() Handles cmdShowFuture.Click
        Dim o_Map As Document
        Dim o_primeTopic As Topic

        o_Map = o_MM.ActiveDocument

        For Each o_primeTopic In o_Map.Range(MmRange.mmRangeAllTopics, True)
            If o_primeTopic.Attributes("http://www.brimevia.co.uk/Task4Maps").GetAttributeValue("Topic_Id") = "_future" Then
                If o_primeTopic.Filtered = True Then
                    o_primeTopic.Filtered = False
                    Exit Sub
                ElseIf o_primeTopic.Filtered = False
                    o_primeTopic.Filtered = True
                    Exit Sub
                End If
            End If
        Next
    End Sub

    Sub cmdShowPresent_Click() Handles cmdShowPresent.Click
        Dim o_Map As Document
        Dim o_primeTopic As Topic

        o_Map = o_MM.ActiveDocument

        For Each o_primeTopic In o_Map.Range(MmRange.mmRangeAllTopics, True)
            If o_primeTopic.Attributes("http://www.brimevia.co.uk/Task4Maps").GetAttributeValue("Topic_Id") = "_present" Then
                If o_primeTopic.Filtered = True Then
                    o_primeTopic.Filtered = False
                    Exit Sub
                ElseIf o_primeTopic.Filtered = False
                    o_primeTopic.Filtered = True
                    Exit Sub
                End If
            End If
        Next
    End Sub

    Sub cmdShowPast_Click() Handles cmdShowPast.Click
        Dim o_Map As Document
        Dim o_primeTopic As Topic

        o_Map = o_MM.ActiveDocument

        For Each o_primeTopic In o_Map.Range(MmRange.mmRangeAllTopics, True)
            If o_primeTopic.Attributes("http://www.brimevia.co.uk/Task4Maps").GetAttributeValue("Topic_Id") = "_past" Then
                If o_primeTopic.Filtered = True Then
                    o_primeTopic.Filtered = False
                    Exit Sub
                ElseIf o_primeTopic.Filtered = False
                    o_primeTopic.Filtered = True
                    Exit Sub
                End If
            End If
        Next
    End Sub

#Region "Not Used"
    Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown
    End Sub
    Sub OnAddInsUpdate(ByRef custom As Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
    End Sub

#End Region

    ''' <summary>
    ''' Runs once the host has finished starting, after OnConnection; its only step is
    ''' CheckInstallDate.
    ''' </summary>
    Sub OnStartupComplete(ByRef custom As Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete
        CheckInstallDate()
    End Sub

    ''' <summary>
    ''' Makes sure the map part file Waiting Tasks awaiting input.mmmp exists in the host's local
    ''' library, copying it from the add-in's backup under roaming application data when it is
    ''' missing. The library folder is read from the registry settings key for the running host's
    ''' major version.
    ''' </summary>
    Public Sub CheckMapParts()

        Dim version = o_MM.Version
        ' Keeps only the text before the first dot, so a version text of the form A.B.C yields A;
        ' with no dot, IndexOf returns -1 and the whole string is used.
        Dim verToFind As Integer = version.IndexOf(".", StringComparison.Ordinal)
        If verToFind >= 0 Then
            version = version.Substring(0, verToFind)
        End If

        Dim regSubKeyString = "Software\Mindjet\MindManager\" & version & "\Settings"
        ' OpenSubKey opens the key read-only and returns Nothing when it does not exist; the next
        ' line then throws NullReferenceException, which lands in OnConnection's Catch.
        Dim regSubKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(regSubKeyString)
        Dim regLocalLib = CType(regSubKey.GetValue("LocalLibraryDirectory"), String)
        ' The key is closed as soon as its one value has been read.
        regSubKey.Close()

        Dim missingBuiltInKeysFilePath = regLocalLib + "\Map Parts\Waiting Tasks awaiting input.mmmp"
        ' Copies only when the library lacks the file and the backup exists. Any copy failure,
        ' such as a missing Map Parts folder, is shown as a message and start-up continues.
        If Not System.IO.File.Exists(missingBuiltInKeysFilePath) Then
            Dim backupLocation = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\BrimeVia\Task4Maps\Map Parts\Waiting Tasks awaiting input.mmmp"
            If System.IO.File.Exists(backupLocation) Then
                Try
                    System.IO.File.Copy(backupLocation, regLocalLib + "\Map Parts\Waiting Tasks awaiting input.mmmp")
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        End If

    End Sub

End Class
