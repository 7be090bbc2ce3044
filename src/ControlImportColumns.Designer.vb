<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlImportColumns
    Inherits Calbezo.Hazop.ControlBase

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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ctlTables = New Calbezo.Hazop.ControlDataViewGridEx()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ctlColumns = New Calbezo.Hazop.ControlDataViewGridEx()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAutoMatch = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.ctlTables, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 34.94253!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 65.05747!))
        Me.TableLayoutPanel1.Controls.Add(Me.ctlTables, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ctlColumns, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAutoMatch, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(870, 521)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'ctlTables
        '
        Me.ctlTables.AllowUserToAddRows = False
        Me.ctlTables.AllowUserToDeleteRows = False
        Me.ctlTables.AllowUserToResizeRows = False
        Me.ctlTables.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ctlTables.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1})
        Me.ctlTables.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlTables.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.ctlTables.EditOnCellEntry = True
        Me.ctlTables.Location = New System.Drawing.Point(12, 12)
        Me.ctlTables.Margin = New System.Windows.Forms.Padding(12)
        Me.ctlTables.MultiSelect = False
        Me.ctlTables.Name = "ctlTables"
        Me.ctlTables.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ctlTables.ShowRowErrorsEx = False
        Me.ctlTables.Size = New System.Drawing.Size(280, 468)
        Me.ctlTables.TabIndex = 0
        Me.ctlTables.VirtualMode = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = "Table Matches"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 200
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'ctlColumns
        '
        Me.ctlColumns.AllowUserToAddRows = False
        Me.ctlColumns.AllowUserToDeleteRows = False
        Me.ctlColumns.AllowUserToResizeRows = False
        Me.ctlColumns.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ctlColumns.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column3, Me.Column2, Me.Column4, Me.Column5})
        Me.ctlColumns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlColumns.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.ctlColumns.EditOnCellEntry = True
        Me.ctlColumns.Location = New System.Drawing.Point(316, 12)
        Me.ctlColumns.Margin = New System.Windows.Forms.Padding(12)
        Me.ctlColumns.Name = "ctlColumns"
        Me.ctlColumns.ShowRowErrorsEx = False
        Me.ctlColumns.Size = New System.Drawing.Size(542, 468)
        Me.ctlColumns.TabIndex = 1
        Me.ctlColumns.VirtualMode = True
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column1.HeaderText = "Source Column"
        Me.Column1.MinimumWidth = 50
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 96
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column3.HeaderText = "Source Type"
        Me.Column3.MinimumWidth = 10
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 86
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column2.HeaderText = "Application Column"
        Me.Column2.MaxDropDownItems = 24
        Me.Column2.MinimumWidth = 50
        Me.Column2.Name = "Column2"
        Me.Column2.Sorted = True
        Me.Column2.Width = 93
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column4.HeaderText = "Application Type"
        Me.Column4.MinimumWidth = 10
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 102
        '
        'Column5
        '
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column5.HeaderText = "Key Column"
        Me.Column5.MinimumWidth = 10
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 81
        '
        'btnAutoMatch
        '
        Me.btnAutoMatch.AutoSize = True
        Me.btnAutoMatch.Location = New System.Drawing.Point(316, 495)
        Me.btnAutoMatch.Margin = New System.Windows.Forms.Padding(12, 3, 3, 3)
        Me.btnAutoMatch.Name = "btnAutoMatch"
        Me.btnAutoMatch.Size = New System.Drawing.Size(75, 23)
        Me.btnAutoMatch.TabIndex = 2
        Me.btnAutoMatch.Text = "Auto Match"
        Me.btnAutoMatch.UseVisualStyleBackColor = True
        '
        'ControlImportColumns
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ControlImportColumns"
        Me.Size = New System.Drawing.Size(870, 521)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.ctlTables, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ctlColumns As Calbezo.Hazop.ControlDataViewGridEx
    Friend WithEvents ctlTables As Calbezo.Hazop.ControlDataViewGridEx
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnAutoMatch As System.Windows.Forms.Button

End Class
