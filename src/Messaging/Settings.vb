Imports Calbezo.Hazop.Reports

#Region "EmailSettings"

Namespace Messaging

    ''' <summary>
    ''' These classes are used to store settings in a user's settings file.  For consistency we also use then in the wizard, and copy the values
    ''' to/from the classes in the Messaging controls.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Settings
        Public Property General As New GeneralProviderSettings
        Public Property Credentials As New CredentialSettings
        Public Property SMTP As New SMTPProviderSettings
        Public Property Exchange As New ExchangeProviderSettings
        '
        ' The EMailMessage setting is only used as a record of the settings that need to be sent to the user
        '
        Public Property EMailMessage As New EMailMessageSettings

        Public Property RunSetupWizard As Boolean = True

        ''' <summary>
        ''' Only General, Credentials, SMTP and Exchange are copied. EMailMessage and RunSetupWizard
        ''' keep their current values.
        ''' </summary>
        Public Sub Copy(ByVal source As Settings)
            General.Copy(source.General)
            Credentials.Copy(source.Credentials)
            SMTP.Copy(source.SMTP)
            Exchange.Copy(source.Exchange)
        End Sub

        ''' <summary>
        ''' The SMTP settings are shown only when ProviderType is SMTP; any other value shows the
        ''' Exchange settings. Credentials are always appended after either one.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim result As String = ""

            If General.ProviderType = GeneralProviderSettings.ProviderTypeOptions.SMTP Then
                result &= SMTP.ToString
            Else
                result &= Exchange.ToString
            End If
            result &= Credentials.ToString

            Return result
        End Function

    End Class
#End Region

End Namespace
