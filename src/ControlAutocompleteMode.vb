' Offers a dropdown for choosing one of three autocomplete modes. The setter of AutocompleteMode
' stores the mode and relabels the dropdown button with the translated mode name. The three items
' and the button share one click handler. It sets the mode from whichever item was clicked, or
' opens the dropdown when the button itself was clicked, and then raises AutocompleteModeChanged.
Imports Calbezo.Reporting.Service

Partial Public Class ControlAutocompleteMode
    Inherits UserControl

    Public Event AutocompleteModeChanged As EventHandler(Of AutocompleteModeEventArgs)
    Private m_AutocompleteMode As TextBoxEx.AutoCompleteModeOptions
    Public Property AutocompleteMode() As TextBoxEx.AutoCompleteModeOptions
        Get
            Return m_AutocompleteMode
        End Get
        Set(ByVal value As TextBoxEx.AutoCompleteModeOptions)
            m_AutocompleteMode = value
            ' Any value other than None or StartsWith is labelled Wildcard.
            If m_AutocompleteMode = TextBoxEx.AutoCompleteModeOptions.None Then
                Me.tlsDropdownButton.Text = ST("None")
            ElseIf m_AutocompleteMode = TextBoxEx.AutoCompleteModeOptions.StartsWith Then
                Me.tlsDropdownButton.Text = ST("Starts with")
            Else
                Me.tlsDropdownButton.Text = ST("Wildcard")
            End If
        End Set
    End Property

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.tlsToolStrip.Renderer = New ToolStripSystemBorderlessRenderer

        AddHandler btnNone.Click, AddressOf DropdownItem_Click
        AddHandler btnStartsWith.Click, AddressOf DropdownItem_Click
        AddHandler btnWildcard.Click, AddressOf DropdownItem_Click
        ' A click on the button itself matches none of the items, so it takes the Else branch
        ' below and opens the dropdown.
        AddHandler Me.tlsDropdownButton.Click, AddressOf DropdownItem_Click
    End Sub

    Protected Overrides Sub OnBackColorChanged(ByVal eventArgs As EventArgs)
        MyBase.OnBackColorChanged(eventArgs)
        ' The tool strip takes the control's back colour so that it blends into its parent.
        Me.tlsToolStrip.BackColor = Me.BackColor
        ' Mono's tool strip draws a transparent back colour black, hiding the text.
        If Me.BackColor = Color.Transparent AndAlso AppUtilities.IsMonoRuntime Then Me.tlsToolStrip.BackColor = SystemColors.Window
    End Sub

#End Region

    Private Sub DropdownItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If sender Is btnNone Then
                AutocompleteMode = TextBoxEx.AutoCompleteModeOptions.None
            ElseIf sender Is btnStartsWith Then
                AutocompleteMode = TextBoxEx.AutoCompleteModeOptions.StartsWith
            ElseIf sender Is btnWildcard Then
                AutocompleteMode = TextBoxEx.AutoCompleteModeOptions.Wildcard
            Else
                ' The event below is still raised on this path, carrying the unchanged current
                ' mode.
                tlsDropdownButton.ShowDropDown()
            End If
            RaiseEvent AutocompleteModeChanged(Me, New AutocompleteModeEventArgs(AutocompleteMode))
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
End Class
