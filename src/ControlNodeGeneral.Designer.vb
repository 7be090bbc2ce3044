<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlNodeGeneral
    Inherits ControlBase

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
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lvwDrawings = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.DescriptionTextBox = New Calbezo.Hazop.TextBoxEx()
        Me.DesignIntentTextBox = New Calbezo.Hazop.TextBoxEx()
        Me.NameTextBox = New Calbezo.Hazop.TextBoxEx()
        Me.btnView = New System.Windows.Forms.Button()
        Dim Label1 As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim DesignIntentLabel As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim NameLabel As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Me.SuspendLayout
        '
        'Label1
        '
        Label1.Location = New System.Drawing.Point(41, 41)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(100, 13)
        Label1.TabIndex = 34
        Label1.Text = "Drawings:"
        Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DesignIntentLabel
        '
        DesignIntentLabel.Location = New System.Drawing.Point(41, 143)
        DesignIntentLabel.Name = "DesignIntentLabel"
        DesignIntentLabel.Size = New System.Drawing.Size(100, 13)
        DesignIntentLabel.TabIndex = 30
        DesignIntentLabel.Text = "Design intent:"
        DesignIntentLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NameLabel
        '
        NameLabel.Location = New System.Drawing.Point(41, 18)
        NameLabel.Name = "NameLabel"
        NameLabel.Size = New System.Drawing.Size(100, 13)
        NameLabel.TabIndex = 28
        NameLabel.Text = "Name:"
        NameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(453, 70)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = true
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(453, 41)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Text = "Add..."
        Me.btnAdd.UseVisualStyleBackColor = true
        '
        'lvwDrawings
        '
        Me.lvwDrawings.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvwDrawings.FullRowSelect = true
        Me.lvwDrawings.HideSelection = false
        Me.lvwDrawings.Location = New System.Drawing.Point(147, 41)
        Me.lvwDrawings.Name = "lvwDrawings"
        Me.lvwDrawings.Size = New System.Drawing.Size(300, 93)
        Me.lvwDrawings.TabIndex = 1
        Me.lvwDrawings.UseCompatibleStateImageBehavior = false
        Me.lvwDrawings.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Drawing Number"
        Me.ColumnHeader1.Width = 285
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(41, 249)
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Size = New System.Drawing.Size(100, 13)
        Me.DescriptionLabel.TabIndex = 32
        Me.DescriptionLabel.Text = "Description:"
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.DescriptionTextBox.AutoCompleteSource = false
        Me.DescriptionTextBox.Location = New System.Drawing.Point(147, 246)
        Me.DescriptionTextBox.Multiline = true
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        Me.DescriptionTextBox.Size = New System.Drawing.Size(300, 100)
        Me.DescriptionTextBox.TabIndex = 5
        '
        'DesignIntentTextBox
        '
        Me.DesignIntentTextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.DesignIntentTextBox.AutoCompleteSource = false
        Me.DesignIntentTextBox.Location = New System.Drawing.Point(147, 140)
        Me.DesignIntentTextBox.Multiline = true
        Me.DesignIntentTextBox.Name = "DesignIntentTextBox"
        Me.DesignIntentTextBox.Size = New System.Drawing.Size(300, 100)
        Me.DesignIntentTextBox.TabIndex = 4
        '
        'NameTextBox
        '
        Me.NameTextBox.AutoCompleteMode = Calbezo.Hazop.TextBoxEx.AutoCompleteModeOptions.None
        Me.NameTextBox.AutoCompleteSource = false
        Me.NameTextBox.Location = New System.Drawing.Point(147, 15)
        Me.NameTextBox.MaxLength = 254
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(300, 20)
        Me.NameTextBox.TabIndex = 0
        '
        'btnView
        '
        Me.btnView.Location = New System.Drawing.Point(453, 111)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(75, 23)
        Me.btnView.TabIndex = 35
        Me.btnView.Text = "View"
        Me.btnView.UseVisualStyleBackColor = true
        '
        'ControlNodeGeneral
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnView)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.lvwDrawings)
        Me.Controls.Add(Label1)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.DescriptionTextBox)
        Me.Controls.Add(DesignIntentLabel)
        Me.Controls.Add(Me.DesignIntentTextBox)
        Me.Controls.Add(NameLabel)
        Me.Controls.Add(Me.NameTextBox)
        Me.Name = "ControlNodeGeneral"
        Me.Size = New System.Drawing.Size(721, 406)
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents lvwDrawings As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionTextBox As TextBoxEx
    Friend WithEvents DesignIntentTextBox As TextBoxEx
    Friend WithEvents NameTextBox As TextBoxEx
    Friend WithEvents btnView As System.Windows.Forms.Button
End Class
