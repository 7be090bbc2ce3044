<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFlexnetBorrow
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.tbcTab = New System.Windows.Forms.TabControl()
        Me.tbpBorrow = New System.Windows.Forms.TabPage()
        Me.ctlBorrow = New Calbezo.ServerActivation.ControlBorrowActivate()
        Me.tbpReturn = New System.Windows.Forms.TabPage()
        Me.ctlReturn = New Calbezo.ServerActivation.ControlBorrowReturn()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tbcTab.SuspendLayout()
        Me.tbpBorrow.SuspendLayout()
        Me.tbpReturn.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnClose, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.tbcTab, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(569, 315)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Location = New System.Drawing.Point(488, 286)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'tbcTab
        '
        Me.tbcTab.Controls.Add(Me.tbpBorrow)
        Me.tbcTab.Controls.Add(Me.tbpReturn)
        Me.tbcTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcTab.Location = New System.Drawing.Point(3, 3)
        Me.tbcTab.Name = "tbcTab"
        Me.tbcTab.SelectedIndex = 0
        Me.tbcTab.Size = New System.Drawing.Size(563, 274)
        Me.tbcTab.TabIndex = 0
        '
        'tbpBorrow
        '
        Me.tbpBorrow.Controls.Add(Me.ctlBorrow)
        Me.tbpBorrow.Location = New System.Drawing.Point(4, 22)
        Me.tbpBorrow.Name = "tbpBorrow"
        Me.tbpBorrow.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpBorrow.Size = New System.Drawing.Size(555, 248)
        Me.tbpBorrow.TabIndex = 0
        Me.tbpBorrow.Text = "Borrow License"
        Me.tbpBorrow.UseVisualStyleBackColor = True
        '
        'ctlBorrow
        '
        Me.ctlBorrow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlBorrow.Location = New System.Drawing.Point(3, 3)
        Me.ctlBorrow.Name = "ctlBorrow"
        Me.ctlBorrow.Size = New System.Drawing.Size(549, 242)
        Me.ctlBorrow.TabIndex = 0
        '
        'tbpReturn
        '
        Me.tbpReturn.Controls.Add(Me.ctlReturn)
        Me.tbpReturn.Location = New System.Drawing.Point(4, 22)
        Me.tbpReturn.Name = "tbpReturn"
        Me.tbpReturn.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpReturn.Size = New System.Drawing.Size(555, 248)
        Me.tbpReturn.TabIndex = 1
        Me.tbpReturn.Text = "Return License"
        Me.tbpReturn.UseVisualStyleBackColor = True
        '
        'ctlReturn
        '
        Me.ctlReturn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlReturn.Location = New System.Drawing.Point(3, 3)
        Me.ctlReturn.Name = "ctlReturn"
        Me.ctlReturn.Size = New System.Drawing.Size(549, 242)
        Me.ctlReturn.TabIndex = 0
        '
        'FormFlexnetBorrow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(569, 315)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormFlexnetBorrow"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "License Borrowing"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.tbcTab.ResumeLayout(False)
        Me.tbpBorrow.ResumeLayout(False)
        Me.tbpReturn.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents tbcTab As System.Windows.Forms.TabControl
    Friend WithEvents tbpBorrow As System.Windows.Forms.TabPage
    Friend WithEvents tbpReturn As System.Windows.Forms.TabPage
    Friend WithEvents ctlBorrow As ServerActivation.ControlBorrowActivate
    Friend WithEvents ctlReturn As ServerActivation.ControlBorrowReturn

End Class
