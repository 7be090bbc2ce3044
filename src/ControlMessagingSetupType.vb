' Shows a translated help text about choosing an email provider type, and edits a shared
' GeneralProviderSettings object. Apply keeps the object and loads its provider type and sender
' into the radio buttons and text box. SaveSettings writes the form values back into that same
' object. Apply must therefore run before SaveSettings; until then the field is Nothing.
Imports Calbezo.Hazop.Messaging

Partial Public Class ControlMessagingSetupType
    Implements IStatusReporter, IGeneralSettingsApplier

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Reporting.Service.SetControlsLanguage(Me.Controls, True)

        Me.lblHelp.Text = Translation.TranslateText("Select your email provider type.") & Environment.NewLine & Environment.NewLine & Translation.TranslateText("If you are part of an Exchange organisation use the Exchange provider type so that emails you send can be  saved automatically in your Sent Items folder.")

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Sub Apply(ByVal settings As GeneralProviderSettings) Implements IGeneralSettingsApplier.Apply
        _generalProviderSettings = settings

        ' Any provider type other than Exchange selects the SMTP button, so SMTP is the fallback
        ' choice.
        If (_generalProviderSettings.ProviderType = GeneralProviderSettings.ProviderTypeOptions.Exchange) Then
            Me.rdbExchange.Checked = True
        Else
            Me.rdbSMTP.Checked = True
        End If
        Me.txtSender.Text = _generalProviderSettings.Sender

    End Sub

    Private _generalProviderSettings As GeneralProviderSettings

    ''' <summary>
    ''' On an invalid sender address it shows a message and returns False before writing anything,
    ''' so the settings object keeps its earlier values. On success it writes both values and
    ''' returns True.
    ''' </summary>
    Function SaveSettings() As Boolean Implements IStatusReporter.IsComplete
        Dim tErrorMessage As String = ""

        If (Not EMailAddress.IsValidEmailAddress(Me.txtSender.Text)) Then
            tErrorMessage = Translation.TranslateText("You must enter a valid email address")
            AppUtilities.ShowOwnedMessage(Me, tErrorMessage)
            Return False
        End If

        If Me.rdbExchange.Checked Then
            _generalProviderSettings.ProviderType = GeneralProviderSettings.ProviderTypeOptions.Exchange
        Else
            _generalProviderSettings.ProviderType = GeneralProviderSettings.ProviderTypeOptions.SMTP
        End If
        _generalProviderSettings.Sender = Me.txtSender.Text

        Return True
    End Function

    ''' <summary>
    ''' Implements Finish with an empty body, so finishing changes nothing.
    ''' </summary>
    Sub Reset() Implements IStatusReporter.Finish

    End Sub
End Class
