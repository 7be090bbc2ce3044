<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSelectEmailRecipients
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSelectEmailRecipients))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.btnTo = New System.Windows.Forms.Button
        Me.txtTo = New System.Windows.Forms.TextBox
        Me.btnCc = New System.Windows.Forms.Button
        Me.btnBcc = New System.Windows.Forms.Button
        Me.txtCc = New System.Windows.Forms.TextBox
        Me.txtBcc = New System.Windows.Forms.TextBox
        Me.ctlPersonnel = New Calbezo.Hazop.ControlSelectPersonnel
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel5, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ctlPersonnel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(697, 463)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel5.AutoSize = True
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.btnOK, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(532, 431)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(162, 29)
        Me.TableLayoutPanel5.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(3, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(84, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.btnTo, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.txtTo, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnCc, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.btnBcc, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.txtCc, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.txtBcc, 1, 2)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 338)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(691, 87)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'btnTo
        '
        Me.btnTo.Location = New System.Drawing.Point(3, 3)
        Me.btnTo.Name = "btnTo"
        Me.btnTo.Size = New System.Drawing.Size(75, 23)
        Me.btnTo.TabIndex = 0
        Me.btnTo.Text = "To-->"
        Me.btnTo.UseVisualStyleBackColor = True
        '
        'txtTo
        '
        Me.txtTo.BackColor = System.Drawing.SystemColors.Window
        Me.txtTo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTo.Location = New System.Drawing.Point(84, 3)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.ReadOnly = True
        Me.txtTo.Size = New System.Drawing.Size(604, 20)
        Me.txtTo.TabIndex = 1
        Me.txtTo.TabStop = False
        '
        'btnCc
        '
        Me.btnCc.Location = New System.Drawing.Point(3, 32)
        Me.btnCc.Name = "btnCc"
        Me.btnCc.Size = New System.Drawing.Size(75, 23)
        Me.btnCc.TabIndex = 1
        Me.btnCc.Text = "Cc-->"
        Me.btnCc.UseVisualStyleBackColor = True
        '
        'btnBcc
        '
        Me.btnBcc.Location = New System.Drawing.Point(3, 61)
        Me.btnBcc.Name = "btnBcc"
        Me.btnBcc.Size = New System.Drawing.Size(75, 23)
        Me.btnBcc.TabIndex = 2
        Me.btnBcc.Text = "Bcc-->"
        Me.btnBcc.UseVisualStyleBackColor = True
        '
        'txtCc
        '
        Me.txtCc.BackColor = System.Drawing.SystemColors.Window
        Me.txtCc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCc.Location = New System.Drawing.Point(84, 32)
        Me.txtCc.Name = "txtCc"
        Me.txtCc.ReadOnly = True
        Me.txtCc.Size = New System.Drawing.Size(604, 20)
        Me.txtCc.TabIndex = 4
        Me.txtCc.TabStop = False
        '
        'txtBcc
        '
        Me.txtBcc.BackColor = System.Drawing.SystemColors.Window
        Me.txtBcc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBcc.Location = New System.Drawing.Point(84, 61)
        Me.txtBcc.Name = "txtBcc"
        Me.txtBcc.ReadOnly = True
        Me.txtBcc.Size = New System.Drawing.Size(604, 20)
        Me.txtBcc.TabIndex = 5
        Me.txtBcc.TabStop = False
        '
        'ctlPersonnel
        '
        Me.ctlPersonnel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlPersonnel.Location = New System.Drawing.Point(3, 3)
        Me.ctlPersonnel.Name = "ctlPersonnel"
        Me.ctlPersonnel.PersonIds = CType(resources.GetObject("ctlPersonnel.PersonIds"), System.Collections.Generic.List(Of System.Guid))
        Me.ctlPersonnel.Size = New System.Drawing.Size(691, 329)
        Me.ctlPersonnel.TabIndex = 0
        '
        'FormSelectEmailRecipients
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(697, 463)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSelectEmailRecipients"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = " "
        Me.Text = "Select Email Recipients"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ctlPersonnel As Calbezo.Hazop.ControlSelectPersonnel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnTo As System.Windows.Forms.Button
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents btnCc As System.Windows.Forms.Button
    Friend WithEvents btnBcc As System.Windows.Forms.Button
    Friend WithEvents txtCc As System.Windows.Forms.TextBox
    Friend WithEvents txtBcc As System.Windows.Forms.TextBox
End Class
