Partial Class ControlStudyCollectionCellEditor

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'ControlStudyCollectionCellEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Name = "ControlStudyCollectionCellEditor"
        Me.Size = New System.Drawing.Size(185, 68)
        Me.ResumeLayout(False)

    End Sub
End Class
