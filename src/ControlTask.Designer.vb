<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ControlTask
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
        Me.NameTextBox = New TextBoxEx
        Me.DescriptionTextBox = New TextBoxEx
        Me.StartDateDateTimePicker = New DateTimePicker
        Me.CompletionDateDateTimePicker = New DateTimePicker
        Me.StatusComboBox = New ComboBox
        Me.ResponsiblePersonIDLabel = New Label
        Me.ResponsiblePersonIDTextBox = New TextBox
        Me.btnSelectPerson = New Button

        Dim NameLabel As System.Windows.Forms.Label = New Label
        Dim DescriptionLabel As System.Windows.Forms.Label = New Label
        Dim StartDateLabel As System.Windows.Forms.Label = New Label
        Dim CompletionDateLabel As System.Windows.Forms.Label = New Label
        Dim StatusLabel As System.Windows.Forms.Label = New Label

        Me.SuspendLayout()
        '
        'NameLabel
        '
        NameLabel.Location = New System.Drawing.Point(13, 8)
        NameLabel.Name = "NameLabel"
        NameLabel.Size = New System.Drawing.Size(142, 13)
        NameLabel.TabIndex = 1
        NameLabel.Text = "Name:"
        NameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DescriptionLabel
        '
        DescriptionLabel.Location = New System.Drawing.Point(13, 69)
        DescriptionLabel.Name = "DescriptionLabel"
        DescriptionLabel.Size = New System.Drawing.Size(142, 13)
        DescriptionLabel.TabIndex = 2
        DescriptionLabel.Text = "Description:"
        DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StartDateLabel
        '
        StartDateLabel.Location = New System.Drawing.Point(13, 131)
        StartDateLabel.Name = "StartDateLabel"
        StartDateLabel.Size = New System.Drawing.Size(142, 13)
        StartDateLabel.TabIndex = 4
        StartDateLabel.Text = "Start date:"
        StartDateLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CompletionDateLabel
        '
        CompletionDateLabel.Location = New System.Drawing.Point(13, 157)
        CompletionDateLabel.Name = "CompletionDateLabel"
        CompletionDateLabel.Size = New System.Drawing.Size(142, 13)
        CompletionDateLabel.TabIndex = 6
        CompletionDateLabel.Text = "Completion date:"
        CompletionDateLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatusLabel
        '
        StatusLabel.Location = New System.Drawing.Point(13, 182)
        StatusLabel.Name = "StatusLabel"
        StatusLabel.Size = New System.Drawing.Size(142, 13)
        StatusLabel.TabIndex = 8
        StatusLabel.Text = "Status:"
        StatusLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(161, 5)
        Me.NameTextBox.MaxLength = 254
        Me.NameTextBox.Multiline = True
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(300, 55)
        Me.NameTextBox.TabIndex = 0
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Location = New System.Drawing.Point(161, 66)
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        Me.DescriptionTextBox.Size = New System.Drawing.Size(300, 55)
        Me.DescriptionTextBox.TabIndex = 1
        '
        'StartDateDateTimePicker
        '
        Me.StartDateDateTimePicker.Location = New System.Drawing.Point(161, 127)
        Me.StartDateDateTimePicker.Name = "StartDateDateTimePicker"
        Me.StartDateDateTimePicker.Size = New System.Drawing.Size(300, 20)
        Me.StartDateDateTimePicker.TabIndex = 2
        '
        'CompletionDateDateTimePicker
        '
        Me.CompletionDateDateTimePicker.Location = New System.Drawing.Point(161, 153)
        Me.CompletionDateDateTimePicker.Name = "CompletionDateDateTimePicker"
        Me.CompletionDateDateTimePicker.Size = New System.Drawing.Size(300, 20)
        Me.CompletionDateDateTimePicker.TabIndex = 3
        '
        'StatusComboBox
        '
        Me.StatusComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        Me.StatusComboBox.FormattingEnabled = True
        Me.StatusComboBox.Location = New System.Drawing.Point(161, 179)
        Me.StatusComboBox.Name = "StatusComboBox"
        Me.StatusComboBox.Size = New System.Drawing.Size(217, 21)
        Me.StatusComboBox.TabIndex = 4
        '
        'ResponsiblePersonIDLabel
        '
        Me.ResponsiblePersonIDLabel.Location = New System.Drawing.Point(13, 209)
        Me.ResponsiblePersonIDLabel.Name = "ResponsiblePersonIDLabel"
        Me.ResponsiblePersonIDLabel.Size = New System.Drawing.Size(142, 13)
        Me.ResponsiblePersonIDLabel.TabIndex = 10
        Me.ResponsiblePersonIDLabel.Text = "Responsible person:"
        Me.ResponsiblePersonIDLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ResponsiblePersonIDTextBox
        '
        Me.ResponsiblePersonIDTextBox.Location = New System.Drawing.Point(161, 206)
        Me.ResponsiblePersonIDTextBox.Name = "ResponsiblePersonIDTextBox"
        Me.ResponsiblePersonIDTextBox.ReadOnly = True
        Me.ResponsiblePersonIDTextBox.Size = New System.Drawing.Size(300, 20)
        Me.ResponsiblePersonIDTextBox.TabIndex = 5
        Me.ResponsiblePersonIDTextBox.TabStop = False
        '
        'btnSelectPerson
        '
        Me.btnSelectPerson.AutoSize = True
        Me.btnSelectPerson.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnSelectPerson.Location = New System.Drawing.Point(467, 204)
        Me.btnSelectPerson.Name = "btnSelectPerson"
        Me.btnSelectPerson.Size = New System.Drawing.Size(56, 23)
        Me.btnSelectPerson.TabIndex = 6
        Me.btnSelectPerson.Text = "Select..."
        Me.btnSelectPerson.UseVisualStyleBackColor = True
        '
        'ControlTask
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnSelectPerson)
        Me.Controls.Add(Me.ResponsiblePersonIDLabel)
        Me.Controls.Add(Me.ResponsiblePersonIDTextBox)
        Me.Controls.Add(StatusLabel)
        Me.Controls.Add(Me.StatusComboBox)
        Me.Controls.Add(CompletionDateLabel)
        Me.Controls.Add(Me.CompletionDateDateTimePicker)
        Me.Controls.Add(StartDateLabel)
        Me.Controls.Add(Me.StartDateDateTimePicker)
        Me.Controls.Add(DescriptionLabel)
        Me.Controls.Add(Me.DescriptionTextBox)
        Me.Controls.Add(NameLabel)
        Me.Controls.Add(Me.NameTextBox)
        Me.Name = "ControlTask"
        Me.Size = New System.Drawing.Size(554, 257)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NameTextBox As TextBoxEx
    Friend WithEvents DescriptionTextBox As TextBoxEx
    Friend WithEvents StartDateDateTimePicker As DateTimePicker
    Friend WithEvents CompletionDateDateTimePicker As DateTimePicker
    Friend WithEvents StatusComboBox As ComboBox
    Friend WithEvents ResponsiblePersonIDTextBox As TextBox
    Friend WithEvents btnSelectPerson As Button
    Friend WithEvents ResponsiblePersonIDLabel As Label

End Class
