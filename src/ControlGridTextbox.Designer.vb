<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlGridTextbox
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
        Me.txtText = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'txtText
        '
        Me.txtText.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtText.Location = New System.Drawing.Point(0, 0)
        Me.txtText.Margin = New System.Windows.Forms.Padding(0)
        Me.txtText.MinimumSize = New System.Drawing.Size(21, 21)
        Me.txtText.Name = "txtText"
        Me.txtText.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtText.Size = New System.Drawing.Size(345, 68)
        Me.txtText.TabIndex = 0
        Me.txtText.Text = ""
        '
        'ControlGridTextbox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.txtText)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.MinimumSize = New System.Drawing.Size(21, 21)
        Me.Name = "ControlGridTextbox"
        Me.Size = New System.Drawing.Size(345, 68)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtText As System.Windows.Forms.RichTextBox

End Class
