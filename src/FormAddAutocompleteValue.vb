''' <summary>
''' A modal dialog that collects one text value, shown as single-line or multi-line depending on the
''' constructor argument. Both buttons share one click handler. On OK it stores the text in Value
''' and closes only when the trimmed text is not empty; otherwise it shows a message and stays open.
''' Cancel closes without setting Value, so Value stays Nothing.
''' </summary>
Public Class FormAddAutocompleteValue
    Private m_value As String

    Public ReadOnly Property Value() As String
        Get
            Return m_value
        End Get
    End Property

    Public Sub New(ByVal multiline As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        txtValue.Multiline = multiline
        AddHandler btnCancel.Click, AddressOf btn_Click
        AddHandler btnOK.Click, AddressOf btn_Click
        AddHandler Load, AddressOf FormAddAutocompleteValue_Load
    End Sub

    Private Sub btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If sender Is btnOK Then
                ' Whitespace-only input is rejected, but the stored value keeps its original
                ' leading and trailing spaces and line breaks.
                If txtValue.Text.Trim() <> "" Then
                    m_value = txtValue.Text
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                Else
                    AppUtilities.ShowOwnedMessage(Me, Reporting.Service.ST("The value must not be empty."))
                End If
            Else
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub FormAddAutocompleteValue_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.ActiveControl = txtValue
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
End Class
