''' <summary>
''' Edits a single SMTP provider settings object in a settings page. Apply keeps the object it is
''' given and fills the server, port, timeout and the three yes/no radio pairs from it.
''' SaveSettings, which also serves as the IsComplete check, writes the control values back into
''' that same object and validates the port and timeout, showing a message and returning False when
''' a value is out of range. Apply must run before SaveSettings, because the field is assigned only
''' in Apply. Changes to the default-port and SSL radio buttons run UpdateControls, which also
''' serves as Finish, to enable or disable the dependent controls.
''' </summary>
Public Class ControlMessagingSetupSMTP
    Implements IStatusReporter, ISmtpSettingsApplier


    Private smtpproviderSettings As Messaging.SMTPProviderSettings

#Region "Constructor"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)

        lblHelp.Text = Translation.TranslateText("Enter the address of your SMTP server.") &
            vbNewLine & vbNewLine &
            Translation.TranslateText("If you are using a self-signed SSL certificate for your SMTP server then you will need to set 'Ignore certificate errors' to true.")

        AddHandler rdbDefaultPortTrue.CheckedChanged, AddressOf ValueChanged
        AddHandler rdbDefaultPortFalse.CheckedChanged, AddressOf ValueChanged
        AddHandler rdbUseSSLTrue.CheckedChanged, AddressOf ValueChanged
        AddHandler rdbUseSSLFalse.CheckedChanged, AddressOf ValueChanged

    End Sub
#End Region

    Public Sub Apply(generalSettings As Messaging.GeneralProviderSettings, settings As Messaging.SMTPProviderSettings) Implements ISmtpSettingsApplier.Apply

        ' SaveSettings reads and writes through this field, so it stays Nothing until Apply has
        ' run.
        smtpproviderSettings = settings

        txtSMTPServer.Text = smtpproviderSettings.Server
        txtPort.Text = CStr(smtpproviderSettings.Port)
        ' Setting Checked raises the CheckedChanged handlers added in the constructor, so
        ' UpdateControls brings the enabled states into line with the loaded values.
        If smtpproviderSettings.UseDefaultPort Then
            rdbDefaultPortTrue.Checked = True
        Else
            rdbDefaultPortFalse.Checked = True
        End If
        txtTimeout.Text = smtpproviderSettings.Timeout.ToString()
        If smtpproviderSettings.UseSSL Then
            rdbUseSSLTrue.Checked = True
        Else
            rdbUseSSLFalse.Checked = True
        End If
        If smtpproviderSettings.IgnoreCertificateErrors Then
            rdbIgnoreTrue.Checked = True
        Else
            rdbIgnoreFalse.Checked = True
        End If

    End Sub

    Public Function SaveSettings() As Boolean Implements ISmtpSettingsApplier.SaveSettings, IStatusReporter.IsComplete

        Dim Help As String = ""


        ' Server and UseDefaultPort are written before any validation, so a failed check still
        ' leaves them changed while UseSSL and IgnoreCertificateErrors keep their old values.
        smtpproviderSettings.Server = txtSMTPServer.Text
        smtpproviderSettings.UseDefaultPort = rdbDefaultPortTrue.Checked
        ' With the default port chosen, the port text is not checked and Port keeps its previous
        ' value. A custom port of "0" fails the 1 to 65535 range and jumps to PageError.
        If Not smtpproviderSettings.UseDefaultPort Then _
           If Not AppUtilities.ValidateIntegerRange(txtPort.Text, 1, 65535, Translation.TranslateText("Port"), Help, smtpproviderSettings.Port) Then GoTo PageError

        ' A timeout of 0 passes, but a negative or non-numeric entry fails.
        If Not AppUtilities.ValidateIntegerRange(txtTimeout.Text, 0, Int32.MaxValue, Translation.TranslateText("Timeout"), Help, smtpproviderSettings.Timeout) Then GoTo PageError
        smtpproviderSettings.UseSSL = rdbUseSSLTrue.Checked
        smtpproviderSettings.IgnoreCertificateErrors = rdbIgnoreTrue.Checked
        Return True

' Reached only from a failed range check: the message is shown, owned by this control, and the
' page reports itself as not complete.
PageError:
        AppUtilities.ShowOwnedMessage(Me, Help)
        Return False

    End Function

#Region "Methods to avoid crash"

    ''' <summary>
    ''' Catches any exception from UpdateControls inside the event handler and shows it in a dialog
    ''' rather than letting it propagate.
    ''' </summary>
    Private Sub ValueChanged(sender As System.Object, e As System.EventArgs)
        Try
            UpdateControls()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

#End Region

    Private Sub UpdateControls() Implements IStatusReporter.Finish


        'enable/disable the port textbox
        If rdbDefaultPortTrue.Checked Then
            lblPort.Enabled = False
            txtPort.Enabled = False
        Else
            lblPort.Enabled = True
            txtPort.Enabled = True
        End If

        'enable/disable the ignore radio buttons
        If rdbUseSSLTrue.Checked Then
            rdbIgnoreFalse.Enabled = True
            rdbIgnoreTrue.Enabled = True
            lblIgnore.Enabled = True
        Else
            rdbIgnoreFalse.Enabled = False
            rdbIgnoreTrue.Enabled = False
            lblIgnore.Enabled = False
        End If


    End Sub

End Class
