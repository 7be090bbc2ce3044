<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlNodeParameters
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
        Me.NodeParameterDataGridView = New System.Windows.Forms.DataGridView()
        Me.Parameter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Selected = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.lblTitle = New System.Windows.Forms.Label()
        CType(Me.NodeParameterDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NodeParameterDataGridView
        '
        Me.NodeParameterDataGridView.AllowUserToAddRows = False
        Me.NodeParameterDataGridView.AllowUserToDeleteRows = False
        Me.NodeParameterDataGridView.AllowUserToResizeRows = False
        Me.NodeParameterDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.NodeParameterDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Parameter, Me.Selected})
        Me.NodeParameterDataGridView.Location = New System.Drawing.Point(21, 31)
        Me.NodeParameterDataGridView.Name = "NodeParameterDataGridView"
        Me.NodeParameterDataGridView.RowHeadersVisible = False
        Me.NodeParameterDataGridView.Size = New System.Drawing.Size(410, 220)
        Me.NodeParameterDataGridView.TabIndex = 18
        Me.NodeParameterDataGridView.VirtualMode = True
        '
        'Parameter
        '
        Me.Parameter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Parameter.HeaderText = "Parameter"
        Me.Parameter.MinimumWidth = 150
        Me.Parameter.Name = "Parameter"
        Me.Parameter.ReadOnly = True
        Me.Parameter.Width = 150
        '
        'Selected
        '
        Me.Selected.HeaderText = "Selected"
        Me.Selected.Name = "Selected"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Location = New System.Drawing.Point(18, 6)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(0, 13)
        Me.lblTitle.TabIndex = 17
        '
        'ControlNodeParameters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.NodeParameterDataGridView)
        Me.Controls.Add(Me.lblTitle)
        Me.Name = "ControlNodeParameters"
        Me.Size = New System.Drawing.Size(572, 303)
        CType(Me.NodeParameterDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NodeParameterDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents Parameter As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Selected As System.Windows.Forms.DataGridViewCheckBoxColumn

End Class
