<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlRiskRankings
    Inherits Calbezo.Hazop.ControlTreeviewBase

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.lnkAddPreDefinedRiskRanking = New LinkLabelEx
        Me.lnkDelete = New LinkLabelEx
        Me.tvwTree = New System.Windows.Forms.TreeView
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.splSplit = New Calbezo.Reporting.SplitContainerEx
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.lnkAddEmptyRiskRanking = New LinkLabelEx
        Me.lnkHelp = New LinkLabelEx
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.splSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splSplit.Panel1.SuspendLayout()
        Me.splSplit.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 14)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Risk Ranking"
        '
        'lnkAddPreDefinedRiskRanking
        '
        Me.lnkAddPreDefinedRiskRanking.AutoSize = True
        Me.lnkAddPreDefinedRiskRanking.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkAddPreDefinedRiskRanking.Location = New System.Drawing.Point(118, 6)
        Me.lnkAddPreDefinedRiskRanking.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkAddPreDefinedRiskRanking.Name = "lnkAddPreDefinedRiskRanking"
        Me.lnkAddPreDefinedRiskRanking.Size = New System.Drawing.Size(183, 13)
        Me.lnkAddPreDefinedRiskRanking.TabIndex = 0
        Me.lnkAddPreDefinedRiskRanking.TabStop = True
        Me.lnkAddPreDefinedRiskRanking.Text = "&Add Pre-Defined Risk Ranking Matrix"
        Me.lnkAddPreDefinedRiskRanking.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkDelete
        '
        Me.lnkDelete.AutoSize = True
        Me.lnkDelete.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkDelete.Location = New System.Drawing.Point(469, 6)
        Me.lnkDelete.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkDelete.Name = "lnkDelete"
        Me.lnkDelete.Size = New System.Drawing.Size(38, 13)
        Me.lnkDelete.TabIndex = 2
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
        Me.tvwTree.Size = New System.Drawing.Size(198, 398)
        Me.tvwTree.TabIndex = 0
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
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(784, 433)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'splSplit
        '
        Me.splSplit.Cursor = System.Windows.Forms.Cursors.Default
        Me.splSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.splSplit.Location = New System.Drawing.Point(4, 31)
        Me.splSplit.Minimised = False
        Me.splSplit.Name = "splSplit"
        '
        'splSplit.Panel1
        '
        Me.splSplit.Panel1.Controls.Add(Me.tvwTree)
        Me.splSplit.ShowAutoMinimiseHandle = True
        Me.splSplit.Size = New System.Drawing.Size(776, 398)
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
        Me.TableLayoutPanel2.ColumnCount = 8
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkAddPreDefinedRiskRanking, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkDelete, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkAddEmptyRiskRanking, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkHelp, 6, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(1, 1)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(782, 26)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'lnkAddEmptyRiskRanking
        '
        Me.lnkAddEmptyRiskRanking.AutoSize = True
        Me.lnkAddEmptyRiskRanking.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkAddEmptyRiskRanking.Location = New System.Drawing.Point(307, 6)
        Me.lnkAddEmptyRiskRanking.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkAddEmptyRiskRanking.Name = "lnkAddEmptyRiskRanking"
        Me.lnkAddEmptyRiskRanking.Size = New System.Drawing.Size(156, 13)
        Me.lnkAddEmptyRiskRanking.TabIndex = 1
        Me.lnkAddEmptyRiskRanking.TabStop = True
        Me.lnkAddEmptyRiskRanking.Text = "Add &Empty Risk Ranking Matrix"
        Me.lnkAddEmptyRiskRanking.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkHelp
        '
        Me.lnkHelp.AutoSize = True
        Me.lnkHelp.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkHelp.Location = New System.Drawing.Point(513, 6)
        Me.lnkHelp.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(29, 13)
        Me.lnkHelp.TabIndex = 2
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "&Help"
        Me.lnkHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ControlRiskRankings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ControlRiskRankings"
        Me.Size = New System.Drawing.Size(784, 433)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.splSplit.Panel1.ResumeLayout(False)
        CType(Me.splSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splSplit.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tvwTree As System.Windows.Forms.TreeView
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents splSplit As Calbezo.Reporting.SplitContainerEx
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lnkAddPreDefinedRiskRanking As LinkLabelEx
    Friend WithEvents lnkDelete As LinkLabelEx
    Friend WithEvents lnkAddEmptyRiskRanking As LinkLabelEx
    Friend WithEvents lnkHelp As LinkLabelEx
End Class
