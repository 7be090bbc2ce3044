' Hosts a selection list where the user picks which actions, tasks or people a messaging
' notification covers. The view mode chosen in the combo box decides what each list row stands for
' and what its Tag holds: an action ID, a task ID or a person ID. LoadData must run first, because
' it stores the hazop and the notification settings that every other member reads. BuildList fills
' the list and re-checks rows from the stored TaskNotifications. Validate then rebuilds
' TaskNotifications from the checked rows, grouping the IDs into one entry per responsible person.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Data
Imports System.Drawing
Imports Calbezo.Reporting
Imports Calbezo.Reporting.Service
''' <summary>
''' Works as a dialog page through IHazopDialog, whose Initialize, ApplyChanges, ShowHelp and Reset
''' members map onto the methods below.
''' </summary>
Public Class ControlMessagingActionsSelect : Implements IHazopDialog

#Region "Private Members"
    ''' <summary>
    ''' The hazop whose Actions, Tasks and Persons fill the list, and against which row IDs are
    ''' resolved.
    ''' </summary>
    Private hazop As Data.Hazop
    Private settings As Messaging.Settings
    ''' <summary>
    ''' Shared with the caller: Mode and TaskNotifications on this object are read and changed in
    ''' place, so those changes are the page's result.
    ''' </summary>
    Private actionNotificationControl As NotificationSettings
#End Region

#Region "Constructor"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)

        ' Add any initialization after the InitializeComponent() call.
        AddHandler cmbViewMode.SelectedIndexChanged, AddressOf cmbViewMode_SelectedIndexChanged
        AddHandler chkOutstandingOnly.CheckedChanged, AddressOf chkOutstandingOnly_CheckedChanged

        ' Each view mode is stored as a combo value: "Actions" maps to Unset, "Tasks" maps to
        ' Immediate and "Personnel" maps to Scheduled. BuildList and Validate branch on these same
        ' three values.
        cmbViewMode.Items.Add(New ListItem(Translation.TranslateText("Actions"), NotificationSettings.NotificationMode.Unset))
        cmbViewMode.Items.Add(New ListItem(Translation.TranslateText("Tasks"), NotificationSettings.NotificationMode.Immediate))
        cmbViewMode.Items.Add(New ListItem(Translation.TranslateText("Personnel"), NotificationSettings.NotificationMode.Scheduled))
    End Sub
#End Region

#Region "Data Loading"
    ''' <summary>
    ''' The fields are assigned before the combo selection is made because, if the selection
    ''' changes, the handler reads actionNotificationControl and hazop to rebuild the list. A mode
    ''' not found in the combo falls back to index 0.
    ''' </summary>
    Friend Sub LoadData(ByVal hazop As Data.Hazop, ByVal settings As Messaging.Settings, ByVal actionNotificationControl As NotificationSettings) Implements IHazopDialog.Initialize
        Me.hazop = hazop
        Me.settings = settings
        Me.actionNotificationControl = actionNotificationControl

        'Select view mode.
        ComboBoxSelectByValue(cmbViewMode, actionNotificationControl.Mode, 0)
    End Sub
#End Region

#Region "Implements Interface"
    ''' <summary>
    ''' Discards the old TaskNotifications and rebuilds them from the checked rows in the current
    ''' mode. For example, if two checked actions share one responsible person, the result is one
    ''' entry whose ActionIDs holds both IDs. The function returns False only when nothing ends up
    ''' selected and allowExitOnError is False.
    ''' </summary>
    Public Shadows Function Validate(ByVal allowExitOnError As Boolean) As Boolean Implements IHazopDialog.ApplyChanges
        actionNotificationControl.TaskNotifications.Clear()

        For Each item As ListViewItem In lvwList.Items
            If item.Checked Then
                If actionNotificationControl.Mode = NotificationSettings.NotificationMode.Unset Then
                    'Get action.
                    Dim actionID As Guid = item.Tag
                    ' Single throws if the Tag ID matches no action or more than one, so each
                    ' row's ID must still exist in hazop.Actions.
                    Dim action As Data.Action = hazop.Actions.Cast(Of Data.Action)().Single(Function(a As Data.Action) a.ID = actionID)

                    'Check person has been added.
                    Dim personActionNotification As Messaging.PersonActionTaskNotification = actionNotificationControl.TaskNotifications.SingleOrDefault(Function(pan As Messaging.PersonActionTaskNotification) pan.PersonID = action.ResponsiblePersonID)
                    ' Reusing an existing entry for the same person keeps at most one notification
                    ' per PersonID. BuildList's SingleOrDefault lookups and the lookup on this
                    ' line depend on that.
                    If personActionNotification IsNot Nothing Then
                        personActionNotification.ActionIDs.Add(action.ID)
                    Else
                        personActionNotification = New Messaging.PersonActionTaskNotification
                        personActionNotification.PersonID = action.ResponsiblePersonID
                        personActionNotification.ActionIDs.Add(action.ID)
                        actionNotificationControl.TaskNotifications.Add(personActionNotification)
                    End If

                ElseIf actionNotificationControl.Mode = NotificationSettings.NotificationMode.Immediate Then
                    'Get Task.
                    Dim taskID As Guid = item.Tag
                    ' Same per-person grouping as the action branch, but the task IDs go into
                    ' TaskIDs instead.
                    Dim task As Data.Task = hazop.Tasks.Cast(Of Data.Task)().Single(Function(t As Data.Task) t.ID = taskID)

                    'Check person has been added.
                    Dim personActionNotification As Messaging.PersonActionTaskNotification = actionNotificationControl.TaskNotifications.SingleOrDefault(Function(pan As Messaging.PersonActionTaskNotification) pan.PersonID = task.ResponsiblePersonID)
                    If personActionNotification IsNot Nothing Then
                        personActionNotification.TaskIDs.Add(task.ID)
                    Else
                        personActionNotification = New Messaging.PersonActionTaskNotification
                        personActionNotification.PersonID = task.ResponsiblePersonID
                        personActionNotification.TaskIDs.Add(task.ID)
                        actionNotificationControl.TaskNotifications.Add(personActionNotification)
                    End If

                ElseIf actionNotificationControl.Mode = NotificationSettings.NotificationMode.Scheduled Then
                    'Get person ID.
                    Dim personID As Guid = item.Tag

                    'Get all actions for the person.
                    Dim actions As List(Of Data.Action) = hazop.Actions.Cast(Of Data.Action)().Where(Function(a As Data.Action) a.ResponsiblePersonID = personID).ToList()
                    ' All of the person's actions are taken here, whatever the Outstanding-only
                    ' filter says. An entry is created only when the person has at least one
                    ' action.
                    If actions.Count > 0 Then
                        Dim personActionNotification As New Messaging.PersonActionTaskNotification
                        personActionNotification.PersonID = personID
                        For Each action As Data.Action In actions
                            personActionNotification.ActionIDs.Add(action.ID)
                        Next
                        actionNotificationControl.TaskNotifications.Add(personActionNotification)
                    End If

                    'Only get task if the responsible person is not the same as the action responsible person.
                    Dim tasks As List(Of Data.Task) = hazop.Tasks.Cast(Of Data.Task)().Where(Function(t As Data.Task) t.ResponsiblePersonID = personID).ToList()
                    For Each task As Data.Task In tasks
                        ' A task is skipped when its parent action is among this person's own
                        ' actions, since that action is already included. Remaining tasks join the
                        ' entry created just above, or start a new one when the person has no
                        ' actions.
                        If actions.SingleOrDefault(Function(a As Data.Action) a.ID = task.ActionID) Is Nothing Then
                            'Add new personID or add task to current person.
                            Dim personActionNotification As Messaging.PersonActionTaskNotification = actionNotificationControl.TaskNotifications.SingleOrDefault(Function(pan As Messaging.PersonActionTaskNotification) pan.PersonID = task.ResponsiblePersonID)
                            If personActionNotification IsNot Nothing Then
                                personActionNotification.TaskIDs.Add(task.ID)
                            Else
                                personActionNotification = New Messaging.PersonActionTaskNotification
                                personActionNotification.PersonID = task.ResponsiblePersonID
                                personActionNotification.TaskIDs.Add(task.ID)
                                actionNotificationControl.TaskNotifications.Add(personActionNotification)
                            End If
                        End If
                    Next
                End If
            End If
        Next

        ' With no checked rows, or checked Scheduled rows whose person has no actions and no
        ' qualifying tasks, the list stays empty and the user is warned.
        If actionNotificationControl.TaskNotifications.Count = 0 And allowExitOnError = False Then
            AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("You must select one or more actions for notification."))
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Routes the interface's help call into the standard WinForms help override below.
    ''' </summary>
    Friend Shadows Sub HelpRequest(ByVal hevent As HelpEventArgs) Implements IHazopDialog.ShowHelp
        Me.OnHelpRequested(hevent)
    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Try
            ' Marking the event handled stops it from being passed on to parent controls. This
            ' only happens when showing the help page did not throw.
            Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/ui_ds_selecting_action_notifications.htm")

            hevent.Handled = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub Reset() Implements IHazopDialog.Reset
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Rebuilds the columns and rows for the current mode, then checks each row that already
    ''' appears in TaskNotifications. This lets a mode or filter change redraw the list without
    ''' losing the current selection.
    ''' </summary>
    Private Sub BuildList()
        lvwList.Columns.Clear()
        lvwList.Items.Clear()

        If actionNotificationControl.Mode = NotificationSettings.NotificationMode.Unset Then
            lvwList.Columns.Add(Translation.TranslateText("Action"))
            lvwList.Columns.Add(Translation.TranslateText("Responsible person"))
            lvwList.Columns.Add(Translation.TranslateText("Status"))
            lvwList.Columns.Add(Translation.TranslateText("Completion date"))

            For Each action As Data.Action In hazop.Actions
                Dim allowAdd As Boolean = True
                ' When Outstanding-only is ticked, completed actions are hidden. Actions with no
                ' responsible person are never listed, because they could not be grouped by
                ' person.
                If chkOutstandingOnly.Checked And action.Status = Data.Action.StatusMode.Completed Then
                    allowAdd = False
                End If

                If action.ResponsiblePersonID <> Guid.Empty And allowAdd = True Then
                    Dim item As New ListViewItem
                    If hazop.Setup.SetupActions.ShowRecordNumber Then
                        ' The record number is the action's 1-based position in hazop.Actions. For
                        ' example, the item at index 2 shows as "3: " followed by its name.
                        item.Text = hazop.Actions.IndexOf(action) + 1 & ": " & action.Name
                    Else
                        item.Text = action.Name
                    End If
                    ' Single throws if the responsible person ID is missing from hazop.Persons,
                    ' which would abort the whole rebuild.
                    item.SubItems.Add(hazop.Persons.Cast(Of Data.Person).Single(Function(p As Data.Person) p.ID = action.ResponsiblePersonID).Label)
                    ' Turns the stored status value into its display name by finding the matching
                    ' entry in the list that BuildStatusItems returns.
                    item.SubItems.Add(Data.Action.BuildStatusItems(New Translation).Cast(Of ListItem)().Single(Function(li As ListItem) li.Value = action.Status).Name)
                    item.SubItems.Add(String.Format(AppUserSettings.InstanceSettings.DateFormatAsFormatString, action.CompletionDate))
                    item.Tag = action.ID

                    If actionNotificationControl.TaskNotifications.SingleOrDefault(Function(pan As Messaging.PersonActionTaskNotification) pan.ActionIDs.Contains(action.ID)) IsNot Nothing Then
                        item.Checked = True
                    End If

                    lvwList.Items.Add(item)
                End If
            Next

        ElseIf actionNotificationControl.Mode = NotificationSettings.NotificationMode.Immediate Then
            lvwList.Columns.Add(Translation.TranslateText("Task"))
            lvwList.Columns.Add(Translation.TranslateText("Responsible person"))
            lvwList.Columns.Add(Translation.TranslateText("Status"))
            lvwList.Columns.Add(Translation.TranslateText("Completion date"))
            lvwList.Columns.Add(Translation.TranslateText("Associated action"))

            For Each task As Data.Task In hazop.Tasks
                Dim allowAdd As Boolean = True
                ' Task status is compared against the action status enumeration's Completed value.
                If chkOutstandingOnly.Checked And task.Status = Data.Action.StatusMode.Completed Then
                    allowAdd = False
                End If

                If task.ResponsiblePersonID <> Guid.Empty And allowAdd = True Then
                    Dim item As New ListViewItem(task.Name)
                    item.SubItems.Add(hazop.Persons.Cast(Of Data.Person).Single(Function(p As Data.Person) p.ID = task.ResponsiblePersonID).Label)
                    item.SubItems.Add(Data.Action.BuildStatusItems(New Translation).Cast(Of ListItem)().Single(Function(li As ListItem) li.Value = task.Status).Name)
                    item.SubItems.Add(String.Format(AppUserSettings.InstanceSettings.DateFormatAsFormatString, task.CompletionDate))
                    ' Resolves the parent action for display. Single throws if the task's ActionID
                    ' has no matching action.
                    item.SubItems.Add(hazop.Actions.Cast(Of Data.Action)().Single(Function(a As Data.Action) a.ID = task.ActionID).Name)
                    item.Tag = task.ID

                    If actionNotificationControl.TaskNotifications.SingleOrDefault(Function(pan As Messaging.PersonActionTaskNotification) pan.TaskIDs.Contains(task.ID)) IsNot Nothing Then
                        item.Checked = True
                    End If

                    lvwList.Items.Add(item)
                End If
            Next

        ElseIf actionNotificationControl.Mode = NotificationSettings.NotificationMode.Scheduled Then
            lvwList.Columns.Add(Translation.TranslateText("Person"))
            lvwList.Columns.Add(Translation.TranslateText("Actions"))
            lvwList.Columns.Add(Translation.TranslateText("Tasks"))

            ' Each person becomes one row that lists their action names and task names,
            ' comma-separated, after the Outstanding-only filter is applied.
            For Each person As Data.Person In hazop.Persons
                Dim items As String

                Dim actions As List(Of Data.Action) = hazop.Actions.Cast(Of Data.Action)().Where(Function(a As Data.Action) a.ResponsiblePersonID = person.ID).ToList()
                items = ""
                For Each action As Data.Action In actions
                    Dim allowAdd As Boolean = True
                    If chkOutstandingOnly.Checked And action.Status = Data.Action.StatusMode.Completed Then
                        allowAdd = False
                    End If

                    If allowAdd = True Then
                        If items <> "" Then
                            items &= ", "
                        End If
                        items &= action.Name
                    End If
                Next

                Dim tasks As List(Of Data.Task) = hazop.Tasks.Cast(Of Data.Task)().Where(Function(t As Data.Task) t.ResponsiblePersonID = person.ID).ToList()
                Dim taskItems As String = ""
                For Each task As Data.Task In tasks
                    Dim allowAdd As Boolean = True
                    If chkOutstandingOnly.Checked And task.Status = Data.Action.StatusMode.Completed Then
                        allowAdd = False
                    End If

                    If allowAdd = True Then
                        If taskItems <> "" Then
                            taskItems &= ", "
                        End If
                        taskItems &= task.Name
                    End If
                Next

                ' A person is listed only if at least one action or task name survived the filter.
                ' A person with only completed items disappears while the filter is ticked.
                If items <> "" Or taskItems <> "" Then
                    Dim item As New ListViewItem(person.Label)
                    item.SubItems.Add(items)
                    item.SubItems.Add(taskItems)
                    item.Tag = person.ID

                    ' In this mode a row is checked when any notification exists for the person,
                    ' whichever IDs it holds.
                    If actionNotificationControl.TaskNotifications.SingleOrDefault(Function(pan As Messaging.PersonActionTaskNotification) pan.PersonID = person.ID) IsNot Nothing Then
                        item.Checked = True
                    End If

                    lvwList.Items.Add(item)
                End If
            Next
        End If

        ' The first column gets 200 pixels and every other column gets 150, whichever mode built
        ' them.
        For Each col As ColumnHeader In lvwList.Columns
            If col.Index = 0 Then
                col.Width = 200
            Else
                col.Width = 150
            End If
        Next
    End Sub
#End Region

#Region "Events"
    Private Sub cmbViewMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The stored selections are cleared only on a real mode change, because Tag IDs mean
            ' different things in each mode. Without this, stale IDs from the old mode would stay
            ' in TaskNotifications.
            If actionNotificationControl.Mode <> ComboBoxGetListItemValue(cmbViewMode) Then
                actionNotificationControl.TaskNotifications.Clear()
            End If
            actionNotificationControl.Mode = ComboBoxGetListItemValue(cmbViewMode)
            BuildList()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub chkOutstandingOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Rebuilding keeps the checks for rows that are still visible. Hidden rows leave their
            ' IDs in TaskNotifications until Validate rebuilds it from the visible checked rows
            ' only.
            BuildList()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
#End Region

End Class
