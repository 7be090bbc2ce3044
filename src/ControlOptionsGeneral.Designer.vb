<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlOptionsGeneral
  Inherits ControlBase

  'UserControl1 overrides dispose to clean up the component list.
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
    Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.cmbTimeFormat = New System.Windows.Forms.ComboBox
    Me.Label2 = New System.Windows.Forms.Label
    Me.cmbDateFormat = New System.Windows.Forms.ComboBox
    Me.Label1 = New System.Windows.Forms.Label
    Me.GroupBox2 = New System.Windows.Forms.GroupBox
    Me.txtUndoBufferSize = New Calbezo.Hazop.TextboxErr
    Me.Label3 = New System.Windows.Forms.Label
    Me.rdbUndoFixed = New System.Windows.Forms.RadioButton
    Me.rdbUndoUnlimited = New System.Windows.Forms.RadioButton
    Me.GroupBox3 = New System.Windows.Forms.GroupBox
    Me.chkShowProjectSelectionAtStartup = New System.Windows.Forms.CheckBox
    Me.chkPlaySound = New System.Windows.Forms.CheckBox
    Me.chkUpdateMyDocuments = New System.Windows.Forms.CheckBox
    Me.GroupBox4 = New System.Windows.Forms.GroupBox
    Me.lblMinutes = New System.Windows.Forms.Label
    Me.updBackupInterval = New System.Windows.Forms.NumericUpDown
    Me.lblProjectBackup = New System.Windows.Forms.Label
    Me.rdbBackupEnabled = New System.Windows.Forms.RadioButton
    Me.rdbBackupDisabled = New System.Windows.Forms.RadioButton
    Me.TableLayoutPanel3.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    Me.GroupBox2.SuspendLayout()
    Me.GroupBox3.SuspendLayout()
    Me.GroupBox4.SuspendLayout()
    CType(Me.updBackupInterval, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'TableLayoutPanel3
    '
    Me.TableLayoutPanel3.AutoSize = True
    Me.TableLayoutPanel3.ColumnCount = 1
    Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.TableLayoutPanel3.Controls.Add(Me.GroupBox1, 0, 1)
    Me.TableLayoutPanel3.Controls.Add(Me.GroupBox2, 0, 2)
    Me.TableLayoutPanel3.Controls.Add(Me.GroupBox3, 0, 0)
    Me.TableLayoutPanel3.Controls.Add(Me.GroupBox4, 0, 3)
    Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
    Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
    Me.TableLayoutPanel3.RowCount = 4
    Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
    Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
    Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
    Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
    Me.TableLayoutPanel3.Size = New System.Drawing.Size(592, 407)
    Me.TableLayoutPanel3.TabIndex = 6
    '
    'GroupBox1
    '
    Me.GroupBox1.AutoSize = True
    Me.GroupBox1.Controls.Add(Me.cmbTimeFormat)
    Me.GroupBox1.Controls.Add(Me.Label2)
    Me.GroupBox1.Controls.Add(Me.cmbDateFormat)
    Me.GroupBox1.Controls.Add(Me.Label1)
    Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.GroupBox1.Location = New System.Drawing.Point(3, 105)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(586, 97)
    Me.GroupBox1.TabIndex = 1
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Date format"
    '
    'cmbTimeFormat
    '
    Me.cmbTimeFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbTimeFormat.FormattingEnabled = True
    Me.cmbTimeFormat.Location = New System.Drawing.Point(111, 57)
    Me.cmbTimeFormat.Name = "cmbTimeFormat"
    Me.cmbTimeFormat.Size = New System.Drawing.Size(162, 21)
    Me.cmbTimeFormat.TabIndex = 1
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(5, 60)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(100, 19)
    Me.Label2.TabIndex = 3
    Me.Label2.Text = "Time format:"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'cmbDateFormat
    '
    Me.cmbDateFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbDateFormat.FormattingEnabled = True
    Me.cmbDateFormat.Location = New System.Drawing.Point(111, 30)
    Me.cmbDateFormat.Name = "cmbDateFormat"
    Me.cmbDateFormat.Size = New System.Drawing.Size(162, 21)
    Me.cmbDateFormat.TabIndex = 0
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(5, 33)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(100, 19)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "Date format:"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'GroupBox2
    '
    Me.GroupBox2.AutoSize = True
    Me.GroupBox2.Controls.Add(Me.txtUndoBufferSize)
    Me.GroupBox2.Controls.Add(Me.Label3)
    Me.GroupBox2.Controls.Add(Me.rdbUndoFixed)
    Me.GroupBox2.Controls.Add(Me.rdbUndoUnlimited)
    Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.GroupBox2.Location = New System.Drawing.Point(3, 208)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(586, 95)
    Me.GroupBox2.TabIndex = 2
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "Undo buffer size"
    '
    'txtUndoBufferSize
    '
    Me.txtUndoBufferSize.Location = New System.Drawing.Point(111, 53)
    Me.txtUndoBufferSize.Name = "txtUndoBufferSize"
    Me.txtUndoBufferSize.Size = New System.Drawing.Size(135, 20)
    Me.txtUndoBufferSize.TabIndex = 2
    '
    'Label3
    '
    Me.Label3.Location = New System.Drawing.Point(34, 56)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(71, 23)
    Me.Label3.TabIndex = 2
    Me.Label3.Text = "Size:"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'rdbUndoFixed
    '
    Me.rdbUndoFixed.AutoSize = True
    Me.rdbUndoFixed.Location = New System.Drawing.Point(111, 19)
    Me.rdbUndoFixed.Name = "rdbUndoFixed"
    Me.rdbUndoFixed.Size = New System.Drawing.Size(71, 17)
    Me.rdbUndoFixed.TabIndex = 0
    Me.rdbUndoFixed.TabStop = True
    Me.rdbUndoFixed.Text = "Fixed size"
    Me.rdbUndoFixed.UseVisualStyleBackColor = True
    '
    'rdbUndoUnlimited
    '
    Me.rdbUndoUnlimited.AutoSize = True
    Me.rdbUndoUnlimited.Location = New System.Drawing.Point(230, 19)
    Me.rdbUndoUnlimited.Name = "rdbUndoUnlimited"
    Me.rdbUndoUnlimited.Size = New System.Drawing.Size(68, 17)
    Me.rdbUndoUnlimited.TabIndex = 1
    Me.rdbUndoUnlimited.TabStop = True
    Me.rdbUndoUnlimited.Text = "Unlimited"
    Me.rdbUndoUnlimited.UseVisualStyleBackColor = True
    '
    'GroupBox3
    '
    Me.GroupBox3.AutoSize = True
    Me.GroupBox3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.GroupBox3.Controls.Add(Me.chkShowProjectSelectionAtStartup)
    Me.GroupBox3.Controls.Add(Me.chkPlaySound)
    Me.GroupBox3.Controls.Add(Me.chkUpdateMyDocuments)
    Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
    Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New System.Drawing.Size(586, 96)
    Me.GroupBox3.TabIndex = 0
    Me.GroupBox3.TabStop = False
    Me.GroupBox3.Text = "General"
    '
    'chkShowProjectSelectionAtStartup
    '
    Me.chkShowProjectSelectionAtStartup.AutoSize = True
    Me.chkShowProjectSelectionAtStartup.Location = New System.Drawing.Point(366, 31)
    Me.chkShowProjectSelectionAtStartup.Name = "chkShowProjectSelectionAtStartup"
    Me.chkShowProjectSelectionAtStartup.Size = New System.Drawing.Size(214, 17)
    Me.chkShowProjectSelectionAtStartup.TabIndex = 1
    Me.chkShowProjectSelectionAtStartup.Text = "Show Project Selection dialog at startup"
    Me.chkShowProjectSelectionAtStartup.UseVisualStyleBackColor = True
    '
    'chkPlaySound
    '
    Me.chkPlaySound.AutoSize = True
    Me.chkPlaySound.Location = New System.Drawing.Point(37, 60)
    Me.chkPlaySound.Name = "chkPlaySound"
    Me.chkPlaySound.Size = New System.Drawing.Size(194, 17)
    Me.chkPlaySound.TabIndex = 2
    Me.chkPlaySound.Text = "Play sound with status bar message"
    Me.chkPlaySound.UseVisualStyleBackColor = True
    '
    'chkUpdateMyDocuments
    '
    Me.chkUpdateMyDocuments.AutoSize = True
    Me.chkUpdateMyDocuments.Location = New System.Drawing.Point(37, 31)
    Me.chkUpdateMyDocuments.Name = "chkUpdateMyDocuments"
    Me.chkUpdateMyDocuments.Size = New System.Drawing.Size(265, 17)
    Me.chkUpdateMyDocuments.TabIndex = 0
    Me.chkUpdateMyDocuments.Text = "Update My Documents content on program startup"
    Me.chkUpdateMyDocuments.UseVisualStyleBackColor = True
    '
    'GroupBox4
    '
    Me.GroupBox4.AutoSize = True
    Me.GroupBox4.Controls.Add(Me.lblMinutes)
    Me.GroupBox4.Controls.Add(Me.updBackupInterval)
    Me.GroupBox4.Controls.Add(Me.lblProjectBackup)
    Me.GroupBox4.Controls.Add(Me.rdbBackupEnabled)
    Me.GroupBox4.Controls.Add(Me.rdbBackupDisabled)
    Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
    Me.GroupBox4.Location = New System.Drawing.Point(3, 309)
    Me.GroupBox4.Name = "GroupBox4"
    Me.GroupBox4.Size = New System.Drawing.Size(586, 95)
    Me.GroupBox4.TabIndex = 3
    Me.GroupBox4.TabStop = False
    Me.GroupBox4.Text = "Project backup"
    '
    'lblMinutes
    '
    Me.lblMinutes.Location = New System.Drawing.Point(273, 56)
    Me.lblMinutes.Name = "lblMinutes"
    Me.lblMinutes.Size = New System.Drawing.Size(77, 23)
    Me.lblMinutes.TabIndex = 4
    Me.lblMinutes.Text = "minutes"
    '
    'updBackupInterval
    '
    Me.updBackupInterval.BackColor = System.Drawing.SystemColors.Window
    Me.updBackupInterval.Location = New System.Drawing.Point(168, 54)
    Me.updBackupInterval.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
    Me.updBackupInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.updBackupInterval.Name = "updBackupInterval"
    Me.updBackupInterval.ReadOnly = True
    Me.updBackupInterval.Size = New System.Drawing.Size(101, 20)
    Me.updBackupInterval.TabIndex = 2
    Me.updBackupInterval.Value = New Decimal(New Integer() {5, 0, 0, 0})
    '
    'lblProjectBackup
    '
    Me.lblProjectBackup.Location = New System.Drawing.Point(8, 56)
    Me.lblProjectBackup.Name = "lblProjectBackup"
    Me.lblProjectBackup.Size = New System.Drawing.Size(153, 23)
    Me.lblProjectBackup.TabIndex = 2
    Me.lblProjectBackup.Text = "Project backup interval:"
    Me.lblProjectBackup.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'rdbBackupEnabled
    '
    Me.rdbBackupEnabled.AutoSize = True
    Me.rdbBackupEnabled.Location = New System.Drawing.Point(166, 19)
    Me.rdbBackupEnabled.Name = "rdbBackupEnabled"
    Me.rdbBackupEnabled.Size = New System.Drawing.Size(64, 17)
    Me.rdbBackupEnabled.TabIndex = 0
    Me.rdbBackupEnabled.TabStop = True
    Me.rdbBackupEnabled.Text = "Enabled"
    Me.rdbBackupEnabled.UseVisualStyleBackColor = True
    '
    'rdbBackupDisabled
    '
    Me.rdbBackupDisabled.AutoSize = True
    Me.rdbBackupDisabled.Location = New System.Drawing.Point(276, 19)
    Me.rdbBackupDisabled.Name = "rdbBackupDisabled"
    Me.rdbBackupDisabled.Size = New System.Drawing.Size(66, 17)
    Me.rdbBackupDisabled.TabIndex = 1
    Me.rdbBackupDisabled.TabStop = True
    Me.rdbBackupDisabled.Text = "Disabled"
    Me.rdbBackupDisabled.UseVisualStyleBackColor = True
    '
    'ControlOptionsGeneral
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoSize = True
    Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.Controls.Add(Me.TableLayoutPanel3)
    Me.Name = "ControlOptionsGeneral"
    Me.Size = New System.Drawing.Size(592, 407)
    Me.TableLayoutPanel3.ResumeLayout(False)
    Me.TableLayoutPanel3.PerformLayout()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.GroupBox3.ResumeLayout(False)
    Me.GroupBox3.PerformLayout()
    Me.GroupBox4.ResumeLayout(False)
    Me.GroupBox4.PerformLayout()
    CType(Me.updBackupInterval, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents cmbTimeFormat As System.Windows.Forms.ComboBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents cmbDateFormat As System.Windows.Forms.ComboBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
  Friend WithEvents txtUndoBufferSize As Calbezo.Hazop.TextboxErr
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents rdbUndoFixed As System.Windows.Forms.RadioButton
  Friend WithEvents rdbUndoUnlimited As System.Windows.Forms.RadioButton
  Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
  Friend WithEvents chkShowProjectSelectionAtStartup As System.Windows.Forms.CheckBox
  Friend WithEvents chkPlaySound As System.Windows.Forms.CheckBox
  Friend WithEvents chkUpdateMyDocuments As System.Windows.Forms.CheckBox
  Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
  Friend WithEvents lblMinutes As System.Windows.Forms.Label
  Friend WithEvents updBackupInterval As System.Windows.Forms.NumericUpDown
  Friend WithEvents lblProjectBackup As System.Windows.Forms.Label
  Friend WithEvents rdbBackupEnabled As System.Windows.Forms.RadioButton
  Friend WithEvents rdbBackupDisabled As System.Windows.Forms.RadioButton

End Class
