<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlRiskRankingMatrixValue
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmbOutputs = New System.Windows.Forms.ComboBox()
        Me.chkCritical = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cmbOutputs, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkCritical, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(344, 132)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'cmbOutputs
        '
        Me.cmbOutputs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbOutputs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOutputs.FormattingEnabled = True
        Me.cmbOutputs.Location = New System.Drawing.Point(3, 39)
        Me.cmbOutputs.Name = "cmbOutputs"
        Me.cmbOutputs.Size = New System.Drawing.Size(338, 21)
        Me.cmbOutputs.TabIndex = 0
        '
        'chkCritical
        '
        Me.chkCritical.AutoSize = True
        Me.chkCritical.Location = New System.Drawing.Point(8, 71)
        Me.chkCritical.Margin = New System.Windows.Forms.Padding(8)
        Me.chkCritical.Name = "chkCritical"
        Me.chkCritical.Size = New System.Drawing.Size(57, 17)
        Me.chkCritical.TabIndex = 1
        Me.chkCritical.Text = "Critical"
        Me.chkCritical.UseVisualStyleBackColor = True
        '
        'ControlRiskRankingValue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ControlRiskRankingValue"
        Me.Size = New System.Drawing.Size(344, 132)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmbOutputs As System.Windows.Forms.ComboBox
    Friend WithEvents chkCritical As System.Windows.Forms.CheckBox

End Class
