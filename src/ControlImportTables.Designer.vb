<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlImportTables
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
        Me.ctlTables = New Calbezo.Hazop.ControlDataViewGridEx()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        CType(Me.ctlTables, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ctlTables
        '
        Me.ctlTables.AllowUserToAddRows = False
        Me.ctlTables.AllowUserToDeleteRows = False
        Me.ctlTables.AllowUserToResizeRows = False
        Me.ctlTables.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ctlTables.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.ctlTables.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlTables.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.ctlTables.EditOnCellEntry = True
        Me.ctlTables.Location = New System.Drawing.Point(0, 0)
        Me.ctlTables.Name = "ctlTables"
        Me.ctlTables.Size = New System.Drawing.Size(536, 277)
        Me.ctlTables.TabIndex = 0
        Me.ctlTables.VirtualMode = True
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column1.HeaderText = "Source Table"
        Me.Column1.MinimumWidth = 200
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 200
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column2.HeaderText = "Application Table"
        Me.Column2.MaxDropDownItems = 24
        Me.Column2.MinimumWidth = 200
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 200
        '
        'ControlImportTables
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ctlTables)
        Me.Name = "ControlImportTables"
        Me.Size = New System.Drawing.Size(536, 277)
        CType(Me.ctlTables, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctlTables As Calbezo.Hazop.ControlDataViewGridEx
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewComboBoxColumn

End Class
