' A user control that lists the available reports, grouped by report list, and lets the user tick
' which ones a report notification should include. Initialize must run first: it keeps the hazop,
' settings and notification control, then fills the list view and pre-ticks reports whose ID is
' already in the notification. ApplyChanges rebuilds the notification's Reports collection from
' the ticked items, reading back the ReportInfo stored in each item's Tag. Help requests from the
' host dialog and from the control both open the same help page.
Imports Calbezo.Reporting

Public Class ControlMessagingReportsSelect
    Implements IReportNotificationDialog

    Private _hazop As Data.Hazop
    Private _settings As Messaging.Settings
    Private _reportNotificationControl As Messaging.ReportNotificationControl

    Public Sub Initialize(hazop As Data.Hazop, settings As Messaging.Settings, reportNotificationControl As Messaging.ReportNotificationControl) Implements IReportNotificationDialog.Initialize
        _hazop = hazop
        _settings = settings
        _reportNotificationControl = reportNotificationControl

        PopulateReportsSelect()
    End Sub

    Public Function ApplyChanges(allowExitOnError As Boolean) As Boolean Implements IReportNotificationDialog.ApplyChanges

        ' The collection is emptied before rebuilding, so unticked reports drop out and each
        ' ticked item adds exactly one entry.
        _reportNotificationControl.ReportNotification.Reports.Clear()

        For Each selectedItem As ListViewItem In lvwList.Items
            If selectedItem.Checked Then
                Dim reportInfo As Reports.ReportInfo = CType(selectedItem.Tag, Reports.ReportInfo)

                Dim report As New Messaging.Report
                ' Category takes the group header, which is the translated list name built in
                ' PopulateReportsSelect, not the raw ReportList name.
                report.Category = selectedItem.Group.Header
                report.Path = reportInfo.Path
                report.Name = reportInfo.Name
                report.Dynamic = reportInfo.Dynamic
                report.Type = reportInfo.Parent.Type
                report.ID = reportInfo.ID
                _reportNotificationControl.ReportNotification.Reports.Add(report)
            End If
        Next

        ' With nothing ticked, a message is shown and False returned only when allowExitOnError is
        ' False; otherwise an empty selection is accepted. The collection stays cleared in both
        ' cases.
        If _reportNotificationControl.ReportNotification.Reports.Count = 0 And allowExitOnError = False Then
            AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("You must select one or more reports for notification."))
            Return False
        End If

        Return True
    End Function

    Friend Overloads Sub HelpRequest(ByVal hevent As HelpEventArgs) Implements IReportNotificationDialog.ShowHelp
        OnHelpRequested(hevent)
    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As HelpEventArgs)
        Try
            Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/ui_ds_selecting_report_notifications.htm")
            hevent.Handled = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Public Sub Reset() Implements IReportNotificationDialog.Reset
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub PopulateReportsSelect()

        ' Both groups and items are cleared so a repeated Initialize does not duplicate entries.
        lvwList.Groups.Clear()
        lvwList.Items.Clear()

        For Each reportList As Reports.ReportList In _hazop._formMain.ReportLists

            Dim allowList As Boolean = True
            With reportList.Name

                ' Spaces are removed and the name is lowercased before matching, so "Analysis -
                ' Deviations" becomes "analysis-deviations" and matches "-deviations".
                Dim deviationsList As Boolean = (.Replace(" ", "").ToLower.IndexOf("-deviations") > -1)
                Dim parameterList As Boolean = (.Replace(" ", "").ToLower.IndexOf("-parameter") > -1)
                ' With parameter guide words in use, deviation lists are hidden; otherwise
                ' parameter lists are hidden. A list matching neither is always shown.
                If _hazop.Setup.SetupDeviations.UseParameterGuideWords Then
                    If deviationsList Then allowList = False
                Else
                    If parameterList Then allowList = False
                End If

            End With

            If allowList Then

                Dim headerText As String = Translation.TranslateText("Analysis Causes") _
                    & vbNewLine & Translation.TranslateText("Analysis Consequences") & vbNewLine _
                    & Translation.TranslateText("Analysis Safeguards")

                Dim listName As String = reportList.Name
                'Reports Select list box

                If listName.Contains(" - ") Then
                    ' The name is split on every hyphen, so only a name with exactly one hyphen is
                    ' rebuilt. For example, "Worksheet - Parameter" becomes the translation of
                    ' "Worksheet", then " - ", then the translation of "Parameter". Names with
                    ' more hyphens are kept whole.
                    Dim arry() = listName.Split("-"c)
                    If arry.Count = 2 Then
                        listName = Translation.TranslateText(arry(0).Trim) & " - " & Translation.TranslateText(arry(1).Trim)
                    End If
                End If

                Dim group As New ListViewGroup(Translation.TranslateText(listName))
                lvwList.Groups.Add(group)

                For Each reportInfo As Reports.ReportInfo In reportList.Reports

                    'Reports Select list box reports for current list
                    Dim item As New ListViewItem(reportInfo.Name)
                    ' The second column shows whether the report is dynamic or static.
                    If reportInfo.Dynamic Then
                        item.SubItems.Add(Translation.TranslateText("Dynamic"))
                    Else
                        item.SubItems.Add(Translation.TranslateText("Static"))
                    End If
                    item.Group = group
                    ' The Tag holds the ReportInfo that ApplyChanges casts back to build the
                    ' notification entry.
                    item.Tag = reportInfo

                    'check if report is already notified, and if so, mark as checked
                    If (From r In _reportNotificationControl.ReportNotification.Reports Where r.ID = reportInfo.ID).SingleOrDefault IsNot Nothing Then
                        item.Checked = True
                    End If

                    lvwList.Items.Add(item)
                Next

            End If
        Next

    End Sub

End Class
