<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlMessagingSetupSMTP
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
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.rdbUseSSLTrue = New System.Windows.Forms.RadioButton()
        Me.rdbUseSSLFalse = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSMTPServer = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.rdbIgnoreTrue = New System.Windows.Forms.RadioButton()
        Me.rdbIgnoreFalse = New System.Windows.Forms.RadioButton()
        Me.lblIgnore = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblDefaultPort = New System.Windows.Forms.Label()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.rdbDefaultPortTrue = New System.Windows.Forms.RadioButton()
        Me.rdbDefaultPortFalse = New System.Windows.Forms.RadioButton()
        Me.txtTimeout = New System.Windows.Forms.TextBox()
        Me.lblHelp = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel3, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblHelp, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(529, 341)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.txtPort, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.TableLayoutPanel7, 1, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.Label1, 0, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.txtSMTPServer, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label6, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TableLayoutPanel5, 1, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.lblIgnore, 0, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.Label4, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.lblDefaultPort, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.lblPort, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.TableLayoutPanel6, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.txtTimeout, 1, 4)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(4, 26)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 8
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(521, 311)
        Me.TableLayoutPanel3.TabIndex = 9
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(124, 72)
        Me.txtPort.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(140, 20)
        Me.txtPort.TabIndex = 2
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.AutoSize = True
        Me.TableLayoutPanel7.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel7.ColumnCount = 3
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.rdbUseSSLTrue, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.rdbUseSSLFalse, 1, 0)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(124, 136)
        Me.TableLayoutPanel7.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 1
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(394, 23)
        Me.TableLayoutPanel7.TabIndex = 4
        '
        'rdbUseSSLTrue
        '
        Me.rdbUseSSLTrue.AutoSize = True
        Me.rdbUseSSLTrue.Checked = True
        Me.rdbUseSSLTrue.Location = New System.Drawing.Point(3, 3)
        Me.rdbUseSSLTrue.Name = "rdbUseSSLTrue"
        Me.rdbUseSSLTrue.Size = New System.Drawing.Size(47, 17)
        Me.rdbUseSSLTrue.TabIndex = 0
        Me.rdbUseSSLTrue.TabStop = True
        Me.rdbUseSSLTrue.Text = "True"
        Me.rdbUseSSLTrue.UseVisualStyleBackColor = True
        '
        'rdbUseSSLFalse
        '
        Me.rdbUseSSLFalse.AutoSize = True
        Me.rdbUseSSLFalse.Location = New System.Drawing.Point(56, 3)
        Me.rdbUseSSLFalse.Name = "rdbUseSSLFalse"
        Me.rdbUseSSLFalse.Size = New System.Drawing.Size(50, 17)
        Me.rdbUseSSLFalse.TabIndex = 1
        Me.rdbUseSSLFalse.Text = "False"
        Me.rdbUseSSLFalse.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(3, 130)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 35)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Use SSL:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSMTPServer
        '
        Me.txtSMTPServer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSMTPServer.Location = New System.Drawing.Point(124, 11)
        Me.txtSMTPServer.Margin = New System.Windows.Forms.Padding(3, 6, 12, 6)
        Me.txtSMTPServer.Name = "txtSMTPServer"
        Me.txtSMTPServer.Size = New System.Drawing.Size(385, 20)
        Me.txtSMTPServer.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Location = New System.Drawing.Point(3, 5)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(118, 32)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "SMTP server:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.AutoSize = True
        Me.TableLayoutPanel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel5.ColumnCount = 3
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.rdbIgnoreTrue, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.rdbIgnoreFalse, 1, 0)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(124, 171)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(394, 23)
        Me.TableLayoutPanel5.TabIndex = 5
        '
        'rdbIgnoreTrue
        '
        Me.rdbIgnoreTrue.AutoSize = True
        Me.rdbIgnoreTrue.Checked = True
        Me.rdbIgnoreTrue.Location = New System.Drawing.Point(3, 3)
        Me.rdbIgnoreTrue.Name = "rdbIgnoreTrue"
        Me.rdbIgnoreTrue.Size = New System.Drawing.Size(47, 17)
        Me.rdbIgnoreTrue.TabIndex = 0
        Me.rdbIgnoreTrue.TabStop = True
        Me.rdbIgnoreTrue.Text = "True"
        Me.rdbIgnoreTrue.UseVisualStyleBackColor = True
        '
        'rdbIgnoreFalse
        '
        Me.rdbIgnoreFalse.AutoSize = True
        Me.rdbIgnoreFalse.Location = New System.Drawing.Point(56, 3)
        Me.rdbIgnoreFalse.Name = "rdbIgnoreFalse"
        Me.rdbIgnoreFalse.Size = New System.Drawing.Size(50, 17)
        Me.rdbIgnoreFalse.TabIndex = 1
        Me.rdbIgnoreFalse.Text = "False"
        Me.rdbIgnoreFalse.UseVisualStyleBackColor = True
        '
        'lblIgnore
        '
        Me.lblIgnore.AutoSize = True
        Me.lblIgnore.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblIgnore.Location = New System.Drawing.Point(3, 165)
        Me.lblIgnore.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblIgnore.Name = "lblIgnore"
        Me.lblIgnore.Size = New System.Drawing.Size(118, 35)
        Me.lblIgnore.TabIndex = 8
        Me.lblIgnore.Text = "Ignore certificate errors:"
        Me.lblIgnore.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Location = New System.Drawing.Point(3, 98)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(118, 32)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Timeout:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDefaultPort
        '
        Me.lblDefaultPort.AutoSize = True
        Me.lblDefaultPort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDefaultPort.Location = New System.Drawing.Point(3, 37)
        Me.lblDefaultPort.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDefaultPort.Name = "lblDefaultPort"
        Me.lblDefaultPort.Size = New System.Drawing.Size(118, 29)
        Me.lblDefaultPort.TabIndex = 1
        Me.lblDefaultPort.Text = "Use default port"
        Me.lblDefaultPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPort
        '
        Me.lblPort.AutoSize = True
        Me.lblPort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPort.Location = New System.Drawing.Point(3, 66)
        Me.lblPort.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(118, 32)
        Me.lblPort.TabIndex = 0
        Me.lblPort.Text = "Port:"
        Me.lblPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.AutoSize = True
        Me.TableLayoutPanel6.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel6.ColumnCount = 3
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.rdbDefaultPortTrue, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.rdbDefaultPortFalse, 1, 0)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(124, 40)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(394, 23)
        Me.TableLayoutPanel6.TabIndex = 1
        '
        'rdbDefaultPortTrue
        '
        Me.rdbDefaultPortTrue.AutoSize = True
        Me.rdbDefaultPortTrue.Checked = True
        Me.rdbDefaultPortTrue.Location = New System.Drawing.Point(3, 3)
        Me.rdbDefaultPortTrue.Name = "rdbDefaultPortTrue"
        Me.rdbDefaultPortTrue.Size = New System.Drawing.Size(47, 17)
        Me.rdbDefaultPortTrue.TabIndex = 0
        Me.rdbDefaultPortTrue.TabStop = True
        Me.rdbDefaultPortTrue.Text = "True"
        Me.rdbDefaultPortTrue.UseVisualStyleBackColor = True
        '
        'rdbDefaultPortFalse
        '
        Me.rdbDefaultPortFalse.AutoSize = True
        Me.rdbDefaultPortFalse.Location = New System.Drawing.Point(56, 3)
        Me.rdbDefaultPortFalse.Name = "rdbDefaultPortFalse"
        Me.rdbDefaultPortFalse.Size = New System.Drawing.Size(50, 17)
        Me.rdbDefaultPortFalse.TabIndex = 1
        Me.rdbDefaultPortFalse.Text = "False"
        Me.rdbDefaultPortFalse.UseVisualStyleBackColor = True
        '
        'txtTimeout
        '
        Me.txtTimeout.Location = New System.Drawing.Point(124, 104)
        Me.txtTimeout.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.txtTimeout.Name = "txtTimeout"
        Me.txtTimeout.Size = New System.Drawing.Size(140, 20)
        Me.txtTimeout.TabIndex = 3
        '
        'lblHelp
        '
        Me.lblHelp.AutoSize = True
        Me.lblHelp.BackColor = System.Drawing.SystemColors.Window
        Me.lblHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHelp.Location = New System.Drawing.Point(4, 1)
        Me.lblHelp.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Padding = New System.Windows.Forms.Padding(0, 4, 0, 4)
        Me.lblHelp.Size = New System.Drawing.Size(524, 21)
        Me.lblHelp.TabIndex = 0
        '
        'ControlMessagingSetupSMTP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Name = "ControlMessagingSetupSMTP"
        Me.Size = New System.Drawing.Size(529, 341)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblHelp As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents rdbUseSSLTrue As System.Windows.Forms.RadioButton
    Friend WithEvents rdbUseSSLFalse As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSMTPServer As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents rdbIgnoreTrue As System.Windows.Forms.RadioButton
    Friend WithEvents rdbIgnoreFalse As System.Windows.Forms.RadioButton
    Friend WithEvents lblIgnore As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblDefaultPort As System.Windows.Forms.Label
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents rdbDefaultPortTrue As System.Windows.Forms.RadioButton
    Friend WithEvents rdbDefaultPortFalse As System.Windows.Forms.RadioButton
    Friend WithEvents txtTimeout As System.Windows.Forms.TextBox

End Class
