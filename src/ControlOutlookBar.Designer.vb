<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlOutlookBar
    Inherits System.Windows.Forms.UserControl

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
        Me.imgImages = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlImages = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'imgImages
        '
        Me.imgImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgImages.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'pnlImages
        '
        Me.pnlImages.BackColor = System.Drawing.Color.Transparent
        Me.pnlImages.Location = New System.Drawing.Point(0, 0)
        Me.pnlImages.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlImages.Name = "pnlImages"
        Me.pnlImages.Size = New System.Drawing.Size(120, 300)
        Me.pnlImages.TabIndex = 0
        '
        'ControlOutlookBar
        '
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.pnlImages)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ControlOutlookBar"
        Me.Size = New System.Drawing.Size(120, 316)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imgImages As System.Windows.Forms.ImageList
    Friend WithEvents pnlImages As System.Windows.Forms.Panel

End Class
