<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFlexnetLicenseActivation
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
        Me.tbcTab = New System.Windows.Forms.TabControl()
        Me.tbpStatus = New System.Windows.Forms.TabPage()
        Me.ctlStatus = New Calbezo.ServerActivation.ControlStatus()
        Me.tbpActivate = New System.Windows.Forms.TabPage()
        Me.tbcActivate = New System.Windows.Forms.TabControl()
        Me.tbpActivateWeb = New System.Windows.Forms.TabPage()
        Me.ctlWebActivate = New Calbezo.ServerActivation.ControlWebActivate()
        Me.tbpActivateFile = New System.Windows.Forms.TabPage()
        Me.ctlFileActivate = New Calbezo.ServerActivation.ControlFileActivate()
        Me.tbpActivateShortCode = New System.Windows.Forms.TabPage()
        Me.ctlShortCodeActivate = New Calbezo.ServerActivation.ControlShortCodeActivate()
        Me.tbpReturn = New System.Windows.Forms.TabPage()
        Me.tbcReturn = New System.Windows.Forms.TabControl()
        Me.tbpReturnWeb = New System.Windows.Forms.TabPage()
        Me.ctlWebReturn = New Calbezo.ServerActivation.ControlWebReturn()
        Me.tbpReturnFile = New System.Windows.Forms.TabPage()
        Me.ctlFileReturn = New Calbezo.ServerActivation.ControlFileReturn()
        Me.tbpReturnShortCode = New System.Windows.Forms.TabPage()
        Me.ctlShortCodeReturn = New Calbezo.ServerActivation.ControlShortCodeReturnRepair()
        Me.tbpRepair = New System.Windows.Forms.TabPage()
        Me.tbcRepair = New System.Windows.Forms.TabControl()
        Me.tbpRepairWeb = New System.Windows.Forms.TabPage()
        Me.ctlWebRepair = New Calbezo.ServerActivation.ControlWebRepair()
        Me.tbpRepairFile = New System.Windows.Forms.TabPage()
        Me.ctlFileRepair = New Calbezo.ServerActivation.ControlFileRepair()
        Me.tbpRepairShortCode = New System.Windows.Forms.TabPage()
        Me.ctlShortCodeRepair = New Calbezo.ServerActivation.ControlShortCodeReturnRepair()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.tbcTab.SuspendLayout()
        Me.tbpStatus.SuspendLayout()
        Me.tbpActivate.SuspendLayout()
        Me.tbcActivate.SuspendLayout()
        Me.tbpActivateWeb.SuspendLayout()
        Me.tbpActivateFile.SuspendLayout()
        Me.tbpActivateShortCode.SuspendLayout()
        Me.tbpReturn.SuspendLayout()
        Me.tbcReturn.SuspendLayout()
        Me.tbpReturnWeb.SuspendLayout()
        Me.tbpReturnFile.SuspendLayout()
        Me.tbpReturnShortCode.SuspendLayout()
        Me.tbpRepair.SuspendLayout()
        Me.tbcRepair.SuspendLayout()
        Me.tbpRepairWeb.SuspendLayout()
        Me.tbpRepairFile.SuspendLayout()
        Me.tbpRepairShortCode.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbcTab
        '
        Me.tbcTab.Controls.Add(Me.tbpStatus)
        Me.tbcTab.Controls.Add(Me.tbpActivate)
        Me.tbcTab.Controls.Add(Me.tbpReturn)
        Me.tbcTab.Controls.Add(Me.tbpRepair)
        Me.tbcTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcTab.Location = New System.Drawing.Point(0, 0)
        Me.tbcTab.Name = "tbcTab"
        Me.tbcTab.SelectedIndex = 0
        Me.tbcTab.Size = New System.Drawing.Size(678, 311)
        Me.tbcTab.TabIndex = 0
        '
        'tbpStatus
        '
        Me.tbpStatus.Controls.Add(Me.ctlStatus)
        Me.tbpStatus.Location = New System.Drawing.Point(4, 22)
        Me.tbpStatus.Name = "tbpStatus"
        Me.tbpStatus.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpStatus.Size = New System.Drawing.Size(670, 285)
        Me.tbpStatus.TabIndex = 0
        Me.tbpStatus.Text = "Status"
        Me.tbpStatus.UseVisualStyleBackColor = True
        '
        'ctlStatus
        '
        Me.ctlStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlStatus.Location = New System.Drawing.Point(3, 3)
        Me.ctlStatus.Name = "ctlStatus"
        Me.ctlStatus.Size = New System.Drawing.Size(664, 279)
        Me.ctlStatus.TabIndex = 0
        '
        'tbpActivate
        '
        Me.tbpActivate.Controls.Add(Me.tbcActivate)
        Me.tbpActivate.Location = New System.Drawing.Point(4, 22)
        Me.tbpActivate.Name = "tbpActivate"
        Me.tbpActivate.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpActivate.Size = New System.Drawing.Size(669, 267)
        Me.tbpActivate.TabIndex = 1
        Me.tbpActivate.Text = "Activate License"
        Me.tbpActivate.UseVisualStyleBackColor = True
        '
        'tbcActivate
        '
        Me.tbcActivate.Controls.Add(Me.tbpActivateWeb)
        Me.tbcActivate.Controls.Add(Me.tbpActivateFile)
        Me.tbcActivate.Controls.Add(Me.tbpActivateShortCode)
        Me.tbcActivate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcActivate.Location = New System.Drawing.Point(3, 3)
        Me.tbcActivate.Name = "tbcActivate"
        Me.tbcActivate.SelectedIndex = 0
        Me.tbcActivate.Size = New System.Drawing.Size(663, 261)
        Me.tbcActivate.TabIndex = 0
        '
        'tbpActivateWeb
        '
        Me.tbpActivateWeb.Controls.Add(Me.ctlWebActivate)
        Me.tbpActivateWeb.Location = New System.Drawing.Point(4, 22)
        Me.tbpActivateWeb.Name = "tbpActivateWeb"
        Me.tbpActivateWeb.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpActivateWeb.Size = New System.Drawing.Size(655, 235)
        Me.tbpActivateWeb.TabIndex = 0
        Me.tbpActivateWeb.Text = "Web"
        Me.tbpActivateWeb.UseVisualStyleBackColor = True
        '
        'ctlWebActivate
        '
        Me.ctlWebActivate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlWebActivate.Location = New System.Drawing.Point(3, 3)
        Me.ctlWebActivate.Name = "ctlWebActivate"
        Me.ctlWebActivate.Size = New System.Drawing.Size(649, 229)
        Me.ctlWebActivate.TabIndex = 0
        '
        'tbpActivateFile
        '
        Me.tbpActivateFile.Controls.Add(Me.ctlFileActivate)
        Me.tbpActivateFile.Location = New System.Drawing.Point(4, 22)
        Me.tbpActivateFile.Name = "tbpActivateFile"
        Me.tbpActivateFile.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpActivateFile.Size = New System.Drawing.Size(655, 235)
        Me.tbpActivateFile.TabIndex = 1
        Me.tbpActivateFile.Text = "File"
        Me.tbpActivateFile.UseVisualStyleBackColor = True
        '
        'ctlFileActivate
        '
        Me.ctlFileActivate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlFileActivate.Location = New System.Drawing.Point(3, 3)
        Me.ctlFileActivate.Name = "ctlFileActivate"
        Me.ctlFileActivate.Size = New System.Drawing.Size(649, 229)
        Me.ctlFileActivate.TabIndex = 0
        '
        'tbpActivateShortCode
        '
        Me.tbpActivateShortCode.Controls.Add(Me.ctlShortCodeActivate)
        Me.tbpActivateShortCode.Location = New System.Drawing.Point(4, 22)
        Me.tbpActivateShortCode.Name = "tbpActivateShortCode"
        Me.tbpActivateShortCode.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpActivateShortCode.Size = New System.Drawing.Size(655, 235)
        Me.tbpActivateShortCode.TabIndex = 2
        Me.tbpActivateShortCode.Text = "Short Code"
        Me.tbpActivateShortCode.UseVisualStyleBackColor = True
        '
        'ctlShortCodeActivate
        '
        Me.ctlShortCodeActivate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlShortCodeActivate.Location = New System.Drawing.Point(3, 3)
        Me.ctlShortCodeActivate.Name = "ctlShortCodeActivate"
        Me.ctlShortCodeActivate.Size = New System.Drawing.Size(649, 229)
        Me.ctlShortCodeActivate.TabIndex = 1
        '
        'tbpReturn
        '
        Me.tbpReturn.Controls.Add(Me.tbcReturn)
        Me.tbpReturn.Location = New System.Drawing.Point(4, 22)
        Me.tbpReturn.Name = "tbpReturn"
        Me.tbpReturn.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpReturn.Size = New System.Drawing.Size(669, 267)
        Me.tbpReturn.TabIndex = 2
        Me.tbpReturn.Text = "Return License"
        Me.tbpReturn.UseVisualStyleBackColor = True
        '
        'tbcReturn
        '
        Me.tbcReturn.Controls.Add(Me.tbpReturnWeb)
        Me.tbcReturn.Controls.Add(Me.tbpReturnFile)
        Me.tbcReturn.Controls.Add(Me.tbpReturnShortCode)
        Me.tbcReturn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcReturn.Location = New System.Drawing.Point(3, 3)
        Me.tbcReturn.Name = "tbcReturn"
        Me.tbcReturn.SelectedIndex = 0
        Me.tbcReturn.Size = New System.Drawing.Size(663, 261)
        Me.tbcReturn.TabIndex = 1
        '
        'tbpReturnWeb
        '
        Me.tbpReturnWeb.Controls.Add(Me.ctlWebReturn)
        Me.tbpReturnWeb.Location = New System.Drawing.Point(4, 22)
        Me.tbpReturnWeb.Name = "tbpReturnWeb"
        Me.tbpReturnWeb.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpReturnWeb.Size = New System.Drawing.Size(655, 235)
        Me.tbpReturnWeb.TabIndex = 0
        Me.tbpReturnWeb.Text = "Web"
        Me.tbpReturnWeb.UseVisualStyleBackColor = True
        '
        'ctlWebReturn
        '
        Me.ctlWebReturn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlWebReturn.Location = New System.Drawing.Point(3, 3)
        Me.ctlWebReturn.Name = "ctlWebReturn"
        Me.ctlWebReturn.Size = New System.Drawing.Size(649, 229)
        Me.ctlWebReturn.TabIndex = 0
        '
        'tbpReturnFile
        '
        Me.tbpReturnFile.Controls.Add(Me.ctlFileReturn)
        Me.tbpReturnFile.Location = New System.Drawing.Point(4, 22)
        Me.tbpReturnFile.Name = "tbpReturnFile"
        Me.tbpReturnFile.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpReturnFile.Size = New System.Drawing.Size(655, 235)
        Me.tbpReturnFile.TabIndex = 1
        Me.tbpReturnFile.Text = "File"
        Me.tbpReturnFile.UseVisualStyleBackColor = True
        '
        'ctlFileReturn
        '
        Me.ctlFileReturn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlFileReturn.Location = New System.Drawing.Point(3, 3)
        Me.ctlFileReturn.Name = "ctlFileReturn"
        Me.ctlFileReturn.Size = New System.Drawing.Size(649, 229)
        Me.ctlFileReturn.TabIndex = 0
        '
        'tbpReturnShortCode
        '
        Me.tbpReturnShortCode.Controls.Add(Me.ctlShortCodeReturn)
        Me.tbpReturnShortCode.Location = New System.Drawing.Point(4, 22)
        Me.tbpReturnShortCode.Name = "tbpReturnShortCode"
        Me.tbpReturnShortCode.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpReturnShortCode.Size = New System.Drawing.Size(655, 235)
        Me.tbpReturnShortCode.TabIndex = 2
        Me.tbpReturnShortCode.Text = "Short Code"
        Me.tbpReturnShortCode.UseVisualStyleBackColor = True
        '
        'ctlShortCodeReturn
        '
        Me.ctlShortCodeReturn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlShortCodeReturn.Location = New System.Drawing.Point(3, 3)
        Me.ctlShortCodeReturn.Name = "ctlShortCodeReturn"
        Me.ctlShortCodeReturn.Size = New System.Drawing.Size(649, 229)
        Me.ctlShortCodeReturn.TabIndex = 1
        '
        'tbpRepair
        '
        Me.tbpRepair.Controls.Add(Me.tbcRepair)
        Me.tbpRepair.Location = New System.Drawing.Point(4, 22)
        Me.tbpRepair.Name = "tbpRepair"
        Me.tbpRepair.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpRepair.Size = New System.Drawing.Size(669, 267)
        Me.tbpRepair.TabIndex = 3
        Me.tbpRepair.Text = "Repair License"
        Me.tbpRepair.UseVisualStyleBackColor = True
        '
        'tbcRepair
        '
        Me.tbcRepair.Controls.Add(Me.tbpRepairWeb)
        Me.tbcRepair.Controls.Add(Me.tbpRepairFile)
        Me.tbcRepair.Controls.Add(Me.tbpRepairShortCode)
        Me.tbcRepair.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcRepair.Location = New System.Drawing.Point(3, 3)
        Me.tbcRepair.Name = "tbcRepair"
        Me.tbcRepair.SelectedIndex = 0
        Me.tbcRepair.Size = New System.Drawing.Size(663, 261)
        Me.tbcRepair.TabIndex = 1
        '
        'tbpRepairWeb
        '
        Me.tbpRepairWeb.Controls.Add(Me.ctlWebRepair)
        Me.tbpRepairWeb.Location = New System.Drawing.Point(4, 22)
        Me.tbpRepairWeb.Name = "tbpRepairWeb"
        Me.tbpRepairWeb.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpRepairWeb.Size = New System.Drawing.Size(655, 235)
        Me.tbpRepairWeb.TabIndex = 0
        Me.tbpRepairWeb.Text = "Web"
        Me.tbpRepairWeb.UseVisualStyleBackColor = True
        '
        'ctlWebRepair
        '
        Me.ctlWebRepair.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlWebRepair.Location = New System.Drawing.Point(3, 3)
        Me.ctlWebRepair.Name = "ctlWebRepair"
        Me.ctlWebRepair.Size = New System.Drawing.Size(649, 229)
        Me.ctlWebRepair.TabIndex = 0
        '
        'tbpRepairFile
        '
        Me.tbpRepairFile.Controls.Add(Me.ctlFileRepair)
        Me.tbpRepairFile.Location = New System.Drawing.Point(4, 22)
        Me.tbpRepairFile.Name = "tbpRepairFile"
        Me.tbpRepairFile.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpRepairFile.Size = New System.Drawing.Size(655, 235)
        Me.tbpRepairFile.TabIndex = 1
        Me.tbpRepairFile.Text = "File"
        Me.tbpRepairFile.UseVisualStyleBackColor = True
        '
        'ctlFileRepair
        '
        Me.ctlFileRepair.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlFileRepair.Location = New System.Drawing.Point(3, 3)
        Me.ctlFileRepair.Name = "ctlFileRepair"
        Me.ctlFileRepair.Size = New System.Drawing.Size(649, 229)
        Me.ctlFileRepair.TabIndex = 0
        '
        'tbpRepairShortCode
        '
        Me.tbpRepairShortCode.Controls.Add(Me.ctlShortCodeRepair)
        Me.tbpRepairShortCode.Location = New System.Drawing.Point(4, 22)
        Me.tbpRepairShortCode.Name = "tbpRepairShortCode"
        Me.tbpRepairShortCode.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpRepairShortCode.Size = New System.Drawing.Size(655, 235)
        Me.tbpRepairShortCode.TabIndex = 2
        Me.tbpRepairShortCode.Text = "Short Code"
        Me.tbpRepairShortCode.UseVisualStyleBackColor = True
        '
        'ctlShortCodeRepair
        '
        Me.ctlShortCodeRepair.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlShortCodeRepair.Location = New System.Drawing.Point(3, 3)
        Me.ctlShortCodeRepair.Name = "ctlShortCodeRepair"
        Me.ctlShortCodeRepair.Size = New System.Drawing.Size(649, 229)
        Me.ctlShortCodeRepair.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.SplitContainer1, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(684, 502)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.btnClose, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(597, 470)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(3, 3, 6, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(81, 29)
        Me.TableLayoutPanel2.TabIndex = 4
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Location = New System.Drawing.Point(3, 3)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel1.Controls.Add(Me.tbcTab)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtStatus)
        Me.SplitContainer1.Size = New System.Drawing.Size(678, 461)
        Me.SplitContainer1.SplitterDistance = 311
        Me.SplitContainer1.TabIndex = 5
        '
        'txtStatus
        '
        Me.txtStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtStatus.Location = New System.Drawing.Point(0, 0)
        Me.txtStatus.Multiline = True
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStatus.Size = New System.Drawing.Size(678, 146)
        Me.txtStatus.TabIndex = 0
        '
        'FormFlexnetLicenseActivation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 502)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormFlexnetLicenseActivation"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "License Activation"
        Me.tbcTab.ResumeLayout(False)
        Me.tbpStatus.ResumeLayout(False)
        Me.tbpActivate.ResumeLayout(False)
        Me.tbcActivate.ResumeLayout(False)
        Me.tbpActivateWeb.ResumeLayout(False)
        Me.tbpActivateFile.ResumeLayout(False)
        Me.tbpActivateShortCode.ResumeLayout(False)
        Me.tbpReturn.ResumeLayout(False)
        Me.tbcReturn.ResumeLayout(False)
        Me.tbpReturnWeb.ResumeLayout(False)
        Me.tbpReturnFile.ResumeLayout(False)
        Me.tbpReturnShortCode.ResumeLayout(False)
        Me.tbpRepair.ResumeLayout(False)
        Me.tbcRepair.ResumeLayout(False)
        Me.tbpRepairWeb.ResumeLayout(False)
        Me.tbpRepairFile.ResumeLayout(False)
        Me.tbpRepairShortCode.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbcTab As System.Windows.Forms.TabControl
    Friend WithEvents tbpStatus As System.Windows.Forms.TabPage
    Friend WithEvents ctlStatus As Calbezo.ServerActivation.ControlStatus
    Friend WithEvents tbpActivate As System.Windows.Forms.TabPage
    Friend WithEvents tbcActivate As System.Windows.Forms.TabControl
    Friend WithEvents tbpActivateWeb As System.Windows.Forms.TabPage
    Friend WithEvents ctlWebActivate As Calbezo.ServerActivation.ControlWebActivate
    Friend WithEvents tbpActivateFile As System.Windows.Forms.TabPage
    Friend WithEvents ctlFileActivate As Calbezo.ServerActivation.ControlFileActivate
    Friend WithEvents tbpReturn As System.Windows.Forms.TabPage
    Friend WithEvents tbpRepair As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tbcReturn As System.Windows.Forms.TabControl
    Friend WithEvents tbpReturnWeb As System.Windows.Forms.TabPage
    Friend WithEvents tbpReturnFile As System.Windows.Forms.TabPage
    Friend WithEvents tbcRepair As System.Windows.Forms.TabControl
    Friend WithEvents tbpRepairWeb As System.Windows.Forms.TabPage
    Friend WithEvents tbpRepairFile As System.Windows.Forms.TabPage
    Friend WithEvents ctlWebReturn As Calbezo.ServerActivation.ControlWebReturn
    Friend WithEvents ctlFileReturn As Calbezo.ServerActivation.ControlFileReturn
    Friend WithEvents ctlWebRepair As Calbezo.ServerActivation.ControlWebRepair
    Friend WithEvents ctlFileRepair As Calbezo.ServerActivation.ControlFileRepair
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents tbpActivateShortCode As System.Windows.Forms.TabPage
    Friend WithEvents tbpReturnShortCode As System.Windows.Forms.TabPage
    Friend WithEvents tbpRepairShortCode As System.Windows.Forms.TabPage
    Friend WithEvents ctlShortCodeActivate As Calbezo.ServerActivation.ControlShortCodeActivate
    Friend WithEvents ctlShortCodeReturn As Calbezo.ServerActivation.ControlShortCodeReturnRepair
    Friend WithEvents ctlShortCodeRepair As Calbezo.ServerActivation.ControlShortCodeReturnRepair
End Class
