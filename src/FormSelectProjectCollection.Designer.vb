<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSelectProjectCollection
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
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
        Me.lvwCauses = New System.Windows.Forms.ListView()
        Me.colName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SuspendLayout()
        '
        'lvwCauses
        '
        Me.lvwCauses.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName})
        Me.lvwCauses.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwCauses.FullRowSelect = True
        Me.lvwCauses.HideSelection = False
        Me.lvwCauses.Location = New System.Drawing.Point(0, 0)
        Me.lvwCauses.MultiSelect = False
        Me.lvwCauses.Name = "lvwCauses"
        Me.lvwCauses.Size = New System.Drawing.Size(263, 174)
        Me.lvwCauses.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvwCauses.TabIndex = 2
        Me.lvwCauses.TabStop = False
        Me.lvwCauses.UseCompatibleStateImageBehavior = False
        Me.lvwCauses.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Matching Causes"
        Me.colName.Width = 249
        '
        'FormSelectProjectCollection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(263, 174)
        Me.Controls.Add(Me.lvwCauses)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "FormSelectProjectCollection"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "FormCause"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvwCauses As System.Windows.Forms.ListView
	Friend WithEvents colName As System.Windows.Forms.ColumnHeader
End Class
