' Runs the last step of an email setup sequence, in which the user proves that the messaging
' settings work before they can be saved. Apply receives the shared settings object and fills in
' the recipient box. ValidateRecipient then writes the chosen address back into that same object.
' The validate button sends a test message through the Exchange or SMTP provider named in the
' settings, then asks whether it arrived. A Yes answer raises ValidateEmail with True, and the
' override check box raises that event directly, so Apply must run before either control or the
' completion check is used.
Option Strict On
Option Explicit On
Imports Calbezo.Hazop.Messaging
Imports Microsoft.Exchange.WebServices.Data
Imports Microsoft.Exchange.WebServices.Autodiscover
Imports System.Net.Mail

Public Class ControlMessagingsSetupFinish
    Implements IStatusReporter, ISettingsApplier

    ''' <summary>
    ''' The settings given to Apply. The send path reads it and ValidateRecipient writes to it, so
    ''' it stays Nothing until Apply has run.
    ''' </summary>
    Private mSettings As Messaging.Settings

    ''' <summary>
    ''' Tells listeners whether the settings count as validated: True after a confirmed delivery or
    ''' a checked override, and False when the override is cleared.
    ''' </summary>
    Public Event ValidateEmail As EventHandler(Of ValidateEmailEventArgs)

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Reporting.Service.SetControlsLanguage(Me.Controls, True)

        lblHelp.Text = Translation.TranslateText("Your email settings must be validated before they can be saved. ") & vbCrLf & vbCrLf & _
                        Translation.TranslateText("Enter an email address to send a validation email to and then select the Validate Settings button. If a connection can be made to the server a validation email will be sent to this address.") & vbCrLf & vbCrLf & _
                        Translation.TranslateText("You will be asked whether the email was delivered successfully.") & vbCrLf & vbCrLf & _
                        Translation.TranslateText("If you answer Yes you will then be able to save the new settings.") & vbCrLf & vbCrLf & _
                        Translation.TranslateText("The 'Override validation' check box allows you to save the settings regardless of the validation status.")

        AddHandler btnValidateSettings.Click, AddressOf Me.btnValidateSettings_Click
        AddHandler chkOverrideValidation.CheckedChanged, AddressOf Me.chkOverrideValidation_Checked
    End Sub

    ''' <summary>
    ''' Performs initialization of the control prior to it being displayed.
    ''' </summary>
    Public Sub Apply(ByVal settings As Messaging.Settings) Implements ISettingsApplier.Apply
        Me.mSettings = settings

        ' Falls back to the sender address when no validation recipient has been stored yet, so on
        ' first use the test goes to the sender's own mailbox.
        If String.IsNullOrEmpty(Me.mSettings.General.ValidationRecipient) Then
            txtValidation.Text = Me.mSettings.General.Sender
        Else
            txtValidation.Text = Me.mSettings.General.ValidationRecipient
        End If
    End Sub

    ''' <summary>
    ''' Serves as the host's completion check and as the first step of the validate button. On a bad
    ''' address it shows a message and returns False without touching the settings; otherwise it
    ''' stores the typed address as the validation recipient.
    ''' </summary>
    Public Function ValidateRecipient() As Boolean Implements IStatusReporter.IsComplete
        Dim strMessage As String = ""

        If Not Messaging.EMailAddress.IsValidEmailAddress(txtValidation.Text) Then
            strMessage = Translation.TranslateText("You must enter a valid validation email address.")
            AppUtilities.ShowOwnedMessage(Me, strMessage)
            Return False
        End If

        Me.mSettings.General.ValidationRecipient = txtValidation.Text

        Return True
    End Function

    Public Sub ResetView() Implements IStatusReporter.Finish
    End Sub

    ''' <summary>
    ''' Nothing is sent unless ValidateRecipient passes. The test message goes from the configured
    ''' sender to the typed address, and the delivery question is still asked after an error caught
    ''' in an Exchange branch, because those catches only display the message.
    ''' </summary>
    Private Sub btnValidateSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Me.ValidateRecipient() Then
                Dim oEmailMessage As New Messaging.EMailMessage

                oEmailMessage.Subject = Translation.TranslateText("Hazop+ Exchange validation email")
                oEmailMessage.Body = Translation.TranslateText("Hazop+ Exchange validation email")
                oEmailMessage.AddRecipient(Recipient.TypeOptions.ToRecipient, New Messaging.EMailAddress(txtValidation.Text))
                oEmailMessage.From = New Messaging.EMailAddress(Me.mSettings.General.Sender)

                ' Only the Exchange and SMTP provider types send anything. Any other type skips
                ' sending but still reaches the delivery question.
                If Me.mSettings.General.ProviderType = GeneralProviderSettings.ProviderTypeOptions.Exchange Then
                    Dim oExchangeProvider As New ExchangeProvider(Me.mSettings.Exchange, Me.mSettings.Credentials)

                    Try
                        oExchangeProvider.Send(oEmailMessage, False)
                    Catch ex As ServiceResponseException
                        AppUtilities.ShowMessage(ex.Message)
                    Catch ex As AutodiscoverLocalException
                        Dim strMessage As String = ex.Message

                        ' Certificate problems gathered by the provider during the attempt are
                        ' appended after a blank line, so the user sees them alongside the
                        ' failure.
                        If oExchangeProvider.CertificateErrors <> "" Then strMessage &= vbCrLf & vbCrLf & oExchangeProvider.CertificateErrors

                        AppUtilities.ShowMessage(strMessage)
                    Catch ex As ServiceRequestException
                        Dim strMessage As String = ex.Message

                        If oExchangeProvider.CertificateErrors <> "" Then strMessage &= vbCrLf & vbCrLf & oExchangeProvider.CertificateErrors

                        AppUtilities.ShowMessage(strMessage)
                    End Try
                ElseIf Me.mSettings.General.ProviderType = GeneralProviderSettings.ProviderTypeOptions.SMTP Then
                    Dim oSMTPProvider As New SMTProvider(Me.mSettings.SMTP, Me.mSettings.Credentials)

                    oSMTPProvider.Send(oEmailMessage, False)

                    Try

                    Catch ex As SmtpException
                        AppUtilities.ShowOwnedMessage(Me, ex.Message)
                    End Try
                End If

                ' Validation email has now been sent
                If AppUtilities.ConfirmYesNoOwned(Me, Translation.TranslateText("Has the Hazop+ Exchange validation email been received successfully?") & vbCrLf & vbCrLf & Translation.TranslateText("(N.B. Depending on your system it may take several minutes for this e-mail to arrive.)")) = MsgBoxResult.Yes Then
                    ' Only a Yes answer raises the validated event; a No answer leaves the
                    ' validation state as it was.
                    AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("You have successfully setup your email provider. You can now proceed to use the Hazop+ messaging facilities."))

                    ' Ensure changes marked as validated
                    RaiseEvent ValidateEmail(Me, New ValidateEmailEventArgs(True))
                End If
            End If
        Catch ex As SmtpException
            ' An SmtpException raised by Send lands here, which skips the delivery question
            ' entirely.
            AppUtilities.ShowOwnedMessage(Me, ex.Message)
        Catch ex As AutodiscoverResponseException
            AppUtilities.ShowOwnedMessage(Me, ex.Message)
        Catch ex As AutodiscoverRemoteException
            ' Remote autodiscover failures also show the error message returned by the server.
            AppUtilities.ShowOwnedMessage(Me, ex.Message & vbCrLf & vbCrLf & ex.Error.Message)
        Catch ex As Exception
            ' Any other failure goes to the general exception dialog, and no event is raised.
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub chkOverrideValidation_Checked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The event mirrors the check box state, so clearing the override withdraws validation
            ' even after a confirmed delivery.
            If chkOverrideValidation.Checked Then
                ' Ensure changes marked as validated
                RaiseEvent ValidateEmail(Me, New ValidateEmailEventArgs(True))
            Else
                RaiseEvent ValidateEmail(Me, New ValidateEmailEventArgs(False))
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
End Class
