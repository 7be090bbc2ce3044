<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlCompany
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
        Dim Address1Label As System.Windows.Forms.Label
        Dim Address2Label As System.Windows.Forms.Label
        Dim Address4Label As System.Windows.Forms.Label
        Dim Address3Label As System.Windows.Forms.Label
        Dim Address5Label As System.Windows.Forms.Label
        Dim PostCodeLabel As System.Windows.Forms.Label
        Dim TelephoneLabel As System.Windows.Forms.Label
        Dim FAXLabel As System.Windows.Forms.Label
        Me.NameLabel = New System.Windows.Forms.Label
        Me.NameTextBox = New Calbezo.Hazop.TextBoxEx
        Me.Address1TextBox = New Calbezo.Hazop.TextBoxEx
        Me.Address2TextBox = New Calbezo.Hazop.TextBoxEx
        Me.Address4TextBox = New Calbezo.Hazop.TextBoxEx
        Me.Address3TextBox = New Calbezo.Hazop.TextBoxEx
        Me.Address5TextBox = New Calbezo.Hazop.TextBoxEx
        Me.CommentsLabel = New System.Windows.Forms.Label
        Me.CommentsTextBox = New Calbezo.Hazop.TextBoxEx
        Me.PostCodeTextBox = New Calbezo.Hazop.TextBoxEx
        Me.TelephoneTextBox = New Calbezo.Hazop.TextBoxEx
        Me.FAXTextBox = New Calbezo.Hazop.TextBoxEx
        Address1Label = New System.Windows.Forms.Label
        Address2Label = New System.Windows.Forms.Label
        Address4Label = New System.Windows.Forms.Label
        Address3Label = New System.Windows.Forms.Label
        Address5Label = New System.Windows.Forms.Label
        PostCodeLabel = New System.Windows.Forms.Label
        TelephoneLabel = New System.Windows.Forms.Label
        FAXLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Address1Label
        '
        Address1Label.Location = New System.Drawing.Point(7, 34)
        Address1Label.Name = "Address1Label"
        Address1Label.Size = New System.Drawing.Size(87, 13)
        Address1Label.TabIndex = 2
        Address1Label.Text = "Address 1:"
        Address1Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Address2Label
        '
        Address2Label.Location = New System.Drawing.Point(7, 60)
        Address2Label.Name = "Address2Label"
        Address2Label.Size = New System.Drawing.Size(87, 13)
        Address2Label.TabIndex = 4
        Address2Label.Text = "Address 2:"
        Address2Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Address4Label
        '
        Address4Label.Location = New System.Drawing.Point(7, 112)
        Address4Label.Name = "Address4Label"
        Address4Label.Size = New System.Drawing.Size(87, 13)
        Address4Label.TabIndex = 6
        Address4Label.Text = "Address 4:"
        Address4Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Address3Label
        '
        Address3Label.Location = New System.Drawing.Point(7, 86)
        Address3Label.Name = "Address3Label"
        Address3Label.Size = New System.Drawing.Size(87, 13)
        Address3Label.TabIndex = 8
        Address3Label.Text = "Address 3:"
        Address3Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Address5Label
        '
        Address5Label.Location = New System.Drawing.Point(7, 138)
        Address5Label.Name = "Address5Label"
        Address5Label.Size = New System.Drawing.Size(87, 13)
        Address5Label.TabIndex = 10
        Address5Label.Text = "Address 5:"
        Address5Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PostCodeLabel
        '
        PostCodeLabel.Location = New System.Drawing.Point(7, 164)
        PostCodeLabel.Name = "PostCodeLabel"
        PostCodeLabel.Size = New System.Drawing.Size(87, 13)
        PostCodeLabel.TabIndex = 14
        PostCodeLabel.Text = "Post code:"
        PostCodeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TelephoneLabel
        '
        TelephoneLabel.Location = New System.Drawing.Point(7, 190)
        TelephoneLabel.Name = "TelephoneLabel"
        TelephoneLabel.Size = New System.Drawing.Size(87, 13)
        TelephoneLabel.TabIndex = 16
        TelephoneLabel.Text = "Telephone:"
        TelephoneLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FAXLabel
        '
        FAXLabel.Location = New System.Drawing.Point(7, 216)
        FAXLabel.Name = "FAXLabel"
        FAXLabel.Size = New System.Drawing.Size(87, 13)
        FAXLabel.TabIndex = 18
        FAXLabel.Text = "FAX:"
        FAXLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NameLabel
        '
        Me.NameLabel.Location = New System.Drawing.Point(7, 8)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(87, 13)
        Me.NameLabel.TabIndex = 1
        Me.NameLabel.Text = "Name:"
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(100, 5)
        Me.NameTextBox.MaxLength = 254
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(300, 20)
        Me.NameTextBox.TabIndex = 0
        '
        'Address1TextBox
        '
        Me.Address1TextBox.Location = New System.Drawing.Point(100, 31)
        Me.Address1TextBox.Name = "Address1TextBox"
        Me.Address1TextBox.Size = New System.Drawing.Size(300, 20)
        Me.Address1TextBox.TabIndex = 1
        '
        'Address2TextBox
        '
        Me.Address2TextBox.Location = New System.Drawing.Point(100, 57)
        Me.Address2TextBox.Name = "Address2TextBox"
        Me.Address2TextBox.Size = New System.Drawing.Size(300, 20)
        Me.Address2TextBox.TabIndex = 2
        '
        'Address4TextBox
        '
        Me.Address4TextBox.Location = New System.Drawing.Point(100, 109)
        Me.Address4TextBox.Name = "Address4TextBox"
        Me.Address4TextBox.Size = New System.Drawing.Size(300, 20)
        Me.Address4TextBox.TabIndex = 4
        '
        'Address3TextBox
        '
        Me.Address3TextBox.Location = New System.Drawing.Point(100, 83)
        Me.Address3TextBox.Name = "Address3TextBox"
        Me.Address3TextBox.Size = New System.Drawing.Size(300, 20)
        Me.Address3TextBox.TabIndex = 3
        '
        'Address5TextBox
        '
        Me.Address5TextBox.Location = New System.Drawing.Point(100, 135)
        Me.Address5TextBox.Name = "Address5TextBox"
        Me.Address5TextBox.Size = New System.Drawing.Size(300, 20)
        Me.Address5TextBox.TabIndex = 5
        '
        'CommentsLabel
        '
        Me.CommentsLabel.Location = New System.Drawing.Point(7, 242)
        Me.CommentsLabel.Name = "CommentsLabel"
        Me.CommentsLabel.Size = New System.Drawing.Size(87, 13)
        Me.CommentsLabel.TabIndex = 12
        Me.CommentsLabel.Text = "Comments:"
        Me.CommentsLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CommentsTextBox
        '
        Me.CommentsTextBox.Location = New System.Drawing.Point(100, 239)
        Me.CommentsTextBox.Multiline = True
        Me.CommentsTextBox.Name = "CommentsTextBox"
        Me.CommentsTextBox.Size = New System.Drawing.Size(300, 100)
        Me.CommentsTextBox.TabIndex = 9
        '
        'PostCodeTextBox
        '
        Me.PostCodeTextBox.Location = New System.Drawing.Point(100, 161)
        Me.PostCodeTextBox.MaxLength = 255
        Me.PostCodeTextBox.Name = "PostCodeTextBox"
        Me.PostCodeTextBox.Size = New System.Drawing.Size(300, 20)
        Me.PostCodeTextBox.TabIndex = 6
        '
        'TelephoneTextBox
        '
        Me.TelephoneTextBox.Location = New System.Drawing.Point(100, 187)
        Me.TelephoneTextBox.Name = "TelephoneTextBox"
        Me.TelephoneTextBox.Size = New System.Drawing.Size(300, 20)
        Me.TelephoneTextBox.TabIndex = 7
        '
        'FAXTextBox
        '
        Me.FAXTextBox.Location = New System.Drawing.Point(100, 213)
        Me.FAXTextBox.Name = "FAXTextBox"
        Me.FAXTextBox.Size = New System.Drawing.Size(300, 20)
        Me.FAXTextBox.TabIndex = 8
        '
        'ControlCompany
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(FAXLabel)
        Me.Controls.Add(Me.FAXTextBox)
        Me.Controls.Add(TelephoneLabel)
        Me.Controls.Add(Me.TelephoneTextBox)
        Me.Controls.Add(PostCodeLabel)
        Me.Controls.Add(Me.PostCodeTextBox)
        Me.Controls.Add(Me.CommentsLabel)
        Me.Controls.Add(Me.CommentsTextBox)
        Me.Controls.Add(Address5Label)
        Me.Controls.Add(Me.Address5TextBox)
        Me.Controls.Add(Address3Label)
        Me.Controls.Add(Me.Address3TextBox)
        Me.Controls.Add(Address4Label)
        Me.Controls.Add(Me.Address4TextBox)
        Me.Controls.Add(Address2Label)
        Me.Controls.Add(Me.Address2TextBox)
        Me.Controls.Add(Address1Label)
        Me.Controls.Add(Me.Address1TextBox)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.NameTextBox)
        Me.Name = "ControlCompany"
        Me.Size = New System.Drawing.Size(851, 485)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NameTextBox As TextBoxEx
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents Address1TextBox As TextBoxEx
    Friend WithEvents Address2TextBox As TextBoxEx
    Friend WithEvents Address4TextBox As TextBoxEx
    Friend WithEvents Address3TextBox As TextBoxEx
    Friend WithEvents Address5TextBox As TextBoxEx
    Friend WithEvents CommentsLabel As System.Windows.Forms.Label
    Friend WithEvents CommentsTextBox As TextBoxEx
    Friend WithEvents PostCodeTextBox As TextBoxEx
    Friend WithEvents TelephoneTextBox As TextBoxEx
    Friend WithEvents FAXTextBox As TextBoxEx
End Class
