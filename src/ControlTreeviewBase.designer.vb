<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlTreeviewBase
    Inherits Calbezo.Hazop.ControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.popMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPopAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopAdd2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopSepAdd = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPopCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopSepExpand = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPopExpand = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopExpandAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopCollapse = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopCollapseAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.popMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'popMenu
        '
        Me.popMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPopAdd, Me.mnuPopAdd2, Me.mnuPopSepAdd, Me.mnuPopCut, Me.mnuPopCopy, Me.mnuPopPaste, Me.mnuPopDelete, Me.mnuPopSepExpand, Me.mnuPopExpand, Me.mnuPopExpandAll, Me.mnuPopCollapse, Me.mnuPopCollapseAll})
        Me.popMenu.Name = "popMenu"
        Me.popMenu.Size = New System.Drawing.Size(140, 236)
        '
        'mnuPopAdd
        '
        Me.mnuPopAdd.Name = "mnuPopAdd"
        Me.mnuPopAdd.Size = New System.Drawing.Size(152, 22)
        Me.mnuPopAdd.Text = "&Add "
        '
        'mnuPopAdd2
        '
        Me.mnuPopAdd2.Name = "mnuPopAdd2"
        Me.mnuPopAdd2.Size = New System.Drawing.Size(152, 22)
        Me.mnuPopAdd2.Text = "&Add2"
        '
        'mnuPopSepAdd
        '
        Me.mnuPopSepAdd.Name = "mnuPopSepAdd"
        Me.mnuPopSepAdd.Size = New System.Drawing.Size(149, 6)
        '
        'mnuPopCut
        '
        Me.mnuPopCut.Name = "mnuPopCut"
        Me.mnuPopCut.Size = New System.Drawing.Size(152, 22)
        Me.mnuPopCut.Text = "&Cut"
        '
        'mnuPopCopy
        '
        Me.mnuPopCopy.Name = "mnuPopCopy"
        Me.mnuPopCopy.Size = New System.Drawing.Size(152, 22)
        Me.mnuPopCopy.Text = "&Copy"
        '
        'mnuPopPaste
        '
        Me.mnuPopPaste.Name = "mnuPopPaste"
        Me.mnuPopPaste.Size = New System.Drawing.Size(152, 22)
        Me.mnuPopPaste.Text = "&Paste"
        '
        'mnuPopDelete
        '
        Me.mnuPopDelete.Name = "mnuPopDelete"
        Me.mnuPopDelete.Size = New System.Drawing.Size(152, 22)
        Me.mnuPopDelete.Text = "&Delete"
        '
        'mnuPopSepExpand
        '
        Me.mnuPopSepExpand.Name = "mnuPopSepExpand"
        Me.mnuPopSepExpand.Size = New System.Drawing.Size(136, 6)
        '
        'mnuPopExpand
        '
        Me.mnuPopExpand.Name = "mnuPopExpand"
        Me.mnuPopExpand.Size = New System.Drawing.Size(152, 22)
        Me.mnuPopExpand.Text = "&Expand"
        '
        'mnuPopExpandAll
        '
        Me.mnuPopExpandAll.Name = "mnuPopExpandAll"
        Me.mnuPopExpandAll.Size = New System.Drawing.Size(152, 22)
        Me.mnuPopExpandAll.Text = "Expand &All"
        '
        'mnuPopCollapse
        '
        Me.mnuPopCollapse.Name = "mnuPopCollapse"
        Me.mnuPopCollapse.Size = New System.Drawing.Size(152, 22)
        Me.mnuPopCollapse.Text = "&Collapse"
        '
        'mnuPopCollapseAll
        '
        Me.mnuPopCollapseAll.Name = "mnuPopCollapseAll"
        Me.mnuPopCollapseAll.Size = New System.Drawing.Size(152, 22)
        Me.mnuPopCollapseAll.Text = "C&ollapse All"
        '
        'ControlTreeviewBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "ControlTreeviewBase"
        Me.Size = New System.Drawing.Size(588, 467)
        Me.popMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents popMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPopExpandAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopCollapseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopExpand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopCollapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopAdd2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopSepAdd As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPopCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopSepExpand As System.Windows.Forms.ToolStripSeparator

End Class
