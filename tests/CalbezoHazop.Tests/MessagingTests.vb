Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Xml.Serialization
Imports Calbezo.Hazop
Imports Calbezo.Hazop.Messaging

Public Class MessagingTests

    ''' <summary>
    ''' A minimal SMTP server on 127.0.0.1 that accepts every message and keeps envelope and data.
    ''' </summary>
    Private Class SmtpSink
        Implements IDisposable

        Public Class Mail
            Public Property From As String
            Public Property Recipients As New List(Of String)
            Public Property Data As String
        End Class

        Private ReadOnly _listener As New TcpListener(IPAddress.Loopback, 0)
        Public ReadOnly Mails As New List(Of Mail)

        Public Sub New()
            _listener.Start()
            Dim thread As New Thread(AddressOf Serve) With {.IsBackground = True}
            thread.Start()
        End Sub

        Public ReadOnly Property Port As Integer
            Get
                Return CType(_listener.LocalEndpoint, IPEndPoint).Port
            End Get
        End Property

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
                            Dim command As String = line.ToUpperInvariant()
                            If command.StartsWith("MAIL FROM:") Then
                                mail = New Mail With {.From = line.Substring(10).Trim(" "c, "<"c, ">"c)}
                            ElseIf command.StartsWith("RCPT TO:") Then
                                mail.Recipients.Add(line.Substring(8).Trim(" "c, "<"c, ">"c))
                            ElseIf command = "DATA" Then
                                writer.WriteLine("354 end with .")
                                Dim data As New StringBuilder
                                Dim dataLine As String = reader.ReadLine()
                                Do Until dataLine Is Nothing OrElse dataLine = "."
                                    data.AppendLine(dataLine)
                                    dataLine = reader.ReadLine()
                                Loop
                                mail.Data = data.ToString()
                                SyncLock Mails
                                    Mails.Add(mail)
                                End SyncLock
                            ElseIf command = "QUIT" Then
                                writer.WriteLine("221 bye")
                                Exit Do
                            End If
                            writer.WriteLine("250 OK")
                        Loop
                    End Using
                Loop
            Catch ex As SocketException
            Catch ex As ObjectDisposedException
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _listener.Stop()
        End Sub
    End Class

    ''' <summary>
    ''' The shipped templates under data/My Documents/Messaging, found upwards from the test folder.
    ''' </summary>
    Private Class ShippedXsltPaths
        Implements INotificationXSLTPaths

        Private ReadOnly _prefix As String

        Public Sub New(ByVal kind As String)
            Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
            Do Until Directory.Exists(Path.Combine(folder, "data", "My Documents", "Messaging"))
                folder = Path.GetDirectoryName(folder.TrimEnd(Path.DirectorySeparatorChar))
            Loop
            _prefix = Path.Combine(folder, "data", "My Documents", "Messaging", kind & "Notification")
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

    Private Shared Function NewPerson(ByVal first As String, ByVal email As String) As Data.Person
        Dim person As New Data.Person()
        person.FirstName = first
        person.Lastname = "Tester"
        person.EMail = email
        Return person
    End Function

    Private Shared Function SmtpSettings(ByVal port As Integer) As Settings
        Dim settings As New Settings()
        settings.General.Sender = "hazop@example.org"
        settings.SMTP.Server = "127.0.0.1"
        settings.SMTP.UseDefaultPort = False
        settings.SMTP.Port = port
        settings.SMTP.Timeout = 10000
        Return settings
    End Function

    Private Shared Function WaitForMails(ByVal sink As SmtpSink, ByVal count As Integer) As List(Of SmtpSink.Mail)
        For i As Integer = 1 To 50
            SyncLock sink.Mails
                If sink.Mails.Count >= count Then Return sink.Mails.ToList()
            End SyncLock
            Thread.Sleep(100)
        Next
        Return sink.Mails.ToList()
    End Function

    <Fact>
    Public Sub ActionNotificationIsSentToTheResponsiblePersonWithCopies()
        Dim hazop As New Data.Hazop()
        Dim owner As Data.Person = NewPerson("Olive", "olive@example.org")
        Dim manager As Data.Person = NewPerson("Max", "max@example.org")
        hazop.Persons.Add(owner)
        hazop.Persons.Add(manager)
        Dim action As New Data.Action("Fit a relief valve")
        action.ResponsiblePersonID = owner.ID
        hazop.Actions.Add(action)

        Using sink As New SmtpSink()
            Dim settings As Settings = SmtpSettings(sink.Port)
            Dim notification As New ActionNotification(New ShippedXsltPaths("Action"), hazop, action.ID)
            Dim mail As New EMailMessage()
            mail.Subject = notification.GetSubject()
            mail.Body = notification.GetBody(False)
            mail.Format = EMailMessage.FormatOptions.Text
            mail.From = New EMailAddress(settings.General.Sender)
            mail.AddRecipient(Recipient.TypeOptions.ToRecipient, New EMailAddress(owner.EMail))
            NotificationHelper.AddRecipientsToMessage(mail, hazop, New List(Of Guid), New List(Of Guid) From {manager.ID}, New List(Of Guid))

            EmailProviderFactory.CreateEmailProvider(settings).Send(mail, False)

            Dim received As SmtpSink.Mail = WaitForMails(sink, 1).Single()
            Assert.Equal("hazop@example.org", received.From)
            Assert.Equal({"olive@example.org", "max@example.org"}, received.Recipients.ToArray())
            Assert.Contains("Subject: Hazop+ action notification: Fit a relief valve", received.Data)
            Assert.Contains("Responsible person: Olive Tester", received.Data)
        End Using
    End Sub

    <Fact>
    Public Sub TaskNotificationHtmlBodyNamesTaskAndAction()
        Dim hazop As New Data.Hazop()
        Dim owner As Data.Person = NewPerson("Tia", "tia@example.org")
        hazop.Persons.Add(owner)
        Dim action As New Data.Action("Review alarms")
        hazop.Actions.Add(action)
        Dim task As New Data.Task(action.ID, "Check trip settings")
        task.ResponsiblePersonID = owner.ID
        hazop.Tasks.Add(task)

        Dim notification As New TaskNotification(New ShippedXsltPaths("Task"), hazop, task.ID)

        Assert.Equal("Hazop+ task notification: Check trip settings", notification.GetSubject())
        Dim html As String = notification.GetBody(True)
        Assert.Contains("<td>Check trip settings</td>", html)
        Assert.Contains("<td>Review alarms</td>", html)
    End Sub

    <Fact>
    Public Sub ReportNotificationCarriesAttachments()
        Dim notification As New ReportNotification(New ShippedXsltPaths("Report"))
        notification.Reports.Add(New Report With {.Name = "Action list.haz-repx", .Category = "Actions"})
        notification.Reports.Add(New Report With {.Name = "Node list.haz-repx", .Category = "Nodes"})
        Assert.Contains("Actions: Action list.haz-repx" & vbLf & "Nodes: Node list.haz-repx" & vbLf, notification.GetBody(False))

        Using sink As New SmtpSink()
            Dim mail As New EMailMessage()
            mail.Subject = notification.GetSubject()
            mail.Body = notification.GetBody(False)
            mail.Format = EMailMessage.FormatOptions.Text
            mail.From = New EMailAddress("hazop@example.org")
            mail.AddRecipient(Recipient.TypeOptions.BccRecipient, New EMailAddress("boss@example.org"))
            mail.Attachments.Add(New Attachment("Action list.pdf", Encoding.ASCII.GetBytes("%PDF-1.4")))

            EmailProviderFactory.CreateEmailProvider(SmtpSettings(sink.Port)).Send(mail, False)

            Dim received As SmtpSink.Mail = WaitForMails(sink, 1).Single()
            Assert.Equal({"boss@example.org"}, received.Recipients.ToArray())
            Assert.Contains("Subject: Hazop+ report notification: Action list.haz-repx, Node list.haz-repx", received.Data)
            Assert.DoesNotContain("boss@example.org", received.Data)
            Assert.Contains("Action list.pdf", received.Data)
        End Using
    End Sub

    <Fact>
    Public Sub ExchangeProviderDeliversAndSavesASentCopy()
        Dim sentItems As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Microsoft.Exchange.WebServices.Data.ExchangeService.SentItemsFolder = sentItems
        Using sink As New SmtpSink()
            Dim settings As New Settings()
            settings.General.ProviderType = GeneralProviderSettings.ProviderTypeOptions.Exchange
            settings.Exchange.AutoDiscover = False
            settings.Exchange.Server = "127.0.0.1:" & sink.Port
            Dim mail As New EMailMessage()
            mail.Subject = "Validation"
            mail.From = New EMailAddress("hazop@example.org")
            mail.AddRecipient(Recipient.TypeOptions.ToRecipient, New EMailAddress("me@example.org"))

            EmailProviderFactory.CreateEmailProvider(settings).Send(mail, True)

            Assert.Equal({"me@example.org"}, WaitForMails(sink, 1).Single().Recipients.ToArray())
            Assert.Single(Directory.GetFiles(sentItems, "*.eml"))
        End Using
        Directory.Delete(sentItems, True)
    End Sub

    <Fact>
    Public Sub WizardPagesStoreValidEntries()
        Dim general As New GeneralProviderSettings()
        Dim typePage As New ControlMessagingSetupType()
        typePage.Apply(general)
        typePage.rdbExchange.Checked = True
        typePage.txtSender.Text = "sender@example.org"
        Assert.True(CType(typePage, IStatusReporter).IsComplete())
        Assert.Equal(GeneralProviderSettings.ProviderTypeOptions.Exchange, general.ProviderType)
        Assert.Equal("sender@example.org", general.Sender)

        Dim smtp As New SMTPProviderSettings()
        Dim smtpPage As New ControlMessagingSetupSMTP()
        smtpPage.Apply(general, smtp)
        smtpPage.txtSMTPServer.Text = "127.0.0.1"
        smtpPage.rdbDefaultPortFalse.Checked = True
        smtpPage.txtPort.Text = "2525"
        Assert.True(CType(smtpPage, IStatusReporter).IsComplete())
        Assert.Equal(2525, smtp.Port)
        Assert.False(smtp.UseDefaultPort)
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
