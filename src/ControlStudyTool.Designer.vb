<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlStudyTool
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
        Me.cmbSession = New System.Windows.Forms.ComboBox()
        Me.cmbNode = New System.Windows.Forms.ComboBox()
        Me.cmbParameter = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDeviation = New System.Windows.Forms.Label()
        Me.lblGuideWord = New System.Windows.Forms.Label()
        Me.cmbGuideWord = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkCreateActionWhenExistingModified = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkEditAllSessions = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.rdbCellEditKeyPress = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.trkFontSize = New System.Windows.Forms.TrackBar()
        Me.rdbCellEditEntry = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.trkFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbSession
        '
        Me.cmbSession.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSession.FormattingEnabled = True
        Me.cmbSession.Location = New System.Drawing.Point(59, 6)
        Me.cmbSession.Name = "cmbSession"
        Me.cmbSession.Size = New System.Drawing.Size(160, 21)
        Me.cmbSession.TabIndex = 0
        '
        'cmbNode
        '
        Me.cmbNode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNode.FormattingEnabled = True
        Me.cmbNode.Location = New System.Drawing.Point(267, 6)
        Me.cmbNode.Name = "cmbNode"
        Me.cmbNode.Size = New System.Drawing.Size(160, 21)
        Me.cmbNode.TabIndex = 1
        '
        'cmbParameter
        '
        Me.cmbParameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbParameter.FormattingEnabled = True
        Me.cmbParameter.Location = New System.Drawing.Point(497, 6)
        Me.cmbParameter.Name = "cmbParameter"
        Me.cmbParameter.Size = New System.Drawing.Size(160, 21)
        Me.cmbParameter.TabIndex = 2
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoScroll = True
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 8
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbSession, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbNode, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDeviation, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblGuideWord, 6, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbGuideWord, 7, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbParameter, 5, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 29)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(3)
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(940, 33)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(6, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Session:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(225, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 27)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Node:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDeviation
        '
        Me.lblDeviation.AutoSize = True
        Me.lblDeviation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDeviation.Location = New System.Drawing.Point(433, 3)
        Me.lblDeviation.Name = "lblDeviation"
        Me.lblDeviation.Size = New System.Drawing.Size(58, 27)
        Me.lblDeviation.TabIndex = 3
        Me.lblDeviation.Text = "Parameter:"
        Me.lblDeviation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGuideWord
        '
        Me.lblGuideWord.AutoSize = True
        Me.lblGuideWord.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblGuideWord.Location = New System.Drawing.Point(663, 3)
        Me.lblGuideWord.Name = "lblGuideWord"
        Me.lblGuideWord.Size = New System.Drawing.Size(67, 27)
        Me.lblGuideWord.TabIndex = 4
        Me.lblGuideWord.Text = "Guide Word:"
        Me.lblGuideWord.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbGuideWord
        '
        Me.cmbGuideWord.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGuideWord.FormattingEnabled = True
        Me.cmbGuideWord.Location = New System.Drawing.Point(736, 6)
        Me.cmbGuideWord.Name = "cmbGuideWord"
        Me.cmbGuideWord.Size = New System.Drawing.Size(159, 21)
        Me.cmbGuideWord.TabIndex = 3
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel1, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel3, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(940, 62)
        Me.TableLayoutPanel2.TabIndex = 4
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel3.ColumnCount = 11
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.chkCreateActionWhenExistingModified, 9, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label6, 8, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label4, 6, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.chkEditAllSessions, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label5, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.rdbCellEditKeyPress, 4, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label3, 5, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.trkFontSize, 7, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.rdbCellEditEntry, 3, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(934, 23)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'chkCreateActionWhenExistingModified
        '
        Me.chkCreateActionWhenExistingModified.AutoSize = True
        Me.chkCreateActionWhenExistingModified.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkCreateActionWhenExistingModified.Location = New System.Drawing.Point(644, 3)
        Me.chkCreateActionWhenExistingModified.Name = "chkCreateActionWhenExistingModified"
        Me.chkCreateActionWhenExistingModified.Size = New System.Drawing.Size(287, 17)
        Me.chkCreateActionWhenExistingModified.TabIndex = 5
        Me.chkCreateActionWhenExistingModified.Text = "Create a new action when an existing action is modified"
        Me.chkCreateActionWhenExistingModified.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Location = New System.Drawing.Point(625, 0)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 23)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "+"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Location = New System.Drawing.Point(525, 0)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(10, 23)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "-"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkEditAllSessions
        '
        Me.chkEditAllSessions.AutoSize = True
        Me.chkEditAllSessions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkEditAllSessions.Location = New System.Drawing.Point(11, 3)
        Me.chkEditAllSessions.Name = "chkEditAllSessions"
        Me.chkEditAllSessions.Size = New System.Drawing.Size(153, 17)
        Me.chkEditAllSessions.TabIndex = 0
        Me.chkEditAllSessions.Text = "Allow editing of all sessions"
        Me.chkEditAllSessions.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Location = New System.Drawing.Point(179, 0)
        Me.Label5.Margin = New System.Windows.Forms.Padding(12, 0, 3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 23)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Cell edit:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rdbCellEditKeyPress
        '
        Me.rdbCellEditKeyPress.AutoSize = True
        Me.rdbCellEditKeyPress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rdbCellEditKeyPress.Location = New System.Drawing.Point(303, 3)
        Me.rdbCellEditKeyPress.Name = "rdbCellEditKeyPress"
        Me.rdbCellEditKeyPress.Size = New System.Drawing.Size(158, 17)
        Me.rdbCellEditKeyPress.TabIndex = 2
        Me.rdbCellEditKeyPress.TabStop = True
        Me.rdbCellEditKeyPress.Text = "On key press or mouse click"
        Me.rdbCellEditKeyPress.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Location = New System.Drawing.Point(467, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 23)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Font size:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'trkFontSize
        '
        Me.trkFontSize.AutoSize = False
        Me.trkFontSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trkFontSize.LargeChange = 1
        Me.trkFontSize.Location = New System.Drawing.Point(535, 0)
        Me.trkFontSize.Margin = New System.Windows.Forms.Padding(0)
        Me.trkFontSize.Maximum = 12
        Me.trkFontSize.Name = "trkFontSize"
        Me.trkFontSize.Size = New System.Drawing.Size(90, 23)
        Me.trkFontSize.TabIndex = 3
        Me.trkFontSize.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'rdbCellEditEntry
        '
        Me.rdbCellEditEntry.AutoSize = True
        Me.rdbCellEditEntry.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rdbCellEditEntry.Location = New System.Drawing.Point(232, 3)
        Me.rdbCellEditEntry.Name = "rdbCellEditEntry"
        Me.rdbCellEditEntry.Size = New System.Drawing.Size(65, 17)
        Me.rdbCellEditEntry.TabIndex = 1
        Me.rdbCellEditEntry.TabStop = True
        Me.rdbCellEditEntry.Text = "On entry"
        Me.rdbCellEditEntry.UseVisualStyleBackColor = True
        '
        'ControlStudyTool
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.DoubleBuffered = True
        Me.Name = "ControlStudyTool"
        Me.Size = New System.Drawing.Size(940, 62)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.trkFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmbSession As System.Windows.Forms.ComboBox
    Friend WithEvents cmbNode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbParameter As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDeviation As System.Windows.Forms.Label
    Friend WithEvents lblGuideWord As System.Windows.Forms.Label
    Friend WithEvents cmbGuideWord As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkEditAllSessions As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents rdbCellEditEntry As System.Windows.Forms.RadioButton
    Friend WithEvents rdbCellEditKeyPress As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents trkFontSize As System.Windows.Forms.TrackBar
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkCreateActionWhenExistingModified As System.Windows.Forms.CheckBox

End Class
