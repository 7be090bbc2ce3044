Imports System.IO
Imports System.Runtime.Serialization
Imports Calbezo.Hazop

Public Class LicenceTests

    ''' <summary>
    ''' Walks up from the test binaries' base directory, one parent at a time, until it finds a
    ''' folder that contains data\Dictionaries, and returns that folder's data subfolder.
    ''' </summary>
    Private Shared Function DataFolder() As String
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        While Not Directory.Exists(Path.Combine(folder, "data", "Dictionaries"))
            ' BaseDirectory ends with a separator, so it is trimmed first; otherwise
            ' GetDirectoryName of "...\bin\Debug\" would return "...\bin\Debug" again, and the
            ' loop would never move up.
            folder = Path.GetDirectoryName(folder.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Return Path.Combine(folder, "data")
    End Function

    ''' <summary> A main form that was never shown, holding a fresh licence context. </summary>
    Private Shared Function UnlicensedMainForm() As FormMain
        ' GetUninitializedObject builds the form without running its constructor, so none of its
        ' controls are created. Only the private _licenseContext field is then set by reflection,
        ' which gives a form backed by a brand-new licence context.
        Dim form As FormMain = CType(FormatterServices.GetUninitializedObject(GetType(FormMain)), FormMain)
        GetType(FormMain).GetField("_licenseContext", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(form, New LicenseContext)
        Return form
    End Function

    <Fact>
    Public Sub LicenceContextRefusesEveryKindWithTheStandIns()
        ' One context is reused for all three licence types. Each pass sets the type and points
        ' the server setting at the loopback address. It then expects Acquire to fail with a
        ' non-empty message, every licence flag and LicenseData to stay unset, and
        ' CheckServerConnection to return 0.
        Dim context As New LicenseContext
        For Each kind In {License.LicenseConfig.TypeOptions.HASPKey, License.LicenseConfig.TypeOptions.FlexnetStandalone, License.LicenseConfig.TypeOptions.FlexnetServer}
            context.LicenseConfig.Type = kind
            context.LicenseConfig.Flexnet.Server = "127.0.0.1"
            Dim message As String = ""
            Assert.False(context.Acquire(message))
            Assert.NotEqual("", message)
            Assert.False(context.Features.Fulllicense)
            Assert.False(context.LicenseState.Enterprise)
            Assert.Null(context.LicenseData)
            Assert.Equal(0, context.CheckServerConnection())
        Next
        ' The dongle licence class is also checked on its own: login fails, and neither the
        ' standard nor the enterprise feature is reported.
        Dim hasp As New HaspLicense
        Dim haspMessage As String = ""
        Assert.False(hasp.TryLogin(haspMessage))
        Assert.False(hasp.HasStandardFeature Or hasp.HasEnterpriseFeature)
    End Sub

    <Fact>
    Public Sub DemoModeLimitsNodesToSixteen()
        ' PostRead gets the unlicensed form built above. IsLicensed is asserted false first, so
        ' the later exception can be put down to the demonstration limit and not to some other
        ' cause.
        Dim study As New Data.Hazop
        study.PostRead(UnlicensedMainForm())
        Assert.False(study._formMain.IsLicensed)
        ' Adds 1 to 16 must all succeed, and add 17 must throw. The limit is therefore 16 nodes
        ' inclusive, and the message must contain the limit text.
        For i As Integer = 1 To 16
            study.Nodes.Add(New Data.Node("Node " & i, study.Setup.SetupCustomNode))
        Next
        Dim ex = Assert.Throws(Of ApplicationException)(Sub() study.Nodes.Add(New Data.Node("Node 17", study.Setup.SetupCustomNode)))
        Assert.Contains("Demonstration limit", ex.Message)
    End Sub

    <Fact>
    Public Sub SpellCheckerFindsAndCorrectsAWord()
        ' Both lexicon files are loaded from the data folder found by the upward search.
        ' FindProblem and Suggest receive the same list.
        Dim data As String = DataFolder()
        Dim lexicons As New List(Of SpellInterop.Lexicon) From {
            New SpellInterop.Lexicon(Path.Combine(data, "Dictionaries", "sscebr.tlx")),
            New SpellInterop.Lexicon(Path.Combine(data, "Dictionaries", "sscebr2.clx"))}
        Dim text As String = "High pressure in the vesel lifts the relief valve."
        ' The scan starts at offset 0 and must pass over the correctly spelt words before it,
        ' reporting "vesel" as the first problem.
        Dim problem = SpellInterop.FindProblem(lexicons, text, 0)
        Assert.Equal("vesel", problem.Word)
        ' Only the first suggestion is checked, so the order of suggestions matters.
        Assert.Equal("vessel", SpellInterop.Suggest(lexicons, problem.Word)(0))

        ' The Change button is found by its caption, ampersand mnemonic included, so changing that
        ' caption breaks the lookup. One click is expected to replace the word, set the dialog
        ' result to OK and expose the corrected sentence through Result.
        Using dialog As New FormCheckSpelling(lexicons, text, Nothing)
            dialog.Show()
            CType(dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = "&Change"), Button).PerformClick()
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
            Assert.Equal("High pressure in the vessel lifts the relief valve.", dialog.Result)
        End Using
    End Sub

    <Fact>
    Public Sub AutocompleteKeepsATypedValueAcrossRestarts()
        ' A unique folder per run keeps autocomplete data saved by earlier runs out of the
        ' reloaded store.
        Dim libraries As String = Path.Combine(Path.GetTempPath(), "hazop-ac-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(libraries)
        ' The test relies on Separate mode together with DirectoryLibraries sending Save and Load
        ' to the temporary folder. The Finally block puts UseDefault back and deletes the folder
        ' even if an assertion fails.
        AppUserSettings.InstanceSettings.DirectoryMode = UserSettings.DirectoryModeOptions.Separate
        AppUserSettings.InstanceSettings.DirectoryLibraries = libraries
        Try
            Dim store As New AutoComplete.AutoComplete
            Dim box As New TextBoxEx
            Dim bindings As New AutoCompleteEntryList From {New AutoCompleteEntry(box, store.NodeNames)}
            ' The box is bound to the NodeNames source. AddTypedTextToSources must copy the typed
            ' text into that source before Save, or the reloaded store will not contain it.
            bindings.ApplyAutoComplete(True)
            box.Text = "Feed drum D-101"
            bindings.AddTypedTextToSources()
            store.Save()

            Dim reloaded As AutoComplete.AutoComplete = AutoComplete.AutoComplete.Load()
            Assert.Contains("Feed drum D-101", reloaded.NodeNames)
        Finally
            AppUserSettings.InstanceSettings.DirectoryMode = UserSettings.DirectoryModeOptions.UseDefault
            Directory.Delete(libraries, True)
        End Try
    End Sub

    <Fact>
    Public Sub OptionsRoundTrip()
        ' This is the shared settings instance, so the values persist for later tests. The five
        ' values set before the dialog opens must come back unchanged after SaveOptions.
        ' IsEnterpriseSetup goes from False to True, so the dialog, opened with True as its first
        ' argument, is expected to switch it on.
        Dim settings As UserSettings = AppUserSettings.InstanceSettings
        settings.DirectoryMode = UserSettings.DirectoryModeOptions.UseDefault
        settings.UndoBufferSize = 25
        settings.ProjectBackupInterval = 7
        settings.DifferencingBindingName = "netTcpBinding"
        settings.AutoCompleteMode = TextBoxEx.AutoCompleteModeOptions.Wildcard
        settings.AutoCompleteMaxListSize = 12
        settings.IsEnterpriseSetup = False

        Using options As New FormOptions(True, New AutoComplete.AutoComplete)
            Assert.True(options.SaveOptions())
        End Using
        Assert.Equal(25, settings.UndoBufferSize)
        Assert.Equal(7, settings.ProjectBackupInterval)
        Assert.Equal("netTcpBinding", settings.DifferencingBindingName)
        Assert.Equal(TextBoxEx.AutoCompleteModeOptions.Wildcard, settings.AutoCompleteMode)
        Assert.Equal(12, settings.AutoCompleteMaxListSize)
        Assert.True(settings.IsEnterpriseSetup)
    End Sub

    <Fact>
    Public Sub SavedSettingsAreReadBackAtTheNextStart()
        ' Two AppUserSettings instances with the same key stand for two program starts: the first
        ' saves and the second reloads. The value is raised by one from whatever is stored, for
        ' example 25 becomes 26, so the check holds whatever state earlier runs left behind. The
        ' Finally block restores and saves the original value.
        Dim saved As New AppUserSettings() With {.SettingsKey = "HazopUser"}
        saved.Reload()
        Dim before As Integer = saved.Settings.UndoBufferSize
        saved.Settings.UndoBufferSize = before + 1
        saved.Save()
        Try
            Dim nextStart As New AppUserSettings() With {.SettingsKey = "HazopUser"}
            nextStart.Reload()
            Assert.Equal(before + 1, nextStart.Settings.UndoBufferSize)
        Finally
            saved.Settings.UndoBufferSize = before
            saved.Save()
        End Try
    End Sub

End Class
