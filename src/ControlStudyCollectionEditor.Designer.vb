Partial Class ControlStudyCollectionEditor

    Private Sub InitializeComponent()
        Me.SuspendLayout
        '
        'ControlStudyCollectionEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.Name = "ControlStudyCollectionEditor"
        Me.Size = New System.Drawing.Size(385, 68)
        Me.ResumeLayout(false)
        Me.PerformLayout

    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
End Class
