<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlAnalysisSummaryDetail
    Inherits Calbezo.Hazop.ControlBase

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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  Do not modify it
    ' using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ctlGrid = New Calbezo.Hazop.ControlDataViewGridEx
        Me.Category = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Description = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Value = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.ctlGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ctlGrid
        '
        Me.ctlGrid.AllowUserToAddRows = False
        Me.ctlGrid.AllowUserToDeleteRows = False
        Me.ctlGrid.AllowUserToResizeRows = False
        Me.ctlGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ctlGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Category, Me.Description, Me.Value})
        Me.ctlGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlGrid.EditOnCellEntry = False
        Me.ctlGrid.Location = New System.Drawing.Point(5, 5)
        Me.ctlGrid.Name = "ctlGrid"
        Me.ctlGrid.RowHeadersVisible = False
        Me.ctlGrid.ShowCellErrors = False
        Me.ctlGrid.ShowCellToolTips = False
        Me.ctlGrid.ShowEditingIcon = False
        Me.ctlGrid.ShowRowErrors = False
        Me.ctlGrid.ShowRowErrorsEx = False
        Me.ctlGrid.Size = New System.Drawing.Size(729, 379)
        Me.ctlGrid.TabIndex = 0
        Me.ctlGrid.VirtualMode = True
        '
        'Category
        '
        Me.Category.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Category.HeaderText = "Category"
        Me.Category.MinimumWidth = 150
        Me.Category.Name = "Category"
        Me.Category.ReadOnly = True
        Me.Category.Width = 150
        '
        'Description
        '
        Me.Description.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Description.HeaderText = "Description"
        Me.Description.MinimumWidth = 150
        Me.Description.Name = "Description"
        Me.Description.ReadOnly = True
        Me.Description.Width = 150
        '
        'Value
        '
        Me.Value.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Value.HeaderText = "Value"
        Me.Value.Name = "Value"
        Me.Value.ReadOnly = True
        '
        'ControlAnalysisSummaryDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.ctlGrid)
        Me.Name = "ControlAnalysisSummaryDetail"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(739, 389)
        CType(Me.ctlGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctlGrid As Calbezo.Hazop.ControlDataViewGridEx
    Friend WithEvents Category As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Value As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
