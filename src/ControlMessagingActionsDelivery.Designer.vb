<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlMessagingActionsDelivery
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
        Me.btnSend = New System.Windows.Forms.Button()
        Me.tblSettings = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkSaveInSentItems = New System.Windows.Forms.CheckBox()
        Me.chkRequestAReadReceipt = New System.Windows.Forms.CheckBox()
        Me.chkRequestADeliveryReceipt = New System.Windows.Forms.CheckBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.rdbHTML = New System.Windows.Forms.RadioButton()
        Me.rdbText = New System.Windows.Forms.RadioButton()
        Me.tblRecipients = New System.Windows.Forms.TableLayoutPanel()
        Me.lvwRecipients = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnAddRecipient = New System.Windows.Forms.Button()
        Me.btnRemoveRecipient = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnPreviewEmails = New System.Windows.Forms.Button()
        Me.tblPreview = New System.Windows.Forms.TableLayoutPanel()
        Me.lblPreviewEmails = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tvwPreviewTree = New System.Windows.Forms.TreeView()
        Me.ctlEmailPreview = New Calbezo.Hazop.ControlsMessagingEMailPreview()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tblSettings.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.tblRecipients.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.tblPreview.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnSend, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.tblSettings, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.tblRecipients, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnPreviewEmails, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.tblPreview, 0, 6)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(849, 727)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(3, 248)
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
        Me.tblSettings.Controls.Add(Me.TableLayoutPanel6, 1, 1)
        Me.tblSettings.Controls.Add(Me.lblPassword, 0, 0)
        Me.tblSettings.Controls.Add(Me.TableLayoutPanel5, 1, 0)
        Me.tblSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblSettings.Location = New System.Drawing.Point(3, 0)
        Me.tblSettings.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.tblSettings.Name = "tblSettings"
        Me.tblSettings.RowCount = 4
        Me.tblSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSettings.Size = New System.Drawing.Size(843, 76)
        Me.tblSettings.TabIndex = 0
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
        Me.TableLayoutPanel6.Controls.Add(Me.chkRequestAReadReceipt, 2, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.chkRequestADeliveryReceipt, 1, 0)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(73, 41)
        Me.TableLayoutPanel6.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(767, 29)
        Me.TableLayoutPanel6.TabIndex = 2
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
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPassword.Location = New System.Drawing.Point(3, 0)
        Me.lblPassword.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(67, 35)
        Me.lblPassword.TabIndex = 0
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
        Me.TableLayoutPanel5.Controls.Add(Me.rdbHTML, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.rdbText, 1, 0)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(73, 6)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(767, 23)
        Me.TableLayoutPanel5.TabIndex = 0
        '
        'rdbHTML
        '
        Me.rdbHTML.AutoSize = True
        Me.rdbHTML.Location = New System.Drawing.Point(3, 3)
        Me.rdbHTML.Name = "rdbHTML"
        Me.rdbHTML.Size = New System.Drawing.Size(55, 17)
        Me.rdbHTML.TabIndex = 0
        Me.rdbHTML.TabStop = True
        Me.rdbHTML.Text = "HTML"
        Me.rdbHTML.UseVisualStyleBackColor = True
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
        'tblRecipients
        '
        Me.tblRecipients.AutoSize = True
        Me.tblRecipients.ColumnCount = 2
        Me.tblRecipients.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblRecipients.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblRecipients.Controls.Add(Me.lvwRecipients, 0, 1)
        Me.tblRecipients.Controls.Add(Me.TableLayoutPanel8, 1, 1)
        Me.tblRecipients.Controls.Add(Me.Label4, 0, 0)
        Me.tblRecipients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblRecipients.Location = New System.Drawing.Point(3, 76)
        Me.tblRecipients.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.tblRecipients.Name = "tblRecipients"
        Me.tblRecipients.RowCount = 2
        Me.tblRecipients.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblRecipients.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblRecipients.Size = New System.Drawing.Size(843, 169)
        Me.tblRecipients.TabIndex = 1
        '
        'lvwRecipients
        '
        Me.lvwRecipients.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader4, Me.ColumnHeader3})
        Me.lvwRecipients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwRecipients.FullRowSelect = True
        Me.lvwRecipients.Location = New System.Drawing.Point(3, 16)
        Me.lvwRecipients.MaximumSize = New System.Drawing.Size(640, 2400)
        Me.lvwRecipients.MultiSelect = False
        Me.lvwRecipients.Name = "lvwRecipients"
        Me.lvwRecipients.Size = New System.Drawing.Size(640, 150)
        Me.lvwRecipients.TabIndex = 5
        Me.lvwRecipients.UseCompatibleStateImageBehavior = False
        Me.lvwRecipients.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 128
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Type"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Mode"
        Me.ColumnHeader4.Width = 94
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Email"
        Me.ColumnHeader3.Width = 147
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
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(191, 150)
        Me.TableLayoutPanel8.TabIndex = 1
        '
        'btnAddRecipient
        '
        Me.btnAddRecipient.Location = New System.Drawing.Point(3, 3)
        Me.btnAddRecipient.Name = "btnAddRecipient"
        Me.btnAddRecipient.Size = New System.Drawing.Size(75, 23)
        Me.btnAddRecipient.TabIndex = 6
        Me.btnAddRecipient.Text = "Add"
        Me.btnAddRecipient.UseVisualStyleBackColor = True
        '
        'btnRemoveRecipient
        '
        Me.btnRemoveRecipient.Location = New System.Drawing.Point(3, 32)
        Me.btnRemoveRecipient.Name = "btnRemoveRecipient"
        Me.btnRemoveRecipient.Size = New System.Drawing.Size(75, 23)
        Me.btnRemoveRecipient.TabIndex = 7
        Me.btnRemoveRecipient.Text = "Remove"
        Me.btnRemoveRecipient.UseVisualStyleBackColor = True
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
        'btnPreviewEmails
        '
        Me.btnPreviewEmails.AutoSize = True
        Me.btnPreviewEmails.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnPreviewEmails.Location = New System.Drawing.Point(3, 285)
        Me.btnPreviewEmails.Name = "btnPreviewEmails"
        Me.btnPreviewEmails.Size = New System.Drawing.Size(100, 23)
        Me.btnPreviewEmails.TabIndex = 3
        Me.btnPreviewEmails.Text = "Preview Emails>>"
        Me.btnPreviewEmails.UseVisualStyleBackColor = True
        '
        'tblPreview
        '
        Me.tblPreview.ColumnCount = 1
        Me.tblPreview.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblPreview.Controls.Add(Me.lblPreviewEmails, 0, 0)
        Me.tblPreview.Controls.Add(Me.SplitContainer1, 0, 1)
        Me.tblPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblPreview.Location = New System.Drawing.Point(3, 314)
        Me.tblPreview.Name = "tblPreview"
        Me.tblPreview.RowCount = 2
        Me.tblPreview.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPreview.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblPreview.Size = New System.Drawing.Size(843, 410)
        Me.tblPreview.TabIndex = 4
        '
        'lblPreviewEmails
        '
        Me.lblPreviewEmails.AutoSize = True
        Me.lblPreviewEmails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPreviewEmails.Location = New System.Drawing.Point(3, 0)
        Me.lblPreviewEmails.Name = "lblPreviewEmails"
        Me.lblPreviewEmails.Size = New System.Drawing.Size(837, 13)
        Me.lblPreviewEmails.TabIndex = 6
        Me.lblPreviewEmails.Text = "Select an action or a task to preview the email to be sent for that item:"
        Me.lblPreviewEmails.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tvwPreviewTree)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ctlEmailPreview)
        Me.SplitContainer1.Size = New System.Drawing.Size(837, 391)
        Me.SplitContainer1.SplitterDistance = 277
        Me.SplitContainer1.TabIndex = 5
        '
        'tvwPreviewTree
        '
        Me.tvwPreviewTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwPreviewTree.Location = New System.Drawing.Point(0, 0)
        Me.tvwPreviewTree.Name = "tvwPreviewTree"
        Me.tvwPreviewTree.Size = New System.Drawing.Size(277, 391)
        Me.tvwPreviewTree.TabIndex = 10
        '
        'ctlEmailPreview
        '
        Me.ctlEmailPreview.Body = ""
        Me.ctlEmailPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlEmailPreview.Location = New System.Drawing.Point(0, 0)
        Me.ctlEmailPreview.Mode = Calbezo.Hazop.ControlsMessagingEMailPreview.ModeOptions.Text
        Me.ctlEmailPreview.Name = "ctlEmailPreview"
        Me.ctlEmailPreview.Size = New System.Drawing.Size(556, 391)
        Me.ctlEmailPreview.Subject = ""
        Me.ctlEmailPreview.TabIndex = 0
        '
        'ControlMessagingActionsDelivery
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ControlMessagingActionsDelivery"
        Me.Size = New System.Drawing.Size(849, 727)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.tblSettings.ResumeLayout(False)
        Me.tblSettings.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.tblRecipients.ResumeLayout(False)
        Me.tblRecipients.PerformLayout()
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.tblPreview.ResumeLayout(False)
        Me.tblPreview.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tblSettings As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkSaveInSentItems As System.Windows.Forms.CheckBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents rdbHTML As System.Windows.Forms.RadioButton
    Friend WithEvents rdbText As System.Windows.Forms.RadioButton
    Friend WithEvents chkRequestADeliveryReceipt As System.Windows.Forms.CheckBox
    Friend WithEvents chkRequestAReadReceipt As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tblRecipients As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lvwRecipients As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnPreviewEmails As System.Windows.Forms.Button
    Friend WithEvents tblPreview As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblPreviewEmails As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents tvwPreviewTree As System.Windows.Forms.TreeView
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnAddRecipient As System.Windows.Forms.Button
    Friend WithEvents btnRemoveRecipient As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ctlEmailPreview As Calbezo.Hazop.ControlsMessagingEMailPreview
End Class
