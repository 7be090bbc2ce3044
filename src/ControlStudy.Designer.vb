<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlStudy
    Inherits Calbezo.Hazop.ControlTreeviewBase

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing Then
				If Not (components Is Nothing) Then
					components.Dispose()
				End If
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
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.splSplit = New Calbezo.Reporting.SplitContainerEx
        Me.tvwTree = New System.Windows.Forms.TreeView
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.lnkResetColumnLayout = New LinkLabelEx
        Me.Label1 = New System.Windows.Forms.Label
        Me.lnkDelete = New LinkLabelEx
        Me.lnkAutoColumns = New LinkLabelEx
        Me.lnkRecordUp = New LinkLabelEx
        Me.lnkRecordDown = New LinkLabelEx
        Me.lnkSpelling = New LinkLabelEx
        Me.lnkHelp = New LinkLabelEx
        Me.lnkAutofitRows = New LinkLabelEx
        Me.ctlMinimiser = New Calbezo.Hazop.ControlMinimiser
        Me.ctlStudyTool = New Calbezo.Hazop.ControlStudyTool
        Me.splFind = New Calbezo.Reporting.SplitContainerEx
        Me.ctlFind = New Calbezo.Hazop.ControlStudyRecordFind
        CType(Me.splSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splSplit.Panel1.SuspendLayout()
        Me.splSplit.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.ctlMinimiser.SuspendLayout()
        CType(Me.splFind, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splFind.Panel1.SuspendLayout()
        Me.splFind.Panel2.SuspendLayout()
        Me.splFind.SuspendLayout()
        Me.SuspendLayout()
        '
        'splSplit
        '
        Me.splSplit.Cursor = System.Windows.Forms.Cursors.Default
        Me.splSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splSplit.Location = New System.Drawing.Point(4, 108)
        Me.splSplit.Minimised = False
        Me.splSplit.Name = "splSplit"
        '
        'splSplit.Panel1
        '
        Me.splSplit.Panel1.Controls.Add(Me.tvwTree)
        Me.splSplit.Panel1MinSize = 0
        Me.splSplit.ShowAutoMinimiseHandle = True
        Me.splSplit.Size = New System.Drawing.Size(928, 114)
        Me.splSplit.SplitterDistance = 188
        Me.splSplit.SplitterDistanceNormal = 0
        Me.splSplit.SplitterWidth = 9
        Me.splSplit.TabIndex = 0
        '
        'tvwTree
        '
        Me.tvwTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwTree.FullRowSelect = True
        Me.tvwTree.HideSelection = False
        Me.tvwTree.Location = New System.Drawing.Point(0, 0)
        Me.tvwTree.Name = "tvwTree"
        Me.tvwTree.Size = New System.Drawing.Size(188, 114)
        Me.tvwTree.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.splSplit, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(936, 226)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.ctlMinimiser, 0, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(928, 96)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 12
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.lnkResetColumnLayout, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkDelete, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkAutoColumns, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkRecordUp, 7, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkRecordDown, 8, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkSpelling, 9, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkHelp, 10, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkAutofitRows, 4, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(928, 26)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'lnkResetColumnLayout
        '
        Me.lnkResetColumnLayout.AutoSize = True
        Me.lnkResetColumnLayout.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkResetColumnLayout.Location = New System.Drawing.Point(323, 6)
        Me.lnkResetColumnLayout.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkResetColumnLayout.Name = "lnkResetColumnLayout"
        Me.lnkResetColumnLayout.Size = New System.Drawing.Size(108, 13)
        Me.lnkResetColumnLayout.TabIndex = 7
        Me.lnkResetColumnLayout.TabStop = True
        Me.lnkResetColumnLayout.Text = "&Reset Column Layout"
        Me.lnkResetColumnLayout.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Hazop Study"
        '
        'lnkDelete
        '
        Me.lnkDelete.AutoSize = True
        Me.lnkDelete.Enabled = False
        Me.lnkDelete.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkDelete.Location = New System.Drawing.Point(120, 6)
        Me.lnkDelete.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkDelete.Name = "lnkDelete"
        Me.lnkDelete.Size = New System.Drawing.Size(38, 13)
        Me.lnkDelete.TabIndex = 0
        Me.lnkDelete.TabStop = True
        Me.lnkDelete.Text = "&Delete"
        Me.lnkDelete.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkAutoColumns
        '
        Me.lnkAutoColumns.AutoSize = True
        Me.lnkAutoColumns.Enabled = False
        Me.lnkAutoColumns.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkAutoColumns.Location = New System.Drawing.Point(164, 6)
        Me.lnkAutoColumns.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkAutoColumns.Name = "lnkAutoColumns"
        Me.lnkAutoColumns.Size = New System.Drawing.Size(80, 13)
        Me.lnkAutoColumns.TabIndex = 1
        Me.lnkAutoColumns.TabStop = True
        Me.lnkAutoColumns.Text = "&Autofit Columns"
        Me.lnkAutoColumns.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkRecordUp
        '
        Me.lnkRecordUp.AutoSize = True
        Me.lnkRecordUp.Enabled = False
        Me.lnkRecordUp.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkRecordUp.Location = New System.Drawing.Point(437, 6)
        Me.lnkRecordUp.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkRecordUp.Name = "lnkRecordUp"
        Me.lnkRecordUp.Size = New System.Drawing.Size(59, 13)
        Me.lnkRecordUp.TabIndex = 3
        Me.lnkRecordUp.TabStop = True
        Me.lnkRecordUp.Text = "Record &Up"
        Me.lnkRecordUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkRecordDown
        '
        Me.lnkRecordDown.AutoSize = True
        Me.lnkRecordDown.Enabled = False
        Me.lnkRecordDown.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkRecordDown.Location = New System.Drawing.Point(502, 6)
        Me.lnkRecordDown.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkRecordDown.Name = "lnkRecordDown"
        Me.lnkRecordDown.Size = New System.Drawing.Size(73, 13)
        Me.lnkRecordDown.TabIndex = 4
        Me.lnkRecordDown.TabStop = True
        Me.lnkRecordDown.Text = "Record &Down"
        Me.lnkRecordDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkSpelling
        '
        Me.lnkSpelling.AutoSize = True
        Me.lnkSpelling.Enabled = False
        Me.lnkSpelling.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkSpelling.Location = New System.Drawing.Point(581, 6)
        Me.lnkSpelling.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkSpelling.Name = "lnkSpelling"
        Me.lnkSpelling.Size = New System.Drawing.Size(44, 13)
        Me.lnkSpelling.TabIndex = 5
        Me.lnkSpelling.TabStop = True
        Me.lnkSpelling.Text = "&Spelling"
        Me.lnkSpelling.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkHelp
        '
        Me.lnkHelp.AutoSize = True
        Me.lnkHelp.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkHelp.Location = New System.Drawing.Point(631, 6)
        Me.lnkHelp.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(29, 13)
        Me.lnkHelp.TabIndex = 6
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "&Help"
        Me.lnkHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkAutofitRows
        '
        Me.lnkAutofitRows.AutoSize = True
        Me.lnkAutofitRows.Enabled = False
        Me.lnkAutofitRows.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkAutofitRows.Location = New System.Drawing.Point(250, 6)
        Me.lnkAutofitRows.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkAutofitRows.Name = "lnkAutofitRows"
        Me.lnkAutofitRows.Size = New System.Drawing.Size(67, 13)
        Me.lnkAutofitRows.TabIndex = 2
        Me.lnkAutofitRows.TabStop = True
        Me.lnkAutofitRows.Text = "&Autofit Rows"
        Me.lnkAutofitRows.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctlMinimiser
        '
        Me.ctlMinimiser.Controls.Add(Me.ctlStudyTool)
        Me.ctlMinimiser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlMinimiser.Location = New System.Drawing.Point(0, 26)
        Me.ctlMinimiser.Margin = New System.Windows.Forms.Padding(0)
        Me.ctlMinimiser.Minimised = False
        Me.ctlMinimiser.Name = "ctlMinimiser"
        Me.ctlMinimiser.Size = New System.Drawing.Size(928, 70)
        Me.ctlMinimiser.TabIndex = 1
        Me.ctlMinimiser.Text = "ControlMinimiser1"
        '
        'ctlStudyTool
        '
        Me.ctlStudyTool.AutoSize = True
        Me.ctlStudyTool.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ctlStudyTool.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ctlStudyTool.Location = New System.Drawing.Point(0, 0)
        Me.ctlStudyTool.Name = "ctlStudyTool"
        Me.ctlStudyTool.SessionID = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.ctlStudyTool.Size = New System.Drawing.Size(940, 62)
        Me.ctlStudyTool.TabIndex = 0
        '
        'splFind
        '
        Me.splFind.Cursor = System.Windows.Forms.Cursors.Default
        Me.splFind.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splFind.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.splFind.Location = New System.Drawing.Point(0, 0)
        Me.splFind.Minimised = False
        Me.splFind.Name = "splFind"
        Me.splFind.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splFind.Panel1
        '
        Me.splFind.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'splFind.Panel2
        '
        Me.splFind.Panel2.Controls.Add(Me.ctlFind)
        Me.splFind.Panel2MinSize = 0
        Me.splFind.ShowAutoMinimiseHandle = True
        Me.splFind.Size = New System.Drawing.Size(936, 520)
        Me.splFind.SplitterDistance = 226
        Me.splFind.SplitterDistanceNormal = 0
        Me.splFind.SplitterWidth = 9
        Me.splFind.TabIndex = 0
        '
        'ctlFind
        '
        Me.ctlFind.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlFind.Location = New System.Drawing.Point(0, 0)
        Me.ctlFind.Name = "ctlFind"
        Me.ctlFind.Size = New System.Drawing.Size(936, 285)
        Me.ctlFind.TabIndex = 1
        '
        'ControlStudy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.splFind)
        Me.Name = "ControlStudy"
        Me.Size = New System.Drawing.Size(936, 520)
        Me.splSplit.Panel1.ResumeLayout(False)
        CType(Me.splSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splSplit.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ctlMinimiser.ResumeLayout(False)
        Me.ctlMinimiser.PerformLayout()
        Me.splFind.Panel1.ResumeLayout(False)
        Me.splFind.Panel2.ResumeLayout(False)
        CType(Me.splFind, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splFind.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents splSplit As Calbezo.Reporting.SplitContainerEx
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ctlMinimiser As Calbezo.Hazop.ControlMinimiser
    Friend WithEvents ctlStudyTool As Calbezo.Hazop.ControlStudyTool
    Friend WithEvents splFind As Calbezo.Reporting.SplitContainerEx
    Friend WithEvents ctlFind As Calbezo.Hazop.ControlStudyRecordFind
    Friend WithEvents lnkDelete As LinkLabelEx
    Friend WithEvents lnkAutofitRows As LinkLabelEx
    Friend WithEvents lnkAutoColumns As LinkLabelEx
    Friend WithEvents lnkRecordUp As LinkLabelEx
    Friend WithEvents lnkRecordDown As LinkLabelEx
    Friend WithEvents lnkSpelling As LinkLabelEx
    Friend WithEvents lnkHelp As LinkLabelEx
    Friend WithEvents tvwTree As System.Windows.Forms.TreeView
    Friend WithEvents lnkResetColumnLayout As LinkLabelEx
End Class
