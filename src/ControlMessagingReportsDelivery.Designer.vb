<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlMessagingReportsDelivery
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
        Me.btnPreviewEmail = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnAddRecipient = New System.Windows.Forms.Button()
        Me.btnRemoveRecipient = New System.Windows.Forms.Button()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvwRecipients = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tblRecipients = New System.Windows.Forms.TableLayoutPanel()
        Me.HtmlFormatRadioButton = New System.Windows.Forms.RadioButton()
        Me.rdbText = New System.Windows.Forms.RadioButton()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkSaveInSentItems = New System.Windows.Forms.CheckBox()
        Me.chkRequestADeliveryReceipt = New System.Windows.Forms.CheckBox()
        Me.chkRequestAReadReceipt = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.tblSettings = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.rdbOpenXML = New System.Windows.Forms.RadioButton()
        Me.PdfFormatRadioButton = New System.Windows.Forms.RadioButton()
        Me.RtfFormatRadioButton = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ctlEMailPreview = New Calbezo.Hazop.ControlsMessagingEMailPreview()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.tblRecipients.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.tblSettings.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnPreviewEmail
        '
        Me.btnPreviewEmail.AutoSize = True
        Me.btnPreviewEmail.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnPreviewEmail.Location = New System.Drawing.Point(3, 331)
        Me.btnPreviewEmail.Name = "btnPreviewEmail"
        Me.btnPreviewEmail.Size = New System.Drawing.Size(95, 23)
        Me.btnPreviewEmail.TabIndex = 3
        Me.btnPreviewEmail.Text = "Preview Email>>"
        Me.btnPreviewEmail.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Recipients:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAddRecipient
        '
        Me.btnAddRecipient.Location = New System.Drawing.Point(3, 3)
        Me.btnAddRecipient.Name = "btnAddRecipient"
        Me.btnAddRecipient.Size = New System.Drawing.Size(75, 23)
        Me.btnAddRecipient.TabIndex = 1
        Me.btnAddRecipient.Text = "Add"
        Me.btnAddRecipient.UseVisualStyleBackColor = True
        '
        'btnRemoveRecipient
        '
        Me.btnRemoveRecipient.Location = New System.Drawing.Point(3, 32)
        Me.btnRemoveRecipient.Name = "btnRemoveRecipient"
        Me.btnRemoveRecipient.Size = New System.Drawing.Size(75, 23)
        Me.btnRemoveRecipient.TabIndex = 2
        Me.btnRemoveRecipient.Text = "Remove"
        Me.btnRemoveRecipient.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.AutoSize = True
        Me.TableLayoutPanel8.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel8.ColumnCount = 2
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel8.Controls.Add(Me.btnAddRecipient, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.btnRemoveRecipient, 0, 1)
        Me.TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(649, 16)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 3
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(156, 161)
        Me.TableLayoutPanel8.TabIndex = 1
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Email"
        Me.ColumnHeader3.Width = 147
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Type"
        '
        'lvwRecipients
        '
        Me.lvwRecipients.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvwRecipients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwRecipients.FullRowSelect = True
        Me.lvwRecipients.Location = New System.Drawing.Point(3, 16)
        Me.lvwRecipients.MaximumSize = New System.Drawing.Size(640, 2400)
        Me.lvwRecipients.Name = "lvwRecipients"
        Me.lvwRecipients.Size = New System.Drawing.Size(640, 161)
        Me.lvwRecipients.TabIndex = 0
        Me.lvwRecipients.UseCompatibleStateImageBehavior = False
        Me.lvwRecipients.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 128
        '
        'tblRecipients
        '
        Me.tblRecipients.ColumnCount = 2
        Me.tblRecipients.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblRecipients.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblRecipients.Controls.Add(Me.lvwRecipients, 0, 1)
        Me.tblRecipients.Controls.Add(Me.TableLayoutPanel8, 1, 1)
        Me.tblRecipients.Controls.Add(Me.Label4, 0, 0)
        Me.tblRecipients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblRecipients.Location = New System.Drawing.Point(3, 111)
        Me.tblRecipients.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.tblRecipients.Name = "tblRecipients"
        Me.tblRecipients.RowCount = 2
        Me.tblRecipients.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblRecipients.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblRecipients.Size = New System.Drawing.Size(808, 180)
        Me.tblRecipients.TabIndex = 1
        '
        'HtmlFormatRadioButton
        '
        Me.HtmlFormatRadioButton.AutoSize = True
        Me.HtmlFormatRadioButton.Location = New System.Drawing.Point(3, 3)
        Me.HtmlFormatRadioButton.Name = "rdbHTML"
        Me.HtmlFormatRadioButton.Size = New System.Drawing.Size(55, 17)
        Me.HtmlFormatRadioButton.TabIndex = 0
        Me.HtmlFormatRadioButton.TabStop = True
        Me.HtmlFormatRadioButton.Text = "HTML"
        Me.HtmlFormatRadioButton.UseVisualStyleBackColor = True
        '
        'rdbText
        '
        Me.rdbText.AutoSize = True
        Me.rdbText.Location = New System.Drawing.Point(64, 3)
        Me.rdbText.Name = "rdbText"
        Me.rdbText.Size = New System.Drawing.Size(46, 17)
        Me.rdbText.TabIndex = 1
        Me.rdbText.TabStop = True
        Me.rdbText.Text = "Text"
        Me.rdbText.UseVisualStyleBackColor = True
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPassword.Location = New System.Drawing.Point(3, 35)
        Me.lblPassword.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(74, 35)
        Me.lblPassword.TabIndex = 5
        Me.lblPassword.Text = "Email format:"
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.AutoSize = True
        Me.TableLayoutPanel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel5.ColumnCount = 3
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.HtmlFormatRadioButton, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.rdbText, 1, 0)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(80, 41)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(725, 23)
        Me.TableLayoutPanel5.TabIndex = 1
        '
        'chkSaveInSentItems
        '
        Me.chkSaveInSentItems.AutoSize = True
        Me.chkSaveInSentItems.Location = New System.Drawing.Point(3, 6)
        Me.chkSaveInSentItems.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkSaveInSentItems.Name = "chkSaveInSentItems"
        Me.chkSaveInSentItems.Size = New System.Drawing.Size(150, 17)
        Me.chkSaveInSentItems.TabIndex = 2
        Me.chkSaveInSentItems.Text = "Save a copy in Sent Items"
        Me.chkSaveInSentItems.UseVisualStyleBackColor = True
        '
        'chkRequestADeliveryReceipt
        '
        Me.chkRequestADeliveryReceipt.AutoSize = True
        Me.chkRequestADeliveryReceipt.Location = New System.Drawing.Point(159, 6)
        Me.chkRequestADeliveryReceipt.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkRequestADeliveryReceipt.Name = "chkRequestADeliveryReceipt"
        Me.chkRequestADeliveryReceipt.Size = New System.Drawing.Size(149, 17)
        Me.chkRequestADeliveryReceipt.TabIndex = 3
        Me.chkRequestADeliveryReceipt.Text = "Request a delivery receipt"
        Me.chkRequestADeliveryReceipt.UseVisualStyleBackColor = True
        '
        'chkRequestAReadReceipt
        '
        Me.chkRequestAReadReceipt.AutoSize = True
        Me.chkRequestAReadReceipt.Location = New System.Drawing.Point(314, 6)
        Me.chkRequestAReadReceipt.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkRequestAReadReceipt.Name = "chkRequestAReadReceipt"
        Me.chkRequestAReadReceipt.Size = New System.Drawing.Size(134, 17)
        Me.chkRequestAReadReceipt.TabIndex = 4
        Me.chkRequestAReadReceipt.Text = "Request a read receipt"
        Me.chkRequestAReadReceipt.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.AutoSize = True
        Me.TableLayoutPanel6.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel6.ColumnCount = 4
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.chkSaveInSentItems, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.chkRequestADeliveryReceipt, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.chkRequestAReadReceipt, 2, 0)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(80, 76)
        Me.TableLayoutPanel6.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(725, 29)
        Me.TableLayoutPanel6.TabIndex = 2
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(3, 294)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(75, 23)
        Me.btnSend.TabIndex = 2
        Me.btnSend.Text = "Send"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'tblSettings
        '
        Me.tblSettings.AutoSize = True
        Me.tblSettings.ColumnCount = 2
        Me.tblSettings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblSettings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblSettings.Controls.Add(Me.TableLayoutPanel2, 1, 0)
        Me.tblSettings.Controls.Add(Me.Label5, 0, 0)
        Me.tblSettings.Controls.Add(Me.TableLayoutPanel6, 1, 2)
        Me.tblSettings.Controls.Add(Me.lblPassword, 0, 1)
        Me.tblSettings.Controls.Add(Me.TableLayoutPanel5, 1, 1)
        Me.tblSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblSettings.Location = New System.Drawing.Point(3, 0)
        Me.tblSettings.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.tblSettings.Name = "tblSettings"
        Me.tblSettings.RowCount = 4
        Me.tblSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSettings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblSettings.Size = New System.Drawing.Size(808, 111)
        Me.tblSettings.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.rdbOpenXML, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.PdfFormatRadioButton, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.RtfFormatRadioButton, 2, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(80, 6)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(725, 23)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'rdbOpenXML
        '
        Me.rdbOpenXML.AutoSize = True
        Me.rdbOpenXML.Location = New System.Drawing.Point(55, 3)
        Me.rdbOpenXML.Name = "rdbOpenXML"
        Me.rdbOpenXML.Size = New System.Drawing.Size(118, 17)
        Me.rdbOpenXML.TabIndex = 1
        Me.rdbOpenXML.TabStop = True
        Me.rdbOpenXML.Text = "Word Format (docx)"
        Me.rdbOpenXML.UseVisualStyleBackColor = True
        '
        'PdfFormatRadioButton
        '
        Me.PdfFormatRadioButton.AutoSize = True
        Me.PdfFormatRadioButton.Location = New System.Drawing.Point(3, 3)
        Me.PdfFormatRadioButton.Name = "rdbPDF"
        Me.PdfFormatRadioButton.Size = New System.Drawing.Size(46, 17)
        Me.PdfFormatRadioButton.TabIndex = 0
        Me.PdfFormatRadioButton.TabStop = True
        Me.PdfFormatRadioButton.Text = "PDF"
        Me.PdfFormatRadioButton.UseVisualStyleBackColor = True
        '
        'RtfFormatRadioButton
        '
        Me.RtfFormatRadioButton.AutoSize = True
        Me.RtfFormatRadioButton.Location = New System.Drawing.Point(179, 3)
        Me.RtfFormatRadioButton.Name = "rdbRTF"
        Me.RtfFormatRadioButton.Size = New System.Drawing.Size(116, 17)
        Me.RtfFormatRadioButton.TabIndex = 2
        Me.RtfFormatRadioButton.TabStop = True
        Me.RtfFormatRadioButton.Text = "Word Format (RTF)"
        Me.RtfFormatRadioButton.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Location = New System.Drawing.Point(3, 0)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 35)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Report format:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.tblSettings, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.tblRecipients, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ctlEMailPreview, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.btnPreviewEmail, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.btnSend, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(814, 707)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'ctlEMailPreview
        '
        Me.ctlEMailPreview.Body = ""
        Me.ctlEMailPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlEMailPreview.Location = New System.Drawing.Point(3, 360)
        Me.ctlEMailPreview.Mode = Calbezo.Hazop.ControlsMessagingEMailPreview.ModeOptions.[Text]
        Me.ctlEMailPreview.Name = "ctlEMailPreview"
        Me.ctlEMailPreview.Size = New System.Drawing.Size(808, 344)
        Me.ctlEMailPreview.Subject = ""
        Me.ctlEMailPreview.TabIndex = 4
        '
        'ControlMessagingReportsDelivery
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ControlMessagingReportsDelivery"
        Me.Size = New System.Drawing.Size(814, 707)
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.tblRecipients.ResumeLayout(False)
        Me.tblRecipients.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.tblSettings.ResumeLayout(False)
        Me.tblSettings.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnPreviewEmail As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnAddRecipient As System.Windows.Forms.Button
    Friend WithEvents btnRemoveRecipient As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwRecipients As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tblRecipients As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents HtmlFormatRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents rdbText As System.Windows.Forms.RadioButton
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkSaveInSentItems As System.Windows.Forms.CheckBox
    Friend WithEvents chkRequestADeliveryReceipt As System.Windows.Forms.CheckBox
    Friend WithEvents chkRequestAReadReceipt As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents tblSettings As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PdfFormatRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents RtfFormatRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents rdbOpenXML As System.Windows.Forms.RadioButton
    Friend WithEvents ctlEMailPreview As Calbezo.Hazop.ControlsMessagingEMailPreview

End Class
