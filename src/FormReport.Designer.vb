Imports Calbezo.Hazop.Reports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormReport
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormReport))
        Me.repDesigner = New Calbezo.Reporting.ReportDesigner
        Me.SuspendLayout()
        '
        'repDesigner
        '
        Me.repDesigner.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.repDesigner.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.repDesigner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.repDesigner.Location = New System.Drawing.Point(0, 0)
        Me.repDesigner.Name = "repDesigner"
        Me.repDesigner.OutlineSplitterDistance = 127
        Me.repDesigner.SaveSettings = True
        Me.repDesigner.SettingsKey = "FormDynamicReport.repDesigner"
        Me.repDesigner.ShowFileExit = False
        Me.repDesigner.Size = New System.Drawing.Size(734, 532)
        Me.repDesigner.TabIndex = 0
        '
        'FormReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(734, 532)
        Me.Controls.Add(Me.repDesigner)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Report"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.repDesigner.LoadComponentSettings()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents repDesigner As Calbezo.Reporting.ReportDesigner

End Class
