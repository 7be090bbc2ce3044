<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlSession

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
        Dim NamesLabel As System.Windows.Forms.Label
        Dim DateTimeLabel As System.Windows.Forms.Label
        Dim LocationIDLabel As System.Windows.Forms.Label
        Me.ChairmanIDLabel = New System.Windows.Forms.Label
        Me.SecretaryIDLabel = New System.Windows.Forms.Label
        Me.CommentsLabel = New System.Windows.Forms.Label
        Me.NameTextBox = New Calbezo.Hazop.TextBoxEx
        Me.DatePicker = New System.Windows.Forms.DateTimePicker
        Me.ChairmanIDTextBox = New Calbezo.Hazop.TextBoxEx
        Me.SecretaryIDTextBox = New Calbezo.Hazop.TextBoxEx
        Me.LocationIDTextBox = New Calbezo.Hazop.TextBoxEx
        Me.CommentsTextBox = New Calbezo.Hazop.TextBoxEx
        Me.btnSelectChairman = New System.Windows.Forms.Button
        Me.btnSelectLocation = New System.Windows.Forms.Button
        Me.btnSelectSecretary = New System.Windows.Forms.Button
        Me.TimePicker = New Calbezo.Hazop.TimePicker
        NamesLabel = New System.Windows.Forms.Label
        DateTimeLabel = New System.Windows.Forms.Label
        LocationIDLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'NamesLabel
        '
        NamesLabel.Location = New System.Drawing.Point(25, 8)
        NamesLabel.Name = "NameLabel"
        NamesLabel.Size = New System.Drawing.Size(99, 13)
        NamesLabel.TabIndex = 1
        NamesLabel.Text = "Name:"
        NamesLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DateTimeLabel
        '
        DateTimeLabel.Location = New System.Drawing.Point(25, 35)
        DateTimeLabel.Name = "DateTimeLabel"
        DateTimeLabel.Size = New System.Drawing.Size(99, 13)
        DateTimeLabel.TabIndex = 2
        DateTimeLabel.Text = "Date && time"
        DateTimeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ChairmanIDLabel
        '
        Me.ChairmanIDLabel.Location = New System.Drawing.Point(25, 86)
        Me.ChairmanIDLabel.Name = "ChairmanIDLabel"
        Me.ChairmanIDLabel.Size = New System.Drawing.Size(99, 13)
        Me.ChairmanIDLabel.TabIndex = 4
        Me.ChairmanIDLabel.Text = "Chairman:"
        Me.ChairmanIDLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SecretaryIDLabel
        '
        Me.SecretaryIDLabel.Location = New System.Drawing.Point(25, 112)
        Me.SecretaryIDLabel.Name = "SecretaryIDLabel"
        Me.SecretaryIDLabel.Size = New System.Drawing.Size(99, 13)
        Me.SecretaryIDLabel.TabIndex = 6
        Me.SecretaryIDLabel.Text = "Secretary:"
        Me.SecretaryIDLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LocationIDLabel
        '
        LocationIDLabel.Location = New System.Drawing.Point(25, 60)
        LocationIDLabel.Name = "LocationIDLabel"
        LocationIDLabel.Size = New System.Drawing.Size(99, 13)
        LocationIDLabel.TabIndex = 8
        LocationIDLabel.Text = "Location:"
        LocationIDLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CommentsLabel
        '
        Me.CommentsLabel.Location = New System.Drawing.Point(25, 138)
        Me.CommentsLabel.Name = "CommentsLabel"
        Me.CommentsLabel.Size = New System.Drawing.Size(99, 13)
        Me.CommentsLabel.TabIndex = 10
        Me.CommentsLabel.Text = "Comments:"
        Me.CommentsLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NameTextBox
        '
        Me.NameTextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.NameTextBox.AutoCompleteSource = False
        Me.NameTextBox.Location = New System.Drawing.Point(130, 5)
        Me.NameTextBox.MaxLength = 254
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(299, 20)
        Me.NameTextBox.TabIndex = 0
        '
        'DatePicker
        '
        Me.DatePicker.CustomFormat = "long date"
        Me.DatePicker.Location = New System.Drawing.Point(130, 31)
        Me.DatePicker.Name = "DatePicker"
        Me.DatePicker.Size = New System.Drawing.Size(194, 20)
        Me.DatePicker.TabIndex = 1
        '
        'ChairmanIDTextBox
        '
        Me.ChairmanIDTextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.ChairmanIDTextBox.AutoCompleteSource = False
        Me.ChairmanIDTextBox.CausesValidation = False
        Me.ChairmanIDTextBox.Location = New System.Drawing.Point(130, 83)
        Me.ChairmanIDTextBox.Name = "ChairmanIDTextBox"
        Me.ChairmanIDTextBox.ReadOnly = True
        Me.ChairmanIDTextBox.Size = New System.Drawing.Size(299, 20)
        Me.ChairmanIDTextBox.TabIndex = 5
        Me.ChairmanIDTextBox.TabStop = False
        '
        'SecretaryIDTextBox
        '
        Me.SecretaryIDTextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.SecretaryIDTextBox.AutoCompleteSource = False
        Me.SecretaryIDTextBox.CausesValidation = False
        Me.SecretaryIDTextBox.Location = New System.Drawing.Point(130, 109)
        Me.SecretaryIDTextBox.Name = "SecretaryIDTextBox"
        Me.SecretaryIDTextBox.ReadOnly = True
        Me.SecretaryIDTextBox.Size = New System.Drawing.Size(299, 20)
        Me.SecretaryIDTextBox.TabIndex = 7
        Me.SecretaryIDTextBox.TabStop = False
        '
        'LocationIDTextBox
        '
        Me.LocationIDTextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.LocationIDTextBox.AutoCompleteSource = False
        Me.LocationIDTextBox.CausesValidation = False
        Me.LocationIDTextBox.Location = New System.Drawing.Point(130, 57)
        Me.LocationIDTextBox.Name = "LocationIDTextBox"
        Me.LocationIDTextBox.ReadOnly = True
        Me.LocationIDTextBox.Size = New System.Drawing.Size(299, 20)
        Me.LocationIDTextBox.TabIndex = 3
        Me.LocationIDTextBox.TabStop = False
        '
        'CommentsTextBox
        '
        Me.CommentsTextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.CommentsTextBox.AutoCompleteSource = False
        Me.CommentsTextBox.Location = New System.Drawing.Point(130, 135)
        Me.CommentsTextBox.Multiline = True
        Me.CommentsTextBox.Name = "CommentsTextBox"
        Me.CommentsTextBox.Size = New System.Drawing.Size(299, 100)
        Me.CommentsTextBox.TabIndex = 9
        '
        'btnSelectChairman
        '
        Me.btnSelectChairman.AutoSize = True
        Me.btnSelectChairman.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnSelectChairman.Location = New System.Drawing.Point(435, 81)
        Me.btnSelectChairman.Name = "btnSelectChairman"
        Me.btnSelectChairman.Size = New System.Drawing.Size(56, 23)
        Me.btnSelectChairman.TabIndex = 6
        Me.btnSelectChairman.Text = "Select..."
        Me.btnSelectChairman.UseVisualStyleBackColor = True
        '
        'btnSelectLocation
        '
        Me.btnSelectLocation.AutoSize = True
        Me.btnSelectLocation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnSelectLocation.Location = New System.Drawing.Point(435, 55)
        Me.btnSelectLocation.Name = "btnSelectLocation"
        Me.btnSelectLocation.Size = New System.Drawing.Size(56, 23)
        Me.btnSelectLocation.TabIndex = 4
        Me.btnSelectLocation.Text = "Select..."
        Me.btnSelectLocation.UseVisualStyleBackColor = True
        '
        'btnSelectSecretary
        '
        Me.btnSelectSecretary.AutoSize = True
        Me.btnSelectSecretary.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnSelectSecretary.Location = New System.Drawing.Point(435, 107)
        Me.btnSelectSecretary.Name = "btnSelectSecretary"
        Me.btnSelectSecretary.Size = New System.Drawing.Size(56, 23)
        Me.btnSelectSecretary.TabIndex = 8
        Me.btnSelectSecretary.Text = "Select..."
        Me.btnSelectSecretary.UseVisualStyleBackColor = True
        '
        'TimePicker
        '
        Me.TimePicker.CustomFormat = "hh:mm"
        Me.TimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TimePicker.Location = New System.Drawing.Point(345, 31)
        Me.TimePicker.Name = "TimePicker"
        Me.TimePicker.ShowUpDown = True
        Me.TimePicker.Size = New System.Drawing.Size(84, 20)
        Me.TimePicker.TabIndex = 2
        '
        'ControlSession
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TimePicker)
        Me.Controls.Add(Me.btnSelectSecretary)
        Me.Controls.Add(Me.btnSelectChairman)
        Me.Controls.Add(Me.btnSelectLocation)
        Me.Controls.Add(Me.CommentsLabel)
        Me.Controls.Add(Me.CommentsTextBox)
        Me.Controls.Add(LocationIDLabel)
        Me.Controls.Add(Me.LocationIDTextBox)
        Me.Controls.Add(Me.SecretaryIDLabel)
        Me.Controls.Add(Me.SecretaryIDTextBox)
        Me.Controls.Add(Me.ChairmanIDLabel)
        Me.Controls.Add(Me.ChairmanIDTextBox)
        Me.Controls.Add(DateTimeLabel)
        Me.Controls.Add(Me.DatePicker)
        Me.Controls.Add(NamesLabel)
        Me.Controls.Add(Me.NameTextBox)
        Me.Name = "ControlSession"
        Me.Size = New System.Drawing.Size(938, 501)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NameTextBox As TextBoxEx
    Friend WithEvents DatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents ChairmanIDTextBox As TextBoxEx
    Friend WithEvents SecretaryIDTextBox As TextBoxEx
    Friend WithEvents LocationIDTextBox As TextBoxEx
    Friend WithEvents CommentsTextBox As TextBoxEx
    Friend WithEvents CommentsLabel As System.Windows.Forms.Label
    Friend WithEvents btnSelectChairman As System.Windows.Forms.Button
    Friend WithEvents btnSelectLocation As System.Windows.Forms.Button
    Friend WithEvents btnSelectSecretary As System.Windows.Forms.Button
    Friend WithEvents TimePicker As Calbezo.Hazop.TimePicker
    Friend WithEvents ChairmanIDLabel As System.Windows.Forms.Label
    Friend WithEvents SecretaryIDLabel As System.Windows.Forms.Label
End Class
