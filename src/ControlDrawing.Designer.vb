<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlDrawing
    Inherits ControlBase

    'Control overrides dispose to clean up the component list.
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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.NameTextBox = New Calbezo.Hazop.TextBoxEx()
        Me.RevisionDateDateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.RevisionNumberTextBox = New Calbezo.Hazop.TextboxErr()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.DescriptionTextBox = New Calbezo.Hazop.TextBoxEx()
        Me.DrawingFileTextBox = New System.Windows.Forms.TextBox()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.btnView = New System.Windows.Forms.Button()
        Me.lblPreview = New System.Windows.Forms.Label()
        Me.pctPreviewAuto = New System.Windows.Forms.PictureBox()
        Me.lblNoPreview = New System.Windows.Forms.Label()
        Me.pnlPreview = New System.Windows.Forms.Panel()
        Me.pctPreviewStretch = New System.Windows.Forms.PictureBox()
        Me.chkStretch = New System.Windows.Forms.CheckBox()
        Dim RevisionDateLabel As System.Windows.Forms.Label
        Dim RevisionNumberLabel As System.Windows.Forms.Label
        Dim DrawingFileLabel As System.Windows.Forms.Label
        RevisionDateLabel = New System.Windows.Forms.Label()
        RevisionNumberLabel = New System.Windows.Forms.Label()
        DrawingFileLabel = New System.Windows.Forms.Label()
        CType(Me.pctPreviewAuto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPreview.SuspendLayout()
        CType(Me.pctPreviewStretch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RevisionDateLabel
        '
        RevisionDateLabel.Location = New System.Drawing.Point(12, 39)
        RevisionDateLabel.Name = "RevisionDateLabel"
        RevisionDateLabel.Size = New System.Drawing.Size(112, 16)
        RevisionDateLabel.TabIndex = 2
        RevisionDateLabel.Text = "Revision date:"
        RevisionDateLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RevisionNumberLabel
        '
        RevisionNumberLabel.Location = New System.Drawing.Point(12, 64)
        RevisionNumberLabel.Name = "RevisionNumberLabel"
        RevisionNumberLabel.Size = New System.Drawing.Size(112, 17)
        RevisionNumberLabel.TabIndex = 4
        RevisionNumberLabel.Text = "Revision number:"
        RevisionNumberLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DrawingFileLabel
        '
        DrawingFileLabel.Location = New System.Drawing.Point(12, 196)
        DrawingFileLabel.Name = "DrawingFileLabel"
        DrawingFileLabel.Size = New System.Drawing.Size(112, 13)
        DrawingFileLabel.TabIndex = 8
        DrawingFileLabel.Text = "Drawing file:"
        DrawingFileLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NameLabel
        '
        Me.NameLabel.Location = New System.Drawing.Point(12, 8)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(112, 17)
        Me.NameLabel.TabIndex = 1
        Me.NameLabel.Text = "Number:"
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(130, 5)
        Me.NameTextBox.MaxLength = 254
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(300, 20)
        Me.NameTextBox.TabIndex = 0
        '
        'RevisionDateDateTimePicker
        '
        Me.RevisionDateDateTimePicker.Location = New System.Drawing.Point(130, 35)
        Me.RevisionDateDateTimePicker.Name = "RevisionDateDateTimePicker"
        Me.RevisionDateDateTimePicker.Size = New System.Drawing.Size(300, 20)
        Me.RevisionDateDateTimePicker.TabIndex = 1
        '
        'RevisionNumberTextBox
        '
        Me.RevisionNumberTextBox.Location = New System.Drawing.Point(130, 61)
        Me.RevisionNumberTextBox.Name = "RevisionNumberTextBox"
        Me.RevisionNumberTextBox.Size = New System.Drawing.Size(100, 20)
        Me.RevisionNumberTextBox.TabIndex = 2
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(12, 90)
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Size = New System.Drawing.Size(112, 17)
        Me.DescriptionLabel.TabIndex = 6
        Me.DescriptionLabel.Text = "Description:"
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Location = New System.Drawing.Point(130, 87)
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        Me.DescriptionTextBox.Size = New System.Drawing.Size(300, 100)
        Me.DescriptionTextBox.TabIndex = 3
        '
        'DrawingFileTextBox
        '
        Me.DrawingFileTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.DrawingFileTextBox.Location = New System.Drawing.Point(130, 193)
        Me.DrawingFileTextBox.Name = "DrawingFileTextBox"
        Me.DrawingFileTextBox.ReadOnly = True
        Me.DrawingFileTextBox.Size = New System.Drawing.Size(300, 20)
        Me.DrawingFileTextBox.TabIndex = 4
        Me.DrawingFileTextBox.TabStop = False
        '
        'btnSelect
        '
        Me.btnSelect.Location = New System.Drawing.Point(436, 191)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(78, 23)
        Me.btnSelect.TabIndex = 5
        Me.btnSelect.Text = "Select..."
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'btnView
        '
        Me.btnView.Location = New System.Drawing.Point(520, 191)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(78, 23)
        Me.btnView.TabIndex = 6
        Me.btnView.Text = "View..."
        Me.btnView.UseVisualStyleBackColor = True
        '
        'lblPreview
        '
        Me.lblPreview.Location = New System.Drawing.Point(9, 245)
        Me.lblPreview.Name = "lblPreview"
        Me.lblPreview.Size = New System.Drawing.Size(112, 13)
        Me.lblPreview.TabIndex = 12
        Me.lblPreview.Text = "Preview image:"
        Me.lblPreview.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pctPreviewAuto
        '
        Me.pctPreviewAuto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pctPreviewAuto.Location = New System.Drawing.Point(0, 0)
        Me.pctPreviewAuto.Name = "pctPreviewAuto"
        Me.pctPreviewAuto.Size = New System.Drawing.Size(465, 275)
        Me.pctPreviewAuto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pctPreviewAuto.TabIndex = 13
        Me.pctPreviewAuto.TabStop = False
        Me.pctPreviewAuto.Visible = False
        '
        'lblNoPreview
        '
        Me.lblNoPreview.Location = New System.Drawing.Point(133, 584)
        Me.lblNoPreview.Name = "lblNoPreview"
        Me.lblNoPreview.Size = New System.Drawing.Size(465, 275)
        Me.lblNoPreview.TabIndex = 7
        Me.lblNoPreview.Text = "Preview error"
        '
        'pnlPreview
        '
        Me.pnlPreview.AutoScroll = True
        Me.pnlPreview.Controls.Add(Me.pctPreviewStretch)
        Me.pnlPreview.Controls.Add(Me.pctPreviewAuto)
        Me.pnlPreview.Location = New System.Drawing.Point(130, 245)
        Me.pnlPreview.Name = "pnlPreview"
        Me.pnlPreview.Size = New System.Drawing.Size(465, 275)
        Me.pnlPreview.TabIndex = 14
        '
        'pctPreviewStretch
        '
        Me.pctPreviewStretch.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pctPreviewStretch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pctPreviewStretch.Location = New System.Drawing.Point(0, 0)
        Me.pctPreviewStretch.Name = "pctPreviewStretch"
        Me.pctPreviewStretch.Size = New System.Drawing.Size(465, 275)
        Me.pctPreviewStretch.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctPreviewStretch.TabIndex = 14
        Me.pctPreviewStretch.TabStop = False
        Me.pctPreviewStretch.Visible = False
        '
        'chkStretch
        '
        Me.chkStretch.Location = New System.Drawing.Point(0, 218)
        Me.chkStretch.Name = "chkStretch"
        Me.chkStretch.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkStretch.Size = New System.Drawing.Size(144, 24)
        Me.chkStretch.TabIndex = 15
        Me.chkStretch.Text = "Stretch image to fit:"
        Me.chkStretch.UseVisualStyleBackColor = True
        '
        'ControlDrawing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkStretch)
        Me.Controls.Add(Me.lblNoPreview)
        Me.Controls.Add(Me.pnlPreview)
        Me.Controls.Add(Me.lblPreview)
        Me.Controls.Add(Me.btnView)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(DrawingFileLabel)
        Me.Controls.Add(Me.DrawingFileTextBox)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.DescriptionTextBox)
        Me.Controls.Add(RevisionNumberLabel)
        Me.Controls.Add(Me.RevisionNumberTextBox)
        Me.Controls.Add(RevisionDateLabel)
        Me.Controls.Add(Me.RevisionDateDateTimePicker)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.NameTextBox)
        Me.Name = "ControlDrawing"
        Me.Size = New System.Drawing.Size(821, 760)
        CType(Me.pctPreviewAuto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPreview.ResumeLayout(False)
        Me.pnlPreview.PerformLayout()
        CType(Me.pctPreviewStretch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NameTextBox As TextBoxEx
    Friend WithEvents RevisionDateDateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents RevisionNumberTextBox As TextboxErr
    Friend WithEvents DescriptionTextBox As TextBoxEx
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents DrawingFileTextBox As System.Windows.Forms.TextBox
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents btnView As System.Windows.Forms.Button
    Friend WithEvents pctPreviewAuto As System.Windows.Forms.PictureBox
    Friend WithEvents lblPreview As System.Windows.Forms.Label
    Friend WithEvents lblNoPreview As System.Windows.Forms.Label
    Friend WithEvents pnlPreview As System.Windows.Forms.Panel
    Friend WithEvents chkStretch As System.Windows.Forms.CheckBox
    Friend WithEvents pctPreviewStretch As System.Windows.Forms.PictureBox
    Friend WithEvents NameLabel As System.Windows.Forms.Label

End Class
