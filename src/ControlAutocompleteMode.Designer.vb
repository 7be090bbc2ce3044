<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlAutocompleteMode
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ControlAutocompleteMode))
        Me.tlsToolStrip = New System.Windows.Forms.ToolStrip()
        Me.tlsLabel = New System.Windows.Forms.ToolStripLabel()
        Me.tlsDropdownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnNone = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnStartsWith = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnWildcard = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlsToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlsToolStrip
        '
        Me.tlsToolStrip.BackColor = System.Drawing.SystemColors.Control
        Me.tlsToolStrip.CanOverflow = False
        Me.tlsToolStrip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlsToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlsToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsLabel, Me.tlsDropdownButton})
        Me.tlsToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.tlsToolStrip.Name = "tlsToolStrip"
        Me.tlsToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tlsToolStrip.Size = New System.Drawing.Size(138, 25)
        Me.tlsToolStrip.TabIndex = 9
        Me.tlsToolStrip.TabStop = True
        Me.tlsToolStrip.Text = "ToolStrip1"
        '
        'tlsLabel
        '
        Me.tlsLabel.Name = "tlsLabel"
        Me.tlsLabel.Size = New System.Drawing.Size(86, 22)
        Me.tlsLabel.Text = "Autocomplete:"
        '
        'tlsDropdownButton
        '
        Me.tlsDropdownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tlsDropdownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNone, Me.btnStartsWith, Me.btnWildcard})
        Me.tlsDropdownButton.Image = CType(resources.GetObject("tlsDropdownButton.Image"), System.Drawing.Image)
        Me.tlsDropdownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsDropdownButton.Name = "tlsDropdownButton"
        Me.tlsDropdownButton.Size = New System.Drawing.Size(49, 22)
        Me.tlsDropdownButton.Text = "None"
        '
        'btnNone
        '
        Me.btnNone.Name = "btnNone"
        Me.btnNone.Size = New System.Drawing.Size(129, 22)
        Me.btnNone.Text = "None"
        '
        'btnStartsWith
        '
        Me.btnStartsWith.Name = "btnStartsWith"
        Me.btnStartsWith.Size = New System.Drawing.Size(129, 22)
        Me.btnStartsWith.Text = "Starts with"
        '
        'btnWildcard
        '
        Me.btnWildcard.Name = "btnWildcard"
        Me.btnWildcard.Size = New System.Drawing.Size(129, 22)
        Me.btnWildcard.Text = "Wildcard"
        '
        'ControlAutocompleteMode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.DimGray
        Me.Controls.Add(Me.tlsToolStrip)
        Me.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.Name = "ControlAutocompleteMode"
        Me.Size = New System.Drawing.Size(138, 25)
        Me.tlsToolStrip.ResumeLayout(False)
        Me.tlsToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlsToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents tlsLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tlsDropdownButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btnNone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnStartsWith As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnWildcard As System.Windows.Forms.ToolStripMenuItem

End Class
