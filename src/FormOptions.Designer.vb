<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormOptions
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tbcOptions = New System.Windows.Forms.TabControl()
        Me.tbpGeneral = New System.Windows.Forms.TabPage()
        Me.ctlGeneral = New Calbezo.Hazop.ControlOptionsGeneral()
        Me.tbpDirectories = New System.Windows.Forms.TabPage()
        Me.ctlDirectories = New Calbezo.Hazop.ControlOptionsDirectories()
        Me.tbpEnterprise = New System.Windows.Forms.TabPage()
        Me.ctlEnterprise = New Calbezo.Hazop.ControlOptionsEnterprise()
        Me.tbpAutocomplete = New System.Windows.Forms.TabPage()
        Me.lblAutocompleteMode = New System.Windows.Forms.Label()
        Me.cmbAutocompleteMode = New System.Windows.Forms.ComboBox()
        Me.lblAutocompleteListSize = New System.Windows.Forms.Label()
        Me.txtAutocompleteListSize = New Calbezo.Hazop.TextboxErr()
        Me.btnManageAutocomplete = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.tbcOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbcOptions
        '
        Me.tbcOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbcOptions.Controls.Add(Me.tbpGeneral)
        Me.tbcOptions.Controls.Add(Me.tbpDirectories)
        Me.tbcOptions.Controls.Add(Me.tbpEnterprise)
        Me.tbcOptions.Controls.Add(Me.tbpAutocomplete)
        Me.tbcOptions.Location = New System.Drawing.Point(12, 12)
        Me.tbcOptions.Name = "tbcOptions"
        Me.tbcOptions.SelectedIndex = 0
        Me.tbcOptions.Size = New System.Drawing.Size(608, 440)
        Me.tbcOptions.TabIndex = 0
        '
        'tab pages
        '
        Me.tbpGeneral.Controls.Add(Me.ctlGeneral)
        Me.tbpGeneral.Name = "tbpGeneral"
        Me.tbpGeneral.Text = "General"
        Me.tbpDirectories.Controls.Add(Me.ctlDirectories)
        Me.tbpDirectories.Name = "tbpDirectories"
        Me.tbpDirectories.Text = "Directories"
        Me.tbpEnterprise.Controls.Add(Me.ctlEnterprise)
        Me.tbpEnterprise.Name = "tbpEnterprise"
        Me.tbpEnterprise.Text = "Enterprise"
        Me.tbpAutocomplete.Controls.Add(Me.lblAutocompleteMode)
        Me.tbpAutocomplete.Controls.Add(Me.cmbAutocompleteMode)
        Me.tbpAutocomplete.Controls.Add(Me.lblAutocompleteListSize)
        Me.tbpAutocomplete.Controls.Add(Me.txtAutocompleteListSize)
        Me.tbpAutocomplete.Controls.Add(Me.btnManageAutocomplete)
        Me.tbpAutocomplete.Name = "tbpAutocomplete"
        Me.tbpAutocomplete.Text = "Autocomplete"
        Me.ctlGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlGeneral.Name = "ctlGeneral"
        Me.ctlDirectories.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlDirectories.Name = "ctlDirectories"
        Me.ctlEnterprise.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlEnterprise.Name = "ctlEnterprise"
        '
        'autocomplete page
        '
        Me.lblAutocompleteMode.AutoSize = True
        Me.lblAutocompleteMode.Location = New System.Drawing.Point(12, 20)
        Me.lblAutocompleteMode.Name = "lblAutocompleteMode"
        Me.lblAutocompleteMode.Text = "Autocomplete mode"
        Me.cmbAutocompleteMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAutocompleteMode.Location = New System.Drawing.Point(180, 16)
        Me.cmbAutocompleteMode.Name = "cmbAutocompleteMode"
        Me.cmbAutocompleteMode.Size = New System.Drawing.Size(160, 21)
        Me.cmbAutocompleteMode.TabIndex = 0
        Me.lblAutocompleteListSize.AutoSize = True
        Me.lblAutocompleteListSize.Location = New System.Drawing.Point(12, 52)
        Me.lblAutocompleteListSize.Name = "lblAutocompleteListSize"
        Me.lblAutocompleteListSize.Text = "Maximum number of suggestions"
        Me.txtAutocompleteListSize.Location = New System.Drawing.Point(180, 48)
        Me.txtAutocompleteListSize.Name = "txtAutocompleteListSize"
        Me.txtAutocompleteListSize.Size = New System.Drawing.Size(60, 20)
        Me.txtAutocompleteListSize.TabIndex = 1
        Me.btnManageAutocomplete.Location = New System.Drawing.Point(12, 88)
        Me.btnManageAutocomplete.Name = "btnManageAutocomplete"
        Me.btnManageAutocomplete.Size = New System.Drawing.Size(200, 23)
        Me.btnManageAutocomplete.TabIndex = 2
        Me.btnManageAutocomplete.Text = "Manage autocomplete values..."
        Me.btnManageAutocomplete.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(448, 460)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(82, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(538, 460)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(82, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'FormOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(632, 495)
        Me.Controls.Add(Me.tbcOptions)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.tbcOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbcOptions As System.Windows.Forms.TabControl
    Friend WithEvents tbpGeneral As System.Windows.Forms.TabPage
    Friend WithEvents ctlGeneral As Calbezo.Hazop.ControlOptionsGeneral
    Friend WithEvents tbpDirectories As System.Windows.Forms.TabPage
    Friend WithEvents ctlDirectories As Calbezo.Hazop.ControlOptionsDirectories
    Friend WithEvents tbpEnterprise As System.Windows.Forms.TabPage
    Friend WithEvents ctlEnterprise As Calbezo.Hazop.ControlOptionsEnterprise
    Friend WithEvents tbpAutocomplete As System.Windows.Forms.TabPage
    Friend WithEvents lblAutocompleteMode As System.Windows.Forms.Label
    Friend WithEvents cmbAutocompleteMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblAutocompleteListSize As System.Windows.Forms.Label
    Friend WithEvents txtAutocompleteListSize As Calbezo.Hazop.TextboxErr
    Friend WithEvents btnManageAutocomplete As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
