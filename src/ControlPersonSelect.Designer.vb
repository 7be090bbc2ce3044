<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlPersonSelect
    Inherits System.Windows.Forms.UserControl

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
        Me.btnSelectPerson = New System.Windows.Forms.Button()
        Me.txtPerson = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btnSelectPerson
        '
        Me.btnSelectPerson.AutoSize = True
        Me.btnSelectPerson.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnSelectPerson.Location = New System.Drawing.Point(306, 0)
        Me.btnSelectPerson.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSelectPerson.Name = "btnSelectPerson"
        Me.btnSelectPerson.Size = New System.Drawing.Size(56, 23)
        Me.btnSelectPerson.TabIndex = 10
        Me.btnSelectPerson.Text = "Select..."
        Me.btnSelectPerson.UseVisualStyleBackColor = True
        '
        'txtPerson
        '
        Me.txtPerson.Location = New System.Drawing.Point(0, 0)
        Me.txtPerson.Margin = New System.Windows.Forms.Padding(0)
        Me.txtPerson.Name = "txtPerson"
        Me.txtPerson.ReadOnly = True
        Me.txtPerson.Size = New System.Drawing.Size(300, 20)
        Me.txtPerson.TabIndex = 11
        '
        'ControlPersonSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.btnSelectPerson)
        Me.Controls.Add(Me.txtPerson)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ControlPersonSelect"
        Me.Size = New System.Drawing.Size(362, 23)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSelectPerson As System.Windows.Forms.Button
    Friend WithEvents txtPerson As System.Windows.Forms.TextBox

End Class
