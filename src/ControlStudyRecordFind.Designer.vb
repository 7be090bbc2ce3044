<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlStudyRecordFind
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ctlFindBar1 = New Calbezo.Hazop.ControlStudyRecordFindBar()
        Me.ctlFindBar2 = New Calbezo.Hazop.ControlStudyRecordFindBar()
        Me.ctlFindBar3 = New Calbezo.Hazop.ControlStudyRecordFindBar()
        Me.ctlFindBar4 = New Calbezo.Hazop.ControlStudyRecordFindBar()
        Me.lvwFind = New System.Windows.Forms.ListView()
        Me.colSession = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colItem = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colParameter = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colGuideWord = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDeviation = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ctlFindBar1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ctlFindBar2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ctlFindBar3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ctlFindBar4, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lvwFind, 0, 4)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(898, 275)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'ctlFindBar1
        '
        Me.ctlFindBar1.AndButtonChecked = False
        Me.ctlFindBar1.AndButtonVisible = True
        Me.ctlFindBar1.AutoSize = True
        Me.ctlFindBar1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ctlFindBar1.FindButtonVisible = True
        Me.ctlFindBar1.Location = New System.Drawing.Point(1, 1)
        Me.ctlFindBar1.Margin = New System.Windows.Forms.Padding(1)
        Me.ctlFindBar1.Name = "ctlFindBar1"
        Me.ctlFindBar1.Size = New System.Drawing.Size(539, 29)
        Me.ctlFindBar1.TabIndex = 0
        '
        'ctlFindBar2
        '
        Me.ctlFindBar2.AndButtonChecked = False
        Me.ctlFindBar2.AndButtonVisible = True
        Me.ctlFindBar2.AutoSize = True
        Me.ctlFindBar2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ctlFindBar2.FindButtonVisible = False
        Me.ctlFindBar2.Location = New System.Drawing.Point(1, 32)
        Me.ctlFindBar2.Margin = New System.Windows.Forms.Padding(1)
        Me.ctlFindBar2.Name = "ctlFindBar2"
        Me.ctlFindBar2.Size = New System.Drawing.Size(458, 29)
        Me.ctlFindBar2.TabIndex = 1
        Me.ctlFindBar2.Visible = False
        '
        'ctlFindBar3
        '
        Me.ctlFindBar3.AndButtonChecked = False
        Me.ctlFindBar3.AndButtonVisible = True
        Me.ctlFindBar3.AutoSize = True
        Me.ctlFindBar3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ctlFindBar3.FindButtonVisible = False
        Me.ctlFindBar3.Location = New System.Drawing.Point(1, 63)
        Me.ctlFindBar3.Margin = New System.Windows.Forms.Padding(1)
        Me.ctlFindBar3.Name = "ctlFindBar3"
        Me.ctlFindBar3.Size = New System.Drawing.Size(458, 29)
        Me.ctlFindBar3.TabIndex = 2
        Me.ctlFindBar3.Visible = False
        '
        'ctlFindBar4
        '
        Me.ctlFindBar4.AndButtonChecked = False
        Me.ctlFindBar4.AndButtonVisible = False
        Me.ctlFindBar4.AutoSize = True
        Me.ctlFindBar4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ctlFindBar4.FindButtonVisible = False
        Me.ctlFindBar4.Location = New System.Drawing.Point(1, 94)
        Me.ctlFindBar4.Margin = New System.Windows.Forms.Padding(1)
        Me.ctlFindBar4.Name = "ctlFindBar4"
        Me.ctlFindBar4.Size = New System.Drawing.Size(416, 27)
        Me.ctlFindBar4.TabIndex = 3
        Me.ctlFindBar4.Visible = False
        '
        'lvwFind
        '
        Me.lvwFind.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSession, Me.colItem, Me.colParameter, Me.colGuideWord, Me.colDeviation})
        Me.lvwFind.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwFind.FullRowSelect = True
        Me.lvwFind.HideSelection = False
        Me.lvwFind.Location = New System.Drawing.Point(3, 125)
        Me.lvwFind.Name = "lvwFind"
        Me.lvwFind.Size = New System.Drawing.Size(892, 147)
        Me.lvwFind.TabIndex = 4
        Me.lvwFind.UseCompatibleStateImageBehavior = False
        Me.lvwFind.View = System.Windows.Forms.View.Details
        '
        'colSession
        '
        Me.colSession.Text = "Session"
        Me.colSession.Width = 122
        '
        'colItem
        '
        Me.colItem.Text = "Node"
        Me.colItem.Width = 132
        '
        'colParameter
        '
        Me.colParameter.Text = "Parameter"
        Me.colParameter.Width = 120
        '
        'colGuideWord
        '
        Me.colGuideWord.Text = "Guide Word"
        Me.colGuideWord.Width = 106
        '
        'colDeviation
        '
        Me.colDeviation.Text = "Deviation"
        Me.colDeviation.Width = 131
        '
        'ControlStudyRecordFind
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ControlStudyRecordFind"
        Me.Size = New System.Drawing.Size(898, 275)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ctlFindBar1 As ControlStudyRecordFindBar
    Friend WithEvents ctlFindBar2 As ControlStudyRecordFindBar
    Friend WithEvents ctlFindBar3 As ControlStudyRecordFindBar
    Friend WithEvents ctlFindBar4 As ControlStudyRecordFindBar
    Friend WithEvents lvwFind As System.Windows.Forms.ListView
    Friend WithEvents colItem As System.Windows.Forms.ColumnHeader
    Friend WithEvents colParameter As System.Windows.Forms.ColumnHeader
    Friend WithEvents colGuideWord As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDeviation As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSession As System.Windows.Forms.ColumnHeader

End Class
