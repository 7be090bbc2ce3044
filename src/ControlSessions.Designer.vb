<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlSessions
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
        Me.splSplit = New Calbezo.Reporting.SplitContainerEx
        Me.tvwTree = New System.Windows.Forms.TreeView
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.ctlAutocompleteMode = New Calbezo.Hazop.ControlAutocompleteMode
        Me.pctSeparator = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.lnkAddSession = New Calbezo.Hazop.LinkLabelEx
        Me.lnkSelectParticipants = New Calbezo.Hazop.LinkLabelEx
        Me.lnkDelete = New Calbezo.Hazop.LinkLabelEx
        Me.lnkSpelling = New Calbezo.Hazop.LinkLabelEx
        Me.lnkHelp = New Calbezo.Hazop.LinkLabelEx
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
        Me.splSplit.Size = New System.Drawing.Size(773, 540)
        Me.splSplit.SplitterBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.splSplit.SplitterBorderColor = System.Drawing.SystemColors.ControlDark
        Me.splSplit.SplitterDistance = 214
        Me.splSplit.SplitterDistanceNormal = 214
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
        Me.tvwTree.Size = New System.Drawing.Size(214, 540)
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
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(781, 580)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 10
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 184.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.ctlAutocompleteMode, 8, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.pctSeparator, 7, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkAddSession, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkSelectParticipants, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkDelete, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkSpelling, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkHelp, 6, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(1, 1)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(779, 31)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'ctlAutocompleteMode
        '
        Me.ctlAutocompleteMode.AutocompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.ctlAutocompleteMode.AutoSize = True
        Me.ctlAutocompleteMode.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ctlAutocompleteMode.BackColor = System.Drawing.Color.Transparent
        Me.ctlAutocompleteMode.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.ctlAutocompleteMode.Location = New System.Drawing.Point(501, 3)
        Me.ctlAutocompleteMode.Name = "ctlAutocompleteMode"
        Me.ctlAutocompleteMode.Size = New System.Drawing.Size(138, 25)
        Me.ctlAutocompleteMode.TabIndex = 10
        '
        'pctSeparator
        '
        Me.pctSeparator.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctSeparator.Location = New System.Drawing.Point(487, 3)
        Me.pctSeparator.Margin = New System.Windows.Forms.Padding(10, 3, 10, 3)
        Me.pctSeparator.Name = "pctSeparator"
        Me.pctSeparator.Size = New System.Drawing.Size(1, 22)
        Me.pctSeparator.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(138, 14)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Sessions && Participants"
        '
        'lnkAddSession
        '
        Me.lnkAddSession.AutoSize = True
        Me.lnkAddSession.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkAddSession.Location = New System.Drawing.Point(178, 6)
        Me.lnkAddSession.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkAddSession.Name = "lnkAddSession"
        Me.lnkAddSession.Size = New System.Drawing.Size(66, 13)
        Me.lnkAddSession.TabIndex = 4
        Me.lnkAddSession.TabStop = True
        Me.lnkAddSession.Text = "&Add Session"
        Me.lnkAddSession.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkSelectParticipants
        '
        Me.lnkSelectParticipants.AutoSize = True
        Me.lnkSelectParticipants.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkSelectParticipants.Location = New System.Drawing.Point(250, 6)
        Me.lnkSelectParticipants.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkSelectParticipants.Name = "lnkSelectParticipants"
        Me.lnkSelectParticipants.Size = New System.Drawing.Size(95, 13)
        Me.lnkSelectParticipants.TabIndex = 5
        Me.lnkSelectParticipants.TabStop = True
        Me.lnkSelectParticipants.Text = "Select &Participants"
        Me.lnkSelectParticipants.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkDelete
        '
        Me.lnkDelete.AutoSize = True
        Me.lnkDelete.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkDelete.Location = New System.Drawing.Point(351, 6)
        Me.lnkDelete.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkDelete.Name = "lnkDelete"
        Me.lnkDelete.Size = New System.Drawing.Size(38, 13)
        Me.lnkDelete.TabIndex = 6
        Me.lnkDelete.TabStop = True
        Me.lnkDelete.Text = "&Delete"
        Me.lnkDelete.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkSpelling
        '
        Me.lnkSpelling.AutoSize = True
        Me.lnkSpelling.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkSpelling.Location = New System.Drawing.Point(395, 6)
        Me.lnkSpelling.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkSpelling.Name = "lnkSpelling"
        Me.lnkSpelling.Size = New System.Drawing.Size(44, 13)
        Me.lnkSpelling.TabIndex = 7
        Me.lnkSpelling.TabStop = True
        Me.lnkSpelling.Text = "&Spelling"
        Me.lnkSpelling.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkHelp
        '
        Me.lnkHelp.AutoSize = True
        Me.lnkHelp.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkHelp.Location = New System.Drawing.Point(445, 6)
        Me.lnkHelp.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(29, 13)
        Me.lnkHelp.TabIndex = 7
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "&Help"
        Me.lnkHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ControlSessions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ControlSessions"
        Me.Size = New System.Drawing.Size(781, 580)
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
    Friend WithEvents lnkAddSession As Calbezo.Hazop.LinkLabelEx
    Friend WithEvents lnkSelectParticipants As Calbezo.Hazop.LinkLabelEx
    Friend WithEvents lnkDelete As Calbezo.Hazop.LinkLabelEx
    Friend WithEvents lnkSpelling As Calbezo.Hazop.LinkLabelEx
    Friend WithEvents lnkHelp As Calbezo.Hazop.LinkLabelEx
    Friend WithEvents pctSeparator As System.Windows.Forms.Panel
    Friend WithEvents ctlAutocompleteMode As Calbezo.Hazop.ControlAutocompleteMode

End Class
