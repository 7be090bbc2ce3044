<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlStudyRecords
    Inherits ControlBase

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
        Me.components = New System.ComponentModel.Container
        Me.ctlGrid = New ControlStudyGrid
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.stbStatus = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tipTooltip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.ctlGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.stbStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlGrid
        '
        Me.ctlGrid.AllowUserToOrderColumns = True
        Me.ctlGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ctlGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlGrid.EditAllSessions = False
        Me.ctlGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.ctlGrid.EditOnCellEntry = False
        Me.ctlGrid.EnableHeadersVisualStyles = False
        Me.ctlGrid.Location = New System.Drawing.Point(3, 3)
        Me.ctlGrid.MaximiseButtonVisible = True
        Me.ctlGrid.Name = "ctlGrid"
        Me.ctlGrid.ShowRowErrors = False
        Me.ctlGrid.ShowRowErrorsEx = True
        Me.ctlGrid.Size = New System.Drawing.Size(847, 446)
        Me.ctlGrid.TabIndex = 0
        Me.ctlGrid.VirtualMode = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ctlGrid, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.stbStatus, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(853, 474)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'stbStatus
        '
        Me.stbStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.stbStatus.Location = New System.Drawing.Point(0, 452)
        Me.stbStatus.Name = "stbStatus"
        Me.stbStatus.Size = New System.Drawing.Size(853, 22)
        Me.stbStatus.SizingGrip = False
        Me.stbStatus.TabIndex = 1
        Me.stbStatus.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(838, 17)
        Me.ToolStripStatusLabel1.Spring = True
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ControlStudyRecords
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.DoubleBuffered = False
        Me.Name = "ControlStudyRecords"
        Me.Size = New System.Drawing.Size(853, 474)
        CType(Me.ctlGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.stbStatus.ResumeLayout(False)
        Me.stbStatus.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctlGrid As ControlStudyGrid
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents stbStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tipTooltip As System.Windows.Forms.ToolTip
End Class
