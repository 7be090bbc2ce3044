<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlNodes
    Inherits ControlTreeviewBase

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
        Me.Label1 = New System.Windows.Forms.Label
        Me.lnkAddNode = New LinkLabelEx
        Me.lnkDelete = New LinkLabelEx
        Me.tvwTree = New System.Windows.Forms.TreeView
        Me.splSplit = New Calbezo.Reporting.SplitContainerEx
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.ctlAutocompleteMode = New ControlAutocompleteMode
        Me.pctSeparator = New System.Windows.Forms.Panel
        Me.lnkAddChildNode = New LinkLabelEx
        Me.lnkSpelling = New LinkLabelEx
        Me.lnkHelp = New LinkLabelEx
        Me.lnkRecordDown = New LinkLabelEx
        Me.lnkRecordUp = New LinkLabelEx
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.splMain = New Calbezo.Reporting.SplitContainerEx
        Me.ctlLibrary = New ControlLibrarySelection
        CType(Me.splSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splSplit.Panel1.SuspendLayout()
        Me.splSplit.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.splMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splMain.Panel1.SuspendLayout()
        Me.splMain.Panel2.SuspendLayout()
        Me.splMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 14)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Nodes"
        '
        'lnkAddNode
        '
        Me.lnkAddNode.AutoSize = True
        Me.lnkAddNode.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkAddNode.Location = New System.Drawing.Point(82, 6)
        Me.lnkAddNode.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkAddNode.Name = "lnkAddNode"
        Me.lnkAddNode.Size = New System.Drawing.Size(55, 13)
        Me.lnkAddNode.TabIndex = 0
        Me.lnkAddNode.TabStop = True
        Me.lnkAddNode.Text = "&Add Node"
        Me.lnkAddNode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkDelete
        '
        Me.lnkDelete.AutoSize = True
        Me.lnkDelete.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkDelete.Location = New System.Drawing.Point(374, 6)
        Me.lnkDelete.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkDelete.Name = "lnkDelete"
        Me.lnkDelete.Size = New System.Drawing.Size(38, 13)
        Me.lnkDelete.TabIndex = 4
        Me.lnkDelete.TabStop = True
        Me.lnkDelete.Text = "&Delete"
        Me.lnkDelete.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tvwTree
        '
        Me.tvwTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwTree.FullRowSelect = True
        Me.tvwTree.HideSelection = False
        Me.tvwTree.Location = New System.Drawing.Point(0, 0)
        Me.tvwTree.Name = "tvwTree"
        Me.tvwTree.Size = New System.Drawing.Size(198, 300)
        Me.tvwTree.TabIndex = 0
        '
        'splSplit
        '
        Me.splSplit.Cursor = System.Windows.Forms.Cursors.Default
        Me.splSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.splSplit.Location = New System.Drawing.Point(4, 36)
        Me.splSplit.Minimised = False
        Me.splSplit.Name = "splSplit"
        '
        'splSplit.Panel1
        '
        Me.splSplit.Panel1.Controls.Add(Me.tvwTree)
        Me.splSplit.ShowAutoMinimiseHandle = True
        Me.splSplit.Size = New System.Drawing.Size(766, 300)
        Me.splSplit.SplitterBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.splSplit.SplitterBorderColor = System.Drawing.SystemColors.ControlDark
        Me.splSplit.SplitterDistance = 198
        Me.splSplit.SplitterDistanceNormal = 198
        Me.splSplit.SplitterWidth = 9
        Me.splSplit.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 12
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 154.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.ctlAutocompleteMode, 10, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.pctSeparator, 9, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkAddNode, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkDelete, 6, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkAddChildNode, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkSpelling, 7, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkHelp, 8, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkRecordDown, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkRecordUp, 4, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(1, 1)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(772, 31)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'ctlAutocompleteMode
        '
        Me.ctlAutocompleteMode.AutocompleteMode = TextBoxEx.AutoCompleteModeOptions.None
        Me.ctlAutocompleteMode.AutoSize = True
        Me.ctlAutocompleteMode.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ctlAutocompleteMode.BackColor = System.Drawing.Color.Transparent
        Me.ctlAutocompleteMode.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.ctlAutocompleteMode.Location = New System.Drawing.Point(524, 3)
        Me.ctlAutocompleteMode.Name = "ctlAutocompleteMode"
        Me.ctlAutocompleteMode.Size = New System.Drawing.Size(138, 25)
        Me.ctlAutocompleteMode.TabIndex = 10
        '
        'pctSeparator
        '
        Me.pctSeparator.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctSeparator.Location = New System.Drawing.Point(510, 3)
        Me.pctSeparator.Margin = New System.Windows.Forms.Padding(10, 3, 10, 3)
        Me.pctSeparator.Name = "pctSeparator"
        Me.pctSeparator.Size = New System.Drawing.Size(1, 22)
        Me.pctSeparator.TabIndex = 7
        '
        'lnkAddChildNode
        '
        Me.lnkAddChildNode.AutoSize = True
        Me.lnkAddChildNode.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkAddChildNode.Location = New System.Drawing.Point(143, 6)
        Me.lnkAddChildNode.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkAddChildNode.Name = "lnkAddChildNode"
        Me.lnkAddChildNode.Size = New System.Drawing.Size(81, 13)
        Me.lnkAddChildNode.TabIndex = 1
        Me.lnkAddChildNode.TabStop = True
        Me.lnkAddChildNode.Text = "Add &Child Node"
        Me.lnkAddChildNode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkSpelling
        '
        Me.lnkSpelling.AutoSize = True
        Me.lnkSpelling.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkSpelling.Location = New System.Drawing.Point(418, 6)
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
        Me.lnkHelp.Location = New System.Drawing.Point(468, 6)
        Me.lnkHelp.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(29, 13)
        Me.lnkHelp.TabIndex = 6
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "&Help"
        Me.lnkHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkRecordDown
        '
        Me.lnkRecordDown.AutoSize = True
        Me.lnkRecordDown.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkRecordDown.Location = New System.Drawing.Point(295, 6)
        Me.lnkRecordDown.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkRecordDown.Name = "lnkRecordDown"
        Me.lnkRecordDown.Size = New System.Drawing.Size(73, 13)
        Me.lnkRecordDown.TabIndex = 3
        Me.lnkRecordDown.TabStop = True
        Me.lnkRecordDown.Text = "Record &Down"
        Me.lnkRecordDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkRecordUp
        '
        Me.lnkRecordUp.AutoSize = True
        Me.lnkRecordUp.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkRecordUp.Location = New System.Drawing.Point(230, 6)
        Me.lnkRecordUp.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkRecordUp.Name = "lnkRecordUp"
        Me.lnkRecordUp.Size = New System.Drawing.Size(59, 13)
        Me.lnkRecordUp.TabIndex = 2
        Me.lnkRecordUp.TabStop = True
        Me.lnkRecordUp.Text = "Record &Up"
        Me.lnkRecordUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(774, 340)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'splMain
        '
        Me.splMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.splMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.splMain.Location = New System.Drawing.Point(0, 0)
        Me.splMain.Minimised = False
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
        Me.splMain.ShowAutoMinimiseHandle = True
        Me.splMain.Size = New System.Drawing.Size(774, 564)
        Me.splMain.SplitterBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.splMain.SplitterBorderColor = System.Drawing.SystemColors.ControlDark
        Me.splMain.SplitterDistance = 340
        Me.splMain.SplitterDistanceNormal = 340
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
        Me.ctlLibrary.Size = New System.Drawing.Size(774, 215)
        Me.ctlLibrary.TabIndex = 1
        '
        'ControlNodes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.splMain)
        Me.Name = "ControlNodes"
        Me.Size = New System.Drawing.Size(774, 564)
        Me.splSplit.Panel1.ResumeLayout(False)
        CType(Me.splSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splSplit.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.splMain.Panel1.ResumeLayout(False)
        Me.splMain.Panel2.ResumeLayout(False)
        CType(Me.splMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tvwTree As System.Windows.Forms.TreeView
    Friend WithEvents splSplit As Reporting.SplitContainerEx
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents splMain As Reporting.SplitContainerEx
    Friend WithEvents ctlLibrary As ControlLibrarySelection
    Friend WithEvents lnkAddNode As LinkLabelEx
    Friend WithEvents lnkDelete As LinkLabelEx
    Friend WithEvents lnkAddChildNode As LinkLabelEx
    Friend WithEvents lnkSpelling As LinkLabelEx
    Friend WithEvents lnkHelp As LinkLabelEx
    Friend WithEvents lnkRecordUp As LinkLabelEx
    Friend WithEvents lnkRecordDown As LinkLabelEx
    Friend WithEvents pctSeparator As System.Windows.Forms.Panel
    Friend WithEvents ctlAutocompleteMode As ControlAutocompleteMode

End Class
