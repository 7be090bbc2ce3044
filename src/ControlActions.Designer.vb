<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlActions
    Inherits ControlTreeviewBase

    'Form overrides dispose to clean up the component list.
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

    Private Sub InitializeComponent()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lnkAddAction = New Calbezo.Hazop.LinkLabelEx()
        Me.lnkDelete = New Calbezo.Hazop.LinkLabelEx()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.splSplit = New Calbezo.Reporting.SplitContainerEx()
        Me.tvwTree = New System.Windows.Forms.TreeView()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.pctSeparator = New System.Windows.Forms.Panel()
        Me.lnkAddTask = New Calbezo.Hazop.LinkLabelEx()
        Me.lnkSpelling = New Calbezo.Hazop.LinkLabelEx()
        Me.lnkHelp = New Calbezo.Hazop.LinkLabelEx()
        Me.lnkRecordUp = New Calbezo.Hazop.LinkLabelEx()
        Me.lnkRecordDown = New Calbezo.Hazop.LinkLabelEx()
        Me.ctlAutocompleteMode = New Calbezo.Hazop.ControlAutocompleteMode()
        Me.splMain = New Calbezo.Reporting.SplitContainerEx()
        Me.ctlLibrary = New Calbezo.Hazop.ControlLibrarySelection()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.splSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splSplit.Panel1.SuspendLayout()
        Me.splSplit.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.splMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splMain.Panel1.SuspendLayout()
        Me.splMain.Panel2.SuspendLayout()
        Me.splMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(6, 6)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(6)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(49, 14)
        Me.lblTitle.TabIndex = 3
        Me.lblTitle.Text = "Actions"
        '
        'lnkAddAction
        '
        Me.lnkAddAction.AutoSize = True
        Me.lnkAddAction.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkAddAction.Location = New System.Drawing.Point(89, 6)
        Me.lnkAddAction.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkAddAction.Name = "lnkAddAction"
        Me.lnkAddAction.Size = New System.Drawing.Size(59, 13)
        Me.lnkAddAction.TabIndex = 0
        Me.lnkAddAction.TabStop = True
        Me.lnkAddAction.Text = "&Add Action"
        Me.lnkAddAction.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkDelete
        '
        Me.lnkDelete.AutoSize = True
        Me.lnkDelete.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkDelete.Location = New System.Drawing.Point(357, 6)
        Me.lnkDelete.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkDelete.Name = "lnkDelete"
        Me.lnkDelete.Size = New System.Drawing.Size(38, 13)
        Me.lnkDelete.TabIndex = 4
        Me.lnkDelete.TabStop = True
        Me.lnkDelete.Text = "&Delete"
        Me.lnkDelete.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.splSplit, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(724, 250)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'splSplit
        '
        Me.splSplit.Cursor = System.Windows.Forms.Cursors.Default
        Me.splSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.splSplit.Location = New System.Drawing.Point(4, 36)
        Me.splSplit.Minimised = false
        Me.splSplit.Name = "splSplit"
        '
        'splSplit.Panel1
        '
        Me.splSplit.Panel1.Controls.Add(Me.tvwTree)
        Me.splSplit.ShowAutoMinimiseHandle = true
        Me.splSplit.Size = New System.Drawing.Size(716, 210)
        Me.splSplit.SplitterBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.splSplit.SplitterBorderColor = System.Drawing.SystemColors.ControlDark
        Me.splSplit.SplitterDistance = 200
        Me.splSplit.SplitterDistanceNormal = 0
        Me.splSplit.SplitterWidth = 9
        Me.splSplit.TabIndex = 1
        '
        'tvwTree
        '
        Me.tvwTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwTree.FullRowSelect = True
        Me.tvwTree.HideSelection = False
        Me.tvwTree.Location = New System.Drawing.Point(0, 0)
        Me.tvwTree.Name = "tvwTree"
        Me.tvwTree.Size = New System.Drawing.Size(200, 210)
        Me.tvwTree.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 12
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.pctSeparator, 9, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkAddTask, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblTitle, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkAddAction, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkDelete, 6, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkSpelling, 7, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkHelp, 8, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkRecordUp, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkRecordDown, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ctlAutocompleteMode, 10, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(1, 1)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(722, 31)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'pctSeparator
        '
        Me.pctSeparator.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctSeparator.Location = New System.Drawing.Point(493, 3)
        Me.pctSeparator.Margin = New System.Windows.Forms.Padding(10, 3, 10, 3)
        Me.pctSeparator.Name = "pctSeparator"
        Me.pctSeparator.Size = New System.Drawing.Size(1, 22)
        Me.pctSeparator.TabIndex = 7
        '
        'lnkAddTask
        '
        Me.lnkAddTask.AutoSize = True
        Me.lnkAddTask.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkAddTask.Location = New System.Drawing.Point(154, 6)
        Me.lnkAddTask.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkAddTask.Name = "lnkAddTask"
        Me.lnkAddTask.Size = New System.Drawing.Size(53, 13)
        Me.lnkAddTask.TabIndex = 1
        Me.lnkAddTask.TabStop = True
        Me.lnkAddTask.Text = "Add &Task"
        Me.lnkAddTask.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkSpelling
        '
        Me.lnkSpelling.AutoSize = True
        Me.lnkSpelling.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkSpelling.Location = New System.Drawing.Point(401, 6)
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
        Me.lnkHelp.Location = New System.Drawing.Point(451, 6)
        Me.lnkHelp.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(29, 13)
        Me.lnkHelp.TabIndex = 6
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "&Help"
        Me.lnkHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkRecordUp
        '
        Me.lnkRecordUp.AutoSize = True
        Me.lnkRecordUp.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkRecordUp.Location = New System.Drawing.Point(213, 6)
        Me.lnkRecordUp.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkRecordUp.Name = "lnkRecordUp"
        Me.lnkRecordUp.Size = New System.Drawing.Size(59, 13)
        Me.lnkRecordUp.TabIndex = 2
        Me.lnkRecordUp.TabStop = True
        Me.lnkRecordUp.Text = "Record &Up"
        Me.lnkRecordUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkRecordDown
        '
        Me.lnkRecordDown.AutoSize = True
        Me.lnkRecordDown.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkRecordDown.Location = New System.Drawing.Point(278, 6)
        Me.lnkRecordDown.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkRecordDown.Name = "lnkRecordDown"
        Me.lnkRecordDown.Size = New System.Drawing.Size(73, 13)
        Me.lnkRecordDown.TabIndex = 3
        Me.lnkRecordDown.TabStop = True
        Me.lnkRecordDown.Text = "Record &Down"
        Me.lnkRecordDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctlAutocompleteMode
        '
        Me.ctlAutocompleteMode.AutocompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.ctlAutocompleteMode.AutoSize = True
        Me.ctlAutocompleteMode.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ctlAutocompleteMode.BackColor = System.Drawing.Color.Transparent
        Me.ctlAutocompleteMode.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.ctlAutocompleteMode.Location = New System.Drawing.Point(507, 3)
        Me.ctlAutocompleteMode.Name = "ctlAutocompleteMode"
        Me.ctlAutocompleteMode.Size = New System.Drawing.Size(138, 25)
        Me.ctlAutocompleteMode.TabIndex = 8
        '
        'splMain
        '
        Me.splMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.splMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.splMain.Location = New System.Drawing.Point(0, 0)
        Me.splMain.Minimised = false
        Me.splMain.Name = "splMain"
        Me.splMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splMain.Panel1
        '
        Me.splMain.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'splMain.Panel2
        '
        Me.splMain.Panel2.Controls.Add(Me.ctlLibrary)
        Me.splMain.ShowAutoMinimiseHandle = true
        Me.splMain.Size = New System.Drawing.Size(724, 419)
        Me.splMain.SplitterBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.splMain.SplitterBorderColor = System.Drawing.SystemColors.ControlDark
        Me.splMain.SplitterDistance = 250
        Me.splMain.SplitterDistanceNormal = 255
        Me.splMain.SplitterWidth = 9
        Me.splMain.TabIndex = 0
        '
        'ctlLibrary
        '
        Me.ctlLibrary.AutoScroll = True
        Me.ctlLibrary.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ctlLibrary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlLibrary.IsModified = False
        Me.ctlLibrary.IsValidData = False
        Me.ctlLibrary.Location = New System.Drawing.Point(0, 0)
        Me.ctlLibrary.Name = "ctlLibrary"
        Me.ctlLibrary.NodeName = Nothing
        Me.ctlLibrary.Size = New System.Drawing.Size(724, 160)
        Me.ctlLibrary.TabIndex = 1
        '
        'ControlActions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.splMain)
        Me.Name = "ControlActions"
        Me.Size = New System.Drawing.Size(724, 419)
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.TableLayoutPanel1.PerformLayout
        Me.splSplit.Panel1.ResumeLayout(false)
        CType(Me.splSplit,System.ComponentModel.ISupportInitialize).EndInit
        Me.splSplit.ResumeLayout(false)
        Me.TableLayoutPanel2.ResumeLayout(false)
        Me.TableLayoutPanel2.PerformLayout
        Me.splMain.Panel1.ResumeLayout(false)
        Me.splMain.Panel2.ResumeLayout(false)
        CType(Me.splMain,System.ComponentModel.ISupportInitialize).EndInit
        Me.splMain.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents splMain As Calbezo.Reporting.SplitContainerEx
    Friend WithEvents ctlLibrary As Calbezo.Hazop.ControlLibrarySelection
    Friend WithEvents lnkAddTask As LinkLabelEx
    Friend WithEvents lnkDelete As LinkLabelEx
    Friend WithEvents lnkAddAction As LinkLabelEx
    Friend WithEvents lnkSpelling As LinkLabelEx
    Friend WithEvents lnkHelp As LinkLabelEx
    Friend WithEvents splSplit As Reporting.SplitContainerEx
    Friend WithEvents tvwTree As System.Windows.Forms.TreeView
    Friend WithEvents lnkRecordUp As LinkLabelEx
    Friend WithEvents lnkRecordDown As LinkLabelEx
    Friend WithEvents pctSeparator As System.Windows.Forms.Panel
    Friend WithEvents ctlAutocompleteMode As Calbezo.Hazop.ControlAutocompleteMode
End Class
