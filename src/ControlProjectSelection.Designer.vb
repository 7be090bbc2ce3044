<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlProjectSelection
    Inherits System.Windows.Forms.UserControl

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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblNew = New System.Windows.Forms.Label()
        Me.lnkEmptyProject = New System.Windows.Forms.LinkLabel()
        Me.lnkProjectWizard = New System.Windows.Forms.LinkLabel()
        Me.lnkProjectTemplate = New System.Windows.Forms.LinkLabel()
        Me.lblOpen = New System.Windows.Forms.Label()
        Me.lnkOpenProject = New System.Windows.Forms.LinkLabel()
        Me.lblRecent = New System.Windows.Forms.Label()
        Me.lstRecentProjects = New System.Windows.Forms.ListBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblNew, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lnkEmptyProject, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lnkProjectWizard, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lnkProjectTemplate, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblOpen, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lnkOpenProject, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblRecent, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lstRecentProjects, 0, 7)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(12)
        Me.TableLayoutPanel1.RowCount = 8
        For row As Integer = 0 To 6
            Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Next
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblNew
        '
        Me.lblNew.AutoSize = True
        Me.lblNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblNew.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lblNew.Name = "lblNew"
        Me.lblNew.Text = "New"
        '
        'lnkEmptyProject
        '
        Me.lnkEmptyProject.AutoSize = True
        Me.lnkEmptyProject.Margin = New System.Windows.Forms.Padding(18, 3, 3, 3)
        Me.lnkEmptyProject.Name = "lnkEmptyProject"
        Me.lnkEmptyProject.TabIndex = 1
        Me.lnkEmptyProject.TabStop = True
        Me.lnkEmptyProject.Text = "Empty project"
        '
        'lnkProjectWizard
        '
        Me.lnkProjectWizard.AutoSize = True
        Me.lnkProjectWizard.Margin = New System.Windows.Forms.Padding(18, 3, 3, 3)
        Me.lnkProjectWizard.Name = "lnkProjectWizard"
        Me.lnkProjectWizard.TabIndex = 2
        Me.lnkProjectWizard.TabStop = True
        Me.lnkProjectWizard.Text = "Project wizard..."
        '
        'lnkProjectTemplate
        '
        Me.lnkProjectTemplate.AutoSize = True
        Me.lnkProjectTemplate.Margin = New System.Windows.Forms.Padding(18, 3, 3, 3)
        Me.lnkProjectTemplate.Name = "lnkProjectTemplate"
        Me.lnkProjectTemplate.TabIndex = 3
        Me.lnkProjectTemplate.TabStop = True
        Me.lnkProjectTemplate.Text = "Project from template..."
        '
        'lblOpen
        '
        Me.lblOpen.AutoSize = True
        Me.lblOpen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblOpen.Margin = New System.Windows.Forms.Padding(3, 12, 3, 6)
        Me.lblOpen.Name = "lblOpen"
        Me.lblOpen.Text = "Open"
        '
        'lnkOpenProject
        '
        Me.lnkOpenProject.AutoSize = True
        Me.lnkOpenProject.Margin = New System.Windows.Forms.Padding(18, 3, 3, 3)
        Me.lnkOpenProject.Name = "lnkOpenProject"
        Me.lnkOpenProject.TabIndex = 4
        Me.lnkOpenProject.TabStop = True
        Me.lnkOpenProject.Text = "Open project..."
        '
        'lblRecent
        '
        Me.lblRecent.AutoSize = True
        Me.lblRecent.Margin = New System.Windows.Forms.Padding(18, 9, 3, 3)
        Me.lblRecent.Name = "lblRecent"
        Me.lblRecent.Text = "Recent projects"
        '
        'lstRecentProjects
        '
        Me.lstRecentProjects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRecentProjects.IntegralHeight = False
        Me.lstRecentProjects.Margin = New System.Windows.Forms.Padding(18, 3, 3, 3)
        Me.lstRecentProjects.Name = "lstRecentProjects"
        Me.lstRecentProjects.TabIndex = 5
        '
        'ControlProjectSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ControlProjectSelection"
        Me.Size = New System.Drawing.Size(612, 424)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblNew As System.Windows.Forms.Label
    Friend WithEvents lnkEmptyProject As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkProjectWizard As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkProjectTemplate As System.Windows.Forms.LinkLabel
    Friend WithEvents lblOpen As System.Windows.Forms.Label
    Friend WithEvents lnkOpenProject As System.Windows.Forms.LinkLabel
    Friend WithEvents lblRecent As System.Windows.Forms.Label
    Friend WithEvents lstRecentProjects As System.Windows.Forms.ListBox
End Class
