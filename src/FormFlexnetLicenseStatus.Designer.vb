<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFlexnetLicenseStatus
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstStatus = New System.Windows.Forms.ListBox()
        Me.btnUsers = New System.Windows.Forms.Button()
        Me.btnLicenses = New System.Windows.Forms.Button()
        Me.btnCheckIn = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lstStatus
        '
        Me.lstStatus.IntegralHeight = False
        Me.lstStatus.Location = New System.Drawing.Point(12, 12)
        Me.lstStatus.Name = "lstStatus"
        Me.lstStatus.Size = New System.Drawing.Size(400, 160)
        Me.lstStatus.TabStop = False
        '
        'btnUsers
        '
        Me.btnUsers.Location = New System.Drawing.Point(12, 184)
        Me.btnUsers.Name = "btnUsers"
        Me.btnUsers.Size = New System.Drawing.Size(90, 23)
        Me.btnUsers.TabIndex = 0
        Me.btnUsers.Text = "&Users..."
        Me.btnUsers.UseVisualStyleBackColor = True
        '
        'btnLicenses
        '
        Me.btnLicenses.Location = New System.Drawing.Point(108, 184)
        Me.btnLicenses.Name = "btnLicenses"
        Me.btnLicenses.Size = New System.Drawing.Size(90, 23)
        Me.btnLicenses.TabIndex = 1
        Me.btnLicenses.Text = "&Licenses..."
        Me.btnLicenses.UseVisualStyleBackColor = True
        '
        'btnCheckIn
        '
        Me.btnCheckIn.Location = New System.Drawing.Point(204, 184)
        Me.btnCheckIn.Name = "btnCheckIn"
        Me.btnCheckIn.Size = New System.Drawing.Size(90, 23)
        Me.btnCheckIn.TabIndex = 2
        Me.btnCheckIn.Text = "Check &In"
        Me.btnCheckIn.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(322, 184)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(90, 23)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'FormFlexnetLicenseStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(424, 219)
        Me.Controls.Add(Me.lstStatus)
        Me.Controls.Add(Me.btnUsers)
        Me.Controls.Add(Me.btnLicenses)
        Me.Controls.Add(Me.btnCheckIn)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormFlexnetLicenseStatus"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "License Status"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstStatus As System.Windows.Forms.ListBox
    Friend WithEvents btnUsers As System.Windows.Forms.Button
    Friend WithEvents btnLicenses As System.Windows.Forms.Button
    Friend WithEvents btnCheckIn As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
