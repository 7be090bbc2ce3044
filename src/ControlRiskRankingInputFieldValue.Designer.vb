<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlRiskRankingInputFieldValue
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.cmbInputFields = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'cmbInputFields
        '
        Me.cmbInputFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbInputFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInputFields.FormattingEnabled = True
        Me.cmbInputFields.Location = New System.Drawing.Point(0, 0)
        Me.cmbInputFields.Name = "cmbInputFields"
        Me.cmbInputFields.Size = New System.Drawing.Size(255, 21)
        Me.cmbInputFields.TabIndex = 0
        '
        'ControlRiskRankingInputFieldValue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.cmbInputFields)
        Me.Name = "ControlRiskRankingInputFieldValue"
        Me.Size = New System.Drawing.Size(255, 36)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbInputFields As System.Windows.Forms.ComboBox
End Class
