' Declares the fields and disposal logic of a Windows Forms form that also implements
' IPrintParent. The Friend WithEvents fields hold its menus, toolbar buttons, timers, image lists,
' panels and a background worker, so any method with a matching Handles clause is bound to their
' events. The private fields below them hold the form's working state: project and hazop
' references, report and print objects, the clipboard item, paths, window state and flags. Dispose
' releases the component container first and then always hands off to the base Form.
Imports Calbezo.Reporting
Imports Calbezo.Hazop.AutoComplete

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form
    Implements IPrintParent

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so _components is only touched when disposing is True, which is
        ' the path from an explicit Dispose call. When the runtime finalizes the form, disposing
        ' is False and other managed objects are left alone. The Nothing test covers a form whose
        ' container was never created.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' This runs whether or not the container was disposed, so the base Form always gets to
        ' release its window handle and child controls. It comes last so the components are freed
        ' before the window they may still reference goes away.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, assigning a new control to one of these fields detaches the Handles-bound
    ''' handlers from the old instance and attaches them to the new one. Replacing a control at run
    ''' time therefore keeps its event wiring. Friend makes the fields reachable from any code in
    ''' the same assembly, not only from this form.
    ''' </summary>
    Friend WithEvents tscHazopMain As System.Windows.Forms.ToolStripContainer
    Friend WithEvents imgImages As System.Windows.Forms.ImageList
    Friend WithEvents mnuHazopMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuHazopFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopFileNewProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopFileOpenProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepHazop1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHazopFileSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepHazop2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHazopFilePrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopFilePrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepHazop3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHazopFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopEditUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopEditRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepHazop6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHazopEditCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopEditCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopEditPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopToolsOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopHelpContents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopHelpIndex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopHelpSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepHazop11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHazopHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tblHazopMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents mnuHazopFileClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbrHazopStandard As System.Windows.Forms.ToolStrip
    Friend WithEvents tbrHazopFileNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrHazopFileOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents sepHazop9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbrHazopEditCut As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrHazopEditCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrHazopEditPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrHazopHelpContents As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' This field and ctlWinControl are typed as controls from the imported namespaces rather than
    ''' framework controls, so creating and laying them out needs those types to load.
    ''' </summary>
    Friend WithEvents olbControl As ControlOutlookBar
    Friend WithEvents mnuHazopFileRecentProjects As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepHazop4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHazopFileSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbrHazopFileSave As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' A BackgroundWorker raises DoWork on a thread-pool thread, so a DoWork handler must not touch
    ''' controls on this form directly. When RunWorkerAsync is called from the UI thread,
    ''' ProgressChanged and RunWorkerCompleted are raised back on that thread and may update
    ''' controls.
    ''' </summary>
    Friend WithEvents wrkDatabase As System.ComponentModel.BackgroundWorker
    Friend WithEvents sepHazop16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHazopFileReportDesigner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Drop-down buttons like this and tbrHazopFilePrint open their item list on any click and have
    ''' no separate default-action part.
    ''' </summary>
    Friend WithEvents tbrHazopFilePrintPreview As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tbrHazopFilePrint As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHazopToolsLicenseStatus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopToolsLicenseConfiguration As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' System.Windows.Forms.Timer raises Tick on the UI thread, so Tick handlers can update
    ''' controls directly. Any long work inside them blocks the form. The same applies to
    ''' timStatusText, timPasteCut, timProjectWizard, timBackup and timLicenseServerDisconnect.
    ''' </summary>
    Friend WithEvents timLicenseModified As System.Windows.Forms.Timer
    Friend WithEvents mnuHazopFileNewLibrary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHazopFileOpenLibrary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopFileSaveAsTemplate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents stbStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents stbLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents timStatusText As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Split buttons have a button part and an arrow part. A click on the button part raises
    ''' ButtonClick, and the arrow part opens DropDownItems, so the default action and the drop-down
    ''' list need separate handling.
    ''' </summary>
    Friend WithEvents tbrHazopUndo As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tbrHazopRedo As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents mnuHazopEditDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbrHazopEditDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents timPasteCut As System.Windows.Forms.Timer
    Friend WithEvents imgTreeImages As System.Windows.Forms.ImageList
    Friend WithEvents mnuHazopEditAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopEditAdd2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopEditAddSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHazopToolsSpelling As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopToolsSpellingOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHazopFileImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopFileSaveAsLibrary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopFileOpenTemplate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents timProjectWizard As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHazopEditRecordUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopEditRecordDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents timBackup As System.Windows.Forms.Timer
    Friend WithEvents mnuHazopFileImportV2Project As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents timLicenseServerDisconnect As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents ctlWinControl As Calbezo.Reporting.ControlWindowControl
    Friend WithEvents pnlControls As System.Windows.Forms.Panel
    Friend WithEvents mnuHazopFileNewProjectFromTemplate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopFileEnterprise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopFileEnterpriseAdministration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepHazopFileEnterpriseAdministration As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHazopFileEnterpriseCheckOutProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopFileEnterpriseCheckinProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopFileEnterpriseViewProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHazopFileEnterpriseOpenLocalProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepEnterprise As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHazopFileEnterpriseSaveLocalProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbrHazopEnterpriseAdmininstration As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrHazopEnterpriseCheckoutProject As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrHazopEnterpriseCheckinProject As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbrHazopEnterpriseOpenLocalProject As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrHazopEnterpriseSaveLocalProject As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents imgLargeTreeImages As System.Windows.Forms.ImageList
    Friend WithEvents mnuHazopToolsResetOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHazopFileProjectWizard As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Holds at most one handler of this delegate type. It stays Nothing until assigned, so
    ''' invoking it needs a Nothing check first.
    ''' </summary>
    Private SplashStatusHandler As UpdateSplashStatusEventHandler

    'Current operation mode
    Private OperationMode2 As Project.OperationModeOptions
    Private _licenseContext As LicenseContext
    'Project and project file 
    Private ActiveHazop As Data.Hazop
    Private _currentProject As Project
    Private PendingHazop As Data.Hazop

    'Database for printing
    Private _reportDatabase As Reports.Database
    'Report designer
    Private _reportDesigner As Reporting.FormReportDesigner
    'Local control print 
    Private _printControl As Reporting.ControlPrint
    'Local control Export
    Private ExportControl As Reporting.ControlExport
    'The names of all reports that are options in various toolstrips and menus 
    Private ReportCatalog As Reports.ReportLists
    ''' <summary>
    ''' Starts at 0. Integer arithmetic in Visual Basic is overflow-checked by default, so
    ''' incrementing past 2,147,483,647 throws OverflowException instead of wrapping.
    ''' </summary>
    Private RecordCounter As Integer
    Private ClipboardItem As Clipboard

    ''' <summary>
    ''' Starts as Nothing, not an empty string, so code that reads it before any assignment needs
    ''' String.IsNullOrEmpty or a Nothing check.
    ''' </summary>
    Private LastPath As String
    Private EnterpriseProjectCache As ProjectLibraryClient.EnterpriseProjects

    ''' <summary>
    ''' Enum fields default to their zero member, so this reads FormWindowState.Normal until it is
    ''' assigned.
    ''' </summary>
    Private SavedWindowState As FormWindowState
    'Busy status ( finished loading)
    Private IsBusy As Boolean
    Private IsDirty As Boolean
    'Splash form

    ''' <summary>
    ''' AutoComplete class
    ''' </summary>
    Private Completer As AutoComplete.AutoComplete

End Class
