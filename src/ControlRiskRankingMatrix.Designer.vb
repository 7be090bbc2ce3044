<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlRiskRankingMatrix
    Inherits ControlBase


    'Component overrides dispose to clean up the component list.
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

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ctlRiskMatrix = New Calbezo.Hazop.ControlRiskRankingMatrixGrid
        Me.labXAxis = New ControlLabel
        Me.labYAxis = New ControlLabel
        Me.chkStudyLocked = New System.Windows.Forms.CheckBox
        CType(Me.ctlRiskMatrix, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ctlRiskMatrix
        '
        Me.ctlRiskMatrix.AllowUserToAddRows = False
        Me.ctlRiskMatrix.AllowUserToDeleteRows = False
        Me.ctlRiskMatrix.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ctlRiskMatrix.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.ctlRiskMatrix.Location = New System.Drawing.Point(40, 56)
        Me.ctlRiskMatrix.MultiSelect = False
        Me.ctlRiskMatrix.Name = "ctlRiskMatrix"
        Me.ctlRiskMatrix.RowHeadersWidth = 150
        Me.ctlRiskMatrix.ShowCellErrors = False
        Me.ctlRiskMatrix.ShowCellToolTips = False
        Me.ctlRiskMatrix.Size = New System.Drawing.Size(528, 392)
        Me.ctlRiskMatrix.TabIndex = 1
        Me.ctlRiskMatrix.VirtualMode = True
        '
        'labXAxis
        '
        Me.labXAxis.Direction = Calbezo.Reporting.TextAlignment.TextDirection.Default
        Me.labXAxis.HorizontalAlignment = Calbezo.Reporting.TextAlignment.HorizontalAlignment.Center
        Me.labXAxis.Label = "X-Axis"
        Me.labXAxis.Location = New System.Drawing.Point(40, 32)
        Me.labXAxis.Name = "labXAxis"
        Me.labXAxis.Size = New System.Drawing.Size(528, 18)
        Me.labXAxis.TabIndex = 1
        Me.labXAxis.VerticalAlignment = Calbezo.Reporting.TextAlignment.VerticalAlignment.Center
        '
        'labYAxis
        '
        Me.labYAxis.Direction = Calbezo.Reporting.TextAlignment.TextDirection.RotateLeft
        Me.labYAxis.HorizontalAlignment = Calbezo.Reporting.TextAlignment.HorizontalAlignment.Center
        Me.labYAxis.Label = "Y Axis"
        Me.labYAxis.Location = New System.Drawing.Point(16, 56)
        Me.labYAxis.Name = "labYAxis"
        Me.labYAxis.Size = New System.Drawing.Size(18, 392)
        Me.labYAxis.TabIndex = 2
        Me.labYAxis.VerticalAlignment = Calbezo.Reporting.TextAlignment.VerticalAlignment.Center
        '
        'chkStudyLocked
        '
        Me.chkStudyLocked.AutoSize = True
        Me.chkStudyLocked.Location = New System.Drawing.Point(40, 9)
        Me.chkStudyLocked.Name = "chkStudyLocked"
        Me.chkStudyLocked.Size = New System.Drawing.Size(142, 17)
        Me.chkStudyLocked.TabIndex = 0
        Me.chkStudyLocked.Text = "Locked by study records"
        Me.chkStudyLocked.UseVisualStyleBackColor = True
        '
        'ControlRiskRankingMatrix
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkStudyLocked)
        Me.Controls.Add(Me.labYAxis)
        Me.Controls.Add(Me.labXAxis)
        Me.Controls.Add(Me.ctlRiskMatrix)
        Me.Name = "ControlRiskRankingMatrix"
        Me.Size = New System.Drawing.Size(707, 543)
        CType(Me.ctlRiskMatrix, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ctlRiskMatrix As Calbezo.Hazop.ControlRiskRankingMatrixGrid
    Friend WithEvents labXAxis As ControlLabel
    Friend WithEvents labYAxis As ControlLabel
    Friend WithEvents chkStudyLocked As System.Windows.Forms.CheckBox

End Class
