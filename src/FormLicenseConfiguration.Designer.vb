<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLicenseConfiguration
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
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpType = New System.Windows.Forms.GroupBox()
        Me.cmbLicenseType = New System.Windows.Forms.ComboBox()
        Me.grpStandalone = New System.Windows.Forms.GroupBox()
        Me.btnRepair = New System.Windows.Forms.Button()
        Me.btnReturn = New System.Windows.Forms.Button()
        Me.btnStatus = New System.Windows.Forms.Button()
        Me.btnActivate = New System.Windows.Forms.Button()
        Me.grpServer = New System.Windows.Forms.GroupBox()
        Me.btnServerReturn = New System.Windows.Forms.Button()
        Me.btnServerBorrow = New System.Windows.Forms.Button()
        Me.chkUseDefaultPort = New System.Windows.Forms.CheckBox()
        Me.portNumberLabel = New System.Windows.Forms.Label()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.hostLabel = New System.Windows.Forms.Label()
        Me.txtServer = New System.Windows.Forms.TextBox()
        Me.rtfInfo = New System.Windows.Forms.RichTextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.grpType.SuspendLayout()
        Me.grpStandalone.SuspendLayout()
        Me.grpServer.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.grpType, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.grpStandalone, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.grpServer, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.rtfInfo, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 186.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(484, 536)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.btnOK, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnCancel, 2, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 511)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(478, 29)
        Me.TableLayoutPanel2.TabIndex = 3
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(319, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(400, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'grpType
        '
        Me.grpType.AutoSize = True
        Me.grpType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpType.Controls.Add(Me.cmbLicenseType)
        Me.grpType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpType.Location = New System.Drawing.Point(3, 189)
        Me.grpType.Name = "grpType"
        Me.grpType.Size = New System.Drawing.Size(478, 72)
        Me.grpType.TabIndex = 0
        Me.grpType.TabStop = False
        Me.grpType.Text = "License Type"
        '
        'cmbLicenseType
        '
        Me.cmbLicenseType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLicenseType.FormattingEnabled = True
        Me.cmbLicenseType.Location = New System.Drawing.Point(18, 32)
        Me.cmbLicenseType.Name = "cmbLicenseType"
        Me.cmbLicenseType.Size = New System.Drawing.Size(282, 21)
        Me.cmbLicenseType.TabIndex = 0
        '
        'grpStandalone
        '
        Me.grpStandalone.AutoSize = True
        Me.grpStandalone.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpStandalone.Controls.Add(Me.btnRepair)
        Me.grpStandalone.Controls.Add(Me.btnReturn)
        Me.grpStandalone.Controls.Add(Me.btnStatus)
        Me.grpStandalone.Controls.Add(Me.btnActivate)
        Me.grpStandalone.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpStandalone.Location = New System.Drawing.Point(3, 267)
        Me.grpStandalone.Name = "grpStandalone"
        Me.grpStandalone.Size = New System.Drawing.Size(478, 73)
        Me.grpStandalone.TabIndex = 1
        Me.grpStandalone.TabStop = False
        Me.grpStandalone.Text = "FLEXnet standalone license"
        '
        'btnRepair
        '
        Me.btnRepair.Location = New System.Drawing.Point(309, 31)
        Me.btnRepair.Name = "btnRepair"
        Me.btnRepair.Size = New System.Drawing.Size(91, 23)
        Me.btnRepair.TabIndex = 3
        Me.btnRepair.Text = "Repair..."
        Me.btnRepair.UseVisualStyleBackColor = True
        '
        'btnReturn
        '
        Me.btnReturn.Location = New System.Drawing.Point(209, 31)
        Me.btnReturn.Name = "btnReturn"
        Me.btnReturn.Size = New System.Drawing.Size(91, 23)
        Me.btnReturn.TabIndex = 2
        Me.btnReturn.Text = "Return..."
        Me.btnReturn.UseVisualStyleBackColor = True
        '
        'btnStatus
        '
        Me.btnStatus.Location = New System.Drawing.Point(112, 31)
        Me.btnStatus.Name = "btnStatus"
        Me.btnStatus.Size = New System.Drawing.Size(91, 23)
        Me.btnStatus.TabIndex = 1
        Me.btnStatus.Text = "Status..."
        Me.btnStatus.UseVisualStyleBackColor = True
        '
        'btnActivate
        '
        Me.btnActivate.Location = New System.Drawing.Point(15, 31)
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.Size = New System.Drawing.Size(91, 23)
        Me.btnActivate.TabIndex = 0
        Me.btnActivate.Text = "Activate..."
        Me.btnActivate.UseVisualStyleBackColor = True
        '
        'grpServer
        '
        Me.grpServer.AutoSize = True
        Me.grpServer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpServer.Controls.Add(Me.btnServerReturn)
        Me.grpServer.Controls.Add(Me.btnServerBorrow)
        Me.grpServer.Controls.Add(Me.chkUseDefaultPort)
        Me.grpServer.Controls.Add(Me.portNumberLabel)
        Me.grpServer.Controls.Add(Me.txtPort)
        Me.grpServer.Controls.Add(Me.hostLabel)
        Me.grpServer.Controls.Add(Me.txtServer)
        Me.grpServer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpServer.Location = New System.Drawing.Point(3, 346)
        Me.grpServer.Name = "grpServer"
        Me.grpServer.Size = New System.Drawing.Size(478, 159)
        Me.grpServer.TabIndex = 2
        Me.grpServer.TabStop = False
        Me.grpServer.Text = "FLEXnet server license"
        '
        'btnServerReturn
        '
        Me.btnServerReturn.Location = New System.Drawing.Point(285, 117)
        Me.btnServerReturn.Name = "btnServerReturn"
        Me.btnServerReturn.Size = New System.Drawing.Size(103, 23)
        Me.btnServerReturn.TabIndex = 4
        Me.btnServerReturn.Text = "Return..."
        Me.btnServerReturn.UseVisualStyleBackColor = True
        '
        'btnServerBorrow
        '
        Me.btnServerBorrow.Location = New System.Drawing.Point(176, 117)
        Me.btnServerBorrow.Name = "btnServerBorrow"
        Me.btnServerBorrow.Size = New System.Drawing.Size(103, 23)
        Me.btnServerBorrow.TabIndex = 3
        Me.btnServerBorrow.Text = "Borrow..."
        Me.btnServerBorrow.UseVisualStyleBackColor = True
        '
        'chkUseDefaultPort
        '
        Me.chkUseDefaultPort.AutoSize = True
        Me.chkUseDefaultPort.Location = New System.Drawing.Point(176, 54)
        Me.chkUseDefaultPort.Name = "chkUseDefaultPort"
        Me.chkUseDefaultPort.Size = New System.Drawing.Size(101, 17)
        Me.chkUseDefaultPort.TabIndex = 1
        Me.chkUseDefaultPort.Text = "Use default port"
        Me.chkUseDefaultPort.UseVisualStyleBackColor = True
        '
        'portNumberLabel
        '
        Me.portNumberLabel.Location = New System.Drawing.Point(37, 87)
        Me.portNumberLabel.Name = "portNumberLabel"
        Me.portNumberLabel.Size = New System.Drawing.Size(133, 13)
        Me.portNumberLabel.TabIndex = 22
        Me.portNumberLabel.Text = "Port number:"
        Me.portNumberLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(176, 84)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(251, 20)
        Me.txtPort.TabIndex = 2
        '
        'hostLabel
        '
        Me.hostLabel.Location = New System.Drawing.Point(9, 31)
        Me.hostLabel.Name = "hostLabel"
        Me.hostLabel.Size = New System.Drawing.Size(161, 13)
        Me.hostLabel.TabIndex = 21
        Me.hostLabel.Text = "Host name or IP address:"
        Me.hostLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtServer
        '
        Me.txtServer.Location = New System.Drawing.Point(176, 28)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(251, 20)
        Me.txtServer.TabIndex = 0
        '
        'rtfInfo
        '
        Me.rtfInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtfInfo.Location = New System.Drawing.Point(3, 3)
        Me.rtfInfo.Name = "rtfInfo"
        Me.rtfInfo.ReadOnly = True
        Me.rtfInfo.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.rtfInfo.Size = New System.Drawing.Size(478, 180)
        Me.rtfInfo.TabIndex = 4
        Me.rtfInfo.Text = vbLf
        '
        'FormLicenseConfiguration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(484, 536)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(500, 1000)
        Me.MinimizeBox = False
        Me.Name = "FormLicenseConfiguration"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "License Configuration"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.grpType.ResumeLayout(False)
        Me.grpStandalone.ResumeLayout(False)
        Me.grpServer.ResumeLayout(False)
        Me.grpServer.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grpType As System.Windows.Forms.GroupBox
    Friend WithEvents grpStandalone As System.Windows.Forms.GroupBox
    Friend WithEvents grpServer As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cmbLicenseType As System.Windows.Forms.ComboBox
    Private WithEvents btnRepair As System.Windows.Forms.Button
    Private WithEvents btnReturn As System.Windows.Forms.Button
    Private WithEvents btnStatus As System.Windows.Forms.Button
    Private WithEvents btnActivate As System.Windows.Forms.Button
    Private WithEvents btnServerReturn As System.Windows.Forms.Button
    Private WithEvents btnServerBorrow As System.Windows.Forms.Button
    Private WithEvents chkUseDefaultPort As System.Windows.Forms.CheckBox
    Private WithEvents portNumberLabel As System.Windows.Forms.Label
    Private WithEvents txtPort As System.Windows.Forms.TextBox
    Private WithEvents hostLabel As System.Windows.Forms.Label
    Private WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents rtfInfo As System.Windows.Forms.RichTextBox
End Class
