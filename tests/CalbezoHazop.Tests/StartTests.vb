Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Calbezo.Hazop
Imports ProjectLibraryClient.Operations

''' <summary>
''' The main form as My.Application creates it, driven through its own commands. Each test runs on
''' its own UI thread, where a timer closes every dialog the program raises and keeps its text.
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' Runs the work on a new STA thread, because WinForms forms and modal dialogs need a
    ''' single-threaded apartment that pumps messages, and blocks the test thread until the work
    ''' ends. The timer belongs to that thread, so it ticks only while that thread pumps messages:
    ''' inside a modal dialog's own loop or during Application.DoEvents.
    ''' </summary>
    Private Shared Sub OnUiThread(ByVal work As Action(Of List(Of String)))
        ' Written on the worker thread and read only after Join, so the test thread sees the
        ' exception the work threw.
        Dim failure As Exception = Nothing
        Dim thread As New Thread(
            Sub()
                Dim dialogs As New List(Of String)
                ' A Windows Forms timer raises Tick through the message loop of the thread that
                ' created it. Every 300 ms it closes any dialog still open and records its text in
                ' the list the work receives.
                Dim dismisser As New System.Windows.Forms.Timer With {.Interval = 300}
                AddHandler dismisser.Tick, Sub() CloseDialogs(dialogs)
                dismisser.Start()
                Try
                    work(dialogs)
                Catch ex As Exception
                    failure = ex
                Finally
                    ' Disposing in Finally stops the timer even when the work throws, so no tick
                    ' runs after the work ends.
                    dismisser.Dispose()
                End Try
            End Sub)
        ' The apartment state has to be set before Start. An STA thread is what forms, the
        ' clipboard and OLE-based controls expect.
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        thread.Join()
        ' The new exception keeps the original as its InnerException. It is thrown on the test
        ' thread, so the test runner reports a failure made on the UI thread.
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Private Shared Sub CloseDialogs(ByVal dialogs As List(Of String))
        ' The snapshot is needed because closing a form removes it from OpenForms while the loop
        ' is still running.
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If dialog.Modal OrElse dialog.GetType().Name = "MessageBoxForm" Then
                ' A message box keeps its text in a field rather than in a control.
                Dim texts = From field In dialog.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
                            Where field.FieldType Is GetType(String) Select CStr(field.GetValue(dialog))
                ' Each entry is the dialog's title, a colon, then its private string fields joined
                ' by spaces, so a test can match the title with StartsWith or the message with
                ' Contains.
                dialogs.Add(dialog.Text & ": " & String.Join(" ", texts))
                ' Cancel is set before Close, so any code that called ShowDialog gets Cancel back
                ' and takes its refusing path.
                dialog.DialogResult = DialogResult.Cancel
                dialog.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads a non-public instance field by name. The field must exist on the runtime type of the
    ''' target, or GetField returns Nothing and the GetValue call fails.
    ''' </summary>
    Private Shared Function GetField(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    ''' <summary>
    ''' Calls a non-public instance method with the given arguments and returns what it returns,
    ''' which is Nothing for a Sub. The name must match a single method, or GetMethod throws because
    ''' the match is ambiguous.
    ''' </summary>
    Private Shared Function Run(ByVal target As Object, ByVal name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    ''' <summary>
    ''' Takes the My.Forms default instance, which is the same object My.Application starts with.
    ''' Show runs the form's Load, and DoEvents lets pending start-up messages be handled while the
    ''' timer records any dialog they raise.
    ''' </summary>
    Private Shared Function StartMainForm() As FormMain
        Dim main As FormMain = Global.Calbezo.Hazop.My.MyProject.Forms.FormMain
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>Points the main form's project library at a fresh folder store, as user "alice".</summary>
    Private Shared Function UseLibrary(ByVal main As FormMain, ByVal projectName As String) As ProjectLibraryClient.EnterpriseProjects
        ' These settings are shared across tests. A new GUID-named temporary folder as host gives
        ' each call an empty store, and "alice" is the user name that later check-out notices
        ' report.
        With AppUserSettings.InstanceSettings
            .EnterpriseHost = Path.Combine(Path.GetTempPath(), "library-" & Guid.NewGuid().ToString("N"))
            .EnterprisePort = 80
            .EnterpriseUserPrincipalName = "alice"
        End With
        ' Has to run after the settings change, so that main.EnterpriseProjects is rebuilt from
        ' them before the project is created in it.
        Run(main, "ConfigureEnterpriseProjects")
        main.EnterpriseProjects.ProjectOperations.CreateProject(projectName)
        ' Takes the place of the picker's choice. It returns the index of the first name
        ' containing projectName, or -1 when no name matches.
        ProjectPicker.Chooser = Function(title, names) Array.FindIndex(names, Function(name) name.Contains(projectName))
        Return main.EnterpriseProjects
    End Function

    <Fact>
    Public Sub MainFormCreatesAProjectEditsItUndoesAndClosesIt()
        OnUiThread(
            Sub(dialogs)
                Dim main As FormMain = StartMainForm()
                ' Starting without a licence raises the Demonstration Mode dialog, which the timer
                ' has already closed and recorded by this point.
                Assert.Contains(dialogs, Function(text) text.StartsWith("Demonstration Mode"))

                main.mnuHazopFileNewProject.PerformClick()
                Dim hazop = CType(GetField(main, "ActiveHazop"), Data.Hazop)
                ' Switching the outlook bar to Personnel hosts ControlCompanies, and that hosted
                ' control is what the Edit menu's Add and Undo act on.
                main.olbControl.SelectedIndex = FormMain.OutlookBarMode.Personnel
                Assert.IsType(Of ControlCompanies)(main.pnlControls.Controls(0))

                main.mnuHazopEditAdd.PerformClick()
                Assert.Equal(1, hazop.Companies.Count)
                main.mnuHazopEditUndo.PerformClick()
                Assert.Equal(0, hazop.Companies.Count)

                main.mnuHazopFileClose.PerformClick()
                Assert.Null(GetField(main, "ActiveHazop"))
                main.mnuHazopFileExit.PerformClick()
                ' Exit disposes the main form instead of only hiding it.
                Assert.True(main.IsDisposed)
            End Sub)
    End Sub

    ' File > Project Wizard..., gone through with Next and finished, leaves its new project open
    ' and untitled, as the title bar shows.
    <Fact>
    Public Sub ProjectWizardOpensItsProjectUntitled()
        OnUiThread(
            Sub(dialogs)
                Dim main As FormMain = StartMainForm()
                ' PerformClick on the wizard menu blocks inside the wizard's modal loop, and this
                ' 50 ms timer ticks from within that loop to drive the wizard.
                Using finisher As New System.Windows.Forms.Timer With {.Interval = 50}
                    AddHandler finisher.Tick,
                        Sub()
                            For Each wizard In Application.OpenForms.OfType(Of FormProjectWizard)().ToArray()
                                ' Stopped first, because the clicks below pump messages and would
                                ' otherwise let the timer start a second pass on the same wizard.
                                finisher.Stop()
                                While Not wizard.btnFinish.Enabled
                                    wizard.btnNext.PerformClick()
                                End While
                                wizard.btnFinish.PerformClick()
                            Next
                        End Sub
                    finisher.Start()
                    main.mnuHazopFileProjectWizard.PerformClick()
                End Using
                Assert.StartsWith("Project: Untitled - ", main.Text)
                main.Close()
            End Sub)
    End Sub

    ' A licence configuration saved by an earlier run is the one the start-up check uses (and is
    ' still refused).
    <Fact>
    Public Sub SavedLicenceConfigurationReachesTheStartUpCheck()
        With AppUserSettings.InstanceSettings.LicenseConfig
            .Type = License.LicenseConfig.TypeOptions.FlexnetServer
            .Flexnet.Server = "licsrv.example"
            .Flexnet.UseDefaultPort = False
            .Flexnet.Port = 27010
        End With
        ' Saved to storage first and then reset in memory. The only way the start-up check can see
        ' port 27010 on licsrv.example is by reading the saved settings back.
        AppUserSettings.Instance.Save()
        ' As at a start, the settings in memory hold the defaults until the main form reads them.
        AppUserSettings.InstanceSettings.LicenseConfig = New License.LicenseConfig
        Try
            OnUiThread(
                Sub(dialogs)
                    Dim main As FormMain = StartMainForm()
                    Dim context = CType(GetField(main, "_licenseContext"), LicenseContext)
                    Assert.Equal("27010@licsrv.example", context.LicenseConfig.LicenseServer)
                    Assert.Contains(dialogs, Function(text) text.StartsWith("Demonstration Mode"))
                    Assert.False(main.IsLicensed)
                    main.Close()
                End Sub)
        Finally
            ' Defaults are restored and saved even when the test fails, so later tests and runs
            ' start without the FlexNet server.
            AppUserSettings.InstanceSettings.LicenseConfig = New License.LicenseConfig
            AppUserSettings.Instance.Save()
        End Try
    End Sub

    <Fact>
    Public Sub EnterpriseProjectIsCheckedOutChangedCheckedInAndRefusedToASecondUser()
        OnUiThread(
            Sub(dialogs)
                Dim main As FormMain = StartMainForm()
                Dim library = UseLibrary(main, "Plant A")
                Dim notices As New List(Of String)
                ' Notices go to this list instead of a message box, so the refusal text can be
                ' checked.
                ProjectPicker.Notify = AddressOf notices.Add

                ' Calls the menu handler directly, with the menu item as sender, exactly as a
                ' click would.
                Run(main, "HandleFileCommand", main.mnuHazopFileEnterpriseCheckOutProject, EventArgs.Empty)
                Dim hazop = CType(GetField(main, "ActiveHazop"), Data.Hazop)
                Assert.Equal("Plant A", hazop._project.Name)
                main.olbControl.SelectedIndex = FormMain.OutlookBarMode.Personnel
                main.mnuHazopEditAdd.PerformClick()

                ' Checked in as FormMain does once past its licence check, where the demo stops.
                Dim content = CType(Run(main.Project, "SerializeToBytes", hazop), Byte())
                Assert.True(library.ProjectOperations.CheckinProject(main.Handle, hazop._project, "", content))

                ' Checking out again loads the content checked in above, so the one company added
                ' earlier comes back.
                Run(main, "HandleFileCommand", main.mnuHazopFileEnterpriseCheckOutProject, EventArgs.Empty)
                hazop = CType(GetField(main, "ActiveHazop"), Data.Hazop)
                Assert.Equal(1, hazop.Companies.Count)

                ' The user is changed on the same server configuration, so the project still
                ' checked out by alice is refused to bob. The open study stays the same object.
                library.ServerConfiguration.UserPrincipalName = "bob"
                Run(main, "HandleFileCommand", main.mnuHazopFileEnterpriseCheckOutProject, EventArgs.Empty)
                Assert.Same(hazop, GetField(main, "ActiveHazop"))
                Assert.Contains("checked out by alice", notices.Last())

                ' The check-out of the open project can't be cancelled; once it is closed it can.
                Assert.False(library.ProjectOperations.CancelCheckout(hazop._project.ID))
                main.mnuHazopFileClose.PerformClick()
                Assert.True(library.ProjectOperations.CancelCheckout(hazop._project.ID))
                main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub LocalDraftIsSavedAndOpened()
        OnUiThread(
            Sub(dialogs)
                Dim main As FormMain = StartMainForm()
                Dim library = UseLibrary(main, "Plant B")
                Run(main, "HandleFileCommand", main.mnuHazopFileEnterpriseCheckOutProject, EventArgs.Empty)
                Dim hazop = CType(GetField(main, "ActiveHazop"), Data.Hazop)
                main.olbControl.SelectedIndex = FormMain.OutlookBarMode.Personnel
                main.mnuHazopEditAdd.PerformClick()

                ' Saved as Project.Save does once past its licence check.
                Dim content = CType(Run(main.Project, "SerializeToBytes", hazop), Byte())
                ' Written to the local File target, which Open Local Project reads back after the
                ' close: same name, one company.
                library.LocalOperations.Save(LocalOperations.TargetOptions.File, hazop._project, content)
                main.mnuHazopFileClose.PerformClick()

                Run(main, "HandleFileCommand", main.mnuHazopFileEnterpriseOpenLocalProject, EventArgs.Empty)
                hazop = CType(GetField(main, "ActiveHazop"), Data.Hazop)
                Assert.Equal("Plant B", hazop._project.Name)
                Assert.Equal(1, hazop.Companies.Count)
                main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub EnterpriseOptionsSaveFreshSettingsAndTestTheConnection()
        OnUiThread(
            Sub(dialogs)
                ' A fresh settings object whose host is an existing temporary folder. SaveData
                ' accepts it, and Test Connection reports success in a message box that the timer
                ' records.
                Dim settings As New UserSettings With {.EnterpriseHost = Path.GetTempPath()}
                Using host As New Form, options As New ControlOptionsEnterprise
                    host.Controls.Add(options)
                    host.Show()
                    options.LoadData(settings)
                    Assert.True(options.SaveData())
                    options.btnTestConnection.PerformClick()
                End Using
                Assert.Contains(dialogs, Function(text) text.Contains("Successfully connected to the project library server service."))
            End Sub)
    End Sub

End Class
