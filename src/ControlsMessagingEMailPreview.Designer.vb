<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlsMessagingEMailPreview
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
        Me.tblSubjectBody = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSubject = New System.Windows.Forms.TextBox()
        Me.pnlPanel = New System.Windows.Forms.Panel()
        Me.webBrowser = New System.Windows.Forms.WebBrowser()
        Me.txtBody = New System.Windows.Forms.TextBox()
        Me.tblSubjectBody.SuspendLayout()
        Me.pnlPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'tblSubjectBody
        '
        Me.tblSubjectBody.ColumnCount = 1
        Me.tblSubjectBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblSubjectBody.Controls.Add(Me.Label2, 0, 0)
        Me.tblSubjectBody.Controls.Add(Me.Label3, 0, 2)
        Me.tblSubjectBody.Controls.Add(Me.txtSubject, 0, 1)
        Me.tblSubjectBody.Controls.Add(Me.pnlPanel, 0, 3)
        Me.tblSubjectBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblSubjectBody.Location = New System.Drawing.Point(0, 0)
        Me.tblSubjectBody.Name = "tblSubjectBody"
        Me.tblSubjectBody.RowCount = 4
        Me.tblSubjectBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSubjectBody.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblSubjectBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSubjectBody.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblSubjectBody.Size = New System.Drawing.Size(577, 387)
        Me.tblSubjectBody.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Subject:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 42)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Body:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSubject
        '
        Me.txtSubject.BackColor = System.Drawing.SystemColors.Window
        Me.txtSubject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSubject.Location = New System.Drawing.Point(3, 19)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.ReadOnly = True
        Me.txtSubject.Size = New System.Drawing.Size(571, 20)
        Me.txtSubject.TabIndex = 2
        '
        'pnlPanel
        '
        Me.pnlPanel.Controls.Add(Me.webBrowser)
        Me.pnlPanel.Controls.Add(Me.txtBody)
        Me.pnlPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPanel.Location = New System.Drawing.Point(3, 61)
        Me.pnlPanel.Name = "pnlPanel"
        Me.pnlPanel.Size = New System.Drawing.Size(571, 323)
        Me.pnlPanel.TabIndex = 3
        '
        'webBrowser
        '
        Me.webBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webBrowser.Location = New System.Drawing.Point(0, 0)
        Me.webBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webBrowser.Name = "webBrowser"
        Me.webBrowser.Size = New System.Drawing.Size(571, 323)
        Me.webBrowser.TabIndex = 5
        Me.webBrowser.Visible = False
        '
        'txtBody
        '
        Me.txtBody.BackColor = System.Drawing.SystemColors.Window
        Me.txtBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBody.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBody.Location = New System.Drawing.Point(0, 0)
        Me.txtBody.Multiline = True
        Me.txtBody.Name = "txtBody"
        Me.txtBody.ReadOnly = True
        Me.txtBody.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBody.Size = New System.Drawing.Size(571, 323)
        Me.txtBody.TabIndex = 4
        Me.txtBody.Visible = False
        '
        'ControlsMessagingEMailPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.tblSubjectBody)
        Me.Name = "ControlsMessagingEMailPreview"
        Me.Size = New System.Drawing.Size(577, 387)
        Me.tblSubjectBody.ResumeLayout(False)
        Me.tblSubjectBody.PerformLayout()
        Me.pnlPanel.ResumeLayout(False)
        Me.pnlPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tblSubjectBody As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents pnlPanel As System.Windows.Forms.Panel
    Friend WithEvents webBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents txtBody As System.Windows.Forms.TextBox
End Class
