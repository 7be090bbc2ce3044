<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlPredefinedRiskRanking
    Inherits Calbezo.Hazop.ControlBase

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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkCostRanking = New System.Windows.Forms.CheckBox()
        Me.chkSafetyRanking = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkCostRanking)
        Me.Panel1.Controls.Add(Me.chkSafetyRanking)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(408, 251)
        Me.Panel1.TabIndex = 3
        '
        'chkCostRanking
        '
        Me.chkCostRanking.AutoSize = True
        Me.chkCostRanking.Location = New System.Drawing.Point(55, 63)
        Me.chkCostRanking.Name = "chkCostRanking"
        Me.chkCostRanking.Size = New System.Drawing.Size(85, 17)
        Me.chkCostRanking.TabIndex = 1
        Me.chkCostRanking.Text = "Cost ranking"
        Me.chkCostRanking.UseVisualStyleBackColor = True
        '
        'chkSafetyRanking
        '
        Me.chkSafetyRanking.AutoSize = True
        Me.chkSafetyRanking.Location = New System.Drawing.Point(55, 23)
        Me.chkSafetyRanking.Name = "chkSafetyRanking"
        Me.chkSafetyRanking.Size = New System.Drawing.Size(94, 17)
        Me.chkSafetyRanking.TabIndex = 0
        Me.chkSafetyRanking.Text = "Safety ranking"
        Me.chkSafetyRanking.UseVisualStyleBackColor = True
        '
        'ControlPredefinedRiskRanking
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ControlPredefinedRiskRanking"
        Me.Size = New System.Drawing.Size(408, 251)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkCostRanking As System.Windows.Forms.CheckBox
    Friend WithEvents chkSafetyRanking As System.Windows.Forms.CheckBox

End Class
