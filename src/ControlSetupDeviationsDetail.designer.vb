<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlSetupDeviationsDetail
    Inherits Calbezo.Hazop.ControlBase

    'Control overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.UseParametersAndGuideWords = New System.Windows.Forms.RadioButton
        Me.UseDeviations = New System.Windows.Forms.RadioButton
        Dim UseParameterGuideWordsLabel As System.Windows.Forms.Label
        UseParameterGuideWordsLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'UseParameterGuideWordsLabel
        '
        UseParameterGuideWordsLabel.Location = New System.Drawing.Point(19, 10)
        UseParameterGuideWordsLabel.Name = "UseParameterGuideWordsLabel"
        UseParameterGuideWordsLabel.Size = New System.Drawing.Size(149, 18)
        UseParameterGuideWordsLabel.TabIndex = 3
        UseParameterGuideWordsLabel.Text = "Display deviations as:"
        UseParameterGuideWordsLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UseParametersAndGuideWords
        '
        Me.UseParametersAndGuideWords.Location = New System.Drawing.Point(174, 5)
        Me.UseParametersAndGuideWords.Name = "UseParametersAndGuideWords"
        Me.UseParametersAndGuideWords.Size = New System.Drawing.Size(190, 24)
        Me.UseParametersAndGuideWords.TabIndex = 0
        Me.UseParametersAndGuideWords.Text = "Parameters && guide words"
        '
        'UseDeviations
        '
        Me.UseDeviations.Location = New System.Drawing.Point(379, 5)
        Me.UseDeviations.Name = "UseDeviations"
        Me.UseDeviations.Size = New System.Drawing.Size(168, 24)
        Me.UseDeviations.TabIndex = 1
        Me.UseDeviations.Text = "Deviations"
        '
        'ControlSetupDeviationsDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(UseParameterGuideWordsLabel)
        Me.Controls.Add(Me.UseDeviations)
        Me.Controls.Add(Me.UseParametersAndGuideWords)
        Me.Name = "ControlSetupDeviationsDetail"
        Me.Size = New System.Drawing.Size(950, 296)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UseParametersAndGuideWords As System.Windows.Forms.RadioButton
    Friend WithEvents UseDeviations As System.Windows.Forms.RadioButton
End Class
