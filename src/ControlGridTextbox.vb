''' <summary>
''' Wraps a text box for grid cells. It caps the text at 254 characters and passes each change to
''' the overridable OnValueChanged hook and to the ValueChanged event. It also forwards key previews
''' through KeyboardPreview. ShouldValidate is turned off for the Up key and back on for any other
''' key, and Initialise re-runs the change handling on the current text. CurrentCursorLine maps the
''' caret position to a zero-based line index.
''' </summary>
Public Class ControlGridTextbox

    Public MinimumHeight As Integer
    Public ShouldValidate As Boolean
    Private m_TextBoxNormalHeight As Int32

    Public Event ValueChanged(ByVal Sender As Object, ByVal Text As String)
    Public Event ResizeRequired(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event KeyboardPreview(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)

    Public Property WordWrap() As Boolean
        Get
            Return Me.txtText.WordWrap
        End Get
        Set(ByVal WordWrap As Boolean)
            Me.txtText.WordWrap = WordWrap
        End Set
    End Property

    Public Property TextValue() As String
        Get
            Return txtText.Text
        End Get
        Set(ByVal Value As String)
            Me.txtText.Text = Value
        End Set
    End Property

    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        m_TextBoxNormalHeight = Me.txtText.Height
        MinimumHeight = 0
        ShouldValidate = True
    End Sub

    Public Sub Initialise()
        ShouldValidate = True
        Me.txtText_TextChanged(Me.txtText, New System.EventArgs)

    End Sub

#Region "Properties"

    Public Property SelectionStart() As Integer
        Get
            Return Me.txtText.SelectionStart
        End Get
        Set(ByVal Value As Integer)
            Me.txtText.SelectionStart = Value
        End Set
    End Property

#End Region

    Protected Overridable Sub OnValueChanged(ByVal eventargs As System.EventArgs)

    End Sub


#Region "Handlers"
    Private Sub txtText_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles txtText.PreviewKeyDown
        Try
            If e.KeyCode = Windows.Forms.Keys.Up Then

                ' ShouldValidate changes before the event is raised, so KeyboardPreview listeners
                ' already see the value for this key.
                Me.ShouldValidate = False


            Else
                Me.ShouldValidate = True
            End If

            RaiseEvent KeyboardPreview(Me, e)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub txtText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtText.TextChanged
        Try

            If Me.txtText.Text.Length > 254 Then
                ' Assigning Text here raises TextChanged again from inside this handler, so
                ' OnValueChanged and ValueChanged each run twice, both times with the truncated
                ' text.
                Me.txtText.Text = Me.txtText.Text.Substring(0, 254)
            End If

            Me.OnValueChanged(e)

            RaiseEvent ValueChanged(Me, Me.txtText.Text)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub
#End Region

    Public Function CurrentCursorLine() As Integer
        Dim index As Integer = 0
        Dim caretPosition As Integer
        caretPosition = Me.txtText.SelectionStart
        Dim line As Integer = 1
        While Not ((caretPosition >= index And caretPosition < Me.txtText.GetFirstCharIndexFromLine(line)) Or _
        Me.txtText.GetFirstCharIndexFromLine(line) = -1)
            index = Me.txtText.GetFirstCharIndexFromLine(line)
            line += 1
        End While
        Return line - 1

    End Function

End Class
