<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlStudyGrid
    Inherits ControlDataViewGridEx

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Me.Enabled = False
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ControlStudyGrid))
        Me.timStart = New System.Windows.Forms.Timer(Me.components)
        Me.chkMaximise = New System.Windows.Forms.CheckBox()
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuPop = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPopCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPopColumnHeadingFormat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopCellFormat = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPopRecordUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopRecordDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPop.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'timStart
        '
        Me.timStart.Interval = 50
        '
        'chkMaximise
        '
        Me.chkMaximise.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkMaximise.AutoSize = True
        Me.chkMaximise.FlatAppearance.BorderSize = 0
        Me.chkMaximise.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ScrollBar
        Me.chkMaximise.ImageIndex = 0
        Me.chkMaximise.ImageList = Me.imgList
        Me.chkMaximise.Location = New System.Drawing.Point(0, 0)
        Me.chkMaximise.Margin = New System.Windows.Forms.Padding(0)
        Me.chkMaximise.Name = "chkMaximise"
        Me.chkMaximise.Size = New System.Drawing.Size(22, 22)
        Me.chkMaximise.TabIndex = 0
        Me.chkMaximise.UseVisualStyleBackColor = True
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Magenta
        Me.imgList.Images.SetKeyName(0, "CanvasScale.bmp")
        '
        'mnuPop
        '
        Me.mnuPop.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPopCut, Me.mnuPopCopy, Me.mnuPopPaste, Me.mnuPopDelete, Me.ToolStripSeparator1, Me.mnuPopRecordUp, Me.mnuPopRecordDown, Me.ToolStripSeparator2, Me.mnuPopColumnHeadingFormat, Me.mnuPopCellFormat})
        Me.mnuPop.Name = "ContextMenuStrip1"
        Me.mnuPop.Size = New System.Drawing.Size(250, 192)
        '
        'mnuPopCut
        '
        Me.mnuPopCut.Name = "mnuPopCut"
        Me.mnuPopCut.Size = New System.Drawing.Size(249, 22)
        Me.mnuPopCut.Text = "&Cut"
        '
        'mnuPopCopy
        '
        Me.mnuPopCopy.Name = "mnuPopCopy"
        Me.mnuPopCopy.Size = New System.Drawing.Size(249, 22)
        Me.mnuPopCopy.Text = "&Copy"
        '
        'mnuPopPaste
        '
        Me.mnuPopPaste.Name = "mnuPopPaste"
        Me.mnuPopPaste.Size = New System.Drawing.Size(249, 22)
        Me.mnuPopPaste.Text = "&Paste"
        '
        'mnuPopDelete
        '
        Me.mnuPopDelete.Name = "mnuPopDelete"
        Me.mnuPopDelete.Size = New System.Drawing.Size(249, 22)
        Me.mnuPopDelete.Text = "&Delete"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(246, 6)
        '
        'mnuPopColumnHeadingFormat
        '
        Me.mnuPopColumnHeadingFormat.Name = "mnuPopColumnHeadingFormat"
        Me.mnuPopColumnHeadingFormat.Size = New System.Drawing.Size(249, 22)
        Me.mnuPopColumnHeadingFormat.Text = "&Default Column Heading Format..."
        '
        'mnuPopCellFormat
        '
        Me.mnuPopCellFormat.Name = "mnuPopCellFormat"
        Me.mnuPopCellFormat.Size = New System.Drawing.Size(249, 22)
        Me.mnuPopCellFormat.Text = "&Default Cell Format..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(246, 6)
        '
        'mnuPopRecordUp
        '
        Me.mnuPopRecordUp.Name = "mnuPopRecordUp"
        Me.mnuPopRecordUp.Size = New System.Drawing.Size(249, 22)
        Me.mnuPopRecordUp.Text = "Record &Up"
        '
        'mnuPopRecordDown
        '
        Me.mnuPopRecordDown.Name = "mnuPopRecordDown"
        Me.mnuPopRecordDown.Size = New System.Drawing.Size(249, 22)
        Me.mnuPopRecordDown.Text = "Record &Down"
        '
        'ControlStudyGrid
        '
        Me.Controls.Add(Me.chkMaximise)
        Me.mnuPop.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents timStart As System.Windows.Forms.Timer
    Friend WithEvents chkMaximise As System.Windows.Forms.CheckBox
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents mnuPop As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPopCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPopColumnHeadingFormat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopCellFormat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopRecordUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopRecordDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
End Class
