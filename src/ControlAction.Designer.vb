<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlAction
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
        Dim NameLabel As System.Windows.Forms.Label
        Dim CommentsLabel As System.Windows.Forms.Label
        Dim PriorityLabel As System.Windows.Forms.Label
        Dim StatusLabel As System.Windows.Forms.Label
        Dim CompletionDateLabel As System.Windows.Forms.Label
        Me.ResponsiblePersonIDLabel = New System.Windows.Forms.Label
        Me.NameTextBox = New Calbezo.Hazop.TextBoxEx
        Me.CommentsTextBox = New Calbezo.Hazop.TextBoxEx
        Me.PriorityComboBox = New System.Windows.Forms.ComboBox
        Me.StatusComboBox = New System.Windows.Forms.ComboBox
        Me.ResponsiblePersonIDTextBox = New System.Windows.Forms.TextBox
        Me.btnSelectPerson = New System.Windows.Forms.Button
        Me.CompletionDateDateTimePicker = New System.Windows.Forms.DateTimePicker
        NameLabel = New System.Windows.Forms.Label
        CommentsLabel = New System.Windows.Forms.Label
        PriorityLabel = New System.Windows.Forms.Label
        StatusLabel = New System.Windows.Forms.Label
        CompletionDateLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'NameLabel
        '
        NameLabel.Location = New System.Drawing.Point(13, 8)
        NameLabel.Name = "NameLabel"
        NameLabel.Size = New System.Drawing.Size(126, 13)
        NameLabel.TabIndex = 1
        NameLabel.Text = "Name:"
        NameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CommentsLabel
        '
        CommentsLabel.Location = New System.Drawing.Point(13, 69)
        CommentsLabel.Name = "CommentsLabel"
        CommentsLabel.Size = New System.Drawing.Size(126, 13)
        CommentsLabel.TabIndex = 2
        CommentsLabel.Text = "Comments:"
        CommentsLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PriorityLabel
        '
        PriorityLabel.Location = New System.Drawing.Point(13, 156)
        PriorityLabel.Name = "PriorityLabel"
        PriorityLabel.Size = New System.Drawing.Size(126, 13)
        PriorityLabel.TabIndex = 4
        PriorityLabel.Text = "Priority:"
        PriorityLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatusLabel
        '
        StatusLabel.Location = New System.Drawing.Point(13, 183)
        StatusLabel.Name = "StatusLabel"
        StatusLabel.Size = New System.Drawing.Size(126, 13)
        StatusLabel.TabIndex = 6
        StatusLabel.Text = "Status:"
        StatusLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CompletionDateLabel
        '
        CompletionDateLabel.Location = New System.Drawing.Point(16, 131)
        CompletionDateLabel.Name = "CompletionDateLabel"
        CompletionDateLabel.Size = New System.Drawing.Size(123, 13)
        CompletionDateLabel.TabIndex = 12
        CompletionDateLabel.Text = "Completion date:"
        CompletionDateLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ResponsiblePersonIDLabel
        '
        Me.ResponsiblePersonIDLabel.Location = New System.Drawing.Point(13, 210)
        Me.ResponsiblePersonIDLabel.Name = "ResponsiblePersonIDLabel"
        Me.ResponsiblePersonIDLabel.Size = New System.Drawing.Size(126, 13)
        Me.ResponsiblePersonIDLabel.TabIndex = 8
        Me.ResponsiblePersonIDLabel.Text = "Responsible person:"
        Me.ResponsiblePersonIDLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(145, 5)
        Me.NameTextBox.MaxLength = 254
        Me.NameTextBox.Multiline = True
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(300, 55)
        Me.NameTextBox.TabIndex = 0
        '
        'CommentsTextBox
        '
        Me.CommentsTextBox.Location = New System.Drawing.Point(145, 66)
        Me.CommentsTextBox.Multiline = True
        Me.CommentsTextBox.Name = "CommentsTextBox"
        Me.CommentsTextBox.Size = New System.Drawing.Size(300, 55)
        Me.CommentsTextBox.TabIndex = 1
        '
        'PriorityComboBox
        '
        Me.PriorityComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PriorityComboBox.FormattingEnabled = True
        Me.PriorityComboBox.Location = New System.Drawing.Point(145, 153)
        Me.PriorityComboBox.Name = "PriorityComboBox"
        Me.PriorityComboBox.Size = New System.Drawing.Size(217, 21)
        Me.PriorityComboBox.TabIndex = 3
        '
        'StatusComboBox
        '
        Me.StatusComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StatusComboBox.FormattingEnabled = True
        Me.StatusComboBox.Location = New System.Drawing.Point(145, 180)
        Me.StatusComboBox.Name = "StatusComboBox"
        Me.StatusComboBox.Size = New System.Drawing.Size(217, 21)
        Me.StatusComboBox.TabIndex = 4
        '
        'ResponsiblePersonIDTextBox
        '
        Me.ResponsiblePersonIDTextBox.Location = New System.Drawing.Point(145, 207)
        Me.ResponsiblePersonIDTextBox.Name = "ResponsiblePersonIDTextBox"
        Me.ResponsiblePersonIDTextBox.ReadOnly = True
        Me.ResponsiblePersonIDTextBox.Size = New System.Drawing.Size(300, 20)
        Me.ResponsiblePersonIDTextBox.TabIndex = 9
        Me.ResponsiblePersonIDTextBox.TabStop = False
        '
        'btnSelectPerson
        '
        Me.btnSelectPerson.AutoSize = True
        Me.btnSelectPerson.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnSelectPerson.Location = New System.Drawing.Point(451, 205)
        Me.btnSelectPerson.Name = "btnSelectPerson"
        Me.btnSelectPerson.Size = New System.Drawing.Size(56, 23)
        Me.btnSelectPerson.TabIndex = 5
        Me.btnSelectPerson.Text = "Select..."
        Me.btnSelectPerson.UseVisualStyleBackColor = True
        '
        'CompletionDateDateTimePicker
        '
        Me.CompletionDateDateTimePicker.Location = New System.Drawing.Point(145, 127)
        Me.CompletionDateDateTimePicker.Name = "CompletionDateDateTimePicker"
        Me.CompletionDateDateTimePicker.Size = New System.Drawing.Size(300, 20)
        Me.CompletionDateDateTimePicker.TabIndex = 2
        '
        'ControlAction
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(CompletionDateLabel)
        Me.Controls.Add(Me.CompletionDateDateTimePicker)
        Me.Controls.Add(Me.btnSelectPerson)
        Me.Controls.Add(Me.ResponsiblePersonIDLabel)
        Me.Controls.Add(Me.ResponsiblePersonIDTextBox)
        Me.Controls.Add(StatusLabel)
        Me.Controls.Add(Me.StatusComboBox)
        Me.Controls.Add(PriorityLabel)
        Me.Controls.Add(Me.PriorityComboBox)
        Me.Controls.Add(CommentsLabel)
        Me.Controls.Add(Me.CommentsTextBox)
        Me.Controls.Add(NameLabel)
        Me.Controls.Add(Me.NameTextBox)
        Me.Name = "ControlAction"
        Me.Size = New System.Drawing.Size(591, 253)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NameTextBox As Calbezo.Hazop.TextBoxEx
    Friend WithEvents CommentsTextBox As Calbezo.Hazop.TextBoxEx
    Friend WithEvents PriorityComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents StatusComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ResponsiblePersonIDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents btnSelectPerson As System.Windows.Forms.Button
    Friend WithEvents ResponsiblePersonIDLabel As System.Windows.Forms.Label
    Friend WithEvents CompletionDateDateTimePicker As System.Windows.Forms.DateTimePicker

End Class
