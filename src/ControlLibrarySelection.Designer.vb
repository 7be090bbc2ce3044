<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlLibrarySelection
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
        Me.lvwSelection = New System.Windows.Forms.ListView()
        Me.colLibrary = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblSelection = New System.Windows.Forms.Label()
        Me.lnkAddSelection = New LinkLabelEx()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lnkSelectAll = New LinkLabelEx()
        Me.lnkHelp = New LinkLabelEx()
        Me.ctlLibraryTree = New ControlLibraryTree()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvwSelection
        '
        Me.lvwSelection.CheckBoxes = True
        Me.lvwSelection.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colLibrary, Me.colName, Me.colStatus})
        Me.lvwSelection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwSelection.FullRowSelect = True
        Me.lvwSelection.Location = New System.Drawing.Point(3, 29)
        Me.lvwSelection.Name = "lvwSelection"
        Me.lvwSelection.Size = New System.Drawing.Size(522, 444)
        Me.lvwSelection.TabIndex = 0
        Me.lvwSelection.UseCompatibleStateImageBehavior = False
        Me.lvwSelection.View = System.Windows.Forms.View.Details
        '
        'colLibrary
        '
        Me.colLibrary.Text = "Library"
        Me.colLibrary.Width = 160
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 237
        '
        'colStatus
        '
        Me.colStatus.Text = "Status"
        Me.colStatus.Width = 92
        '
        'lblSelection
        '
        Me.lblSelection.AutoSize = True
        Me.lblSelection.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelection.Location = New System.Drawing.Point(6, 6)
        Me.lblSelection.Margin = New System.Windows.Forms.Padding(6)
        Me.lblSelection.Name = "lblSelection"
        Me.lblSelection.Size = New System.Drawing.Size(42, 14)
        Me.lblSelection.TabIndex = 3
        Me.lblSelection.Text = "Nodes"
        '
        'lnkAddSelection
        '
        Me.lnkAddSelection.AutoSize = True
        Me.lnkAddSelection.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkAddSelection.Location = New System.Drawing.Point(82, 6)
        Me.lnkAddSelection.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkAddSelection.Name = "lnkAddSelection"
        Me.lnkAddSelection.Size = New System.Drawing.Size(73, 13)
        Me.lnkAddSelection.TabIndex = 0
        Me.lnkAddSelection.TabStop = True
        Me.lnkAddSelection.Text = "&Add Selection"
        Me.lnkAddSelection.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 6
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.lblSelection, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkAddSelection, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkSelectAll, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkHelp, 4, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(528, 26)
        Me.TableLayoutPanel2.TabIndex = 2
        '
        'lnkSelectAll
        '
        Me.lnkSelectAll.AutoSize = True
        Me.lnkSelectAll.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkSelectAll.Location = New System.Drawing.Point(161, 6)
        Me.lnkSelectAll.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkSelectAll.Name = "lnkSelectAll"
        Me.lnkSelectAll.Size = New System.Drawing.Size(51, 13)
        Me.lnkSelectAll.TabIndex = 1
        Me.lnkSelectAll.TabStop = True
        Me.lnkSelectAll.Text = "&Select All"
        Me.lnkSelectAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkHelp
        '
        Me.lnkHelp.AutoSize = True
        Me.lnkHelp.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkHelp.Location = New System.Drawing.Point(218, 6)
        Me.lnkHelp.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(29, 13)
        Me.lnkHelp.TabIndex = 1
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "&Help"
        Me.lnkHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlLibraryTree
        '
        Me.ctlLibraryTree.AutoScroll = True
        Me.ctlLibraryTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlLibraryTree.IsModified = False
        Me.ctlLibraryTree.IsValidData = True
        Me.ctlLibraryTree.Location = New System.Drawing.Point(0, 0)
        Me.ctlLibraryTree.Name = "ctlLibraryTree"
        Me.ctlLibraryTree.NodeName = Nothing
        Me.ctlLibraryTree.Size = New System.Drawing.Size(264, 476)
        Me.ctlLibraryTree.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ctlLibraryTree)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.SplitContainer1.Size = New System.Drawing.Size(796, 476)
        Me.SplitContainer1.SplitterDistance = 264
        Me.SplitContainer1.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lvwSelection, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(528, 476)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'ControlLibrarySelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "ControlLibrarySelection"
        Me.Size = New System.Drawing.Size(796, 476)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvwSelection As System.Windows.Forms.ListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblSelection As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ctlLibraryTree As ControlLibraryTree
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents colLibrary As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents lnkAddSelection As LinkLabelEx
    Friend WithEvents lnkSelectAll As LinkLabelEx
    Friend WithEvents lnkHelp As LinkLabelEx
End Class
