<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlStudyCollection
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lnkAdd = New Calbezo.Hazop.LinkLabelEx()
        Me.lnkDelete = New Calbezo.Hazop.LinkLabelEx()
        Me.lnkClose = New Calbezo.Hazop.LinkLabelEx()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.dtgGrid = New Calbezo.Hazop.ControlDataViewGridEx()
        Me.Number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CauseName = New Calbezo.Hazop.CollectionEditorColumn()
        Me.toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lnkCopy = New Calbezo.Hazop.LinkLabelEx()
        Me.lnkPaste = New Calbezo.Hazop.LinkLabelEx()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dtgGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 7
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.lnkAdd, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkDelete, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkClose, 6, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkCopy, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkPaste, 4, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 40)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(377, 13)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'lnkAdd
        '
        Me.lnkAdd.AutoSize = True
        Me.lnkAdd.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkAdd.Location = New System.Drawing.Point(3, 0)
        Me.lnkAdd.Name = "lnkAdd"
        Me.lnkAdd.Size = New System.Drawing.Size(26, 13)
        Me.lnkAdd.TabIndex = 1
        Me.lnkAdd.TabStop = True
        Me.lnkAdd.Text = "Add"
        '
        'lnkDelete
        '
        Me.lnkDelete.AutoSize = True
        Me.lnkDelete.CausesValidation = False
        Me.lnkDelete.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkDelete.Location = New System.Drawing.Point(35, 0)
        Me.lnkDelete.Name = "lnkDelete"
        Me.lnkDelete.Size = New System.Drawing.Size(38, 13)
        Me.lnkDelete.TabIndex = 2
        Me.lnkDelete.TabStop = True
        Me.lnkDelete.Text = "Delete"
        '
        'lnkClose
        '
        Me.lnkClose.AutoSize = True
        Me.lnkClose.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkClose.Location = New System.Drawing.Point(341, 0)
        Me.lnkClose.Name = "lnkClose"
        Me.lnkClose.Size = New System.Drawing.Size(33, 13)
        Me.lnkClose.TabIndex = 3
        Me.lnkClose.TabStop = True
        Me.lnkClose.Text = "Close"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.dtgGrid, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(1, 1)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(383, 56)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'dtgGrid
        '
        Me.dtgGrid.AllowUserToAddRows = False
        Me.dtgGrid.AllowUserToDeleteRows = False
        Me.dtgGrid.AllowUserToResizeColumns = False
        Me.dtgGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dtgGrid.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
        Me.dtgGrid.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dtgGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dtgGrid.CausesValidation = False
        Me.dtgGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dtgGrid.ColumnHeadersHeight = 26
        Me.dtgGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dtgGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Number, Me.CauseName})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dtgGrid.DefaultCellStyle = DataGridViewCellStyle1
        Me.dtgGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtgGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dtgGrid.EditOnCellEntry = False
        Me.dtgGrid.GridColor = System.Drawing.SystemColors.ActiveBorder
        Me.dtgGrid.Location = New System.Drawing.Point(3, 3)
        Me.dtgGrid.Name = "dtgGrid"
        Me.dtgGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dtgGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dtgGrid.ShowRowErrorsEx = False
        Me.dtgGrid.Size = New System.Drawing.Size(377, 31)
        Me.dtgGrid.TabIndex = 0
        Me.dtgGrid.VirtualMode = True
        '
        'Number
        '
        Me.Number.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Number.HeaderText = "Number"
        Me.Number.MinimumWidth = 20
        Me.Number.Name = "Number"
        Me.Number.ReadOnly = True
        Me.Number.Width = 69
        '
        'CauseName
        '
        Me.CauseName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.CauseName.HeaderText = "Cause"
        Me.CauseName.Name = "CauseName"
        Me.CauseName.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'toolTip
        '
        Me.toolTip.AutoPopDelay = 1500
        Me.toolTip.InitialDelay = 0
        Me.toolTip.ReshowDelay = 100
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Index"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.HeaderText = "Text"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'lnkCopy
        '
        Me.lnkCopy.AutoSize = True
        Me.lnkCopy.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkCopy.Location = New System.Drawing.Point(89, 0)
        Me.lnkCopy.Name = "lnkCopy"
        Me.lnkCopy.Size = New System.Drawing.Size(31, 13)
        Me.lnkCopy.TabIndex = 4
        Me.lnkCopy.TabStop = True
        Me.lnkCopy.Text = "Copy"
        '
        'lnkPaste
        '
        Me.lnkPaste.AutoSize = True
        Me.lnkPaste.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkPaste.Location = New System.Drawing.Point(126, 0)
        Me.lnkPaste.Name = "lnkPaste"
        Me.lnkPaste.Size = New System.Drawing.Size(34, 13)
        Me.lnkPaste.TabIndex = 5
        Me.lnkPaste.TabStop = True
        Me.lnkPaste.Text = "Paste"
        '
        'ControlStudyCollection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.MinimumSize = New System.Drawing.Size(100, 21)
        Me.Name = "ControlStudyCollection"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Size = New System.Drawing.Size(385, 58)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.dtgGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents dtgGrid As ControlDataViewGridEx
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents lnkDelete As Calbezo.Hazop.LinkLabelEx
    Friend WithEvents lnkClose As Calbezo.Hazop.LinkLabelEx
    Friend WithEvents lnkAdd As Calbezo.Hazop.LinkLabelEx
    Friend WithEvents Number As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CauseName As CollectionEditorColumn
    Friend WithEvents lnkCopy As Calbezo.Hazop.LinkLabelEx
    Friend WithEvents lnkPaste As Calbezo.Hazop.LinkLabelEx

End Class
