<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlImportSchema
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ControlImportSchema))
        Me.tvwSchema = New System.Windows.Forms.TreeView
        Me.imgTables = New System.Windows.Forms.ImageList(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tvwSchema
        '
        Me.tvwSchema.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwSchema.ImageIndex = 0
        Me.tvwSchema.ImageList = Me.imgTables
        Me.tvwSchema.Location = New System.Drawing.Point(3, 3)
        Me.tvwSchema.Name = "tvwSchema"
        Me.tvwSchema.SelectedImageIndex = 0
        Me.tvwSchema.Size = New System.Drawing.Size(541, 319)
        Me.tvwSchema.TabIndex = 1
        '
        'imgTables
        '
        Me.imgTables.ImageStream = CType(resources.GetObject("imgTables.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgTables.TransparentColor = System.Drawing.Color.Fuchsia
        Me.imgTables.Images.SetKeyName(0, "book_hardcvr.bmp")
        Me.imgTables.Images.SetKeyName(1, "ProtectForm.bmp")
        Me.imgTables.Images.SetKeyName(2, "Textbox.bmp")
        Me.imgTables.Images.SetKeyName(3, "Relationships.bmp")
        Me.imgTables.Images.SetKeyName(4, "AddTable.bmp")
        Me.imgTables.Images.SetKeyName(5, "PageNumber.bmp")
        Me.imgTables.Images.SetKeyName(6, "Calendar_schedule.bmp")
        Me.imgTables.Images.SetKeyName(7, "Boolean.bmp")
        Me.imgTables.Images.SetKeyName(8, "FloatNumber.bmp")
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.tvwSchema, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(547, 325)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'ControlImportSchema
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ControlImportSchema"
        Me.Size = New System.Drawing.Size(547, 325)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tvwSchema As System.Windows.Forms.TreeView
    Friend WithEvents imgTables As System.Windows.Forms.ImageList
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

End Class
