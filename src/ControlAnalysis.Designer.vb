<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlAnalysis
    Inherits Calbezo.Hazop.ControlBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tbcTab = New System.Windows.Forms.TabControl()
        Me.tbpCauses = New System.Windows.Forms.TabPage()
        Me.tbpConsequences = New System.Windows.Forms.TabPage()
        Me.tbpSafeguards = New System.Windows.Forms.TabPage()
        Me.tbpSummary = New System.Windows.Forms.TabPage()
        Me.ctlSummary = New Calbezo.Hazop.ControlAnalysisSummary()
        Me.tbpDeviationDetails = New System.Windows.Forms.TabPage()
        Me.tbcTab.SuspendLayout()
        Me.tbpSummary.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbcTab
        '
        Me.tbcTab.Controls.Add(Me.tbpDeviationDetails)
        Me.tbcTab.Controls.Add(Me.tbpCauses)
        Me.tbcTab.Controls.Add(Me.tbpConsequences)
        Me.tbcTab.Controls.Add(Me.tbpSafeguards)
        Me.tbcTab.Controls.Add(Me.tbpSummary)
        Me.tbcTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcTab.Location = New System.Drawing.Point(0, 5)
        Me.tbcTab.Name = "tbcTab"
        Me.tbcTab.SelectedIndex = 0
        Me.tbcTab.Size = New System.Drawing.Size(598, 370)
        Me.tbcTab.TabIndex = 0
        '
        'tbpCauses
        '
        Me.tbpCauses.Location = New System.Drawing.Point(4, 22)
        Me.tbpCauses.Name = "tbpCauses"
        Me.tbpCauses.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpCauses.Size = New System.Drawing.Size(590, 344)
        Me.tbpCauses.TabIndex = 0
        Me.tbpCauses.Text = "Causes"
        Me.tbpCauses.UseVisualStyleBackColor = True
        '
        'tbpConsequences
        '
        Me.tbpConsequences.Location = New System.Drawing.Point(4, 22)
        Me.tbpConsequences.Name = "tbpConsequences"
        Me.tbpConsequences.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpConsequences.Size = New System.Drawing.Size(590, 344)
        Me.tbpConsequences.TabIndex = 1
        Me.tbpConsequences.Text = "Consequences"
        Me.tbpConsequences.UseVisualStyleBackColor = True
        '
        'tbpSafeguards
        '
        Me.tbpSafeguards.Location = New System.Drawing.Point(4, 22)
        Me.tbpSafeguards.Name = "tbpSafeguards"
        Me.tbpSafeguards.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpSafeguards.Size = New System.Drawing.Size(590, 344)
        Me.tbpSafeguards.TabIndex = 2
        Me.tbpSafeguards.Text = "Safeguards"
        Me.tbpSafeguards.UseVisualStyleBackColor = True
        '
        'tbpSummary
        '
        Me.tbpSummary.Controls.Add(Me.ctlSummary)
        Me.tbpSummary.Location = New System.Drawing.Point(4, 22)
        Me.tbpSummary.Name = "tbpSummary"
        Me.tbpSummary.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpSummary.Size = New System.Drawing.Size(590, 344)
        Me.tbpSummary.TabIndex = 3
        Me.tbpSummary.Text = "Summary"
        Me.tbpSummary.UseVisualStyleBackColor = True
        '
        'ctlSummary
        '
        Me.ctlSummary.AutoScroll = True
        Me.ctlSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlSummary.IsModified = False
        Me.ctlSummary.IsValidData = False
        Me.ctlSummary.Location = New System.Drawing.Point(3, 3)
        Me.ctlSummary.Name = "ctlSummary"
        Me.ctlSummary.NodeName = Nothing
        Me.ctlSummary.Size = New System.Drawing.Size(584, 338)
        Me.ctlSummary.TabIndex = 0
        '
        'tbpDeviationDetails
        '
        Me.tbpDeviationDetails.Location = New System.Drawing.Point(4, 22)
        Me.tbpDeviationDetails.Name = "tbpDeviationDetails"
        Me.tbpDeviationDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpDeviationDetails.Size = New System.Drawing.Size(590, 344)
        Me.tbpDeviationDetails.TabIndex = 4
        Me.tbpDeviationDetails.Text = "Deviation Details"
        Me.tbpDeviationDetails.UseVisualStyleBackColor = True
        '
        'ControlAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tbcTab)
        Me.Name = "ControlAnalysis"
        Me.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Size = New System.Drawing.Size(598, 375)
        Me.tbcTab.ResumeLayout(False)
        Me.tbpSummary.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tbcTab As System.Windows.Forms.TabControl
    Friend WithEvents tbpCauses As System.Windows.Forms.TabPage
    Friend WithEvents tbpConsequences As System.Windows.Forms.TabPage
    Friend WithEvents tbpSafeguards As System.Windows.Forms.TabPage
    Friend WithEvents tbpSummary As System.Windows.Forms.TabPage
    Friend WithEvents ctlSummary As Calbezo.Hazop.ControlAnalysisSummary
    Friend WithEvents tbpDeviationDetails As System.Windows.Forms.TabPage

End Class
