Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.imgImages = New System.Windows.Forms.ImageList(Me._components)
        Me.wrkDatabase = New System.ComponentModel.BackgroundWorker
        Me.tscHazopMain = New System.Windows.Forms.ToolStripContainer
        Me.stbStatus = New System.Windows.Forms.StatusStrip
        Me.stbLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.tblHazopMain = New System.Windows.Forms.TableLayoutPanel
        Me.olbControl = New ControlOutlookBar
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.ctlWinControl = New Calbezo.Reporting.ControlWindowControl
        Me.pnlControls = New System.Windows.Forms.Panel
        Me.mnuHazopMain = New System.Windows.Forms.MenuStrip
        Me.mnuHazopFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopFileEnterprise = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopFileEnterpriseAdministration = New System.Windows.Forms.ToolStripMenuItem
        Me.sepHazopFileEnterpriseAdministration = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHazopFileEnterpriseCheckOutProject = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopFileEnterpriseCheckinProject = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopFileEnterpriseViewProject = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHazopFileEnterpriseOpenLocalProject = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopFileEnterpriseSaveLocalProject = New System.Windows.Forms.ToolStripMenuItem
        Me.sepEnterprise = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHazopFileNewProject = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopFileNewProjectFromTemplate = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopFileNewLibrary = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHazopFileProjectWizard = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHazopFileOpenProject = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopFileOpenLibrary = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopFileOpenTemplate = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHazopFileClose = New System.Windows.Forms.ToolStripMenuItem
        Me.sepHazop1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHazopFileSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopFileSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopFileSaveAsLibrary = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopFileSaveAsTemplate = New System.Windows.Forms.ToolStripMenuItem
        Me.sepHazop2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHazopFilePrint = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopFilePrintPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.sepHazop3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHazopFileReportDesigner = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHazopFileImport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopFileImportV2Project = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHazopFileRecentProjects = New System.Windows.Forms.ToolStripMenuItem
        Me.sepHazop4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHazopFileExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopEditAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopEditAdd2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopEditAddSep = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHazopEditUndo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopEditRedo = New System.Windows.Forms.ToolStripMenuItem
        Me.sepHazop6 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHazopEditCut = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopEditCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopEditPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopEditDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHazopEditRecordUp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopEditRecordDown = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopTools = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopToolsOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopToolsResetOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHazopToolsSpelling = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopToolsSpellingOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHazopToolsLicenseStatus = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopToolsLicenseConfiguration = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopHelpContents = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopHelpIndex = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazopHelpSearch = New System.Windows.Forms.ToolStripMenuItem
        Me.sepHazop11 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHazopHelpAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.tbrHazopStandard = New System.Windows.Forms.ToolStrip
        Me.tbrHazopFileNew = New System.Windows.Forms.ToolStripButton
        Me.tbrHazopFileOpen = New System.Windows.Forms.ToolStripButton
        Me.tbrHazopFileSave = New System.Windows.Forms.ToolStripButton
        Me.sepHazop16 = New System.Windows.Forms.ToolStripSeparator
        Me.tbrHazopFilePrintPreview = New System.Windows.Forms.ToolStripDropDownButton
        Me.tbrHazopFilePrint = New System.Windows.Forms.ToolStripDropDownButton
        Me.sepHazop9 = New System.Windows.Forms.ToolStripSeparator
        Me.tbrHazopEditCut = New System.Windows.Forms.ToolStripButton
        Me.tbrHazopEditCopy = New System.Windows.Forms.ToolStripButton
        Me.tbrHazopEditPaste = New System.Windows.Forms.ToolStripButton
        Me.tbrHazopEditDelete = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tbrHazopUndo = New System.Windows.Forms.ToolStripSplitButton
        Me.tbrHazopRedo = New System.Windows.Forms.ToolStripSplitButton
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.tbrHazopEnterpriseAdmininstration = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.tbrHazopEnterpriseCheckoutProject = New System.Windows.Forms.ToolStripButton
        Me.tbrHazopEnterpriseCheckinProject = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.tbrHazopEnterpriseOpenLocalProject = New System.Windows.Forms.ToolStripButton
        Me.tbrHazopEnterpriseSaveLocalProject = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.tbrHazopHelpContents = New System.Windows.Forms.ToolStripButton
        Me.timLicenseModified = New System.Windows.Forms.Timer(Me._components)
        Me.timStatusText = New System.Windows.Forms.Timer(Me._components)
        Me.timPasteCut = New System.Windows.Forms.Timer(Me._components)
        Me.imgTreeImages = New System.Windows.Forms.ImageList(Me._components)
        Me.timProjectWizard = New System.Windows.Forms.Timer(Me._components)
        Me.timBackup = New System.Windows.Forms.Timer(Me._components)
        Me.timLicenseServerDisconnect = New System.Windows.Forms.Timer(Me._components)
        Me.imgLargeTreeImages = New System.Windows.Forms.ImageList(Me._components)
        Me.tscHazopMain.BottomToolStripPanel.SuspendLayout()
        Me.tscHazopMain.ContentPanel.SuspendLayout()
        Me.tscHazopMain.TopToolStripPanel.SuspendLayout()
        Me.tscHazopMain.SuspendLayout()
        Me.stbStatus.SuspendLayout()
        Me.tblHazopMain.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.mnuHazopMain.SuspendLayout()
        Me.tbrHazopStandard.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgImages
        '
        Me.imgImages.ImageStream = CType(resources.GetObject("imgImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgImages.TransparentColor = System.Drawing.Color.White
        Me.imgImages.Images.SetKeyName(0, "setup.bmp")
        Me.imgImages.Images.SetKeyName(1, "messaging.bmp")
        Me.imgImages.Images.SetKeyName(2, "summary.bmp")
        Me.imgImages.Images.SetKeyName(3, "personnel.bmp")
        Me.imgImages.Images.SetKeyName(4, "sessions.bmp")
        Me.imgImages.Images.SetKeyName(5, "drawings.bmp")
        Me.imgImages.Images.SetKeyName(6, "deviations.bmp")
        Me.imgImages.Images.SetKeyName(7, "nodes.bmp")
        Me.imgImages.Images.SetKeyName(8, "risk.bmp")
        Me.imgImages.Images.SetKeyName(9, "study.bmp")
        Me.imgImages.Images.SetKeyName(10, "analysis.bmp")
        Me.imgImages.Images.SetKeyName(11, "actions.bmp")
        Me.imgImages.Images.SetKeyName(12, "Code_WebService.ico")
        '
        'tscHazopMain
        '
        '
        'tscHazopMain.BottomToolStripPanel
        '
        Me.tscHazopMain.BottomToolStripPanel.Controls.Add(Me.stbStatus)
        Me.tscHazopMain.BottomToolStripPanel.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'tscHazopMain.ContentPanel
        '
        Me.tscHazopMain.ContentPanel.AutoScroll = True
        Me.tscHazopMain.ContentPanel.BackColor = System.Drawing.SystemColors.Window
        Me.tscHazopMain.ContentPanel.Controls.Add(Me.tblHazopMain)
        Me.tscHazopMain.ContentPanel.Size = New System.Drawing.Size(800, 529)
        Me.tscHazopMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tscHazopMain.Location = New System.Drawing.Point(0, 0)
        Me.tscHazopMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tscHazopMain.Name = "tscHazopMain"
        Me.tscHazopMain.Size = New System.Drawing.Size(800, 600)
        Me.tscHazopMain.TabIndex = 0
        Me.tscHazopMain.Text = "ToolStripContainer1"
        '
        'tscHazopMain.TopToolStripPanel
        '
        Me.tscHazopMain.TopToolStripPanel.Controls.Add(Me.mnuHazopMain)
        Me.tscHazopMain.TopToolStripPanel.Controls.Add(Me.tbrHazopStandard)
        Me.tscHazopMain.TopToolStripPanel.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'stbStatus
        '
        Me.stbStatus.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.stbStatus.Dock = System.Windows.Forms.DockStyle.None
        Me.stbStatus.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.stbStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stbLabel})
        Me.stbStatus.Location = New System.Drawing.Point(0, 0)
        Me.stbStatus.Name = "stbStatus"
        Me.stbStatus.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.stbStatus.Size = New System.Drawing.Size(800, 22)
        Me.stbStatus.TabIndex = 0
        Me.stbStatus.Text = "StatusStrip1"
        '
        'stbLabel
        '
        Me.stbLabel.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.stbLabel.Name = "stbLabel"
        Me.stbLabel.Size = New System.Drawing.Size(785, 17)
        Me.stbLabel.Spring = True
        Me.stbLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tblHazopMain
        '
        Me.tblHazopMain.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tblHazopMain.ColumnCount = 2
        Me.tblHazopMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblHazopMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblHazopMain.Controls.Add(Me.olbControl, 0, 0)
        Me.tblHazopMain.Controls.Add(Me.pnlMain, 1, 0)
        Me.tblHazopMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblHazopMain.Location = New System.Drawing.Point(0, 0)
        Me.tblHazopMain.Name = "tblHazopMain"
        Me.tblHazopMain.RowCount = 1
        Me.tblHazopMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblHazopMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 529.0!))
        Me.tblHazopMain.Size = New System.Drawing.Size(800, 529)
        Me.tblHazopMain.TabIndex = 0
        '
        'olbControl
        '
        Me.olbControl.AutoScroll = True
        Me.olbControl.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.olbControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.olbControl.ImageMargin = New System.Windows.Forms.Padding(18, 3, 18, 3)
        Me.olbControl.ImagePadding = New System.Windows.Forms.Padding(6)
        Me.olbControl.Location = New System.Drawing.Point(0, 0)
        Me.olbControl.Margin = New System.Windows.Forms.Padding(0)
        Me.olbControl.Name = "olbControl"
        Me.olbControl.Padding = New System.Windows.Forms.Padding(5)
        Me.olbControl.SelectedIndex = -1
        Me.olbControl.Size = New System.Drawing.Size(110, 529)
        Me.olbControl.TabIndex = 0
        Me.olbControl.TextMargin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlMain.Controls.Add(Me.ctlWinControl)
        Me.pnlMain.Controls.Add(Me.pnlControls)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(113, 3)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(684, 523)
        Me.pnlMain.TabIndex = 3
        '
        'ctlWinControl
        '
        Me.ctlWinControl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlWinControl.AutoSize = True
        Me.ctlWinControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ctlWinControl.BackColor = System.Drawing.Color.Transparent
        Me.ctlWinControl.CloseVisible = False
        Me.ctlWinControl.Location = New System.Drawing.Point(570, 1)
        Me.ctlWinControl.Margin = New System.Windows.Forms.Padding(0)
        Me.ctlWinControl.Name = "ctlWinControl"
        Me.ctlWinControl.Size = New System.Drawing.Size(110, 23)
        Me.ctlWinControl.TabIndex = 2
        Me.ctlWinControl.WindowVisible = True
        '
        'pnlControls
        '
        Me.pnlControls.BackColor = System.Drawing.Color.Transparent
        Me.pnlControls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlControls.Location = New System.Drawing.Point(0, 0)
        Me.pnlControls.Name = "pnlControls"
        Me.pnlControls.Size = New System.Drawing.Size(684, 523)
        Me.pnlControls.TabIndex = 1
        '
        'mnuHazopMain
        '
        Me.mnuHazopMain.AllowItemReorder = True
        Me.mnuHazopMain.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.mnuHazopMain.Dock = System.Windows.Forms.DockStyle.None
        Me.mnuHazopMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHazopFile, Me.mnuHazopEdit, Me.mnuHazopTools, Me.mnuHazopHelp})
        Me.mnuHazopMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuHazopMain.Name = "mnuHazopMain"
        Me.mnuHazopMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.mnuHazopMain.Size = New System.Drawing.Size(800, 24)
        Me.mnuHazopMain.TabIndex = 0
        Me.mnuHazopMain.Text = "MenuStrip1"
        '
        'mnuHazopFile
        '
        Me.mnuHazopFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHazopFileEnterprise, Me.sepEnterprise, Me.mnuHazopFileNewProject, Me.mnuHazopFileNewProjectFromTemplate, Me.mnuHazopFileNewLibrary, Me.ToolStripSeparator14, Me.mnuHazopFileProjectWizard, Me.ToolStripSeparator3, Me.mnuHazopFileOpenProject, Me.mnuHazopFileOpenLibrary, Me.mnuHazopFileOpenTemplate, Me.ToolStripSeparator9, Me.mnuHazopFileClose, Me.sepHazop1, Me.mnuHazopFileSave, Me.mnuHazopFileSaveAs, Me.mnuHazopFileSaveAsLibrary, Me.mnuHazopFileSaveAsTemplate, Me.sepHazop2, Me.mnuHazopFilePrint, Me.mnuHazopFilePrintPreview, Me.sepHazop3, Me.mnuHazopFileReportDesigner, Me.ToolStripSeparator7, Me.mnuHazopFileImport, Me.mnuHazopFileImportV2Project, Me.ToolStripSeparator1, Me.mnuHazopFileRecentProjects, Me.sepHazop4, Me.mnuHazopFileExit})
        Me.mnuHazopFile.Name = "mnuHazopFile"
        Me.mnuHazopFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuHazopFile.Text = "&File"
        '
        'mnuHazopFileEnterprise
        '
        Me.mnuHazopFileEnterprise.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHazopFileEnterpriseAdministration, Me.sepHazopFileEnterpriseAdministration, Me.mnuHazopFileEnterpriseCheckOutProject, Me.mnuHazopFileEnterpriseCheckinProject, Me.mnuHazopFileEnterpriseViewProject, Me.ToolStripSeparator4, Me.mnuHazopFileEnterpriseOpenLocalProject, Me.mnuHazopFileEnterpriseSaveLocalProject})
        Me.mnuHazopFileEnterprise.Name = "mnuHazopFileEnterprise"
        Me.mnuHazopFileEnterprise.Size = New System.Drawing.Size(229, 22)
        Me.mnuHazopFileEnterprise.Text = "&Enterprise"
        '
        'mnuHazopFileEnterpriseAdministration
        '
        Me.mnuHazopFileEnterpriseAdministration.Name = "mnuHazopFileEnterpriseAdministration"
        Me.mnuHazopFileEnterpriseAdministration.Size = New System.Drawing.Size(183, 22)
        Me.mnuHazopFileEnterpriseAdministration.Text = "&Administration..."
        '
        'sepHazopFileEnterpriseAdministration
        '
        Me.sepHazopFileEnterpriseAdministration.Name = "sepHazopFileEnterpriseAdministration"
        Me.sepHazopFileEnterpriseAdministration.Size = New System.Drawing.Size(180, 6)
        '
        'mnuHazopFileEnterpriseCheckOutProject
        '
        Me.mnuHazopFileEnterpriseCheckOutProject.Name = "mnuHazopFileEnterpriseCheckOutProject"
        Me.mnuHazopFileEnterpriseCheckOutProject.Size = New System.Drawing.Size(183, 22)
        Me.mnuHazopFileEnterpriseCheckOutProject.Text = "&Checkout Project..."
        '
        'mnuHazopFileEnterpriseCheckinProject
        '
        Me.mnuHazopFileEnterpriseCheckinProject.Name = "mnuHazopFileEnterpriseCheckinProject"
        Me.mnuHazopFileEnterpriseCheckinProject.Size = New System.Drawing.Size(183, 22)
        Me.mnuHazopFileEnterpriseCheckinProject.Text = "&Check-in Project..."
        '
        'mnuHazopFileEnterpriseViewProject
        '
        Me.mnuHazopFileEnterpriseViewProject.Name = "mnuHazopFileEnterpriseViewProject"
        Me.mnuHazopFileEnterpriseViewProject.Size = New System.Drawing.Size(183, 22)
        Me.mnuHazopFileEnterpriseViewProject.Text = "&View Project..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(180, 6)
        '
        'mnuHazopFileEnterpriseOpenLocalProject
        '
        Me.mnuHazopFileEnterpriseOpenLocalProject.Name = "mnuHazopFileEnterpriseOpenLocalProject"
        Me.mnuHazopFileEnterpriseOpenLocalProject.Size = New System.Drawing.Size(183, 22)
        Me.mnuHazopFileEnterpriseOpenLocalProject.Text = "Open &Local Project..."
        '
        'mnuHazopFileEnterpriseSaveLocalProject
        '
        Me.mnuHazopFileEnterpriseSaveLocalProject.Name = "mnuHazopFileEnterpriseSaveLocalProject"
        Me.mnuHazopFileEnterpriseSaveLocalProject.Size = New System.Drawing.Size(183, 22)
        Me.mnuHazopFileEnterpriseSaveLocalProject.Text = "&Save Local Project"
        '
        'sepEnterprise
        '
        Me.sepEnterprise.Name = "sepEnterprise"
        Me.sepEnterprise.Size = New System.Drawing.Size(226, 6)
        '
        'mnuHazopFileNewProject
        '
        Me.mnuHazopFileNewProject.Image = CType(resources.GetObject("mnuHazopFileNewProject.Image"), System.Drawing.Image)
        Me.mnuHazopFileNewProject.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuHazopFileNewProject.Name = "mnuHazopFileNewProject"
        Me.mnuHazopFileNewProject.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuHazopFileNewProject.Size = New System.Drawing.Size(229, 22)
        Me.mnuHazopFileNewProject.Text = "&New Project"
        '
        'mnuHazopFileNewProjectFromTemplate
        '
        Me.mnuHazopFileNewProjectFromTemplate.Name = "mnuHazopFileNewProjectFromTemplate"
        Me.mnuHazopFileNewProjectFromTemplate.Size = New System.Drawing.Size(229, 22)
        Me.mnuHazopFileNewProjectFromTemplate.Text = "New Project from &Template..."
        '
        'mnuHazopFileNewLibrary
        '
        Me.mnuHazopFileNewLibrary.Name = "mnuHazopFileNewLibrary"
        Me.mnuHazopFileNewLibrary.Size = New System.Drawing.Size(229, 22)
        Me.mnuHazopFileNewLibrary.Text = "Ne&w Library"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(226, 6)
        '
        'mnuHazopFileProjectWizard
        '
        Me.mnuHazopFileProjectWizard.Name = "mnuHazopFileProjectWizard"
        Me.mnuHazopFileProjectWizard.Size = New System.Drawing.Size(229, 22)
        Me.mnuHazopFileProjectWizard.Text = "Project &Wizard..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(226, 6)
        '
        'mnuHazopFileOpenProject
        '
        Me.mnuHazopFileOpenProject.Image = CType(resources.GetObject("mnuHazopFileOpenProject.Image"), System.Drawing.Image)
        Me.mnuHazopFileOpenProject.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuHazopFileOpenProject.Name = "mnuHazopFileOpenProject"
        Me.mnuHazopFileOpenProject.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuHazopFileOpenProject.Size = New System.Drawing.Size(229, 22)
        Me.mnuHazopFileOpenProject.Text = "&Open Project..."
        Me.mnuHazopFileOpenProject.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'mnuHazopFileOpenLibrary
        '
        Me.mnuHazopFileOpenLibrary.Name = "mnuHazopFileOpenLibrary"
        Me.mnuHazopFileOpenLibrary.Size = New System.Drawing.Size(229, 22)
        Me.mnuHazopFileOpenLibrary.Text = "Open &Library..."
        '
        'mnuHazopFileOpenTemplate
        '
        Me.mnuHazopFileOpenTemplate.Name = "mnuHazopFileOpenTemplate"
        Me.mnuHazopFileOpenTemplate.Size = New System.Drawing.Size(229, 22)
        Me.mnuHazopFileOpenTemplate.Text = "Open &Template..."
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(226, 6)
        '
        'mnuHazopFileClose
        '
        Me.mnuHazopFileClose.Name = "mnuHazopFileClose"
        Me.mnuHazopFileClose.Size = New System.Drawing.Size(229, 22)
        Me.mnuHazopFileClose.Text = "&Close"
        '
        'sepHazop1
        '
        Me.sepHazop1.Name = "sepHazop1"
        Me.sepHazop1.Size = New System.Drawing.Size(226, 6)
        '
        'mnuHazopFileSave
        '
        Me.mnuHazopFileSave.Name = "mnuHazopFileSave"
        Me.mnuHazopFileSave.Size = New System.Drawing.Size(229, 22)
        Me.mnuHazopFileSave.Text = "&Save"
        '
        'mnuHazopFileSaveAs
        '
        Me.mnuHazopFileSaveAs.Name = "mnuHazopFileSaveAs"
        Me.mnuHazopFileSaveAs.Size = New System.Drawing.Size(229, 22)
        Me.mnuHazopFileSaveAs.Text = "Save &As"
        '
        'mnuHazopFileSaveAsLibrary
        '
        Me.mnuHazopFileSaveAsLibrary.Name = "mnuHazopFileSaveAsLibrary"
        Me.mnuHazopFileSaveAsLibrary.Size = New System.Drawing.Size(229, 22)
        Me.mnuHazopFileSaveAsLibrary.Text = "Save As &Library"
        '
        'mnuHazopFileSaveAsTemplate
        '
        Me.mnuHazopFileSaveAsTemplate.Name = "mnuHazopFileSaveAsTemplate"
        Me.mnuHazopFileSaveAsTemplate.Size = New System.Drawing.Size(229, 22)
        Me.mnuHazopFileSaveAsTemplate.Text = "Save As &Template"
        '
        'sepHazop2
        '
        Me.sepHazop2.Name = "sepHazop2"
        Me.sepHazop2.Size = New System.Drawing.Size(226, 6)
        '
        'mnuHazopFilePrint
        '
        Me.mnuHazopFilePrint.Image = CType(resources.GetObject("mnuHazopFilePrint.Image"), System.Drawing.Image)
        Me.mnuHazopFilePrint.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuHazopFilePrint.Name = "mnuHazopFilePrint"
        Me.mnuHazopFilePrint.Size = New System.Drawing.Size(229, 22)
        Me.mnuHazopFilePrint.Text = "&Print"
        '
        'mnuHazopFilePrintPreview
        '
        Me.mnuHazopFilePrintPreview.Image = CType(resources.GetObject("mnuHazopFilePrintPreview.Image"), System.Drawing.Image)
        Me.mnuHazopFilePrintPreview.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuHazopFilePrintPreview.Name = "mnuHazopFilePrintPreview"
        Me.mnuHazopFilePrintPreview.Size = New System.Drawing.Size(229, 22)
        Me.mnuHazopFilePrintPreview.Text = "Print Pre&view"
        '
        'sepHazop3
        '
        Me.sepHazop3.Name = "sepHazop3"
        Me.sepHazop3.Size = New System.Drawing.Size(226, 6)
        '
        'mnuHazopFileReportDesigner
        '
        Me.mnuHazopFileReportDesigner.Name = "mnuHazopFileReportDesigner"
        Me.mnuHazopFileReportDesigner.Size = New System.Drawing.Size(229, 22)
        Me.mnuHazopFileReportDesigner.Text = "Report &Designer"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(226, 6)
        '
        'mnuHazopFileImport
        '
        Me.mnuHazopFileImport.Name = "mnuHazopFileImport"
        Me.mnuHazopFileImport.Size = New System.Drawing.Size(229, 22)
        Me.mnuHazopFileImport.Text = "&Import..."
        '
        'mnuHazopFileImportV2Project
        '
        Me.mnuHazopFileImportV2Project.Name = "mnuHazopFileImportV2Project"
        Me.mnuHazopFileImportV2Project.Size = New System.Drawing.Size(229, 22)
        Me.mnuHazopFileImportV2Project.Text = "Import &Version 2 Project..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(226, 6)
        '
        'mnuHazopFileRecentProjects
        '
        Me.mnuHazopFileRecentProjects.Name = "mnuHazopFileRecentProjects"
        Me.mnuHazopFileRecentProjects.Size = New System.Drawing.Size(229, 22)
        Me.mnuHazopFileRecentProjects.Text = "Recent &Projects"
        '
        'sepHazop4
        '
        Me.sepHazop4.Name = "sepHazop4"
        Me.sepHazop4.Size = New System.Drawing.Size(226, 6)
        '
        'mnuHazopFileExit
        '
        Me.mnuHazopFileExit.Name = "mnuHazopFileExit"
        Me.mnuHazopFileExit.Size = New System.Drawing.Size(229, 22)
        Me.mnuHazopFileExit.Text = "E&xit"
        '
        'mnuHazopEdit
        '
        Me.mnuHazopEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHazopEditAdd, Me.mnuHazopEditAdd2, Me.mnuHazopEditAddSep, Me.mnuHazopEditUndo, Me.mnuHazopEditRedo, Me.sepHazop6, Me.mnuHazopEditCut, Me.mnuHazopEditCopy, Me.mnuHazopEditPaste, Me.mnuHazopEditDelete, Me.ToolStripSeparator8, Me.mnuHazopEditRecordUp, Me.mnuHazopEditRecordDown})
        Me.mnuHazopEdit.Name = "mnuHazopEdit"
        Me.mnuHazopEdit.Size = New System.Drawing.Size(39, 20)
        Me.mnuHazopEdit.Text = "&Edit"
        '
        'mnuHazopEditAdd
        '
        Me.mnuHazopEditAdd.Name = "mnuHazopEditAdd"
        Me.mnuHazopEditAdd.Size = New System.Drawing.Size(187, 22)
        Me.mnuHazopEditAdd.Text = "&Add"
        Me.mnuHazopEditAdd.Visible = False
        '
        'mnuHazopEditAdd2
        '
        Me.mnuHazopEditAdd2.Name = "mnuHazopEditAdd2"
        Me.mnuHazopEditAdd2.Size = New System.Drawing.Size(187, 22)
        Me.mnuHazopEditAdd2.Text = "&Add2"
        Me.mnuHazopEditAdd2.Visible = False
        '
        'mnuHazopEditAddSep
        '
        Me.mnuHazopEditAddSep.Name = "mnuHazopEditAddSep"
        Me.mnuHazopEditAddSep.Size = New System.Drawing.Size(184, 6)
        Me.mnuHazopEditAddSep.Visible = False
        '
        'mnuHazopEditUndo
        '
        Me.mnuHazopEditUndo.Name = "mnuHazopEditUndo"
        Me.mnuHazopEditUndo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.mnuHazopEditUndo.Size = New System.Drawing.Size(187, 22)
        Me.mnuHazopEditUndo.Text = "&Undo"
        '
        'mnuHazopEditRedo
        '
        Me.mnuHazopEditRedo.Name = "mnuHazopEditRedo"
        Me.mnuHazopEditRedo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.mnuHazopEditRedo.Size = New System.Drawing.Size(187, 22)
        Me.mnuHazopEditRedo.Text = "&Redo"
        '
        'sepHazop6
        '
        Me.sepHazop6.Name = "sepHazop6"
        Me.sepHazop6.Size = New System.Drawing.Size(184, 6)
        '
        'mnuHazopEditCut
        '
        Me.mnuHazopEditCut.Image = CType(resources.GetObject("mnuHazopEditCut.Image"), System.Drawing.Image)
        Me.mnuHazopEditCut.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuHazopEditCut.Name = "mnuHazopEditCut"
        Me.mnuHazopEditCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuHazopEditCut.Size = New System.Drawing.Size(187, 22)
        Me.mnuHazopEditCut.Text = "Cu&t"
        '
        'mnuHazopEditCopy
        '
        Me.mnuHazopEditCopy.Image = CType(resources.GetObject("mnuHazopEditCopy.Image"), System.Drawing.Image)
        Me.mnuHazopEditCopy.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuHazopEditCopy.Name = "mnuHazopEditCopy"
        Me.mnuHazopEditCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuHazopEditCopy.Size = New System.Drawing.Size(187, 22)
        Me.mnuHazopEditCopy.Text = "&Copy"
        '
        'mnuHazopEditPaste
        '
        Me.mnuHazopEditPaste.Image = CType(resources.GetObject("mnuHazopEditPaste.Image"), System.Drawing.Image)
        Me.mnuHazopEditPaste.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuHazopEditPaste.Name = "mnuHazopEditPaste"
        Me.mnuHazopEditPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.mnuHazopEditPaste.Size = New System.Drawing.Size(187, 22)
        Me.mnuHazopEditPaste.Text = "&Paste"
        '
        'mnuHazopEditDelete
        '
        Me.mnuHazopEditDelete.Image = CType(resources.GetObject("mnuHazopEditDelete.Image"), System.Drawing.Image)
        Me.mnuHazopEditDelete.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuHazopEditDelete.Name = "mnuHazopEditDelete"
        Me.mnuHazopEditDelete.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.mnuHazopEditDelete.Size = New System.Drawing.Size(187, 22)
        Me.mnuHazopEditDelete.Text = "&Delete"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(184, 6)
        '
        'mnuHazopEditRecordUp
        '
        Me.mnuHazopEditRecordUp.Name = "mnuHazopEditRecordUp"
        Me.mnuHazopEditRecordUp.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.mnuHazopEditRecordUp.Size = New System.Drawing.Size(187, 22)
        Me.mnuHazopEditRecordUp.Text = "Record U&p"
        '
        'mnuHazopEditRecordDown
        '
        Me.mnuHazopEditRecordDown.Name = "mnuHazopEditRecordDown"
        Me.mnuHazopEditRecordDown.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.mnuHazopEditRecordDown.Size = New System.Drawing.Size(187, 22)
        Me.mnuHazopEditRecordDown.Text = "Record Do&wn"
        '
        'mnuHazopTools
        '
        Me.mnuHazopTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHazopToolsOptions, Me.mnuHazopToolsResetOptions, Me.ToolStripSeparator2, Me.mnuHazopToolsSpelling, Me.mnuHazopToolsSpellingOptions, Me.ToolStripSeparator6, Me.mnuHazopToolsLicenseStatus, Me.mnuHazopToolsLicenseConfiguration})
        Me.mnuHazopTools.Name = "mnuHazopTools"
        Me.mnuHazopTools.Size = New System.Drawing.Size(48, 20)
        Me.mnuHazopTools.Text = "&Tools"
        '
        'mnuHazopToolsOptions
        '
        Me.mnuHazopToolsOptions.Name = "mnuHazopToolsOptions"
        Me.mnuHazopToolsOptions.Size = New System.Drawing.Size(199, 22)
        Me.mnuHazopToolsOptions.Text = "&Options..."
        '
        'mnuHazopToolsResetOptions
        '
        Me.mnuHazopToolsResetOptions.Name = "mnuHazopToolsResetOptions"
        Me.mnuHazopToolsResetOptions.Size = New System.Drawing.Size(199, 22)
        Me.mnuHazopToolsResetOptions.Text = "&Reset Options"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(196, 6)
        '
        'mnuHazopToolsSpelling
        '
        Me.mnuHazopToolsSpelling.Image = CType(resources.GetObject("mnuHazopToolsSpelling.Image"), System.Drawing.Image)
        Me.mnuHazopToolsSpelling.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuHazopToolsSpelling.Name = "mnuHazopToolsSpelling"
        Me.mnuHazopToolsSpelling.Size = New System.Drawing.Size(199, 22)
        Me.mnuHazopToolsSpelling.Text = "&Spelling"
        '
        'mnuHazopToolsSpellingOptions
        '
        Me.mnuHazopToolsSpellingOptions.Name = "mnuHazopToolsSpellingOptions"
        Me.mnuHazopToolsSpellingOptions.Size = New System.Drawing.Size(199, 22)
        Me.mnuHazopToolsSpellingOptions.Text = "Spelling &Options"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(196, 6)
        '
        'mnuHazopToolsLicenseStatus
        '
        Me.mnuHazopToolsLicenseStatus.Name = "mnuHazopToolsLicenseStatus"
        Me.mnuHazopToolsLicenseStatus.Size = New System.Drawing.Size(199, 22)
        Me.mnuHazopToolsLicenseStatus.Text = "License &Status..."
        '
        'mnuHazopToolsLicenseConfiguration
        '
        Me.mnuHazopToolsLicenseConfiguration.Name = "mnuHazopToolsLicenseConfiguration"
        Me.mnuHazopToolsLicenseConfiguration.Size = New System.Drawing.Size(199, 22)
        Me.mnuHazopToolsLicenseConfiguration.Text = "&License Configuration..."
        '
        'mnuHazopHelp
        '
        Me.mnuHazopHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHazopHelpContents, Me.mnuHazopHelpIndex, Me.mnuHazopHelpSearch, Me.sepHazop11, Me.mnuHazopHelpAbout})
        Me.mnuHazopHelp.Name = "mnuHazopHelp"
        Me.mnuHazopHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHazopHelp.Text = "&Help"
        '
        'mnuHazopHelpContents
        '
        Me.mnuHazopHelpContents.Image = CType(resources.GetObject("mnuHazopHelpContents.Image"), System.Drawing.Image)
        Me.mnuHazopHelpContents.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuHazopHelpContents.Name = "mnuHazopHelpContents"
        Me.mnuHazopHelpContents.Size = New System.Drawing.Size(152, 22)
        Me.mnuHazopHelpContents.Text = "&Contents"
        '
        'mnuHazopHelpIndex
        '
        Me.mnuHazopHelpIndex.Name = "mnuHazopHelpIndex"
        Me.mnuHazopHelpIndex.Size = New System.Drawing.Size(152, 22)
        Me.mnuHazopHelpIndex.Text = "&Index"
        '
        'mnuHazopHelpSearch
        '
        Me.mnuHazopHelpSearch.Name = "mnuHazopHelpSearch"
        Me.mnuHazopHelpSearch.Size = New System.Drawing.Size(152, 22)
        Me.mnuHazopHelpSearch.Text = "&Search"
        '
        'sepHazop11
        '
        Me.sepHazop11.Name = "sepHazop11"
        Me.sepHazop11.Size = New System.Drawing.Size(149, 6)
        '
        'mnuHazopHelpAbout
        '
        Me.mnuHazopHelpAbout.Name = "mnuHazopHelpAbout"
        Me.mnuHazopHelpAbout.Size = New System.Drawing.Size(152, 22)
        Me.mnuHazopHelpAbout.Text = "&About..."
        '
        'tbrHazopStandard
        '
        Me.tbrHazopStandard.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbrHazopStandard.Dock = System.Windows.Forms.DockStyle.None
        Me.tbrHazopStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbrHazopFileNew, Me.tbrHazopFileOpen, Me.tbrHazopFileSave, Me.sepHazop16, Me.tbrHazopFilePrintPreview, Me.tbrHazopFilePrint, Me.sepHazop9, Me.tbrHazopEditCut, Me.tbrHazopEditCopy, Me.tbrHazopEditPaste, Me.tbrHazopEditDelete, Me.ToolStripSeparator5, Me.tbrHazopUndo, Me.tbrHazopRedo, Me.ToolStripSeparator10, Me.tbrHazopEnterpriseAdmininstration, Me.ToolStripSeparator11, Me.tbrHazopEnterpriseCheckoutProject, Me.tbrHazopEnterpriseCheckinProject, Me.ToolStripSeparator13, Me.tbrHazopEnterpriseOpenLocalProject, Me.tbrHazopEnterpriseSaveLocalProject, Me.ToolStripSeparator12, Me.tbrHazopHelpContents})
        Me.tbrHazopStandard.Location = New System.Drawing.Point(0, 24)
        Me.tbrHazopStandard.Name = "tbrHazopStandard"
        Me.tbrHazopStandard.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tbrHazopStandard.Size = New System.Drawing.Size(800, 25)
        Me.tbrHazopStandard.Stretch = True
        Me.tbrHazopStandard.TabIndex = 1
        '
        'tbrHazopFileNew
        '
        Me.tbrHazopFileNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrHazopFileNew.Image = CType(resources.GetObject("tbrHazopFileNew.Image"), System.Drawing.Image)
        Me.tbrHazopFileNew.ImageTransparentColor = System.Drawing.Color.Black
        Me.tbrHazopFileNew.Name = "tbrHazopFileNew"
        Me.tbrHazopFileNew.Size = New System.Drawing.Size(23, 22)
        Me.tbrHazopFileNew.Text = "New"
        '
        'tbrHazopFileOpen
        '
        Me.tbrHazopFileOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrHazopFileOpen.Image = CType(resources.GetObject("tbrHazopFileOpen.Image"), System.Drawing.Image)
        Me.tbrHazopFileOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrHazopFileOpen.Name = "tbrHazopFileOpen"
        Me.tbrHazopFileOpen.Size = New System.Drawing.Size(23, 22)
        Me.tbrHazopFileOpen.Text = "Open"
        '
        'tbrHazopFileSave
        '
        Me.tbrHazopFileSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrHazopFileSave.Image = CType(resources.GetObject("tbrHazopFileSave.Image"), System.Drawing.Image)
        Me.tbrHazopFileSave.ImageTransparentColor = System.Drawing.Color.Black
        Me.tbrHazopFileSave.Name = "tbrHazopFileSave"
        Me.tbrHazopFileSave.Size = New System.Drawing.Size(23, 22)
        Me.tbrHazopFileSave.Text = "Save"
        '
        'sepHazop16
        '
        Me.sepHazop16.Name = "sepHazop16"
        Me.sepHazop16.Size = New System.Drawing.Size(6, 25)
        '
        'tbrHazopFilePrintPreview
        '
        Me.tbrHazopFilePrintPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrHazopFilePrintPreview.Image = CType(resources.GetObject("tbrHazopFilePrintPreview.Image"), System.Drawing.Image)
        Me.tbrHazopFilePrintPreview.ImageTransparentColor = System.Drawing.Color.Black
        Me.tbrHazopFilePrintPreview.Name = "tbrHazopFilePrintPreview"
        Me.tbrHazopFilePrintPreview.Size = New System.Drawing.Size(29, 22)
        Me.tbrHazopFilePrintPreview.Text = "Print preview"
        '
        'tbrHazopFilePrint
        '
        Me.tbrHazopFilePrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrHazopFilePrint.Image = CType(resources.GetObject("tbrHazopFilePrint.Image"), System.Drawing.Image)
        Me.tbrHazopFilePrint.ImageTransparentColor = System.Drawing.Color.Black
        Me.tbrHazopFilePrint.Name = "tbrHazopFilePrint"
        Me.tbrHazopFilePrint.Size = New System.Drawing.Size(29, 22)
        Me.tbrHazopFilePrint.Text = "Print"
        '
        'sepHazop9
        '
        Me.sepHazop9.Name = "sepHazop9"
        Me.sepHazop9.Size = New System.Drawing.Size(6, 25)
        '
        'tbrHazopEditCut
        '
        Me.tbrHazopEditCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrHazopEditCut.Image = CType(resources.GetObject("tbrHazopEditCut.Image"), System.Drawing.Image)
        Me.tbrHazopEditCut.ImageTransparentColor = System.Drawing.Color.Black
        Me.tbrHazopEditCut.Name = "tbrHazopEditCut"
        Me.tbrHazopEditCut.Size = New System.Drawing.Size(23, 22)
        Me.tbrHazopEditCut.Text = "Cut"
        '
        'tbrHazopEditCopy
        '
        Me.tbrHazopEditCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrHazopEditCopy.Image = CType(resources.GetObject("tbrHazopEditCopy.Image"), System.Drawing.Image)
        Me.tbrHazopEditCopy.ImageTransparentColor = System.Drawing.Color.Black
        Me.tbrHazopEditCopy.Name = "tbrHazopEditCopy"
        Me.tbrHazopEditCopy.Size = New System.Drawing.Size(23, 22)
        Me.tbrHazopEditCopy.Text = "Copy"
        '
        'tbrHazopEditPaste
        '
        Me.tbrHazopEditPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrHazopEditPaste.Image = CType(resources.GetObject("tbrHazopEditPaste.Image"), System.Drawing.Image)
        Me.tbrHazopEditPaste.ImageTransparentColor = System.Drawing.Color.Black
        Me.tbrHazopEditPaste.Name = "tbrHazopEditPaste"
        Me.tbrHazopEditPaste.Size = New System.Drawing.Size(23, 22)
        Me.tbrHazopEditPaste.Text = "Paste"
        '
        'tbrHazopEditDelete
        '
        Me.tbrHazopEditDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrHazopEditDelete.Image = CType(resources.GetObject("tbrHazopEditDelete.Image"), System.Drawing.Image)
        Me.tbrHazopEditDelete.ImageTransparentColor = System.Drawing.Color.Black
        Me.tbrHazopEditDelete.Name = "tbrHazopEditDelete"
        Me.tbrHazopEditDelete.Size = New System.Drawing.Size(23, 22)
        Me.tbrHazopEditDelete.Text = "Delete"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'tbrHazopUndo
        '
        Me.tbrHazopUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrHazopUndo.Image = CType(resources.GetObject("tbrHazopUndo.Image"), System.Drawing.Image)
        Me.tbrHazopUndo.ImageTransparentColor = System.Drawing.Color.Black
        Me.tbrHazopUndo.Name = "tbrHazopUndo"
        Me.tbrHazopUndo.Size = New System.Drawing.Size(32, 22)
        Me.tbrHazopUndo.Text = "Undo"
        '
        'tbrHazopRedo
        '
        Me.tbrHazopRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrHazopRedo.Image = CType(resources.GetObject("tbrHazopRedo.Image"), System.Drawing.Image)
        Me.tbrHazopRedo.ImageTransparentColor = System.Drawing.Color.Black
        Me.tbrHazopRedo.Name = "tbrHazopRedo"
        Me.tbrHazopRedo.Size = New System.Drawing.Size(32, 22)
        Me.tbrHazopRedo.Text = "Redo"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'tbrHazopEnterpriseAdmininstration
        '
        Me.tbrHazopEnterpriseAdmininstration.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrHazopEnterpriseAdmininstration.Image = CType(resources.GetObject("tbrHazopEnterpriseAdmininstration.Image"), System.Drawing.Image)
        Me.tbrHazopEnterpriseAdmininstration.ImageTransparentColor = System.Drawing.Color.White
        Me.tbrHazopEnterpriseAdmininstration.Name = "tbrHazopEnterpriseAdmininstration"
        Me.tbrHazopEnterpriseAdmininstration.Size = New System.Drawing.Size(23, 22)
        Me.tbrHazopEnterpriseAdmininstration.Text = "Enterprise Administration"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'tbrHazopEnterpriseCheckoutProject
        '
        Me.tbrHazopEnterpriseCheckoutProject.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrHazopEnterpriseCheckoutProject.Image = CType(resources.GetObject("tbrHazopEnterpriseCheckoutProject.Image"), System.Drawing.Image)
        Me.tbrHazopEnterpriseCheckoutProject.ImageTransparentColor = System.Drawing.Color.White
        Me.tbrHazopEnterpriseCheckoutProject.Name = "tbrHazopEnterpriseCheckoutProject"
        Me.tbrHazopEnterpriseCheckoutProject.Size = New System.Drawing.Size(23, 22)
        Me.tbrHazopEnterpriseCheckoutProject.Text = "Enterprise Checkout Project"
        '
        'tbrHazopEnterpriseCheckinProject
        '
        Me.tbrHazopEnterpriseCheckinProject.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrHazopEnterpriseCheckinProject.Image = CType(resources.GetObject("tbrHazopEnterpriseCheckinProject.Image"), System.Drawing.Image)
        Me.tbrHazopEnterpriseCheckinProject.ImageTransparentColor = System.Drawing.Color.White
        Me.tbrHazopEnterpriseCheckinProject.Name = "tbrHazopEnterpriseCheckinProject"
        Me.tbrHazopEnterpriseCheckinProject.Size = New System.Drawing.Size(23, 22)
        Me.tbrHazopEnterpriseCheckinProject.Text = "Enterprise Check-in Project"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
        '
        'tbrHazopEnterpriseOpenLocalProject
        '
        Me.tbrHazopEnterpriseOpenLocalProject.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrHazopEnterpriseOpenLocalProject.Image = CType(resources.GetObject("tbrHazopEnterpriseOpenLocalProject.Image"), System.Drawing.Image)
        Me.tbrHazopEnterpriseOpenLocalProject.ImageTransparentColor = System.Drawing.Color.White
        Me.tbrHazopEnterpriseOpenLocalProject.Name = "tbrHazopEnterpriseOpenLocalProject"
        Me.tbrHazopEnterpriseOpenLocalProject.Size = New System.Drawing.Size(23, 22)
        Me.tbrHazopEnterpriseOpenLocalProject.Text = "Enterprise Open Local Project"
        '
        'tbrHazopEnterpriseSaveLocalProject
        '
        Me.tbrHazopEnterpriseSaveLocalProject.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrHazopEnterpriseSaveLocalProject.Image = CType(resources.GetObject("tbrHazopEnterpriseSaveLocalProject.Image"), System.Drawing.Image)
        Me.tbrHazopEnterpriseSaveLocalProject.ImageTransparentColor = System.Drawing.Color.White
        Me.tbrHazopEnterpriseSaveLocalProject.Name = "tbrHazopEnterpriseSaveLocalProject"
        Me.tbrHazopEnterpriseSaveLocalProject.Size = New System.Drawing.Size(23, 22)
        Me.tbrHazopEnterpriseSaveLocalProject.Text = "Enterprise Save Local Project"
        Me.tbrHazopEnterpriseSaveLocalProject.ToolTipText = "Enterprise Save Local Project"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
        '
        'tbrHazopHelpContents
        '
        Me.tbrHazopHelpContents.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrHazopHelpContents.Image = CType(resources.GetObject("tbrHazopHelpContents.Image"), System.Drawing.Image)
        Me.tbrHazopHelpContents.ImageTransparentColor = System.Drawing.Color.Black
        Me.tbrHazopHelpContents.Name = "tbrHazopHelpContents"
        Me.tbrHazopHelpContents.Size = New System.Drawing.Size(23, 22)
        Me.tbrHazopHelpContents.Text = "Help"
        '
        'timLicenseModified
        '
        Me.timLicenseModified.Interval = 60000
        '
        'timStatusText
        '
        Me.timStatusText.Interval = 10000
        '
        'timPasteCut
        '
        Me.timPasteCut.Enabled = True
        '
        'imgTreeImages
        '
        Me.imgTreeImages.ImageStream = CType(resources.GetObject("imgTreeImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgTreeImages.TransparentColor = System.Drawing.Color.Magenta
        Me.imgTreeImages.Images.SetKeyName(0, "tree-user.bmp")
        Me.imgTreeImages.Images.SetKeyName(1, "tree-users.bmp")
        Me.imgTreeImages.Images.SetKeyName(2, "tree-session-1.bmp")
        Me.imgTreeImages.Images.SetKeyName(3, "tree-user.bmp")
        Me.imgTreeImages.Images.SetKeyName(4, "tree-parameters.bmp")
        Me.imgTreeImages.Images.SetKeyName(5, "tree-guidewords.bmp")
        Me.imgTreeImages.Images.SetKeyName(6, "tree-parameter.bmp")
        Me.imgTreeImages.Images.SetKeyName(7, "tree-guideword.bmp")
        Me.imgTreeImages.Images.SetKeyName(8, "tree-node-1.bmp")
        Me.imgTreeImages.Images.SetKeyName(9, "tree-nodes-1.bmp")
        Me.imgTreeImages.Images.SetKeyName(10, "tree-riskranking.bmp")
        Me.imgTreeImages.Images.SetKeyName(11, "tree-riskmatrix.bmp")
        Me.imgTreeImages.Images.SetKeyName(12, "tree-action.bmp")
        Me.imgTreeImages.Images.SetKeyName(13, "tree-tasks.bmp")
        Me.imgTreeImages.Images.SetKeyName(14, "tree-studyrecord.bmp")
        Me.imgTreeImages.Images.SetKeyName(15, "tree-task.bmp")
        Me.imgTreeImages.Images.SetKeyName(16, "tree-studyrecords.bmp")
        Me.imgTreeImages.Images.SetKeyName(17, "Stop.bmp")
        Me.imgTreeImages.Images.SetKeyName(18, "tree-safeguard.bmp")
        Me.imgTreeImages.Images.SetKeyName(19, "tree-cause.bmp")
        Me.imgTreeImages.Images.SetKeyName(20, "tree-libraryroot.bmp")
        Me.imgTreeImages.Images.SetKeyName(21, "tree-librarystandard.png")
        Me.imgTreeImages.Images.SetKeyName(22, "tree-librarybrowse.bmp")
        Me.imgTreeImages.Images.SetKeyName(23, "tree-drawing.bmp")
        Me.imgTreeImages.Images.SetKeyName(24, "tree-drawings.bmp")
        Me.imgTreeImages.Images.SetKeyName(25, "tree-deviation.bmp")
        Me.imgTreeImages.Images.SetKeyName(26, "tree-deviations.bmp")
        Me.imgTreeImages.Images.SetKeyName(27, "tree-customfield.bmp")
        Me.imgTreeImages.Images.SetKeyName(28, "tree-customfields.bmp")
        Me.imgTreeImages.Images.SetKeyName(29, "tree-cellformat.bmp")
        Me.imgTreeImages.Images.SetKeyName(30, "tree-cellformats.bmp")
        Me.imgTreeImages.Images.SetKeyName(31, "tree-role.bmp")
        Me.imgTreeImages.Images.SetKeyName(32, "tree-actions.bmp")
        Me.imgTreeImages.Images.SetKeyName(33, "tree-causes.bmp")
        '
        'timProjectWizard
        '
        Me.timProjectWizard.Interval = 50
        '
        'timBackup
        '
        Me.timBackup.Enabled = True
        Me.timBackup.Interval = 60000
        '
        'timLicenseServerDisconnect
        '
        Me.timLicenseServerDisconnect.Enabled = True
        Me.timLicenseServerDisconnect.Interval = 60000
        '
        'imgLargeTreeImages
        '
        Me.imgLargeTreeImages.ImageStream = CType(resources.GetObject("imgLargeTreeImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgLargeTreeImages.TransparentColor = System.Drawing.Color.Magenta
        Me.imgLargeTreeImages.Images.SetKeyName(0, "settings_48.png")
        Me.imgLargeTreeImages.Images.SetKeyName(1, "008_Reminder_48x48_72.png")
        Me.imgLargeTreeImages.Images.SetKeyName(2, "Move.png")
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.tscHazopMain)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(100, 100)
        Me.MainMenuStrip = Me.mnuHazopMain
        Me.Name = "FormMain"
        Me.Text = "FormMain"
        Me.tscHazopMain.BottomToolStripPanel.ResumeLayout(False)
        Me.tscHazopMain.BottomToolStripPanel.PerformLayout()
        Me.tscHazopMain.ContentPanel.ResumeLayout(False)
        Me.tscHazopMain.TopToolStripPanel.ResumeLayout(False)
        Me.tscHazopMain.TopToolStripPanel.PerformLayout()
        Me.tscHazopMain.ResumeLayout(False)
        Me.tscHazopMain.PerformLayout()
        Me.stbStatus.ResumeLayout(False)
        Me.stbStatus.PerformLayout()
        Me.tblHazopMain.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.mnuHazopMain.ResumeLayout(False)
        Me.mnuHazopMain.PerformLayout()
        Me.tbrHazopStandard.ResumeLayout(False)
        Me.tbrHazopStandard.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
