' Shows and edits the study records for one chosen session and node, narrowed further by parameter
' and guide word or by deviation, in a virtual-mode grid that stores no cell values itself.
' LoadData takes a subset of the project's records into mStudyRecords, builds columns from the
' study grid setup in stored display order, and adds one row per record, so row i always stands
' for mStudyRecords.Item(i) with any new-record row after them. Cells are read and written through
' OnCellValueNeeded and OnCellValuePushed, which route by column name and ColumnTag kind to record
' properties, link collections or numbered custom fields. Adds, deletes, moves and resizes are
' applied to both the subset and the project collection and recorded as undo steps, while the
' flags mblnInitialising, mblnIgnoreColumnWidthChanged and mblnSuppressUndo mute those handlers
' during bulk work. SaveData writes column order back to the setup and refuses while the last
' validation failed.
Imports Calbezo.Hazop.Data

Partial Public Class ControlStudyGrid
    Inherits ControlDataViewGridEx

    ''' <summary>
    ''' Raised when row validation accepts a newly added record, after a row's record is deleted,
    ''' and after a paste; the argument is True only for the paste.
    ''' </summary>
    Public Event StudyUpdated(ByVal sender As Object, ByVal e As StudyUpdatedEventArgs)
    ''' <summary>
    ''' Carries a translated message saying whether and why editing is enabled; SetModeState raises
    ''' it every time it runs.
    ''' </summary>
    Public Event ModifyStateChanged(ByVal sender As Object, ByVal e As ModifyStudyStateEventArgs)
    ''' <summary>
    ''' Raised with the maximise check box's new checked state whenever the box is toggled.
    ''' </summary>
    Public Event Maximise(ByVal sender As Object, ByVal e As MaximiseEventArgs)
    ''' <summary>
    ''' Carries the MenuState built by UpdateEditMenuState, so a host can enable its own menus the
    ''' same way the popup menu items are enabled.
    ''' </summary>
    Public Event UpdateEditMenus(ByVal sender As Object, ByVal e As StudyUpdateEditMenusEventArgs)
    ''' <summary>
    ''' Raised for clipboard shortcuts and most popup menu items; the grid itself does not copy,
    ''' cut, paste, delete through the popup or format, it leaves that to the handler of this event.
    ''' </summary>
    Public Event StudyPopup(ByVal sender As Object, ByVal e As StudyPopupEventArgs)

    ''' <summary>
    ''' The whole project the grid works on; it is also placed in Me.Tag by LoadData and must be set
    ''' before any handler that reads it runs.
    ''' </summary>
    Friend _hazopData As Data.Hazop
    ''' <summary>
    ''' Session of the current view; Guid.Empty means the view spans sessions, which adds a sessions
    ''' column and blocks adding rows and pasting.
    ''' </summary>
    Private SessionID As Guid
    ''' <summary>
    ''' Node of the current view; Guid.Empty means the view spans nodes, which adds a nodes column
    ''' and blocks adding rows and pasting.
    ''' </summary>
    Private NodeID As Guid
    ''' <summary>
    ''' Used only when mblnUseParameterGuideWords is True; Guid.Empty adds a parameters column and
    ''' stops new rows from being added.
    ''' </summary>
    Private ParameterID As Guid
    ''' <summary>
    ''' Used only when mblnUseParameterGuideWords is True; Guid.Empty adds a guide words column and
    ''' stops new rows from being added.
    ''' </summary>
    Private GuideWordID As Guid
    ''' <summary>
    ''' Used only when mblnUseParameterGuideWords is False; Guid.Empty adds a deviations column and
    ''' stops new rows from being added.
    ''' </summary>
    Private DeviationID As Guid
    ''' <summary>
    ''' The records shown, in row order; every row handler indexes it by row index, so it must grow
    ''' and shrink in step with the grid rows.
    ''' </summary>
    Private mStudyRecords As Data.StudyRecords
    ''' <summary>
    ''' Row index of a record just created by OnUserAddedRow; OnRowsRemoved removes this index
    ''' instead of the event's index while it is not -1, and OnRowValidated sets it back to -1.
    ''' </summary>
    Private intRow As Integer
    ' Set while OnCellBeginEdit raises UserAddedRow for the new-record row on Mono.
    Private mblnEditingNewRow As Boolean
    ''' <summary>
    ''' Set from LoadData's ReadMode; AddColumns then makes every column read-only and SetModeState
    ''' only reports that editing is disabled without touching columns.
    ''' </summary>
    Private ReadOnlyMode As Boolean = False
    ''' <summary>
    ''' Point offset added to the default cell and heading font sizes; also added when
    ''' OnRowHeightInfoNeeded measures the minimum row height.
    ''' </summary>
    Private mintFontSize As Integer
    ''' <summary>
    ''' True when SetModeState found an earlier session with EditAllSessions off; OnRowValidating
    ''' then skips all checks since nothing in the row can change.
    ''' </summary>
    Private mblnReadOnlyStudyRecordView As Boolean = False
    ''' <summary>
    ''' Default font sizes read from the setup at the end of LoadData; IncreaseFontSize adds its
    ''' offset to these rather than to the current fonts, so sizes do not grow with repeated calls.
    ''' </summary>
    Private mintDefaultFontSizeCell, mintDefaultFontSizeHead As Integer
    ''' <summary>
    ''' Copy of the current row's record taken when the row is entered; OnRowValidating compares it
    ''' with the record to decide whether an edit undo step is needed, and Nothing means no edit to
    ''' compare.
    ''' </summary>
    Private mimStudyRecordBeforeEdit As StudyRecordEx
    ''' <summary>
    ''' Marks the current row as a freshly added record, so OnRowValidating raises StudyUpdated and
    ''' adds an add undo step instead of an edit step; OnRowEnter clears it.
    ''' </summary>
    Private mblnAddingRow As Boolean
    ''' <summary>
    ''' Lets records of sessions other than the latest one be edited; read by SetModeState and
    ''' EditEnabled.
    ''' </summary>
    Private mblnEditAllSessions As Boolean
    ''' <summary>
    ''' While True, painting, row and cell validation, column width handling and row height undo
    ''' steps are skipped; LoadData and ExtractDataFromClipboard set it around bulk changes.
    ''' </summary>
    Private mblnInitialising As Boolean = False
    ''' <summary>
    ''' Chooses how records are placed: by parameter and guide word when True, by deviation when
    ''' False; it decides the subset query, the reference columns and the IDs given to new and
    ''' pasted records.
    ''' </summary>
    Private mblnUseParameterGuideWords As Boolean = True
    ''' <summary>
    ''' Passed to the subset query; AddColumns also leaves out the collection column that matches
    ''' the mode.
    ''' </summary>
    Private mSubsetMode As Data.StudyRecords.SubsetMode
    Private mSubsetID As GuidEx = Nothing

    ''' <summary>
    ''' Set around programmatic size changes so OnColumnWidthChanged and OnRowHeightInfoPushed do
    ''' not treat them as user resizes, which would add undo steps and autofit rows again.
    ''' </summary>
    Private mblnIgnoreColumnWidthChanged As Boolean = False
    ''' <summary>
    ''' Read and cleared on each mouse up, where True adds a column position undo step.
    ''' </summary>
    Private mblnColumnMoved As Boolean = False
    ''' <summary>
    ''' Stops autofit, column width and layout reset from adding undo steps; set while fonts are
    ''' applied, while saved widths are restored and during a paste.
    ''' </summary>
    Private mblnSuppressUndo As Boolean = False
    ''' <summary>
    ''' Becomes False when a row or cell validation cancels; SaveData returns False and saves
    ''' nothing until a later validation passes.
    ''' </summary>
    Private mblnIsValidData As Boolean = True
    ''' <summary>
    ''' Set when rows are added or removed or a cell edit ends, cleared only by LoadData; exposed
    ''' through IsModified.
    ''' </summary>
    Private mblnRowsModified As Boolean = False
    ''' <summary>
    ''' Set whenever a column's display index changes; SaveUsingParameterGuideWordIDs turns it into
    ''' one undo step and clears it.
    ''' </summary>
    Private mblnColumnLayoutModified As Boolean = False

    ' information held in the tag of each grid column
    Friend Class ColumnTag
        ''' <summary>
        ''' Decides how the column's values are read and written, whether it can be edited
        ''' (ColumnReadOnly), whether it is validated and which spell check it gets.
        ''' </summary>
        Friend _kind As ColumnKind

        ' risk ranking matrix value columns hold the risk ranking object,
        ' risk ranking input field columns hold the input field object
        Friend _riskRanking As RiskRanking
        Friend _inputField As RiskRankingInputField
        ''' <summary>
        ''' The setup entry behind the column; user width changes are written to it and
        ''' SaveUsingParameterGuideWordIDs writes the column's display position back to it.
        ''' </summary>
        Friend _column As StudyColumn

        ''' <summary>
        ''' Width the setup held when the column was built; LoadData widens a column back to it when
        ''' autofit left the column narrower.
        ''' </summary>
        Friend _savedWidth As Integer

        ''' <summary>
        ''' column must not be Nothing, since its width is read here; ranking and inputField are
        ''' Nothing except for risk output and risk input columns.
        ''' </summary>
        Public Sub New(ByVal kind As ColumnKind, ByVal ranking As RiskRanking, ByVal inputField As RiskRankingInputField, ByVal column As StudyColumn)
            _riskRanking = ranking
            _inputField = inputField
            _kind = kind
            _column = column
            _savedWidth = column.Width
        End Sub

        ''' <summary>
        ''' Reference columns show session, node, parameter, guide word or deviation IDs, Collection
        ''' columns show linked lists, Number is the record number column, and RiskInput and
        ''' RiskOutput are risk ranking fields.
        ''' </summary>
        Friend Enum ColumnKind
            Standard = 0
            RiskInput = 1
            RiskOutput = 2
            Reference = 3
            Collection = 4
            Custom = 5
            Number = 6
        End Enum
    End Class

    ''' <summary>
    ''' Operations run by Command; Up and Down also come from the popup menu.
    ''' </summary>
    Public Enum CommandType
        Add
        Delete
        AutofitColumns
        AutofitRows
        Up
        Down
        Spelling
        ResetColumnLayout
    End Enum

    ''' <summary>
    ''' Assigning the value it already has does nothing, so the constructor's assignment of False
    ''' never reaches SetModeState, which needs _hazopData from LoadData.
    ''' </summary>
    Public Property EditAllSessions() As Boolean
        Get
            Return mblnEditAllSessions
        End Get
        Set(ByVal Value As Boolean)
            If Value <> mblnEditAllSessions Then
                mblnEditAllSessions = Value
                SetModeState(Value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows or hides the check box drawn in the grid's top left corner.
    ''' </summary>
    Public Property MaximiseButtonVisible() As Boolean
        Get
            Return chkMaximise.Visible
        End Get
        Set(ByVal Value As Boolean)
            chkMaximise.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' Reports only row additions, removals and finished cell edits since the last LoadData; column
    ''' layout changes are tracked separately.
    ''' </summary>
    Public ReadOnly Property IsModified As Boolean
        Get
            Return mblnRowsModified
        End Get
    End Property

    ''' <summary>
    ''' False after the most recent row or cell validation cancelled; SaveData checks it before
    ''' writing anything.
    ''' </summary>
    Public ReadOnly Property IsValidData As Boolean
        Get
            Return mblnIsValidData
        End Get
    End Property

    ''' <summary>
    ''' Sets up a virtual-mode grid with handlers for the start timer, the maximise box and all
    ''' popup menu items; no data is shown until LoadData runs.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.EditAllSessions = False
        ' No column autosizing, so column widths come from the setup and only change through
        ' autofit commands or the user.
        Me.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        ' In virtual mode the grid keeps no cell values; each value is asked for in
        ' OnCellValueNeeded and each edit is handed to OnCellValuePushed.
        Me.VirtualMode = True
        Me.ShowCellErrors = True
        Me.ShowRowErrors = False
        ' Row heights are left to OnRowHeightInfoNeeded, which reads the height stored with each
        ' record.
        Me.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        Me.ShowRowErrorsEx = True

        ' Disable Themed Column Headers
        Me.EnableHeadersVisualStyles = False
        ' Headings start in autosize mode; SetColumnHeadingsHeight may later switch this off to
        ' keep room for the maximise box.
        Me.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize

        ' Each tick runs one row autofit and then turns the timer off.
        AddHandler timStart.Tick, AddressOf timStart_Tick
        AddHandler chkMaximise.CheckedChanged, AddressOf chkMaximise_CheckedChanged
        AddHandler mnuPopCellFormat.Click, AddressOf HandleStudyPopupCommands
        AddHandler mnuPopColumnHeadingFormat.Click, AddressOf HandleStudyPopupCommands
        AddHandler mnuPopCopy.Click, AddressOf HandleStudyPopupCommands
        AddHandler mnuPopCut.Click, AddressOf HandleStudyPopupCommands
        AddHandler mnuPopDelete.Click, AddressOf HandleStudyPopupCommands
        AddHandler mnuPopPaste.Click, AddressOf HandleStudyPopupCommands
        AddHandler mnuPopRecordUp.Click, AddressOf HandleStudyPopupCommands
        AddHandler mnuPopRecordDown.Click, AddressOf HandleStudyPopupCommands
    End Sub

    ''' <summary>
    ''' Rebuilds the whole grid for a new selection: empties rows and columns, fetches the record
    ''' subset, decides whether rows can be added, builds columns, adds one virtual row per record
    ''' and applies the edit mode. The Finally block always applies fonts, row heights and saved
    ''' widths, even after a failure. Command ResetColumnLayout and Reload call it again with the
    ''' grid's own stored selection.
    ''' </summary>
    Public Sub LoadData(ByVal HazopData As Data.Hazop, _
            ByVal SessionID As Guid, _
            ByVal NodeID As Guid, _
            ByVal ParameterID As Guid, _
            ByVal GuideWordID As Guid, _
            ByVal DeviationID As Guid, _
            ByVal ReadMode As Boolean, _
            ByVal UseParameterGuideWords As Boolean, _
            Optional ByVal SubsetMode As Data.StudyRecords.SubsetMode = Data.StudyRecords.SubsetMode.Normal, _
            Optional ByVal SubsetID As GuidEx = Nothing)

        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Handlers that check Me.Enabled (OnCellValueNeeded, OnRowsRemoved, OnRowEnter) do
            ' nothing while the grid is rebuilt.
            Me.Enabled = False

            mblnInitialising = True

            Me.mblnUseParameterGuideWords = UseParameterGuideWords
            Me.mSubsetMode = SubsetMode
            Me.mSubsetID = SubsetID

            mblnRowsModified = False

            ' With the grid disabled, the OnRowsRemoved raised here returns at once, so clearing
            ' the rows does not delete any records from the project.
            Rows.Clear()

            ' OnPaint skips painting while initialising, so the flag is dropped just long enough
            ' for Refresh to paint the emptied grid, then set again for the rebuild.
            mblnInitialising = False
            Me.Refresh()
            mblnInitialising = True
            ' Columns are disposed before the collection is cleared, then rebuilt from scratch by
            ' AddColumns.
            For Each column As DataGridViewColumn In Columns
                column.Dispose()
            Next column
            Columns.Clear()

            ' The previous subset gets DeleteAll(True) before the reference is replaced; on the
            ' first load there is none.
            If Not mStudyRecords Is Nothing Then mStudyRecords.DeleteAll(True)
            _hazopData = HazopData

            Me.ReadOnlyMode = ReadMode
            mblnReadOnlyStudyRecordView = False

            ' The subset is chosen by parameter and guide word, or by deviation, so the IDs that
            ' do not belong to the active scheme are not used in the query.
            If mblnUseParameterGuideWords Then
                mStudyRecords = _hazopData.StudyRecords.GetSubset(SessionID, NodeID, ParameterID, GuideWordID, SubsetMode, SubsetID)
            Else
                mStudyRecords = CType(_hazopData.StudyRecords.GetSubset(SessionID, NodeID, DeviationID, SubsetMode, SubsetID), Data.StudyRecords)
            End If

            Me.Tag = _hazopData

            Me.SessionID = SessionID
            Me.NodeID = NodeID
            Me.ParameterID = ParameterID
            Me.GuideWordID = GuideWordID
            Me.DeviationID = DeviationID

            ' it's only possible to add records when on a specific node, parameter, guide word or node, deviation
            If ReadMode = False Then
                ' CreateNewStudyRecord copies these IDs into each new record, so a row can only be
                ' added when every ID it needs is fixed; for example a set session and node with
                ' an empty guide word gives no new-record row.
                If mblnUseParameterGuideWords Then
                    If SessionID <> Guid.Empty And NodeID <> Guid.Empty And ParameterID <> Guid.Empty And GuideWordID <> Guid.Empty Then
                        Me.AllowUserToAddRows = True
                    Else
                        Me.AllowUserToAddRows = False
                    End If
                Else
                    If SessionID <> Guid.Empty And NodeID <> Guid.Empty And DeviationID <> Guid.Empty Then
                        Me.AllowUserToAddRows = True
                    Else
                        Me.AllowUserToAddRows = False
                    End If
                End If
            Else
                Me.AllowUserToAddRows = False
            End If

            ' Columns must exist before rows are added, since each row's values and heights are
            ' asked for column by column.
            AddColumns(ReadMode)

            ' This overload needs a count of at least 1, hence the guard; the rows are
            ' placeholders whose values come from mStudyRecords by index.
            If mStudyRecords.Count > 0 Then Rows.Add(mStudyRecords.Count)
            ' Runs after the columns exist because it sets each column's read-only state.
            SetModeState(EditAllSessions)

            SetColumnHeadingsHeight()

        Catch ex As Exception
            Throw ex
        Finally

            ' Read in Finally so the default sizes are known even when the load failed;
            ' IncreaseFontSize relies on them.
            mintDefaultFontSizeCell = CInt(_hazopData.Setup.SetupStudyGrid.CellFormats.GetDefaultCellFormat().Font.Size)
            mintDefaultFontSizeHead = CInt(_hazopData.Setup.SetupStudyGrid.CellFormats.GetDefaultColumnHeadingFormat().Font.Size)

            Me.Enabled = True

            ' allow editing in place (except for memo fields) 1 click to change cells
            Me.EditOnCellEntry = AppUserSettings.InstanceSettings.StudyEditOnEntry

            ' set the font size
            mintFontSize = AppUserSettings.InstanceSettings.StudyFontSizeScale
            ' First pass applies fonts without autofit while still initialising; the second call,
            ' after the flag is cleared, applies them again and autofits columns and rows with
            ' undo suppressed.
            IncreaseFontSize(mintFontSize, False)

            If Me.Rows.Count > 0 Then
                ' The following code fixes an ordinal 0 invalid argument bug
                If Me.Rows(Me.Rows.Count - 1).IsNewRow Then Me.AutoResizeRow(Me.Rows.Count - 1)
            End If

            Me.AutoResizeColumnHeadersHeight()

            ' Stores larger preferred heights into the records, which OnRowHeightInfoNeeded then
            ' returns.
            SetAllRowHeights()

            mblnInitialising = False
            ' Menu state is recomputed only once the grid has its rows, columns and selection.
            OnUpdateEditMenus(New EventArgs)

            IncreaseFontSize(mintFontSize, True)

            ' The width changes below go through OnColumnWidthChanged, which writes them to the
            ' setup and autofits rows; suppression keeps them out of the undo list.
            mblnSuppressUndo = True

            Try
                ' restore the stored column widths where the autofit made them narrower
                For Each column As DataGridViewColumn In Me.Columns
                    Dim col As ColumnTag = CType(column.Tag, ColumnTag)

                    ' Only widens: with a saved width of 200, an autofit width of 120 becomes 200,
                    ' while an autofit width of 250 is kept.
                    If col._savedWidth > column.Width Then
                        column.Width = col._savedWidth
                    End If
                Next column

            Finally
                mblnSuppressUndo = False
            End Try
            Me.Invalidate()

            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns False without saving while the last validation failed; otherwise writes column
    ''' positions to the setup and the current selection to the project settings.
    ''' </summary>
    Public Function SaveData() As Boolean

        If mblnIsValidData = False Then Return False

        SaveUsingParameterGuideWordIDs()
        UpdateMenu()

        Return True
    End Function

    ''' <summary>
    ''' Runs one grid operation; each branch that changes records, heights or layout records its own
    ''' undo step unless mblnSuppressUndo is set.
    ''' </summary>
    Public Sub Command(ByVal Command As CommandType)

        If Command = CommandType.Add Then
            ' The record is added to the project and the subset first, so the row added next
            ' already has a record at its index.
            CreateNewStudyRecord()
            ' Mono pushes the new row's height as it is added; that is no user resize.
            mblnIgnoreColumnWidthChanged = True
            Me.Rows.Add()
            mblnIgnoreColumnWidthChanged = False
            ' The grid inserts the row above the new-record row, so the added record sits at
            ' Rows.Count - 2; with 3 records and a new-record row there are 5 rows after the add
            ' and the record is row 3.
            Me.CurrentCell = Me.Rows(Me.Rows.Count - 2).Cells(0)
            Me.BeginEdit(False)

            ' Done after moving the current cell, because entering the row through OnRowEnter
            ' takes a snapshot and clears mblnAddingRow; resetting both here makes OnRowValidating
            ' record this row as an add.
            mimStudyRecordBeforeEdit = Nothing
            mblnAddingRow = True
        ElseIf Command = CommandType.AutofitColumns Then
            Try
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ' The flag stops OnColumnWidthChanged from autofitting rows and adding an undo
                ' step for every column, so the whole autofit gives one undo step; widths are
                ' still written to the setup.
                mblnIgnoreColumnWidthChanged = True
                AutoResizeColumns()
                UpdateMenu()
                If Not mblnSuppressUndo Then
                    _hazopData._undo.AddStep(Translation.TranslateText("Autofit columns"))
                    _hazopData.Modified = True
                End If
            Catch ex As Exception
                Throw ex
            Finally
                mblnIgnoreColumnWidthChanged = False
                System.Windows.Forms.Cursor.Current = Cursors.Default
            End Try
        ElseIf Command = CommandType.AutofitRows Then
            Try
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ' Heights pushed by the autofit are stored in each record by
                ' OnRowHeightInfoPushed, without a row height undo step per row.
                mblnIgnoreColumnWidthChanged = True
                AutoResizeRows()
                UpdateMenu()
                If Not mblnSuppressUndo Then _hazopData._undo.AddStep(Translation.TranslateText("Autofit rows"))
            Catch ex As Exception
                Throw ex
            Finally
                mblnIgnoreColumnWidthChanged = False
                System.Windows.Forms.Cursor.Current = Cursors.Default
            End Try
            ' Row autofit can change heading heights, so the maximise box room is checked again.
            SetColumnHeadingsHeight()
        ElseIf Command = CommandType.ResetColumnLayout Then
            Try
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ' Only when the data is valid: the stored display indices are reset in the setup
                ' and the grid is rebuilt from them with the current selection, subset mode and
                ' read mode.
                If SaveData() Then
                    _hazopData.Setup.SetupStudyGrid.ResetDisplayIndices()
                    LoadData(_hazopData, SessionID, NodeID, ParameterID, GuideWordID, DeviationID, ReadOnlyMode, Me.mblnUseParameterGuideWords, Me.mSubsetMode, mSubsetID)
                    If Not mblnSuppressUndo Then _hazopData._undo.AddStep(Translation.TranslateText("Reset column layout"))
                End If
            Finally
                System.Windows.Forms.Cursor.Current = Cursors.Default
            End Try
        ElseIf Command = CommandType.Delete Then
            ' Delete any currently selected rows
            Dim rowIndex As Integer
            ' Runs from the last row down, so removing a row does not shift rows still to be
            ' visited; each removal goes through OnRowsRemoved, which deletes that record and adds
            ' its own undo step, so deleting rows 1 and 3 removes row 3 first and adds two steps.
            For rowIndex = Rows.Count - 1 To 0 Step -1
                ' don't delete the new row
                If Rows(rowIndex).IsNewRow = False Then
                    If Rows(rowIndex).Selected = True Then
                        Rows.RemoveAt(rowIndex)
                    End If
                End If
            Next rowIndex
        ElseIf Command = CommandType.Up Then
            Dim selectedStudyRecord As StudyRecord = GetSelectedStudyRecord()
            Dim index As Integer
            Dim heightAbove As Integer

            ' The code treats the returned index as the row the record left: selection moves to
            ' the row above and the two row heights are swapped, so each row keeps the height of
            ' the record now shown in it. The Up menu item is enabled only for a single selected
            ' record below the first row, which keeps index - 1 in range.
            index = _hazopData.StudyRecords.MoveUp(selectedStudyRecord, mStudyRecords)
            heightAbove = Rows(index - 1).Height
            Dim height As Integer = Rows(index).Height

            Rows(index).Selected = False
            Rows(index - 1).Selected = True
            Rows(index - 1).Height = height
            Rows(index).Height = heightAbove

            UpdateMenu()

            _hazopData._undo.AddStep(Translation.TranslateText("Study record up"))
            Me.Refresh()

            OnUpdateEditMenus(New EventArgs)

        ElseIf Command = CommandType.Down Then
            Dim selectedStudyRecord As StudyRecord = GetSelectedStudyRecord()
            Dim index As Integer
            Dim aboveHeight As Integer
            ' Mirror of Up: selection moves to the row below and heights are swapped; the Down
            ' item is enabled only when the single selected record is not the last one, keeping
            ' index + 1 in range.
            index = _hazopData.StudyRecords.MoveDown(selectedStudyRecord, mStudyRecords)
            aboveHeight = Rows(index).Height
            Dim height As Integer = Rows(index + 1).Height

            Rows(index).Selected = False
            Rows(index + 1).Selected = True
            Rows(index).Height = height
            Rows(index + 1).Height = aboveHeight

            UpdateMenu()

            _hazopData._undo.AddStep(Translation.TranslateText("Study record down"))
            Me.Refresh()

            OnUpdateEditMenus(New EventArgs)

        ElseIf Command = CommandType.Spelling Then
            Spell()
        End If

    End Sub

    ''' <summary>
    ''' Turns the row the user started typing in into a record. On Windows e.Row is the new-record
    ''' row the grid appends below it, so e.Row.Index - 1 is the added record's row: with 2 records,
    ''' typing into row 2 gives e.Row.Index 3 and intRow 2, the index CreateNewStudyRecord's record
    ''' takes in the subset. Failures are shown in a dialog instead of being thrown.
    ''' </summary>
    Protected Overrides Sub OnUserAddedRow(ByVal e As System.Windows.Forms.DataGridViewRowEventArgs)
        If AppUtilities.IsMonoRuntime AndAlso Not mblnEditingNewRow Then Exit Sub
        Try
            ' when a record is added by the user raise a study update event
            mblnAddingRow = True

            ' occurs when the row is complete
            intRow = e.Row.Index - 1

            ' Make sure the record is added to the database
            CreateNewStudyRecord()

            ' Sizes the row to its contents once the record exists, so OnRowHeightInfoPushed
            ' stores a height for it.
            AutoResizeRow(e.Row.Index)

            MyBase.OnUserAddedRow(e)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)

        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' The popup opens at the pointer before the base handler runs; its items were enabled
            ' earlier by OnUpdateEditMenus and PasteEnabled.
            mnuPop.Show(Me, e.X, e.Y)
        End If

        MyBase.OnMouseUp(e)

        ' A column move ends on mouse up, so a single undo step is added for the whole drag.
        If mblnColumnMoved Then
            UpdateMenu()
            _hazopData._undo.AddStep(Translation.TranslateText("Column position"))
        End If

        mblnColumnMoved = False

    End Sub

    ''' <summary>
    ''' Ctrl+C, Ctrl+V and Ctrl+X act on selected rows through the StudyPopup event; only copy keeps
    ''' the base handler from running, while for paste and cut it still runs with Handled set. Paste
    ''' also needs PasteEnabled, which refreshes the popup paste item as it is read.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim key As Boolean = True

        ' Check CTRL + c key
        If e.KeyCode = Keys.C AndAlso e.Modifiers = Keys.Control Then
            If Me.SelectedRows.Count > 0 Then
                RaiseEvent StudyPopup(Me, New StudyPopupEventArgs(StudyPopupEventArgs.PopupMode.Copy))
                e.Handled = True
                key = False
            End If
        ElseIf e.KeyCode = Keys.V AndAlso e.Modifiers = Keys.Control Then
            If Me.SelectedRows.Count > 0 And Me.PasteEnabled Then
                RaiseEvent StudyPopup(Me, New StudyPopupEventArgs(StudyPopupEventArgs.PopupMode.Paste))
                e.Handled = True
            End If
        ElseIf e.KeyCode = Keys.X AndAlso e.Modifiers = Keys.Control Then
            If Me.SelectedRows.Count > 0 Then
                RaiseEvent StudyPopup(Me, New StudyPopupEventArgs(StudyPopupEventArgs.PopupMode.Cut))
                e.Handled = True
            End If
        End If

        If key = True Then MyBase.OnKeyDown(e)

    End Sub

    ''' <summary>
    ''' Record rows take the height stored in their record, while the new-record row keeps the
    ''' grid's own height; every row is then raised to a floor of the sample text height for the
    ''' default font plus the font offset, plus 16. With a measured text height of 15 the floor is
    ''' 31, so a stored height of 20 is shown as 31.
    ''' </summary>
    Protected Overrides Sub OnRowHeightInfoNeeded(ByVal e As System.Windows.Forms.DataGridViewRowHeightInfoNeededEventArgs)
        If e.RowIndex < mStudyRecords.Count Then e.Height = mStudyRecords.Item(e.RowIndex).RowHeight

        Dim cellFormat As GridCellFormat = _hazopData.Setup.SetupStudyGrid.CellFormats.GetDefaultCellFormat()
        Dim minHeight As Integer = AppUtilities.MeasureSampleTextHeight(Me.Handle, New Font(cellFormat.Font.FamilyName, cellFormat.Font.Size + mintFontSize, cellFormat.Font.Style)) + 16
        If e.Height < minHeight Then e.Height = minHeight
        MyBase.OnRowHeightInfoNeeded(e)

    End Sub

    Protected Overrides Sub OnRowHeightInfoPushed(ByVal e As System.Windows.Forms.DataGridViewRowHeightInfoPushedEventArgs)
        If e.RowIndex < mStudyRecords.Count Then
            ' The pushed height is kept in the record, which is where OnRowHeightInfoNeeded reads
            ' it back; the new-record row has no record and stores nothing.
            mStudyRecords.Item(e.RowIndex).RowHeight = e.Height
            ' Autofit and collection-editor resizes set the ignore flag, so only user row resizing
            ' adds an undo entry. Mono also pushes heights while LoadData adds the rows.
            If Not mblnIgnoreColumnWidthChanged AndAlso Not mblnInitialising Then
                UpdateMenu()
                _hazopData._undo.AddStep(Translation.TranslateText("Resize row height"))
            End If
        End If

        MyBase.OnRowHeightInfoPushed(e)
    End Sub

    Protected Overrides Sub OnRowValidated(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            ' reset the add row index after a record is added with autoenter
            intRow = -1

            ' set any auto risk ranking matrix cells to readonly
            For Each column As DataGridViewColumn In Me.Columns
                Dim col As ColumnTag = CType(column.Tag, ColumnTag)
                ' After every validated row, each risk output column's RiskRanking object is set
                ' Locked.
                If col._kind = ColumnTag.ColumnKind.RiskOutput Then col._riskRanking.Locked = True
            Next column

            MyBase.OnRowValidated(e)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Cancels leaving a row unless each risk output cell holds a non-empty Guid and, when that
    ''' matrix value is critical, the record has at least one action. When the row is accepted, an
    ''' undo step is added for a changed record, or StudyUpdated is raised and an add step recorded
    ''' for a new one. If several risk columns fail, the last one's error text is kept; a cancel
    ''' also makes SaveData refuse.
    ''' </summary>
    Protected Overrides Sub OnRowValidating(ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs)
        Try

            ' Reset before the early exits, so skipped rows always count as valid.
            mblnIsValidData = True

            If mblnInitialising Then Exit Sub

            If mblnReadOnlyStudyRecordView Then Exit Sub

            ' Don't validate the new row
            If Rows(e.RowIndex).IsNewRow Then Exit Sub

            Dim column As DataGridViewColumn
            Dim colData As ColumnTag
            Dim valid As Boolean

            For Each column In Me.Columns
                colData = CType(column.Tag, ColumnTag)
                If colData._kind = ColumnTag.ColumnKind.RiskOutput Then
                    valid = True
                    ' Nothing, blank text and Guid.Empty all count as an unselected risk output,
                    ' for example when ClearUnresolvedMatrixValues found no matrix value for the
                    ' chosen inputs.
                    If Rows(e.RowIndex).Cells(column.Index).Value Is Nothing Then
                        valid = False
                    ElseIf Rows(e.RowIndex).Cells(column.Index).Value.ToString.Trim = "" Then
                        valid = False
                    ElseIf CType(Rows(e.RowIndex).Cells(column.Index).Value, Guid) = Guid.Empty Then
                        valid = False
                    End If
                    If valid = False Then
                        Rows(e.RowIndex).ErrorText = Translation.TranslateText("All risk ranking inputs must be selected.")
                        e.Cancel = True
                    End If

                    ' critical risk ranking values require actions
                    If valid = True Then
                        Dim value As Guid = CType(Rows(e.RowIndex).Cells(column.Index).Value, Guid)
                        Dim rrMatrixValue As RiskRankingMatrixValue = CType(_hazopData.RiskRankingMatrixValues.FindByID(value), RiskRankingMatrixValue)
                        If rrMatrixValue.Critical Then
                            ' The actions are counted across the project for this record's ID, not
                            ' only among the rows shown.
                            If _hazopData.StudyRecordActions.GetSubsetIDs(StudyRecordActions.Mode.ByStudyRecord, mStudyRecords.Item(e.RowIndex).ID, False).Count = 0 Then
                                Rows(e.RowIndex).ErrorText = Translation.TranslateText("An action must be entered for a critical risk ranking value.")
                                e.Cancel = True
                            End If
                        End If
                    End If

                End If
            Next column

            If e.Cancel = False Then
                ' there has been an update to an existing record or a record has been added
                If Not mimStudyRecordBeforeEdit Is Nothing Then
                    ' A snapshot exists only for rows entered as existing records; comparing it
                    ' with a fresh StudyRecordEx of the same record shows whether any value
                    ' changed during the visit.
                    If mimStudyRecordBeforeEdit <> New StudyRecordEx(mStudyRecords.Item(e.RowIndex), _hazopData) Then
                        ' changes to the existing record
                        UpdateMenu()
                        _hazopData._undo.AddStep(Translation.TranslateText("Edit study record"))
                    End If
                ElseIf mblnAddingRow Then
                    RaiseEvent StudyUpdated(Me, New StudyUpdatedEventArgs(False))
                    UpdateMenu()
                    _hazopData._undo.AddStep(Translation.TranslateText("Add study record"))
                End If
            End If
            If e.Cancel Then mblnIsValidData = False
            MyBase.OnRowValidating(e)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnRowsAdded(ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs)
        mblnRowsModified = True
        MyBase.OnRowsAdded(e)
    End Sub

    ''' <summary>
    ''' Deletes the record behind a removed row from both the subset and the project, records an
    ''' undo step and raises StudyUpdated. It does nothing while the grid is disabled, which is how
    ''' LoadData's Rows.Clear leaves records alone. Only one index is handled per event, matching
    ''' the single-row removals of Command Delete.
    ''' </summary>
    Protected Overrides Sub OnRowsRemoved(ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs)

        Dim rowIndex As Integer

        Try
            If Me.Enabled = False Then Exit Sub

            rowIndex = e.RowIndex
            If intRow <> -1 Then
                ' deleting after the add event
                rowIndex = intRow
            End If

            ' The record is taken before it is removed from the subset, since removing it by index
            ' first would lose the object needed for the project removal.
            Dim studyRecord As StudyRecord = mStudyRecords.Item(rowIndex)

            ' remove them seperately
            mStudyRecords.RemoveAt(rowIndex)
            _hazopData.StudyRecords.Remove(studyRecord)
            UpdateMenu()
            _hazopData._undo.AddStep(Translation.TranslateText("Delete study record"))

            RaiseEvent StudyUpdated(Me, New StudyUpdatedEventArgs(False))
            MyBase.OnRowsRemoved(e)
            mblnRowsModified = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnColumnDisplayIndexChanged(ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        mblnColumnLayoutModified = True
        MyBase.OnColumnDisplayIndexChanged(e)
    End Sub

    ''' <summary>
    ''' Ignored while initialising. The new width is written to the setup before the ignore check,
    ''' so autofit and width restores persist too. For a user resize the rows are autofitted,
    ''' because wrapped text needs new heights, with the ignore flag set so those height changes add
    ''' no undo steps; then one width undo step is added unless undo is suppressed.
    ''' </summary>
    Protected Overrides Sub OnColumnWidthChanged(ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)

        If mblnInitialising Then Exit Sub

        Dim column As ColumnTag = CType(e.Column.Tag, ColumnTag)
        column._column.Width = e.Column.Width
        If Not mblnIgnoreColumnWidthChanged Then

            UpdateMenu()
            Try
                mblnIgnoreColumnWidthChanged = True
                AutoResizeRows()
            Finally
                mblnIgnoreColumnWidthChanged = False
            End Try

            If Not mblnSuppressUndo Then
                _hazopData._undo.AddStep(Translation.TranslateText("Resize column width"))
                _hazopData.Modified = True
            End If
        End If
        MyBase.OnColumnWidthChanged(e)

    End Sub

    ''' <summary>
    ''' Nothing is painted while initialising, so a half-built grid never shows; any exception
    ''' thrown while painting is caught and dropped without a dialog.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            If mblnInitialising Then Exit Sub
            MyBase.OnPaint(e)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Every selection change recomputes the edit menu state and raises UpdateEditMenus.
    ''' </summary>
    Protected Overrides Sub OnSelectionChanged(ByVal e As System.EventArgs)
        Dim count As Integer
        Dim firstRow As Boolean

        Try
            count = 0
            firstRow = True
            For Each row As DataGridViewRow In Me.Rows
                If row.Selected Then
                    count += 1
                    If firstRow = True Then
                        Dim index As Integer = row.Index
                        firstRow = False
                    End If
                End If
            Next

            OnUpdateEditMenus(New EventArgs)
            MyBase.OnSelectionChanged(e)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Supplies every displayed value from the record behind the row. Nothing is supplied while the
    ''' grid is disabled or for the new-record row. Fixed columns are matched by name before the
    ''' final else, so a fixed field that is a risk input or output, such as severity, is still read
    ''' from its own record property; the numbered custom field columns reach GetCellValue instead.
    ''' </summary>
    Protected Overrides Sub OnCellValueNeeded(ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)

        Try
            If Me.Enabled = False Then Exit Sub

            If Rows(e.RowIndex).IsNewRow = False Then

                Dim gridColumn As DataGridViewColumn = Columns(e.ColumnIndex)

                Dim column As ColumnTag = CType(gridColumn.Tag, ColumnTag)
                If column._kind = ColumnTag.ColumnKind.Custom Then
                    GetCellValue(column, _hazopData.Setup.SetupStudyGrid.CustomColumns, column._column.CustomField.Index, e)
                ElseIf gridColumn.Name.ToLower = "number" Then
                    ' The record number is the record's position in the whole project list plus
                    ' one, not its row in this view: a record stored fifth in the project shows 6
                    ' even in row 0.
                    If e.RowIndex < mStudyRecords.Count Then
                        ' when a study record is added in the edit dialog the number can be requested
                        ' for a row that is not yet in the subset, so check the range first
                        e.Value = _hazopData.StudyRecords.IndexOf(mStudyRecords.Item(e.RowIndex)) + 1
                    End If
                ElseIf gridColumn.Name = "session" Then
                    e.Value = mStudyRecords.Item(e.RowIndex).SessionID
                ElseIf gridColumn.Name = "node" Then
                    e.Value = mStudyRecords.Item(e.RowIndex).NodeID
                ElseIf gridColumn.Name = "parameter" Then
                    e.Value = mStudyRecords.Item(e.RowIndex).ParameterID
                ElseIf gridColumn.Name = "guide word" Then
                    e.Value = mStudyRecords.Item(e.RowIndex).GuideWordID
                ElseIf gridColumn.Name = "deviation" Then
                    e.Value = mStudyRecords.Item(e.RowIndex).DeviationID
                ElseIf gridColumn.Name = "severity" Then
                    e.Value = mStudyRecords.Item(e.RowIndex).Severity
                ElseIf gridColumn.Name = "likelihood" Then
                    e.Value = mStudyRecords.Item(e.RowIndex).Likelihood
                ElseIf gridColumn.Name = "comments" Then
                    e.Value = mStudyRecords.Item(e.RowIndex).Comments
                ElseIf gridColumn.Name = "cost ranking" Then
                    e.Value = mStudyRecords.Item(e.RowIndex).CostRanking
                ElseIf gridColumn.Name = "safety ranking" Then
                    e.Value = mStudyRecords.Item(e.RowIndex).SafetyRanking
                ElseIf gridColumn.Name = "deviation details" Then
                    ' Collection cells get the list of linked IDs for the record; the collection
                    ' column turns it into display text.
                    e.Value = _hazopData.StudyRecordDeviationDetails.GetSubsetIDs(StudyRecordDeviationDetails.Mode.ByStudyRecord, mStudyRecords.Item(e.RowIndex).ID)
                ElseIf gridColumn.Name = "causes" Then
                    e.Value = _hazopData.StudyRecordCauses.GetSubsetIDs(StudyRecordCauses.Mode.ByStudyRecord, mStudyRecords.Item(e.RowIndex).ID)
                ElseIf gridColumn.Name = "consequences" Then
                    e.Value = _hazopData.StudyRecordConsequences.GetSubsetIDs(StudyRecordConsequences.Mode.ByStudyRecord, mStudyRecords.Item(e.RowIndex).ID)
                ElseIf gridColumn.Name = "safeguards" Then
                    e.Value = _hazopData.StudyRecordSafeguards.GetSubsetIDs(StudyRecordSafeguards.Mode.ByStudyRecord, mStudyRecords.Item(e.RowIndex).ID)
                ElseIf gridColumn.Name = "actions" Then
                    ' Actions are asked for with True here, while row validation passes False when
                    ' counting a record's actions.
                    e.Value = _hazopData.StudyRecordActions.GetSubsetIDs(StudyRecordActions.Mode.ByStudyRecord, mStudyRecords.Item(e.RowIndex).ID, True)

                Else
                    GetCellValue(column, _hazopData.Setup.SetupStudyGrid.CustomColumns, column._column.CustomField.Index, e)
                End If

            End If
            MyBase.OnCellValueNeeded(e)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes an edited value back to the record behind the row, or to the link collection for
    ''' collection columns. Read-only columns return at once, so assigning a value to a risk output
    ''' cell does not change the record. After a risk input changes, dependent risk output values
    ''' are worked out again.
    ''' </summary>
    Protected Overrides Sub OnCellValuePushed(ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)

        Try

            Dim gridColumn As DataGridViewColumn = Columns(e.ColumnIndex)

            If gridColumn.ReadOnly Then Exit Sub

            Dim column As ColumnTag = CType(gridColumn.Tag, ColumnTag)
            If column._kind = ColumnTag.ColumnKind.Custom Then
                SetCellValue(CType(gridColumn.Tag, ColumnTag), _hazopData.Setup.SetupStudyGrid.CustomColumns, column._column.CustomField.Index, e)
            ElseIf gridColumn.Name = "session" Then
                mStudyRecords.Item(e.RowIndex).SessionID = CType(e.Value, Guid)
            ElseIf gridColumn.Name = "node" Then
                mStudyRecords.Item(e.RowIndex).NodeID = CType(e.Value, Guid)
            ElseIf gridColumn.Name = "parameter" Then
                mStudyRecords.Item(e.RowIndex).ParameterID = CType(e.Value, Guid)
            ElseIf gridColumn.Name = "guide word" Then
                mStudyRecords.Item(e.RowIndex).GuideWordID = CType(e.Value, Guid)
            ElseIf gridColumn.Name = "deviation" Then
                mStudyRecords.Item(e.RowIndex).DeviationID = CType(e.Value, Guid)
            ElseIf gridColumn.Name = "severity" Then
                mStudyRecords.Item(e.RowIndex).Severity = e.Value
            ElseIf gridColumn.Name = "likelihood" Then
                mStudyRecords.Item(e.RowIndex).Likelihood = e.Value
            ElseIf gridColumn.Name = "comments" Then
                mStudyRecords.Item(e.RowIndex).Comments = e.Value
            ElseIf gridColumn.Name = "cost ranking" Then
                mStudyRecords.Item(e.RowIndex).CostRanking = e.Value
            ElseIf gridColumn.Name = "safety ranking" Then
                mStudyRecords.Item(e.RowIndex).SafetyRanking = e.Value
            ElseIf gridColumn.Name = "deviation details" Then
                ' Collection columns hand back the full list of linked IDs, and Update replaces
                ' the record's links with that list.
                _hazopData.StudyRecordDeviationDetails.Update(mStudyRecords.Item(e.RowIndex).ID, CType(e.Value, GuidExs))
            ElseIf gridColumn.Name = "causes" Then
                _hazopData.StudyRecordCauses.Update(mStudyRecords.Item(e.RowIndex).ID, CType(e.Value, GuidExs))
            ElseIf gridColumn.Name = "consequences" Then
                _hazopData.StudyRecordConsequences.Update(mStudyRecords.Item(e.RowIndex).ID, CType(e.Value, GuidExs))
            ElseIf gridColumn.Name = "safeguards" Then
                _hazopData.StudyRecordSafeguards.Update(mStudyRecords.Item(e.RowIndex).ID, CType(e.Value, GuidExs))
            ElseIf gridColumn.Name = "actions" Then
                _hazopData.StudyRecordActions.Update(mStudyRecords.Item(e.RowIndex).ID, CType(e.Value, GuidExs))

            Else
                SetCellValue(CType(gridColumn.Tag, ColumnTag), _hazopData.Setup.SetupStudyGrid.CustomColumns, column._column.CustomField.Index, e)
            End If

            ' clear the calculated risk ranking output matrix value when the input value changes
            If column._kind = ColumnTag.ColumnKind.RiskInput Then ClearUnresolvedMatrixValues(column._inputField.ID, e.RowIndex)
            MyBase.OnCellValuePushed(e)

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Records a snapshot of the entered row's record for OnRowValidating. Nothing is done while a
    ''' cell is in edit mode, so the snapshot and the adding flag set by Command Add survive the
    ''' BeginEdit that follows. Both are cleared first, so the new-record row and a disabled grid
    ''' leave no snapshot.
    ''' </summary>
    Protected Overrides Sub OnRowEnter(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If Me.IsCurrentCellInEditMode Then Exit Sub

            mimStudyRecordBeforeEdit = Nothing
            mblnAddingRow = False

            MyBase.OnRowEnter(e)

            If Me.Enabled = False Then Exit Sub

            If Rows(e.RowIndex).IsNewRow Then Exit Sub

            mimStudyRecordBeforeEdit = New StudyRecordEx(mStudyRecords.Item(e.RowIndex), _hazopData)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnCellEndEdit(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            ' if cell contains a control then resize that cell when cell detached
            If TypeOf Columns(e.ColumnIndex) Is CollectionColumn Then
                If e.RowIndex < mStudyRecords.Count Then
                    Try
                        mblnIgnoreColumnWidthChanged = True
                        AutoResizeRow(e.RowIndex)
                    Finally
                        mblnIgnoreColumnWidthChanged = False
                    End Try
                End If
            End If

            MyBase.OnCellEndEdit(e)

            mblnRowsModified = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnCellBeginEdit(ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs)
        ' Without a licence, any edit is refused once the whole project holds 16 or more records,
        ' not only the adding of a row.
        If Not _hazopData._formMain.IsLicensed AndAlso _hazopData.StudyRecords.Count >= 16 Then
            AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("Demonstration limit reached"))
            e.Cancel = True
        End If

        ' Mono raises UserAddedRow as soon as the new-record row becomes current; the record is
        ' added when editing starts there instead, as on Windows (see OnUserAddedRow).
        If AppUtilities.IsMonoRuntime AndAlso Not e.Cancel AndAlso Rows(e.RowIndex).IsNewRow Then
            ' The flag is True only during this call, which lets the Mono guard at the top of
            ' OnUserAddedRow pass.
            mblnEditingNewRow = True
            OnUserAddedRow(New DataGridViewRowEventArgs(Rows(e.RowIndex)))
            mblnEditingNewRow = False
            ' Here e.Row was the row being edited, not the new-record row appended below it.
            intRow = e.RowIndex
        End If

        MyBase.OnCellBeginEdit(e)
    End Sub

    ''' <summary>
    ''' Validates numeric custom field ranges for record rows and lets a collection editor validate
    ''' itself while it is open. On success the row error is cleared and then rebuilt by
    ''' UpdateRowErrorText; on failure the message goes to the row's error text, the cell edit is
    ''' cancelled and SaveData will refuse.
    ''' </summary>
    Protected Overrides Sub OnCellValidating(ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)
        Dim text As String
        Dim collectionEditor As ControlStudyCollectionEditor

        Try

            mblnIsValidData = True

            If mblnInitialising Then Exit Sub

            ' On Mono the row editing started in stays the new-record row until the edit ends,
            ' though its record was added (see OnCellBeginEdit).
            If Not Rows(e.RowIndex).IsNewRow OrElse e.RowIndex < mStudyRecords.Count Then
                If TypeOf Columns(e.ColumnIndex) Is CollectionColumn Then
                    If Me.IsCurrentCellInEditMode Then
                        ' Only a cell in edit mode has a collection editor to ask; otherwise a
                        ' collection cell passes unchecked.
                        collectionEditor = CType(Me.EditingControl, ControlStudyCollectionEditor)
                        e.Cancel = Not collectionEditor.Validation()
                    End If
                Else
                    text = ""
                    If Not ValidateCell(e.RowIndex, e.ColumnIndex, text) Then
                        Rows(e.RowIndex).ErrorText = text
                        e.Cancel = True
                    Else
                        Rows(e.RowIndex).ErrorText = ""
                        UpdateRowErrorText(e.RowIndex)
                    End If
                End If
            End If

            If e.Cancel Then mblnIsValidData = False
            MyBase.OnCellValidating(e)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shades rows whose records are on the clipboard as a cut, then lets the base paint the cell,
    ''' and moves the maximise box into the corner header cell whenever that cell is painted.
    ''' </summary>
    Protected Overrides Sub OnCellPainting(ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        Try
            ' grey out the records that have been cut
            If _hazopData._formMain IsNot Nothing Then
                Dim myclp As Clipboard = _hazopData._formMain.Clipboard

                ' Row -1 is the heading row and rows past the subset are the new-record row,
                ' neither of which has a record to look up.
                If e.RowIndex > -1 And e.RowIndex < mStudyRecords.Count Then
                    If myclp.Mode = Clipboard.CopyMode.Cut AndAlso myclp.StudyRecords.FindByID(mStudyRecords.Item(e.RowIndex).ID) IsNot Nothing Then
                        e.CellStyle.BackColor = SystemColors.ControlLight
                    End If
                End If

                myclp = Nothing
            End If

            MyBase.OnCellPainting(e)

            If e.RowIndex = -1 And e.ColumnIndex = -1 Then
                ' if this is the top left hand corner (the maximise button corner) then reposition the
                ' maximise button
                chkMaximise.Location = New Point(e.CellBounds.Left + 3, e.CellBounds.Top + 3)
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a record carrying the view's fixed IDs and appends it to both the project collection
    ''' and the subset, so it takes the last record index; only the IDs of the active scheme are
    ''' set, the others keep their defaults.
    ''' </summary>
    Private Sub CreateNewStudyRecord()
        Dim studyRecord As New StudyRecord(_hazopData.Setup.SetupStudyGrid.CustomColumns)
        studyRecord.SessionID = SessionID
        studyRecord.NodeID = NodeID
        If mblnUseParameterGuideWords = True Then
            studyRecord.ParameterID = ParameterID
            studyRecord.GuideWordID = GuideWordID
        Else
            studyRecord.DeviationID = DeviationID
        End If
        _hazopData.StudyRecords.Add(studyRecord)
        mStudyRecords.Add(studyRecord)
    End Sub

    ''' <summary>
    ''' Adds columns in stored display order by sweeping lastIndex from 0 to 15 +
    ''' AppUtilities.DefaultCount and, on each pass, adding every setup column whose DisplayIndex
    ''' equals lastIndex. A column whose stored index lies outside that range is never added.
    ''' Reference columns appear only for IDs that are not fixed, and a collection column is left
    ''' out when the subset mode filters on it.
    ''' </summary>
    Private Sub AddColumns(ByVal ReadOnlyMode As Boolean)
        Dim setupStudyGrid As SetupStudyGrid = _hazopData.Setup.SetupStudyGrid

        Columns.Clear()

        For lastIndex As Integer = 0 To 15 + AppUtilities.DefaultCount
            If setupStudyGrid.RecordNumber.Visible Then
                ' The record number column is named "Number", while OnCellValueNeeded compares the
                ' lower-cased name, which keeps the match.
                If setupStudyGrid.RecordNumber.DisplayIndex = lastIndex Then
                    Dim recordNumber As New DataGridViewTextBoxColumn
                    recordNumber.Name = "Number"
                    recordNumber.HeaderText = Translation.TranslateText("N")
                    recordNumber.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    recordNumber.Tag = New ColumnTag(ColumnTag.ColumnKind.Number, Nothing, Nothing, setupStudyGrid.RecordNumber)
                    recordNumber.ReadOnly = True
                    AddColumn(setupStudyGrid.RecordNumber, setupStudyGrid.CellFormats, recordNumber)
                    Me.Columns.Add(recordNumber)
                End If
            End If

            ' With no fixed session the view spans sessions, so each row shows its session;
            ' reference columns are always read-only.
            If SessionID = Guid.Empty Then
                If setupStudyGrid.Sessions.DisplayIndex = lastIndex Then
                    Dim column As New GuidColumn
                    column.Name = "session"
                    column.Tag = New ColumnTag(ColumnTag.ColumnKind.Reference, Nothing, Nothing, setupStudyGrid.Sessions)
                    column.ProjectCollection = _hazopData.Sessions
                    column.HeaderText = Translation.TranslateText("Sessions")
                    AddColumn(setupStudyGrid.Sessions, setupStudyGrid.CellFormats, column)
                    column.ReadOnly = True
                    Me.Columns.Add(column)
                End If

            End If

            If NodeID = Guid.Empty Then
                If setupStudyGrid.Nodes.DisplayIndex = lastIndex Then
                    Dim column As New GuidColumn
                    column.Name = "node"
                    column.Tag = New ColumnTag(ColumnTag.ColumnKind.Reference, Nothing, Nothing, setupStudyGrid.Nodes)
                    column.ProjectCollection = _hazopData.Nodes
                    column.HeaderText = Translation.TranslateText("Nodes")
                    AddColumn(setupStudyGrid.Nodes, setupStudyGrid.CellFormats, column)
                    column.ReadOnly = True
                    Me.Columns.Add(column)
                End If
            End If

            If mblnUseParameterGuideWords Then
                If ParameterID = Guid.Empty Then
                    If setupStudyGrid.Parameters.DisplayIndex = lastIndex Then
                        Dim column As New GuidColumn
                        column.Name = "parameter"
                        column.Tag = New ColumnTag(ColumnTag.ColumnKind.Reference, Nothing, Nothing, setupStudyGrid.Parameters)
                        column.ProjectCollection = _hazopData.Parameters
                        column.HeaderText = Translation.TranslateText("Parameters")
                        AddColumn(setupStudyGrid.Parameters, setupStudyGrid.CellFormats, column)
                        column.ReadOnly = True
                        Me.Columns.Add(column)
                    End If
                End If

                If GuideWordID = Guid.Empty Then
                    If setupStudyGrid.GuideWords.DisplayIndex = lastIndex Then
                        Dim column As New GuidColumn
                        column.Name = "guide word"
                        column.Tag = New ColumnTag(ColumnTag.ColumnKind.Reference, Nothing, Nothing, setupStudyGrid.GuideWords)
                        column.ProjectCollection = _hazopData.GuideWords
                        column.HeaderText = Translation.TranslateText("Guide Words")
                        AddColumn(setupStudyGrid.GuideWords, setupStudyGrid.CellFormats, column)
                        column.ReadOnly = True
                        Me.Columns.Add(column)
                    End If
                End If
            Else
                If DeviationID = Guid.Empty Then
                    If setupStudyGrid.Deviations.DisplayIndex = lastIndex Then
                        Dim column As New GuidColumn
                        column.Name = "deviation"
                        column.Tag = New ColumnTag(ColumnTag.ColumnKind.Reference, Nothing, Nothing, setupStudyGrid.Deviations)
                        column.ProjectCollection = _hazopData.Deviations
                        column.HeaderText = Translation.TranslateText("Deviations")
                        AddColumn(setupStudyGrid.Deviations, setupStudyGrid.CellFormats, column)
                        column.ReadOnly = True
                        Me.Columns.Add(column)
                    End If
                End If
            End If

            If setupStudyGrid.DeviationDetails.Visible Then
                ' When the subset mode filters on deviation details, the column is left out.
                If setupStudyGrid.DeviationDetails.DisplayIndex = lastIndex And Not mSubsetMode = Data.StudyRecords.SubsetMode.DeviationDetail Then
                    Dim column As New CollectionColumn(CollectionColumn.CollectionType.DeviationDetails)
                    column.Name = "deviation details"
                    If setupStudyGrid.DeviationDetails.AlternateHeading = String.Empty Then
                        column.HeaderText = Translation.TranslateText("Deviation Details")
                    Else
                        column.HeaderText = setupStudyGrid.DeviationDetails.AlternateHeading
                    End If
                    column.ProjectCollection = _hazopData.DeviationDetails
                    column.Tag = New ColumnTag(ColumnTag.ColumnKind.Collection, Nothing, Nothing, setupStudyGrid.DeviationDetails)
                    column.MinimumWidth = 145
                    AddColumn(setupStudyGrid.DeviationDetails, setupStudyGrid.CellFormats, column)
                    Me.Columns.Add(column)
                End If
            End If

            ' Severity, likelihood and comments become plain text or risk input columns, safety
            ' and cost ranking plain text or risk output columns, depending on the risk ranking
            ' setup for their names.
            If setupStudyGrid.Severity.DisplayIndex = lastIndex Then AddTextColumn("severity", Translation.TranslateText("Severity"), setupStudyGrid.Severity, setupStudyGrid.CellFormats)
            If setupStudyGrid.Likelihood.DisplayIndex = lastIndex Then AddTextColumn("likelihood", Translation.TranslateText("Likelihood"), setupStudyGrid.Likelihood, setupStudyGrid.CellFormats)
            If setupStudyGrid.Comments.DisplayIndex = lastIndex Then AddTextColumn("comments", Translation.TranslateText("Comments"), setupStudyGrid.Comments, setupStudyGrid.CellFormats)
            If setupStudyGrid.SafetyRanking.DisplayIndex = lastIndex Then AddOutputFieldColumn("safety ranking", Translation.TranslateText("Safety Ranking"), setupStudyGrid.SafetyRanking, setupStudyGrid.CellFormats)
            If setupStudyGrid.CostRanking.DisplayIndex = lastIndex Then AddOutputFieldColumn("cost ranking", Translation.TranslateText("Cost Ranking"), setupStudyGrid.CostRanking, setupStudyGrid.CellFormats)

            If setupStudyGrid.Causes.Visible Then
                If setupStudyGrid.Causes.DisplayIndex = lastIndex And Not mSubsetMode = Data.StudyRecords.SubsetMode.Cause Then
                    Dim column As New CollectionColumn(CollectionColumn.CollectionType.Causes)
                    column.Name = "causes"
                    If setupStudyGrid.Causes.AlternateHeading = String.Empty Then
                        column.HeaderText = Translation.TranslateText("Causes")
                    Else
                        column.HeaderText = setupStudyGrid.Causes.AlternateHeading
                    End If
                    column.ProjectCollection = _hazopData.Causes
                    column.Tag = New ColumnTag(ColumnTag.ColumnKind.Collection, Nothing, Nothing, setupStudyGrid.Causes)
                    column.MinimumWidth = 145
                    AddColumn(setupStudyGrid.Causes, setupStudyGrid.CellFormats, column)
                    Me.Columns.Add(column)
                End If
            End If

            If setupStudyGrid.Consequences.Visible Then
                If setupStudyGrid.Consequences.DisplayIndex = lastIndex And Not mSubsetMode = Data.StudyRecords.SubsetMode.Consequence Then
                    Dim column As New CollectionColumn(CollectionColumn.CollectionType.Consequences)
                    column.Name = "consequences"
                    If setupStudyGrid.Consequences.AlternateHeading = String.Empty Then
                        column.HeaderText = Translation.TranslateText("Consequences")
                    Else
                        column.HeaderText = setupStudyGrid.Consequences.AlternateHeading
                    End If
                    column.ProjectCollection = _hazopData.Consequences
                    column.Tag = New ColumnTag(ColumnTag.ColumnKind.Collection, Nothing, Nothing, setupStudyGrid.Consequences)
                    column.MinimumWidth = 145
                    AddColumn(setupStudyGrid.Consequences, setupStudyGrid.CellFormats, column)
                    Me.Columns.Add(column)
                End If
            End If

            If setupStudyGrid.Safeguards.Visible Then
                If setupStudyGrid.Safeguards.DisplayIndex = lastIndex And Not mSubsetMode = Data.StudyRecords.SubsetMode.Safeguard Then
                    Dim column As New CollectionColumn(CollectionColumn.CollectionType.Safeguards)
                    column.Name = "safeguards"
                    If setupStudyGrid.Safeguards.AlternateHeading = String.Empty Then
                        column.HeaderText = Translation.TranslateText("Safeguards")
                    Else
                        column.HeaderText = setupStudyGrid.Safeguards.AlternateHeading
                    End If
                    column.ProjectCollection = _hazopData.Safeguards
                    column.Tag = New ColumnTag(ColumnTag.ColumnKind.Collection, Nothing, Nothing, setupStudyGrid.Safeguards)
                    column.MinimumWidth = 145
                    AddColumn(setupStudyGrid.Safeguards, setupStudyGrid.CellFormats, column)
                    Me.Columns.Add(column)
                End If
            End If

            If setupStudyGrid.Actions.Visible Then
                If setupStudyGrid.Actions.DisplayIndex = lastIndex And Not mSubsetMode = Data.StudyRecords.SubsetMode.Action Then
                    Dim column As New CollectionColumn(CollectionColumn.CollectionType.Actions)
                    column.Name = "actions"
                    If setupStudyGrid.Actions.AlternateHeading = String.Empty Then
                        column.HeaderText = Translation.TranslateText("Actions: Number, Action, Date, Person & Priority")
                    Else
                        column.HeaderText = setupStudyGrid.Actions.AlternateHeading
                    End If
                    column.ProjectCollection = _hazopData.Actions
                    column.Tag = New ColumnTag(ColumnTag.ColumnKind.Collection, Nothing, Nothing, setupStudyGrid.Actions)
                    ' Actions get a wider minimum width than the other collection columns.
                    column.MinimumWidth = 450
                    AddColumn(setupStudyGrid.Actions, setupStudyGrid.CellFormats, column)
                    Me.Columns.Add(column)
                End If
            End If

            ' Custom columns are numbered from 1, and the number passed on names the record's
            ' custom field slot.
            For columnIndex As Integer = 1 To AppUtilities.DefaultCount
                If setupStudyGrid.CustomColumns.Item(columnIndex).DisplayIndex = lastIndex Then
                    AddDynamicColumn(setupStudyGrid.CustomColumns.Item(columnIndex), columnIndex, setupStudyGrid.CellFormats)
                End If
            Next columnIndex
        Next lastIndex

        ' Runs after every column exists, so read mode covers all of them; SetModeState leaves
        ' columns alone in read mode.
        If ReadOnlyMode Then
            Dim column As DataGridViewColumn
            For Each column In Columns
                column.ReadOnly = True
            Next

        End If

        setupStudyGrid = Nothing
    End Sub

    ''' <summary>
    ''' Builds the column for custom field fieldnumber. A field named as a risk ranking input or
    ''' output becomes a risk column through AddTextColumn or AddOutputFieldColumn; otherwise a
    ''' visible field gets a column matching its type. Field types not listed get no column.
    ''' </summary>
    Private Sub AddDynamicColumn(ByVal studyColumn As StudyColumn, ByVal fieldnumber As Integer, ByVal gridCellFormats As GridCellFormats)
        Dim rrInput As RiskRankingInputField = _hazopData.RiskRankings.IsInputField("CustomField" & fieldnumber.ToString)
        Dim rrMatrix As RiskRanking = _hazopData.RiskRankings.IsOutputField("CustomField" & fieldnumber.ToString)

        If rrInput Is Nothing And rrMatrix Is Nothing Then
            If studyColumn.CustomField.Visible Then

                If studyColumn.CustomField.Type = CustomFieldType.MultiLineText Then
                    Dim col As New DataGridViewTextBoxColumn

                    col.Name = "customfield" & fieldnumber.ToString
                    col.HeaderText = studyColumn.CustomField.Label
                    col.Tag = New ColumnTag(ColumnTag.ColumnKind.Custom, Nothing, Nothing, studyColumn)
                    AddColumn(studyColumn, gridCellFormats, col)
                    Columns.Add(col)

                ElseIf studyColumn.CustomField.Type = CustomFieldType.DropdownList Then
                    ' Dropdown cells show value names; GetCellValue and SetCellValue convert
                    ' between those names and the value IDs held in the record.
                    Dim col As New DataGridViewComboBoxColumn

                    col.Name = "CustomColumn.CustomField" & fieldnumber.ToString
                    col.HeaderText = studyColumn.CustomField.Label
                    col.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                    col.DisplayStyleForCurrentCellOnly = True

                    col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft

                    For Each dropdownValue As Value In studyColumn.CustomField.DropdownValues
                        col.Items.Add(dropdownValue.Name)
                    Next

                    col.Tag = New ColumnTag(ColumnTag.ColumnKind.Custom, Nothing, Nothing, studyColumn)
                    AddColumn(studyColumn, gridCellFormats, col)
                    Columns.Add(col)

                ElseIf studyColumn.CustomField.Type = CustomFieldType.FloatNumber Or studyColumn.CustomField.Type = CustomFieldType.IntegerNumber Then
                    Dim col As New DataGridViewTextBoxColumn

                    col.Name = "CustomColumn.CustomField" & fieldnumber.ToString
                    col.HeaderText = studyColumn.CustomField.Label
                    col.Tag = New ColumnTag(ColumnTag.ColumnKind.Custom, Nothing, Nothing, studyColumn)
                    AddColumn(studyColumn, gridCellFormats, col)
                    Columns.Add(col)

                ElseIf studyColumn.CustomField.Type = CustomFieldType.DateTime Then
                    Dim col As New DateColumn

                    col.Name = "CustomColumn.CustomField" & fieldnumber.ToString
                    col.HeaderText = studyColumn.CustomField.Label
                    col.Tag = New ColumnTag(ColumnTag.ColumnKind.Custom, Nothing, Nothing, studyColumn)
                    AddColumn(studyColumn, gridCellFormats, col)
                    ' Dates are shown in the user's chosen date format.
                    col.DefaultCellStyle.Format = AppUserSettings.InstanceSettings.DateFormatAsFormatString
                    Columns.Add(col)

                End If

            End If
        ElseIf rrInput IsNot Nothing Then
            AddTextColumn("customfield" & fieldnumber.ToString, studyColumn.CustomField.Label, studyColumn, gridCellFormats)
        Else
            AddOutputFieldColumn("customfield" & fieldnumber.ToString, studyColumn.CustomField.Label, studyColumn, gridCellFormats)
        End If

    End Sub

    ''' <summary>
    ''' Reads raw custom field fieldNumber of the row's record and converts it for display by field
    ''' type; dropdown IDs become value names. Risk input and output columns get the raw stored
    ''' value, which their own column types display.
    ''' </summary>
    Private Sub GetCellValue(ByVal columnTag As ColumnTag, ByVal studyCustomColumns As StudyCustomColumns, ByVal fieldNumber As Integer, ByVal e As DataGridViewCellValueEventArgs)
        Dim value As Object = Nothing

        value = mStudyRecords.Item(e.RowIndex).CustomField(fieldNumber)
        Dim customField As CustomField

        If columnTag._kind = ColumnTag.ColumnKind.Custom Then
            customField = columnTag._column.CustomField

            If customField.Type = CustomFieldType.MultiLineText Then
                e.Value = CStr(value)
            ElseIf customField.Type = CustomFieldType.DropdownList Then
                e.Value = customField.DropdownValues.FindByID(CType(value, Guid)).Name
            ElseIf customField.Type = CustomFieldType.FloatNumber Then
                e.Value = CDbl(value)
            ElseIf customField.Type = CustomFieldType.IntegerNumber Then
                e.Value = CInt(value)
            ElseIf customField.Type = CustomFieldType.DateTime Then
                e.Value = CDate(value)

            End If
        ElseIf columnTag._kind = ColumnTag.ColumnKind.RiskInput Then

            e.Value = value
        ElseIf columnTag._kind = ColumnTag.ColumnKind.RiskOutput Then

            e.Value = value
        End If

    End Sub

    ''' <summary>
    ''' Reverse of GetCellValue: converts the edited value by field type, turning a dropdown name
    ''' back into the value's ID, and always stores the result in custom field fieldNumber of the
    ''' row's record, Nothing when the column kind is none of those handled.
    ''' </summary>
    Private Sub SetCellValue(ByVal columnTag As ColumnTag, ByVal studyCustomColumns As StudyCustomColumns, ByVal fieldNumber As Integer, ByVal e As DataGridViewCellValueEventArgs)
        Dim value As Object = Nothing

        If columnTag._kind = ColumnTag.ColumnKind.Custom Then

            Dim customField As CustomField = columnTag._column.CustomField

            If customField.Type = CustomFieldType.MultiLineText Then
                value = CStr(e.Value)
            ElseIf customField.Type = CustomFieldType.DropdownList Then
                value = customField.DropdownValues.FindByName(CStr(e.Value)).ID
            ElseIf customField.Type = CustomFieldType.FloatNumber Then
                value = CDbl(e.Value)
            ElseIf customField.Type = CustomFieldType.IntegerNumber Then
                value = CInt(e.Value)
            ElseIf customField.Type = CustomFieldType.DateTime Then
                value = CDate(e.Value)
            End If
        ElseIf columnTag._kind = ColumnTag.ColumnKind.RiskInput Then

            value = e.Value
        ElseIf columnTag._kind = ColumnTag.ColumnKind.RiskOutput Then

            value = e.Value
        End If
        mStudyRecords.Item(e.RowIndex).CustomField(fieldNumber) = value

    End Sub

    ''' <summary>
    ''' Only custom float and integer fields are checked; every other column passes. The check uses
    ''' the cell's edited formatted value, the text the user typed before it is committed. For a
    ''' range of 0 to 10, typing 12 returns False with the range validator's message in text.
    ''' </summary>
    Private Function ValidateCell(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByRef text As String) As Boolean

        text = ""
        Dim column As DataGridViewColumn = Columns(ColumnIndex)
        Dim colData As ColumnTag = CType(column.Tag, ColumnTag)

        If colData._kind = ColumnTag.ColumnKind.Custom Then   ' if the column is a custom field value column
            Dim dblValue As Double
            Dim intValue As Integer
            Dim customField As CustomField = colData._column.CustomField

            If customField.Type = CustomFieldType.FloatNumber Then
                If AppUtilities.ValidateDoubleRange(CStr(Rows(RowIndex).Cells(ColumnIndex).EditedFormattedValue), customField.MinimumFloatValue, customField.MaximumFloatValue, customField.Label, text, dblValue) = False Then
                    Return False
                End If
            ElseIf customField.Type = CustomFieldType.IntegerNumber Then
                If AppUtilities.ValidateIntegerRange(CStr(Rows(RowIndex).Cells(ColumnIndex).EditedFormattedValue), customField.MinimumIntegerValue, customField.MaximumIntegerValue, customField.Label, text, intValue) = False Then
                    Return False
                End If
            End If
            customField = Nothing

        End If
        Return True

    End Function

    ''' <summary>
    ''' Sets each column's read-only state from the session rule and reports the result. In read
    ''' mode only the disabled message is raised. Otherwise a session other than the latest is
    ''' view-only unless Value allows all sessions; a view across all sessions has an empty session
    ''' ID and so also counts as not the latest.
    ''' </summary>
    Private Sub SetModeState(ByVal Value As Boolean)

        If ReadOnlyMode = True Then
            RaiseEvent ModifyStateChanged(Me, New ModifyStudyStateEventArgs(Translation.TranslateText("Editing is disabled.")))
        Else
            Dim TrulyReadOnly As Boolean = False
            If SessionID <> _hazopData.Sessions.LatestSessionID() Then
                If Value = False Then TrulyReadOnly = True
            End If

            mblnReadOnlyStudyRecordView = TrulyReadOnly

            ' set the read only property of each column
            Dim column As DataGridViewColumn
            ' In a view-only session every column is read-only; otherwise ColumnReadOnly decides
            ' by column kind, which keeps reference, number and risk output columns locked.
            For Each column In Columns
                If TrulyReadOnly Then
                    column.ReadOnly = True
                ElseIf ColumnReadOnly(column) Then
                    column.ReadOnly = True
                Else
                    column.ReadOnly = False
                End If
            Next

            If TrulyReadOnly Then
                RaiseEvent ModifyStateChanged(Me, New ModifyStudyStateEventArgs(Translation.TranslateText("Editing is disabled, this is not the most recent session. Select 'Allow editing of all sessions' to allow editing of earlier sessions.")))
            ElseIf SessionID <> _hazopData.Sessions.LatestSessionID() Then
                RaiseEvent ModifyStateChanged(Me, New ModifyStudyStateEventArgs(Translation.TranslateText("Edit enabled, 'Allow editing of all sessions' is selected.")))
            Else
                RaiseEvent ModifyStateChanged(Me, New ModifyStudyStateEventArgs(Translation.TranslateText("Edit enabled, this is the most recent session.")))
            End If
        End If

        OnUpdateEditMenus(New EventArgs)

    End Sub

    ''' <summary>
    ''' Autosize first; if the headings come out shorter than the maximise box plus 6, autosizing is
    ''' turned off and that height is fixed instead.
    ''' </summary>
    Private Sub SetColumnHeadingsHeight()

        Me.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize

        If Me.ColumnHeadersHeight < (chkMaximise.Height + 6) Then
            Me.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            Me.ColumnHeadersHeight = (chkMaximise.Height + 6)
        End If
    End Sub

    Private Sub timStart_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Command(CommandType.AutofitRows)
            timStart.Enabled = False
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Forwards the check box state so the host can maximise or restore the grid.
    ''' </summary>
    Private Sub chkMaximise_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            RaiseEvent Maximise(Me, New MaximiseEventArgs(chkMaximise.Checked))
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A name that is a risk ranking input field gives a risk input column with that field's value
    ''' list and its colour as cell background, added even when the setup column is not visible. Any
    ''' other name gives a plain text column, added only when visible.
    ''' </summary>
    Private Sub AddTextColumn(ByVal columnName As String, ByVal defaultHeading As String, ByVal studyColumn As StudyColumn, ByVal gridCellFormats As GridCellFormats)
        Dim rrInput As RiskRankingInputField = _hazopData.RiskRankings.IsInputField(columnName)

        If rrInput Is Nothing Then
            If studyColumn.Visible Then
                Dim col As New DataGridViewTextBoxColumn
                col.Name = columnName
                If studyColumn.AlternateHeading = String.Empty Then
                    col.HeaderText = defaultHeading
                Else
                    col.HeaderText = studyColumn.AlternateHeading
                End If
                col.Tag = New ColumnTag(ColumnTag.ColumnKind.Standard, Nothing, Nothing, studyColumn)
                AddColumn(studyColumn, gridCellFormats, col)
                Columns.Add(col)
            End If
        Else
            Dim col As New RiskRankingInputFieldValueColumn
            If studyColumn.AlternateHeading = String.Empty Then
                col.HeaderText = defaultHeading
            Else
                col.HeaderText = studyColumn.AlternateHeading
            End If
            col.Name = columnName
            col.Values = _hazopData.RiskRankingInputFieldValues.GetSubset(rrInput.ID)
            col.Tag = New ColumnTag(ColumnTag.ColumnKind.RiskInput, Nothing, rrInput, studyColumn)
            AddColumn(studyColumn, gridCellFormats, col, rrInput.Color)
            Columns.Add(col)
        End If

    End Sub

    ''' <summary>
    ''' A name that is a risk ranking output field gives a read-only risk output column holding that
    ''' ranking's output values and matrix values; any other name gives a plain text column, added
    ''' only when visible.
    ''' </summary>
    Private Sub AddOutputFieldColumn(ByVal columnName As String, ByVal defaultHeading As String, ByVal studyColumn As StudyColumn, ByVal gridCellFormats As GridCellFormats)
        Dim rrOutput As RiskRanking = _hazopData.RiskRankings.IsOutputField(columnName)
        If rrOutput Is Nothing Then
            If studyColumn.Visible Then
                Dim col As New DataGridViewTextBoxColumn
                col.Name = columnName
                col.Tag = New ColumnTag(ColumnTag.ColumnKind.Standard, Nothing, Nothing, studyColumn)
                If studyColumn.AlternateHeading = String.Empty Then
                    col.HeaderText = defaultHeading
                Else
                    col.HeaderText = studyColumn.AlternateHeading
                End If
                AddColumn(studyColumn, gridCellFormats, col)
                Columns.Add(col)
            End If
        Else
            Dim col As New RiskRankingMatrixValueColumn
            If studyColumn.AlternateHeading = String.Empty Then
                col.HeaderText = defaultHeading
            Else
                col.HeaderText = studyColumn.AlternateHeading
            End If
            col.Name = columnName
            col.Tag = New ColumnTag(ColumnTag.ColumnKind.RiskOutput, rrOutput, Nothing, studyColumn)
            col.OutputFieldValues = _hazopData.RiskRankingOutputFieldValues.GetSubset(rrOutput.OutputFieldID)
            col.MatrixValues = _hazopData.RiskRankingMatrixValues.GetSubset(rrOutput.ID)
            col.ReadOnly = True

            AddColumn(studyColumn, gridCellFormats, col)
            Columns.Add(col)
        End If
    End Sub

    ''' <summary>
    ''' Gives display text for a stored value: standard values pass through, a risk input ID becomes
    ''' its value name (empty text for Nothing), and other kinds give empty text.
    ''' </summary>
    Private Function GetCellForCell(ByVal column As ColumnTag, ByVal colIndex As Integer, ByVal value As Object) As Object
        If column._kind = ColumnTag.ColumnKind.Standard Then
            Return value
        ElseIf column._kind = ColumnTag.ColumnKind.RiskInput Then
            If value Is Nothing Then Return ""
            Dim rrInputFieldID As Guid = column._inputField.ID
            Dim rrInputsValues As Values = _hazopData.RiskRankingInputFieldValues.GetSubset(rrInputFieldID)
            Return rrInputsValues.FindByID(CType(value, Guid)).Name
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Reverse of GetCellForCell: a risk input name becomes its value ID, standard and custom
    ''' values pass through, and other kinds give Nothing.
    ''' </summary>
    Private Function GetCellForValue(ByVal column As ColumnTag, ByVal colIndex As Integer, ByVal value As Object) As Object
        Dim rrInputFieldID As Guid
        Dim rrInputsValues As Values

        Select Case column._kind
            Case ColumnTag.ColumnKind.RiskInput
                rrInputFieldID = column._inputField.ID
                rrInputsValues = _hazopData.RiskRankingInputFieldValues.GetSubset(rrInputFieldID)
                Return rrInputsValues.FindByName(CStr(value)).ID
            Case ColumnTag.ColumnKind.Standard, ColumnTag.ColumnKind.Custom
                Return value
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Gives the record behind a row, or Nothing for -1 and for any index past the records, such as
    ''' the new-record row: with 3 records, row 3 gives Nothing.
    ''' </summary>
    Public Function GetStudyRecord(ByVal RowIndex As Integer) As StudyRecord
        If RowIndex < mStudyRecords.Count And RowIndex > -1 Then

            Return mStudyRecords.Item(RowIndex)
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Gives the name of an output value of the column's risk ranking, or empty text when the ID is
    ''' not among them.
    ''' </summary>
    Private Function GetCellForMatrixValue(ByVal column As ColumnTag, ByVal colIndex As Integer, ByVal OutputID As Guid) As String
        Dim osValues As RiskRankingOutputFieldValues = _hazopData.RiskRankingOutputFieldValues.GetSubset(column._riskRanking.OutputFieldID)
        Dim osValue As RiskRankingOutputFieldValue = CType(osValues.FindByID(OutputID), RiskRankingOutputFieldValue)

        If Not osValue Is Nothing Then
            Return osValue.Name
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' For each risk ranking that uses the changed input field as either input, looks up the matrix
    ''' value for the record's current pair of inputs and stores its ID, or Guid.Empty when the pair
    ''' has no matrix value, for example when the second input is still unset; OnRowValidating then
    ''' rejects the row.
    ''' </summary>
    Private Sub ClearUnresolvedMatrixValues(ByVal inputFieldID As Guid, ByVal rowIndex As Integer)

        ' Find matrices that use the input field id
        For Each rrMatrix As RiskRanking In _hazopData.RiskRankings

            ' If the input field id is used then reset the cell value
            If inputFieldID = rrMatrix.Inputfield1ID Or inputFieldID = rrMatrix.InputField2ID Then
                Dim outputFieldID As Guid
                Dim rrMatrixValue As RiskRankingMatrixValue
                Dim inputField1ID As Guid = mStudyRecords.Item(rowIndex).GetRiskRankingStudyInputValue(_hazopData, rrMatrix.Inputfield1ID)
                Dim inputField2ID As Guid = mStudyRecords.Item(rowIndex).GetRiskRankingStudyInputValue(_hazopData, rrMatrix.InputField2ID)
                rrMatrixValue = _hazopData.RiskRankingMatrixValues.FindByInputIDs(rrMatrix.ID, inputField1ID, inputField2ID)
                outputFieldID = Guid.Empty
                If rrMatrixValue Is Nothing = False Then outputFieldID = rrMatrixValue.ID

                ' set the output field id
                mStudyRecords.Item(rowIndex).SetStudyRiskRankingMatrixValueID(_hazopData, rrMatrix.OutputFieldID, outputFieldID)

                Dim column As DataGridViewColumn
                Dim colData As ColumnTag

                For Each column In Me.Columns
                    colData = CType(column.Tag, ColumnTag)
                    ' clear the cell of the matrix column that uses this risk ranking
                    If colData._kind = ColumnTag.ColumnKind.RiskOutput AndAlso colData._riskRanking Is rrMatrix Then
                        ' In virtual mode the assignment goes to OnCellValuePushed, which returns
                        ' at once for these read-only columns, so the matrix value stored above is
                        ' kept and the cell shows it when its value is next asked for.
                        Me.Rows(rowIndex).Cells(column.Index).Value = Nothing
                    End If
                Next column

            End If
        Next rrMatrix

    End Sub

    ''' <summary>
    ''' Reference, number and risk output columns are read-only; risk input, standard, custom and
    ''' any other kind, collection columns included, can be edited.
    ''' </summary>
    Private Function ColumnReadOnly(ByVal column As DataGridViewColumn) As Boolean
        Dim columnData As ColumnTag = CType(column.Tag, ColumnTag)

        Select Case columnData._kind
            Case ColumnTag.ColumnKind.RiskInput
                Return False
            Case ColumnTag.ColumnKind.RiskOutput
                Return True
            Case ColumnTag.ColumnKind.Reference
                Return True
            Case ColumnTag.ColumnKind.Standard, ColumnTag.ColumnKind.Custom
                Return False
            Case ColumnTag.ColumnKind.Number
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Copy needs at least one selected record row, cut and delete also need editing allowed,
    ''' spelling needs editing and at least one record row. Up and down need editing and exactly one
    ''' selected record: up when it is not row 0, down when it is above the last record row; with 4
    ''' records, row 3 gets up only.
    ''' </summary>
    Public ReadOnly Property UpdateEditMenuState() As MenuState
        Get
            Dim menuState As MenuState = New MenuState

            If CalculateSelectedRecords() > 0 Then
                menuState.Copy = True
                If EditEnabled() Then
                    menuState.Cut = True
                    menuState.Delete = True
                End If
            End If

            If CalculateSelectedRows() > 0 And EditEnabled() Then menuState.Spelling = True

            If EditEnabled() Then
                If Me.mblnUseParameterGuideWords Then
                    If Me.CalculateSelectedRecords() = 1 Then
                        If Me.SelectedRows(0).Index > 0 Then menuState.RecordUp = True
                        If Me.SelectedRows(0).Index < CalculateSelectedRows() - 1 Then menuState.RecordDown = True
                    End If
                Else
                    If Me.CalculateSelectedRecords() = 1 Then
                        If Me.SelectedRows(0).Index > 0 Then menuState.RecordUp = True
                        If Me.SelectedRows(0).Index < (CalculateSelectedRows() - 1) Then menuState.RecordDown = True
                    End If
                End If
            End If

            Return menuState
        End Get
    End Property

    ''' <summary>
    ''' True only when editing is allowed, the clipboard holds study records from this project, and
    ''' both session and node are fixed. Reading it also enables or disables the popup paste item.
    ''' </summary>
    Public ReadOnly Property PasteEnabled() As Boolean
        Get
            Dim enabled As Boolean = False
            If EditEnabled() Then
                If Clipboard.CurrentDataMode() = Clipboard.DataMode.StudyRecord Then
                    Dim StudyClipboard As Clipboard = Clipboard.CopyFromClipboard(Nothing)
                    If StudyClipboard.ProjectID = _hazopData.ProjectID Then
                        If Me.mblnUseParameterGuideWords = True Then
                            If Me.SessionID <> Guid.Empty And Me.NodeID <> Guid.Empty Then
                                enabled = True
                            End If
                        Else
                            If Me.SessionID <> Guid.Empty And Me.NodeID <> Guid.Empty Then
                                enabled = True
                            End If
                        End If
                    End If
                End If
            End If
            mnuPopPaste.Enabled = enabled
            Return enabled
        End Get
    End Property

    ''' <summary>
    ''' Puts each selected record row's record on the clipboard together with every deviation
    ''' detail, cause, consequence, safeguard and action link that refers to it. Each selected row
    ''' scans all five link collections in full, and the new-record row is skipped.
    ''' </summary>
    Public Sub PrepareDataForClipboard(ByVal CopyMode As Clipboard.CopyMode, ByVal Clipboard As Clipboard)
        Dim studyClipboard As Calbezo.Hazop.Clipboard = Clipboard
        studyClipboard.DataFormat = Calbezo.Hazop.Clipboard.FormatNameFor(Calbezo.Hazop.Clipboard.DataMode.StudyRecord)
        Dim row As System.Windows.Forms.DataGridViewRow

        For Each row In Me.SelectedRows
            If row.IsNewRow = False Then

                studyClipboard.StudyRecords.Add(mStudyRecords.Item(row.Index))

                For Each studyRecordDeviationDetail As StudyRecordDeviationDetail In _hazopData.StudyRecordDeviationDetails
                    If studyRecordDeviationDetail.StudyRecordID = mStudyRecords.Item(row.Index).ID Then
                        studyClipboard.Dependencies.StudyRecordDeviationDetails.Add(studyRecordDeviationDetail)
                    End If
                Next

                For Each studyRecordCause As StudyRecordCause In _hazopData.StudyRecordCauses
                    If studyRecordCause.StudyRecordID = mStudyRecords.Item(row.Index).ID Then
                        studyClipboard.Dependencies.StudyRecordCauses.Add(studyRecordCause)
                    End If
                Next

                For Each studyRecordConsequence As StudyRecordConsequence In _hazopData.StudyRecordConsequences
                    If studyRecordConsequence.StudyRecordID = mStudyRecords.Item(row.Index).ID Then
                        studyClipboard.Dependencies.StudyRecordConsequences.Add(studyRecordConsequence)
                    End If
                Next

                For Each studyRecordSafeguard As StudyRecordSafeguard In _hazopData.StudyRecordSafeguards
                    If studyRecordSafeguard.StudyRecordID = mStudyRecords.Item(row.Index).ID Then
                        studyClipboard.Dependencies.StudyRecordSafeguards.Add(studyRecordSafeguard)
                    End If
                Next

                For Each studyRecordAction As StudyRecordAction In _hazopData.StudyRecordActions
                    If studyRecordAction.StudyRecordID = mStudyRecords.Item(row.Index).ID Then
                        studyClipboard.Dependencies.StudyRecordActions.Add(studyRecordAction)
                    End If
                Next

            End If
        Next

        studyClipboard = Nothing
    End Sub

    ''' <summary>
    ''' Pastes clipboard records into the current view. Each accepted record gets the view's session
    ''' and node and, where possible, its parameter and guide word or deviation; a record whose
    ''' target link is not selected is refused and named in a message shown after the paste.
    ''' Accepted records are added to the project and subset, with copies of their link entries and
    ''' a grid row each.
    ''' </summary>
    Public Sub ExtractDataFromClipboard(ByVal Clipboard As Clipboard)

        Dim AlertMessage As String = String.Empty

        Try
            ' Both flags stay set until the Finally block, so the rows and heights added here
            ' trigger no validation, painting or undo steps.
            mblnInitialising = True
            mblnSuppressUndo = True

            With Clipboard

                For Each sourceRecord As StudyRecord In .StudyRecords

                    Dim pastedRecord As StudyRecord

                    Dim action As Boolean = True

                    ' copy the record to the current position
                    pastedRecord = New StudyRecord(sourceRecord)

                    pastedRecord.SessionID = SessionID
                    pastedRecord.NodeID = NodeID

                    ' Deal with parameter and guide word unselected, if possible
                    ' issue error message if cannot paste information
                    If mblnUseParameterGuideWords = True Then

                        ' Parameter and guide word fixed: both are overwritten. Both empty: the
                        ' source record's own parameter is kept but must be selected for this
                        ' node. Parameter fixed, guide word empty: the source guide word is kept
                        ' but must be selected for that parameter. A fixed guide word with an
                        ' empty parameter matches no branch and keeps both source values.
                        If ParameterID <> Guid.Empty And GuideWordID <> Guid.Empty Then
                            pastedRecord.ParameterID = ParameterID
                            pastedRecord.GuideWordID = GuideWordID

                        ElseIf ParameterID = Guid.Empty And GuideWordID = Guid.Empty Then
                            ' Single needs exactly one matching link; with none or several it
                            ' throws, and the paste stops through the catch with the Finally block
                            ' still run.
                            Dim matchedNodeParameter As NodeParameter = _hazopData.NodeParameters.Cast(Of NodeParameter)().Single(Function(np As NodeParameter) np.NodeID = NodeID And np.ParameterID = pastedRecord.ParameterID)

                            If Not matchedNodeParameter.Selected Then
                                Dim targetParameter As Parameter = _hazopData.Parameters.Cast(Of Parameter)().Single(Function(p As Parameter) p.ID = matchedNodeParameter.ParameterID)

                                AlertMessage = AlertMessage & Calbezo.Reporting.Service.ST("A study record cannot be copied to the following parameter because it is not selected:") & " " & targetParameter.Name & vbCrLf & vbCrLf
                                action = False
                            End If
                        ElseIf ParameterID <> Guid.Empty And GuideWordID = Guid.Empty Then
                            pastedRecord.ParameterID = ParameterID
                            Dim matchedParameterGuideWord As ParameterGuideWord = _hazopData.ParameterGuideWords.Cast(Of ParameterGuideWord)().Single(Function(pg As ParameterGuideWord) pg.ParameterID = ParameterID And pg.GuideWordID = pastedRecord.GuideWordID)

                            If Not matchedParameterGuideWord.Selected Then
                                Dim targetGuideWord As GuideWord = _hazopData.GuideWords.Cast(Of GuideWord)().Single(Function(g As GuideWord) g.ID = matchedParameterGuideWord.GuideWordID)

                                AlertMessage = AlertMessage & Calbezo.Reporting.Service.ST("A study record cannot be copied to the following guide word because it is not selected:") & " " & targetGuideWord.Name & vbCrLf & vbCrLf
                                action = False
                            End If
                        End If

                    Else
                        ' Deal with deviations, if possible
                        ' issue error message if cannot paste information
                        If DeviationID <> Guid.Empty Then
                            pastedRecord.DeviationID = DeviationID
                        Else
                            Dim matchedNodeDeviation As NodeDeviation = _hazopData.NodeDeviations.Cast(Of NodeDeviation)().Single(Function(nd As NodeDeviation) nd.NodeID = NodeID And nd.DeviationID = pastedRecord.DeviationID)

                            If Not matchedNodeDeviation.Selected Then
                                Dim targetDeviation As Deviation = _hazopData.Deviations.Cast(Of Deviation)().Single(Function(d As Deviation) d.ID = matchedNodeDeviation.DeviationID)

                                AlertMessage = AlertMessage & Calbezo.Reporting.Service.ST("A study record cannot be copied to the following deviation because it is not selected:") & " " & targetDeviation.Name & vbCrLf & vbCrLf
                                action = False
                            End If
                        End If
                    End If

                    ' Copy the study record if possible
                    If action = True Then

                        _hazopData.StudyRecords.Add(pastedRecord)
                        ' for display purposes
                        mStudyRecords.Add(pastedRecord)

                        ' Each link copy points at the pasted record's ID while being matched on
                        ' the source record's ID, so only the source record's own links are
                        ' carried over.
                        For Each studyRecordDeviationDetail As StudyRecordDeviationDetail In .Dependencies.StudyRecordDeviationDetails
                            If studyRecordDeviationDetail.StudyRecordID = sourceRecord.ID Then
                                Dim newStudyRecordDeviationDetail As New StudyRecordDeviationDetail
                                newStudyRecordDeviationDetail.DeviationDetailID = studyRecordDeviationDetail.DeviationDetailID
                                newStudyRecordDeviationDetail.StudyRecordID = pastedRecord.ID
                                _hazopData.StudyRecordDeviationDetails.Add(newStudyRecordDeviationDetail)
                            End If
                        Next

                        For Each studyRecordCause As StudyRecordCause In .Dependencies.StudyRecordCauses
                            If studyRecordCause.StudyRecordID = sourceRecord.ID Then
                                Dim newStudyRecordCause As New StudyRecordCause
                                newStudyRecordCause.CauseID = studyRecordCause.CauseID
                                newStudyRecordCause.StudyRecordID = pastedRecord.ID
                                _hazopData.StudyRecordCauses.Add(newStudyRecordCause)
                            End If
                        Next

                        For Each studyRecordConsequence As StudyRecordConsequence In .Dependencies.StudyRecordConsequences
                            If studyRecordConsequence.StudyRecordID = sourceRecord.ID Then
                                Dim newStudyRecordConsequence As New StudyRecordConsequence
                                newStudyRecordConsequence.ConsequenceID = studyRecordConsequence.ConsequenceID
                                newStudyRecordConsequence.StudyRecordID = pastedRecord.ID
                                _hazopData.StudyRecordConsequences.Add(newStudyRecordConsequence)
                            End If
                        Next

                        For Each studyRecordSafeguard As StudyRecordSafeguard In .Dependencies.StudyRecordSafeguards
                            If studyRecordSafeguard.StudyRecordID = sourceRecord.ID Then
                                Dim newStudyRecordSafeguard As New StudyRecordSafeguard
                                newStudyRecordSafeguard.SafeguardID = studyRecordSafeguard.SafeguardID
                                newStudyRecordSafeguard.StudyRecordID = pastedRecord.ID
                                _hazopData.StudyRecordSafeguards.Add(newStudyRecordSafeguard)
                            End If
                        Next

                        For Each studyRecordAction As StudyRecordAction In .Dependencies.StudyRecordActions
                            If studyRecordAction.StudyRecordID = sourceRecord.ID Then
                                Dim newStudyRecordAction As New StudyRecordAction
                                newStudyRecordAction.ActionID = studyRecordAction.ActionID
                                newStudyRecordAction.StudyRecordID = pastedRecord.ID
                                _hazopData.StudyRecordActions.Add(newStudyRecordAction)
                            End If
                        Next

                        ' One grid row per accepted record keeps the rows in step with
                        ' mStudyRecords.
                        Me.Rows.Add()
                    End If
                Next

                ' Selects the last pasted record, which sits above the new-record row when there
                ' is one.
                ' Nothing is selected when the grid has no record, as when every record was refused.
                If mStudyRecords.Count > 0 Then
                    If Me.AllowUserToAddRows Then
                        Me.CurrentCell = Me.Rows(Me.Rows.Count - 2).Cells(0)
                    Else
                        Me.CurrentCell = Me.Rows(Me.Rows.Count - 1).Cells(0)
                    End If
                End If

            End With

            RaiseEvent StudyUpdated(Me, New StudyUpdatedEventArgs(True))
        Catch ex As Exception
            Throw ex
        Finally
            ' Rows are autofitted while undo is still suppressed, so the paste's height changes
            ' add no undo step.
            Me.Command(CommandType.AutofitRows)
            mblnInitialising = False
            mblnSuppressUndo = False
            ' Refresh rather than Invalidate so that back to back pastes are painted
            Me.Refresh()
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try

        ' Shown after the grid is repainted, listing every refused target with a blank line
        ' between entries.
        If AlertMessage <> String.Empty Then
            AppUtilities.ShowOwnedMessage(Me, AlertMessage)
        End If

    End Sub

    ''' <summary>
    ''' Selects every record row whose record has this ID, clears the selection of all other record
    ''' rows, and scrolls the first match to the top; an ID not found leaves nothing selected and
    ''' the scroll position unchanged.
    ''' </summary>
    Public Sub SelectStudyRecord(ByVal ID As Guid)

        Dim selectedRow As System.Windows.Forms.DataGridViewRow = Nothing
        Dim index As Integer
        For index = 0 To mStudyRecords.Count - 1
            If mStudyRecords.Item(index).ID = ID Then
                Me.Rows(index).Selected = True
                If selectedRow Is Nothing Then selectedRow = Me.Rows(index)
            Else
                Me.Rows(index).Selected = False

            End If
        Next

        If Not selectedRow Is Nothing Then
            Me.FirstDisplayedScrollingRowIndex = selectedRow.Index
        End If

    End Sub

    ''' <summary>
    ''' Sets fonts to the default sizes plus Value in points, keeping each column's font family and
    ''' style, so the offset is absolute: with a default of 9, Value 2 gives 11 however often it is
    ''' applied. With Autofit, columns and then rows are autofitted with undo suppressed.
    ''' </summary>
    Public Sub IncreaseFontSize(ByVal Value As Integer, ByVal Autofit As Boolean)

        mintFontSize = Value

        For Each column As DataGridViewColumn In Columns
            Dim style As Font
            style = column.DefaultCellStyle.Font
            column.DefaultCellStyle.Font = New Font(style.Name, mintDefaultFontSizeCell + Value, style.Style, GraphicsUnit.Point)
            style = Nothing

            Dim headerStyle As Font
            headerStyle = column.HeaderCell.Style.Font

            column.HeaderCell.Style.Font = New Font(headerStyle.Name, mintDefaultFontSizeHead + Value, headerStyle.Style, GraphicsUnit.Point)
            headerStyle = Nothing
        Next column

        If Autofit Then
            Try
                mblnSuppressUndo = True
                Command(CommandType.AutofitColumns)
                Command(CommandType.AutofitRows)
            Finally
                mblnSuppressUndo = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Applies the computed menu state to the popup items and raises UpdateEditMenus with it; the
    ''' paste item is set separately by PasteEnabled.
    ''' </summary>
    Protected Overridable Sub OnUpdateEditMenus(ByVal e As System.EventArgs)
        Dim menuState As MenuState

        menuState = Me.UpdateEditMenuState

        mnuPopDelete.Enabled = menuState.Delete
        mnuPopCut.Enabled = menuState.Cut
        mnuPopCopy.Enabled = menuState.Copy
        mnuPopRecordDown.Enabled = menuState.RecordDown
        mnuPopRecordUp.Enabled = menuState.RecordUp

        RaiseEvent UpdateEditMenus(Me, New StudyUpdateEditMenusEventArgs(menuState))

    End Sub

    ''' <summary>
    ''' Styles the column's cells and heading from the default formats or from the format named by
    ''' the setup column's CellFormatID; a heading that does not inherit the default heading format
    ''' uses that same CellFormatID. The width then comes from the setup; backcolor is passed only
    ''' for risk input columns.
    ''' </summary>
    Private Sub AddColumn(ByVal studyColumn As StudyColumn, ByVal gridCellFormats As GridCellFormats, ByVal column As DataGridViewColumn, Optional ByVal backcolor As Object = Nothing)
        With studyColumn
            If .InheritDefaultCellFormat = True Then
                AddColumn(gridCellFormats.GetDefaultCellFormat(), column.DefaultCellStyle, backcolor)
            Else
                AddColumn(CType(gridCellFormats.FindByID(.CellFormatID), GridCellFormat), column.DefaultCellStyle, backcolor)
            End If
            If .InheritDefaultColumnHeadingFormat = True Then
                AddColumn(gridCellFormats.GetDefaultColumnHeadingFormat(), column.HeaderCell.Style, backcolor)
            Else
                AddColumn(CType(gridCellFormats.FindByID(.CellFormatID), GridCellFormat), column.HeaderCell.Style, backcolor)
            End If
            column.Width = .Width
        End With
    End Sub

    ''' <summary>
    ''' Copies a grid cell format into a cell style: font in points, text and back colour (backcolor
    ''' overrides the format's own), alignment and padding from the margins. Wrapping is always on,
    ''' which lets row autofit grow rows to fit long text.
    ''' </summary>
    Private Sub AddColumn(ByVal gridCellFormat As GridCellFormat, ByVal dataGridViewCellStyle As DataGridViewCellStyle, Optional ByVal backcolor As Object = Nothing)
        With gridCellFormat
            dataGridViewCellStyle.Font = New Font(.Font.FamilyName, .Font.Size, .Font.Style, GraphicsUnit.Point)
            dataGridViewCellStyle.ForeColor = .Font.Color.ToColor()
            If backcolor Is Nothing Then
                dataGridViewCellStyle.BackColor = .BackColor.ToColor()
            Else
                Dim bc As Calbezo.Reporting.Color = CType(backcolor, Calbezo.Reporting.Color)
                dataGridViewCellStyle.BackColor = bc.ToColor()
            End If
            dataGridViewCellStyle.Alignment = AppUtilities.ToContentAlignment(.Alignment)
            dataGridViewCellStyle.WrapMode = DataGridViewTriState.True

            dataGridViewCellStyle.Padding = New Padding(CInt(.Alignment.Margins.Left), CInt(.Alignment.Margins.Top), CInt(.Alignment.Margins.Right), CInt(.Alignment.Margins.Bottom))

        End With
    End Sub

    ''' <summary>
    ''' One handler for every popup item, told apart by sender; up and down run here as grid
    ''' commands, the rest are passed to the host through StudyPopup.
    ''' </summary>
    Private Sub HandleStudyPopupCommands(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If sender Is mnuPopPaste Then
                RaiseEvent StudyPopup(Me, New StudyPopupEventArgs(StudyPopupEventArgs.PopupMode.Paste))

            ElseIf sender Is mnuPopDelete Then
                RaiseEvent StudyPopup(Me, New StudyPopupEventArgs(StudyPopupEventArgs.PopupMode.Delete))

            ElseIf sender Is mnuPopCut Then
                RaiseEvent StudyPopup(Me, New StudyPopupEventArgs(StudyPopupEventArgs.PopupMode.Cut))

            ElseIf sender Is mnuPopCopy Then
                RaiseEvent StudyPopup(Me, New StudyPopupEventArgs(StudyPopupEventArgs.PopupMode.Copy))

            ElseIf sender Is mnuPopColumnHeadingFormat Then
                RaiseEvent StudyPopup(Me, New StudyPopupEventArgs(StudyPopupEventArgs.PopupMode.ColumnHeading))

            ElseIf sender Is mnuPopCellFormat Then
                RaiseEvent StudyPopup(Me, New StudyPopupEventArgs(StudyPopupEventArgs.PopupMode.Cell))

            ElseIf sender Is mnuPopRecordDown Then
                Command(CommandType.Down)

            ElseIf sender Is mnuPopRecordUp Then
                Command(CommandType.Up)

            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves and reloads the grid, so rows are rebuilt from the project's current records.
    ''' </summary>
    Public Sub RemoveCutNodes(ByVal Clipboard As Clipboard)
        Me.Reload()
    End Sub

    ''' <summary>
    ''' The selection and read mode are kept, but the subset mode goes back to Normal with no subset
    ''' ID, unlike ResetColumnLayout, which keeps both.
    ''' </summary>
    Public Sub Reload()
        SaveData()
        LoadData(_hazopData, SessionID, NodeID, ParameterID, GuideWordID, DeviationID, ReadOnlyMode, Me.mblnUseParameterGuideWords, Data.StudyRecords.SubsetMode.Normal, Nothing)
    End Sub

    ''' <summary>
    ''' Gives the record of the first selected row in row order, or Nothing when no row is selected.
    ''' </summary>
    Private Function GetSelectedStudyRecord() As StudyRecord
        For Each row As DataGridViewRow In Rows
            If row.Selected Then
                Return mStudyRecords.Item(row.Index)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Spell checks, row by row in the current culture, the standard text columns, multi-line text
    ''' custom fields and collection columns. A check that returns False stops the whole run; the
    ''' checker is closed in Finally either way. One undo step is added when the run reaches the end
    ''' after a check reported a change.
    ''' </summary>
    Private Sub Spell()
        Dim spellChecker As New Spelling(System.Threading.Thread.CurrentThread.CurrentCulture.Name)
        Dim modified As Boolean = False

        Try
            For Each row As DataGridViewRow In Rows
                If row.IsNewRow = False Then
                    For Each column As DataGridViewColumn In Columns
                        Dim colData As ColumnTag = CType(column.Tag, ColumnTag)
                        If colData._kind = ColumnTag.ColumnKind.Standard Then
                            If spellChecker.CheckGridCell(Me.Handle, row.Cells(column.Index), modified) = False Then Exit Sub

                        ElseIf colData._kind = ColumnTag.ColumnKind.Custom Then
                            Dim customField As CustomField = colData._column.CustomField

                            If customField.Type = CustomFieldType.MultiLineText Then
                                If spellChecker.CheckGridCell(Me.Handle, row.Cells(column.Index), modified) = False Then Exit Sub

                            End If
                            customField = Nothing
                        ElseIf colData._kind = ColumnTag.ColumnKind.Collection Then

                            If spellChecker.CheckGridCollection(Me.Handle, _hazopData, CType(column, CollectionColumn), row.Cells(column.Index), modified) = False Then Exit Sub
                        End If
                    Next
                End If
            Next
        Finally
            spellChecker.Close()
        End Try

        If modified = True Then _hazopData._undo.AddStep(Translation.TranslateText("Spell check study records"))
    End Sub

    ' the number of fixed fields that are not shown as columns
    Private Function NumOfFixedFields() As Integer
        Dim num As Integer = 0
        If _hazopData.Setup.SetupStudyGrid.RecordNumber.Visible = False Then num += 1
        If SessionID <> Guid.Empty Then num += 1
        If _hazopData.Setup.SetupDeviations.UseParameterGuideWords Then
            If NodeID <> Guid.Empty Then num += 1
            If ParameterID <> Guid.Empty Then num += 1
            If GuideWordID <> Guid.Empty Then num += 1
        Else
            If NodeID <> Guid.Empty Then num += 3
            If DeviationID <> Guid.Empty Then num += 1
        End If
        Return num
    End Function

    ''' <summary>
    ''' Editing is allowed for the latest session, or for any session when EditAllSessions is on.
    ''' </summary>
    Private Function EditEnabled() As Boolean
        Dim editAllowed As Boolean = True
        If SessionID <> _hazopData.Sessions.LatestSessionID() Then
            editAllowed = False
            If EditAllSessions Then editAllowed = True
        End If

        Return editAllowed
    End Function

    ''' <summary>
    ''' Counts the grid's record rows, leaving out a trailing new-record row: 5 rows ending in a
    ''' new-record row give 4, no rows give 0.
    ''' </summary>
    Private Function CalculateSelectedRows() As Integer
        If Rows.Count = 0 Then Return 0
        If Rows.Item(Rows.Count - 1).IsNewRow Then Return Rows.Count - 1
        Return Rows.Count
    End Function

    ''' <summary>
    ''' Counts the selected rows that are not the new-record row.
    ''' </summary>
    Private Function CalculateSelectedRecords() As Integer
        Dim SelectIndex As Integer = 0
        For SelectedIndex As Integer = 0 To SelectedRows.Count - 1
            If SelectedRows.Item(SelectedIndex).IsNewRow = False Then
                SelectIndex += 1
            End If
        Next
        Return SelectIndex
    End Function

    ''' <summary>
    ''' Writes the view's session, node and either parameter and guide word or deviation into the
    ''' project settings, following the setup's UseParameterGuideWords flag; it runs just before
    ''' most undo steps are added.
    ''' </summary>
    Private Sub UpdateMenu()
        Dim setup As Data.Settings = _hazopData.Settings

        setup.StudySessionID = SessionID
        setup.StudyNodeID = NodeID
        If _hazopData.Setup.SetupDeviations.UseParameterGuideWords = True Then
            setup.StudyParameterID = ParameterID
            setup.StudyGuideWordID = GuideWordID
        Else
            setup.StudyDeviationID = DeviationID
        End If

        setup = Nothing
    End Sub

    ''' <summary>
    ''' Stores each column's position as its grid display index plus the count of fixed fields,
    ''' going through columns in display order: with 4 fixed fields, display index 0 is stored as 4.
    ''' The layout flag's value from before the loop is put back, so one moved column gives one undo
    ''' step and a later save gives none. Reference and number columns then get their initial
    ''' indices back.
    ''' </summary>
    Private Sub SaveUsingParameterGuideWordIDs()
        Dim setupStudyGrid As SetupStudyGrid = _hazopData.Setup.SetupStudyGrid
        Dim IgnoreColumnPositionChanged As Boolean = mblnColumnLayoutModified

        For Each column As DataGridViewColumn In Me.Columns.Cast(Of DataGridViewColumn)().OrderBy(Function(c As DataGridViewColumn) c.DisplayIndex)
            Dim col As ColumnTag = CType(column.Tag, ColumnTag)
            col._column.DisplayIndex = NumOfFixedFields() + column.DisplayIndex
        Next column

        mblnColumnLayoutModified = IgnoreColumnPositionChanged

        If mblnColumnLayoutModified Then
            _hazopData._undo.AddStep(Translation.TranslateText("Column position"))
            _hazopData.Modified = True
            ' One move gives one undo entry; later saves add none until a column moves again.
            mblnColumnLayoutModified = False
        End If

        ' restore the hidden guid columns
        setupStudyGrid.RecordNumber.DisplayIndex = setupStudyGrid.RecordNumber.InitialDisplayIndex
        setupStudyGrid.Sessions.DisplayIndex = setupStudyGrid.Sessions.InitialDisplayIndex
        setupStudyGrid.Nodes.DisplayIndex = setupStudyGrid.Nodes.InitialDisplayIndex
        setupStudyGrid.Parameters.DisplayIndex = setupStudyGrid.Parameters.InitialDisplayIndex
        setupStudyGrid.GuideWords.DisplayIndex = setupStudyGrid.GuideWords.InitialDisplayIndex
        setupStudyGrid.Deviations.DisplayIndex = setupStudyGrid.Deviations.InitialDisplayIndex

        setupStudyGrid = Nothing
    End Sub

    ''' <summary>
    ''' Checks each record row's preferred height for the current column widths and stores it in the
    ''' record only when larger, so stored heights grow but never shrink here: a row of height 22
    ''' with a preferred height of 40 stores 40, which OnRowHeightInfoNeeded then returns.
    ''' </summary>
    Private Sub SetAllRowHeights()
        Dim row As DataGridViewRow

        For Each row In Me.Rows
            If row.IsNewRow = False Then
                ' Store the preferred height when the row is too small, needed for uneditable fields
                Dim intHeight As Integer = row.GetPreferredHeight(row.Index, DataGridViewAutoSizeRowMode.AllCells, True)
                If row.Height < intHeight Then
                    mStudyRecords.Item(row.Index).RowHeight = intHeight
                End If
            End If
        Next row
    End Sub

End Class
