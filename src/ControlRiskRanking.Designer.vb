<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlRiskRanking
    Inherits ControlBase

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
        Me.components = New System.ComponentModel.Container()
        Dim Label1 As System.Windows.Forms.Label
        Dim Label2 As System.Windows.Forms.Label
        Dim Label3 As System.Windows.Forms.Label
        Me.lblInput1 = New System.Windows.Forms.Label()
        Me.lblInput2 = New System.Windows.Forms.Label()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.NameTextBox = New Calbezo.Hazop.TextboxErr()
        Me.cmbInput1 = New System.Windows.Forms.ComboBox()
        Me.cmbInput2 = New System.Windows.Forms.ComboBox()
        Me.btnInputValues1 = New System.Windows.Forms.Button()
        Me.btnInputValues2 = New System.Windows.Forms.Button()
        Me.btnInputColor1 = New System.Windows.Forms.Button()
        Me.pctInput1Color = New System.Windows.Forms.PictureBox()
        Me.btnInputColor2 = New System.Windows.Forms.Button()
        Me.pctInput2color = New System.Windows.Forms.PictureBox()
        Me.errInput1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.errInput2 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnOutputValues = New System.Windows.Forms.Button()
        Me.cmbOutput = New System.Windows.Forms.ComboBox()
        Me.errOutput = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.chkStudyLocked = New System.Windows.Forms.CheckBox()
        Me.txtInputLabel1 = New System.Windows.Forms.TextBox()
        Me.txtInputLabel2 = New System.Windows.Forms.TextBox()
        Me.txtOutputLabel = New System.Windows.Forms.TextBox()
        Me.lblOutput = New System.Windows.Forms.Label()
        Me.errInputLabel1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.errInputLabel2 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.errOutputLabel = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lblInputColor1 = New System.Windows.Forms.Label()
        Me.lblInputColor2 = New System.Windows.Forms.Label()
        Label1 = New System.Windows.Forms.Label()
        Label2 = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        CType(Me.pctInput1Color, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctInput2color, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.errInput1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.errInput2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.errOutput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.errInputLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.errInputLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.errOutputLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Label1.Location = New System.Drawing.Point(17, 67)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(126, 13)
        Label1.TabIndex = 3
        Label1.Text = "Input field 1:"
        Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Label2.Location = New System.Drawing.Point(17, 180)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(126, 13)
        Label2.TabIndex = 4
        Label2.Text = "Input field 2:"
        Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Label3.Location = New System.Drawing.Point(17, 292)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(126, 13)
        Label3.TabIndex = 57
        Label3.Text = "Output field:"
        Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInput1
        '
        Me.lblInput1.Location = New System.Drawing.Point(17, 139)
        Me.lblInput1.Name = "lblInput1"
        Me.lblInput1.Size = New System.Drawing.Size(126, 13)
        Me.lblInput1.TabIndex = 61
        Me.lblInput1.Text = "Label:"
        Me.lblInput1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInput2
        '
        Me.lblInput2.Location = New System.Drawing.Point(17, 251)
        Me.lblInput2.Name = "lblInput2"
        Me.lblInput2.Size = New System.Drawing.Size(126, 13)
        Me.lblInput2.TabIndex = 63
        Me.lblInput2.Text = "Label:"
        Me.lblInput2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NameLabel
        '
        Me.NameLabel.Location = New System.Drawing.Point(17, 8)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(126, 13)
        Me.NameLabel.TabIndex = 1
        Me.NameLabel.Text = "Name:"
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(149, 5)
        Me.NameTextBox.MaxLength = 254
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(301, 20)
        Me.NameTextBox.TabIndex = 0
        '
        'cmbInput1
        '
        Me.cmbInput1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInput1.FormattingEnabled = True
        Me.cmbInput1.Location = New System.Drawing.Point(149, 64)
        Me.cmbInput1.Name = "cmbInput1"
        Me.cmbInput1.Size = New System.Drawing.Size(226, 21)
        Me.cmbInput1.TabIndex = 2
        '
        'cmbInput2
        '
        Me.cmbInput2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInput2.FormattingEnabled = True
        Me.cmbInput2.Location = New System.Drawing.Point(149, 177)
        Me.cmbInput2.Name = "cmbInput2"
        Me.cmbInput2.Size = New System.Drawing.Size(226, 21)
        Me.cmbInput2.TabIndex = 6
        '
        'btnInputValues1
        '
        Me.btnInputValues1.AutoSize = True
        Me.btnInputValues1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnInputValues1.Location = New System.Drawing.Point(381, 64)
        Me.btnInputValues1.Name = "btnInputValues1"
        Me.btnInputValues1.Size = New System.Drawing.Size(58, 23)
        Me.btnInputValues1.TabIndex = 3
        Me.btnInputValues1.Text = "Values..."
        Me.btnInputValues1.UseVisualStyleBackColor = True
        '
        'btnInputValues2
        '
        Me.btnInputValues2.AutoSize = True
        Me.btnInputValues2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnInputValues2.Location = New System.Drawing.Point(381, 175)
        Me.btnInputValues2.Name = "btnInputValues2"
        Me.btnInputValues2.Size = New System.Drawing.Size(58, 23)
        Me.btnInputValues2.TabIndex = 7
        Me.btnInputValues2.Text = "Values..."
        Me.btnInputValues2.UseVisualStyleBackColor = True
        '
        'btnInputColor1
        '
        Me.btnInputColor1.AutoSize = True
        Me.btnInputColor1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnInputColor1.Location = New System.Drawing.Point(381, 99)
        Me.btnInputColor1.Margin = New System.Windows.Forms.Padding(2)
        Me.btnInputColor1.Name = "btnInputColor1"
        Me.btnInputColor1.Size = New System.Drawing.Size(56, 23)
        Me.btnInputColor1.TabIndex = 4
        Me.btnInputColor1.Text = "Select..."
        Me.btnInputColor1.UseVisualStyleBackColor = True
        '
        'pctInput1Color
        '
        Me.pctInput1Color.BackColor = System.Drawing.SystemColors.Window
        Me.pctInput1Color.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctInput1Color.Location = New System.Drawing.Point(149, 99)
        Me.pctInput1Color.Margin = New System.Windows.Forms.Padding(2)
        Me.pctInput1Color.Name = "pctInput1Color"
        Me.pctInput1Color.Size = New System.Drawing.Size(226, 22)
        Me.pctInput1Color.TabIndex = 54
        Me.pctInput1Color.TabStop = False
        '
        'btnInputColor2
        '
        Me.btnInputColor2.AutoSize = True
        Me.btnInputColor2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnInputColor2.Location = New System.Drawing.Point(381, 212)
        Me.btnInputColor2.Margin = New System.Windows.Forms.Padding(2)
        Me.btnInputColor2.Name = "btnInputColor2"
        Me.btnInputColor2.Size = New System.Drawing.Size(56, 23)
        Me.btnInputColor2.TabIndex = 8
        Me.btnInputColor2.Text = "Select..."
        Me.btnInputColor2.UseVisualStyleBackColor = True
        '
        'pctInput2color
        '
        Me.pctInput2color.BackColor = System.Drawing.SystemColors.Window
        Me.pctInput2color.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctInput2color.Location = New System.Drawing.Point(149, 212)
        Me.pctInput2color.Margin = New System.Windows.Forms.Padding(2)
        Me.pctInput2color.Name = "pctInput2color"
        Me.pctInput2color.Size = New System.Drawing.Size(226, 22)
        Me.pctInput2color.TabIndex = 56
        Me.pctInput2color.TabStop = False
        '
        'errInput1
        '
        Me.errInput1.ContainerControl = Me
        '
        'errInput2
        '
        Me.errInput2.ContainerControl = Me
        '
        'btnOutputValues
        '
        Me.btnOutputValues.AutoSize = True
        Me.btnOutputValues.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnOutputValues.Location = New System.Drawing.Point(381, 287)
        Me.btnOutputValues.Name = "btnOutputValues"
        Me.btnOutputValues.Size = New System.Drawing.Size(58, 23)
        Me.btnOutputValues.TabIndex = 11
        Me.btnOutputValues.Text = "Values..."
        Me.btnOutputValues.UseVisualStyleBackColor = True
        '
        'cmbOutput
        '
        Me.cmbOutput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOutput.FormattingEnabled = True
        Me.cmbOutput.Location = New System.Drawing.Point(149, 289)
        Me.cmbOutput.Name = "cmbOutput"
        Me.cmbOutput.Size = New System.Drawing.Size(226, 21)
        Me.cmbOutput.TabIndex = 10
        '
        'errOutput
        '
        Me.errOutput.ContainerControl = Me
        '
        'chkStudyLocked
        '
        Me.chkStudyLocked.AutoSize = True
        Me.chkStudyLocked.Location = New System.Drawing.Point(149, 31)
        Me.chkStudyLocked.Name = "chkStudyLocked"
        Me.chkStudyLocked.Size = New System.Drawing.Size(142, 17)
        Me.chkStudyLocked.TabIndex = 1
        Me.chkStudyLocked.Text = "Locked by study records"
        Me.chkStudyLocked.UseVisualStyleBackColor = True
        '
        'txtInputLabel1
        '
        Me.txtInputLabel1.Location = New System.Drawing.Point(149, 136)
        Me.txtInputLabel1.MaxLength = 254
        Me.txtInputLabel1.Name = "txtInputLabel1"
        Me.txtInputLabel1.Size = New System.Drawing.Size(226, 20)
        Me.txtInputLabel1.TabIndex = 5
        '
        'txtInputLabel2
        '
        Me.txtInputLabel2.Location = New System.Drawing.Point(149, 248)
        Me.txtInputLabel2.MaxLength = 254
        Me.txtInputLabel2.Name = "txtInputLabel2"
        Me.txtInputLabel2.Size = New System.Drawing.Size(226, 20)
        Me.txtInputLabel2.TabIndex = 9
        '
        'txtOutputLabel
        '
        Me.txtOutputLabel.Location = New System.Drawing.Point(149, 316)
        Me.txtOutputLabel.MaxLength = 254
        Me.txtOutputLabel.Name = "txtOutputLabel"
        Me.txtOutputLabel.Size = New System.Drawing.Size(226, 20)
        Me.txtOutputLabel.TabIndex = 12
        '
        'lblOutput
        '
        Me.lblOutput.Location = New System.Drawing.Point(17, 319)
        Me.lblOutput.Name = "lblOutput"
        Me.lblOutput.Size = New System.Drawing.Size(126, 13)
        Me.lblOutput.TabIndex = 65
        Me.lblOutput.Text = "Label:"
        Me.lblOutput.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'errInputLabel1
        '
        Me.errInputLabel1.ContainerControl = Me
        '
        'errInputLabel2
        '
        Me.errInputLabel2.ContainerControl = Me
        '
        'errOutputLabel
        '
        Me.errOutputLabel.ContainerControl = Me
        '
        'lblInputColor1
        '
        Me.lblInputColor1.Location = New System.Drawing.Point(17, 104)
        Me.lblInputColor1.Name = "lblInputColor1"
        Me.lblInputColor1.Size = New System.Drawing.Size(126, 13)
        Me.lblInputColor1.TabIndex = 66
        Me.lblInputColor1.Text = "Color:"
        Me.lblInputColor1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInputColor2
        '
        Me.lblInputColor2.Location = New System.Drawing.Point(17, 217)
        Me.lblInputColor2.Name = "lblInputColor2"
        Me.lblInputColor2.Size = New System.Drawing.Size(126, 13)
        Me.lblInputColor2.TabIndex = 67
        Me.lblInputColor2.Text = "Color:"
        Me.lblInputColor2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ControlRiskRanking
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblInputColor2)
        Me.Controls.Add(Me.lblInputColor1)
        Me.Controls.Add(Me.txtOutputLabel)
        Me.Controls.Add(Me.lblOutput)
        Me.Controls.Add(Me.txtInputLabel2)
        Me.Controls.Add(Me.lblInput2)
        Me.Controls.Add(Me.txtInputLabel1)
        Me.Controls.Add(Me.lblInput1)
        Me.Controls.Add(Me.chkStudyLocked)
        Me.Controls.Add(Me.btnOutputValues)
        Me.Controls.Add(Me.cmbOutput)
        Me.Controls.Add(Label3)
        Me.Controls.Add(Me.btnInputColor2)
        Me.Controls.Add(Me.pctInput2color)
        Me.Controls.Add(Me.btnInputColor1)
        Me.Controls.Add(Me.pctInput1Color)
        Me.Controls.Add(Me.btnInputValues2)
        Me.Controls.Add(Me.btnInputValues1)
        Me.Controls.Add(Me.cmbInput2)
        Me.Controls.Add(Me.cmbInput1)
        Me.Controls.Add(Label2)
        Me.Controls.Add(Label1)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.NameTextBox)
        Me.Name = "ControlRiskRanking"
        Me.Size = New System.Drawing.Size(692, 667)
        CType(Me.pctInput1Color, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctInput2color, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.errInput1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.errInput2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.errOutput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.errInputLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.errInputLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.errOutputLabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
    Friend WithEvents NameTextBox As TextboxErr
    Friend WithEvents cmbInput1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbInput2 As System.Windows.Forms.ComboBox
    Friend WithEvents btnInputValues1 As System.Windows.Forms.Button
    Friend WithEvents btnInputValues2 As System.Windows.Forms.Button
    Friend WithEvents btnInputColor1 As System.Windows.Forms.Button
    Friend WithEvents pctInput1Color As System.Windows.Forms.PictureBox
    Friend WithEvents btnInputColor2 As System.Windows.Forms.Button
    Friend WithEvents pctInput2color As System.Windows.Forms.PictureBox
    Friend WithEvents errInput1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents errInput2 As System.Windows.Forms.ErrorProvider
    Friend WithEvents btnOutputValues As System.Windows.Forms.Button
    Friend WithEvents cmbOutput As System.Windows.Forms.ComboBox
    Friend WithEvents errOutput As System.Windows.Forms.ErrorProvider
    Friend WithEvents chkStudyLocked As System.Windows.Forms.CheckBox
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents txtInputLabel2 As System.Windows.Forms.TextBox
    Friend WithEvents txtInputLabel1 As System.Windows.Forms.TextBox
    Friend WithEvents lblInput1 As System.Windows.Forms.Label
    Friend WithEvents lblInput2 As System.Windows.Forms.Label
    Friend WithEvents txtOutputLabel As System.Windows.Forms.TextBox
    Friend WithEvents lblOutput As System.Windows.Forms.Label
    Friend WithEvents errInputLabel1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents errInputLabel2 As System.Windows.Forms.ErrorProvider
    Friend WithEvents errOutputLabel As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblInputColor2 As System.Windows.Forms.Label
    Friend WithEvents lblInputColor1 As System.Windows.Forms.Label
End Class
