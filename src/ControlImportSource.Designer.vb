<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlImportSource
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnSelect = New System.Windows.Forms.Button
        Me.cmbSourceType = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbImportMode = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkFirstRowAsColumnNames = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbTextFormat = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtTextDelimiter = New Calbezo.Hazop.TextboxErr
        Me.txtFilename = New Calbezo.Hazop.TextboxErr
        Me.btnPreview = New System.Windows.Forms.Button
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.tbcPreview = New System.Windows.Forms.TabControl
        Me.tbpContent = New System.Windows.Forms.TabPage
        Me.ctlContent = New Calbezo.Hazop.ControlImportShowContent
        Me.tbpSchema = New System.Windows.Forms.TabPage
        Me.ctlSchema = New Calbezo.Hazop.ControlImportSchema
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tbcPreview.SuspendLayout()
        Me.tbpContent.SuspendLayout()
        Me.tbpSchema.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(41, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Filename:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnSelect
        '
        Me.btnSelect.AutoSize = True
        Me.btnSelect.Location = New System.Drawing.Point(444, 35)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(77, 23)
        Me.btnSelect.TabIndex = 2
        Me.btnSelect.Text = "Select..."
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'cmbSourceType
        '
        Me.cmbSourceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSourceType.FormattingEnabled = True
        Me.cmbSourceType.Location = New System.Drawing.Point(162, 10)
        Me.cmbSourceType.Name = "cmbSourceType"
        Me.cmbSourceType.Size = New System.Drawing.Size(276, 21)
        Me.cmbSourceType.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(41, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Source type:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbImportMode
        '
        Me.cmbImportMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbImportMode.FormattingEnabled = True
        Me.cmbImportMode.Location = New System.Drawing.Point(162, 63)
        Me.cmbImportMode.Name = "cmbImportMode"
        Me.cmbImportMode.Size = New System.Drawing.Size(276, 21)
        Me.cmbImportMode.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(41, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(115, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Import mode:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkFirstRowAsColumnNames
        '
        Me.chkFirstRowAsColumnNames.AutoSize = True
        Me.chkFirstRowAsColumnNames.Location = New System.Drawing.Point(162, 90)
        Me.chkFirstRowAsColumnNames.Name = "chkFirstRowAsColumnNames"
        Me.chkFirstRowAsColumnNames.Size = New System.Drawing.Size(177, 17)
        Me.chkFirstRowAsColumnNames.TabIndex = 4
        Me.chkFirstRowAsColumnNames.Text = "First row used for column names"
        Me.chkFirstRowAsColumnNames.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(41, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(115, 17)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Text format:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbTextFormat
        '
        Me.cmbTextFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTextFormat.FormattingEnabled = True
        Me.cmbTextFormat.Location = New System.Drawing.Point(162, 113)
        Me.cmbTextFormat.Name = "cmbTextFormat"
        Me.cmbTextFormat.Size = New System.Drawing.Size(122, 21)
        Me.cmbTextFormat.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(300, 116)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(115, 17)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Text delimiter:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtTextDelimiter
        '
        Me.txtTextDelimiter.Location = New System.Drawing.Point(421, 113)
        Me.txtTextDelimiter.Name = "txtTextDelimiter"
        Me.txtTextDelimiter.Size = New System.Drawing.Size(122, 20)
        Me.txtTextDelimiter.TabIndex = 6
        '
        'txtFilename
        '
        Me.txtFilename.BackColor = System.Drawing.SystemColors.Window
        Me.txtFilename.Location = New System.Drawing.Point(162, 37)
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.ReadOnly = True
        Me.txtFilename.Size = New System.Drawing.Size(276, 20)
        Me.txtFilename.TabIndex = 1
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(4, 151)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(75, 23)
        Me.btnPreview.TabIndex = 7
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.tbcPreview, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(641, 493)
        Me.TableLayoutPanel1.TabIndex = 12
        '
        'tbcPreview
        '
        Me.tbcPreview.Controls.Add(Me.tbpContent)
        Me.tbcPreview.Controls.Add(Me.tbpSchema)
        Me.tbcPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcPreview.Location = New System.Drawing.Point(3, 186)
        Me.tbcPreview.Name = "tbcPreview"
        Me.tbcPreview.SelectedIndex = 0
        Me.tbcPreview.Size = New System.Drawing.Size(635, 304)
        Me.tbcPreview.TabIndex = 0
        Me.tbcPreview.Visible = False
        '
        'tbpContent
        '
        Me.tbpContent.Controls.Add(Me.ctlContent)
        Me.tbpContent.Location = New System.Drawing.Point(4, 22)
        Me.tbpContent.Name = "tbpContent"
        Me.tbpContent.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpContent.Size = New System.Drawing.Size(627, 278)
        Me.tbpContent.TabIndex = 0
        Me.tbpContent.Text = "Content"
        Me.tbpContent.UseVisualStyleBackColor = True
        '
        'ctlContent
        '
        Me.ctlContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlContent.Location = New System.Drawing.Point(3, 3)
        Me.ctlContent.Name = "ctlContent"
        Me.ctlContent.Size = New System.Drawing.Size(621, 272)
        Me.ctlContent.TabIndex = 0
        '
        'tbpSchema
        '
        Me.tbpSchema.Controls.Add(Me.ctlSchema)
        Me.tbpSchema.Location = New System.Drawing.Point(4, 22)
        Me.tbpSchema.Name = "tbpSchema"
        Me.tbpSchema.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpSchema.Size = New System.Drawing.Size(627, 278)
        Me.tbpSchema.TabIndex = 1
        Me.tbpSchema.Text = "Schema"
        Me.tbpSchema.UseVisualStyleBackColor = True
        '
        'ctlSchema
        '
        Me.ctlSchema.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlSchema.Location = New System.Drawing.Point(3, 3)
        Me.ctlSchema.Name = "ctlSchema"
        Me.ctlSchema.Size = New System.Drawing.Size(621, 272)
        Me.ctlSchema.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.btnPreview)
        Me.Panel1.Controls.Add(Me.txtFilename)
        Me.Panel1.Controls.Add(Me.txtTextDelimiter)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.btnSelect)
        Me.Panel1.Controls.Add(Me.cmbTextFormat)
        Me.Panel1.Controls.Add(Me.cmbSourceType)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.chkFirstRowAsColumnNames)
        Me.Panel1.Controls.Add(Me.cmbImportMode)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(635, 177)
        Me.Panel1.TabIndex = 1
        '
        'ControlImportSource
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ControlImportSource"
        Me.Size = New System.Drawing.Size(641, 493)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.tbcPreview.ResumeLayout(False)
        Me.tbpContent.ResumeLayout(False)
        Me.tbpSchema.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents cmbSourceType As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbImportMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkFirstRowAsColumnNames As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbTextFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTextDelimiter As Calbezo.Hazop.TextboxErr
    Friend WithEvents txtFilename As Calbezo.Hazop.TextboxErr
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tbcPreview As System.Windows.Forms.TabControl
    Friend WithEvents tbpContent As System.Windows.Forms.TabPage
    Friend WithEvents tbpSchema As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ctlContent As Calbezo.Hazop.ControlImportShowContent
    Friend WithEvents ctlSchema As Calbezo.Hazop.ControlImportSchema
End Class
