<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlDrawingViewer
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
        Me.lblNoPreview = New System.Windows.Forms.Label
        Me.pctPreviewStretch = New System.Windows.Forms.PictureBox
        Me.pctPreviewAuto = New System.Windows.Forms.PictureBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.btnView = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        CType(Me.pctPreviewStretch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctPreviewAuto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblNoPreview
        '
        Me.lblNoPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNoPreview.Location = New System.Drawing.Point(0, 0)
        Me.lblNoPreview.Name = "lblNoPreview"
        Me.lblNoPreview.Size = New System.Drawing.Size(88, 103)
        Me.lblNoPreview.TabIndex = 16
        Me.lblNoPreview.Text = "Preview error"
        Me.lblNoPreview.Visible = False
        '
        'pctPreviewStretch
        '
        Me.pctPreviewStretch.BackColor = System.Drawing.SystemColors.Control
        Me.pctPreviewStretch.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pctPreviewStretch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pctPreviewStretch.Location = New System.Drawing.Point(0, 0)
        Me.pctPreviewStretch.Name = "pctPreviewStretch"
        Me.pctPreviewStretch.Size = New System.Drawing.Size(88, 103)
        Me.pctPreviewStretch.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctPreviewStretch.TabIndex = 14
        Me.pctPreviewStretch.TabStop = False
        Me.pctPreviewStretch.Visible = False
        '
        'pctPreviewAuto
        '
        Me.pctPreviewAuto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pctPreviewAuto.Location = New System.Drawing.Point(0, 0)
        Me.pctPreviewAuto.Name = "pctPreviewAuto"
        Me.pctPreviewAuto.Size = New System.Drawing.Size(23, 23)
        Me.pctPreviewAuto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pctPreviewAuto.TabIndex = 13
        Me.pctPreviewAuto.TabStop = False
        Me.pctPreviewAuto.Visible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me.btnView, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(178, 109)
        Me.TableLayoutPanel1.TabIndex = 17
        '
        'btnView
        '
        Me.btnView.Location = New System.Drawing.Point(97, 3)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(78, 23)
        Me.btnView.TabIndex = 18
        Me.btnView.Text = "View..."
        Me.btnView.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.lblNoPreview)
        Me.Panel1.Controls.Add(Me.pctPreviewStretch)
        Me.Panel1.Controls.Add(Me.pctPreviewAuto)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(88, 103)
        Me.Panel1.TabIndex = 17
        '
        'ControlDrawingViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = False
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ControlDrawingViewer"
        Me.Size = New System.Drawing.Size(178, 109)
        CType(Me.pctPreviewStretch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctPreviewAuto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblNoPreview As System.Windows.Forms.Label
    Friend WithEvents pctPreviewStretch As System.Windows.Forms.PictureBox
    Friend WithEvents pctPreviewAuto As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnView As System.Windows.Forms.Button
End Class
