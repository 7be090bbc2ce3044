' Edits Exchange messaging settings in a form panel. LoadSettings copies a settings object into
' the controls and keeps a reference to it. ValidateSettings checks the inputs and, once its
' checks pass, writes the control values back into that same object. UpdateControls runs after
' loading and whenever either autodiscover radio button changes, enabling the email box for
' autodiscover and the server box otherwise. ValidateSettings needs LoadSettings to have run
' first, since the settings field is only assigned there.
Imports Microsoft.Exchange.WebServices.Data

Public Class ControlMessagingSetupExchange
    Implements IStatusReporter, IProviderSettingsPanel

    ''' <summary>
    ''' The object being edited; LoadSettings sets it and ValidateSettings updates it in place, so
    ''' the caller sees the changes without any return value.
    ''' </summary>
    Private exchangeProviderSettings As Messaging.ExchangeProviderSettings

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Reporting.Service.SetControlsLanguage(Me.Controls, True)

        Me.lblHelp.Text = Translation.TranslateText("In most cases you can leave the Exchange auto discover set to true. Enter a valid email address for the auto discover email address.") + vbCrLf + vbCrLf + Translation.TranslateText("If you do not have a public SSL certificate for Exchange then you will need to set 'Ignore certificate errors' to true.")


        ' Both buttons are hooked because each raises CheckedChanged when the selection moves,
        ' which keeps the enabled boxes in step with the choice.
        AddHandler rdbAutoTrue.CheckedChanged, AddressOf OnAutodiscoverCheckedChanged
        AddHandler rdbAutoFalse.CheckedChanged, AddressOf OnAutodiscoverCheckedChanged

    End Sub

    Public Sub LoadSettings(generalSettings As Messaging.GeneralProviderSettings, settings As Messaging.ExchangeProviderSettings) Implements IProviderSettingsPanel.Apply

        exchangeProviderSettings = settings

        ' The list is cleared first so that a repeated load does not add the version entries
        ' twice.
        Me.cmbVersion.Items.Clear()
        Me.cmbVersion.Items.Add(New Reporting.ListItem("Exchange 2007 SP1", ExchangeVersion.Exchange2007_SP1))
        Me.cmbVersion.Items.Add(New Reporting.ListItem("Exchange 2010", ExchangeVersion.Exchange2010))
        Me.cmbVersion.Items.Add(New Reporting.ListItem("Exchange 2010 SP1", ExchangeVersion.Exchange2010_SP1))
        Me.cmbVersion.Items.Add(New Reporting.ListItem("Exchange 2010 SP2", ExchangeVersion.Exchange2010_SP2))
        Me.cmbVersion.Items.Add(New Reporting.ListItem("Exchange 2013", ExchangeVersion.Exchange2013))

        Reporting.Service.ComboBoxSelectByValue(Me.cmbVersion, exchangeProviderSettings.ExchangeVersion, 0)

        If exchangeProviderSettings.AutoDiscover Then
            Me.rdbAutoTrue.Checked = True
        Else
            Me.rdbAutoFalse.Checked = True
        End If

        ' An empty stored address falls back to the general sender, so a new setup starts with
        ' that address, and it is saved on the next successful validation.
        If String.IsNullOrEmpty(exchangeProviderSettings.AutoDiscoverEmailAddress) Then
            Me.txtAutoDiscoverEmail.Text = generalSettings.Sender
        Else
            Me.txtAutoDiscoverEmail.Text = exchangeProviderSettings.AutoDiscoverEmailAddress
        End If
        Me.txtServer.Text = exchangeProviderSettings.Server
        Me.txtTimeout.Text = exchangeProviderSettings.Timeout.ToString

        If exchangeProviderSettings.IgnoreCertificateErrors Then
            Me.rdbIgnoreTrue.Checked = True
        Else
            Me.rdbIgnoreFalse.Checked = True
        End If

        ' The radio states set above are applied to the text boxes here as well.
        UpdateControls()

    End Sub

    Public Function ValidateSettings() As Boolean Implements IStatusReporter.IsComplete

        Dim error_ As String = ""

        ' Only the field for the chosen mode is checked; the other one is still saved as it
        ' stands, even if empty or invalid.
        If Me.rdbAutoTrue.Checked Then
            If Messaging.EMailAddress.IsValidEmailAddress(Me.txtAutoDiscoverEmail.Text) = False Then
                error_ = Translation.TranslateText("You must enter a valid auto discover email as address")
                GoTo fail
            End If
        Else
            If Me.txtServer.Text.Trim = "" Then
                error_ = Translation.TranslateText("You must enter an Exchange server address")
                GoTo fail
            End If
        End If

        ' Timeout must be a whole number from zero upward, and the helper's error text, passed
        ' through error_, is what the fail block shows.
        If AppUtilities.ValidateIntegerRange(Me.txtTimeout.Text, 0, Integer.MaxValue, Translation.TranslateText("Timeout"), error_, exchangeProviderSettings.Timeout) = False Then
            GoTo fail
        End If

        ' This is reached only after every check above passes, so a failed validation leaves these
        ' fields unchanged.
        exchangeProviderSettings.ExchangeVersion = Reporting.Service.ComboBoxGetListItemValue(Me.cmbVersion)
        exchangeProviderSettings.AutoDiscover = Me.rdbAutoTrue.Checked
        exchangeProviderSettings.AutoDiscoverEmailAddress = Me.txtAutoDiscoverEmail.Text
        exchangeProviderSettings.Server = Me.txtServer.Text
        exchangeProviderSettings.IgnoreCertificateErrors = Me.rdbIgnoreTrue.Checked


        Return True


' Each failed check jumps here with error_ set, so the message is shown owned by this panel and
' the caller gets False.
fail:
        AppUtilities.ShowOwnedMessage(Me, error_)

        Return False

    End Function

    ''' <summary>
    ''' Errors while refreshing are shown in a dialog instead of escaping the event handler.
    ''' </summary>
    Private Sub OnAutodiscoverCheckedChanged(sender As Object, e As EventArgs)
        Try
            UpdateControls()

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub UpdateControls() Implements IStatusReporter.Finish

        If Me.rdbAutoTrue.Checked Then
            Me.txtServer.Enabled = False
            Me.txtAutoDiscoverEmail.Enabled = True
        Else
            Me.txtServer.Enabled = True
            Me.txtAutoDiscoverEmail.Enabled = False
        End If

    End Sub

End Class
