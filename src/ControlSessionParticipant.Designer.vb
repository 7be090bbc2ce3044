<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlSessionParticipant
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
        Dim PersonLabel As System.Windows.Forms.Label
        Dim RolesLabel As System.Windows.Forms.Label
        Me.PersonTextBox = New System.Windows.Forms.TextBox
        Me.RolesCheckedListBox = New System.Windows.Forms.CheckedListBox
        PersonLabel = New System.Windows.Forms.Label
        RolesLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'PersonLabel
        '
        PersonLabel.Location = New System.Drawing.Point(25, 8)
        PersonLabel.Name = "PersonLabel"
        PersonLabel.Size = New System.Drawing.Size(99, 13)
        PersonLabel.TabIndex = 1
        PersonLabel.Text = "Person:"
        PersonLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RolesLabel
        '
        RolesLabel.Location = New System.Drawing.Point(25, 35)
        RolesLabel.Name = "RolesLabel"
        RolesLabel.Size = New System.Drawing.Size(99, 13)
        RolesLabel.TabIndex = 3
        RolesLabel.Text = "Roles:"
        RolesLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PersonTextBox
        '
        Me.PersonTextBox.Location = New System.Drawing.Point(130, 5)
        Me.PersonTextBox.Name = "PersonTextBox"
        Me.PersonTextBox.ReadOnly = True
        Me.PersonTextBox.Size = New System.Drawing.Size(300, 20)
        Me.PersonTextBox.TabIndex = 2
        '
        'RolesCheckedListBox
        '
        Me.RolesCheckedListBox.CheckOnClick = True
        Me.RolesCheckedListBox.Location = New System.Drawing.Point(130, 32)
        Me.RolesCheckedListBox.Name = "RolesCheckedListBox"
        Me.RolesCheckedListBox.Size = New System.Drawing.Size(300, 184)
        Me.RolesCheckedListBox.TabIndex = 4
        '
        'ControlSessionParticipant
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(PersonLabel)
        Me.Controls.Add(Me.PersonTextBox)
        Me.Controls.Add(RolesLabel)
        Me.Controls.Add(Me.RolesCheckedListBox)
        Me.Name = "ControlSessionParticipant"
        Me.Size = New System.Drawing.Size(938, 501)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PersonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RolesCheckedListBox As System.Windows.Forms.CheckedListBox

End Class
