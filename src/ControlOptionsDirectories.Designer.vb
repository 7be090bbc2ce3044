<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlOptionsDirectories
    Inherits ControlBase

    'Component overrides dispose to clean up the component list.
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

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpDirectories = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.rdbDefault = New System.Windows.Forms.RadioButton()
        Me.rdbSeparateDirectories = New System.Windows.Forms.RadioButton()
        Me.tblSeparateDirectories = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtProjects = New Calbezo.Hazop.TextboxErr()
        Me.txtLibraries = New Calbezo.Hazop.TextboxErr()
        Me.txtTemplates = New Calbezo.Hazop.TextboxErr()
        Me.txtReports = New Calbezo.Hazop.TextboxErr()
        Me.txtMessaging = New Calbezo.Hazop.TextboxErr()
        Me.txtEnterpriseProjects = New Calbezo.Hazop.TextboxErr()
        Me.txtEnterpriseReports = New Calbezo.Hazop.TextboxErr()
        Me.btnSelectProjects = New System.Windows.Forms.Button()
        Me.btnSelectLibraries = New System.Windows.Forms.Button()
        Me.btnSelectTemplates = New System.Windows.Forms.Button()
        Me.btnSelectReports = New System.Windows.Forms.Button()
        Me.btnSelectMessaging = New System.Windows.Forms.Button()
        Me.btnSelectEnterpriseProjects = New System.Windows.Forms.Button()
        Me.btnSelectEnterpriseReports = New System.Windows.Forms.Button()
        Me.tblParentDirectory = New System.Windows.Forms.TableLayoutPanel()
        Me.txtParentDirectory = New Calbezo.Hazop.TextboxErr()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnSelectParentDirectory = New System.Windows.Forms.Button()
        Me.tblDefaultDirectory = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDefaultDirectory = New System.Windows.Forms.TextBox()
        Me.rdbParentDirectory = New System.Windows.Forms.RadioButton()
        Me.grpDirectories.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tblSeparateDirectories.SuspendLayout()
        Me.tblParentDirectory.SuspendLayout()
        Me.tblDefaultDirectory.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDirectories
        '
        Me.grpDirectories.AutoSize = True
        Me.grpDirectories.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpDirectories.Controls.Add(Me.TableLayoutPanel1)
        Me.grpDirectories.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpDirectories.Location = New System.Drawing.Point(0, 0)
        Me.grpDirectories.Name = "grpDirectories"
        Me.grpDirectories.Size = New System.Drawing.Size(706, 552)
        Me.grpDirectories.TabIndex = 0
        Me.grpDirectories.TabStop = False
        Me.grpDirectories.Text = "Directories"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.rdbDefault, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.rdbSeparateDirectories, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.tblSeparateDirectories, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.tblParentDirectory, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.tblDefaultDirectory, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.rdbParentDirectory, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(5, 5, 3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(700, 533)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'rdbDefault
        '
        Me.rdbDefault.AutoSize = True
        Me.rdbDefault.Location = New System.Drawing.Point(3, 3)
        Me.rdbDefault.Name = "rdbDefault"
        Me.rdbDefault.Size = New System.Drawing.Size(137, 17)
        Me.rdbDefault.TabIndex = 0
        Me.rdbDefault.TabStop = True
        Me.rdbDefault.Text = "Use the default location"
        Me.rdbDefault.UseVisualStyleBackColor = True
        '
        'rdbSeparateDirectories
        '
        Me.rdbSeparateDirectories.AutoSize = True
        Me.rdbSeparateDirectories.Location = New System.Drawing.Point(3, 144)
        Me.rdbSeparateDirectories.Name = "rdbSeparateDirectories"
        Me.rdbSeparateDirectories.Size = New System.Drawing.Size(139, 17)
        Me.rdbSeparateDirectories.TabIndex = 2
        Me.rdbSeparateDirectories.TabStop = True
        Me.rdbSeparateDirectories.Text = "Use separate directories"
        Me.rdbSeparateDirectories.UseVisualStyleBackColor = True
        '
        'tblSeparateDirectories
        '
        Me.tblSeparateDirectories.AutoSize = True
        Me.tblSeparateDirectories.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tblSeparateDirectories.ColumnCount = 4
        Me.tblSeparateDirectories.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblSeparateDirectories.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblSeparateDirectories.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tblSeparateDirectories.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblSeparateDirectories.Controls.Add(Me.Label3, 0, 0)
        Me.tblSeparateDirectories.Controls.Add(Me.Label4, 0, 1)
        Me.tblSeparateDirectories.Controls.Add(Me.Label5, 0, 2)
        Me.tblSeparateDirectories.Controls.Add(Me.Label6, 0, 3)
        Me.tblSeparateDirectories.Controls.Add(Me.Label7, 0, 4)
        Me.tblSeparateDirectories.Controls.Add(Me.Label8, 0, 5)
        Me.tblSeparateDirectories.Controls.Add(Me.Label10, 0, 6)
        Me.tblSeparateDirectories.Controls.Add(Me.txtProjects, 1, 0)
        Me.tblSeparateDirectories.Controls.Add(Me.txtLibraries, 1, 1)
        Me.tblSeparateDirectories.Controls.Add(Me.txtTemplates, 1, 2)
        Me.tblSeparateDirectories.Controls.Add(Me.txtReports, 1, 3)
        Me.tblSeparateDirectories.Controls.Add(Me.txtMessaging, 1, 4)
        Me.tblSeparateDirectories.Controls.Add(Me.txtEnterpriseProjects, 1, 5)
        Me.tblSeparateDirectories.Controls.Add(Me.txtEnterpriseReports, 1, 6)
        Me.tblSeparateDirectories.Controls.Add(Me.btnSelectProjects, 3, 0)
        Me.tblSeparateDirectories.Controls.Add(Me.btnSelectLibraries, 3, 1)
        Me.tblSeparateDirectories.Controls.Add(Me.btnSelectTemplates, 3, 2)
        Me.tblSeparateDirectories.Controls.Add(Me.btnSelectReports, 3, 3)
        Me.tblSeparateDirectories.Controls.Add(Me.btnSelectMessaging, 3, 4)
        Me.tblSeparateDirectories.Controls.Add(Me.btnSelectEnterpriseProjects, 3, 5)
        Me.tblSeparateDirectories.Controls.Add(Me.btnSelectEnterpriseReports, 3, 6)
        Me.tblSeparateDirectories.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblSeparateDirectories.Location = New System.Drawing.Point(10, 174)
        Me.tblSeparateDirectories.Margin = New System.Windows.Forms.Padding(10)
        Me.tblSeparateDirectories.Name = "tblSeparateDirectories"
        Me.tblSeparateDirectories.RowCount = 8
        Me.tblSeparateDirectories.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSeparateDirectories.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSeparateDirectories.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSeparateDirectories.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSeparateDirectories.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSeparateDirectories.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSeparateDirectories.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSeparateDirectories.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblSeparateDirectories.Size = New System.Drawing.Size(680, 349)
        Me.tblSeparateDirectories.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Location = New System.Drawing.Point(3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 29)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Projects:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Location = New System.Drawing.Point(3, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 29)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Libraries:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Location = New System.Drawing.Point(3, 58)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 29)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Templates:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Location = New System.Drawing.Point(3, 87)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(97, 29)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Reports:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Location = New System.Drawing.Point(3, 116)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 29)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Messaging:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Location = New System.Drawing.Point(3, 145)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 29)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Enterprise projects:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Location = New System.Drawing.Point(3, 174)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(97, 29)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "Enterprise reports:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtProjects
        '
        Me.txtProjects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtProjects.Location = New System.Drawing.Point(106, 3)
        Me.txtProjects.Name = "txtProjects"
        Me.txtProjects.ReadOnly = True
        Me.txtProjects.Size = New System.Drawing.Size(465, 20)
        Me.txtProjects.TabIndex = 0
        '
        'txtLibraries
        '
        Me.txtLibraries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLibraries.Location = New System.Drawing.Point(106, 32)
        Me.txtLibraries.Name = "txtLibraries"
        Me.txtLibraries.ReadOnly = True
        Me.txtLibraries.Size = New System.Drawing.Size(465, 20)
        Me.txtLibraries.TabIndex = 2
        '
        'txtTemplates
        '
        Me.txtTemplates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTemplates.Location = New System.Drawing.Point(106, 61)
        Me.txtTemplates.Name = "txtTemplates"
        Me.txtTemplates.ReadOnly = True
        Me.txtTemplates.Size = New System.Drawing.Size(465, 20)
        Me.txtTemplates.TabIndex = 4
        '
        'txtReports
        '
        Me.txtReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtReports.Location = New System.Drawing.Point(106, 90)
        Me.txtReports.Name = "txtReports"
        Me.txtReports.ReadOnly = True
        Me.txtReports.Size = New System.Drawing.Size(465, 20)
        Me.txtReports.TabIndex = 6
        '
        'txtMessaging
        '
        Me.txtMessaging.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMessaging.Location = New System.Drawing.Point(106, 119)
        Me.txtMessaging.Name = "txtMessaging"
        Me.txtMessaging.ReadOnly = True
        Me.txtMessaging.Size = New System.Drawing.Size(465, 20)
        Me.txtMessaging.TabIndex = 8
        '
        'txtEnterpriseProjects
        '
        Me.txtEnterpriseProjects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEnterpriseProjects.Location = New System.Drawing.Point(106, 148)
        Me.txtEnterpriseProjects.Name = "txtEnterpriseProjects"
        Me.txtEnterpriseProjects.ReadOnly = True
        Me.txtEnterpriseProjects.Size = New System.Drawing.Size(465, 20)
        Me.txtEnterpriseProjects.TabIndex = 10
        '
        'txtEnterpriseReports
        '
        Me.txtEnterpriseReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEnterpriseReports.Location = New System.Drawing.Point(106, 177)
        Me.txtEnterpriseReports.Name = "txtEnterpriseReports"
        Me.txtEnterpriseReports.ReadOnly = True
        Me.txtEnterpriseReports.Size = New System.Drawing.Size(465, 20)
        Me.txtEnterpriseReports.TabIndex = 12
        '
        'btnSelectProjects
        '
        Me.btnSelectProjects.Location = New System.Drawing.Point(602, 3)
        Me.btnSelectProjects.Name = "btnSelectProjects"
        Me.btnSelectProjects.Size = New System.Drawing.Size(75, 23)
        Me.btnSelectProjects.TabIndex = 1
        Me.btnSelectProjects.Text = "Select..."
        Me.btnSelectProjects.UseVisualStyleBackColor = True
        '
        'btnSelectLibraries
        '
        Me.btnSelectLibraries.Location = New System.Drawing.Point(602, 32)
        Me.btnSelectLibraries.Name = "btnSelectLibraries"
        Me.btnSelectLibraries.Size = New System.Drawing.Size(75, 23)
        Me.btnSelectLibraries.TabIndex = 3
        Me.btnSelectLibraries.Text = "Select..."
        Me.btnSelectLibraries.UseVisualStyleBackColor = True
        '
        'btnSelectTemplates
        '
        Me.btnSelectTemplates.Location = New System.Drawing.Point(602, 61)
        Me.btnSelectTemplates.Name = "btnSelectTemplates"
        Me.btnSelectTemplates.Size = New System.Drawing.Size(75, 23)
        Me.btnSelectTemplates.TabIndex = 5
        Me.btnSelectTemplates.Text = "Select..."
        Me.btnSelectTemplates.UseVisualStyleBackColor = True
        '
        'btnSelectReports
        '
        Me.btnSelectReports.Location = New System.Drawing.Point(602, 90)
        Me.btnSelectReports.Name = "btnSelectReports"
        Me.btnSelectReports.Size = New System.Drawing.Size(75, 23)
        Me.btnSelectReports.TabIndex = 7
        Me.btnSelectReports.Text = "Select..."
        Me.btnSelectReports.UseVisualStyleBackColor = True
        '
        'btnSelectMessaging
        '
        Me.btnSelectMessaging.Location = New System.Drawing.Point(602, 119)
        Me.btnSelectMessaging.Name = "btnSelectMessaging"
        Me.btnSelectMessaging.Size = New System.Drawing.Size(75, 23)
        Me.btnSelectMessaging.TabIndex = 9
        Me.btnSelectMessaging.Text = "Select..."
        Me.btnSelectMessaging.UseVisualStyleBackColor = True
        '
        'btnSelectEnterpriseProjects
        '
        Me.btnSelectEnterpriseProjects.Location = New System.Drawing.Point(602, 148)
        Me.btnSelectEnterpriseProjects.Name = "btnSelectEnterpriseProjects"
        Me.btnSelectEnterpriseProjects.Size = New System.Drawing.Size(75, 23)
        Me.btnSelectEnterpriseProjects.TabIndex = 11
        Me.btnSelectEnterpriseProjects.Text = "Select..."
        Me.btnSelectEnterpriseProjects.UseVisualStyleBackColor = True
        '
        'btnSelectEnterpriseReports
        '
        Me.btnSelectEnterpriseReports.Location = New System.Drawing.Point(602, 177)
        Me.btnSelectEnterpriseReports.Name = "btnSelectEnterpriseReports"
        Me.btnSelectEnterpriseReports.Size = New System.Drawing.Size(75, 23)
        Me.btnSelectEnterpriseReports.TabIndex = 13
        Me.btnSelectEnterpriseReports.Text = "Select..."
        Me.btnSelectEnterpriseReports.UseVisualStyleBackColor = True
        '
        'tblParentDirectory
        '
        Me.tblParentDirectory.ColumnCount = 4
        Me.tblParentDirectory.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblParentDirectory.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblParentDirectory.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tblParentDirectory.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblParentDirectory.Controls.Add(Me.txtParentDirectory, 1, 0)
        Me.tblParentDirectory.Controls.Add(Me.Label2, 0, 0)
        Me.tblParentDirectory.Controls.Add(Me.btnSelectParentDirectory, 3, 0)
        Me.tblParentDirectory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblParentDirectory.Location = New System.Drawing.Point(10, 102)
        Me.tblParentDirectory.Margin = New System.Windows.Forms.Padding(10)
        Me.tblParentDirectory.Name = "tblParentDirectory"
        Me.tblParentDirectory.RowCount = 1
        Me.tblParentDirectory.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblParentDirectory.Size = New System.Drawing.Size(680, 29)
        Me.tblParentDirectory.TabIndex = 4
        '
        'txtParentDirectory
        '
        Me.txtParentDirectory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtParentDirectory.Location = New System.Drawing.Point(61, 3)
        Me.txtParentDirectory.Name = "txtParentDirectory"
        Me.txtParentDirectory.ReadOnly = True
        Me.txtParentDirectory.Size = New System.Drawing.Size(510, 20)
        Me.txtParentDirectory.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 29)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Directory:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnSelectParentDirectory
        '
        Me.btnSelectParentDirectory.Location = New System.Drawing.Point(602, 3)
        Me.btnSelectParentDirectory.Name = "btnSelectParentDirectory"
        Me.btnSelectParentDirectory.Size = New System.Drawing.Size(75, 23)
        Me.btnSelectParentDirectory.TabIndex = 1
        Me.btnSelectParentDirectory.Text = "Select..."
        Me.btnSelectParentDirectory.UseVisualStyleBackColor = True
        '
        'tblDefaultDirectory
        '
        Me.tblDefaultDirectory.AutoSize = True
        Me.tblDefaultDirectory.ColumnCount = 2
        Me.tblDefaultDirectory.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblDefaultDirectory.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblDefaultDirectory.Controls.Add(Me.Label1, 0, 0)
        Me.tblDefaultDirectory.Controls.Add(Me.txtDefaultDirectory, 1, 0)
        Me.tblDefaultDirectory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblDefaultDirectory.Location = New System.Drawing.Point(10, 33)
        Me.tblDefaultDirectory.Margin = New System.Windows.Forms.Padding(10)
        Me.tblDefaultDirectory.Name = "tblDefaultDirectory"
        Me.tblDefaultDirectory.RowCount = 1
        Me.tblDefaultDirectory.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblDefaultDirectory.Size = New System.Drawing.Size(680, 26)
        Me.tblDefaultDirectory.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 26)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Directory:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDefaultDirectory
        '
        Me.txtDefaultDirectory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDefaultDirectory.Location = New System.Drawing.Point(61, 3)
        Me.txtDefaultDirectory.Name = "txtDefaultDirectory"
        Me.txtDefaultDirectory.ReadOnly = True
        Me.txtDefaultDirectory.Size = New System.Drawing.Size(616, 20)
        Me.txtDefaultDirectory.TabIndex = 1
        '
        'rdbParentDirectory
        '
        Me.rdbParentDirectory.AutoSize = True
        Me.rdbParentDirectory.Location = New System.Drawing.Point(3, 72)
        Me.rdbParentDirectory.Name = "rdbParentDirectory"
        Me.rdbParentDirectory.Size = New System.Drawing.Size(159, 17)
        Me.rdbParentDirectory.TabIndex = 1
        Me.rdbParentDirectory.TabStop = True
        Me.rdbParentDirectory.Text = "Use a single parent directory"
        Me.rdbParentDirectory.UseVisualStyleBackColor = True
        '
        'ControlOptionsDirectories
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpDirectories)
        Me.Name = "ControlOptionsDirectories"
        Me.Size = New System.Drawing.Size(706, 552)
        Me.grpDirectories.ResumeLayout(False)
        Me.grpDirectories.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.tblSeparateDirectories.ResumeLayout(False)
        Me.tblSeparateDirectories.PerformLayout()
        Me.tblParentDirectory.ResumeLayout(False)
        Me.tblParentDirectory.PerformLayout()
        Me.tblDefaultDirectory.ResumeLayout(False)
        Me.tblDefaultDirectory.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpDirectories As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents rdbDefault As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSeparateDirectories As System.Windows.Forms.RadioButton
    Friend WithEvents rdbParentDirectory As System.Windows.Forms.RadioButton
    Friend WithEvents tblSeparateDirectories As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tblParentDirectory As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSelectParentDirectory As System.Windows.Forms.Button
    Friend WithEvents tblDefaultDirectory As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDefaultDirectory As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtLibraries As Calbezo.Hazop.TextboxErr
    Friend WithEvents txtTemplates As Calbezo.Hazop.TextboxErr
    Friend WithEvents txtReports As Calbezo.Hazop.TextboxErr
    Friend WithEvents txtMessaging As Calbezo.Hazop.TextboxErr
    Friend WithEvents txtEnterpriseProjects As Calbezo.Hazop.TextboxErr
    Friend WithEvents txtEnterpriseReports As Calbezo.Hazop.TextboxErr
    Friend WithEvents btnSelectProjects As System.Windows.Forms.Button
    Friend WithEvents btnSelectLibraries As System.Windows.Forms.Button
    Friend WithEvents btnSelectTemplates As System.Windows.Forms.Button
    Friend WithEvents btnSelectReports As System.Windows.Forms.Button
    Friend WithEvents btnSelectMessaging As System.Windows.Forms.Button
    Friend WithEvents btnSelectEnterpriseProjects As System.Windows.Forms.Button
    Friend WithEvents btnSelectEnterpriseReports As System.Windows.Forms.Button
    Friend WithEvents txtParentDirectory As Calbezo.Hazop.TextboxErr
    Friend WithEvents txtProjects As Calbezo.Hazop.TextboxErr

End Class
