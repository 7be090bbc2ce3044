' Holds the messaging configuration kept in a user's settings file: provider choice and addresses,
' credentials, SMTP and Exchange settings, the last message choices and whether the setup wizard
' should run. Settings.Copy delegates to each section's Copy, so existing section objects are
' overwritten, not replaced. ToString builds a translated summary from the selected provider's
' section and the credentials. Each section's ToString lists only the entries that take effect,
' each followed by a blank line.
Imports EWS = Microsoft.Exchange.WebServices.Data
Imports Calbezo.Hazop.Reports

#Region "EmailSettings"

Namespace Messaging

    ''' <summary>
    ''' These classes are used to store settings in a user's settings file.  For consistency we also use then in the wizard, and copy the values
    ''' to/from the classes in the Messaging controls.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Settings
        ''' <summary>
        ''' Each section starts as a new object, so Copy and ToString can use them without a Nothing
        ''' check.
        ''' </summary>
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
        ''' Copies General, Credentials, SMTP and Exchange in place, while EMailMessage and
        ''' RunSetupWizard keep their current values. Every section of source must be non-Nothing.
        ''' </summary>
        Public Sub Copy(ByVal source As Settings)
            General.Copy(source.General)
            Credentials.Copy(source.Credentials)
            SMTP.Copy(source.SMTP)
            Exchange.Copy(source.Exchange)
        End Sub

        Public Overrides Function ToString() As String
            Dim result As String = ""

            ' Only the selected provider is described; any ProviderType other than SMTP shows the
            ' Exchange section.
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

    ''' <summary>
    ''' Marks the settings of one provider type (SMTP or Exchange).
    ''' </summary>
    Public Interface IProviderSettings
    End Interface

    ''' <summary>
    ''' Chooses the provider and stores the sender and validation recipient as plain strings, empty
    ''' by default.
    ''' </summary>
    Public Class GeneralProviderSettings

        Public Enum ProviderTypeOptions
            SMTP
            Exchange
        End Enum

        Public Property ProviderType As ProviderTypeOptions = ProviderTypeOptions.SMTP
        Public Property Sender As String = ""
        Public Property ValidationRecipient As String = ""

        Public Sub Copy(ByVal source As GeneralProviderSettings)
            Me.ProviderType = source.ProviderType
            Me.Sender = source.Sender
            Me.ValidationRecipient = source.ValidationRecipient
        End Sub
    End Class

    ''' <summary>
    ''' Credentials applied by SMTProvider.Send. With UseDefaultCredentials True, the user name,
    ''' password and domain are not used; with UseDefaultDomain True, the domain is not used.
    ''' </summary>
    Public Class CredentialSettings

        Public Property UseDefaultCredentials As Boolean = True
        Public Property UseDefaultDomain As Boolean = True
        Public Property UserName As String = ""
        Public Property Password As String = ""
        Public Property Domain As String = ""

        Public Sub Copy(ByVal source As CredentialSettings)
            Me.UseDefaultCredentials = source.UseDefaultCredentials
            Me.UseDefaultDomain = source.UseDefaultDomain
            Me.UserName = source.UserName
            Me.Password = source.Password
            Me.Domain = source.Domain
        End Sub

        ''' <summary>
        ''' Lists only the settings that take effect; the password is never shown.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim result As String = ""

            result = result & Translation.TranslateText("Use default credentials:") & " " & Me.UseDefaultCredentials.ToString & vbCrLf & vbCrLf
            ' E.g. default credentials off, user "u" and default domain on give three entries: the
            ' credentials flag, "u" and the domain flag.
            If Me.UseDefaultCredentials = False Then
                result = result & Translation.TranslateText("User name:") & " " & Me.UserName & vbCrLf & vbCrLf
                result = result & Translation.TranslateText("Use default domain:") & " " & Me.UseDefaultDomain.ToString & vbCrLf & vbCrLf
                If Me.UseDefaultDomain = False Then
                    result = result & Translation.TranslateText("Domain:") & " " & Me.Domain & vbCrLf & vbCrLf
                End If
            End If

            Return result
        End Function
    End Class

    Public Class ExchangeProviderSettings
        Implements IProviderSettings

        ''' <summary>
        ''' Defaults to Exchange 2010 SP2 from the Exchange Web Services enum. Autodiscover is on by
        ''' default, so Server starts empty.
        ''' </summary>
        Public Property ExchangeVersion As EWS.ExchangeVersion = EWS.ExchangeVersion.Exchange2010_SP2
        Public Property AutoDiscover As Boolean = True
        Public Property AutoDiscoverEmailAddress As String = ""
        Public Property Server As String = ""
        ''' <summary>
        ''' Milliseconds.
        ''' </summary>
        Public Property Timeout As Integer = 100000
        Public Property IgnoreCertificateErrors As Boolean = False

        ''' <summary>
        ''' Copies every property, overwriting this instance in place.
        ''' </summary>
        Public Sub Copy(ByVal source As ExchangeProviderSettings)
            Me.ExchangeVersion = source.ExchangeVersion
            Me.AutoDiscover = source.AutoDiscover
            Me.AutoDiscoverEmailAddress = source.AutoDiscoverEmailAddress
            Me.Server = source.Server
            Me.Timeout = source.Timeout
            Me.IgnoreCertificateErrors = source.IgnoreCertificateErrors
        End Sub

        ''' <summary>
        ''' The auto discover address is listed with auto discover on, the server with it off.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim result As String = ""

            result = result & Translation.TranslateText("Exchange version:") & " " & Me.ExchangeVersion.ToString & vbCrLf & vbCrLf
            result = result & Translation.TranslateText("Auto discover:") & " " & Me.AutoDiscover.ToString & vbCrLf & vbCrLf
            If Me.AutoDiscover Then
                result = result & Translation.TranslateText("Auto discover email address:") & " " & Me.AutoDiscoverEmailAddress & vbCrLf & vbCrLf
            Else
                result = result & Translation.TranslateText("Server:") & " " & Me.Server & vbCrLf & vbCrLf
            End If
            ' The default timeout of 100000 is shown as 100000 milli-seconds, i.e. 100 seconds.
            result = result & Translation.TranslateText("Timeout:") & " " & Me.Timeout.ToString & " " & Translation.TranslateText("milli-seconds") & vbCrLf & vbCrLf
            ' Unlike the SMTP summary, the certificate setting is always listed here.
            result = result & Translation.TranslateText("Ignore certificate errors:") & " " & Me.IgnoreCertificateErrors.ToString & vbCrLf & vbCrLf

            Return result
        End Function
    End Class

    ''' <summary>
    ''' The message choices last made on the notification pages.
    ''' </summary>
    Public Class EMailMessageSettings

        ''' <summary>
        ''' Separate from EMailMessage.FormatOptions, though both list HTML then Text.
        ''' </summary>
        Public Enum MailFormatOptions
            HTML
            Text
        End Enum

        Public Enum ReportFormatOptions
            PDF
            RTF
            OpenXML
        End Enum

        Public Property MailFormat As MailFormatOptions = MailFormatOptions.HTML
        Public Property ReportFormat As ReportFormatOptions = ReportFormatOptions.PDF
        ''' <summary>
        ''' These three flags start False, so new settings ask for no sent-items copy and no
        ''' receipts.
        ''' </summary>
        Public Property SaveInSentItems As Boolean = False
        Public Property RequestReadReceipt As Boolean = False
        Public Property RequestDeliveryReceipt As Boolean = False
    End Class

End Namespace
