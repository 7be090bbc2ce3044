' Holds the SMTP connection settings that SMTProvider.Send applies to its SmtpClient, with
' defaults of localhost, the default port, a 60000 millisecond timeout and no SSL. Copy overwrites
' this instance from another, and ToString lists the settings for display.
#Region "SMTPProvider"
Namespace Messaging
    Public Class SMTPProviderSettings
        Implements IProviderSettings

        Public Property Server As String = "localhost"
        Public Property UseDefaultPort As Boolean = True
        ''' <summary>
        ''' Only used when UseDefaultPort is False.
        ''' </summary>
        Public Property Port As Integer = 25
        ''' <summary>
        ''' Milliseconds, so the default is one minute.
        ''' </summary>
        Public Property Timeout As Integer = 60000
        Public Property UseSSL As Boolean = False
        ''' <summary>
        ''' Useful when setting up your email system to run without problems 
        ''' with self-signed certificates. Suppresses check for trusted root 
        ''' authority. This setting is ignored when UseSSL is False.
        ''' </summary>
        ''' <remarks></remarks>
        Public Property IgnoreCertificateErrors As Boolean = False

        ''' <summary>
        ''' Copies every property, letting a settings object held elsewhere be updated in place
        ''' rather than replaced.
        ''' </summary>
        Public Sub Copy(ByVal source As SMTPProviderSettings)
            Me.Server = source.Server
            Me.UseDefaultPort = source.UseDefaultPort
            Me.Port = source.Port
            Me.Timeout = source.Timeout
            Me.UseSSL = source.UseSSL
            Me.IgnoreCertificateErrors = source.IgnoreCertificateErrors
        End Sub

        Public Overrides Function ToString() As String
            Dim result As String = ""

            ' Each entry is a translated label, a space, the value and a blank line. Port appears
            ' only when the default port is off, and the certificate setting only when SSL is on,
            ' since otherwise they do not apply.
            result = result & Translation.TranslateText("Server:") & " " & Me.Server & vbCrLf & vbCrLf
            result = result & Translation.TranslateText("Use default port:") & " " & Me.UseDefaultPort.ToString & vbCrLf & vbCrLf
            If Me.UseDefaultPort = False Then
                result = result & Translation.TranslateText("Port:") & " " & Me.Port.ToString & vbCrLf & vbCrLf
            End If

            result = result & Translation.TranslateText("Timeout:") & " " & Me.Timeout.ToString & " " & Translation.TranslateText("milli-seconds") & vbCrLf & vbCrLf


            result = result & Translation.TranslateText("Use SSL:") & " " & Me.UseSSL.ToString & vbCrLf & vbCrLf
            If Me.UseSSL = True Then
                result = result & Translation.TranslateText("Ignore certificate errors:") & " " & Me.IgnoreCertificateErrors.ToString & vbCrLf & vbCrLf
            End If

            Return result
        End Function
    End Class
#End Region
End Namespace
