''' <summary>
''' A Windows form that lets the user choose one name from a project collection (deviation details,
''' causes, consequences, safeguards or actions) and, if requested, from the matching collections of
''' the project's libraries. The constructor sets captions from the collection's runtime type,
''' restores the saved library setting, fills a name cache with LoadData and shows every entry.
''' Typing in the search box refilters the cached names into the list view, and toggling the library
''' checkbox rebuilds the cache and saves the setting. Picking an item by the select link or by
''' double-click raises Selected with the item's text and closes the form with OK.
''' </summary>
Public Class FormSelectProjectCollectionEx

    Public Event Selected(ByVal sender As Object, ByVal Text As String)

    Private mProjectCollection As Data.ObjectBaseCollection
    ''' <summary>
    ''' Name and source pairs are built once per LoadData, so each keystroke filters this list
    ''' instead of reading the collections and reopening libraries again.
    ''' </summary>
    Private mProjectCollectionItems As List(Of ProjectCollectionSelectName) 'cache list of names
    ''' <summary>
    ''' Chooses which collection to read from each library; the captions are chosen separately from
    ''' the runtime type of the passed collection.
    ''' </summary>
    Private mType As CollectionColumn.CollectionType

    Public Sub New(ByVal Type As CollectionColumn.CollectionType, ByVal ProjectCollection As Data.ObjectBaseCollection)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Calbezo.Reporting.Service.SetFormLanguage(Me, False)

        'Add event handlers
        AddHandler Me.txtSearch.TextChanged, AddressOf txtSearch_TextChanged
        AddHandler Me.chkLibraries.CheckedChanged, AddressOf chkLibraries_CheckedChanged
        AddHandler Me.lnkClose.Click, AddressOf lnk_Click
        AddHandler Me.lnkSelect.Click, AddressOf lnk_Click
        AddHandler Me.lvwCauses.SelectedIndexChanged, AddressOf lvwCauses_SelectedIndexChanged
        AddHandler Me.lvwCauses.DoubleClick, AddressOf lvwCauses_DoubleClick

        mProjectCollection = ProjectCollection

        mType = Type

        'Update label depending on types
        mProjectCollectionItems = New List(Of ProjectCollectionSelectName)

        ' If the collection matches none of these types, the designer's caption and column header
        ' stay unchanged.
        If TypeOf ProjectCollection Is Data.DeviationDetails Then
            lvwCauses.Columns(0).Text = Translation.TranslateText("Deviation Details")
            Me.Text = Translation.TranslateText("Select") & " " & Translation.TranslateText("Deviation Detail")
        ElseIf TypeOf ProjectCollection Is Data.Causes Then
            lvwCauses.Columns(0).Text = Translation.TranslateText("Causes")
            Me.Text = Translation.TranslateText("Select") & " " & Translation.TranslateText("Cause")
        ElseIf TypeOf ProjectCollection Is Data.Consequences Then
            lvwCauses.Columns(0).Text = Translation.TranslateText("Consequences")
            Me.Text = Translation.TranslateText("Select") & " " & Translation.TranslateText("Consequence")
        ElseIf TypeOf ProjectCollection Is Data.Safeguards Then
            lvwCauses.Columns(0).Text = Translation.TranslateText("Safeguards")
            Me.Text = Translation.TranslateText("Select") & " " & Translation.TranslateText("Safeguard")
        ElseIf TypeOf ProjectCollection Is Data.Actions Then
            lvwCauses.Columns(0).Text = Translation.TranslateText("Actions")
            Me.Text = Translation.TranslateText("Select") & " " & Translation.TranslateText("Action")
        End If

        ' The checkbox is set before LoadData because LoadData reads it to decide whether library
        ' entries are added.
        chkLibraries.Checked = AppUserSettings.InstanceSettings.ProjectCollectionShowLibraries
        LoadData()

        'Load items
        FilterProjectCollection("")

    End Sub

    Public Sub FilterProjectCollection(ByVal name As String)
        Try
            ' BeginUpdate and the EndUpdate in Finally stop the list from redrawing for each added
            ' row, and the list is redrawn even if filling it throws.
            lvwCauses.BeginUpdate()
            lvwCauses.Items.Clear()

            'display the matching item(s)
            Dim matchingProjectCollectionItems = mProjectCollectionItems.Where(Function(projectCollectionSelectName) projectCollectionSelectName.Name.ToLower.Contains(name.ToLower)).ToList
            For Each item In matchingProjectCollectionItems
                Dim lvwItem As New ListViewItem(item.Name)
                lvwItem.SubItems.Add(item.Source)
                lvwCauses.Items.Add(lvwItem)
            Next
        Finally
            lvwCauses.EndUpdate()
        End Try
       
    End Sub

    Public Sub LoadData()

        ' Project entries are added first with the translated source "Project", then library
        ' entries with the library's name as source. Duplicates are kept, so one name can appear
        ' once per source.
        mProjectCollectionItems.Clear()
        For Each item As Data.ObjectBase In mProjectCollection
            If Not item.Name = "" Then
                mProjectCollectionItems.Add(New ProjectCollectionSelectName(item.Name, Translation.TranslateText("Project")))
            End If
        Next

        If chkLibraries.Checked Then
            ' Each library is opened through Project.OpenLibrary each time the cache is rebuilt.
            ' The list shown depends on mType rather than on the project collection's runtime
            ' type.
            For Each libraryInfo As Data.Library In mProjectCollection.ParentHazop.Libraries
                Dim Hazop As Data.Hazop = Project.OpenLibrary(libraryInfo)
                Dim libraryProjectCollection As Data.ObjectBaseCollection = Nothing

                If mType = CollectionColumn.CollectionType.Actions Then
                    libraryProjectCollection = Hazop.Actions
                ElseIf mType = CollectionColumn.CollectionType.DeviationDetails Then
                    libraryProjectCollection = Hazop.DeviationDetails
                ElseIf mType = CollectionColumn.CollectionType.Causes Then
                    libraryProjectCollection = Hazop.Causes
                ElseIf mType = CollectionColumn.CollectionType.Consequences Then
                    libraryProjectCollection = Hazop.Consequences
                ElseIf mType = CollectionColumn.CollectionType.Safeguards Then
                    libraryProjectCollection = Hazop.Safeguards
                End If

                For Each item As Data.ObjectBaseCustom In libraryProjectCollection
                    If Not item.Name = "" Then
                        mProjectCollectionItems.Add(New ProjectCollectionSelectName(item.Name, libraryInfo.Name))
                    End If
                Next
            Next
        End If

        ' LoadData does not change the list view itself, so this only resyncs the select link with
        ' the current selection.
        UpdateButtons()

    End Sub

#Region "event handlers"
    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'display the matching item(s)
            Me.FilterProjectCollection(txtSearch.Text)
        Catch ex As System.Exception
            'handle error 
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub chkLibraries_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLibraries.CheckedChanged
        Try
            ' The current search text is applied again so that toggling libraries keeps the user's
            ' filter.
            LoadData()
            'Refilter
            FilterProjectCollection(txtSearch.Text)
            ' The setting is saved only after the reload and refilter succeed, because an
            ' exception jumps to the error dialog first.
            AppUserSettings.InstanceSettings.ProjectCollectionShowLibraries = chkLibraries.Checked

        Catch ex As System.Exception
            'handle error 
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Both links close the form with OK. Only the select link raises Selected, so callers learn of
    ''' a choice from the event, not from DialogResult.
    ''' </summary>
    Private Sub lnk_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            'Match to button
            If sender Is lnkSelect Then
                'Raise event
                RaiseEvent Selected(Me, lvwCauses.SelectedItems(0).Text)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If

        Catch ex As System.Exception
            'handle error 
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lvwCauses_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            UpdateButtons()
        Catch ex As System.Exception
            'handle error 
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lvwCauses_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' A double-click on empty space has no selection, so the count check avoids indexing
            ' an empty collection.
            If lvwCauses.SelectedItems.Count > 0 Then
                'Raise event
                RaiseEvent Selected(Me, lvwCauses.SelectedItems(0).Text)

                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As System.Exception
            'handle error 
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub UpdateButtons()
        'Enable and disable buttons 
        If Me.lvwCauses.SelectedItems.Count > 0 Then
            Me.lnkSelect.Enabled = True
        Else
            Me.lnkSelect.Enabled = False
        End If

    End Sub

#End Region

End Class
