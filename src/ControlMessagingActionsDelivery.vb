''' <summary>
''' Lets the user review and send action and task notification emails for the people in the loaded
''' hazop data. LoadData stores the hazop data, the messaging settings and a shared
''' NotificationSettings object, copies the mail options into the controls, then builds the
''' recipient list and the preview tree. Primary recipients come from the per-person
''' TaskNotifications. Additional To/Cc/Bcc person ids live on the shared NotificationSettings
''' object, which AddRecipients and RemoveRecipients change before the views are rebuilt.
''' UpdateControls2 recomputes enabled and visible states and refreshes the preview after each
''' change. Send validates every address, builds one message per action or task per person, and
''' sends them on a background Task.
''' </summary>
Public Class ControlMessagingActionsDelivery
    Implements IHazopDialog

#Region " Fields "

    ' data
    Private m_HazopData As Data.Hazop
    ''' <summary>
    ''' Messaging settings shared with the caller: ApplySettings writes the mail options back into
    ''' this object, and SendEmails reads the provider, sender and setup-wizard flag from it.
    ''' </summary>
    Private m_Settings As Messaging.Settings
    ''' <summary>
    ''' Holds the per-person notification list and the additional recipient id lists; recipient
    ''' edits here change the caller's object directly, not a copy.
    ''' </summary>
    Private m_ActionNotificationControl As NotificationSettings

    ''' <summary>
    ''' Toggled by the preview button; UpdateControls2 turns it into the preview panel's visibility
    ''' and the button caption.
    ''' </summary>
    Private m_AreMailPreviewsShown As Boolean = False

#End Region
#Region " Constructor "

    Public Sub New()

        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ' Set the control's language
        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)

        ' Handle events
        AddHandler tvwPreviewTree.AfterSelect, AddressOf Me.OnAfterSelect
        ' The four buttons share one handler, which tells them apart by comparing the sender with
        ' each button.
        AddHandler btnSend.Click, AddressOf OnButtonClick
        AddHandler btnPreviewEmails.Click, AddressOf OnButtonClick
        AddHandler btnAddRecipient.Click, AddressOf OnButtonClick
        AddHandler btnRemoveRecipient.Click, AddressOf OnButtonClick
        ' Only rdbHTML is hooked, because its CheckedChanged fires whenever its state flips either
        ' way, so choosing text mode reaches UpdateControls2 as well.
        AddHandler rdbHTML.CheckedChanged, AddressOf OnRadioButtonCheckedChanged
        AddHandler lvwRecipients.SelectedIndexChanged, AddressOf OnRecipientsListSelectedIndexChanged

    End Sub

#End Region
#Region " Public Sub LoadData "

    ''' <summary>
    ''' The fields must be assigned before the controls are populated, because setting
    ''' rdbHTML.Checked or rdbText.Checked can raise CheckedChanged, and UpdateControls2 then reads
    ''' m_Settings.
    ''' </summary>
    Friend Sub LoadData(ByVal hazop As Data.Hazop, ByVal settings As Messaging.Settings, ByVal actionNotificationControl As NotificationSettings)

        ' save params in form-level vars
        m_HazopData = hazop
        m_Settings = settings
        m_ActionNotificationControl = actionNotificationControl

        ' populate
        If m_Settings.EMailMessage.MailFormat = Messaging.EMailMessageSettings.MailFormatOptions.HTML Then
            rdbHTML.Checked = True
        Else
            rdbText.Checked = True
        End If
        chkSaveInSentItems.Checked = m_Settings.EMailMessage.SaveInSentItems
        chkRequestADeliveryReceipt.Checked = CBool(m_Settings.EMailMessage.RequestDeliveryReceipt)
        chkRequestAReadReceipt.Checked = CBool(m_Settings.EMailMessage.RequestReadReceipt)

        ' clear items in preview subject and body nodes
        tvwPreviewTree.Nodes.Clear()

        ' populate recipients and preview trees
        PopulateRecipientsList()
        ' The recipient list is filled before UpdateControls2 runs, so the remove button's enabled
        ' state matches the new list.
        PopulatePreviewTree()

        ' set control enable/visible states
        UpdateControls2()

    End Sub

#End Region
#Region " IHazopDialog "

    ''' <summary>
    ''' Entry point for the dialog interface; it only forwards to LoadData, so both routes
    ''' initialise the control the same way.
    ''' </summary>
    Private Sub LoadData2(ByVal hazop As Data.Hazop, ByVal settings As Messaging.Settings, ByVal actionNotificationControl As NotificationSettings) Implements IHazopDialog.Initialize

        LoadData(hazop, settings, actionNotificationControl)

    End Sub

    ''' <summary>
    ''' Copies the format radio buttons and the three option checkboxes into
    ''' m_Settings.EMailMessage. It returns True on every path, so callers get no failure signal
    ''' from it.
    ''' </summary>
    Public Function ApplySettings(ByVal allowExitOnError As Boolean) As Boolean Implements IHazopDialog.ApplyChanges

        ' save controls to m_Settings
        If rdbHTML.Checked = True Then
            m_Settings.EMailMessage.MailFormat = Messaging.EMailMessageSettings.MailFormatOptions.HTML
        Else
            m_Settings.EMailMessage.MailFormat = Messaging.EMailMessageSettings.MailFormatOptions.Text
        End If
        m_Settings.EMailMessage.SaveInSentItems = chkSaveInSentItems.Checked
        m_Settings.EMailMessage.RequestReadReceipt = chkRequestAReadReceipt.Checked
        m_Settings.EMailMessage.RequestDeliveryReceipt = chkRequestADeliveryReceipt.Checked

        ' success
        Return True

    End Function

    Friend Sub HelpRequest(ByVal hevent As System.Windows.Forms.HelpEventArgs)

        OnHelpRequested(hevent)

    End Sub

    Private Sub HelpRequest2(ByVal hevent As System.Windows.Forms.HelpEventArgs) Implements IHazopDialog.ShowHelp

        HelpRequest(hevent)

    End Sub

    ''' <summary>
    ''' Shows the page for this control and marks the event handled, so the parent does not show
    ''' help a second time. Handled stays unset if ShowHelp throws, and the exception dialog appears
    ''' instead.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)

        Try

            ' execute standard Hazop help standard routine
            Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/ui_ds_sending_action_notifications.htm")

            ' don't call the base class' OnHelpRequested because this will cause the hevent to
            ' be sent to the parent, which will try to call ShowHelp for a second time.
            hevent.Handled = True

        Catch ex As System.Exception

            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

#End Region
#Region " Event Handlers "

    ''' <summary>
    ''' Selecting any node refreshes the preview; group and person nodes carry no Tag, so selecting
    ''' one clears and disables the preview.
    ''' </summary>
    Private Sub OnAfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)

        Try

            UpdatePreviewEmail(e.Node)

        Catch ex As System.Exception

            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

    Private Sub OnButtonClick(ByVal sender As Object, ByVal e As EventArgs)

        Try

            If sender Is btnSend Then

                ' Saves the options into m_Settings first, so the choices used for this send are
                ' also kept in the settings.
                ApplySettings(False)
                SendEmails()

            ElseIf sender Is btnPreviewEmails Then

                ' Only flips the flag; UpdateControls2 applies it to the panel and the button
                ' text.
                m_AreMailPreviewsShown = Not m_AreMailPreviewsShown
                UpdateControls2()

            ElseIf sender Is btnAddRecipient Then

                AddRecipients()
                ' AddRecipients already refreshes the list; the tree is rebuilt as well because
                ' its "Additional Recipients" nodes show the same ids.
                PopulatePreviewTree()

            ElseIf sender Is btnRemoveRecipient Then

                ' RemoveRecipients relies on the button being enabled only when the first selected
                ' row has a Tag, which UpdateControls2 enforces.
                RemoveRecipients()
                ' Rebuilding the list clears the selection, so this call disables the remove
                ' button again.
                UpdateControls2()
                PopulatePreviewTree()

            End If

        Catch ex As System.Exception

            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

    Private Sub OnRadioButtonCheckedChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try

            UpdateControls2()

        Catch ex As System.Exception

            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

    Private Sub OnRecipientsListSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try

            UpdateControls2()

        Catch ex As System.Exception

            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

#End Region
#Region " UpdateControls "

    ''' <summary>
    ''' Also serves as the dialog interface's Reset. It derives every enabled or visible state from
    ''' the current settings and controls, then re-renders the preview for the selected tree node.
    ''' </summary>
    Private Sub UpdateControls2() Implements IHazopDialog.Reset

        ' check if SaveInSentItems function is enabled (only supported for Exchange at present)
        If m_Settings.General.ProviderType = Messaging.GeneralProviderSettings.ProviderTypeOptions.Exchange Then
            ' Saving to sent items is only enabled for one provider type; for every other provider
            ' the checkbox stays greyed out.
            chkSaveInSentItems.Enabled = True
        Else
            chkSaveInSentItems.Enabled = False
        End If

        ' set preview mode based on html/text mode
        If rdbHTML.Checked = True Then
            ctlEmailPreview.Mode = ControlsMessagingEMailPreview.ModeOptions.HTML
        Else
            ctlEmailPreview.Mode = ControlsMessagingEMailPreview.ModeOptions.Text
        End If

        ' set mail previews version visible and button text
        If m_AreMailPreviewsShown = True Then
            tblPreview.Visible = True
            ' The arrows in the caption show whether the next click opens or closes the preview
            ' panel.
            btnPreviewEmails.Text = Translation.TranslateText("<<Preview Emails")
        Else
            tblPreview.Visible = False
            btnPreviewEmails.Text = Translation.TranslateText("Preview Emails>>")
        End If

        ' set remove recipient button enabled or not based on recipient selection
        btnRemoveRecipient.Enabled = False
        ' Rows for primary recipients have a Nothing Tag, so they can never be removed. Only the
        ' first selected row is checked.
        If (lvwRecipients.SelectedItems.Count > 0) AndAlso (lvwRecipients.SelectedItems(0).Tag IsNot Nothing) Then
            btnRemoveRecipient.Enabled = True
        End If

        ' update selected item in preview tree
        UpdatePreviewEmail(tvwPreviewTree.SelectedNode)

    End Sub

#End Region
#Region " SendEmails "

    ''' <summary>
    ''' If the setup wizard is still pending, it only shows the reminder. Otherwise it stops at the
    ''' first failed address check. When every address is valid, it builds all the messages on the
    ''' UI thread, then hands them to a background Task that sends them one by one.
    ''' </summary>
    Private Sub SendEmails()

        ' if messaging has not been set up, show the setup reminder
        If m_Settings.RunSetupWizard = True Then

            ' No messages are built in this case, so nothing is sent until messaging has been set
            ' up.
            NotificationHelper.ShowMessagingSetupReminder(Me)

        Else

            ' check that all primary personnel have valid email addresses
            If GetValidStandardRecipients() = False Then Return

            ' construct list of emails to send
            Dim mailsToSend As New List(Of Messaging.EMailMessage)
            ' Each person gets one separate message per action and per task. For example, a person
            ' with 2 actions and 1 task gets 3 messages, and every one of them also goes to all
            ' the additional recipients.
            For Each actionTaskPerson As Messaging.PersonActionTaskNotification In m_ActionNotificationControl.TaskNotifications

                ' create a list of action and task notifications to email to this person
                Dim personNotifications As New List(Of ITextProvider)
                For Each actionID As Guid In actionTaskPerson.ActionIDs
                    ' Action notifications are added before task notifications, so each person's
                    ' messages are queued actions first, then tasks.
                    personNotifications.Add(New Messaging.ActionNotification(New Messaging.ActionNotificationXSLTPaths(), m_HazopData, actionID))
                Next
                For Each taskID As Guid In actionTaskPerson.TaskIDs
                    personNotifications.Add(New Messaging.TaskNotification(New Messaging.TaskNotificationXSLTPaths, m_HazopData, taskID))
                Next

                ' loop for each notification to this person
                For Each personNotification As ITextProvider In personNotifications

                    ' set email data
                    Dim mail As New Messaging.EMailMessage
                    ' The body is rendered as HTML or text to match the chosen format, which is
                    ' also set on mail.Format below.
                    mail.Body = personNotification.GetText(rdbHTML.Checked)
                    mail.Subject = personNotification.GetTitle
                    mail.IsDeliveryReceiptRequested = chkRequestADeliveryReceipt.Checked
                    mail.IsReadReceiptRequested = chkRequestAReadReceipt.Checked
                    ' standard recipient
                    Dim person As Data.Person = (From hazopPerson As Data.Person In m_HazopData.Persons Select hazopPerson Where hazopPerson.ID = actionTaskPerson.PersonID).Single
                    ' The person lookup above uses Single, so it throws if no person, or more than
                    ' one, has that ID.
                    mail.AddRecipient(Messaging.Recipient.TypeOptions.ToRecipient, New Messaging.EMailAddress(person.EMail))
                    ' additional recipients
                    NotificationHelper.AddRecipientsToMessage(mail, m_HazopData, m_ActionNotificationControl.ToRecipientIds, m_ActionNotificationControl.CcRecipientIds, m_ActionNotificationControl.BccRecipientIds)
                    ' sender (from field)
                    mail.From = New Messaging.EMailAddress(m_Settings.General.Sender)
                    ' format (text or html)
                    If rdbHTML.Checked = True Then
                        mail.Format = Messaging.EMailMessage.FormatOptions.HTML
                    Else
                        mail.Format = Messaging.EMailMessage.FormatOptions.Text
                    End If

                    ' add to list of messages
                    mailsToSend.Add(mail)

                Next

            Next

            ' send emails, but only if there are emails to send
            If mailsToSend.Count > 0 Then

                ' send emails
                Dim emailProvider As Messaging.IEMailProvider = EmailProviderFactory.CreateEmailProvider(m_Settings)
                ' The checkbox is read here on the UI thread, so the background lambda only uses a
                ' captured local and never touches the control.
                Dim saveInSentItems As Boolean = chkSaveInSentItems.Checked
                ' The Task is created unstarted so its continuation can be attached before it
                ' runs.
                With New Task(Sub()
                                  ' This loop runs on a pool thread, so the status text on the
                                  ' main form is updated through Invoke.
                                  For Each mail As Messaging.EMailMessage In mailsToSend
                                      ' indicate current status
                                      m_HazopData._formMain.Invoke(Sub() m_HazopData._formMain.UpdateStatusText = Translation.TranslateText("Sending email") & ": " & mail.Subject)
                                      ' send
                                      emailProvider.Send(mail, saveInSentItems)
                                  Next
                              End Sub)
                    ' The continuation uses the synchronization context captured when SendEmails
                    ' runs on the UI thread, so it can set the status text and show errors
                    ' directly.
                    .ContinueWith(Sub()
                                      m_HazopData._formMain.UpdateStatusText = Translation.TranslateText("Send email complete")
                                      ' Inside the With block, .IsFaulted and .Exception refer to
                                      ' the sending Task. An exception from Send ends the loop,
                                      ' leaving the later messages unsent, and its inner
                                      ' exceptions are shown as a list.
                                      If .IsFaulted Then AppUtilities.ShowExceptionList(m_HazopData._formMain, .Exception.InnerExceptions.ToList)
                                  End Sub,
                                  TaskScheduler.FromCurrentSynchronizationContext)
                    ' Starting the Task only after ContinueWith means the continuation is
                    ' registered before any work begins.
                    .Start()
                End With

            End If

        End If

    End Sub

#End Region
#Region " PopulatePreviewTree/UpdatePreviewEmail "

    ''' <summary>
    ''' Builds one "To:" node per person, with an "Actions" group and a "Tasks" group under it. Leaf
    ''' nodes carry their Action or Task in Tag, which UpdatePreviewEmail uses to choose what to
    ''' render.
    ''' </summary>
    Private Sub PopulatePreviewTree()

        Try

            ' prevent screen update while re-populating the tree
            tvwPreviewTree.BeginUpdate()
            ' A full rebuild each time keeps the tree in step with the recipient ids, which add
            ' and remove change.
            tvwPreviewTree.Nodes.Clear()

            For Each actionTaskPerson As Messaging.PersonActionTaskNotification In m_ActionNotificationControl.TaskNotifications

                ' Single throws if the person ID has no match or more than one match in
                ' m_HazopData.Persons.
                Dim hazopPerson As Data.Person = (From person As Data.Person In m_HazopData.Persons Select person Where person.ID = actionTaskPerson.PersonID).Single

                ' 'to' node
                ' ---------
                Dim personNode As New TreeNode(Translation.TranslateText("To:") & " " & hazopPerson.Label)
                tvwPreviewTree.Nodes.Add(personNode)

                ' The Actions group and the additional-recipients subtree appear only for people
                ' who have at least one action.
                If actionTaskPerson.ActionIDs.Count > 0 Then

                    ' 'Actions' node
                    ' -------------
                    Dim actionsNode As New TreeNode(Translation.TranslateText("Actions"))
                    personNode.Nodes.Add(actionsNode)
                    For Each actionID As Guid In actionTaskPerson.ActionIDs
                        ' The action is stored in Tag so the preview can later build its
                        ' notification from the action's ID.
                        Dim action As Data.Action = (From a As Data.Action In m_HazopData.Actions Select a Where a.ID = actionID).Single
                        Dim actionNode As New TreeNode(action.Name)
                        actionNode.Tag = action
                        actionsNode.Nodes.Add(actionNode)
                    Next
                    actionsNode.Expand()

                    ' 'Additional Recipients' node
                    ' ----------------------------
                    ' get additional recipients
                    Dim additionalRecipients As List(Of Messaging.Recipient) = NotificationHelper.BuildAllRecipients(m_HazopData, m_ActionNotificationControl.ToRecipientIds, m_ActionNotificationControl.CcRecipientIds, m_ActionNotificationControl.BccRecipientIds)

                    ' only add 'Additional Recipients' node if there are additional recipients
                    If additionalRecipients.Count > 0 Then

                        ' create node
                        Dim additionalRecipientsNode As New TreeNode(Translation.TranslateText("Additional Recipients"))

                        ' get additional recipients' labels
                        Dim recipientNames As New List(Of String)
                        ' 'to' recipients
                        For Each recipient As Messaging.Recipient In (From r As Messaging.Recipient In additionalRecipients Where r.Type = Messaging.Recipient.TypeOptions.ToRecipient Select r)
                            ' Names are listed in a fixed order: all To names first, then Cc, then
                            ' Bcc, each group in the order the helper returned them.
                            recipientNames.Add(Translation.TranslateText("To:") & " " & recipient.Person.Label)
                        Next
                        ' 'cc' recipients
                        For Each recipient As Messaging.Recipient In (From r As Messaging.Recipient In additionalRecipients Where r.Type = Messaging.Recipient.TypeOptions.CcRecipient Select r)
                            recipientNames.Add(Translation.TranslateText("Cc:") & " " & recipient.Person.Label)
                        Next
                        ' 'bcc' recipients
                        For Each recipient As Messaging.Recipient In (From r As Messaging.Recipient In additionalRecipients Where r.Type = Messaging.Recipient.TypeOptions.BccRecipient Select r)
                            recipientNames.Add(Translation.TranslateText("Bcc:") & " " & recipient.Person.Label)
                        Next

                        ' add additional recipient nodes
                        For Each recipientName As String In recipientNames
                            Dim additionalRecipientNode As New TreeNode(recipientName)
                            additionalRecipientsNode.Nodes.Add(additionalRecipientNode)
                        Next

                        ' add additional recipients node
                        actionsNode.Nodes.Add(additionalRecipientsNode)
                        ' The recipients group starts collapsed, but its parent Actions group is
                        ' expanded.
                        additionalRecipientsNode.Collapse()

                    End If

                End If

                ' A Tasks group is added only when the person has tasks; task nodes get no
                ' additional-recipients subtree.
                If actionTaskPerson.TaskIDs.Count > 0 Then

                    ' 'Tasks' node
                    ' ------------
                    Dim tasksNode As New TreeNode(Translation.TranslateText("Tasks"))
                    personNode.Nodes.Add(tasksNode)
                    For Each taskID As Guid In actionTaskPerson.TaskIDs
                        Dim task As Data.Task = (From t As Data.Task In m_HazopData.Tasks Select t Where t.ID = taskID).Single
                        Dim taskNode As New TreeNode(task.Name)
                        taskNode.Tag = task
                        tasksNode.Nodes.Add(taskNode)
                    Next

                End If

                ' Each person node is expanded so its groups are visible without clicking.
                personNode.Expand()

            Next

        Finally
            ' safe cleanup
            ' ------------
            tvwPreviewTree.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Renders the subject and body for the notification behind the node's Tag, in the currently
    ''' selected format. A Nothing node, a node without a Tag, or a Tag of any other type clears and
    ''' disables the preview.
    ''' </summary>
    Private Sub UpdatePreviewEmail(ByVal treeNode As TreeNode)

        ' get the selected item from the tree node
        Dim itemSelected As Object = Nothing
        If treeNode IsNot Nothing AndAlso treeNode.Tag IsNot Nothing Then
            itemSelected = treeNode.Tag
        End If

        ' update preview email if we've selected an action or task
        If itemSelected IsNot Nothing Then

            ' The type is tested on Tag because only action and task leaf nodes store an object
            ' there.
            If TypeOf treeNode.Tag Is Data.Action Then

                ' enable control
                ctlEmailPreview.Enabled = True

                Dim actionNotification As New Messaging.ActionNotification(New Messaging.ActionNotificationXSLTPaths, m_HazopData, CType(itemSelected, Data.Action).ID)
                ' set control's subject and body
                ctlEmailPreview.Subject = actionNotification.GetSubject
                ctlEmailPreview.Body = actionNotification.GetBody(rdbHTML.Checked)

            ElseIf TypeOf treeNode.Tag Is Data.Task Then

                ' enable control
                ctlEmailPreview.Enabled = True

                Dim taskNotification As New Messaging.TaskNotification(New Messaging.TaskNotificationXSLTPaths, m_HazopData, CType(itemSelected, Data.Task).ID)
                ' set control's subject and body
                ctlEmailPreview.Subject = taskNotification.GetSubject
                ctlEmailPreview.Body = taskNotification.GetBody(rdbHTML.Checked)

            Else

                ' A Tag of an unexpected type is handled the same way as having no Tag.
                ctlEmailPreview.Subject = ""
                ctlEmailPreview.Body = ""
                ' disable control
                ctlEmailPreview.Enabled = False

            End If

        Else

            ctlEmailPreview.Subject = ""
            ctlEmailPreview.Body = ""
            ' disable control
            ctlEmailPreview.Enabled = False

        End If

    End Sub

#End Region
#Region " PopulateRecipientsList "

    ''' <summary>
    ''' Primary recipients come first, one row per notification entry, in that list's order.
    ''' Additional recipients follow, sorted by first name. A person can appear both as a primary
    ''' row and as additional rows.
    ''' </summary>
    Private Sub PopulateRecipientsList()

        ' clear list
        lvwRecipients.Items.Clear()

        ' primary recipients
        For Each actionTaskPerson As Messaging.PersonActionTaskNotification In m_ActionNotificationControl.TaskNotifications

            ' Single throws if the person ID has no single match.
            Dim person As Data.Person = (From p As Data.Person In m_HazopData.Persons Select p Where p.ID = actionTaskPerson.PersonID).Single

            With lvwRecipients
                Dim item As New System.Windows.Forms.ListViewItem(person.Label)
                item.SubItems.Add(Translation.TranslateText("To"))
                item.SubItems.Add(Translation.TranslateText("Standard"))
                item.SubItems.Add(person.EMail)
                ' UpdateControls2 and RemoveRecipients both depend on this Nothing marker.
                item.Tag = Nothing ' to indicate a primary recipient
                .Items.Add(item)
            End With

        Next

        ' additional recipients
        Dim additionalRecipients As New List(Of Messaging.Recipient)
        ' The To, Cc and Bcc lists are merged into one list so they can be sorted together by
        ' first name.
        additionalRecipients.AddRange(NotificationHelper.BuildRecipients(m_HazopData, m_ActionNotificationControl.ToRecipientIds, Messaging.Recipient.TypeOptions.ToRecipient))
        additionalRecipients.AddRange(NotificationHelper.BuildRecipients(m_HazopData, m_ActionNotificationControl.CcRecipientIds, Messaging.Recipient.TypeOptions.CcRecipient))
        additionalRecipients.AddRange(NotificationHelper.BuildRecipients(m_HazopData, m_ActionNotificationControl.BccRecipientIds, Messaging.Recipient.TypeOptions.BccRecipient))

        ' sort by first name
        For Each recipient As Messaging.Recipient In (From r As Messaging.Recipient In additionalRecipients Select r Order By r.Person.FirstName)
            ' Each additional row shows the recipient type as text and its person's address, next
            ' to the "Additional" label.
            With lvwRecipients
                Dim item As New System.Windows.Forms.ListViewItem(recipient.Person.Label)
                item.SubItems.Add(recipient.TypeAsText)
                item.SubItems.Add(Translation.TranslateText("Additional"))
                item.SubItems.Add(recipient.Person.EMail)
                ' The Recipient object is stored in Tag so RemoveRecipients knows both its type
                ' and its person ID.
                item.Tag = recipient
                .Items.Add(item)
            End With
        Next

    End Sub

#End Region
#Region " AddRecipients/Remove Recipients "

    ''' <summary>
    ''' Merges the people picked in the selection dialog into the three id lists, then rebuilds the
    ''' list. Nothing changes if the dialog is cancelled.
    ''' </summary>
    Private Sub AddRecipients()

        ' show add recipient dialog
        Dim formSelectRecipients As New FormSelectEmailRecipients(m_HazopData)
        If formSelectRecipients.ShowDialog = DialogResult.OK Then

            ' add new recipients to appropriate collections
            m_ActionNotificationControl.ToRecipientIds = m_ActionNotificationControl.ToRecipientIds.Union(formSelectRecipients.ToPersonIds).ToList
            m_ActionNotificationControl.CcRecipientIds = m_ActionNotificationControl.CcRecipientIds.Union(formSelectRecipients.CcPersonIds).ToList
            m_ActionNotificationControl.BccRecipientIds = m_ActionNotificationControl.BccRecipientIds.Union(formSelectRecipients.BccPersonIds).ToList

            ' populate recipient list
            PopulateRecipientsList()

        End If

    End Sub

    ''' <summary>
    ''' Precondition: the first selected row has a Recipient in its Tag. Rows with a Nothing Tag
    ''' would make recipient Nothing here.
    ''' </summary>
    Private Sub RemoveRecipients()

        Dim recipient As Messaging.Recipient = CType(lvwRecipients.SelectedItems(0).Tag, Messaging.Recipient)

        ' remove from appropriate collection
        Select Case recipient.Type
            Case Messaging.Recipient.TypeOptions.ToRecipient
                ' Only the id list that matches the row's type is changed; the person stays in any
                ' other list.
                m_ActionNotificationControl.ToRecipientIds.Remove(recipient.Person.ID)
            Case Messaging.Recipient.TypeOptions.CcRecipient
                m_ActionNotificationControl.CcRecipientIds.Remove(recipient.Person.ID)
            Case Messaging.Recipient.TypeOptions.BccRecipient
                m_ActionNotificationControl.BccRecipientIds.Remove(recipient.Person.ID)
        End Select

        ' repopulate list
        PopulateRecipientsList()

    End Sub

#End Region
#Region " GetValidStandardRecipients "

    ''' <summary>
    ''' Collects one message per primary recipient whose address fails validation, adds the helper's
    ''' messages for the additional recipients, and reports them all in a single message box.
    ''' </summary>
    Private Function GetValidStandardRecipients() As Boolean

        Dim invalidEmailMessages As New List(Of String)

        ' get invalid emails for primary recipients
        For Each actionTaskPerson As Messaging.PersonActionTaskNotification In m_ActionNotificationControl.TaskNotifications

            Dim person As Data.Person = (From p As Data.Person In m_HazopData.Persons Select p Where p.ID = actionTaskPerson.PersonID).Single

            ' add a error message for this person if they do not have a valid email address
            If Not Messaging.EMailAddress.IsValidEmailAddress(person.EMail) Then
                ' Each entry reads as the person's label, the translated "email address:" text,
                ' then the address in single quotes.
                invalidEmailMessages.Add(person.Label & ", " & Translation.TranslateText("email address:") & " '" & person.EMail & "'")
            End If

        Next

        ' get invalid additional recipients
        invalidEmailMessages = invalidEmailMessages.Union(NotificationHelper.FindInvalidEmailAddresses(m_HazopData, m_ActionNotificationControl.ToRecipientIds, m_ActionNotificationControl.CcRecipientIds, m_ActionNotificationControl.BccRecipientIds)).ToList

        ' if invalid email addresses found, show error message
        If invalidEmailMessages.Count > 0 Then

            AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("The following personnel have invalid email addresses:") & vbCrLf & vbCrLf & _
                                                                      AppUtilities.JoinLines(invalidEmailMessages) & vbCrLf & vbCrLf & _
                                                                      Translation.TranslateText("these must be corrected before you can send emails."))

            ' Returning False stops SendEmails before any message is built, so a single bad
            ' address blocks the whole send.
            Return False

        End If

        ' Reached only when neither the primary nor the additional recipients produced an error
        ' message.
        Return True

    End Function

#End Region

End Class
