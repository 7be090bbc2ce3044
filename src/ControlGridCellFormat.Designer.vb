<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlGridCellFormat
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.grpVertical = New System.Windows.Forms.GroupBox()
        Me.rdbVerBottom = New System.Windows.Forms.RadioButton()
        Me.rdbVerCentre = New System.Windows.Forms.RadioButton()
        Me.rdbVerTop = New System.Windows.Forms.RadioButton()
        Me.grpHorizontal = New System.Windows.Forms.GroupBox()
        Me.rdbHorRight = New System.Windows.Forms.RadioButton()
        Me.rdbHorCentre = New System.Windows.Forms.RadioButton()
        Me.rdbHorLeft = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkStrikeout = New System.Windows.Forms.CheckBox()
        Me.chkUnderline = New System.Windows.Forms.CheckBox()
        Me.cmbSize = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbStyle = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnFamily = New System.Windows.Forms.Button()
        Me.txtFamilyName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnBackgroundColor = New System.Windows.Forms.Button()
        Me.pctBackgroundColor = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnForegroundColor = New System.Windows.Forms.Button()
        Me.pctForegroundColor = New System.Windows.Forms.PictureBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtMarBottom = New Calbezo.Hazop.TextboxErr()
        Me.lblBottom = New System.Windows.Forms.Label()
        Me.txtMarRight = New Calbezo.Hazop.TextboxErr()
        Me.lblRight = New System.Windows.Forms.Label()
        Me.txtMarTop = New Calbezo.Hazop.TextboxErr()
        Me.lblTop = New System.Windows.Forms.Label()
        Me.txtMarLeft = New Calbezo.Hazop.TextboxErr()
        Me.lblLeft = New System.Windows.Forms.Label()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.fntDialog = New System.Windows.Forms.FontDialog()
        Me.errFontSize = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpVertical.SuspendLayout()
        Me.grpHorizontal.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.pctBackgroundColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctForegroundColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.errFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.grpVertical, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.grpHorizontal, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox3, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.btnReset, 0, 5)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(5)
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(380, 504)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'grpVertical
        '
        Me.grpVertical.AutoSize = True
        Me.grpVertical.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpVertical.Controls.Add(Me.rdbVerBottom)
        Me.grpVertical.Controls.Add(Me.rdbVerCentre)
        Me.grpVertical.Controls.Add(Me.rdbVerTop)
        Me.grpVertical.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpVertical.Location = New System.Drawing.Point(7, 288)
        Me.grpVertical.Margin = New System.Windows.Forms.Padding(2)
        Me.grpVertical.Name = "grpVertical"
        Me.grpVertical.Padding = New System.Windows.Forms.Padding(2)
        Me.grpVertical.Size = New System.Drawing.Size(366, 58)
        Me.grpVertical.TabIndex = 3
        Me.grpVertical.TabStop = False
        Me.grpVertical.Text = "Vertical justification"
        Me.grpVertical.UseCompatibleTextRendering = True
        '
        'rdbVerBottom
        '
        Me.rdbVerBottom.AutoSize = True
        Me.rdbVerBottom.Location = New System.Drawing.Point(150, 24)
        Me.rdbVerBottom.Margin = New System.Windows.Forms.Padding(2)
        Me.rdbVerBottom.Name = "rdbVerBottom"
        Me.rdbVerBottom.Size = New System.Drawing.Size(58, 17)
        Me.rdbVerBottom.TabIndex = 2
        Me.rdbVerBottom.TabStop = True
        Me.rdbVerBottom.Text = "Bottom"
        Me.rdbVerBottom.UseVisualStyleBackColor = True
        '
        'rdbVerCentre
        '
        Me.rdbVerCentre.AutoSize = True
        Me.rdbVerCentre.Location = New System.Drawing.Point(79, 24)
        Me.rdbVerCentre.Margin = New System.Windows.Forms.Padding(2)
        Me.rdbVerCentre.Name = "rdbVerCentre"
        Me.rdbVerCentre.Size = New System.Drawing.Size(56, 17)
        Me.rdbVerCentre.TabIndex = 1
        Me.rdbVerCentre.TabStop = True
        Me.rdbVerCentre.Text = "Center"
        Me.rdbVerCentre.UseVisualStyleBackColor = True
        '
        'rdbVerTop
        '
        Me.rdbVerTop.AutoSize = True
        Me.rdbVerTop.Location = New System.Drawing.Point(20, 24)
        Me.rdbVerTop.Margin = New System.Windows.Forms.Padding(2)
        Me.rdbVerTop.Name = "rdbVerTop"
        Me.rdbVerTop.Size = New System.Drawing.Size(44, 17)
        Me.rdbVerTop.TabIndex = 0
        Me.rdbVerTop.TabStop = True
        Me.rdbVerTop.Text = "Top"
        Me.rdbVerTop.UseVisualStyleBackColor = True
        '
        'grpHorizontal
        '
        Me.grpHorizontal.AutoSize = True
        Me.grpHorizontal.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpHorizontal.Controls.Add(Me.rdbHorRight)
        Me.grpHorizontal.Controls.Add(Me.rdbHorCentre)
        Me.grpHorizontal.Controls.Add(Me.rdbHorLeft)
        Me.grpHorizontal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpHorizontal.Location = New System.Drawing.Point(7, 226)
        Me.grpHorizontal.Margin = New System.Windows.Forms.Padding(2)
        Me.grpHorizontal.Name = "grpHorizontal"
        Me.grpHorizontal.Padding = New System.Windows.Forms.Padding(2)
        Me.grpHorizontal.Size = New System.Drawing.Size(366, 58)
        Me.grpHorizontal.TabIndex = 2
        Me.grpHorizontal.TabStop = False
        Me.grpHorizontal.Text = "Horizontal justification"
        Me.grpHorizontal.UseCompatibleTextRendering = True
        '
        'rdbHorRight
        '
        Me.rdbHorRight.AutoSize = True
        Me.rdbHorRight.Location = New System.Drawing.Point(153, 24)
        Me.rdbHorRight.Margin = New System.Windows.Forms.Padding(2)
        Me.rdbHorRight.Name = "rdbHorRight"
        Me.rdbHorRight.Size = New System.Drawing.Size(50, 17)
        Me.rdbHorRight.TabIndex = 2
        Me.rdbHorRight.TabStop = True
        Me.rdbHorRight.Text = "Right"
        Me.rdbHorRight.UseVisualStyleBackColor = True
        '
        'rdbHorCentre
        '
        Me.rdbHorCentre.AutoSize = True
        Me.rdbHorCentre.Location = New System.Drawing.Point(76, 24)
        Me.rdbHorCentre.Margin = New System.Windows.Forms.Padding(2)
        Me.rdbHorCentre.Name = "rdbHorCentre"
        Me.rdbHorCentre.Size = New System.Drawing.Size(56, 17)
        Me.rdbHorCentre.TabIndex = 1
        Me.rdbHorCentre.TabStop = True
        Me.rdbHorCentre.Text = "Center"
        Me.rdbHorCentre.UseVisualStyleBackColor = True
        '
        'rdbHorLeft
        '
        Me.rdbHorLeft.AutoSize = True
        Me.rdbHorLeft.Location = New System.Drawing.Point(12, 24)
        Me.rdbHorLeft.Margin = New System.Windows.Forms.Padding(2)
        Me.rdbHorLeft.Name = "rdbHorLeft"
        Me.rdbHorLeft.Size = New System.Drawing.Size(43, 17)
        Me.rdbHorLeft.TabIndex = 0
        Me.rdbHorLeft.TabStop = True
        Me.rdbHorLeft.Text = "Left"
        Me.rdbHorLeft.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.AutoSize = True
        Me.GroupBox2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox2.Controls.Add(Me.chkStrikeout)
        Me.GroupBox2.Controls.Add(Me.chkUnderline)
        Me.GroupBox2.Controls.Add(Me.cmbSize)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.cmbStyle)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.btnFamily)
        Me.GroupBox2.Controls.Add(Me.txtFamilyName)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(7, 7)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Size = New System.Drawing.Size(366, 120)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Font"
        '
        'chkStrikeout
        '
        Me.chkStrikeout.AutoSize = True
        Me.chkStrikeout.Location = New System.Drawing.Point(201, 86)
        Me.chkStrikeout.Margin = New System.Windows.Forms.Padding(2)
        Me.chkStrikeout.Name = "chkStrikeout"
        Me.chkStrikeout.Size = New System.Drawing.Size(68, 17)
        Me.chkStrikeout.TabIndex = 6
        Me.chkStrikeout.Text = "Strikeout"
        Me.chkStrikeout.UseVisualStyleBackColor = True
        '
        'chkUnderline
        '
        Me.chkUnderline.AutoSize = True
        Me.chkUnderline.Location = New System.Drawing.Point(104, 86)
        Me.chkUnderline.Margin = New System.Windows.Forms.Padding(2)
        Me.chkUnderline.Name = "chkUnderline"
        Me.chkUnderline.Size = New System.Drawing.Size(77, 17)
        Me.chkUnderline.TabIndex = 5
        Me.chkUnderline.Text = "Underlined"
        Me.chkUnderline.UseVisualStyleBackColor = True
        '
        'cmbSize
        '
        Me.cmbSize.FormattingEnabled = True
        Me.cmbSize.Location = New System.Drawing.Point(301, 48)
        Me.cmbSize.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbSize.Name = "cmbSize"
        Me.cmbSize.Size = New System.Drawing.Size(48, 21)
        Me.cmbSize.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(233, 51)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 18)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Size:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbStyle
        '
        Me.cmbStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStyle.FormattingEnabled = True
        Me.cmbStyle.Location = New System.Drawing.Point(104, 48)
        Me.cmbStyle.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbStyle.Name = "cmbStyle"
        Me.cmbStyle.Size = New System.Drawing.Size(125, 21)
        Me.cmbStyle.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 51)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 18)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Style:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnFamily
        '
        Me.btnFamily.AutoSize = True
        Me.btnFamily.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnFamily.Location = New System.Drawing.Point(233, 15)
        Me.btnFamily.Margin = New System.Windows.Forms.Padding(2)
        Me.btnFamily.Name = "btnFamily"
        Me.btnFamily.Size = New System.Drawing.Size(56, 23)
        Me.btnFamily.TabIndex = 1
        Me.btnFamily.Text = "Select..."
        Me.btnFamily.UseVisualStyleBackColor = True
        '
        'txtFamilyName
        '
        Me.txtFamilyName.AcceptsReturn = True
        Me.txtFamilyName.Location = New System.Drawing.Point(104, 17)
        Me.txtFamilyName.Margin = New System.Windows.Forms.Padding(2)
        Me.txtFamilyName.Name = "txtFamilyName"
        Me.txtFamilyName.ReadOnly = True
        Me.txtFamilyName.Size = New System.Drawing.Size(125, 20)
        Me.txtFamilyName.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(7, 20)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox1
        '
        Me.GroupBox1.AutoSize = True
        Me.GroupBox1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.btnBackgroundColor)
        Me.GroupBox1.Controls.Add(Me.pctBackgroundColor)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.btnForegroundColor)
        Me.GroupBox1.Controls.Add(Me.pctForegroundColor)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(7, 131)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Size = New System.Drawing.Size(366, 91)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Color"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(4, 56)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 18)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "Background:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnBackgroundColor
        '
        Me.btnBackgroundColor.AutoSize = True
        Me.btnBackgroundColor.Location = New System.Drawing.Point(201, 51)
        Me.btnBackgroundColor.Margin = New System.Windows.Forms.Padding(2)
        Me.btnBackgroundColor.Name = "btnBackgroundColor"
        Me.btnBackgroundColor.Size = New System.Drawing.Size(56, 23)
        Me.btnBackgroundColor.TabIndex = 1
        Me.btnBackgroundColor.Text = "Select..."
        Me.btnBackgroundColor.UseVisualStyleBackColor = True
        '
        'pctBackgroundColor
        '
        Me.pctBackgroundColor.BackColor = System.Drawing.SystemColors.Window
        Me.pctBackgroundColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctBackgroundColor.Location = New System.Drawing.Point(104, 51)
        Me.pctBackgroundColor.Margin = New System.Windows.Forms.Padding(2)
        Me.pctBackgroundColor.Name = "pctBackgroundColor"
        Me.pctBackgroundColor.Size = New System.Drawing.Size(93, 22)
        Me.pctBackgroundColor.TabIndex = 28
        Me.pctBackgroundColor.TabStop = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(4, 22)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 18)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Foreground:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnForegroundColor
        '
        Me.btnForegroundColor.AutoSize = True
        Me.btnForegroundColor.Location = New System.Drawing.Point(201, 17)
        Me.btnForegroundColor.Margin = New System.Windows.Forms.Padding(2)
        Me.btnForegroundColor.Name = "btnForegroundColor"
        Me.btnForegroundColor.Size = New System.Drawing.Size(56, 23)
        Me.btnForegroundColor.TabIndex = 0
        Me.btnForegroundColor.Text = "Select..."
        Me.btnForegroundColor.UseVisualStyleBackColor = True
        '
        'pctForegroundColor
        '
        Me.pctForegroundColor.BackColor = System.Drawing.SystemColors.Window
        Me.pctForegroundColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctForegroundColor.Location = New System.Drawing.Point(104, 17)
        Me.pctForegroundColor.Margin = New System.Windows.Forms.Padding(2)
        Me.pctForegroundColor.Name = "pctForegroundColor"
        Me.pctForegroundColor.Size = New System.Drawing.Size(93, 22)
        Me.pctForegroundColor.TabIndex = 25
        Me.pctForegroundColor.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.AutoSize = True
        Me.GroupBox3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox3.Controls.Add(Me.txtMarBottom)
        Me.GroupBox3.Controls.Add(Me.lblBottom)
        Me.GroupBox3.Controls.Add(Me.txtMarRight)
        Me.GroupBox3.Controls.Add(Me.lblRight)
        Me.GroupBox3.Controls.Add(Me.txtMarTop)
        Me.GroupBox3.Controls.Add(Me.lblTop)
        Me.GroupBox3.Controls.Add(Me.txtMarLeft)
        Me.GroupBox3.Controls.Add(Me.lblLeft)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(8, 351)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(364, 88)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Margins"
        '
        'txtMarBottom
        '
        Me.txtMarBottom.Location = New System.Drawing.Point(271, 50)
        Me.txtMarBottom.Margin = New System.Windows.Forms.Padding(2)
        Me.txtMarBottom.Name = "txtMarBottom"
        Me.txtMarBottom.Size = New System.Drawing.Size(89, 20)
        Me.txtMarBottom.TabIndex = 4
        '
        'lblBottom
        '
        Me.lblBottom.Location = New System.Drawing.Point(199, 53)
        Me.lblBottom.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblBottom.Name = "lblBottom"
        Me.lblBottom.Size = New System.Drawing.Size(68, 17)
        Me.lblBottom.TabIndex = 46
        Me.lblBottom.Text = "Bottom:"
        Me.lblBottom.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtMarRight
        '
        Me.txtMarRight.Location = New System.Drawing.Point(103, 50)
        Me.txtMarRight.Margin = New System.Windows.Forms.Padding(2)
        Me.txtMarRight.Name = "txtMarRight"
        Me.txtMarRight.Size = New System.Drawing.Size(89, 20)
        Me.txtMarRight.TabIndex = 3
        '
        'lblRight
        '
        Me.lblRight.Location = New System.Drawing.Point(22, 53)
        Me.lblRight.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblRight.Name = "lblRight"
        Me.lblRight.Size = New System.Drawing.Size(77, 17)
        Me.lblRight.TabIndex = 5
        Me.lblRight.Text = "Right:"
        Me.lblRight.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtMarTop
        '
        Me.txtMarTop.Location = New System.Drawing.Point(271, 18)
        Me.txtMarTop.Margin = New System.Windows.Forms.Padding(2)
        Me.txtMarTop.Name = "txtMarTop"
        Me.txtMarTop.Size = New System.Drawing.Size(89, 20)
        Me.txtMarTop.TabIndex = 2
        '
        'lblTop
        '
        Me.lblTop.Location = New System.Drawing.Point(196, 21)
        Me.lblTop.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(71, 17)
        Me.lblTop.TabIndex = 44
        Me.lblTop.Text = "Top:"
        Me.lblTop.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtMarLeft
        '
        Me.txtMarLeft.Location = New System.Drawing.Point(103, 18)
        Me.txtMarLeft.Margin = New System.Windows.Forms.Padding(2)
        Me.txtMarLeft.Name = "txtMarLeft"
        Me.txtMarLeft.Size = New System.Drawing.Size(89, 20)
        Me.txtMarLeft.TabIndex = 1
        '
        'lblLeft
        '
        Me.lblLeft.Location = New System.Drawing.Point(22, 21)
        Me.lblLeft.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblLeft.Name = "lblLeft"
        Me.lblLeft.Size = New System.Drawing.Size(77, 17)
        Me.lblLeft.TabIndex = 0
        Me.lblLeft.Text = "Left:"
        Me.lblLeft.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnReset
        '
        Me.btnReset.AutoSize = True
        Me.btnReset.Location = New System.Drawing.Point(8, 445)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(94, 23)
        Me.btnReset.TabIndex = 5
        Me.btnReset.Text = "Reset to Default"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'fntDialog
        '
        Me.fntDialog.FontMustExist = True
        '
        'errFontSize
        '
        Me.errFontSize.ContainerControl = Me
        '
        'ControlGridCellFormat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ControlGridCellFormat"
        Me.Size = New System.Drawing.Size(437, 504)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.grpVertical.ResumeLayout(False)
        Me.grpVertical.PerformLayout()
        Me.grpHorizontal.ResumeLayout(False)
        Me.grpHorizontal.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.pctBackgroundColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctForegroundColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.errFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnForegroundColor As System.Windows.Forms.Button
    Friend WithEvents pctForegroundColor As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkStrikeout As System.Windows.Forms.CheckBox
    Friend WithEvents chkUnderline As System.Windows.Forms.CheckBox
    Friend WithEvents cmbSize As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnFamily As System.Windows.Forms.Button
    Friend WithEvents txtFamilyName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnBackgroundColor As System.Windows.Forms.Button
    Friend WithEvents pctBackgroundColor As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grpHorizontal As System.Windows.Forms.GroupBox
    Friend WithEvents rdbHorRight As System.Windows.Forms.RadioButton
    Friend WithEvents rdbHorCentre As System.Windows.Forms.RadioButton
    Friend WithEvents rdbHorLeft As System.Windows.Forms.RadioButton
    Friend WithEvents grpVertical As System.Windows.Forms.GroupBox
    Friend WithEvents rdbVerBottom As System.Windows.Forms.RadioButton
    Friend WithEvents rdbVerCentre As System.Windows.Forms.RadioButton
    Friend WithEvents rdbVerTop As System.Windows.Forms.RadioButton
    Friend WithEvents fntDialog As System.Windows.Forms.FontDialog
    Friend WithEvents errFontSize As System.Windows.Forms.ErrorProvider
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtMarBottom As Calbezo.Hazop.TextboxErr
    Friend WithEvents lblBottom As System.Windows.Forms.Label
    Friend WithEvents txtMarRight As Calbezo.Hazop.TextboxErr
    Friend WithEvents lblRight As System.Windows.Forms.Label
    Friend WithEvents txtMarTop As Calbezo.Hazop.TextboxErr
    Friend WithEvents lblTop As System.Windows.Forms.Label
    Friend WithEvents txtMarLeft As Calbezo.Hazop.TextboxErr
    Friend WithEvents lblLeft As System.Windows.Forms.Label
    Friend WithEvents btnReset As System.Windows.Forms.Button

End Class
