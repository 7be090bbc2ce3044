<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlUndoBox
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
        Me.lblState = New System.Windows.Forms.Label
        Me.lstUndo = New System.Windows.Forms.ListBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblState
        '
        Me.lblState.AutoSize = True
        Me.lblState.BackColor = System.Drawing.SystemColors.Window
        Me.lblState.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblState.Location = New System.Drawing.Point(2, 23)
        Me.lblState.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblState.MaximumSize = New System.Drawing.Size(200, 15)
        Me.lblState.MinimumSize = New System.Drawing.Size(125, 15)
        Me.lblState.Name = "lblState"
        Me.lblState.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.lblState.Size = New System.Drawing.Size(151, 15)
        Me.lblState.TabIndex = 1
        Me.lblState.Text = "No actions to undo"
        '
        'lstUndo
        '
        Me.lstUndo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstUndo.FormattingEnabled = True
        Me.lstUndo.Location = New System.Drawing.Point(2, 2)
        Me.lstUndo.Margin = New System.Windows.Forms.Padding(2)
        Me.lstUndo.MaximumSize = New System.Drawing.Size(200, 163)
        Me.lstUndo.MinimumSize = New System.Drawing.Size(125, 19)
        Me.lstUndo.Name = "lstUndo"
        Me.lstUndo.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstUndo.Size = New System.Drawing.Size(151, 19)
        Me.lstUndo.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me.lstUndo, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblState, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(155, 38)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'ControlUndoBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ControlUndoBox"
        Me.Size = New System.Drawing.Size(155, 38)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents lstUndo As System.Windows.Forms.ListBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

End Class
