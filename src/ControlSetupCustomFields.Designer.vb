<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlSetupCustomFields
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
        Me.TypeLabel = New System.Windows.Forms.Label()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.TextHeightLabel = New System.Windows.Forms.Label()
        Me.VisibleCheckBox = New System.Windows.Forms.CheckBox()
        Me.TypeComboBox = New System.Windows.Forms.ComboBox()
        Me.DropdownLabel = New System.Windows.Forms.Label()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.DefaultValueLabel = New System.Windows.Forms.Label()
        Me.DefaultValueComboBox = New System.Windows.Forms.ComboBox()
        Me.MinimumIntegerValueLabel = New System.Windows.Forms.Label()
        Me.MaximumIntegerValueLabel = New System.Windows.Forms.Label()
        Me.MinimumFloatValueLabel = New System.Windows.Forms.Label()
        Me.MaximumFloatValueLabel = New System.Windows.Forms.Label()
        Me.errDropdownValues = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.errDefaultValue = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TextHeightTextboxErr = New Calbezo.Hazop.TextboxErr()
        Me.MinimumIntegerValueTextboxErr = New Calbezo.Hazop.TextboxErr()
        Me.MaximumIntegerValueTextboxErr = New Calbezo.Hazop.TextboxErr()
        Me.MinimumFloatValueTextboxErr = New Calbezo.Hazop.TextboxErr()
        Me.MaximumFloatValueTextboxErr = New Calbezo.Hazop.TextboxErr()
        Me.LabelTextboxErr = New Calbezo.Hazop.TextboxErr()
        Me.ctlDropdownValues = New Calbezo.Hazop.ControlValueGrid()
        Me.lblRiskRanking = New System.Windows.Forms.Label()
        Me.tipTooltip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.errDropdownValues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.errDefaultValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlDropdownValues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TypeLabel
        '
        Me.TypeLabel.Location = New System.Drawing.Point(75, 67)
        Me.TypeLabel.Name = "TypeLabel"
        Me.TypeLabel.Size = New System.Drawing.Size(131, 13)
        Me.TypeLabel.TabIndex = 2
        Me.TypeLabel.Text = "Type:"
        Me.TypeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NameLabel
        '
        Me.NameLabel.Location = New System.Drawing.Point(75, 38)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(131, 13)
        Me.NameLabel.TabIndex = 4
        Me.NameLabel.Text = "Label:"
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextHeightLabel
        '
        Me.TextHeightLabel.Location = New System.Drawing.Point(75, 94)
        Me.TextHeightLabel.Name = "TextHeightLabel"
        Me.TextHeightLabel.Size = New System.Drawing.Size(131, 13)
        Me.TextHeightLabel.TabIndex = 6
        Me.TextHeightLabel.Text = "Text height:"
        Me.TextHeightLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'VisibleCheckBox
        '
        Me.VisibleCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VisibleCheckBox.Location = New System.Drawing.Point(122, 5)
        Me.VisibleCheckBox.Name = "VisibleCheckBox"
        Me.VisibleCheckBox.Size = New System.Drawing.Size(104, 24)
        Me.VisibleCheckBox.TabIndex = 0
        Me.VisibleCheckBox.Text = "Visible:"
        Me.VisibleCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TypeComboBox
        '
        Me.TypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TypeComboBox.FormattingEnabled = True
        Me.TypeComboBox.Location = New System.Drawing.Point(212, 64)
        Me.TypeComboBox.Name = "TypeComboBox"
        Me.TypeComboBox.Size = New System.Drawing.Size(251, 21)
        Me.TypeComboBox.TabIndex = 2
        '
        'DropdownLabel
        '
        Me.DropdownLabel.Location = New System.Drawing.Point(75, 248)
        Me.DropdownLabel.Name = "DropdownLabel"
        Me.DropdownLabel.Size = New System.Drawing.Size(131, 13)
        Me.DropdownLabel.TabIndex = 9
        Me.DropdownLabel.Text = "Dropdown values:"
        Me.DropdownLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(307, 408)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.TabIndex = 10
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(388, 408)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete.TabIndex = 11
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'DefaultValueLabel
        '
        Me.DefaultValueLabel.Location = New System.Drawing.Point(75, 120)
        Me.DefaultValueLabel.Name = "DefaultValueLabel"
        Me.DefaultValueLabel.Size = New System.Drawing.Size(131, 13)
        Me.DefaultValueLabel.TabIndex = 12
        Me.DefaultValueLabel.Text = "Default value:"
        Me.DefaultValueLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DefaultValueComboBox
        '
        Me.DefaultValueComboBox.FormattingEnabled = True
        Me.errDefaultValue.SetIconPadding(Me.DefaultValueComboBox, 5)
        Me.DefaultValueComboBox.Location = New System.Drawing.Point(212, 117)
        Me.DefaultValueComboBox.Name = "DefaultValueComboBox"
        Me.DefaultValueComboBox.Size = New System.Drawing.Size(251, 21)
        Me.DefaultValueComboBox.TabIndex = 4
        '
        'MinimumIntegerValueLabel
        '
        Me.MinimumIntegerValueLabel.Location = New System.Drawing.Point(21, 147)
        Me.MinimumIntegerValueLabel.Name = "MinimumIntegerValueLabel"
        Me.MinimumIntegerValueLabel.Size = New System.Drawing.Size(185, 13)
        Me.MinimumIntegerValueLabel.TabIndex = 14
        Me.MinimumIntegerValueLabel.Text = "Minimum integer value:"
        Me.MinimumIntegerValueLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MaximumIntegerValueLabel
        '
        Me.MaximumIntegerValueLabel.Location = New System.Drawing.Point(21, 173)
        Me.MaximumIntegerValueLabel.Name = "MaximumIntegerValueLabel"
        Me.MaximumIntegerValueLabel.Size = New System.Drawing.Size(185, 13)
        Me.MaximumIntegerValueLabel.TabIndex = 16
        Me.MaximumIntegerValueLabel.Text = "Maximum integer value:"
        Me.MaximumIntegerValueLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MinimumFloatValueLabel
        '
        Me.MinimumFloatValueLabel.Location = New System.Drawing.Point(21, 199)
        Me.MinimumFloatValueLabel.Name = "MinimumFloatValueLabel"
        Me.MinimumFloatValueLabel.Size = New System.Drawing.Size(185, 13)
        Me.MinimumFloatValueLabel.TabIndex = 18
        Me.MinimumFloatValueLabel.Text = "Minimum floating point value:"
        Me.MinimumFloatValueLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MaximumFloatValueLabel
        '
        Me.MaximumFloatValueLabel.Location = New System.Drawing.Point(21, 225)
        Me.MaximumFloatValueLabel.Name = "MaximumFloatValueLabel"
        Me.MaximumFloatValueLabel.Size = New System.Drawing.Size(185, 13)
        Me.MaximumFloatValueLabel.TabIndex = 20
        Me.MaximumFloatValueLabel.Text = "Maximum floating point value:"
        Me.MaximumFloatValueLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'errDropdownValues
        '
        Me.errDropdownValues.ContainerControl = Me
        '
        'errDefaultValue
        '
        Me.errDefaultValue.ContainerControl = Me
        '
        'TextHeightTextboxErr
        '
        Me.TextHeightTextboxErr.Location = New System.Drawing.Point(212, 91)
        Me.TextHeightTextboxErr.Name = "TextHeightTextboxErr"
        Me.TextHeightTextboxErr.Size = New System.Drawing.Size(251, 20)
        Me.TextHeightTextboxErr.TabIndex = 3
        '
        'MinimumIntegerValueTextboxErr
        '
        Me.MinimumIntegerValueTextboxErr.Location = New System.Drawing.Point(212, 144)
        Me.MinimumIntegerValueTextboxErr.Name = "MinimumIntegerValueTextboxErr"
        Me.MinimumIntegerValueTextboxErr.Size = New System.Drawing.Size(251, 20)
        Me.MinimumIntegerValueTextboxErr.TabIndex = 5
        '
        'MaximumIntegerValueTextboxErr
        '
        Me.MaximumIntegerValueTextboxErr.Location = New System.Drawing.Point(212, 170)
        Me.MaximumIntegerValueTextboxErr.Name = "MaximumIntegerValueTextboxErr"
        Me.MaximumIntegerValueTextboxErr.Size = New System.Drawing.Size(251, 20)
        Me.MaximumIntegerValueTextboxErr.TabIndex = 6
        '
        'MinimumFloatValueTextboxErr
        '
        Me.MinimumFloatValueTextboxErr.Location = New System.Drawing.Point(212, 196)
        Me.MinimumFloatValueTextboxErr.Name = "MinimumFloatValueTextboxErr"
        Me.MinimumFloatValueTextboxErr.Size = New System.Drawing.Size(251, 20)
        Me.MinimumFloatValueTextboxErr.TabIndex = 7
        '
        'MaximumFloatValueTextboxErr
        '
        Me.MaximumFloatValueTextboxErr.Location = New System.Drawing.Point(212, 222)
        Me.MaximumFloatValueTextboxErr.Name = "MaximumFloatValueTextboxErr"
        Me.MaximumFloatValueTextboxErr.Size = New System.Drawing.Size(251, 20)
        Me.MaximumFloatValueTextboxErr.TabIndex = 8
        '
        'LabelTextboxErr
        '
        Me.LabelTextboxErr.Location = New System.Drawing.Point(212, 35)
        Me.LabelTextboxErr.MaxLength = 254
        Me.LabelTextboxErr.Name = "LabelTextboxErr"
        Me.LabelTextboxErr.Size = New System.Drawing.Size(251, 20)
        Me.LabelTextboxErr.TabIndex = 1
        '
        'ctlDropdownValues
        '
        Me.ctlDropdownValues.AllowUserToAddRows = False
        Me.ctlDropdownValues.AllowUserToDeleteRows = False
        Me.ctlDropdownValues.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ctlDropdownValues.EditOnCellEntry = False
        Me.ctlDropdownValues.Location = New System.Drawing.Point(212, 252)
        Me.ctlDropdownValues.Name = "ctlDropdownValues"
        Me.ctlDropdownValues.ShowRowErrors = False
        Me.ctlDropdownValues.ShowRowErrorsEx = True
        Me.ctlDropdownValues.Size = New System.Drawing.Size(251, 150)
        Me.ctlDropdownValues.TabIndex = 9
        Me.ctlDropdownValues.VirtualMode = True
        '
        'lblRiskRanking
        '
        Me.lblRiskRanking.AutoSize = True
        Me.lblRiskRanking.Location = New System.Drawing.Point(240, 10)
        Me.lblRiskRanking.Name = "lblRiskRanking"
        Me.lblRiskRanking.Size = New System.Drawing.Size(71, 13)
        Me.lblRiskRanking.TabIndex = 0
        Me.lblRiskRanking.Text = "Sample text..."
        Me.lblRiskRanking.Visible = False
        '
        'ControlSetupCustomFields
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblRiskRanking)
        Me.Controls.Add(Me.ctlDropdownValues)
        Me.Controls.Add(Me.LabelTextboxErr)
        Me.Controls.Add(Me.MaximumFloatValueTextboxErr)
        Me.Controls.Add(Me.MinimumFloatValueTextboxErr)
        Me.Controls.Add(Me.MaximumIntegerValueTextboxErr)
        Me.Controls.Add(Me.MinimumIntegerValueTextboxErr)
        Me.Controls.Add(Me.TextHeightTextboxErr)
        Me.Controls.Add(Me.MaximumFloatValueLabel)
        Me.Controls.Add(Me.MinimumFloatValueLabel)
        Me.Controls.Add(Me.MaximumIntegerValueLabel)
        Me.Controls.Add(Me.MinimumIntegerValueLabel)
        Me.Controls.Add(Me.DefaultValueLabel)
        Me.Controls.Add(Me.DefaultValueComboBox)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.DropdownLabel)
        Me.Controls.Add(Me.TextHeightLabel)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.TypeLabel)
        Me.Controls.Add(Me.TypeComboBox)
        Me.Controls.Add(Me.VisibleCheckBox)
        Me.Name = "ControlSetupCustomFields"
        Me.Size = New System.Drawing.Size(1191, 463)
        CType(Me.errDropdownValues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.errDefaultValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlDropdownValues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents VisibleCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TypeLabel As System.Windows.Forms.Label
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents TextHeightLabel As System.Windows.Forms.Label
    Friend WithEvents DropdownLabel As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents DefaultValueComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DefaultValueLabel As System.Windows.Forms.Label
    Friend WithEvents MaximumFloatValueLabel As System.Windows.Forms.Label
    Friend WithEvents MinimumFloatValueLabel As System.Windows.Forms.Label
    Friend WithEvents MaximumIntegerValueLabel As System.Windows.Forms.Label
    Friend WithEvents MinimumIntegerValueLabel As System.Windows.Forms.Label
    Friend WithEvents errDropdownValues As System.Windows.Forms.ErrorProvider
    Friend WithEvents errDefaultValue As System.Windows.Forms.ErrorProvider
    Friend WithEvents MaximumIntegerValueTextboxErr As TextboxErr
    Friend WithEvents MinimumIntegerValueTextboxErr As TextboxErr
    Friend WithEvents TextHeightTextboxErr As TextboxErr
    Friend WithEvents MaximumFloatValueTextboxErr As TextboxErr
    Friend WithEvents MinimumFloatValueTextboxErr As TextboxErr
    Friend WithEvents LabelTextboxErr As TextboxErr
    Friend WithEvents ctlDropdownValues As ControlValueGrid
    Friend WithEvents lblRiskRanking As System.Windows.Forms.Label
    Friend WithEvents tipTooltip As System.Windows.Forms.ToolTip

End Class
