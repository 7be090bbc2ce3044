<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlSetupActionSheetDetail
    Inherits ControlBase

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
        Me.ShowRecordNumberCheckBox = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'ShowRecordNumberCheckBox
        '
        Me.ShowRecordNumberCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ShowRecordNumberCheckBox.Location = New System.Drawing.Point(48, 18)
        Me.ShowRecordNumberCheckBox.Name = "ShowRecordNumberCheckBox"
        Me.ShowRecordNumberCheckBox.Size = New System.Drawing.Size(172, 23)
        Me.ShowRecordNumberCheckBox.TabIndex = 23
        Me.ShowRecordNumberCheckBox.Text = "Show record number:"
        Me.ShowRecordNumberCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ControlSetupActionSheetDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ShowRecordNumberCheckBox)
        Me.Name = "ControlSetupActionSheetDetail"
        Me.Size = New System.Drawing.Size(390, 195)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ShowRecordNumberCheckBox As System.Windows.Forms.CheckBox

End Class
