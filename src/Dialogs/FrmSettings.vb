Namespace Dialogs
Public Class FrmSettings
    ''' <summary>
    ''' The combo box that allows selecting which task type the user wants to edit the defaults for is committed.
    ''' Based on the option selected in the combo box, the rest of the input fields are populated accordingly.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboSelectTaskType_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSelectTaskType.SelectionChangeCommitted
        ' SelectionChangeCommitted fires only for a user choice, not when code sets SelectedIndex,
        ' so the fields are filled only on user selection.
        Dim Index As Integer = Me.cboSelectTaskType.SelectedIndex
        Select Case Index
            Case 0 ' Backlog Task
                ' The settings are passed ByRef as properties, so VB copies each value back to its
                ' property after the call. The method never assigns its parameters, so the stored
                ' values stay the same.
                PopulateSelectedTaskType(My.Settings.settBACText, My.Settings.settBACPriority,
                                         My.Settings.settBACProgress, My.Settings.settBACDDateAdd,
                                         My.Settings.settBACDDateUnit, My.Settings.settBACDuration,
                                         My.Settings.settBACDurationUnit, My.Settings.settBACResources,
                                         My.Settings.settBACMilestone, My.Settings.settBACNotes, 0)
                txtDefaultTaskText.Enabled = True
                cboTaskPriority.Enabled = True
                cboTaskProgress.Enabled = True
                nudDatePlus.Enabled = True
                cboDatePlusUnit.Enabled = True
                nudTaskDuration.Enabled = True
                cboTaskDurationUnit.Enabled = True
                txtResources.Enabled = True
                cbxIncludeNotes.Enabled = True
                cbxMilestone.Enabled = True
                ' Every input and both buttons start disabled in the designer and are only enabled
                ' here. So the apply handler cannot run before a task type has been committed.
                btnApplyClose.Enabled = True
                lblProximity.Visible = False
                numDueDateProximity.Visible = False
                btnApplyOnly.Enabled = True
            Case 1 ' Soon Task
                PopulateSelectedTaskType(My.Settings.settSOOText, My.Settings.settSOOPriority,
                                         My.Settings.settSOOProgress, My.Settings.settSOODDateAdd,
                                         My.Settings.settSOODDateUnit, My.Settings.settSOODuration,
                                         My.Settings.settSOODurationUnit, My.Settings.settSOOResources,
                                         My.Settings.settSOOMilestone, My.Settings.settSOONotes, My.Settings.settSOODueDatePrximity)
                txtDefaultTaskText.Enabled = True
                cboTaskPriority.Enabled = True
                cboTaskProgress.Enabled = True
                nudDatePlus.Enabled = True
                cboDatePlusUnit.Enabled = True
                nudTaskDuration.Enabled = True
                cboTaskDurationUnit.Enabled = True
                txtResources.Enabled = True
                cbxIncludeNotes.Enabled = True
                cbxMilestone.Enabled = True
                btnApplyClose.Enabled = True
                lblProximity.Visible = True
                numDueDateProximity.Visible = True
                btnApplyOnly.Enabled = True
            Case 2 ' Tomorrow Task
                ' The date add is shown as a fixed 1 for Tomorrow, and its controls are disabled
                ' below, so the saved value stays 1 unless it was changed through the Soon rules.
                PopulateSelectedTaskType(My.Settings.settTOMText, My.Settings.settTOMPriority,
                                         My.Settings.settTOMProgress, 1,
                                         My.Settings.settTOMDDateUnit, My.Settings.settTOMDuration,
                                         My.Settings.settTOMDurationUnit, My.Settings.settTOMResources,
                                         My.Settings.settTOMMilestone, My.Settings.settTOMNotes, 0)
                txtDefaultTaskText.Enabled = True
                cboTaskPriority.Enabled = True
                cboTaskProgress.Enabled = True
                ' Tomorrow and Today have a fixed offset, so only Backlog and Soon let the user
                ' edit the due-date fields.
                nudDatePlus.Enabled = False
                cboDatePlusUnit.Enabled = False
                nudTaskDuration.Enabled = True
                cboTaskDurationUnit.Enabled = True
                txtResources.Enabled = True
                cbxIncludeNotes.Enabled = True
                cbxMilestone.Enabled = True
                btnApplyClose.Enabled = True
                lblProximity.Visible = False
                numDueDateProximity.Visible = False
                btnApplyOnly.Enabled = True
            Case 3 ' Today Task
                PopulateSelectedTaskType(My.Settings.settTODText, My.Settings.settTODPriority,
                                         My.Settings.settTODProgress, My.Settings.settTODDDateAdd,
                                         My.Settings.settTODDDateUnit, My.Settings.settTODDuration,
                                         My.Settings.settTODDurationUnit, My.Settings.settTODResources,
                                         My.Settings.settTODMilestone, My.Settings.settTODNotes, 0)
                txtDefaultTaskText.Enabled = True
                cboTaskPriority.Enabled = True
                cboTaskProgress.Enabled = True
                nudDatePlus.Enabled = False
                cboDatePlusUnit.Enabled = False
                nudTaskDuration.Enabled = True
                cboTaskDurationUnit.Enabled = True
                txtResources.Enabled = True
                cbxIncludeNotes.Enabled = True
                cbxMilestone.Enabled = True
                btnApplyClose.Enabled = True
                lblProximity.Visible = False
                numDueDateProximity.Visible = False
                btnApplyOnly.Enabled = True
        End Select
    End Sub
    ''' <summary>
    ''' The input fields are populated when a different task type is selected from the initial combo box.
    ''' </summary>
    ''' <param name="defaultTaskText">task summary text</param>
    ''' <param name="taskPriority">numeric priority combo box index value</param>
    ''' <param name="taskProgress">tasks' progress combo box index value</param>
    ''' <param name="startDatePlus">numeric value that indicates how many days to be added to todays date to get to the tasks planned due date</param>
    ''' <param name="startDatePlusUnit">combo box index value for the day/week/month addition</param>
    ''' <param name="duration">numeric value representing the tasks duration /  expected time it will take to complete the task</param>
    ''' <param name="durationUnit">combo box index value; different units in which the duration is represented (minutes, hours, workdays, weeks, months)</param>
    ''' <param name="resources">string value of resources used to complete the task</param>
    ''' <param name="milestone">boolean value indicating if the task is an important project milestone</param>
    ''' <param name="notes">boolean value indicating if task planning notes are to be added to the tasks property pane</param>
    ''' <param name="dueDateProximity">numeric value (default = 7) for the days before the due date where the task is considered due soon and should be completed</param>
    ''' <remarks>The default value for the dueDateProximity variable is automatically populated to 7, or the user may optionally choose another number for the proximity.</remarks>
    Private Sub PopulateSelectedTaskType(ByRef defaultTaskText As String, ByRef taskPriority As Integer,
                              ByRef taskProgress As Integer, ByRef startDatePlus As Integer,
                              ByRef startDatePlusUnit As Integer, ByRef duration As Decimal,
                              ByRef durationUnit As Integer,
                              ByRef resources As String, ByRef milestone As Boolean,
                              ByRef notes As Boolean, Optional ByRef dueDateProximity As Integer = 7)
        txtDefaultTaskText.Text = defaultTaskText
        ' SelectedIndex must lie between -1 and the item count minus one, or the assignment
        ' throws. Priority index 0 is "None" and indexes 1 to 9 match their text, while progress
        ' indexes 0 to 8 map to "0%" to "100%" (for example, 4 is "50%").
        cboTaskPriority.SelectedIndex = taskPriority
        cboTaskProgress.SelectedIndex = taskProgress
        ' Backlog, Tomorrow and Today pass 0, so the hidden proximity field falls back to 7; for
        ' example, 0 gives 7. It is set before the date add, so nudDatePlus_ValueChanged compares
        ' Soon's stored date add with Soon's own proximity, not the previous type's.
        If dueDateProximity > 0 Then
            numDueDateProximity.Value = dueDateProximity
        Else
            numDueDateProximity.Value = 7
        End If
        ' The value must lie within the control's Minimum and Maximum, which the designer leaves at
        ' 0 and 100, or the assignment throws.
        nudDatePlus.Value = startDatePlus
        cboDatePlusUnit.SelectedIndex = startDatePlusUnit
        nudTaskDuration.Value = duration
        cboTaskDurationUnit.SelectedIndex = durationUnit
        txtResources.Text = resources
        cbxMilestone.Checked = milestone
        cbxIncludeNotes.Checked = notes
    End Sub
    ''' <summary>
    ''' The btnApply_Click handler is fired when the apply or the apply and close button is clicked.
    ''' Task Settings Defaults are saved using MySettings object.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApplyClose.Click, btnApplyOnly.Click
        ' The selected type decides which group of settings receives the shared input fields. Only
        ' Soon saves the due date proximity.
        Select Case cboSelectTaskType.SelectedIndex
            Case 0 ' Backlog
                My.Settings.settBACText = txtDefaultTaskText.Text
                My.Settings.settBACPriority = cboTaskPriority.SelectedIndex
                My.Settings.settBACProgress = cboTaskProgress.SelectedIndex
                My.Settings.settBACDDateAdd = Convert.ToInt32(nudDatePlus.Value)
                My.Settings.settBACDDateUnit = cboDatePlusUnit.SelectedIndex
                My.Settings.settBACDuration = Convert.ToInt32(nudTaskDuration.Value)
                My.Settings.settBACDurationUnit = cboTaskDurationUnit.SelectedIndex
                My.Settings.settBACResources = txtResources.Text
                My.Settings.settBACMilestone = cbxMilestone.Checked
                My.Settings.settBACNotes = cbxIncludeNotes.Checked
            Case 1 ' Soon
                My.Settings.settSOOText = txtDefaultTaskText.Text
                My.Settings.settSOOPriority = cboTaskPriority.SelectedIndex
                My.Settings.settSOOProgress = cboTaskProgress.SelectedIndex
                My.Settings.settSOODDateAdd = Convert.ToInt32(nudDatePlus.Value)
                My.Settings.settSOODDateUnit = cboDatePlusUnit.SelectedIndex
                My.Settings.settSOODuration = Convert.ToInt32(nudTaskDuration.Value)
                My.Settings.settSOODurationUnit = cboTaskDurationUnit.SelectedIndex
                My.Settings.settSOOResources = txtResources.Text
                My.Settings.settSOOMilestone = cbxMilestone.Checked
                My.Settings.settSOONotes = cbxIncludeNotes.Checked
                My.Settings.settSOODueDatePrximity = Convert.ToInt32(numDueDateProximity.Value)
            Case 2 ' Tomorrow
                My.Settings.settTOMText = txtDefaultTaskText.Text
                My.Settings.settTOMPriority = cboTaskPriority.SelectedIndex
                My.Settings.settTOMProgress = cboTaskProgress.SelectedIndex
                My.Settings.settTOMDDateAdd = Convert.ToInt32(nudDatePlus.Value)
                My.Settings.settTOMDDateUnit = cboDatePlusUnit.SelectedIndex
                My.Settings.settTOMDuration = Convert.ToInt32(nudTaskDuration.Value)
                My.Settings.settTOMDurationUnit = cboTaskDurationUnit.SelectedIndex
                My.Settings.settTOMResources = txtResources.Text
                My.Settings.settTOMMilestone = cbxMilestone.Checked
                My.Settings.settTOMNotes = cbxIncludeNotes.Checked
            Case 3 ' Today
                My.Settings.settTODText = txtDefaultTaskText.Text
                My.Settings.settTODPriority = cboTaskPriority.SelectedIndex
                My.Settings.settTODProgress = cboTaskProgress.SelectedIndex
                ' Today always stores a date add of 0, whatever the disabled control shows.
                My.Settings.settTODDDateAdd = 0
                My.Settings.settTODDDateUnit = cboDatePlusUnit.SelectedIndex
                My.Settings.settTODDuration = nudTaskDuration.Value
                My.Settings.settTODDurationUnit = cboTaskDurationUnit.SelectedIndex
                My.Settings.settTODResources = txtResources.Text
                My.Settings.settTODMilestone = cbxMilestone.Checked
                My.Settings.settTODNotes = cbxIncludeNotes.Checked
        End Select
        ' Save writes the settings to the user's configuration file. Without it, the changes last
        ' only while the program runs.
        My.Settings.Save()
    End Sub
    ''' <summary>
    ''' This event handler appropriately sets the default due date for the SOON task type to one value less than the soon due date proximity.
    ''' If a user manually changes the date add value, it automatically adjusts the due date proximity by one so it is less. 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub nudDatePlus_ValueChanged(sender As Object, e As EventArgs) Handles nudDatePlus.ValueChanged
        ' Index 1 is the Soon type, the only one that shows the proximity field.
        If cboSelectTaskType.SelectedIndex = 1 Then
            ' Only exact equality triggers the adjustment; for example, with a proximity of 7,
            ' stepping the date add up to 7 sets it back to 6. The reassignment raises
            ' ValueChanged once more, and then the values differ, so it stops.
            If nudDatePlus.Value = numDueDateProximity.Value Then
                nudDatePlus.Value = numDueDateProximity.Value - 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' This event handler appropriately sets the default due date for the SOON task type to one value less than the soon due date proximity.
    ''' When the due date proximity is manually adjusted by the user, it automatically adjusts the date add value by one so it is less. 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub numDueDateProximity_ValueChanged(sender As Object, e As EventArgs) Handles numDueDateProximity.ValueChanged
        ' Lowering the proximity onto the current date add pushes the date add one below it; for
        ' example, a date add of 5 and a proximity lowered to 5 gives 4.
        If cboSelectTaskType.SelectedIndex = 1 AndAlso nudDatePlus.Value = numDueDateProximity.Value Then
            nudDatePlus.Value = (numDueDateProximity.Value - 1)
        End If
    End Sub
End Class
End Namespace
