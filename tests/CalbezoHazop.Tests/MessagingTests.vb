Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports Calbezo.Hazop
Imports Calbezo.Hazop.Messaging

Public Class MessagingTests

    ''' <summary>
    ''' A minimal SMTP server on 127.0.0.1 that accepts every message and keeps envelope and data.
    ''' </summary>
    Friend Class SmtpSink
        Implements IDisposable

        ''' <summary>
        ''' From and Recipients come from the envelope commands. Data holds every line between DATA
        ''' and the lone dot, so message headers such as Subject and attachment filenames end up in
        ''' Data.
        ''' </summary>
        Public Class Mail
            Public Property From As String
            Public Property Recipients As New List(Of String)
            Public Property Data As String
        End Class

        ''' <summary>
        ''' Port 0 lets the operating system choose a free port. Port reads the real number back
        ''' from LocalEndpoint once Start has run, so several sinks never clash.
        ''' </summary>
        Private ReadOnly _listener As New TcpListener(IPAddress.Loopback, 0)
        ''' <summary>
        ''' The server thread writes this list and the test thread reads it, so both sides lock on
        ''' the list itself.
        ''' </summary>
        Public ReadOnly Mails As New List(Of Mail)

        Public Sub New()
            _listener.Start()
            ' The thread is a background thread, so an AcceptTcpClient that is still blocked does
            ' not keep the test process alive.
            Dim thread As New Thread(AddressOf Serve) With {.IsBackground = True}
            thread.Start()
        End Sub

        Public ReadOnly Property Port As Integer
            Get
                Return CType(_listener.LocalEndpoint, IPEndPoint).Port
            End Get
        End Property

        ''' <summary>
        ''' Clients are served one at a time. Each connection gets a greeting, and commands are then
        ''' read line by line until QUIT or until the client closes the stream. Every command not
        ''' handled below, EHLO included, gets "250 OK", and no authentication or TLS is offered.
        ''' </summary>
        Private Sub Serve()
            Try
                Do
                    Using client As TcpClient = _listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream()
                        Dim reader As New StreamReader(stream, Encoding.ASCII)
                        Dim writer As New StreamWriter(stream, Encoding.ASCII) With {.AutoFlush = True, .NewLine = vbCrLf}
                        writer.WriteLine("220 sink")
                        Dim mail As New Mail
                        Do
                            Dim line As String = reader.ReadLine()
                            If line Is Nothing Then Exit Do
                            ' Commands are matched on an upper-cased copy, so any letter case is
                            ' accepted, but addresses are cut from the original line and keep
                            ' their case. For example, "MAIL FROM:<a@b>" gives Substring(10)
                            ' "<a@b>", which Trim reduces to "a@b".
                            Dim command As String = line.ToUpperInvariant()
                            If command.StartsWith("MAIL FROM:") Then
                                ' Each MAIL FROM starts a new Mail, so a second message on the
                                ' same connection does not inherit the first message's recipients.
                                mail = New Mail With {.From = line.Substring(10).Trim(" "c, "<"c, ">"c)}
                            ElseIf command.StartsWith("RCPT TO:") Then
                                mail.Recipients.Add(line.Substring(8).Trim(" "c, "<"c, ">"c))
                            ElseIf command = "DATA" Then
                                writer.WriteLine("354 end with .")
                                Dim data As New StringBuilder
                                Dim dataLine As String = reader.ReadLine()
                                ' The body is read until the line holding a single dot. A
                                ' dot-stuffed line keeps its leading dot, and each line is stored
                                ' with the machine's newline.
                                Do Until dataLine Is Nothing OrElse dataLine = "."
                                    data.AppendLine(dataLine)
                                    dataLine = reader.ReadLine()
                                Loop
                                ' A message is recorded only once its data phase has ended, so
                                ' WaitForMails never sees a half-received message.
                                mail.Data = data.ToString()
                                SyncLock Mails
                                    Mails.Add(mail)
                                End SyncLock
                            ElseIf command = "QUIT" Then
                                writer.WriteLine("221 bye")
                                Exit Do
                            End If
                            ' The reply to the data phase falls through to this line too, which is
                            ' what confirms the message to the client. After QUIT the loop exits
                            ' before this line is reached.
                            writer.WriteLine("250 OK")
                        Loop
                    End Using
                Loop
            Catch ex As SocketException
            Catch ex As ObjectDisposedException
            End Try
        End Sub

        ''' <summary>
        ''' Stopping the listener makes the blocked AcceptTcpClient throw. Serve swallows that
        ''' exception and ends its thread.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            _listener.Stop()
        End Sub
    End Class

    ''' <summary>
    ''' The shipped templates under data/My Documents/Messaging, found upwards from the test folder.
    ''' </summary>
    Private Class ShippedXsltPaths
        Implements INotificationXSLTPaths

        ''' <summary>
        ''' Each path is built by appending a suffix to this prefix. For example, kind "Task" gives
        ''' TaskNotificationSubject.xslt, TaskNotificationBodyText.xslt and
        ''' TaskNotificationBodyHTML.xslt in the shipped Messaging folder.
        ''' </summary>
        Private ReadOnly _prefix As String

        ''' <summary>
        ''' This uses the same upward search from the base directory as the licence tests, here
        ''' looking for data\My Documents\Messaging.
        ''' </summary>
        Public Shared Function Folder() As String
            Dim searched As String = AppDomain.CurrentDomain.BaseDirectory
            Do Until Directory.Exists(Path.Combine(searched, "data", "My Documents", "Messaging"))
                searched = Path.GetDirectoryName(searched.TrimEnd(Path.DirectorySeparatorChar))
            Loop
            Return Path.Combine(searched, "data", "My Documents", "Messaging")
        End Function

        Public Sub New(ByVal kind As String)
            _prefix = Path.Combine(Folder(), kind & "Notification")
        End Sub

        Public ReadOnly Property GetSubjectPath As String Implements INotificationXSLTPaths.GetSubjectPath
            Get
                Return _prefix & "Subject.xslt"
            End Get
        End Property

        Public ReadOnly Property GetBodyTextPath As String Implements INotificationXSLTPaths.GetBodyTextPath
            Get
                Return _prefix & "BodyText.xslt"
            End Get
        End Property

        Public ReadOnly Property GetBodyHTMLPath As String Implements INotificationXSLTPaths.GetBodyHTMLPath
            Get
                Return _prefix & "BodyHTML.xslt"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' These settings point the SMTP provider at the sink on the loopback address, with an explicit
    ''' port in place of the default.
    ''' </summary>
    Private Shared Function SmtpSettings(ByVal port As Integer) As Settings
        Dim settings As New Settings()
        settings.General.Sender = "hazop@example.org"
        settings.SMTP.Server = "127.0.0.1"
        settings.SMTP.UseDefaultPort = False
        settings.SMTP.Port = port
        settings.SMTP.Timeout = 10000
        Return settings
    End Function

    ''' <summary>
    ''' Polls up to 100 times with a 100 ms sleep, about ten seconds in all, and pumps messages on
    ''' each pass so that a send started from the UI can finish. It returns as soon as count mails
    ''' have arrived. Otherwise it returns quietly and leaves the caller's assertion to fail.
    ''' </summary>
    Private Shared Sub WaitForMails(ByVal sink As SmtpSink, ByVal count As Integer)
        For i As Integer = 1 To 100
            Application.DoEvents()
            SyncLock sink.Mails
                If sink.Mails.Count >= count Then Return
            End SyncLock
            Thread.Sleep(100)
        Next
    End Sub

    ''' <summary>
    ''' Runs work on its own UI thread, where a timer closes every dialog the program raises and
    ''' keeps its text; the question whether the validation message arrived is answered Yes.
    ''' </summary>
    Private Shared Function OnUiThread(ByVal work As Action) As List(Of String)
        ' Any exception from work is caught on the worker thread and rethrown on the calling
        ' thread, so a failing assertion inside work fails the test. The original exception is
        ' kept as the InnerException.
        Dim failure As Exception = Nothing
        Dim dialogs As New List(Of String)
        Dim thread As New Thread(
            Sub()
                ' A Windows Forms timer ticks through the thread's message loop. It therefore
                ' fires only while work is pumping messages, such as inside a modal dialog's own
                ' loop or during the DoEvents calls in WaitForMails.
                Dim dismisser As New System.Windows.Forms.Timer With {.Interval = 300}
                AddHandler dismisser.Tick, Sub() CloseDialogs(dialogs)
                dismisser.Start()
                Try
                    work()
                Catch ex As Exception
                    failure = ex
                Finally
                    dismisser.Dispose()
                End Try
            End Sub)
        ' Windows Forms and its modal dialogs need a single-threaded apartment.
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        ' Join makes the dialogs list and failure safe to read here, because nothing writes to
        ' them after the thread ends.
        thread.Join()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        Return dialogs
    End Function

    Private Shared Sub CloseDialogs(ByVal dialogs As List(Of String))
        ' OpenForms is copied to an array first, because closing a form while enumerating the live
        ' collection would change it.
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            ' Captures modal forms and any form whose type is named MessageBoxForm. The captured
            ' text is every private String field of the form joined with spaces. Only text
            ' containing "received successfully" is answered Yes; every other dialog is cancelled.
            If dialog.Modal OrElse dialog.GetType().Name = "MessageBoxForm" Then
                Dim text As String = String.Join(" ", From field In dialog.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
                                                      Where field.FieldType Is GetType(String) Select CStr(field.GetValue(dialog)))
                dialogs.Add(text)
                dialog.DialogResult = If(text.Contains("received successfully"), DialogResult.Yes, DialogResult.Cancel)
                dialog.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads a private instance field by name. An unknown name makes GetField return Nothing, and
    ''' the following GetValue call then throws.
    ''' </summary>
    Private Shared Function GetField(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    ''' <summary>
    ''' Calls the protected OnClick through reflection, so the link's Click handlers run without any
    ''' mouse input.
    ''' </summary>
    Private Shared Sub ClickLink(ByVal link As Control)
        link.GetType().GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(link, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' The main form with a new project holding Olive (responsible for one action) and Max, the
    ''' messaging settings pointed at the sink and the shipped templates, and the Messaging item open.
    ''' </summary>
    Private Shared Function OpenMessaging(ByVal sink As SmtpSink, ByVal oliveEMail As String) As ControlMessaging
        ' Uses the default My.Forms instance, so CloseMain later closes this same form. A new
        ' project is created through the menu, and the project is then fetched from the private
        ' ActiveHazop field. The first person gets the address under test and is responsible for
        ' the only action; the second person, at index 1, is the one later added as copy or
        ' blind-copy recipient.
        Dim main As FormMain = Global.Calbezo.Hazop.My.MyProject.Forms.FormMain
        main.Show()
        Application.DoEvents()
        main.mnuHazopFileNewProject.PerformClick()
        Dim hazop = CType(GetField(main, "ActiveHazop"), Data.Hazop)
        Dim olive As New Data.Person() With {.FirstName = "Olive", .Lastname = "Tester", .EMail = oliveEMail}
        hazop.Persons.Add(olive)
        hazop.Persons.Add(New Data.Person() With {.FirstName = "Max", .Lastname = "Tester", .EMail = "max@example.org"})
        hazop.Actions.Add(New Data.Action("Fit a relief valve") With {.ResponsiblePersonID = olive.ID})
        With AppUserSettings.InstanceSettings
            ' The three current values are saved in this order, and CloseMain restores them by the
            ' same indexes, so the two lists must stay in step.
            _saved = { .DirectoryMode, .DirectoryMessaging, .MessagingSettings}
            .DirectoryMode = UserSettings.DirectoryModeOptions.Separate
            .DirectoryMessaging = ShippedXsltPaths.Folder()
            .MessagingSettings = SmtpSettings(sink.Port)
            .MessagingSettings.RunSetupWizard = False
        End With
        ' Selecting the Messaging item is expected to place a ControlMessaging first in
        ' pnlControls; if it does not, the cast throws.
        main.olbControl.SelectedIndex = FormMain.OutlookBarMode.Messaging
        Return CType(main.pnlControls.Controls(0), ControlMessaging)
    End Function

    ''' <summary>
    ''' This is shared between OpenMessaging and CloseMain, so CloseMain must only run after
    ''' OpenMessaging has filled it.
    ''' </summary>
    Private Shared _saved As Object()

    ''' <summary>
    ''' Puts back the user settings OpenMessaging changed, then closes the main form (which saves them).
    ''' </summary>
    Private Shared Sub CloseMain()
        ' Settings are restored before Close, so the restored values, not the test values, are
        ' what the closing form saves.
        With AppUserSettings.InstanceSettings
            .DirectoryMode = CType(_saved(0), UserSettings.DirectoryModeOptions)
            .DirectoryMessaging = CStr(_saved(1))
            .MessagingSettings = CType(_saved(2), Settings)
        End With
        Global.Calbezo.Hazop.My.MyProject.Forms.FormMain.Close()
    End Sub

    ''' <summary>
    ''' Selects Olive's action, adds Max as the given kind of recipient and goes to the delivery page.
    ''' </summary>
    Private Shared Function ActionDelivery(ByVal messaging As ControlMessaging) As ControlMessagingActionsDelivery
        ' Index 1 opens the actions page. Only the first list item, the single action added in
        ' OpenMessaging, is checked. After the Next link, the delivery page is the first control
        ' in pnlPanel.
        messaging.olbControl.SelectedIndex = 1
        Dim actions = CType(messaging.pnlControls.Controls(0), ControlMessagingActions)
        CType(actions.pnlPanel.Controls(0), ControlMessagingActionsSelect).lvwList.Items(0).Checked = True
        ClickLink(actions.lnkNext)
        Return CType(actions.pnlPanel.Controls(0), ControlMessagingActionsDelivery)
    End Function

    <Fact>
    Public Sub SetupWizardValidatesByATestMessageAndKeepsTheSettings()
        Using sink As New SmtpSink()
            ' The wizard edits this object in place, which is why the assertions after the UI
            ' thread ends can read the entered values from it.
            Dim settings As New Settings()
            settings.SMTP.IgnoreCertificateErrors = True
            OnUiThread(
                Sub()
                    Using wizard As New FormMessagingSetupWizard(settings)
                        wizard.Show()
                        CType(wizard.pnlPanel.Controls(0), ControlMessagingSetupType).txtSender.Text = "hazop@example.org"
                        ' The first Next leaves the type page with a sender filled in. The second
                        ' passes the credentials page unchanged. The SMTP page then gets the
                        ' loopback server and the sink's port, with the default port turned off.
                        wizard.btnNext.PerformClick()
                        Assert.IsType(Of ControlMessagingSetupCredentials)(wizard.pnlPanel.Controls(0))
                        wizard.btnNext.PerformClick()
                        Dim smtpPage = CType(wizard.pnlPanel.Controls(0), ControlMessagingSetupSMTP)
                        smtpPage.txtSMTPServer.Text = "127.0.0.1"
                        smtpPage.rdbDefaultPortFalse.Checked = True
                        smtpPage.txtPort.Text = sink.Port.ToString()
                        wizard.btnNext.PerformClick()
                        Dim finishPage = CType(wizard.pnlPanel.Controls(0), ControlMessagingsSetupFinish)
                        finishPage.txtValidation.Text = "me@example.org"
                        ' Finish stays disabled until validation succeeds. The validation click
                        ' sends a test mail to the address typed in txtValidation, and the dialog
                        ' timer answers its question Yes, which is what enables Finish.
                        Assert.False(wizard.btnFinish.Enabled)
                        finishPage.btnValidateSettings.PerformClick()
                        Assert.True(wizard.btnFinish.Enabled)
                        wizard.btnFinish.PerformClick()
                    End Using
                End Sub)
            ' Exactly one mail must have reached the sink, addressed only to the validation
            ' address.
            Assert.Equal({"me@example.org"}, sink.Mails.Single().Recipients.ToArray())
            Assert.False(settings.RunSetupWizard)
            Assert.Equal(sink.Port, settings.SMTP.Port)
            Assert.Equal("me@example.org", settings.General.ValidationRecipient)
            ' Certificate errors were ignored for that send only, not for later connections.
            Assert.False(ServicePointManager.ServerCertificateValidationCallback(Nothing, Nothing, Nothing, Net.Security.SslPolicyErrors.RemoteCertificateNameMismatch))
        End Using
    End Sub

    <Fact>
    Public Sub ActionNotificationGoesToTheResponsiblePersonWithACopy()
        Using sink As New SmtpSink()
            OnUiThread(
                Sub()
                    Dim messaging As ControlMessaging = OpenMessaging(sink, "olive@example.org")
                    ' The read-receipt flag is set in the settings before the delivery page opens,
                    ' and the two checkbox assertions show that the page takes its defaults from
                    ' those settings.
                    AppUserSettings.InstanceSettings.MessagingSettings.EMailMessage.RequestReadReceipt = True
                    Dim delivery As ControlMessagingActionsDelivery = ActionDelivery(messaging)
                    Assert.True(delivery.chkRequestAReadReceipt.Checked)
                    Assert.False(delivery.chkRequestADeliveryReceipt.Checked)
                    Dim hazop = CType(GetField(delivery, "m_HazopData"), Data.Hazop)
                    ' The second person's ID is added straight to the page's private CC list. The
                    ' recipients are then expected in this order: the responsible person first,
                    ' then the CC person.
                    CType(GetField(delivery, "m_ActionNotificationControl"), NotificationSettings).CcRecipientIds.Add(hazop.Persons(1).ID)
                    ' Plain text is chosen so that the data checks below can match readable lines.
                    delivery.rdbText.Checked = True
                    delivery.btnSend.PerformClick()
                    WaitForMails(sink, 1)
                    ' The main form is closed on the same UI thread that opened it, before the
                    ' thread ends.
                    CloseMain()
                End Sub)
            Dim received As SmtpSink.Mail = sink.Mails.Single()
            Assert.Equal("hazop@example.org", received.From)
            Assert.Equal({"olive@example.org", "max@example.org"}, received.Recipients.ToArray())
            Assert.Contains("Subject: Hazop+ action notification: Fit a relief valve", received.Data)
            Assert.Contains("Responsible person: Olive Tester", received.Data)
        End Using
    End Sub

    <Fact>
    Public Sub ReportNotificationCarriesTheExportedReport()
        Using sink As New SmtpSink()
            OnUiThread(
                Sub()
                    Dim messaging As ControlMessaging = OpenMessaging(sink, "olive@example.org")
                    ' Index 2 opens the reports page. The report is picked by its list text, and
                    ' the second person is added only as a blind copy, so that person must be the
                    ' sole envelope recipient.
                    messaging.olbControl.SelectedIndex = 2
                    Dim reports = CType(messaging.pnlControls.Controls(0), ControlMessagingReports)
                    Dim reportsSelect = CType(reports.pnlPanel.Controls(0), ControlMessagingReportsSelect)
                    reportsSelect.lvwList.Items.Cast(Of ListViewItem)().First(Function(item) item.Text = "Actions.haz-repx").Checked = True
                    Dim hazop = CType(GetField(reportsSelect, "_hazop"), Data.Hazop)
                    CType(GetField(reports, "m_reportNotificationControl"), ReportNotificationControl).BccPersonIds.Add(hazop.Persons(1).ID)
                    ClickLink(reports.lnkNext)
                    Dim delivery = CType(reports.pnlPanel.Controls(0), ControlMessagingReportsDelivery)
                    delivery.rdbText.Checked = True
                    ' Choosing the OpenXML format is expected to attach the exported report as
                    ' Actions.docx.
                    delivery.rdbOpenXML.Checked = True
                    delivery.btnSend.PerformClick()
                    WaitForMails(sink, 1)
                    CloseMain()
                End Sub)
            Dim received As SmtpSink.Mail = sink.Mails.Single()
            Assert.Equal({"max@example.org"}, received.Recipients.ToArray())
            Assert.Contains("Subject: Hazop+ report notification: Actions.haz-repx", received.Data)
            Assert.Contains("filename=Actions.docx", received.Data)
        End Using
    End Sub

    <Fact>
    Public Sub BlankAddressIsRefusedAndNothingIsSent()
        Using sink As New SmtpSink()
            Dim dialogs As List(Of String) = OnUiThread(
                Sub()
                    ' The responsible person has a blank address, so sending must be refused. As
                    ' no mail ever arrives, WaitForMails runs its full ten seconds. The refusal
                    ' dialog's captured text must name the invalid-address problem and the person.
                    ActionDelivery(OpenMessaging(sink, "")).btnSend.PerformClick()
                    WaitForMails(sink, 1)
                    CloseMain()
                End Sub)
            Assert.Empty(sink.Mails)
            Assert.Contains(dialogs, Function(text) text.Contains("The following personnel have invalid email addresses") AndAlso text.Contains("Olive"))
        End Using
    End Sub

    <Fact>
    Public Sub TaskNotificationHtmlBodyNamesTaskPersonAndAction()
        ' Builds the data without any UI. The task is tied to the action by action.ID and to the
        ' person by ResponsiblePersonID. The notification then reads both through the task ID and
        ' the shipped Task templates.
        Dim hazop As New Data.Hazop()
        Dim owner As New Data.Person() With {.FirstName = "Tia", .Lastname = "Tester"}
        hazop.Persons.Add(owner)
        Dim action As New Data.Action("Review alarms")
        hazop.Actions.Add(action)
        hazop.Tasks.Add(New Data.Task(action.ID, "Check trip settings") With {.ResponsiblePersonID = owner.ID})

        Dim notification As New TaskNotification(New ShippedXsltPaths("Task"), hazop, hazop.Tasks(0).ID)

        Assert.Equal("Hazop+ task notification: Check trip settings", notification.GetSubject())
        ' True requests the HTML body, and each value is expected in its own table cell.
        Dim html As String = notification.GetBody(True)
        Assert.Contains("<td>Check trip settings</td>", html)
        Assert.Contains("<td>Tia Tester</td>", html)
        Assert.Contains("<td>Review alarms</td>", html)
    End Sub

    <Fact>
    Public Sub ReportNotificationTextListsOneReportALine()
        Dim notification As New ReportNotification(New ShippedXsltPaths("Report"))
        notification.Reports.Add(New Report With {.Name = "Action list.haz-repx", .Category = "Actions"})
        notification.Reports.Add(New Report With {.Name = "Node list.haz-repx", .Category = "Nodes"})
        ' The text body lists each report as "Category: Name" followed by a line feed. The subject
        ' joins the report names with a comma and a space.
        Assert.Contains("Actions: Action list.haz-repx" & vbLf & "Nodes: Node list.haz-repx" & vbLf, notification.GetBody(False))
        Assert.Equal("Hazop+ report notification: Action list.haz-repx, Node list.haz-repx", notification.GetSubject())
    End Sub

    <Fact>
    Public Sub ExchangeProviderDeliversAndSavesASentCopy()
        ' The Exchange service's static SentItemsFolder is pointed at a unique temp folder, where
        ' exactly one .eml copy is expected after the send.
        Dim sentItems As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Microsoft.Exchange.WebServices.Data.ExchangeService.SentItemsFolder = sentItems
        Using sink As New SmtpSink()
            Dim settings As New Settings()
            settings.General.ProviderType = GeneralProviderSettings.ProviderTypeOptions.Exchange
            settings.Exchange.AutoDiscover = False
            ' AutoDiscover is off and the server is given as the sink's loopback address and port,
            ' so the message must reach the sink.
            settings.Exchange.Server = "127.0.0.1:" & sink.Port
            settings.Exchange.IgnoreCertificateErrors = True
            Dim mail As New EMailMessage()
            mail.Subject = "Validation"
            mail.From = New EMailAddress("hazop@example.org")
            mail.AddRecipient(Recipient.TypeOptions.ToRecipient, New EMailAddress("me@example.org"))

            EmailProviderFactory.CreateEmailProvider(settings).Send(mail, True)

            WaitForMails(sink, 1)
            Assert.Equal({"me@example.org"}, sink.Mails.Single().Recipients.ToArray())
            Assert.Single(Directory.GetFiles(sentItems, "*.eml"))
            ' Certificate errors were ignored for that send only.
            Assert.Null(ServicePointManager.ServerCertificateValidationCallback)
        End Using
        Directory.Delete(sentItems, True)
    End Sub


    <Theory>
    <InlineData(Nothing, False)>
    <InlineData("", False)>
    <InlineData("olive", False)>
    <InlineData("olive@example", False)>
    <InlineData("olive tester@example.org", False)>
    <InlineData("olive@example.org", True)>
    Public Sub EMailAddressValidation(ByVal address As String, ByVal valid As Boolean)
        Assert.Equal(valid, EMailAddress.IsValidEmailAddress(address))
    End Sub

    <Fact>
    Public Sub MessagingSettingsSurviveXmlSerialisation()
        ' Values that differ from the defaults are set in four sections. The two ToString results
        ' are compared, and ReportFormat is also checked on its own after the XML round trip.
        Dim settings As New Settings()
        settings.General.ProviderType = GeneralProviderSettings.ProviderTypeOptions.Exchange
        settings.Exchange.Server = "mail.example.org"
        settings.Credentials.UseDefaultCredentials = False
        settings.EMailMessage.ReportFormat = EMailMessageSettings.ReportFormatOptions.OpenXML
        Dim serializer As New XmlSerializer(GetType(Settings))
        Dim writer As New StringWriter()
        serializer.Serialize(writer, settings)
        Dim copy As Settings = CType(serializer.Deserialize(New StringReader(writer.ToString())), Settings)
        Assert.Equal(settings.ToString(), copy.ToString())
        Assert.Equal(EMailMessageSettings.ReportFormatOptions.OpenXML, copy.EMailMessage.ReportFormat)
    End Sub

End Class
