<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlSummaryDetail
  Inherits Calbezo.Hazop.ControlBase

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
    Me.components = New System.ComponentModel.Container()
    Dim CompanyLabel As System.Windows.Forms.Label
    Dim HazopManagerIDLabel As System.Windows.Forms.Label
    Dim DescriptionLabel As System.Windows.Forms.Label
    Dim LocationLabel As System.Windows.Forms.Label
    Me.tipTool = New System.Windows.Forms.ToolTip(Me.components)
    Me.btnSelectManager = New System.Windows.Forms.Button()
    Me.btnSelectCompany = New System.Windows.Forms.Button()
    Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
    Me.HazopManagerIDTextBox = New System.Windows.Forms.TextBox()
    Me.LocationTextBox = New System.Windows.Forms.TextBox()
    Me.CompanyIDTextbox = New System.Windows.Forms.TextBox()
    Me.CommentsTextBox = New System.Windows.Forms.TextBox()
    Me.CommentsLabel = New System.Windows.Forms.Label()
    CompanyLabel = New System.Windows.Forms.Label()
    HazopManagerIDLabel = New System.Windows.Forms.Label()
    DescriptionLabel = New System.Windows.Forms.Label()
    LocationLabel = New System.Windows.Forms.Label()
    Me.SuspendLayout()
    '
    'CompanyLabel
    '
    CompanyLabel.Location = New System.Drawing.Point(3, 13)
    CompanyLabel.Name = "CompanyLabel"
    CompanyLabel.Size = New System.Drawing.Size(126, 13)
    CompanyLabel.TabIndex = 12
    CompanyLabel.Text = "Company:"
    CompanyLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'HazopManagerIDLabel
    '
    HazopManagerIDLabel.Location = New System.Drawing.Point(6, 39)
    HazopManagerIDLabel.Name = "HazopManagerIDLabel"
    HazopManagerIDLabel.Size = New System.Drawing.Size(123, 13)
    HazopManagerIDLabel.TabIndex = 21
    HazopManagerIDLabel.Text = "Hazop manager:"
    HazopManagerIDLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'DescriptionLabel
    '
    DescriptionLabel.Location = New System.Drawing.Point(3, 65)
    DescriptionLabel.Name = "DescriptionLabel"
    DescriptionLabel.Size = New System.Drawing.Size(126, 13)
    DescriptionLabel.TabIndex = 13
    DescriptionLabel.Text = "Description:"
    DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'LocationLabel
    '
    LocationLabel.Location = New System.Drawing.Point(3, 171)
    LocationLabel.Name = "LocationLabel"
    LocationLabel.Size = New System.Drawing.Size(126, 13)
    LocationLabel.TabIndex = 15
    LocationLabel.Text = "Location:"
    LocationLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'btnSelectManager
    '
    Me.btnSelectManager.AutoSize = True
    Me.btnSelectManager.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.btnSelectManager.Location = New System.Drawing.Point(440, 34)
    Me.btnSelectManager.Name = "btnSelectManager"
    Me.btnSelectManager.Size = New System.Drawing.Size(56, 23)
    Me.btnSelectManager.TabIndex = 3
    Me.btnSelectManager.Text = "Select..."
    Me.tipTool.SetToolTip(Me.btnSelectManager, "Select hazop manager")
    Me.btnSelectManager.UseVisualStyleBackColor = True
    '
    'btnSelectCompany
    '
    Me.btnSelectCompany.AutoSize = True
    Me.btnSelectCompany.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.btnSelectCompany.Location = New System.Drawing.Point(440, 8)
    Me.btnSelectCompany.Name = "btnSelectCompany"
    Me.btnSelectCompany.Size = New System.Drawing.Size(56, 23)
    Me.btnSelectCompany.TabIndex = 1
    Me.btnSelectCompany.Text = "Select..."
    Me.tipTool.SetToolTip(Me.btnSelectCompany, "Select company")
    Me.btnSelectCompany.UseVisualStyleBackColor = True
    '
    'DescriptionTextBox
    '
    Me.DescriptionTextBox.Location = New System.Drawing.Point(135, 62)
    Me.DescriptionTextBox.Multiline = True
    Me.DescriptionTextBox.Name = "DescriptionTextBox"
    Me.DescriptionTextBox.Size = New System.Drawing.Size(299, 100)
    Me.DescriptionTextBox.TabIndex = 4
    '
    'HazopManagerIDTextBox
    '
    Me.HazopManagerIDTextBox.Location = New System.Drawing.Point(135, 36)
    Me.HazopManagerIDTextBox.Name = "HazopManagerIDTextBox"
    Me.HazopManagerIDTextBox.ReadOnly = True
    Me.HazopManagerIDTextBox.Size = New System.Drawing.Size(299, 20)
    Me.HazopManagerIDTextBox.TabIndex = 2
    Me.HazopManagerIDTextBox.TabStop = False
    '
    'LocationTextBox
    '
    Me.LocationTextBox.Location = New System.Drawing.Point(135, 168)
    Me.LocationTextBox.Multiline = True
    Me.LocationTextBox.Name = "LocationTextBox"
    Me.LocationTextBox.Size = New System.Drawing.Size(299, 100)
    Me.LocationTextBox.TabIndex = 5
    '
    'CompanyIDTextbox
    '
    Me.CompanyIDTextbox.CausesValidation = False
    Me.CompanyIDTextbox.Location = New System.Drawing.Point(135, 10)
    Me.CompanyIDTextbox.Name = "CompanyIDTextbox"
    Me.CompanyIDTextbox.ReadOnly = True
    Me.CompanyIDTextbox.Size = New System.Drawing.Size(299, 20)
    Me.CompanyIDTextbox.TabIndex = 0
    Me.CompanyIDTextbox.TabStop = False
    '
    'CommentsTextBox
    '
    Me.CommentsTextBox.Location = New System.Drawing.Point(135, 274)
    Me.CommentsTextBox.Multiline = True
    Me.CommentsTextBox.Name = "CommentsTextBox"
    Me.CommentsTextBox.Size = New System.Drawing.Size(299, 100)
    Me.CommentsTextBox.TabIndex = 6
    '
    'CommentsLabel
    '
    Me.CommentsLabel.Location = New System.Drawing.Point(3, 277)
    Me.CommentsLabel.Name = "CommentsLabel"
    Me.CommentsLabel.Size = New System.Drawing.Size(126, 13)
    Me.CommentsLabel.TabIndex = 17
    Me.CommentsLabel.Text = "Comments:"
    Me.CommentsLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'ControlSummaryDetail
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.DescriptionTextBox)
    Me.Controls.Add(Me.btnSelectManager)
    Me.Controls.Add(CompanyLabel)
    Me.Controls.Add(HazopManagerIDLabel)
    Me.Controls.Add(DescriptionLabel)
    Me.Controls.Add(Me.HazopManagerIDTextBox)
    Me.Controls.Add(Me.LocationTextBox)
    Me.Controls.Add(Me.btnSelectCompany)
    Me.Controls.Add(LocationLabel)
    Me.Controls.Add(Me.CompanyIDTextbox)
    Me.Controls.Add(Me.CommentsTextBox)
    Me.Controls.Add(Me.CommentsLabel)
    Me.Name = "ControlSummaryDetail"
    Me.Size = New System.Drawing.Size(703, 497)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Friend WithEvents tipTool As System.Windows.Forms.ToolTip
  Friend WithEvents btnSelectManager As System.Windows.Forms.Button
  Friend WithEvents btnSelectCompany As System.Windows.Forms.Button
  Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
  Friend WithEvents HazopManagerIDTextBox As System.Windows.Forms.TextBox
  Friend WithEvents LocationTextBox As System.Windows.Forms.TextBox
  Friend WithEvents CompanyIDTextbox As System.Windows.Forms.TextBox
  Friend WithEvents CommentsTextBox As System.Windows.Forms.TextBox
  Friend WithEvents CommentsLabel As System.Windows.Forms.Label
End Class
