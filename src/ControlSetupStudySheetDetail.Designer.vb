<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlSetupStudySheetDetail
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
        Dim columnHeadingLabel As System.Windows.Forms.Label
        Dim visibleHeadingLabel As System.Windows.Forms.Label
        Dim alternateHeadingLabel As System.Windows.Forms.Label
        Dim reportLineSpacingLabel As System.Windows.Forms.Label
        Me.MainFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.ColumnsTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.ReportTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.ReportLineSpacingComboBox = New System.Windows.Forms.ComboBox()
        Me.DisplayActionNumbersCheckBox = New System.Windows.Forms.CheckBox()
        Me.DisplayDeviationDetailNumbersCheckBox = New System.Windows.Forms.CheckBox()
        Me.DisplayCauseNumbersCheckBox = New System.Windows.Forms.CheckBox()
        Me.DisplayConsequenceNumbersCheckBox = New System.Windows.Forms.CheckBox()
        Me.DisplaySafeguardNumbersCheckBox = New System.Windows.Forms.CheckBox()
        columnHeadingLabel = New System.Windows.Forms.Label()
        visibleHeadingLabel = New System.Windows.Forms.Label()
        alternateHeadingLabel = New System.Windows.Forms.Label()
        reportLineSpacingLabel = New System.Windows.Forms.Label()
        Me.MainFlowLayoutPanel.SuspendLayout()
        Me.ColumnsTableLayoutPanel.SuspendLayout()
        Me.ReportTableLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'columnHeadingLabel
        '
        columnHeadingLabel.AutoSize = True
        columnHeadingLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        columnHeadingLabel.Name = "columnHeadingLabel"
        columnHeadingLabel.Text = "Column"
        '
        'visibleHeadingLabel
        '
        visibleHeadingLabel.AutoSize = True
        visibleHeadingLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        visibleHeadingLabel.Name = "visibleHeadingLabel"
        visibleHeadingLabel.Text = "Visible"
        '
        'alternateHeadingLabel
        '
        alternateHeadingLabel.AutoSize = True
        alternateHeadingLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        alternateHeadingLabel.Name = "alternateHeadingLabel"
        alternateHeadingLabel.Text = "Alternate Heading"
        '
        'ColumnsTableLayoutPanel
        '
        Me.ColumnsTableLayoutPanel.AutoSize = True
        Me.ColumnsTableLayoutPanel.ColumnCount = 3
        Me.ColumnsTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.ColumnsTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ColumnsTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ColumnsTableLayoutPanel.Controls.Add(columnHeadingLabel, 0, 0)
        Me.ColumnsTableLayoutPanel.Controls.Add(visibleHeadingLabel, 1, 0)
        Me.ColumnsTableLayoutPanel.Controls.Add(alternateHeadingLabel, 2, 0)
        Me.ColumnsTableLayoutPanel.Margin = New System.Windows.Forms.Padding(20, 15, 3, 10)
        Me.ColumnsTableLayoutPanel.Name = "ColumnsTableLayoutPanel"
        Me.ColumnsTableLayoutPanel.RowCount = 1
        Me.ColumnsTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.ColumnsTableLayoutPanel.TabIndex = 0
        '
        'reportLineSpacingLabel
        '
        reportLineSpacingLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        reportLineSpacingLabel.AutoSize = True
        reportLineSpacingLabel.Name = "reportLineSpacingLabel"
        reportLineSpacingLabel.Text = "Report line spacing:"
        '
        'ReportLineSpacingComboBox
        '
        Me.ReportLineSpacingComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReportLineSpacingComboBox.Name = "ReportLineSpacingComboBox"
        Me.ReportLineSpacingComboBox.Size = New System.Drawing.Size(200, 21)
        Me.ReportLineSpacingComboBox.TabIndex = 1
        '
        'DisplayActionNumbersCheckBox
        '
        Me.DisplayActionNumbersCheckBox.AutoSize = True
        Me.DisplayActionNumbersCheckBox.Name = "DisplayActionNumbersCheckBox"
        Me.DisplayActionNumbersCheckBox.TabIndex = 2
        Me.DisplayActionNumbersCheckBox.Text = "Display action numbers in reports"
        '
        'DisplayDeviationDetailNumbersCheckBox
        '
        Me.DisplayDeviationDetailNumbersCheckBox.AutoSize = True
        Me.DisplayDeviationDetailNumbersCheckBox.Name = "DisplayDeviationDetailNumbersCheckBox"
        Me.DisplayDeviationDetailNumbersCheckBox.TabIndex = 3
        Me.DisplayDeviationDetailNumbersCheckBox.Text = "Display deviation detail numbers in reports"
        '
        'DisplayCauseNumbersCheckBox
        '
        Me.DisplayCauseNumbersCheckBox.AutoSize = True
        Me.DisplayCauseNumbersCheckBox.Name = "DisplayCauseNumbersCheckBox"
        Me.DisplayCauseNumbersCheckBox.TabIndex = 4
        Me.DisplayCauseNumbersCheckBox.Text = "Display cause numbers in reports"
        '
        'DisplayConsequenceNumbersCheckBox
        '
        Me.DisplayConsequenceNumbersCheckBox.AutoSize = True
        Me.DisplayConsequenceNumbersCheckBox.Name = "DisplayConsequenceNumbersCheckBox"
        Me.DisplayConsequenceNumbersCheckBox.TabIndex = 5
        Me.DisplayConsequenceNumbersCheckBox.Text = "Display consequence numbers in reports"
        '
        'DisplaySafeguardNumbersCheckBox
        '
        Me.DisplaySafeguardNumbersCheckBox.AutoSize = True
        Me.DisplaySafeguardNumbersCheckBox.Name = "DisplaySafeguardNumbersCheckBox"
        Me.DisplaySafeguardNumbersCheckBox.TabIndex = 6
        Me.DisplaySafeguardNumbersCheckBox.Text = "Display safeguard numbers in reports"
        '
        'ReportTableLayoutPanel
        '
        Me.ReportTableLayoutPanel.AutoSize = True
        Me.ReportTableLayoutPanel.ColumnCount = 2
        Me.ReportTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.ReportTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ReportTableLayoutPanel.Controls.Add(reportLineSpacingLabel, 0, 0)
        Me.ReportTableLayoutPanel.Controls.Add(Me.ReportLineSpacingComboBox, 1, 0)
        Me.ReportTableLayoutPanel.Controls.Add(Me.DisplayActionNumbersCheckBox, 1, 1)
        Me.ReportTableLayoutPanel.Controls.Add(Me.DisplayDeviationDetailNumbersCheckBox, 1, 2)
        Me.ReportTableLayoutPanel.Controls.Add(Me.DisplayCauseNumbersCheckBox, 1, 3)
        Me.ReportTableLayoutPanel.Controls.Add(Me.DisplayConsequenceNumbersCheckBox, 1, 4)
        Me.ReportTableLayoutPanel.Controls.Add(Me.DisplaySafeguardNumbersCheckBox, 1, 5)
        Me.ReportTableLayoutPanel.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.ReportTableLayoutPanel.Name = "ReportTableLayoutPanel"
        Me.ReportTableLayoutPanel.RowCount = 6
        Me.ReportTableLayoutPanel.TabIndex = 1
        '
        'MainFlowLayoutPanel
        '
        Me.MainFlowLayoutPanel.AutoScroll = True
        Me.MainFlowLayoutPanel.Controls.Add(Me.ColumnsTableLayoutPanel)
        Me.MainFlowLayoutPanel.Controls.Add(Me.ReportTableLayoutPanel)
        Me.MainFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainFlowLayoutPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.MainFlowLayoutPanel.Name = "MainFlowLayoutPanel"
        Me.MainFlowLayoutPanel.WrapContents = False
        '
        'ControlSetupStudySheetDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MainFlowLayoutPanel)
        Me.Name = "ControlSetupStudySheetDetail"
        Me.Size = New System.Drawing.Size(660, 472)
        Me.ColumnsTableLayoutPanel.ResumeLayout(False)
        Me.ColumnsTableLayoutPanel.PerformLayout()
        Me.ReportTableLayoutPanel.ResumeLayout(False)
        Me.ReportTableLayoutPanel.PerformLayout()
        Me.MainFlowLayoutPanel.ResumeLayout(False)
        Me.MainFlowLayoutPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MainFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ColumnsTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ReportTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ReportLineSpacingComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DisplayActionNumbersCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DisplayDeviationDetailNumbersCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DisplayCauseNumbersCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DisplayConsequenceNumbersCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DisplaySafeguardNumbersCheckBox As System.Windows.Forms.CheckBox

End Class
