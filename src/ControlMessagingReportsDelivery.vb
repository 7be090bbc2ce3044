' Edits the e-mail options for a report notification, lists its To, Cc and Bcc recipients,
' previews the message and sends it with the reports attached. LoadData must run first, because it
' stores the hazop, settings and notification control that every other method reads. Recipients
' are kept as person-id lists on the notification control: adding and removing change those lists,
' and RefreshLists rebuilds the list view from them. Sending writes the control states back into
' the settings, then runs a background task that exports each report, sends the message, and
' reports status and errors on the main form's thread.
Imports System.Windows.Forms
Imports Calbezo.Hazop.Messaging
Imports Calbezo.Reporting
Imports System.Linq
Imports System.Threading.Tasks

Public Class ControlMessagingReportsDelivery
    Implements IReportNotificationDialog

    ''' <summary>
    ''' Set in LoadData; the person lookup for recipients and the main form used for export and
    ''' status text come from here.
    ''' </summary>
    Private _hazop As Data.Hazop
    ''' <summary>
    ''' Shared settings object: LoadData reads the e-mail options from it, ApplySettings writes them
    ''' back, and the send task reads the report format and provider from it.
    ''' </summary>
    Private _settings As Settings
    ''' <summary>
    ''' Owns the To, Cc and Bcc person-id lists and the notification whose subject, body and reports
    ''' are sent.
    ''' </summary>
    Private _reportNotificationControl As ReportNotificationControl

    ''' <summary>
    ''' Starts collapsed; each press of the preview button flips it, and RefreshView shows or hides
    ''' the preview from it.
    ''' </summary>
    Private _expandEmailPreview As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Service.SetControlsLanguage(Me.Controls, True)

        ' All four buttons share one handler, which decides what to do by comparing the sender.
        AddHandler btnSend.Click, AddressOf button_Click
        AddHandler btnAddRecipient.Click, AddressOf button_Click
        AddHandler btnRemoveRecipient.Click, AddressOf button_Click
        AddHandler btnPreviewEmail.Click, AddressOf button_Click
        ' Only the HTML button is wired, so the preview mode and body are refreshed whenever its
        ' Checked value flips.
        AddHandler HtmlFormatRadioButton.CheckedChanged, AddressOf checkRadioButton_CheckedChanged
        AddHandler lvwRecipients.SelectedIndexChanged, AddressOf listView_SelectedIndexChanged
    End Sub

    Public Sub LoadData(ByVal hazop As Data.Hazop, ByVal settings As Settings, ByVal reportNotificationControl As ReportNotificationControl) Implements IReportNotificationDialog.Initialize

        ' The fields are assigned before any control is set. Setting Checked below raises
        ' CheckedChanged, and RefreshView reads these fields.
        _hazop = hazop
        _settings = settings
        _reportNotificationControl = reportNotificationControl

        ' Any mail format other than HTML selects the text button.
        If _settings.EMailMessage.MailFormat = EMailMessageSettings.MailFormatOptions.HTML Then
            HtmlFormatRadioButton.Checked = True
        Else
            rdbText.Checked = True
        End If

        ' If the stored report format matches none of the three options, no report-format button
        ' is set here.
        If _settings.EMailMessage.ReportFormat = EMailMessageSettings.ReportFormatOptions.PDF Then
            PdfFormatRadioButton.Checked = True
        ElseIf _settings.EMailMessage.ReportFormat = EMailMessageSettings.ReportFormatOptions.RTF Then
            RtfFormatRadioButton.Checked = True
        ElseIf _settings.EMailMessage.ReportFormat = EMailMessageSettings.ReportFormatOptions.OpenXML Then
            rdbOpenXML.Checked = True
        End If

        chkSaveInSentItems.Checked = _settings.EMailMessage.SaveInSentItems

        chkRequestADeliveryReceipt.Checked = CBool(_settings.EMailMessage.RequestDeliveryReceipt)
        chkRequestAReadReceipt.Checked = CBool(_settings.EMailMessage.RequestReadReceipt)

        Me.RefreshLists()

        Me.RefreshTexts()
        Me.RefreshView()
    End Sub

    ''' <summary>
    ''' Only SystemException is caught in this handler; the other handlers catch every Exception.
    ''' </summary>
    Private Sub button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If sender Is btnSend Then
                ' Settings are written first because the send task reads the report format from
                ' the settings, not from the radio buttons. The returned value is not checked.
                ApplySettings(False)
                Me.SendEMail()
            ElseIf sender Is btnPreviewEmail Then
                _expandEmailPreview = Not _expandEmailPreview
                Me.RefreshView()
            ElseIf sender Is btnAddRecipient Then
                Me.AddRecipients()
            ElseIf sender Is btnRemoveRecipient Then
                Me.RemoveRecipients()
                ' RemoveRecipients clears the selection by rebuilding the list. RefreshView
                ' then disables Remove again.
                Me.RefreshView()
            End If
        Catch ex As SystemException
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub listView_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            RefreshView()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub checkRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            RefreshView()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Recipients are rebuilt from the person-id lists, not read from the list view.
    ''' </summary>
    Private Sub SendEMail()
        ' Create a new eMail message.
        Dim recipients As New List(Of Recipient)

        recipients.AddRange(NotificationHelper.BuildRecipients(Me._hazop, Me._reportNotificationControl.ToPersonIds, Recipient.TypeOptions.ToRecipient))
        recipients.AddRange(NotificationHelper.BuildRecipients(Me._hazop, Me._reportNotificationControl.CcPersonIds, Recipient.TypeOptions.CcRecipient))
        recipients.AddRange(NotificationHelper.BuildRecipients(Me._hazop, Me._reportNotificationControl.BccPersonIds, Recipient.TypeOptions.BccRecipient))

        ' With no recipients in any of the three lists, the user is told so and nothing is
        ' exported or sent.
        If recipients.Count > 0 Then
            Dim message As New EMailMessage()
            ' Subject, body, receipt flags and addresses are captured here on the UI thread,
            ' before the background task starts.
            message.Body = Me._reportNotificationControl.ReportNotification.GetBody(HtmlFormatRadioButton.Checked)
            message.Subject = Me._reportNotificationControl.ReportNotification.GetSubject()

            message.IsDeliveryReceiptRequested = chkRequestADeliveryReceipt.Checked
            message.IsReadReceiptRequested = chkRequestAReadReceipt.Checked

            For Each recipientEntry As Recipient In recipients
                message.AddRecipient(recipientEntry.Type, New EMailAddress(recipientEntry.Person.EMail))
            Next recipientEntry

            message.From = New EMailAddress(Me._settings.General.Sender)

            If HtmlFormatRadioButton.Checked Then
                message.Format = EMailMessage.FormatOptions.HTML
            Else
                message.Format = EMailMessage.FormatOptions.Text
            End If

            ' Created unstarted, so the continuation can be attached before Start runs it. The
            ' body runs off the UI thread, so status updates go through Invoke on the main form.
            Dim sendTask As New Task(Sub()
                                         Dim reports As New List(Of Report)

                                         ' Generate the reports as needed.
                                         For Each notificationReport As Report In Me._reportNotificationControl.ReportNotification.Reports
                                             ' Each notification report is wrapped in a new Report
                                             ' built from it, and the export loop works on these
                                             ' new objects.
                                             reports.Add(New Report(notificationReport))
                                         Next notificationReport

                                         For Each reportItem As Report In reports
                                             Dim exporter As Calbezo.Reporting.ControlExport = Me._hazop._formMain.GetExportControl()

                                             ' Opens the existing report read-only, outside
                                             ' preview, and keeps it out of the recent-files list.
                                             ' Tag carries the report type.
                                             Dim definition As New ReportDefinition()
                                             definition.NewReport = False
                                             definition.AddToRecentFiles = False ' Do not want to add the report to the recent files list.
                                             definition.Dynamic = reportItem.Dynamic
                                             definition.InPreview = False
                                             definition.ReadWrite = False
                                             definition.OriginalName = reportItem.Name
                                             definition.OriginalPath = reportItem.Path
                                             definition.Tag = reportItem.Type

                                             Dim reportExtension As String = String.Empty
                                             ' If the report format matches none of the branches
                                             ' below, neither the extension nor the format is
                                             ' assigned here.
                                             Dim exportFormat As Calbezo.Reporting.Reports.Export.ExportControl.ExportType = Nothing

                                             If Me._settings.EMailMessage.ReportFormat = EMailMessageSettings.ReportFormatOptions.PDF Then
                                                 reportExtension = ".pdf"
                                                 exportFormat = Calbezo.Reporting.Reports.Export.ExportControl.ExportType.eExportTypePDF
                                             ElseIf Me._settings.EMailMessage.ReportFormat = EMailMessageSettings.ReportFormatOptions.RTF Then
                                                 reportExtension = ".rtf"
                                                 exportFormat = Calbezo.Reporting.Reports.Export.ExportControl.ExportType.eExportTypeRTF
                                             ElseIf Me._settings.EMailMessage.ReportFormat = EMailMessageSettings.ReportFormatOptions.OpenXML Then
                                                 reportExtension = ".docx"
                                                 exportFormat = Calbezo.Reporting.Reports.Export.ExportControl.ExportType.eExportTypeOOXML
                                             End If

                                             ' Invoke blocks until the status text has been set on
                                             ' the UI thread.
                                             Me._hazop._formMain.Invoke(Sub()
                                                                            Me._hazop._formMain.UpdateStatusText = Translation.TranslateText("Generating report") & ": " & reportItem.Name
                                                                        End Sub)

                                             Try
                                                 'Export the report.
                                                 Dim exportBuffer As Byte() = exporter.Export(Me._hazop._formMain, definition, exportFormat)

                                                 ' The attachment is named after the report without
                                                 ' its extension, plus the chosen extension. For
                                                 ' example, "Nodes.old" exported as PDF becomes
                                                 ' "Nodes.pdf".
                                                 Dim anAttachment As New Attachment(String.Concat(IO.Path.GetFileNameWithoutExtension(reportItem.Name), reportExtension), exportBuffer)
                                                 message.Attachments.Add(anAttachment)
                                             Catch ex As Exception
                                                 ' The report name is added to the error. Throwing
                                                 ' ends the task, so the reports after it are not
                                                 ' exported and the message is not sent.
                                                 Throw New AggregateException(New InvalidOperationException(Translation.TranslateText("Error generating report") & ": " & reportItem.Name & ", " & ex.Message))
                                             End Try
                                         Next reportItem

                                         ' The provider is created only after every attachment has
                                         ' been exported.
                                         Dim eMailProviderInstance As IEMailProvider = EmailProviderFactory.CreateEmailProvider(Me._settings)
                                         Dim saveInSentItems As Boolean = Me.chkSaveInSentItems.Checked

                                         ' Send the message.
                                         Me._hazop._formMain.Invoke(Sub()
                                                                        Me._hazop._formMain.UpdateStatusText = Translation.TranslateText("Sending email") & ": " & message.Subject
                                                                    End Sub)
                                         eMailProviderInstance.Send(message, saveInSentItems)
                                     End Sub)

            ' The continuation runs on the synchronization context captured when SendEMail runs,
            ' so it can update the form directly. Flatten unwraps the nested AggregateException
            ' from the export loop, so the list shows the report-specific error.
            sendTask.ContinueWith(Sub()
                                      If sendTask.IsFaulted Then
                                          AppUtilities.ShowExceptionList(Me._hazop._formMain, sendTask.Exception.Flatten.InnerExceptions.ToList)
                                      Else
                                          Me._hazop._formMain.UpdateStatusText = Translation.TranslateText("Send email complete")
                                      End If
                                  End Sub,
                                   TaskScheduler.FromCurrentSynchronizationContext)
            ' SendEMail returns at once and the dialog stays usable while the task runs.
            sendTask.Start()
        Else
            AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("You must select one or more recipients for notification."))
        End If
    End Sub

    ''' <summary>
    ''' Also serves as the interface's Reset. It re-derives every enabled state, the preview mode
    ''' and the preview visibility from the current controls and fields.
    ''' </summary>
    Private Sub RefreshView() Implements IReportNotificationDialog.Reset
        ' Saving to Sent Items is offered only with the Exchange provider.
        If Me._settings.General.ProviderType = GeneralProviderSettings.ProviderTypeOptions.Exchange Then
            chkSaveInSentItems.Enabled = True
        Else
            chkSaveInSentItems.Enabled = False
        End If

        ' Send, preview.
        If HtmlFormatRadioButton.Checked Then
            ctlEMailPreview.Mode = ControlsMessagingEMailPreview.ModeOptions.HTML
        Else
            ctlEMailPreview.Mode = ControlsMessagingEMailPreview.ModeOptions.[Text]
        End If

        If Me._expandEmailPreview Then
            ctlEMailPreview.Visible = True
            btnPreviewEmail.Text = Translation.TranslateText("<<Preview Email")
        Else
            ctlEMailPreview.Visible = False
            btnPreviewEmail.Text = Translation.TranslateText("Preview Email>>")
        End If

        ' Recipients
        btnRemoveRecipient.Enabled = False
        If lvwRecipients.SelectedItems.Count > 0 AndAlso lvwRecipients.SelectedItems(0) IsNot Nothing Then
            btnRemoveRecipient.Enabled = True
        End If

        ' Texts
        Me.RefreshTexts()
    End Sub

    ''' <summary>
    ''' Clears the list view and rebuilds it from the three id lists. Any selection is lost, which
    ''' is why Remove is disabled again after a removal.
    ''' </summary>
    Private Sub RefreshLists()
        Dim recipientList As ListView
        ' Recipients.
        recipientList = lvwRecipients

        recipientList.Items.Clear()

        Dim recipients As New List(Of Recipient)
        recipients.AddRange(NotificationHelper.BuildRecipients(Me._hazop, Me._reportNotificationControl.ToPersonIds, Recipient.TypeOptions.ToRecipient))
        recipients.AddRange(NotificationHelper.BuildRecipients(Me._hazop, Me._reportNotificationControl.CcPersonIds, Recipient.TypeOptions.CcRecipient))
        recipients.AddRange(NotificationHelper.BuildRecipients(Me._hazop, Me._reportNotificationControl.BccPersonIds, Recipient.TypeOptions.BccRecipient))

        ' Sorted by first name. LINQ ordering is stable, so people with the same first name keep
        ' the To, Cc, Bcc order.
        For Each recipientEntry As Recipient In From p In recipients Order By p.Person.FirstName
            Dim listItem As New ListViewItem(recipientEntry.Person.Label())

            listItem.SubItems.Add(recipientEntry.TypeAsText)
            listItem.SubItems.Add(recipientEntry.Person.EMail)
            ' The Recipient in Tag gives RemoveRecipients both the person id and the list it
            ' belongs to.
            listItem.Tag = recipientEntry

            recipientList.Items.Add(listItem)
        Next recipientEntry
    End Sub

    ''' <summary>
    ''' Opens the picker modally. If it is cancelled, the lists stay unchanged.
    ''' </summary>
    Private Sub AddRecipients()
        Dim selectEMailRecipientsForm As New FormSelectEmailRecipients(Me._hazop)

        Dim result As DialogResult = selectEMailRecipientsForm.ShowDialog(Me)

        ' Union drops ids that are already in the same list. The same person can still end up in
        ' both To and Cc, for example.
        If result = DialogResult.OK Then
            ' Get all the person ids, make sure there are no duplicates.
            Me._reportNotificationControl.ToPersonIds = Me._reportNotificationControl.ToPersonIds.Union(selectEMailRecipientsForm.ToPersonIds).ToList
            Me._reportNotificationControl.CcPersonIds = Me._reportNotificationControl.CcPersonIds.Union(selectEMailRecipientsForm.CcPersonIds).ToList
            Me._reportNotificationControl.BccPersonIds = Me._reportNotificationControl.BccPersonIds.Union(selectEMailRecipientsForm.BccPersonIds).ToList

            Me.RefreshLists()
        End If
    End Sub

    ''' <summary>
    ''' The recipient's type decides which id list loses the person's id. RefreshLists then drops
    ''' the row.
    ''' </summary>
    Private Sub RemoveRecipients()
        Dim selectedRecipient As Recipient = CType(lvwRecipients.SelectedItems(0).Tag, Recipient)

        Select Case selectedRecipient.Type
            Case Recipient.TypeOptions.ToRecipient
                Me._reportNotificationControl.ToPersonIds.Remove(selectedRecipient.Person.ID)
            Case Recipient.TypeOptions.CcRecipient
                Me._reportNotificationControl.CcPersonIds.Remove(selectedRecipient.Person.ID)
            Case Recipient.TypeOptions.BccRecipient
                Me._reportNotificationControl.BccPersonIds.Remove(selectedRecipient.Person.ID)
        End Select

        Me.RefreshLists()
    End Sub

    ''' <summary>
    ''' Subject and body come from the notification, and the body follows the HTML choice. Called on
    ''' every view refresh, so switching format updates the preview text.
    ''' </summary>
    Private Sub RefreshTexts()
        ctlEMailPreview.Subject = Me._reportNotificationControl.ReportNotification.GetSubject()
        ctlEMailPreview.Body = Me._reportNotificationControl.ReportNotification.GetBody(HtmlFormatRadioButton.Checked)
    End Sub

    ''' <summary>
    ''' Copies the control states into the shared settings object and returns True on every path. If
    ''' no report-format button is checked, the stored report format is left unchanged.
    ''' </summary>
    Public Function ApplySettings(allowExitOnError As Boolean) As Boolean Implements IReportNotificationDialog.ApplyChanges
        ' Mail format.
        If HtmlFormatRadioButton.Checked Then
            Me._settings.EMailMessage.MailFormat = EMailMessageSettings.MailFormatOptions.HTML
        Else
            Me._settings.EMailMessage.MailFormat = EMailMessageSettings.MailFormatOptions.Text
        End If

        ' Report format.
        If PdfFormatRadioButton.Checked Then
            Me._settings.EMailMessage.ReportFormat = EMailMessageSettings.ReportFormatOptions.PDF
        ElseIf RtfFormatRadioButton.Checked Then
            Me._settings.EMailMessage.ReportFormat = EMailMessageSettings.ReportFormatOptions.RTF
        ElseIf rdbOpenXML.Checked Then
            Me._settings.EMailMessage.ReportFormat = EMailMessageSettings.ReportFormatOptions.OpenXML
        End If

        ' Written even when the checkbox is disabled for a non-Exchange provider.
        Me._settings.EMailMessage.SaveInSentItems = chkSaveInSentItems.Checked

        Me._settings.EMailMessage.RequestReadReceipt = chkRequestAReadReceipt.Checked
        Me._settings.EMailMessage.RequestDeliveryReceipt = chkRequestADeliveryReceipt.Checked

        Return True
    End Function

#Region "Help support"
    Friend Shadows Sub HelpRequest(ByVal hevent As Windows.Forms.HelpEventArgs)
        ' NOTE: There seems to be a bug in Visual Studio that if a overload method exists a private method, which calls MyBase.Function(...)
        '       and is Shadows... the resulting code will not call this method but call MyBase.Function(...) (and trigger an Abstract execption abort).
        '       Adding this 'fix' to ensure the code path is followed properly.
        OnHelpRequested(hevent)
    End Sub

    ''' <summary>
    ''' The interface's help request goes through HelpRequest to OnHelpRequested.
    ''' </summary>
    Private Sub HelpRequestControl(ByVal hevent As Windows.Forms.HelpEventArgs) Implements IReportNotificationDialog.ShowHelp
        Me.HelpRequest(hevent)
    End Sub

    ''' <summary>
    ''' Shows the help topic for sending report notifications. Handled is set only when ShowHelp
    ''' returns without throwing, which stops the request from reaching parent controls.
    ''' </summary>
    Protected Overloads Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Try
            Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/ui_ds_sending_report_notifications.htm")
            hevent.Handled = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
#End Region

End Class
