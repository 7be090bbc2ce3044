<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlSetupStudyNumberingModesDetail
    Inherits Calbezo.Hazop.ControlBase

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
		Dim label1 As System.Windows.Forms.Label
		Dim label2 As System.Windows.Forms.Label
		Dim useParameterGuideWordsLabel As System.Windows.Forms.Label
		Dim label3 As System.Windows.Forms.Label
		Me.rdbSafeguardNumberingDeviation = New System.Windows.Forms.RadioButton()
		Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
		Me.rdbSafeguardNumberingStudyRecord = New System.Windows.Forms.RadioButton()
		Me.rdbConsequenceNumberingStudyRecord = New System.Windows.Forms.RadioButton()
		Me.rdbConsequenceNumberingDeviation = New System.Windows.Forms.RadioButton()
		Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
		Me.rdbCauseNumberingStudyRecord = New System.Windows.Forms.RadioButton()
		Me.rdbCauseNumberingDeviation = New System.Windows.Forms.RadioButton()
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
		Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
		Me.rdbDeviationDetailNumberingStudyRecord = New System.Windows.Forms.RadioButton()
		Me.rdbDeviationDetailNumberingDeviation = New System.Windows.Forms.RadioButton()
		label1 = New System.Windows.Forms.Label()
		label2 = New System.Windows.Forms.Label()
		useParameterGuideWordsLabel = New System.Windows.Forms.Label()
		label3 = New System.Windows.Forms.Label()
		Me.TableLayoutPanel3.SuspendLayout()
		Me.TableLayoutPanel2.SuspendLayout()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.TableLayoutPanel4.SuspendLayout()
		Me.SuspendLayout()
		'
		'label1
		'
		label1.Location = New System.Drawing.Point(26, 138)
		label1.Name = "Label2"
		label1.Size = New System.Drawing.Size(197, 18)
		label1.TabIndex = 50
		label1.Text = "Safeguard numbering mode:"
		label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'label2
		'
		label2.Location = New System.Drawing.Point(26, 107)
		label2.Name = "Label1"
		label2.Size = New System.Drawing.Size(197, 18)
		label2.TabIndex = 49
		label2.Text = "Consequence numbering mode:"
		label2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'useParameterGuideWordsLabel
		'
		useParameterGuideWordsLabel.Location = New System.Drawing.Point(74, 76)
		useParameterGuideWordsLabel.Name = "UseParameterGuideWordsLabel"
		useParameterGuideWordsLabel.Size = New System.Drawing.Size(149, 18)
		useParameterGuideWordsLabel.TabIndex = 48
		useParameterGuideWordsLabel.Text = "Cause numbering mode:"
		useParameterGuideWordsLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'label3
		'
		label3.Location = New System.Drawing.Point(29, 45)
		label3.Name = "Label3"
		label3.Size = New System.Drawing.Size(194, 18)
		label3.TabIndex = 1
		label3.Text = "Deviation detail numbering mode:"
		label3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'rdbSafeguardNumberingDeviation
		'
		Me.rdbSafeguardNumberingDeviation.Location = New System.Drawing.Point(3, 3)
		Me.rdbSafeguardNumberingDeviation.Name = "rdbSafeguardNumberingDeviation"
		Me.rdbSafeguardNumberingDeviation.Size = New System.Drawing.Size(168, 24)
		Me.rdbSafeguardNumberingDeviation.TabIndex = 0
		Me.rdbSafeguardNumberingDeviation.Text = "By deviation"
		'
		'TableLayoutPanel3
		'
		Me.TableLayoutPanel3.AutoSize = True
		Me.TableLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel3.ColumnCount = 2
		Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
		Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
		Me.TableLayoutPanel3.Controls.Add(Me.rdbSafeguardNumberingStudyRecord, 1, 0)
		Me.TableLayoutPanel3.Controls.Add(Me.rdbSafeguardNumberingDeviation, 0, 0)
		Me.TableLayoutPanel3.Location = New System.Drawing.Point(226, 129)
		Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
		Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
		Me.TableLayoutPanel3.RowCount = 1
		Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50!))
		Me.TableLayoutPanel3.Size = New System.Drawing.Size(348, 30)
		Me.TableLayoutPanel3.TabIndex = 3
		'
		'rdbSafeguardNumberingStudyRecord
		'
		Me.rdbSafeguardNumberingStudyRecord.Location = New System.Drawing.Point(177, 3)
		Me.rdbSafeguardNumberingStudyRecord.Name = "rdbSafeguardNumberingStudyRecord"
		Me.rdbSafeguardNumberingStudyRecord.Size = New System.Drawing.Size(128, 24)
		Me.rdbSafeguardNumberingStudyRecord.TabIndex = 1
		Me.rdbSafeguardNumberingStudyRecord.Text = "By study record"
		'
		'rdbConsequenceNumberingStudyRecord
		'
		Me.rdbConsequenceNumberingStudyRecord.Location = New System.Drawing.Point(177, 3)
		Me.rdbConsequenceNumberingStudyRecord.Name = "rdbConsequenceNumberingStudyRecord"
		Me.rdbConsequenceNumberingStudyRecord.Size = New System.Drawing.Size(168, 24)
		Me.rdbConsequenceNumberingStudyRecord.TabIndex = 1
		Me.rdbConsequenceNumberingStudyRecord.Text = "By study record"
		'
		'rdbConsequenceNumberingDeviation
		'
		Me.rdbConsequenceNumberingDeviation.Location = New System.Drawing.Point(3, 3)
		Me.rdbConsequenceNumberingDeviation.Name = "rdbConsequenceNumberingDeviation"
		Me.rdbConsequenceNumberingDeviation.Size = New System.Drawing.Size(127, 24)
		Me.rdbConsequenceNumberingDeviation.TabIndex = 0
		Me.rdbConsequenceNumberingDeviation.Text = "By deviation"
		'
		'TableLayoutPanel2
		'
		Me.TableLayoutPanel2.AutoSize = True
		Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel2.ColumnCount = 2
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
		Me.TableLayoutPanel2.Controls.Add(Me.rdbConsequenceNumberingStudyRecord, 1, 0)
		Me.TableLayoutPanel2.Controls.Add(Me.rdbConsequenceNumberingDeviation, 0, 0)
		Me.TableLayoutPanel2.Location = New System.Drawing.Point(226, 98)
		Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
		Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
		Me.TableLayoutPanel2.RowCount = 1
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50!))
		Me.TableLayoutPanel2.Size = New System.Drawing.Size(348, 30)
		Me.TableLayoutPanel2.TabIndex = 2
		'
		'rdbCauseNumberingStudyRecord
		'
		Me.rdbCauseNumberingStudyRecord.Location = New System.Drawing.Point(177, 3)
		Me.rdbCauseNumberingStudyRecord.Name = "rdbCauseNumberingStudyRecord"
		Me.rdbCauseNumberingStudyRecord.Size = New System.Drawing.Size(168, 24)
		Me.rdbCauseNumberingStudyRecord.TabIndex = 1
		Me.rdbCauseNumberingStudyRecord.Text = "By study record"
		'
		'rdbCauseNumberingDeviation
		'
		Me.rdbCauseNumberingDeviation.Location = New System.Drawing.Point(3, 3)
		Me.rdbCauseNumberingDeviation.Name = "rdbCauseNumberingDeviation"
		Me.rdbCauseNumberingDeviation.Size = New System.Drawing.Size(127, 24)
		Me.rdbCauseNumberingDeviation.TabIndex = 0
		Me.rdbCauseNumberingDeviation.Text = "By deviation"
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.AutoSize = True
		Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel1.ColumnCount = 2
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
		Me.TableLayoutPanel1.Controls.Add(Me.rdbCauseNumberingStudyRecord, 1, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.rdbCauseNumberingDeviation, 0, 0)
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(226, 67)
		Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 1
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50!))
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(348, 30)
		Me.TableLayoutPanel1.TabIndex = 1
		'
		'TableLayoutPanel4
		'
		Me.TableLayoutPanel4.AutoSize = True
		Me.TableLayoutPanel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel4.ColumnCount = 2
		Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
		Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
		Me.TableLayoutPanel4.Controls.Add(Me.rdbDeviationDetailNumberingStudyRecord, 1, 0)
		Me.TableLayoutPanel4.Controls.Add(Me.rdbDeviationDetailNumberingDeviation, 0, 0)
		Me.TableLayoutPanel4.Location = New System.Drawing.Point(226, 36)
		Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
		Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
		Me.TableLayoutPanel4.RowCount = 1
		Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50!))
		Me.TableLayoutPanel4.Size = New System.Drawing.Size(348, 30)
		Me.TableLayoutPanel4.TabIndex = 0
		'
		'rdbDeviationDetailNumberingStudyRecord
		'
		Me.rdbDeviationDetailNumberingStudyRecord.Location = New System.Drawing.Point(177, 3)
		Me.rdbDeviationDetailNumberingStudyRecord.Name = "rdbDeviationDetailNumberingStudyRecord"
		Me.rdbDeviationDetailNumberingStudyRecord.Size = New System.Drawing.Size(168, 24)
		Me.rdbDeviationDetailNumberingStudyRecord.TabIndex = 1
		Me.rdbDeviationDetailNumberingStudyRecord.Text = "By study record"
		'
		'rdbDeviationDetailNumberingDeviation
		'
		Me.rdbDeviationDetailNumberingDeviation.Location = New System.Drawing.Point(3, 3)
		Me.rdbDeviationDetailNumberingDeviation.Name = "rdbDeviationDetailNumberingDeviation"
		Me.rdbDeviationDetailNumberingDeviation.Size = New System.Drawing.Size(127, 24)
		Me.rdbDeviationDetailNumberingDeviation.TabIndex = 1
		Me.rdbDeviationDetailNumberingDeviation.Text = "By deviation"
		'
		'ControlSetupStudyNumberingModesDetail
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.TableLayoutPanel4)
		Me.Controls.Add(label3)
		Me.Controls.Add(Me.TableLayoutPanel3)
		Me.Controls.Add(label1)
		Me.Controls.Add(label2)
		Me.Controls.Add(Me.TableLayoutPanel2)
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Controls.Add(useParameterGuideWordsLabel)
		Me.Name = "ControlSetupStudyNumberingModesDetail"
		Me.Size = New System.Drawing.Size(660, 472)
		Me.TableLayoutPanel3.ResumeLayout(False)
		Me.TableLayoutPanel2.ResumeLayout(False)
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.TableLayoutPanel4.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

End Sub
	  
	  Friend WithEvents rdbSafeguardNumberingDeviation As System.Windows.Forms.RadioButton
	  Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
	  Friend WithEvents rdbSafeguardNumberingStudyRecord As System.Windows.Forms.RadioButton
	  Friend WithEvents rdbConsequenceNumberingStudyRecord As System.Windows.Forms.RadioButton
	  Friend WithEvents rdbConsequenceNumberingDeviation As System.Windows.Forms.RadioButton
	  Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
	  Friend WithEvents rdbCauseNumberingStudyRecord As System.Windows.Forms.RadioButton
	  Friend WithEvents rdbCauseNumberingDeviation As System.Windows.Forms.RadioButton
	  Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
	  Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
	  Friend WithEvents rdbDeviationDetailNumberingStudyRecord As System.Windows.Forms.RadioButton
	  Friend WithEvents rdbDeviationDetailNumberingDeviation As System.Windows.Forms.RadioButton
  
End Class
