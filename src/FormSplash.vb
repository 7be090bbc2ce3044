''' <summary>
''' Shows a splash window whose title and status labels can be updated from any thread: UpdateStatus
''' passes cross-thread calls to the form's UI thread through Invoke, and SetStatus sets and
''' repaints both labels there.
''' </summary>
Public NotInheritable Class FormSplash
    Private Delegate Sub UpdateStatusDelegate(ByVal title As String, ByVal text As String)

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub UpdateStatus(ByVal Title As String, ByVal Text As String)
        If Me.InvokeRequired Then
            Me.Invoke(New UpdateStatusDelegate(AddressOf Me.SetStatus), New Object() {Title, Text})
        Else
            Me.SetStatus(Title, Text)
        End If
    End Sub

    Private Sub SetStatus(ByVal title As String, ByVal text As String)
        Me.lblStatusTitle.Text = title
        Me.lblStatusText.Text = text
        Me.lblStatusText.Refresh()
        Me.lblStatusTitle.Refresh()
    End Sub
End Class
