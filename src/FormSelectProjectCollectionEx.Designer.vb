<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSelectProjectCollectionEx
    Inherits System.Windows.Forms.Form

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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.lvwCauses = New System.Windows.Forms.ListView
        Me.colName = New System.Windows.Forms.ColumnHeader
        Me.colSource = New System.Windows.Forms.ColumnHeader
        Me.txtSearch = New System.Windows.Forms.TextBox
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.lnkClose = New Calbezo.Hazop.LinkLabelEx
        Me.lnkSelect = New Calbezo.Hazop.LinkLabelEx
        Me.chkLibraries = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lvwCauses, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtSearch, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(355, 311)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lvwCauses
        '
        Me.lvwCauses.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colSource})
        Me.lvwCauses.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwCauses.FullRowSelect = True
        Me.lvwCauses.HideSelection = False
        Me.lvwCauses.Location = New System.Drawing.Point(3, 3)
        Me.lvwCauses.MultiSelect = False
        Me.lvwCauses.Name = "lvwCauses"
        Me.lvwCauses.Size = New System.Drawing.Size(349, 231)
        Me.lvwCauses.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvwCauses.TabIndex = 0
        Me.lvwCauses.TabStop = False
        Me.lvwCauses.UseCompatibleStateImageBehavior = False
        Me.lvwCauses.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = ""
        Me.colName.Width = 235
        '
        'colSource
        '
        Me.colSource.Text = "Source"
        Me.colSource.Width = 185
        '
        'txtSearch
        '
        Me.txtSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSearch.Location = New System.Drawing.Point(3, 259)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(349, 20)
        Me.txtSearch.TabIndex = 1
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkClose, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkSelect, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.chkLibraries, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 285)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(349, 23)
        Me.TableLayoutPanel2.TabIndex = 2
        '
        'lnkClose
        '
        Me.lnkClose.AutoSize = True
        Me.lnkClose.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkClose.Location = New System.Drawing.Point(310, 6)
        Me.lnkClose.Margin = New System.Windows.Forms.Padding(6, 6, 6, 3)
        Me.lnkClose.Name = "lnkClose"
        Me.lnkClose.Size = New System.Drawing.Size(33, 13)
        Me.lnkClose.TabIndex = 2
        Me.lnkClose.TabStop = True
        Me.lnkClose.Text = "&Close"
        Me.lnkClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkSelect
        '
        Me.lnkSelect.AutoSize = True
        Me.lnkSelect.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkSelect.Location = New System.Drawing.Point(261, 6)
        Me.lnkSelect.Margin = New System.Windows.Forms.Padding(6, 6, 6, 3)
        Me.lnkSelect.Name = "lnkSelect"
        Me.lnkSelect.Size = New System.Drawing.Size(37, 13)
        Me.lnkSelect.TabIndex = 1
        Me.lnkSelect.TabStop = True
        Me.lnkSelect.Text = "&Select"
        Me.lnkSelect.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkLibraries
        '
        Me.chkLibraries.AutoSize = True
        Me.chkLibraries.Location = New System.Drawing.Point(3, 3)
        Me.chkLibraries.Name = "chkLibraries"
        Me.chkLibraries.Size = New System.Drawing.Size(170, 17)
        Me.chkLibraries.TabIndex = 0
        Me.chkLibraries.Text = "Show selected library contents"
        Me.chkLibraries.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 237)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.Label1.Size = New System.Drawing.Size(46, 19)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Filter by:"
        '
        'FormSelectProjectCollectionEx
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(355, 311)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormSelectProjectCollectionEx"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lvwCauses As System.Windows.Forms.ListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSource As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkLibraries As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lnkClose As LinkLabelEx
    Friend WithEvents lnkSelect As LinkLabelEx
End Class
