' A tabbed analysis view that shows one of five pages (summary, deviation details, causes,
' consequences, safeguards) and passes save, clipboard, menu-state and edit commands to whichever
' page is selected. Each of the four non-summary pages gets its own ControlCollections the first
' time that page loads. The collection is built with the operation mode from the constructor,
' docked into its page, and wired so its menu events bubble up through this control's events.
' LoadData restores the last page from user settings while the isLoading flag is raised, then
' loads that page. When the user switches pages, Deselecting saves the old page and cancels the
' switch if the save fails, and Selected records the new page in the settings and loads it. The
' forwarding members read the collection field of the selected page, so that page must have been
' loaded first.
Imports Calbezo.Reporting.Service

Partial Public Class ControlAnalysis

    ''' <summary>
    ''' CurrentTab reports the selected page with these values, while the saved user setting uses
    ''' the separate UserSettings.AnalysisTab enum, so the two are mapped by page rather than by
    ''' number.
    ''' </summary>
    Public Enum TabType
        Summary = 0
        Causes = 1
        Consequences = 2
        Safeguards = 3
        DeviationDetails = 4
    End Enum

    ''' <summary>
    ''' These events are raised so the host can refresh its menus. UpdateEditMenus and
    ''' UpdateAddMenus are also relayed from the child collections, with this control as the sender.
    ''' </summary>
    Public Event UpdateEditMenus(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Event UpdateAddMenus(ByVal sender As System.Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Raised on every page selection, and also whenever the consequences or safeguards page loads.
    ''' </summary>
    Public Event UpdateReportList(ByVal sender As System.Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' One collection per non-summary page. Each stays Nothing until its page first loads, and is
    ''' then kept and reloaded on later visits.
    ''' </summary>
    Private deviationDetailsCollection As Calbezo.Hazop.ControlCollections
    Private causesCollection As Calbezo.Hazop.ControlCollections
    Private consequencesCollection As Calbezo.Hazop.ControlCollections
    Private safeguardsCollection As Calbezo.Hazop.ControlCollections

    ''' <summary>
    ''' Set only in the constructor and handed to each collection when it is created.
    ''' </summary>
    Private operationMode As Calbezo.Hazop.Project.OperationModeOptions

    ''' <summary>
    ''' Each page is compared by reference. If the selected page is none of the five, the getter
    ''' ends without a Return, so Visual Basic yields the enum default 0, which is Summary.
    ''' </summary>
    Public ReadOnly Property CurrentTab As ControlAnalysis.TabType
        Get
            If Me.tbcTab.SelectedTab Is Me.tbpSummary Then
                Return ControlAnalysis.TabType.Summary
            End If
            If Me.tbcTab.SelectedTab Is Me.tbpDeviationDetails Then
                Return ControlAnalysis.TabType.DeviationDetails
            End If
            If Me.tbcTab.SelectedTab Is Me.tbpCauses Then
                Return ControlAnalysis.TabType.Causes
            End If
            If Me.tbcTab.SelectedTab Is Me.tbpConsequences Then
                Return ControlAnalysis.TabType.Consequences
            End If
            If Me.tbcTab.SelectedTab Is Me.tbpSafeguards Then
                Return ControlAnalysis.TabType.Safeguards
            End If
        End Get
    End Property

    ''' <summary>
    ''' The handlers are attached after InitializeComponent because tbcTab exists only once the
    ''' designer code has run.
    ''' </summary>
    Public Sub New(ByVal Mode As Calbezo.Hazop.Project.OperationModeOptions)

        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)
        ' Deselecting fires before the old page is left and Selected fires after the new one is
        ' shown, so each switch saves first and then loads.
        AddHandler Me.tbcTab.Selected, AddressOf Me.tbcTab_Selected
        AddHandler Me.tbcTab.Deselecting, AddressOf Me.tbcTab_Deselecting

        ' Kept for the lazy collection creation in the Load methods below.
        Me.operationMode = Mode

    End Sub

    ''' <summary>
    ''' True while LoadData runs. If the programmatic page selection raises the tab events, SaveData
    ''' returns True at once, so stale data is not saved and the switch is not blocked. PasteEnabled
    ''' reports False during this time.
    ''' </summary>
    Private isLoading As Boolean = False

    ''' <summary>
    ''' The base call runs before any page loads, because the page loaders read Me.HazopData.
    ''' </summary>
    Public Overrides Sub LoadData(ByVal HazopData As Calbezo.Hazop.Data.Hazop)
        MyBase.LoadData(HazopData)
        Try
            Me.isLoading = True
            ' If the stored setting matches none of the five values, the page that is already
            ' selected stays selected.
            If (AppUserSettings.InstanceSettings.SelectedAnalysisTab = UserSettings.AnalysisTab.DeviationDetails) Then
                Me.tbcTab.SelectedTab = Me.tbpDeviationDetails
            ElseIf (AppUserSettings.InstanceSettings.SelectedAnalysisTab = UserSettings.AnalysisTab.Causes) Then
                Me.tbcTab.SelectedTab = Me.tbpCauses
            ElseIf (AppUserSettings.InstanceSettings.SelectedAnalysisTab = UserSettings.AnalysisTab.Consequences) Then
                Me.tbcTab.SelectedTab = Me.tbpConsequences
            ElseIf (AppUserSettings.InstanceSettings.SelectedAnalysisTab = UserSettings.AnalysisTab.Safeguards) Then
                Me.tbcTab.SelectedTab = Me.tbpSafeguards
            ElseIf (AppUserSettings.InstanceSettings.SelectedAnalysisTab = UserSettings.AnalysisTab.Summary) Then
                Me.tbcTab.SelectedTab = Me.tbpSummary
            End If
            ' The page is loaded explicitly because selecting the page that is already selected
            ' raises no tab events. When Selected did fire, the page loads twice, but each loader
            ' reuses its existing collection, so the second call only reloads the data.
            Me.LoadCurrentTab()
        Finally
            ' The flag is cleared in Finally so that a failed load cannot leave SaveData
            ' permanently returning True and skipping every save.
            Me.isLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' The summary control comes from the designer and only needs its data reloaded. The other
    ''' pages go through loaders that create their collection on first use.
    ''' </summary>
    Private Sub LoadCurrentTab()

        If (Me.tbcTab.SelectedTab Is Me.tbpSummary) Then
            Me.ctlSummary.LoadData(Me.HazopData)
        ElseIf (Me.tbcTab.SelectedTab Is Me.tbpDeviationDetails) Then
            Me.LoadDeviationDetails()
        ElseIf (Me.tbcTab.SelectedTab Is Me.tbpCauses) Then
            Me.LoadCauses()
        ElseIf (Me.tbcTab.SelectedTab Is Me.tbpConsequences) Then
            Me.LoadConsequences()
        ElseIf (Me.tbcTab.SelectedTab Is Me.tbpSafeguards) Then
            Me.LoadSafeguards()
        End If

    End Sub

    ''' <summary>
    ''' Returns the save result of the active collection, and the summary page has nothing to save.
    ''' If no known page is selected, the function ends without a Return and yields False, which
    ''' makes Deselecting cancel the switch.
    ''' </summary>
    Public Overrides Function SaveData() As Boolean

        If (Me.isLoading) Then
            Return True
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpSummary) Then
            Return True
        ElseIf (Me.tbcTab.SelectedTab Is Me.tbpDeviationDetails) Then
            Return Me.deviationDetailsCollection.SaveData()
        ElseIf (Me.tbcTab.SelectedTab Is Me.tbpCauses) Then
            Return Me.causesCollection.SaveData()
        ElseIf (Me.tbcTab.SelectedTab Is Me.tbpConsequences) Then
            Return Me.consequencesCollection.SaveData()
        ElseIf (Me.tbcTab.SelectedTab Is Me.tbpSafeguards) Then
            Return Me.safeguardsCollection.SaveData()
        End If

    End Function

    ''' <summary>
    ''' Stores the choice so the next LoadData reopens this page, loads the page, and then raises
    ''' all three events so the host rebuilds its menus for the new page. Exceptions are shown in a
    ''' dialog instead of escaping the UI event.
    ''' </summary>
    Private Sub tbcTab_Selected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlEventArgs)
        Try
            If (Me.tbcTab.SelectedTab Is Me.tbpDeviationDetails) Then
                AppUserSettings.InstanceSettings.SelectedAnalysisTab = UserSettings.AnalysisTab.DeviationDetails
            ElseIf (Me.tbcTab.SelectedTab Is Me.tbpCauses) Then
                AppUserSettings.InstanceSettings.SelectedAnalysisTab = UserSettings.AnalysisTab.Causes
            ElseIf (Me.tbcTab.SelectedTab Is Me.tbpConsequences) Then
                AppUserSettings.InstanceSettings.SelectedAnalysisTab = UserSettings.AnalysisTab.Consequences
            ElseIf (Me.tbcTab.SelectedTab Is Me.tbpSafeguards) Then
                AppUserSettings.InstanceSettings.SelectedAnalysisTab = UserSettings.AnalysisTab.Safeguards
            ElseIf (Me.tbcTab.SelectedTab Is Me.tbpSummary) Then
                AppUserSettings.InstanceSettings.SelectedAnalysisTab = UserSettings.AnalysisTab.Summary
            End If
            Me.LoadCurrentTab()
            RaiseEvent UpdateAddMenus(Me, New System.EventArgs())
            RaiseEvent UpdateEditMenus(Me, New System.EventArgs())
            RaiseEvent UpdateReportList(Me, New System.EventArgs())
        Catch exception As System.Exception
            AppUtilities.ShowExceptionDialog(exception)
        End Try
    End Sub

    ''' <summary>
    ''' Example: on the causes page, if causesCollection.SaveData returns False, e.Cancel becomes
    ''' True and the user stays on the causes page with the unsaved edits. An exception also cancels
    ''' the switch.
    ''' </summary>
    Private Sub tbcTab_Deselecting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs)
        Try
            e.Cancel = Not Me.SaveData()
        Catch exception As System.Exception
            e.Cancel = True
            AppUtilities.ShowExceptionDialog(exception)
        End Try
    End Sub

    ''' <summary>
    ''' Relays the child's event with Me as the sender, so listeners see this control as the source
    ''' whichever collection raised it.
    ''' </summary>
    Private Sub Collections_UpdateEditMenus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            RaiseEvent UpdateEditMenus(Me, e)
        Catch exception As System.Exception
            AppUtilities.ShowExceptionDialog(exception)
        End Try
    End Sub

    ''' <summary>
    ''' Same relay for the add-menu event. A listener exception is caught here so it does not reach
    ''' the child collection.
    ''' </summary>
    Private Sub Collections_UpdateAddMenus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            RaiseEvent UpdateAddMenus(Me, e)
        Catch exception As System.Exception
            AppUtilities.ShowExceptionDialog(exception)
        End Try
    End Sub

    ''' <summary>
    ''' The handlers are attached only inside the Nothing check, so each collection is wired exactly
    ''' once. Attaching them on every load would make each child event fire several times.
    ''' UpdateCutState runs after LoadData so the cut state matches the freshly loaded records.
    ''' </summary>
    Private Sub LoadDeviationDetails()
        If (Me.deviationDetailsCollection Is Nothing) Then
            Me.deviationDetailsCollection = New Calbezo.Hazop.ControlCollections(Me.operationMode)
            Me.deviationDetailsCollection.Dock = System.Windows.Forms.DockStyle.Fill
            Me.tbpDeviationDetails.Controls.Add(Me.deviationDetailsCollection)
            AddHandler Me.deviationDetailsCollection.UpdateEditMenus, AddressOf Me.Collections_UpdateEditMenus
            AddHandler Me.deviationDetailsCollection.UpdateAddMenus, AddressOf Me.Collections_UpdateAddMenus
        End If
        ' The CollectionMode argument is what makes this shared control type show deviation
        ' details rather than causes, consequences or safeguards.
        Me.deviationDetailsCollection.LoadData(Me.HazopData, Calbezo.Hazop.ControlCollections.CollectionMode.DeviationDetail)
        Me.deviationDetailsCollection.UpdateCutState()
    End Sub

    Private Sub LoadCauses()
        If (Me.causesCollection Is Nothing) Then
            Me.causesCollection = New Calbezo.Hazop.ControlCollections(Me.operationMode)
            Me.causesCollection.Dock = System.Windows.Forms.DockStyle.Fill
            Me.tbpCauses.Controls.Add(Me.causesCollection)
            AddHandler Me.causesCollection.UpdateEditMenus, AddressOf Me.Collections_UpdateEditMenus
            AddHandler Me.causesCollection.UpdateAddMenus, AddressOf Me.Collections_UpdateAddMenus
        End If
        ' Same pattern as LoadDeviationDetails, with the Cause mode.
        Me.causesCollection.LoadData(Me.HazopData, Calbezo.Hazop.ControlCollections.CollectionMode.Cause)
        Me.causesCollection.UpdateCutState()
    End Sub

    Private Sub LoadConsequences()
        If (Me.consequencesCollection Is Nothing) Then
            Me.consequencesCollection = New Calbezo.Hazop.ControlCollections(Me.operationMode)
            Me.consequencesCollection.Dock = System.Windows.Forms.DockStyle.Fill
            Me.tbpConsequences.Controls.Add(Me.consequencesCollection)
            AddHandler Me.consequencesCollection.UpdateEditMenus, AddressOf Me.Collections_UpdateEditMenus
            AddHandler Me.consequencesCollection.UpdateAddMenus, AddressOf Me.Collections_UpdateAddMenus
        End If
        ' Same pattern, with the Consequence mode.
        Me.consequencesCollection.LoadData(Me.HazopData, Calbezo.Hazop.ControlCollections.CollectionMode.Consequence)
        Me.consequencesCollection.UpdateCutState()
        ' Only the consequences and safeguards loaders raise this event. When they are reached
        ' through Selected, the report list is told to update twice.
        RaiseEvent UpdateReportList(Me, New System.EventArgs())
    End Sub

    Private Sub LoadSafeguards()
        If (Me.safeguardsCollection Is Nothing) Then
            Me.safeguardsCollection = New Calbezo.Hazop.ControlCollections(Me.operationMode)
            Me.safeguardsCollection.Dock = System.Windows.Forms.DockStyle.Fill
            Me.tbpSafeguards.Controls.Add(Me.safeguardsCollection)
            AddHandler Me.safeguardsCollection.UpdateEditMenus, AddressOf Me.Collections_UpdateEditMenus
            AddHandler Me.safeguardsCollection.UpdateAddMenus, AddressOf Me.Collections_UpdateAddMenus
        End If
        ' Same pattern, with the Safeguard mode.
        Me.safeguardsCollection.LoadData(Me.HazopData, Calbezo.Hazop.ControlCollections.CollectionMode.Safeguard)
        Me.safeguardsCollection.UpdateCutState()
        RaiseEvent UpdateReportList(Me, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' False while loading. On the summary page no branch returns, so the getter yields the Boolean
    ''' default, False.
    ''' </summary>
    Public Overrides ReadOnly Property PasteEnabled As Boolean
        Get
            If (Me.isLoading) Then
                Return False
            End If
            If (Me.tbcTab.SelectedTab Is Me.tbpDeviationDetails) Then
                Return Me.deviationDetailsCollection.PasteEnabled
            ElseIf (Me.tbcTab.SelectedTab Is Me.tbpCauses) Then
                Return Me.causesCollection.PasteEnabled
            ElseIf (Me.tbcTab.SelectedTab Is Me.tbpConsequences) Then
                Return Me.consequencesCollection.PasteEnabled
            ElseIf (Me.tbcTab.SelectedTab Is Me.tbpSafeguards) Then
                Return Me.safeguardsCollection.PasteEnabled
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when no known page is selected. Unlike the edit commands, this includes the
    ''' summary page's own add-menu state.
    ''' </summary>
    Public Overrides ReadOnly Property UpdateAddMenuState As Calbezo.Hazop.AddMenuState
        Get
            If (Me.tbcTab.SelectedTab Is Me.tbpSummary) Then
                Return Me.ctlSummary.UpdateAddMenuState
            ElseIf (Me.tbcTab.SelectedTab Is Me.tbpDeviationDetails) Then
                Return Me.deviationDetailsCollection.UpdateAddMenuState
            ElseIf (Me.tbcTab.SelectedTab Is Me.tbpCauses) Then
                Return Me.causesCollection.UpdateAddMenuState
            ElseIf (Me.tbcTab.SelectedTab Is Me.tbpConsequences) Then
                Return Me.consequencesCollection.UpdateAddMenuState
            ElseIf (Me.tbcTab.SelectedTab Is Me.tbpSafeguards) Then
                Return Me.safeguardsCollection.UpdateAddMenuState
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The safeguards check sits in a separate If, but every earlier branch returns, so it behaves
    ''' like one more ElseIf. Nothing is the fallback.
    ''' </summary>
    Public Overrides ReadOnly Property UpdateMenuState As Calbezo.Hazop.MenuState
        Get
            If (Me.tbcTab.SelectedTab Is Me.tbpSummary) Then
                Return Me.ctlSummary.UpdateMenuState
            ElseIf (Me.tbcTab.SelectedTab Is Me.tbpDeviationDetails) Then
                Return Me.deviationDetailsCollection.UpdateMenuState
            ElseIf (Me.tbcTab.SelectedTab Is Me.tbpCauses) Then
                Return Me.causesCollection.UpdateMenuState
            ElseIf (Me.tbcTab.SelectedTab Is Me.tbpConsequences) Then
                Return Me.consequencesCollection.UpdateMenuState
            End If
            If (Me.tbcTab.SelectedTab Is Me.tbpSafeguards) Then
                Return Me.safeguardsCollection.UpdateMenuState
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Each branch returns, so at most one collection receives the clipboard. On the summary page
    ''' the call does nothing.
    ''' </summary>
    Public Overrides Sub ExtractDataFromClipboard(ByVal Clipboard As Calbezo.Hazop.Clipboard)
        If (Me.tbcTab.SelectedTab Is Me.tbpDeviationDetails) Then
            Me.deviationDetailsCollection.ExtractDataFromClipboard(Clipboard)
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpCauses) Then
            Me.causesCollection.ExtractDataFromClipboard(Clipboard)
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpConsequences) Then
            Me.consequencesCollection.ExtractDataFromClipboard(Clipboard)
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpSafeguards) Then
            Me.safeguardsCollection.ExtractDataFromClipboard(Clipboard)
            Return
        End If
    End Sub

    ''' <summary>
    ''' Same dispatch as ExtractDataFromClipboard, passing both the copy mode and the clipboard
    ''' through unchanged.
    ''' </summary>
    Public Overrides Sub PrepareDataForClipboard(ByVal CopyMode As Calbezo.Hazop.Clipboard.CopyMode, ByVal Clipboard As Calbezo.Hazop.Clipboard)
        If (Me.tbcTab.SelectedTab Is Me.tbpDeviationDetails) Then
            Me.deviationDetailsCollection.PrepareDataForClipboard(CopyMode, Clipboard)
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpCauses) Then
            Me.causesCollection.PrepareDataForClipboard(CopyMode, Clipboard)
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpConsequences) Then
            Me.consequencesCollection.PrepareDataForClipboard(CopyMode, Clipboard)
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpSafeguards) Then
            Me.safeguardsCollection.PrepareDataForClipboard(CopyMode, Clipboard)
            Return
        End If
    End Sub

    ''' <summary>
    ''' Also called from each loader right after loading. Here it only refreshes the selected
    ''' collection, and does nothing on the summary page.
    ''' </summary>
    Public Overrides Sub UpdateCutState()
        If (Me.tbcTab.SelectedTab Is Me.tbpDeviationDetails) Then
            Me.deviationDetailsCollection.UpdateCutState()
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpCauses) Then
            Me.causesCollection.UpdateCutState()
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpConsequences) Then
            Me.consequencesCollection.UpdateCutState()
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpSafeguards) Then
            Me.safeguardsCollection.UpdateCutState()
            Return
        End If
    End Sub

    ''' <summary>
    ''' The meaning of CopyMode is left to the collection. Nothing is copied from the summary page.
    ''' </summary>
    Public Overrides Sub CopyClick(ByVal CopyMode As Calbezo.Hazop.Clipboard.CopyMode)
        If (Me.tbcTab.SelectedTab Is Me.tbpDeviationDetails) Then
            Me.deviationDetailsCollection.CopyClick(CopyMode)
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpCauses) Then
            Me.causesCollection.CopyClick(CopyMode)
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpConsequences) Then
            Me.consequencesCollection.CopyClick(CopyMode)
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpSafeguards) Then
            Me.safeguardsCollection.CopyClick(CopyMode)
            Return
        End If
    End Sub

    ''' <summary>
    ''' Forwards the delete to the selected collection only, and does nothing on the summary page.
    ''' </summary>
    Public Overrides Sub DeleteClick()
        If (Me.tbcTab.SelectedTab Is Me.tbpDeviationDetails) Then
            Me.deviationDetailsCollection.DeleteClick()
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpCauses) Then
            Me.causesCollection.DeleteClick()
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpConsequences) Then
            Me.consequencesCollection.DeleteClick()
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpSafeguards) Then
            Me.safeguardsCollection.DeleteClick()
            Return
        End If
    End Sub

    ''' <summary>
    ''' The add goes to the selected collection. The summary page has no add action here, even
    ''' though it reports its own add-menu state.
    ''' </summary>
    Public Overrides Sub AddClick()
        If (Me.tbcTab.SelectedTab Is Me.tbpDeviationDetails) Then
            Me.deviationDetailsCollection.AddClick()
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpCauses) Then
            Me.causesCollection.AddClick()
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpConsequences) Then
            Me.consequencesCollection.AddClick()
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpSafeguards) Then
            Me.safeguardsCollection.AddClick()
            Return
        End If
    End Sub

    ''' <summary>
    ''' Spell checking covers only the records of the selected collection, not the other pages.
    ''' </summary>
    Public Overrides Sub SpellCheckClick()
        If (Me.tbcTab.SelectedTab Is Me.tbpDeviationDetails) Then
            Me.deviationDetailsCollection.SpellCheckClick()
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpCauses) Then
            Me.causesCollection.SpellCheckClick()
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpConsequences) Then
            Me.consequencesCollection.SpellCheckClick()
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpSafeguards) Then
            Me.safeguardsCollection.SpellCheckClick()
            Return
        End If
    End Sub

    ''' <summary>
    ''' Up is passed through unchanged, and the direction it means is decided by the collection. On
    ''' the summary page the click is ignored.
    ''' </summary>
    Public Overrides Sub RecordUpDownClick(ByVal Up As Boolean)
        If (Me.tbcTab.SelectedTab Is Me.tbpDeviationDetails) Then
            Me.deviationDetailsCollection.RecordUpDownClick(Up)
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpCauses) Then
            Me.causesCollection.RecordUpDownClick(Up)
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpConsequences) Then
            Me.consequencesCollection.RecordUpDownClick(Up)
            Return
        End If
        If (Me.tbcTab.SelectedTab Is Me.tbpSafeguards) Then
            Me.safeguardsCollection.RecordUpDownClick(Up)
            Return
        End If

    End Sub

End Class
