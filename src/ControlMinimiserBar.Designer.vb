Partial Class ControlMinimiserBar
    Inherits System.Windows.Forms.UserControl

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'ControlMinimiserBar
        '
        Me.Name = "ControlMinimiserBar"
        Me.Size = New System.Drawing.Size(250, 17)
        Me.ResumeLayout(False)

    End Sub

End Class
