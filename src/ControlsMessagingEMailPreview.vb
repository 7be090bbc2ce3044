''' <summary>
''' Shows an email's subject and its body, with the body either as plain text in a text box or as
''' rendered HTML in a web browser control. Mode picks which control is visible, and Body reads and
''' writes whichever control the current mode selects. Set Mode before Body, because switching mode
''' later leaves the old body in the hidden control.
''' </summary>
Public Class ControlsMessagingEMailPreview

    Public Enum ModeOptions
        Text
        HTML
    End Enum

    ''' <summary>
    ''' Starts as Text, the enum's zero value, but control visibility changes only when the Mode
    ''' setter runs.
    ''' </summary>
    Private m_Mode As ModeOptions

    Public Property Mode() As ModeOptions
        Get
            Return m_Mode
        End Get
        Set(value As ModeOptions)
            m_Mode = value
            If m_Mode = ModeOptions.HTML Then
                webBrowser.Visible() = True
                txtBody.Visible() = False
            Else
                webBrowser.Visible() = False
                txtBody.Visible() = True
            End If
        End Set
    End Property

    Public Property Subject() As String
        Get
            Return txtSubject.Text
        End Get
        Set(value As String)
            txtSubject.Text = value
        End Set
    End Property

    Public Property Body() As String
        Get
            If m_Mode = ModeOptions.HTML Then
                Return webBrowser.DocumentText
            Else
                Return txtBody.Text
            End If
        End Get
        Set(value As String)
            If m_Mode = ModeOptions.HTML Then
                webBrowser.DocumentText = value
            Else
                txtBody.Text = value
            End If
        End Set
    End Property

End Class
