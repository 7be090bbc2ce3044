<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlPerson
    Inherits Calbezo.Hazop.ControlBase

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
        Dim TitleLabel As System.Windows.Forms.Label
        Dim FirstNameLabel As System.Windows.Forms.Label
        Dim MiddleNameLabel As System.Windows.Forms.Label
        Dim JobTitleLabel As System.Windows.Forms.Label
        Dim Address1Label As System.Windows.Forms.Label
        Dim Address2Label As System.Windows.Forms.Label
        Dim Address3Label As System.Windows.Forms.Label
        Dim Address4Label As System.Windows.Forms.Label
        Dim Address5Label As System.Windows.Forms.Label
        Dim TelephoneLabel As System.Windows.Forms.Label
        Dim FAXLabel As System.Windows.Forms.Label
        Dim EMailLabel As System.Windows.Forms.Label
        Dim PostCodeLabel As System.Windows.Forms.Label
        Me.LastNameLabel = New System.Windows.Forms.Label
        Me.CommentsLabel = New System.Windows.Forms.Label
        Me.TitleTextBox = New Calbezo.Hazop.TextBoxEx
        Me.FirstNameTextBox = New Calbezo.Hazop.TextBoxEx
        Me.MiddleNameTextBox = New Calbezo.Hazop.TextBoxEx
        Me.LastNameTextBox = New Calbezo.Hazop.TextBoxEx
        Me.JobTitleTextBox = New Calbezo.Hazop.TextBoxEx
        Me.Address1TextBox = New Calbezo.Hazop.TextBoxEx
        Me.Address2TextBox = New Calbezo.Hazop.TextBoxEx
        Me.Address3TextBox = New Calbezo.Hazop.TextBoxEx
        Me.Address4TextBox = New Calbezo.Hazop.TextBoxEx
        Me.Address5TextBox = New Calbezo.Hazop.TextBoxEx
        Me.CommentsTextBox = New Calbezo.Hazop.TextBoxEx
        Me.TelephoneTextBox = New Calbezo.Hazop.TextBoxEx
        Me.FAXTextBox = New Calbezo.Hazop.TextBoxEx
        Me.EMailTextBox = New Calbezo.Hazop.TextBoxEx
        Me.PostCodeTextBox = New Calbezo.Hazop.TextBoxEx
        Me.Label1 = New System.Windows.Forms.Label
        Me.InitialsTextBox = New Calbezo.Hazop.TextBoxEx
        TitleLabel = New System.Windows.Forms.Label
        FirstNameLabel = New System.Windows.Forms.Label
        MiddleNameLabel = New System.Windows.Forms.Label
        JobTitleLabel = New System.Windows.Forms.Label
        Address1Label = New System.Windows.Forms.Label
        Address2Label = New System.Windows.Forms.Label
        Address3Label = New System.Windows.Forms.Label
        Address4Label = New System.Windows.Forms.Label
        Address5Label = New System.Windows.Forms.Label
        TelephoneLabel = New System.Windows.Forms.Label
        FAXLabel = New System.Windows.Forms.Label
        EMailLabel = New System.Windows.Forms.Label
        PostCodeLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        TitleLabel.Location = New System.Drawing.Point(24, 8)
        TitleLabel.Name = "TitleLabel"
        TitleLabel.Size = New System.Drawing.Size(100, 13)
        TitleLabel.TabIndex = 1
        TitleLabel.Text = "Title:"
        TitleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FirstNameLabel
        '
        FirstNameLabel.Location = New System.Drawing.Point(24, 34)
        FirstNameLabel.Name = "FirstNameLabel"
        FirstNameLabel.Size = New System.Drawing.Size(100, 13)
        FirstNameLabel.TabIndex = 2
        FirstNameLabel.Text = "First name:"
        FirstNameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'MiddleNameLabel
        '
        MiddleNameLabel.Location = New System.Drawing.Point(24, 60)
        MiddleNameLabel.Name = "MiddleNameLabel"
        MiddleNameLabel.Size = New System.Drawing.Size(100, 13)
        MiddleNameLabel.TabIndex = 4
        MiddleNameLabel.Text = "Middle name:"
        MiddleNameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'JobTitleLabel
        '
        JobTitleLabel.Location = New System.Drawing.Point(24, 138)
        JobTitleLabel.Name = "JobTitleLabel"
        JobTitleLabel.Size = New System.Drawing.Size(100, 13)
        JobTitleLabel.TabIndex = 8
        JobTitleLabel.Text = "Job title:"
        JobTitleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Address1Label
        '
        Address1Label.Location = New System.Drawing.Point(24, 164)
        Address1Label.Name = "Address1Label"
        Address1Label.Size = New System.Drawing.Size(100, 13)
        Address1Label.TabIndex = 10
        Address1Label.Text = "Address 1:"
        Address1Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Address2Label
        '
        Address2Label.Location = New System.Drawing.Point(24, 190)
        Address2Label.Name = "Address2Label"
        Address2Label.Size = New System.Drawing.Size(100, 13)
        Address2Label.TabIndex = 12
        Address2Label.Text = "Address 2:"
        Address2Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Address3Label
        '
        Address3Label.Location = New System.Drawing.Point(24, 216)
        Address3Label.Name = "Address3Label"
        Address3Label.Size = New System.Drawing.Size(100, 13)
        Address3Label.TabIndex = 14
        Address3Label.Text = "Address 3:"
        Address3Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Address4Label
        '
        Address4Label.Location = New System.Drawing.Point(24, 242)
        Address4Label.Name = "Address4Label"
        Address4Label.Size = New System.Drawing.Size(100, 13)
        Address4Label.TabIndex = 16
        Address4Label.Text = "Address 4:"
        Address4Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Address5Label
        '
        Address5Label.Location = New System.Drawing.Point(24, 268)
        Address5Label.Name = "Address5Label"
        Address5Label.Size = New System.Drawing.Size(100, 13)
        Address5Label.TabIndex = 18
        Address5Label.Text = "Address 5:"
        Address5Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TelephoneLabel
        '
        TelephoneLabel.Location = New System.Drawing.Point(24, 320)
        TelephoneLabel.Name = "TelephoneLabel"
        TelephoneLabel.Size = New System.Drawing.Size(100, 13)
        TelephoneLabel.TabIndex = 22
        TelephoneLabel.Text = "Telephone:"
        TelephoneLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FAXLabel
        '
        FAXLabel.Location = New System.Drawing.Point(24, 346)
        FAXLabel.Name = "FAXLabel"
        FAXLabel.Size = New System.Drawing.Size(100, 13)
        FAXLabel.TabIndex = 24
        FAXLabel.Text = "FAX:"
        FAXLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'EMailLabel
        '
        EMailLabel.Location = New System.Drawing.Point(24, 372)
        EMailLabel.Name = "EMailLabel"
        EMailLabel.Size = New System.Drawing.Size(100, 13)
        EMailLabel.TabIndex = 26
        EMailLabel.Text = "E-Mail:"
        EMailLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PostCodeLabel
        '
        PostCodeLabel.Location = New System.Drawing.Point(27, 294)
        PostCodeLabel.Name = "PostCodeLabel"
        PostCodeLabel.Size = New System.Drawing.Size(97, 13)
        PostCodeLabel.TabIndex = 28
        PostCodeLabel.Text = "Post code:"
        PostCodeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LastNameLabel
        '
        Me.LastNameLabel.Location = New System.Drawing.Point(24, 86)
        Me.LastNameLabel.Name = "LastNameLabel"
        Me.LastNameLabel.Size = New System.Drawing.Size(100, 13)
        Me.LastNameLabel.TabIndex = 6
        Me.LastNameLabel.Text = "Last name:"
        Me.LastNameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CommentsLabel
        '
        Me.CommentsLabel.Location = New System.Drawing.Point(24, 398)
        Me.CommentsLabel.Name = "CommentsLabel"
        Me.CommentsLabel.Size = New System.Drawing.Size(100, 13)
        Me.CommentsLabel.TabIndex = 20
        Me.CommentsLabel.Text = "Comments:"
        Me.CommentsLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TitleTextBox
        '
        Me.TitleTextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.TitleTextBox.AutoCompleteSource = False
        Me.TitleTextBox.Location = New System.Drawing.Point(130, 5)
        Me.TitleTextBox.MaxLength = 254
        Me.TitleTextBox.Name = "TitleTextBox"
        Me.TitleTextBox.Size = New System.Drawing.Size(300, 20)
        Me.TitleTextBox.TabIndex = 0
        '
        'FirstNameTextBox
        '
        Me.FirstNameTextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.FirstNameTextBox.AutoCompleteSource = False
        Me.FirstNameTextBox.Location = New System.Drawing.Point(130, 31)
        Me.FirstNameTextBox.MaxLength = 254
        Me.FirstNameTextBox.Name = "FirstNameTextBox"
        Me.FirstNameTextBox.Size = New System.Drawing.Size(300, 20)
        Me.FirstNameTextBox.TabIndex = 1
        '
        'MiddleNameTextBox
        '
        Me.MiddleNameTextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.MiddleNameTextBox.AutoCompleteSource = False
        Me.MiddleNameTextBox.Location = New System.Drawing.Point(130, 57)
        Me.MiddleNameTextBox.MaxLength = 254
        Me.MiddleNameTextBox.Name = "MiddleNameTextBox"
        Me.MiddleNameTextBox.Size = New System.Drawing.Size(300, 20)
        Me.MiddleNameTextBox.TabIndex = 2
        '
        'LastNameTextBox
        '
        Me.LastNameTextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.LastNameTextBox.AutoCompleteSource = False
        Me.LastNameTextBox.Location = New System.Drawing.Point(130, 83)
        Me.LastNameTextBox.MaxLength = 254
        Me.LastNameTextBox.Name = "LastNameTextBox"
        Me.LastNameTextBox.Size = New System.Drawing.Size(300, 20)
        Me.LastNameTextBox.TabIndex = 3
        '
        'JobTitleTextBox
        '
        Me.JobTitleTextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.JobTitleTextBox.AutoCompleteSource = False
        Me.JobTitleTextBox.Location = New System.Drawing.Point(130, 135)
        Me.JobTitleTextBox.MaxLength = 254
        Me.JobTitleTextBox.Name = "JobTitleTextBox"
        Me.JobTitleTextBox.Size = New System.Drawing.Size(300, 20)
        Me.JobTitleTextBox.TabIndex = 5
        '
        'Address1TextBox
        '
        Me.Address1TextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.Address1TextBox.AutoCompleteSource = False
        Me.Address1TextBox.Location = New System.Drawing.Point(130, 161)
        Me.Address1TextBox.MaxLength = 254
        Me.Address1TextBox.Name = "Address1TextBox"
        Me.Address1TextBox.Size = New System.Drawing.Size(300, 20)
        Me.Address1TextBox.TabIndex = 6
        '
        'Address2TextBox
        '
        Me.Address2TextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.Address2TextBox.AutoCompleteSource = False
        Me.Address2TextBox.Location = New System.Drawing.Point(130, 187)
        Me.Address2TextBox.MaxLength = 254
        Me.Address2TextBox.Name = "Address2TextBox"
        Me.Address2TextBox.Size = New System.Drawing.Size(300, 20)
        Me.Address2TextBox.TabIndex = 7
        '
        'Address3TextBox
        '
        Me.Address3TextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.Address3TextBox.AutoCompleteSource = False
        Me.Address3TextBox.Location = New System.Drawing.Point(130, 213)
        Me.Address3TextBox.MaxLength = 254
        Me.Address3TextBox.Name = "Address3TextBox"
        Me.Address3TextBox.Size = New System.Drawing.Size(300, 20)
        Me.Address3TextBox.TabIndex = 8
        '
        'Address4TextBox
        '
        Me.Address4TextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.Address4TextBox.AutoCompleteSource = False
        Me.Address4TextBox.Location = New System.Drawing.Point(130, 239)
        Me.Address4TextBox.MaxLength = 254
        Me.Address4TextBox.Name = "Address4TextBox"
        Me.Address4TextBox.Size = New System.Drawing.Size(300, 20)
        Me.Address4TextBox.TabIndex = 9
        '
        'Address5TextBox
        '
        Me.Address5TextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.Address5TextBox.AutoCompleteSource = False
        Me.Address5TextBox.Location = New System.Drawing.Point(130, 265)
        Me.Address5TextBox.MaxLength = 254
        Me.Address5TextBox.Name = "Address5TextBox"
        Me.Address5TextBox.Size = New System.Drawing.Size(300, 20)
        Me.Address5TextBox.TabIndex = 10
        '
        'CommentsTextBox
        '
        Me.CommentsTextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.CommentsTextBox.AutoCompleteSource = False
        Me.CommentsTextBox.Location = New System.Drawing.Point(130, 395)
        Me.CommentsTextBox.Multiline = True
        Me.CommentsTextBox.Name = "CommentsTextBox"
        Me.CommentsTextBox.Size = New System.Drawing.Size(300, 100)
        Me.CommentsTextBox.TabIndex = 15
        '
        'TelephoneTextBox
        '
        Me.TelephoneTextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.TelephoneTextBox.AutoCompleteSource = False
        Me.TelephoneTextBox.Location = New System.Drawing.Point(130, 317)
        Me.TelephoneTextBox.MaxLength = 254
        Me.TelephoneTextBox.Name = "TelephoneTextBox"
        Me.TelephoneTextBox.Size = New System.Drawing.Size(300, 20)
        Me.TelephoneTextBox.TabIndex = 12
        '
        'FAXTextBox
        '
        Me.FAXTextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.FAXTextBox.AutoCompleteSource = False
        Me.FAXTextBox.Location = New System.Drawing.Point(130, 343)
        Me.FAXTextBox.MaxLength = 254
        Me.FAXTextBox.Name = "FAXTextBox"
        Me.FAXTextBox.Size = New System.Drawing.Size(300, 20)
        Me.FAXTextBox.TabIndex = 13
        '
        'EMailTextBox
        '
        Me.EMailTextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.EMailTextBox.AutoCompleteSource = False
        Me.EMailTextBox.Location = New System.Drawing.Point(130, 369)
        Me.EMailTextBox.MaxLength = 254
        Me.EMailTextBox.Name = "EMailTextBox"
        Me.EMailTextBox.Size = New System.Drawing.Size(300, 20)
        Me.EMailTextBox.TabIndex = 14
        '
        'PostCodeTextBox
        '
        Me.PostCodeTextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.PostCodeTextBox.AutoCompleteSource = False
        Me.PostCodeTextBox.Location = New System.Drawing.Point(130, 291)
        Me.PostCodeTextBox.MaxLength = 254
        Me.PostCodeTextBox.Name = "PostCodeTextBox"
        Me.PostCodeTextBox.Size = New System.Drawing.Size(300, 20)
        Me.PostCodeTextBox.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 112)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Initials:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InitialsTextBox
        '
        Me.InitialsTextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.InitialsTextBox.AutoCompleteSource = False
        Me.InitialsTextBox.Location = New System.Drawing.Point(130, 109)
        Me.InitialsTextBox.MaxLength = 254
        Me.InitialsTextBox.Name = "InitialsTextBox"
        Me.InitialsTextBox.Size = New System.Drawing.Size(300, 20)
        Me.InitialsTextBox.TabIndex = 4
        '
        'ControlPerson
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.InitialsTextBox)
        Me.Controls.Add(PostCodeLabel)
        Me.Controls.Add(Me.PostCodeTextBox)
        Me.Controls.Add(EMailLabel)
        Me.Controls.Add(Me.EMailTextBox)
        Me.Controls.Add(FAXLabel)
        Me.Controls.Add(Me.FAXTextBox)
        Me.Controls.Add(TelephoneLabel)
        Me.Controls.Add(Me.TelephoneTextBox)
        Me.Controls.Add(Me.CommentsLabel)
        Me.Controls.Add(Me.CommentsTextBox)
        Me.Controls.Add(Address5Label)
        Me.Controls.Add(Me.Address5TextBox)
        Me.Controls.Add(Address4Label)
        Me.Controls.Add(Me.Address4TextBox)
        Me.Controls.Add(Address3Label)
        Me.Controls.Add(Me.Address3TextBox)
        Me.Controls.Add(Address2Label)
        Me.Controls.Add(Me.Address2TextBox)
        Me.Controls.Add(Address1Label)
        Me.Controls.Add(Me.Address1TextBox)
        Me.Controls.Add(JobTitleLabel)
        Me.Controls.Add(Me.JobTitleTextBox)
        Me.Controls.Add(Me.LastNameLabel)
        Me.Controls.Add(Me.LastNameTextBox)
        Me.Controls.Add(MiddleNameLabel)
        Me.Controls.Add(Me.MiddleNameTextBox)
        Me.Controls.Add(FirstNameLabel)
        Me.Controls.Add(Me.FirstNameTextBox)
        Me.Controls.Add(TitleLabel)
        Me.Controls.Add(Me.TitleTextBox)
        Me.Name = "ControlPerson"
        Me.Size = New System.Drawing.Size(770, 556)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TitleTextBox As Calbezo.Hazop.TextBoxEx
    Friend WithEvents FirstNameTextBox As Calbezo.Hazop.TextBoxEx
    Friend WithEvents MiddleNameTextBox As Calbezo.Hazop.TextBoxEx
    Friend WithEvents LastNameTextBox As Calbezo.Hazop.TextBoxEx
    Friend WithEvents JobTitleTextBox As Calbezo.Hazop.TextBoxEx
    Friend WithEvents Address1TextBox As Calbezo.Hazop.TextBoxEx
    Friend WithEvents Address2TextBox As Calbezo.Hazop.TextBoxEx
    Friend WithEvents Address3TextBox As Calbezo.Hazop.TextBoxEx
    Friend WithEvents Address4TextBox As Calbezo.Hazop.TextBoxEx
    Friend WithEvents Address5TextBox As Calbezo.Hazop.TextBoxEx
    Friend WithEvents CommentsTextBox As Calbezo.Hazop.TextBoxEx
    Friend WithEvents TelephoneTextBox As Calbezo.Hazop.TextBoxEx
    Friend WithEvents FAXTextBox As Calbezo.Hazop.TextBoxEx
    Friend WithEvents EMailTextBox As Calbezo.Hazop.TextBoxEx
    Friend WithEvents PostCodeTextBox As Calbezo.Hazop.TextBoxEx
    Friend WithEvents CommentsLabel As System.Windows.Forms.Label
    Friend WithEvents LastNameLabel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents InitialsTextBox As Calbezo.Hazop.TextBoxEx

End Class
