<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSelectTemplateData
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
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlControls = New System.Windows.Forms.Panel()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.chkRiskRanking = New System.Windows.Forms.CheckBox()
        Me.chkTasks = New System.Windows.Forms.CheckBox()
        Me.chkActions = New System.Windows.Forms.CheckBox()
        Me.chkSafeguards = New System.Windows.Forms.CheckBox()
        Me.chkCauses = New System.Windows.Forms.CheckBox()
        Me.chkConsequences = New System.Windows.Forms.CheckBox()
        Me.chkStudyRecords = New System.Windows.Forms.CheckBox()
        Me.chkNodes = New System.Windows.Forms.CheckBox()
        Me.chkDeviations = New System.Windows.Forms.CheckBox()
        Me.chkSessionPersonnel = New System.Windows.Forms.CheckBox()
        Me.chkDrawings = New System.Windows.Forms.CheckBox()
        Me.chkSessions = New System.Windows.Forms.CheckBox()
        Me.chkPersonnel = New System.Windows.Forms.CheckBox()
        Me.chkCompanies = New System.Windows.Forms.CheckBox()
        Me.chkSummary = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnOK, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(269, 287)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(162, 29)
        Me.TableLayoutPanel2.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(84, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(3, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlControls, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(434, 319)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'pnlControls
        '
        Me.pnlControls.Controls.Add(Me.btnSelectAll)
        Me.pnlControls.Controls.Add(Me.chkRiskRanking)
        Me.pnlControls.Controls.Add(Me.chkTasks)
        Me.pnlControls.Controls.Add(Me.chkActions)
        Me.pnlControls.Controls.Add(Me.chkSafeguards)
        Me.pnlControls.Controls.Add(Me.chkCauses)
        Me.pnlControls.Controls.Add(Me.chkConsequences)
        Me.pnlControls.Controls.Add(Me.chkStudyRecords)
        Me.pnlControls.Controls.Add(Me.chkNodes)
        Me.pnlControls.Controls.Add(Me.chkDeviations)
        Me.pnlControls.Controls.Add(Me.chkSessionPersonnel)
        Me.pnlControls.Controls.Add(Me.chkDrawings)
        Me.pnlControls.Controls.Add(Me.chkSessions)
        Me.pnlControls.Controls.Add(Me.chkPersonnel)
        Me.pnlControls.Controls.Add(Me.chkCompanies)
        Me.pnlControls.Controls.Add(Me.chkSummary)
        Me.pnlControls.Controls.Add(Me.Label1)
        Me.pnlControls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlControls.Location = New System.Drawing.Point(3, 3)
        Me.pnlControls.Name = "pnlControls"
        Me.pnlControls.Size = New System.Drawing.Size(428, 278)
        Me.pnlControls.TabIndex = 0
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Location = New System.Drawing.Point(49, 237)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(75, 23)
        Me.btnSelectAll.TabIndex = 15
        Me.btnSelectAll.Text = "Select All"
        Me.btnSelectAll.UseVisualStyleBackColor = True
        '
        'chkRiskRanking
        '
        Me.chkRiskRanking.AutoSize = True
        Me.chkRiskRanking.Location = New System.Drawing.Point(254, 41)
        Me.chkRiskRanking.Name = "chkRiskRanking"
        Me.chkRiskRanking.Size = New System.Drawing.Size(90, 17)
        Me.chkRiskRanking.TabIndex = 8
        Me.chkRiskRanking.Text = "Risk Ranking"
        Me.chkRiskRanking.UseVisualStyleBackColor = True
        '
        'chkTasks
        '
        Me.chkTasks.AutoSize = True
        Me.chkTasks.Location = New System.Drawing.Point(254, 179)
        Me.chkTasks.Name = "chkTasks"
        Me.chkTasks.Size = New System.Drawing.Size(55, 17)
        Me.chkTasks.TabIndex = 14
        Me.chkTasks.Text = "Tasks"
        Me.chkTasks.UseVisualStyleBackColor = True
        '
        'chkActions
        '
        Me.chkActions.AutoSize = True
        Me.chkActions.Location = New System.Drawing.Point(254, 156)
        Me.chkActions.Name = "chkActions"
        Me.chkActions.Size = New System.Drawing.Size(61, 17)
        Me.chkActions.TabIndex = 13
        Me.chkActions.Text = "Actions"
        Me.chkActions.UseVisualStyleBackColor = True
        '
        'chkSafeguards
        '
        Me.chkSafeguards.AutoSize = True
        Me.chkSafeguards.Location = New System.Drawing.Point(254, 133)
        Me.chkSafeguards.Name = "chkSafeguards"
        Me.chkSafeguards.Size = New System.Drawing.Size(80, 17)
        Me.chkSafeguards.TabIndex = 12
        Me.chkSafeguards.Text = "Safeguards"
        Me.chkSafeguards.UseVisualStyleBackColor = True
        '
        'chkCauses
        '
        Me.chkCauses.AutoSize = True
        Me.chkCauses.Location = New System.Drawing.Point(254, 110)
        Me.chkCauses.Name = "chkCauses"
        Me.chkCauses.Size = New System.Drawing.Size(61, 17)
        Me.chkCauses.TabIndex = 11
        Me.chkCauses.Text = "Causes"
        Me.chkCauses.UseVisualStyleBackColor = True
        '
        'chkConsequences
        '
        Me.chkConsequences.AutoSize = True
        Me.chkConsequences.Location = New System.Drawing.Point(254, 87)
        Me.chkConsequences.Name = "chkConsequences"
        Me.chkConsequences.Size = New System.Drawing.Size(97, 17)
        Me.chkConsequences.TabIndex = 10
        Me.chkConsequences.Text = "Consequences"
        Me.chkConsequences.UseVisualStyleBackColor = True
        '
        'chkStudyRecords
        '
        Me.chkStudyRecords.AutoSize = True
        Me.chkStudyRecords.Location = New System.Drawing.Point(254, 64)
        Me.chkStudyRecords.Name = "chkStudyRecords"
        Me.chkStudyRecords.Size = New System.Drawing.Size(96, 17)
        Me.chkStudyRecords.TabIndex = 9
        Me.chkStudyRecords.Text = "Study Records"
        Me.chkStudyRecords.UseVisualStyleBackColor = True
        '
        'chkNodes
        '
        Me.chkNodes.AutoSize = True
        Me.chkNodes.Location = New System.Drawing.Point(49, 202)
        Me.chkNodes.Name = "chkNodes"
        Me.chkNodes.Size = New System.Drawing.Size(57, 17)
        Me.chkNodes.TabIndex = 7
        Me.chkNodes.Text = "Nodes"
        Me.chkNodes.UseVisualStyleBackColor = True
        '
        'chkDeviations
        '
        Me.chkDeviations.AutoSize = True
        Me.chkDeviations.Location = New System.Drawing.Point(49, 179)
        Me.chkDeviations.Name = "chkDeviations"
        Me.chkDeviations.Size = New System.Drawing.Size(76, 17)
        Me.chkDeviations.TabIndex = 6
        Me.chkDeviations.Text = "Deviations"
        Me.chkDeviations.UseVisualStyleBackColor = True
        '
        'chkSessionPersonnel
        '
        Me.chkSessionPersonnel.AutoSize = True
        Me.chkSessionPersonnel.Location = New System.Drawing.Point(49, 133)
        Me.chkSessionPersonnel.Name = "chkSessionPersonnel"
        Me.chkSessionPersonnel.Size = New System.Drawing.Size(112, 17)
        Me.chkSessionPersonnel.TabIndex = 4
        Me.chkSessionPersonnel.Text = "Session personnel"
        Me.chkSessionPersonnel.UseVisualStyleBackColor = True
        '
        'chkDrawings
        '
        Me.chkDrawings.AutoSize = True
        Me.chkDrawings.Location = New System.Drawing.Point(49, 156)
        Me.chkDrawings.Name = "chkDrawings"
        Me.chkDrawings.Size = New System.Drawing.Size(70, 17)
        Me.chkDrawings.TabIndex = 5
        Me.chkDrawings.Text = "Drawings"
        Me.chkDrawings.UseVisualStyleBackColor = True
        '
        'chkSessions
        '
        Me.chkSessions.AutoSize = True
        Me.chkSessions.Location = New System.Drawing.Point(49, 110)
        Me.chkSessions.Name = "chkSessions"
        Me.chkSessions.Size = New System.Drawing.Size(68, 17)
        Me.chkSessions.TabIndex = 3
        Me.chkSessions.Text = "Sessions"
        Me.chkSessions.UseVisualStyleBackColor = True
        '
        'chkPersonnel
        '
        Me.chkPersonnel.AutoSize = True
        Me.chkPersonnel.Location = New System.Drawing.Point(49, 87)
        Me.chkPersonnel.Name = "chkPersonnel"
        Me.chkPersonnel.Size = New System.Drawing.Size(73, 17)
        Me.chkPersonnel.TabIndex = 2
        Me.chkPersonnel.Text = "Personnel"
        Me.chkPersonnel.UseVisualStyleBackColor = True
        '
        'chkCompanies
        '
        Me.chkCompanies.AutoSize = True
        Me.chkCompanies.Location = New System.Drawing.Point(49, 64)
        Me.chkCompanies.Name = "chkCompanies"
        Me.chkCompanies.Size = New System.Drawing.Size(78, 17)
        Me.chkCompanies.TabIndex = 1
        Me.chkCompanies.Text = "Companies"
        Me.chkCompanies.UseVisualStyleBackColor = True
        '
        'chkSummary
        '
        Me.chkSummary.AutoSize = True
        Me.chkSummary.Location = New System.Drawing.Point(49, 41)
        Me.chkSummary.Name = "chkSummary"
        Me.chkSummary.Size = New System.Drawing.Size(69, 17)
        Me.chkSummary.TabIndex = 0
        Me.chkSummary.Text = "Summary"
        Me.chkSummary.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(32, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(201, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Select the data to copy from the template"
        '
        'FormSelectTemplateData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 319)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSelectTemplateData"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Template Data"
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.pnlControls.ResumeLayout(False)
        Me.pnlControls.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlControls As System.Windows.Forms.Panel
    Friend WithEvents chkPersonnel As System.Windows.Forms.CheckBox
    Friend WithEvents chkCompanies As System.Windows.Forms.CheckBox
    Friend WithEvents chkSummary As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkDeviations As System.Windows.Forms.CheckBox
    Friend WithEvents chkSessionPersonnel As System.Windows.Forms.CheckBox
    Friend WithEvents chkSessions As System.Windows.Forms.CheckBox
    Friend WithEvents chkActions As System.Windows.Forms.CheckBox
    Friend WithEvents chkSafeguards As System.Windows.Forms.CheckBox
    Friend WithEvents chkCauses As System.Windows.Forms.CheckBox
    Friend WithEvents chkConsequences As System.Windows.Forms.CheckBox
    Friend WithEvents chkStudyRecords As System.Windows.Forms.CheckBox
    Friend WithEvents chkNodes As System.Windows.Forms.CheckBox
    Friend WithEvents chkTasks As System.Windows.Forms.CheckBox
    Friend WithEvents chkRiskRanking As System.Windows.Forms.CheckBox
    Friend WithEvents chkDrawings As System.Windows.Forms.CheckBox
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
End Class
