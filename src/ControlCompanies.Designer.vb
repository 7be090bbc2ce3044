<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlCompanies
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
        Me.splSplit = New Calbezo.Reporting.SplitContainerEx()
        Me.tvwTree = New System.Windows.Forms.TreeView()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lnkAddCompany = New Calbezo.Hazop.LinkLabelEx()
        Me.lnkAddPerson = New Calbezo.Hazop.LinkLabelEx()
        Me.lnkDelete = New Calbezo.Hazop.LinkLabelEx()
        Me.lnkSpelling = New Calbezo.Hazop.LinkLabelEx()
        Me.lnkHelp = New Calbezo.Hazop.LinkLabelEx()
        Me.lnkRecordUp = New Calbezo.Hazop.LinkLabelEx()
        Me.lnkRecordDown = New Calbezo.Hazop.LinkLabelEx()
        Me.pctSeparator = New System.Windows.Forms.Panel()
        Me.ctlAutocompleteMode = New Calbezo.Hazop.ControlAutocompleteMode()
        CType(Me.splSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splSplit.Panel1.SuspendLayout()
        Me.splSplit.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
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
        Me.splSplit.Size = New System.Drawing.Size(1006, 486)
        Me.splSplit.SplitterBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.splSplit.SplitterBorderColor = System.Drawing.SystemColors.ControlDark
        Me.splSplit.SplitterDistance = 200
        Me.splSplit.SplitterDistanceNormal = 0
        Me.splSplit.SplitterWidth = 9
        Me.splSplit.TabIndex = 0
        '
        'tvwTree
        '
        Me.tvwTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwTree.FullRowSelect = True
        Me.tvwTree.HideSelection = False
        Me.tvwTree.ItemHeight = 16
        Me.tvwTree.Location = New System.Drawing.Point(0, 0)
        Me.tvwTree.Name = "tvwTree"
        Me.tvwTree.Size = New System.Drawing.Size(200, 486)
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
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1014, 526)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 13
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
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 249.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkAddCompany, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkAddPerson, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkDelete, 6, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkSpelling, 7, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkHelp, 8, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkRecordUp, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkRecordDown, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.pctSeparator, 9, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ctlAutocompleteMode, 10, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(1, 1)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1012, 31)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(141, 14)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Companies && Personnel"
        '
        'lnkAddCompany
        '
        Me.lnkAddCompany.AutoSize = True
        Me.lnkAddCompany.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkAddCompany.Location = New System.Drawing.Point(181, 6)
        Me.lnkAddCompany.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkAddCompany.Name = "lnkAddCompany"
        Me.lnkAddCompany.Size = New System.Drawing.Size(73, 13)
        Me.lnkAddCompany.TabIndex = 0
        Me.lnkAddCompany.TabStop = True
        Me.lnkAddCompany.Text = "&Add Company"
        Me.lnkAddCompany.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkAddPerson
        '
        Me.lnkAddPerson.AutoSize = True
        Me.lnkAddPerson.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkAddPerson.Location = New System.Drawing.Point(260, 6)
        Me.lnkAddPerson.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkAddPerson.Name = "lnkAddPerson"
        Me.lnkAddPerson.Size = New System.Drawing.Size(62, 13)
        Me.lnkAddPerson.TabIndex = 1
        Me.lnkAddPerson.TabStop = True
        Me.lnkAddPerson.Text = "Add &Person"
        Me.lnkAddPerson.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkDelete
        '
        Me.lnkDelete.AutoSize = True
        Me.lnkDelete.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkDelete.Location = New System.Drawing.Point(472, 6)
        Me.lnkDelete.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkDelete.Name = "lnkDelete"
        Me.lnkDelete.Size = New System.Drawing.Size(38, 13)
        Me.lnkDelete.TabIndex = 4
        Me.lnkDelete.TabStop = True
        Me.lnkDelete.Text = "&Delete"
        Me.lnkDelete.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkSpelling
        '
        Me.lnkSpelling.AutoSize = True
        Me.lnkSpelling.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkSpelling.Location = New System.Drawing.Point(516, 6)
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
        Me.lnkHelp.Location = New System.Drawing.Point(566, 6)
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
        Me.lnkRecordUp.Location = New System.Drawing.Point(328, 6)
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
        Me.lnkRecordDown.Location = New System.Drawing.Point(393, 6)
        Me.lnkRecordDown.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkRecordDown.Name = "lnkRecordDown"
        Me.lnkRecordDown.Size = New System.Drawing.Size(73, 13)
        Me.lnkRecordDown.TabIndex = 3
        Me.lnkRecordDown.TabStop = True
        Me.lnkRecordDown.Text = "Record &Down"
        Me.lnkRecordDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pctSeparator
        '
        Me.pctSeparator.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctSeparator.Location = New System.Drawing.Point(608, 3)
        Me.pctSeparator.Margin = New System.Windows.Forms.Padding(10, 3, 10, 3)
        Me.pctSeparator.Name = "pctSeparator"
        Me.pctSeparator.Size = New System.Drawing.Size(1, 22)
        Me.pctSeparator.TabIndex = 7
        '
        'ctlAutocompleteMode
        '
        Me.ctlAutocompleteMode.AutocompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.ctlAutocompleteMode.AutoSize = True
        Me.ctlAutocompleteMode.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ctlAutocompleteMode.BackColor = System.Drawing.Color.Transparent
        Me.ctlAutocompleteMode.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.ctlAutocompleteMode.Location = New System.Drawing.Point(622, 3)
        Me.ctlAutocompleteMode.Name = "ctlAutocompleteMode"
        Me.ctlAutocompleteMode.Size = New System.Drawing.Size(138, 25)
        Me.ctlAutocompleteMode.TabIndex = 7
        '
        'ControlCompanies
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ControlCompanies"
        Me.Size = New System.Drawing.Size(1014, 526)
        Me.splSplit.Panel1.ResumeLayout(False)
        CType(Me.splSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splSplit.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents splSplit As Calbezo.Reporting.SplitContainerEx
    Friend WithEvents tvwTree As System.Windows.Forms.TreeView
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lnkAddCompany As Calbezo.Hazop.LinkLabelEx
    Friend WithEvents lnkAddPerson As Calbezo.Hazop.LinkLabelEx
    Friend WithEvents lnkDelete As Calbezo.Hazop.LinkLabelEx
    Friend WithEvents lnkSpelling As Calbezo.Hazop.LinkLabelEx
    Friend WithEvents lnkHelp As Calbezo.Hazop.LinkLabelEx
    Friend WithEvents lnkRecordUp As Calbezo.Hazop.LinkLabelEx
    Friend WithEvents lnkRecordDown As Calbezo.Hazop.LinkLabelEx
    Friend WithEvents pctSeparator As System.Windows.Forms.Panel
    Friend WithEvents ctlAutocompleteMode As Calbezo.Hazop.ControlAutocompleteMode

End Class
