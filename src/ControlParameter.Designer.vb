<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlParameter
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
        Me.ParameterGuideWordsDataGridView = New System.Windows.Forms.DataGridView
        Me.GuideWordName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GudeWordSelected = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Label1 = New System.Windows.Forms.Label
        Me.NameLabel = New System.Windows.Forms.Label
        Me.NameTextBox = New Calbezo.Hazop.TextBoxEx
        Me.refText = New System.Windows.Forms.TextBox
        Me.refLabel = New System.Windows.Forms.Label
        CType(Me.ParameterGuideWordsDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ParameterGuideWordsDataGridView
        '
        Me.ParameterGuideWordsDataGridView.AllowUserToAddRows = False
        Me.ParameterGuideWordsDataGridView.AllowUserToDeleteRows = False
        Me.ParameterGuideWordsDataGridView.AllowUserToResizeRows = False
        Me.ParameterGuideWordsDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GuideWordName, Me.GudeWordSelected})
        Me.ParameterGuideWordsDataGridView.Location = New System.Drawing.Point(130, 50)
        Me.ParameterGuideWordsDataGridView.Name = "ParameterGuideWordsDataGridView"
        Me.ParameterGuideWordsDataGridView.RowHeadersVisible = False
        Me.ParameterGuideWordsDataGridView.Size = New System.Drawing.Size(380, 234)
        Me.ParameterGuideWordsDataGridView.TabIndex = 1
        Me.ParameterGuideWordsDataGridView.VirtualMode = True
        '
        'GuideWordName
        '
        Me.GuideWordName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.GuideWordName.HeaderText = "Guide Word"
        Me.GuideWordName.MinimumWidth = 150
        Me.GuideWordName.Name = "GuideWordName"
        Me.GuideWordName.ReadOnly = True
        Me.GuideWordName.Width = 150
        '
        'GudeWordSelected
        '
        Me.GudeWordSelected.HeaderText = "Selected"
        Me.GudeWordSelected.Name = "GudeWordSelected"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(127, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(312, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Select the guide words to be used in the study for this parameter:"
        '
        'NameLabel
        '
        Me.NameLabel.Location = New System.Drawing.Point(26, 8)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(98, 13)
        Me.NameLabel.TabIndex = 2
        Me.NameLabel.Text = "Name:"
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
        'refText
        '
        Me.refText.Location = New System.Drawing.Point(130, 268)
        Me.refText.Name = "refText"
        Me.refText.Size = New System.Drawing.Size(300, 20)
        Me.refText.TabIndex = 4
        Me.refText.Visible = False
        '
        'refLabel
        '
        Me.refLabel.Location = New System.Drawing.Point(23, 271)
        Me.refLabel.Name = "refLabel"
        Me.refLabel.Size = New System.Drawing.Size(101, 17)
        Me.refLabel.TabIndex = 5
        Me.refLabel.Text = "Label2"
        Me.refLabel.Visible = False
        '
        'ControlParameter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.refLabel)
        Me.Controls.Add(Me.refText)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.NameTextBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ParameterGuideWordsDataGridView)
        Me.Name = "ControlParameter"
        Me.Size = New System.Drawing.Size(818, 560)
        CType(Me.ParameterGuideWordsDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ParameterGuideWordsDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As Calbezo.Hazop.TextBoxEx
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents refText As System.Windows.Forms.TextBox
    Friend WithEvents refLabel As System.Windows.Forms.Label
    Friend WithEvents GuideWordName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GudeWordSelected As System.Windows.Forms.DataGridViewCheckBoxColumn

End Class
