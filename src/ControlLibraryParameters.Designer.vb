<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlLibraryParameters
    Inherits ControlBase

    'Control overrides dispose to clean up the component list.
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

    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lvwParameters As System.Windows.Forms.ListView
    Friend WithEvents lvwGuideWords As System.Windows.Forms.ListView
    Friend WithEvents ctlLibraryTree As ControlLibraryTree
    Friend WithEvents colParameterName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colGuideWordName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colParameterLibrary As System.Windows.Forms.ColumnHeader
    Friend WithEvents colGuideWordLibrary As System.Windows.Forms.ColumnHeader
    Friend WithEvents colParameterStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents colGuideWordStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents lnkAddGuideWord As Calbezo.Hazop.LinkLabelEx
    Friend WithEvents lnkAddParameter As Calbezo.Hazop.LinkLabelEx
    Friend WithEvents lnkSelectAllGuideWords As Calbezo.Hazop.LinkLabelEx
    Friend WithEvents lnkSelectAllParameters As Calbezo.Hazop.LinkLabelEx
    Friend WithEvents lnkHelp As Calbezo.Hazop.LinkLabelEx

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ctlLibraryTree = New Calbezo.Hazop.ControlLibraryTree()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.lnkSelectAllGuideWords = New Calbezo.Hazop.LinkLabelEx()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lnkAddGuideWord = New Calbezo.Hazop.LinkLabelEx()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lnkSelectAllParameters = New Calbezo.Hazop.LinkLabelEx()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lnkAddParameter = New Calbezo.Hazop.LinkLabelEx()
        Me.lnkHelp = New Calbezo.Hazop.LinkLabelEx()
        Me.lvwParameters = New System.Windows.Forms.ListView()
        Me.colParameterLibrary = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colParameterName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colParameterStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvwGuideWords = New System.Windows.Forms.ListView()
        Me.colGuideWordLibrary = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colGuideWordName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colGuideWordStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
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
        Me.SplitContainer1.Size = New System.Drawing.Size(677, 248)
        Me.SplitContainer1.SplitterDistance = 225
        Me.SplitContainer1.TabIndex = 0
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
        Me.ctlLibraryTree.Size = New System.Drawing.Size(225, 248)
        Me.ctlLibraryTree.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lvwParameters, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lvwGuideWords, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(448, 248)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.ColumnCount = 4
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.Controls.Add(Me.lnkSelectAllGuideWords, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.lnkAddGuideWord, 2, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 124)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(448, 26)
        Me.TableLayoutPanel3.TabIndex = 3
        '
        'lnkSelectAllGuideWords
        '
        Me.lnkSelectAllGuideWords.AutoSize = True
        Me.lnkSelectAllGuideWords.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkSelectAllGuideWords.Location = New System.Drawing.Point(210, 6)
        Me.lnkSelectAllGuideWords.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkSelectAllGuideWords.Name = "lnkSelectAllGuideWords"
        Me.lnkSelectAllGuideWords.Size = New System.Drawing.Size(51, 13)
        Me.lnkSelectAllGuideWords.TabIndex = 1
        Me.lnkSelectAllGuideWords.TabStop = True
        Me.lnkSelectAllGuideWords.Text = "&Select All"
        Me.lnkSelectAllGuideWords.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 6)
        Me.Label2.Margin = New System.Windows.Forms.Padding(6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 14)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Guide Words"
        '
        'lnkAddGuideWord
        '
        Me.lnkAddGuideWord.AutoSize = True
        Me.lnkAddGuideWord.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkAddGuideWord.Location = New System.Drawing.Point(118, 6)
        Me.lnkAddGuideWord.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkAddGuideWord.Name = "lnkAddGuideWord"
        Me.lnkAddGuideWord.Size = New System.Drawing.Size(86, 13)
        Me.lnkAddGuideWord.TabIndex = 0
        Me.lnkAddGuideWord.TabStop = True
        Me.lnkAddGuideWord.Text = "Add &Guide Word"
        Me.lnkAddGuideWord.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.TableLayoutPanel2.Controls.Add(Me.lnkSelectAllParameters, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkAddParameter, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkHelp, 4, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(448, 26)
        Me.TableLayoutPanel2.TabIndex = 2
        '
        'lnkSelectAllParameters
        '
        Me.lnkSelectAllParameters.AutoSize = True
        Me.lnkSelectAllParameters.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkSelectAllParameters.Location = New System.Drawing.Point(195, 6)
        Me.lnkSelectAllParameters.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkSelectAllParameters.Name = "lnkSelectAllParameters"
        Me.lnkSelectAllParameters.Size = New System.Drawing.Size(51, 13)
        Me.lnkSelectAllParameters.TabIndex = 1
        Me.lnkSelectAllParameters.TabStop = True
        Me.lnkSelectAllParameters.Text = "&Select All"
        Me.lnkSelectAllParameters.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 14)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Parameters"
        '
        'lnkAddParameter
        '
        Me.lnkAddParameter.AutoSize = True
        Me.lnkAddParameter.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkAddParameter.Location = New System.Drawing.Point(112, 6)
        Me.lnkAddParameter.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkAddParameter.Name = "lnkAddParameter"
        Me.lnkAddParameter.Size = New System.Drawing.Size(77, 13)
        Me.lnkAddParameter.TabIndex = 0
        Me.lnkAddParameter.TabStop = True
        Me.lnkAddParameter.Text = "&Add Parameter"
        Me.lnkAddParameter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkHelp
        '
        Me.lnkHelp.AutoSize = True
        Me.lnkHelp.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkHelp.Location = New System.Drawing.Point(252, 6)
        Me.lnkHelp.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(29, 13)
        Me.lnkHelp.TabIndex = 1
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "&Help"
        Me.lnkHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lvwParameters
        '
        Me.lvwParameters.CheckBoxes = True
        Me.lvwParameters.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colParameterLibrary, Me.colParameterName, Me.colParameterStatus})
        Me.lvwParameters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwParameters.FullRowSelect = True
        Me.lvwParameters.Location = New System.Drawing.Point(3, 29)
        Me.lvwParameters.Name = "lvwParameters"
        Me.lvwParameters.Size = New System.Drawing.Size(442, 92)
        Me.lvwParameters.TabIndex = 0
        Me.lvwParameters.UseCompatibleStateImageBehavior = False
        Me.lvwParameters.View = System.Windows.Forms.View.Details
        '
        'colParameterLibrary
        '
        Me.colParameterLibrary.Text = "Library"
        Me.colParameterLibrary.Width = 161
        '
        'colParameterName
        '
        Me.colParameterName.Text = "Name"
        Me.colParameterName.Width = 271
        '
        'colParameterStatus
        '
        Me.colParameterStatus.Text = "Status"
        Me.colParameterStatus.Width = 130
        '
        'lvwGuideWords
        '
        Me.lvwGuideWords.CheckBoxes = True
        Me.lvwGuideWords.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colGuideWordLibrary, Me.colGuideWordName, Me.colGuideWordStatus})
        Me.lvwGuideWords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwGuideWords.FullRowSelect = True
        Me.lvwGuideWords.Location = New System.Drawing.Point(3, 153)
        Me.lvwGuideWords.Name = "lvwGuideWords"
        Me.lvwGuideWords.Size = New System.Drawing.Size(442, 92)
        Me.lvwGuideWords.TabIndex = 1
        Me.lvwGuideWords.UseCompatibleStateImageBehavior = False
        Me.lvwGuideWords.View = System.Windows.Forms.View.Details
        '
        'colGuideWordLibrary
        '
        Me.colGuideWordLibrary.Text = "Library"
        Me.colGuideWordLibrary.Width = 160
        '
        'colGuideWordName
        '
        Me.colGuideWordName.Text = "Name"
        Me.colGuideWordName.Width = 269
        '
        'colGuideWordStatus
        '
        Me.colGuideWordStatus.Text = "Status"
        Me.colGuideWordStatus.Width = 130
        '
        'ControlLibraryParameters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "ControlLibraryParameters"
        Me.Size = New System.Drawing.Size(677, 248)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub


End Class
