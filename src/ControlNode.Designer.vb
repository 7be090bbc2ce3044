<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlNode
    Inherits ControlBase

    Friend WithEvents tbcTab As System.Windows.Forms.TabControl
    Friend WithEvents tbpGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tbpParameters As System.Windows.Forms.TabPage
    Friend WithEvents ctlGeneral As ControlNodeGeneral
    Friend WithEvents ctlParameters As ControlNodeParameters

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tbcTab = New System.Windows.Forms.TabControl
        Me.tbpGeneral = New System.Windows.Forms.TabPage
        Me.ctlGeneral = New Calbezo.Hazop.ControlNodeGeneral
        Me.tbpParameters = New System.Windows.Forms.TabPage
        Me.ctlParameters = New Calbezo.Hazop.ControlNodeParameters
        Me.tbcTab.SuspendLayout()
        Me.tbpGeneral.SuspendLayout()
        Me.tbpParameters.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbcTab
        '
        Me.tbcTab.Controls.Add(Me.tbpGeneral)
        Me.tbcTab.Controls.Add(Me.tbpParameters)
        Me.tbcTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcTab.Location = New System.Drawing.Point(0, 0)
        Me.tbcTab.Name = "tbcTab"
        Me.tbcTab.SelectedIndex = 0
        Me.tbcTab.Size = New System.Drawing.Size(638, 524)
        Me.tbcTab.TabIndex = 0
        '
        'tbpGeneral
        '
        Me.tbpGeneral.AutoScroll = True
        Me.tbpGeneral.Controls.Add(Me.ctlGeneral)
        Me.tbpGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tbpGeneral.Name = "tbpGeneral"
        Me.tbpGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpGeneral.Size = New System.Drawing.Size(630, 498)
        Me.tbpGeneral.TabIndex = 0
        Me.tbpGeneral.Text = "General"
        Me.tbpGeneral.UseVisualStyleBackColor = True
        '
        'ctlGeneral
        '
        Me.ctlGeneral.AutoScroll = True
        Me.ctlGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlGeneral.IsModified = False
        Me.ctlGeneral.Location = New System.Drawing.Point(3, 3)
        Me.ctlGeneral.Name = "ctlGeneral"
        Me.ctlGeneral.NodeName = Nothing
        Me.ctlGeneral.Size = New System.Drawing.Size(624, 492)
        Me.ctlGeneral.TabIndex = 0
        '
        'tbpParameters
        '
        Me.tbpParameters.AutoScroll = True
        Me.tbpParameters.Controls.Add(Me.ctlParameters)
        Me.tbpParameters.Location = New System.Drawing.Point(4, 22)
        Me.tbpParameters.Name = "tbpParameters"
        Me.tbpParameters.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpParameters.Size = New System.Drawing.Size(630, 498)
        Me.tbpParameters.TabIndex = 1
        Me.tbpParameters.Text = "Parameters"
        Me.tbpParameters.UseVisualStyleBackColor = True
        '
        'ctlParameters
        '
        Me.ctlParameters.AutoScroll = True
        Me.ctlParameters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlParameters.IsModified = False
        Me.ctlParameters.Location = New System.Drawing.Point(3, 3)
        Me.ctlParameters.Name = "ctlParameters"
        Me.ctlParameters.NodeName = Nothing
        Me.ctlParameters.Size = New System.Drawing.Size(624, 492)
        Me.ctlParameters.TabIndex = 0
        '
        'ControlNode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tbcTab)
        Me.Name = "ControlNode"
        Me.Size = New System.Drawing.Size(638, 524)
        Me.tbcTab.ResumeLayout(False)
        Me.tbpGeneral.ResumeLayout(False)
        Me.tbpParameters.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
