Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Imports Calbezo.Reporting
Imports Calbezo.Hazop.Data
Imports System.Linq

Partial Public Class ControlStudyCollection

  '
  ' Events
  '
  Public Event ResizeRequired(ByVal sender As Object, ByVal e As EventArgs)
  Public Event Close(ByVal sender As Object, ByVal e As EventArgs)

  '
  ' Fields
  '
  Public Type As CollectionColumn.CollectionType
  ''' <summary>
  ''' Entry i backs grid row i. Initialise creates one row per entry, and no rows when this is
  ''' Nothing.
  ''' </summary>
  Public CollectionGuids As Data.GuidExs
  Public ShouldValidate As Boolean
  Private m_objectBaseCollection As ObjectBaseCollection
  Private m_formSelectProjectCollection As FormSelectProjectCollectionEx
  Private m_studyRecord As StudyRecord
  Private m_nColumnWidth As Integer
  Private m_priorityItems As ListItems = Data.Action.BuildPriorityItems(New Translation)
  Dim m_controlStudyGrid As ControlStudyGrid
  '
  ' Properties
  '
  Public Property ProjectCollection() As ObjectBaseCollection
    Get
      Return m_objectBaseCollection
    End Get
    Set(ByVal Value As ObjectBaseCollection)
      m_objectBaseCollection = Value
      ' Column 1 must be a CollectionEditorColumn; its editor uses the same collection.
      CType(dtgGrid.Columns(1), CollectionEditorColumn).ProjectCollection = Value
    End Set
  End Property
  Public Property ShowRowErrors() As Boolean
    Get
      Return dtgGrid.ShowRowErrors
    End Get
    Set(ByVal value As Boolean)
      dtgGrid.ShowRowErrors = value
    End Set
  End Property
  Public ReadOnly Property IsSelectionFormVisible() As Boolean
    Get
      If (Not m_formSelectProjectCollection Is Nothing) Then
        If (m_formSelectProjectCollection.Visible = True) Then
          Return True
        End If
      End If
      Return False
    End Get
  End Property

  '
  ' Constructor
  '
  Public Sub New()

    ' This call is required by the Windows Form Designer.
    Me.InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Me.ShouldValidate = True

    Me.Type = CollectionColumn.CollectionType.NotSet

    Me.dtgGrid.ShowRowErrorsEx = True
    dtgGrid.ShowCellErrors = False
    Me.dtgGrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize

    '
    ' Create a width of grid without actions - use this to set the minimium width for this grid
    '
    Me.m_nColumnWidth = Me.dtgGrid.Width

    AddHandler Me.dtgGrid.CellBeginEdit, AddressOf Me.OnEditBegin
    AddHandler Me.dtgGrid.CellEndEdit, AddressOf Me.OnEditEnd
    AddHandler Me.dtgGrid.CellValueNeeded, AddressOf Me.OnCellValueNeeded
    AddHandler Me.dtgGrid.CellValuePushed, AddressOf Me.OnCellValuePushed
    AddHandler Me.dtgGrid.KeyDown, AddressOf Me.OnKeyDown
    AddHandler Me.dtgGrid.MouseDown, AddressOf Me.OnMouseDown
    AddHandler Me.dtgGrid.ShowErrorTooltip, AddressOf Me.OnShowErrorTooltip
    AddHandler Me.dtgGrid.SelectionChanged, AddressOf Me.OnSelectionChanged

    AddHandler Me.lnkAdd.Click, AddressOf Me.OnLabelClicked
    AddHandler Me.lnkDelete.Click, AddressOf Me.OnLabelClicked
    AddHandler Me.lnkCopy.Click, AddressOf Me.OnLabelClicked
    AddHandler Me.lnkPaste.Click, AddressOf Me.OnLabelClicked
    AddHandler Me.lnkClose.Click, AddressOf Me.OnLabelClicked

  End Sub

  '
  ' Methods
  '

  Public Sub Initialise(ByVal Type As CollectionColumn.CollectionType _
                        , ByVal StudyRecord As StudyRecord _
                        , ByVal Width As Integer _
                        , ByVal CellStyle As DataGridViewCellStyle _
                        , ByVal ColumnHeaderStyle As DataGridViewCellStyle _
                        , ByVal StudyGrid As ControlStudyGrid)

    Try

      ' While the control is disabled, OnCellValueNeeded supplies nothing, so the rows can be
      ' rebuilt while they and CollectionGuids are briefly out of step.
      Me.Enabled = False ' Will avoid unexpected events being raised where changes are made to the Selection

      Me.lnkCopy.Enabled = False
      Me.lnkPaste.Enabled = False

      ' Assign the study record
      Me.m_studyRecord = StudyRecord
      ' This must be set before rows are cleared or added, since both raise events that call
      ' SetGridHeight, which reads m_controlStudyGrid.
      Me.m_controlStudyGrid = StudyGrid
      With Me.dtgGrid

        '
        ' Set the cell style for the control so that it matches the rest of the grid.
        '
        .DefaultCellStyle = CellStyle
        .Width = Width

        If Type = CollectionColumn.CollectionType.Actions Then
          '
          ' The column widths are not correct when copied and pasted into Word or another
          ' object. When we print to RTF a linefeed character is appended to the end of
          ' each line causing the text to wrap and obscuring the last few characters of
          ' the text. In order to avoid this I added a padding to the widths of the
          ' individual columns. The print widths incorporate actions which are now tacked
          ' onto the last columns, these actions can indeed obscure the text in the last
          ' columns. To avoid this the column width is made as wide as the grid's column
          ' widths with actions in them.
          '
          If .Width < Me.m_nColumnWidth + 130 Then
            ' Example: with m_nColumnWidth at 377, an Actions grid is at least 507 wide and the
            ' other types at least 377.
            .Width = Me.m_nColumnWidth + 130
          End If
        Else
          If .Width < Me.m_nColumnWidth Then .Width = Me.m_nColumnWidth
        End If

        ' Type starts as NotSet, so the first call always sets up the columns. Columns 2 to 4 used
        ' below exist only after SetupGridForType has run for Actions.
        If (Type <> Me.Type) Then
          Me.SetupGridForType(Type)
        End If

        For Each column As DataGridViewColumn In .Columns
          If CellStyle IsNot Nothing Then
            column.DefaultCellStyle.Font = CellStyle.Font
          End If
          If ColumnHeaderStyle IsNot Nothing Then
            column.HeaderCell.Style.Font = ColumnHeaderStyle.Font
          End If
        Next

        Me.m_studyRecord = StudyRecord
        ' SetupGridForType turns row auto-sizing on. It is switched off here so the extra height
        ' added to each row below is kept.
        .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        ' disables the user ability to resize the rows via double click or overall MIN MAX return height.
        Me.dtgGrid.AllowUserToResizeColumns = False
        Me.dtgGrid.AllowUserToResizeRows = False
        .Show()
        .Rows.Clear()

        ' Populate the number of rows required.
        If Not CollectionGuids Is Nothing Then
          If CollectionGuids.Count > 0 Then
            .Rows.Add(CollectionGuids.Count)
          End If
        End If
        Me.Enabled = True

        .Columns(0).MinimumWidth = 25

        .Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        .Columns(1).MinimumWidth = 100
        .Columns(1).Width = 120
        .Columns(1).FillWeight = 100


        If Me.Type = CollectionColumn.CollectionType.Actions Then
          .Columns(2).MinimumWidth = 80


          .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
          .Columns(2).DefaultCellStyle.Format = AppUserSettings.InstanceSettings.DateFormatAsFormatString

          .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
          .Columns(3).MinimumWidth = 80
          .Columns(3).Width = 120

          .Columns(4).MinimumWidth = 30
          .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

        End If

        '
        ' Resize the first and second columns to make the interior grid look nicer
        '
        .AutoResizeColumn(0)
        If Me.Type = CollectionColumn.CollectionType.Actions Then
          .AutoResizeColumn(2)
          .AutoResizeColumn(4)
        End If

        ' resize the rows to match the text size
        .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

        For Each instRow As DataGridViewRow In .Rows
          .AutoResizeRow(instRow.Index)
          ' Each row gets one extra line of the cell font's height as padding; OnEditEnd adds the
          ' same.
          instRow.Height += AppUtilities.MeasureSampleTextHeight(Me.dtgGrid.Handle, CellStyle.Font)
        Next

        Me.SetGridHeight()

      End With

      ' The Paste link is enabled only when the clipboard holds items of this control's type.
      If Clipboard.CurrentDataMode() = Clipboard.DataMode.StudyRecordCause And Me.Type = CollectionColumn.CollectionType.Causes Then
        Me.lnkPaste.Enabled = True
      ElseIf Clipboard.CurrentDataMode() = Clipboard.DataMode.StudyRecordConsequence And Me.Type = CollectionColumn.CollectionType.Consequences Then
        Me.lnkPaste.Enabled = True
      ElseIf Clipboard.CurrentDataMode() = Clipboard.DataMode.StudyRecordDeviationDetail And Me.Type = CollectionColumn.CollectionType.DeviationDetails Then
        Me.lnkPaste.Enabled = True
      ElseIf Clipboard.CurrentDataMode() = Clipboard.DataMode.StudyRecordSafeguard And Me.Type = CollectionColumn.CollectionType.Safeguards Then
        Me.lnkPaste.Enabled = True
      ElseIf Clipboard.CurrentDataMode() = Clipboard.DataMode.StudyRecordAction And Me.Type = CollectionColumn.CollectionType.Actions Then
        Me.lnkPaste.Enabled = True
      End If
    Finally
      ' The control is re-enabled even when setup throws; otherwise cell values would never be
      ' supplied again.
      Me.Enabled = True
    End Try
  End Sub

  Public Sub Terminate()

    ' Deleting all the rows here ensures that the last rows lose their attachments properly.
    Me.dtgGrid.Rows.Clear()

  End Sub

  ''' <summary>
  ''' Empty here. It is called after every add, delete, edit and paste so that a derived class can
  ''' react.
  ''' </summary>
  Protected Overridable Sub OnValueChanged(ByVal sender As Object, ByVal eventargs As EventArgs)
  End Sub

  ''' <summary>
  ''' Sizes the grid to fit all rows, then caps it so that the control, its link bar and an 85 pixel
  ''' margin fit inside the study grid. A capped grid gets a vertical scrollbar and scrolls to its
  ''' last row. Needs m_controlStudyGrid, which Initialise sets before rows are cleared or added.
  ''' </summary>
  Private Sub SetGridHeight()
    Dim gridHeight As Integer

    ' Mono's grid raises RowsRemoved while it is disposed, also for an editor never initialised.
    If Me.m_controlStudyGrid Is Nothing Then Exit Sub
    Try
      gridHeight = 0
      For Each instRow As DataGridViewRow In Me.dtgGrid.Rows
        gridHeight += instRow.Height
      Next

      ' Example: rows of 22, 22 and 40 with a 26 pixel header give 84 + 52 = 136.
      gridHeight += 2 * Me.dtgGrid.ColumnHeadersHeight
      Me.dtgGrid.Height = gridHeight

      If (Me.Top + Me.dtgGrid.Height + TableLayoutPanel2.Height + 85) > Me.m_controlStudyGrid.Height Then
        Me.dtgGrid.Height = Me.m_controlStudyGrid.Height - TableLayoutPanel2.Height - Me.Top - 85
        Me.dtgGrid.ScrollBars = ScrollBars.Vertical

        Me.dtgGrid.FirstDisplayedScrollingRowIndex = Me.dtgGrid.Rows.Count - 1

      End If
      ' Mono does not grow or shrink an AutoSize user control to its contents.
      If AppUtilities.IsMonoRuntime Then Me.Height = Me.PreferredSize.Height
    Catch ex As Exception
      AppUtilities.ShowExceptionDialog(ex)
    End Try
  End Sub

  Private Sub SetupGridForType(ByVal collectionType As CollectionColumn.CollectionType)

    Me.Type = collectionType

    With Me.dtgGrid

      .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders

      .ColumnHeadersVisible = True
      .RowHeadersVisible = True


      ' Iteratively remove the date, responsible person and priority columns.
      ' This is to ensure that if the user toggles back and forth between one
      ' collection type and another for the actions collection type, the dates,
      ' person and priority columns aren't appended to the grid columns each time.
      If .Columns.Count > 2 Then
        ' Columns are removed from the highest index down, because RemoveAt shifts every later
        ' column left. Removing index 2 first would make 3 and 4 point at the wrong columns. This
        ' assumes that more than two columns always means the five Actions columns.
        .Columns.RemoveAt(4)
        .Columns.RemoveAt(3)
        .Columns.RemoveAt(2)
      End If

      .Columns(0).HeaderText = Translation.TranslateText("N")

      ' Set the name of the second column 
      .Columns(1).HeaderText = Me.GetHeaderText()


      Dim editor As CollectionEditorColumn
      Dim columnDate As DateColumn
      Dim columnPerson As PersonColumn
      Dim priorityColumn As DataGridViewComboBoxColumn

      If Me.Type = CollectionColumn.CollectionType.Actions Then

        ' Setup the editor column to update the current row with the action info
        ' when adding a new action.
        editor = CType(.Columns(1), CollectionEditorColumn)
        ' Removing the handler first keeps a single subscription when the grid is switched to
        ' Actions more than once.
        RemoveHandler editor.CollectionItemAdded, AddressOf Me.OnCollectionItemAdded
        AddHandler editor.CollectionItemAdded, AddressOf Me.OnCollectionItemAdded

        columnDate = New DateColumn()
        columnDate.HeaderText = Translation.TranslateText("Date")
        .Columns.Add(columnDate)

        columnPerson = New PersonColumn()
        columnPerson.HeaderText = Translation.TranslateText("Person")
        ' ProjectCollection must be set before Initialise is called with the Actions type, because
        ' the person list comes from its parent hazop.
        columnPerson.Persons = Me.ProjectCollection.ParentHazop.Persons
        .Columns.Add(columnPerson)

        priorityColumn = New DataGridViewComboBoxColumn()
        priorityColumn.HeaderText = Translation.TranslateText("Priority")
        priorityColumn.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing

        For Each instItem As ListItem In m_priorityItems
          priorityColumn.Items.Add(instItem.Name)
        Next
       
        .Columns.Add(priorityColumn)

      End If
    End With

  End Sub

  '
  ' Control Events
  '
  Private Sub OnLabelClicked(ByVal sender As Object, ByVal e As EventArgs)

    Try

      If sender Is Me.lnkAdd Then
        '
        ' If the grid is valid then add a row.
        '
        If Not Me.CheckAllRecordsValid() Then
          Exit Sub
        End If


        '
        ' Add a new row to the grid to display the collection item to be added, and add an
        ' empty collection item to the guid collection (it can't be added by ID in case it
        ' already exists, or will be created after the study results are stored.
        '
        If Me.dtgGrid.IsCurrentCellInEditMode Then Me.dtgGrid.EndEdit()
        ' CollectionGuids and the grid rows must stay index-aligned: entry i backs row i. The guid
        ' is added before the row, so the row's first CellValueNeeded finds its entry.
        Me.CollectionGuids.Add(Guid.Empty)
        Me.dtgGrid.Rows.Add()
        Me.dtgGrid.AutoResizeRow(Me.dtgGrid.Rows.Count - 1)

        Dim rowNew As DataGridViewRow = Me.dtgGrid.Rows(Me.dtgGrid.Rows.Count - 1)

        ' A new row gets three extra lines of height, leaving room to type.
        rowNew.Height += 3 * AppUtilities.MeasureSampleTextHeight(Me.dtgGrid.Handle, Me.dtgGrid.DefaultCellStyle.Font)

        ' We need to use the OnValueChanged so that it handles the change of row count.
        Me.OnValueChanged(Me, New EventArgs())

        RaiseEvent ResizeRequired(Me, New EventArgs())

      ElseIf sender Is Me.lnkDelete Then
        '
        ' Remove the currently selected row.
        '
        If Not Me.dtgGrid.CurrentRow Is Nothing Then

          If Me.dtgGrid.IsCurrentCellInEditMode Then Me.dtgGrid.EndEdit()

          ' The guid and the row are removed at the same index so the two lists stay aligned.
          Me.CollectionGuids.RemoveAt(Me.dtgGrid.CurrentRow.Index)
          Me.dtgGrid.Rows.RemoveAt(Me.dtgGrid.CurrentRow.Index)
          Me.OnValueChanged(Me, New EventArgs())

          RaiseEvent ResizeRequired(Me, New EventArgs())

        End If

      ElseIf sender Is Me.lnkClose Then
        '
        ' If the grid is valid then close the control.
        '
        If Not Me.CheckAllRecordsValid() Then
          Exit Sub
        End If

        If Me.dtgGrid.IsCurrentCellInEditMode Then Me.dtgGrid.EndEdit()

        RaiseEvent Close(Me, New EventArgs())

      ElseIf sender Is Me.lnkCopy Then

        Me.OnCopy()

      ElseIf sender Is Me.lnkPaste Then
        Clipboard.CopyFromClipboard(AddressOf Me.OnPaste)
      End If
    Catch ex As Exception
      AppUtilities.ShowExceptionDialog(ex)
    End Try

  End Sub

  Private Sub OnEditBegin(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs)

    Try

      If e.ColumnIndex = 1 Then

        ' Display the pop-up grid box.
        Me.m_formSelectProjectCollection = New FormSelectProjectCollectionEx(Me.Type, Me.ProjectCollection)

        Dim cell As CollectionEditorCell = CType(Me.dtgGrid.Rows(e.RowIndex).Cells(e.ColumnIndex), CollectionEditorCell)
        AddHandler cell.EditControlMoved, AddressOf Me.OnEditControlMoved
        AddHandler Me.m_formSelectProjectCollection.Selected, AddressOf Me.OnCollectionSelected

        cell.CurrentID = CType(Me.CollectionGuids(e.RowIndex), Calbezo.Hazop.Data.GuidEx)

        Dim x As Integer = Me.dtgGrid.RowHeadersWidth

        For i As Integer = 0 To e.ColumnIndex - 1
          x += Me.dtgGrid.Columns(i).Width
        Next

        Dim y As Integer = Me.dtgGrid.ColumnHeadersHeight

        For i As Integer = Me.dtgGrid.FirstDisplayedScrollingRowIndex To e.RowIndex - 1
          ' y ends at the top of the edited row in grid coordinates: the header height plus the
          ' visible rows above it. With a 26 pixel header and two 22 pixel rows above, y is 70.
          y += Me.dtgGrid.Rows(i).Height
        Next

        Me.SetListBoxLocation(y, Me.m_formSelectProjectCollection.Width, Me.m_formSelectProjectCollection.Height, Me.dtgGrid.Rows(e.RowIndex).Height)

        Me.m_formSelectProjectCollection.TopMost = True
        Me.m_formSelectProjectCollection.Show()

      End If

    Catch ex As Exception
      AppUtilities.ShowExceptionDialog(ex)
    End Try
  End Sub

  Private Sub OnEditEnd(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)

    Try
      Dim refreshGrid As Boolean = False
      If e.ColumnIndex = 1 Then
        Dim cell As CollectionEditorCell = CType(Me.dtgGrid.Rows(e.RowIndex).Cells(e.ColumnIndex), CollectionEditorCell)
        RemoveHandler cell.EditControlMoved, AddressOf Me.OnEditControlMoved
        ' The handler must be removed before CloseFormSelectProjectCollection, which sets the form
        ' field to Nothing.
        RemoveHandler Me.m_formSelectProjectCollection.Selected, AddressOf Me.OnCollectionSelected

        Me.CloseFormSelectProjectCollection()
        ' The cell's RefreshColumn decides whether the whole study grid is refreshed below.
        refreshGrid = cell.RefreshColumn
      End If

      Me.dtgGrid.AutoResizeRow(e.RowIndex)

      With Me.dtgGrid.Rows(e.RowIndex)
        .Height += AppUtilities.MeasureSampleTextHeight(Me.dtgGrid.Handle, Me.dtgGrid.DefaultCellStyle.Font)
      End With

      Me.OnValueChanged(Me, New EventArgs())

      If refreshGrid Then
        Me.m_controlStudyGrid.Refresh()
      End If

    Catch ex As Exception
      AppUtilities.ShowExceptionDialog(ex)
    End Try

  End Sub

  Private Sub OnCellValueNeeded(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)

    Try

      ' While the control is being initialised the guid collection and the rows may not match,
      ' so no values are supplied until it is enabled again.
      If Not Me.Enabled Then
        Exit Sub
      End If

      If e.ColumnIndex = 0 Then

        If Me.Type = CollectionColumn.CollectionType.DeviationDetails Then

          ' Get the index of the item in the project collection.
          If e.RowIndex < Me.CollectionGuids.Count Then
            ' A row past the end of CollectionGuids shows 1.
            e.Value = Me.ProjectCollection.ParentHazop.StudyRecordDeviationDetails.GetNumber(Me.m_studyRecord, Me.CollectionGuids(e.RowIndex).ID)
          Else
            e.Value = 1
          End If

        ElseIf Me.Type = CollectionColumn.CollectionType.Causes Then

          ' Get the index of the item in the project collection.
          If e.RowIndex < Me.CollectionGuids.Count Then
            e.Value = Me.ProjectCollection.ParentHazop.StudyRecordCauses.GetNumber(Me.m_studyRecord, Me.CollectionGuids(e.RowIndex).ID)
          Else
            e.Value = 1
          End If

        ElseIf Me.Type = CollectionColumn.CollectionType.Consequences Then

          ' Get the index of the item in the project collection.
          If e.RowIndex < Me.CollectionGuids.Count Then
            e.Value = Me.ProjectCollection.ParentHazop.StudyRecordConsequences.GetNumber(Me.m_studyRecord, Me.CollectionGuids(e.RowIndex).ID)
          Else
            e.Value = 1
          End If

        ElseIf Me.Type = CollectionColumn.CollectionType.Safeguards Then

          ' Get the index of the item in the project collection.
          If e.RowIndex < Me.CollectionGuids.Count Then
            e.Value = Me.ProjectCollection.ParentHazop.StudyRecordSafeguards.GetNumber(Me.m_studyRecord, Me.CollectionGuids(e.RowIndex).ID)
          Else
            e.Value = 1
          End If

        ElseIf Me.Type = CollectionColumn.CollectionType.Actions Then

          ' Get the index of the item in the project collection.
          If e.RowIndex < Me.CollectionGuids.Count Then
            ' Actions are numbered by their 1-based position in the hazop's whole action list.
            e.Value = Me.ProjectCollection.ParentHazop.Actions.IndexOf(Me.CollectionGuids(e.RowIndex).ID) + 1
          Else
            e.Value = 1
          End If

        End If

        ' A number of -1 is replaced by the previous row's number plus one, or by 1 on the first
        ' row.
        If e.Value = -1 Then
          If e.RowIndex > 0 Then
            ' In virtual mode, reading Cells(0).Value of the row above raises CellValueNeeded for
            ' that row, so a run of unnumbered rows resolves upwards. Three such rows at the top
            ' show 1, 2 and 3.
            e.Value = Me.dtgGrid.Rows(e.RowIndex - 1).Cells(0).Value + 1
          Else
            e.Value = 1
          End If
        End If

      ElseIf e.ColumnIndex = 1 Then
        '
        ' Displayed already setup as a collection editor column so just access the guid and finish.
        '
        If e.RowIndex < Me.CollectionGuids.Count Then
          ' value is hazop.data.GuidEX
          e.Value = Me.CollectionGuids(e.RowIndex)
        Else
          e.Value = Nothing
        End If
      ElseIf e.ColumnIndex = 2 Then

        ' Get the hazop.data.GUIDEX, see if tag contains a GridAction, if so get the completion date
        ' if not set to junk value and add junk record to tag.

        Dim objGridAction As StudyGridAction

        ' The row's Tag holds its StudyGridAction. Whichever of columns 2 to 4 is asked for first
        ' creates it with that column's default (now, an empty person or low priority). The other
        ' fields are left as a new StudyGridAction has them.
        objGridAction = Me.CollectionGuids.Item(e.RowIndex).Tag

        If Not objGridAction Is Nothing Then
          ' Have an action so put the correct date into the grid
          e.Value = objGridAction.CompletionDate

        Else
          ' No action so populate and set junk values.
          objGridAction = New StudyGridAction
          ' Date.Now carries the time of day as well as the date.
          objGridAction.CompletionDate = Date.Now

          ' Update the tag
          Me.CollectionGuids.Item(e.RowIndex).Tag = objGridAction

          e.Value = objGridAction.CompletionDate
        End If

      ElseIf e.ColumnIndex = 3 Then

        Dim objGridAction As StudyGridAction

        objGridAction = Me.CollectionGuids.Item(e.RowIndex).Tag

        If Not objGridAction Is Nothing Then
          ' Have an action so put the responsible person into the grid
          e.Value = objGridAction.ResponsiblePersonID

        Else
          ' No action so populate with junk values.
          objGridAction = New StudyGridAction
          objGridAction.ResponsiblePersonID = Guid.Empty

          ' Update the tag
          Me.CollectionGuids.Item(e.RowIndex).Tag = objGridAction

          e.Value = objGridAction.ResponsiblePersonID

        End If

      ElseIf e.ColumnIndex = 4 Then

        Dim objGridAction As StudyGridAction

        objGridAction = Me.CollectionGuids.Item(e.RowIndex).Tag

        If Not objGridAction Is Nothing Then
          ' Have an action so put the correct data into the grid
          e.Value = m_priorityItems.FindByValue(objGridAction.Priority).Name
        Else
          objGridAction = New StudyGridAction
          objGridAction.Priority = Data.Action.PriorityMode.Low

          '  Else have default values to populate the grid.
          Me.CollectionGuids.Item(e.RowIndex).Tag = objGridAction

          e.Value = m_priorityItems.FindByValue(objGridAction.Priority).Name
        End If
      End If
    Catch ex As Exception
      AppUtilities.ShowExceptionDialog(ex)
    End Try

  End Sub

  Private Sub OnCellValuePushed(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)

    Dim nullGUID As Guid
    Dim actionGrid As StudyGridAction

    Try
      If e.Value Is Nothing Then
        Return
      End If


      If e.ColumnIndex = 1 Then

        ' Push the value to the guid collection. We just call back to the collection
        ' wrapper that relayed to us in order to handle this.
        Me.CollectionGuids(e.RowIndex) = CType(e.Value, Calbezo.Hazop.Data.GuidEx)

        If (Me.Type = CollectionColumn.CollectionType.Actions) Then
          ' So when we change the action refresh the other cells with the values
          Me.RefreshAction(e.RowIndex, CType(e.Value, Calbezo.Hazop.Data.GuidEx).ID)
        End If
        ' Check for Date Update - Yes
      ElseIf e.ColumnIndex = 2 Then

        actionGrid = Me.CollectionGuids(e.RowIndex).Tag

        actionGrid.CompletionDate = CDate(e.Value)

        ' Check for Responsible Person update
      ElseIf e.ColumnIndex = 3 Then

        ' Need to check for null value - cancel on the drop down
        actionGrid = Me.CollectionGuids(e.RowIndex).Tag
        actionGrid.ResponsiblePersonID = If(e.Value Is Nothing, nullGUID, CType(e.Value, Guid))

        ' Check for priority update
      ElseIf e.ColumnIndex = 4 Then
        actionGrid = CType(Me.CollectionGuids(e.RowIndex).Tag, StudyGridAction)
        ' put the number into the grid.
        actionGrid.Priority = CInt(m_priorityItems.FindByName(CStr(e.Value)).Value)
      End If

      Me.OnValueChanged(Me, New EventArgs())

    Catch ex As Exception
      AppUtilities.ShowExceptionDialog(ex)
    End Try

  End Sub

  ''' <summary>
  ''' EditMode is EditProgrammatically, so navigation keys start editing the current cell here.
  ''' </summary>
  Private Overloads Sub OnKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

    Try
      If AppUtilities.IsNavigationKey(e) Then
        If Not Me.dtgGrid.CurrentRow Is Nothing Then
          Me.dtgGrid.BeginEdit(False)
        End If
      End If
    Catch ex As Exception
      AppUtilities.ShowExceptionDialog(ex)
    End Try

  End Sub

  ''' <summary>
  ''' With StudyEditOnEntry off, a click inside the current cell starts editing it.
  ''' </summary>
  Private Overloads Sub OnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)

    Try
      If Not AppUserSettings.InstanceSettings.StudyEditOnEntry Then
        If Not (Me.dtgGrid.CurrentCell Is Nothing) Then
          If Me.dtgGrid.GetCellDisplayRectangle(Me.dtgGrid.CurrentCell.ColumnIndex, _
                                                Me.dtgGrid.CurrentCell.RowIndex, True).Contains(e.X, e.Y) Then
            Me.dtgGrid.BeginEdit(False)
          End If
        End If
      End If

      MyBase.OnMouseDown(e)
    Catch ex As Exception
      AppUtilities.ShowExceptionDialog(ex)
    End Try

  End Sub

  Private Sub OnRowChanged(ByVal sender As Object, _
                           ByVal e As DataGridViewRowEventArgs) _
                               Handles dtgGrid.RowHeightChanged

    '
    ' The grid only resizes itself to its optimum width when the major events
    ' occur or when certain major properties change. Changing rows does not
    ' cause this, so to ensure there is no scrollbar we add this event
    ' handler to change the size of the grid as its contents are resized.
    '
    Me.SetGridHeight()

  End Sub

  Private Sub OnRowsAdded(ByVal sender As Object, _
                          ByVal e As DataGridViewRowsAddedEventArgs) _
                              Handles dtgGrid.RowsAdded
    Me.SetGridHeight()
  End Sub

  Private Sub OnRowsDeleted(ByVal sender As Object, _
                            ByVal e As DataGridViewRowsRemovedEventArgs) _
                                Handles dtgGrid.RowsRemoved
    Me.SetGridHeight()
  End Sub


  Private Sub OnEditControlMoved(ByVal sender As Object, _
                                 ByVal bounds As Rectangle)

    Try
      Dim pointLoc As Point = Me.dtgGrid.PointToScreen(New Point(0, Me.dtgGrid.Top))

    Catch ex As Exception
      AppUtilities.ShowExceptionDialog(ex)
    End Try

  End Sub

  Private Sub OnCollectionSelected(ByVal sender As Object, ByVal text As String)

    Try
      Dim lnkcell As ControlStudyCollectionCellEditor = CType(dtgGrid.EditingControl, ControlStudyCollectionCellEditor)
      lnkcell.TextValue = text

    Catch ex As Exception
      AppUtilities.ShowExceptionDialog(ex)
    End Try


  End Sub

  Private Sub OnEditControlShowing(ByVal sender As Object, _
                               ByVal e As EventArgs)

    Try
      Dim cell As ControlStudyCollectionCellEditor = CType(dtgGrid.EditingControl, ControlStudyCollectionCellEditor)


      Dim setFocus As Boolean = False

      Dim controlNext As Control = Me.dtgGrid

      ' Climbs the parents until it reaches a Form and selects it, so the control must sit inside
      ' a Form.
      Do
        controlNext = controlNext.Parent

        If TypeOf controlNext Is Form Then
          setFocus = True
        End If
      Loop Until setFocus

      controlNext.Select()

      cell.SelectionStart = cell.Text.Length

    Catch ex As Exception
      AppUtilities.ShowExceptionDialog(ex)
    End Try

  End Sub

  Private Sub OnSelectionChanged(ByVal sender As Object, _
                                 ByVal e As EventArgs)
    Try
      ' Copy is enabled only while at least one whole row is selected.
      If Me.dtgGrid.SelectedRows.Cast(Of DataGridViewRow).Count > 0 Then
        Me.lnkCopy.Enabled = True
      Else
        Me.lnkCopy.Enabled = False
      End If
    Catch ex As Exception
      AppUtilities.ShowExceptionDialog(ex)
    End Try
  End Sub

  Private Function CheckAllRecordsValid() As Boolean

    CheckAllRecordsValid = True

    For Each row As DataGridViewRow In Me.dtgGrid.Rows

      ' EditedFormattedValue includes text still being edited, so an unfinished edit counts.
      If row.Cells(1).EditedFormattedValue = "" Then
        ' The string used to check the column is whatever
        ' the header text for the name column is. Allows
        ' the same code to be used throughout.
        row.ErrorText = Me.GetHeaderText() + " " + Translation.TranslateText("must be non-blank.")
        Me.dtgGrid.UpdateRowErrorText(row.Index)

        CheckAllRecordsValid = False
      Else
        ' A row that is not blank has its earlier error cleared.
        row.ErrorText = ""
        Me.dtgGrid.UpdateRowErrorText(row.Index)
      End If
      If CheckAllRecordsValid Then
        ' Duplicates are compared by ID through CollectionGuids, which relies on row i matching
        ' entry i. This check runs only while every row so far has passed. Of two equal rows only
        ' the first is flagged, and after any failure later rows are checked for blanks only.
        For Each row2 As DataGridViewRow In Me.dtgGrid.Rows
          If row2.Index <> row.Index AndAlso Me.CollectionGuids.Item(row2.Index).ID = Me.CollectionGuids.Item(row.Index).ID Then
            ' The string used to check the column is whatever
            ' the header text for the name column is. Allows
            ' the same code to be used throughout.
            row.ErrorText = Me.GetHeaderText() + " " + Translation.TranslateText("must be unique.")
            Me.dtgGrid.UpdateRowErrorText(row.Index)
            CheckAllRecordsValid = False
          End If
        Next
      End If
    Next

  End Function

  ''' <summary>
  ''' Any edit is ended first so the pending value is pushed before the check.
  ''' </summary>
  Public Function Validation() As Boolean

    '
    ' If we are in edit mode then exit cell
    '
    If dtgGrid.IsCurrentCellInEditMode Then
      dtgGrid.EndEdit()
    End If

    Return Me.CheckAllRecordsValid()

  End Function

  Private Sub RefreshAction(ByVal rowIndex As Integer, _
                            ByVal actionID As Guid)

    Dim hazopData As Data.Hazop = Me.ProjectCollection.ParentHazop

    ' Find the action
    Dim instAction As Data.Action = CType(hazopData.Actions.FindByID(actionID), Data.Action)

    If Not instAction Is Nothing Then
      Me.dtgGrid.Rows(rowIndex).Cells(2).Value = instAction.CompletionDate
      Me.dtgGrid.Rows(rowIndex).Cells(3).Value = instAction.ResponsiblePersonID
      Me.dtgGrid.Rows(rowIndex).Cells(4).Value = m_priorityItems.FindByValue(instAction.Priority).Name
    End If

    hazopData = Nothing

  End Sub

  Private Sub OnShowErrorTooltip(ByVal sender As Object, _
                                 ByVal e As DataGridRowErrorEventArgs)
    Try
      If e.Show Then
        Me.toolTip.Show(e.ErrorText, Me, e.Location)
      Else
        Me.toolTip.Hide(Me)
      End If
    Catch ex As Exception
      AppUtilities.ShowExceptionDialog(ex)
    End Try
  End Sub

  Private Overloads Function GetHeaderText() As String

    If Me.Type = CollectionColumn.CollectionType.DeviationDetails Then
      Return Translation.TranslateText("Deviation Detail")
    ElseIf Me.Type = CollectionColumn.CollectionType.Causes Then
      Return Translation.TranslateText("Cause")
    ElseIf Me.Type = CollectionColumn.CollectionType.Consequences Then
      Return Translation.TranslateText("Consequence")
    ElseIf Me.Type = CollectionColumn.CollectionType.Safeguards Then
      Return Translation.TranslateText("Safeguard")
    ElseIf Me.Type = CollectionColumn.CollectionType.Actions Then
      Return Translation.TranslateText("Action")
    End If

    Return ""

  End Function

  Private Sub SetListBoxLocation(ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal rowHeight As Integer)

    ' A manual start position makes the form keep the Left and Top set below.
    Me.m_formSelectProjectCollection.StartPosition = FormStartPosition.Manual

    ' The list opens at the grid's right edge, level with the row. If it would pass the right of
    ' the screen's working area, it opens to the left of the grid instead. Example: with the
    ' grid's right edge at 900, a list 300 wide and the working area ending at 1024, 1200 exceeds
    ' 1024, so the list moves left.
    Dim location As Point = Me.dtgGrid.PointToScreen(New Point(Me.dtgGrid.Width, y))
    Dim workingArea As Rectangle = Screen.GetWorkingArea(location)

    If location.X + width > workingArea.Right Then
      location = Me.dtgGrid.PointToScreen(New Point(-width, y))
    End If

    ' A list that would run below the working area is lifted so its bottom sits on the working
    ' area's bottom.
    If location.Y + height > workingArea.Bottom Then
      location.Y = workingArea.Bottom - height
    End If

    Me.m_formSelectProjectCollection.Left = location.X
    Me.m_formSelectProjectCollection.Top = location.Y
    Me.m_formSelectProjectCollection.Width = width

  End Sub

  Protected Overrides Function ProcessCmdKey(ByRef msg As Message, _
                                             ByVal keyData As Keys) As Boolean

    Try


      ' Tab on the Close link wraps focus back to the grid.
      If keyData = Keys.Tab Then
        If Me.lnkClose.Focused Then
          Me.dtgGrid.Select()
          Return True
        End If
      ElseIf AppUtilities.HasKeyFlag(keyData, Keys.Control Or Keys.C) Then
        Me.OnCopy()
        Return True

      ElseIf AppUtilities.HasKeyFlag(keyData, Keys.Control Or Keys.V) Then
        ' And we can paste from the Clipboard into cause, consequences, deviation details etc...
        If Me.ClipboardMatchesType() Then
          Clipboard.CopyFromClipboard(AddressOf Me.OnPaste)
        End If

        Return True
      End If

      Return MyBase.ProcessCmdKey(msg, keyData)

    Catch ex As Exception
      AppUtilities.ShowExceptionDialog(ex)
    End Try
  End Function

  Private Function ClipboardMatchesType() As Boolean
    Select Case Clipboard.CurrentDataMode()
      Case Clipboard.DataMode.StudyRecordCause
        Return Me.Type = CollectionColumn.CollectionType.Causes
      Case Clipboard.DataMode.StudyRecordConsequence
        Return Me.Type = CollectionColumn.CollectionType.Consequences
      Case Clipboard.DataMode.StudyRecordDeviationDetail
        Return Me.Type = CollectionColumn.CollectionType.DeviationDetails
      Case Clipboard.DataMode.StudyRecordSafeguard
        Return Me.Type = CollectionColumn.CollectionType.Safeguards
      Case Clipboard.DataMode.StudyRecordAction
        Return Me.Type = CollectionColumn.CollectionType.Actions
    End Select
    Return False
  End Function

  ''' <summary>
  ''' Nothing is copied while any row is blank or duplicated.
  ''' </summary>
  Private Sub OnCopy()

    If Me.CheckAllRecordsValid() Then

      ' If we are in edit mode then exit cell
      If dtgGrid.IsCurrentCellInEditMode Then
        dtgGrid.EndEdit()
      End If

      Clipboard.CopyToClipboard(Clipboard.CopyMode.Copy, Me.ProjectCollection.ParentHazop.ProjectID, AddressOf PrepareClipboardData)
    End If

  End Sub

  ''' <summary>
  ''' Selected rows are mapped to items by index through CollectionGuids. With Type NotSet no format
  ''' is set and nothing is added.
  ''' </summary>
  Private Sub PrepareClipboardData(ByVal mode As Clipboard.CopyMode, ByVal clipboardData As Clipboard)

    Dim ThisClipboard As Clipboard = clipboardData

    '
    ' Which collection to access
    '
    Select Case Me.Type

      Case CollectionColumn.CollectionType.Causes
        ThisClipboard.DataFormat = Clipboard.FormatNameFor(Clipboard.DataMode.StudyRecordCause)

      Case CollectionColumn.CollectionType.Consequences
        ThisClipboard.DataFormat = Clipboard.FormatNameFor(Clipboard.DataMode.StudyRecordConsequence)

      Case CollectionColumn.CollectionType.Safeguards
        ThisClipboard.DataFormat = Clipboard.FormatNameFor(Clipboard.DataMode.StudyRecordSafeguard)

      Case CollectionColumn.CollectionType.Actions
        ThisClipboard.DataFormat = Clipboard.FormatNameFor(Clipboard.DataMode.StudyRecordAction)

      Case CollectionColumn.CollectionType.DeviationDetails
        ThisClipboard.DataFormat = Clipboard.FormatNameFor(Clipboard.DataMode.StudyRecordDeviationDetail)

    End Select

    For Each instRow As DataGridViewRow In Me.dtgGrid.SelectedRows

      Select Case Me.Type

        Case CollectionColumn.CollectionType.Causes
          ThisClipboard.StudyRecordCauses.Add(Me.m_objectBaseCollection.FindByID(CollectionGuids(instRow.Index).ID))

        Case CollectionColumn.CollectionType.Consequences
          ThisClipboard.StudyRecordConsequences.Add(Me.m_objectBaseCollection.FindByID(CollectionGuids(instRow.Index).ID))

        Case CollectionColumn.CollectionType.Safeguards
          ThisClipboard.StudyRecordSafeguards.Add(Me.m_objectBaseCollection.FindByID(CollectionGuids(instRow.Index).ID))

        Case CollectionColumn.CollectionType.Actions
          ThisClipboard.StudyRecordActions.Add(Me.m_objectBaseCollection.FindByID(CollectionGuids(instRow.Index).ID))

        Case CollectionColumn.CollectionType.DeviationDetails
          ThisClipboard.StudyRecordDeviationDetails.Add(Me.m_objectBaseCollection.FindByID(CollectionGuids(instRow.Index).ID))

      End Select

    Next

    ThisClipboard = Nothing

  End Sub

  Private Sub OnPaste(ByVal clipboardData As Clipboard)

    ' We want StudyRecord data here.

    Dim rowsAdded As Boolean = False
    '
    ' Which project collection to access?
    '
    Dim paste As ObjectBaseCollection = Nothing

    ' The source collection follows the clipboard's mode, not Me.Type.
    If Clipboard.CurrentDataMode() = Clipboard.DataMode.StudyRecordCause Then
      paste = clipboardData.StudyRecordCauses

    ElseIf Clipboard.CurrentDataMode() = Clipboard.DataMode.StudyRecordConsequence Then
      paste = clipboardData.StudyRecordConsequences

    ElseIf Clipboard.CurrentDataMode() = Clipboard.DataMode.StudyRecordDeviationDetail Then
      paste = clipboardData.StudyRecordDeviationDetails

    ElseIf Clipboard.CurrentDataMode() = Clipboard.DataMode.StudyRecordSafeguard Then
      paste = clipboardData.StudyRecordSafeguards

    ElseIf Clipboard.CurrentDataMode() = Clipboard.DataMode.StudyRecordAction Then
      paste = clipboardData.StudyRecordActions
    End If


    For Each instObjectBase As ObjectBase In paste

      ' Pasted items are matched by name, not ID, against this control's collection. A name with
      ' no match creates a new item of the clipboard's kind in the parent hazop.
      Dim instOtherObject As ObjectBase = Me.ProjectCollection.FindByName(instObjectBase.Name)

      ' If objectRelated is nothing then add

      If instOtherObject Is Nothing Then
        If Clipboard.CurrentDataMode() = Clipboard.DataMode.StudyRecordCause Then
          instOtherObject = New Cause(instObjectBase.Name)
          Me.ProjectCollection.ParentHazop.Causes.Add(instOtherObject)
        ElseIf Clipboard.CurrentDataMode() = Clipboard.DataMode.StudyRecordConsequence Then
          instOtherObject = New Consequence(instObjectBase.Name)
          Me.ProjectCollection.ParentHazop.Consequences.Add(instOtherObject)
        ElseIf Clipboard.CurrentDataMode() = Clipboard.DataMode.StudyRecordDeviationDetail Then
          instOtherObject = New DeviationDetail(instObjectBase.Name)
          Me.ProjectCollection.ParentHazop.DeviationDetails.Add(instOtherObject)
        ElseIf Clipboard.CurrentDataMode() = Clipboard.DataMode.StudyRecordSafeguard Then
          instOtherObject = New Safeguard(instObjectBase.Name)
          Me.ProjectCollection.ParentHazop.Safeguards.Add(instOtherObject)
        ElseIf Clipboard.CurrentDataMode() = Clipboard.DataMode.StudyRecordAction Then
          ' The new action copies date, comments, priority and status; the tag built below then
          ' takes its responsible person from the new action.
          Dim instActionNew As Data.Action = New Data.Action(instObjectBase.Name)
          Dim instAction As Data.Action = CType(instObjectBase, Data.Action)
          instActionNew.CompletionDate = instAction.CompletionDate
          instActionNew.Comments = instAction.Comments
          instActionNew.Priority = instAction.Priority
          instActionNew.Status = instAction.Status
          instAction = Nothing
          Me.ProjectCollection.ParentHazop.Actions.Add(instActionNew)
          instOtherObject = instActionNew

        End If
      End If

      Dim tagData As Object = Nothing

      ' Hand tag if action create a struct

      If Clipboard.CurrentDataMode() = Clipboard.DataMode.StudyRecordAction Then
        Dim instAction As Data.Action = CType(instOtherObject, Data.Action)


        Dim instActionGrid As StudyGridAction = New StudyGridAction
        instActionGrid.ActionID = instAction.ID
        instActionGrid.CompletionDate = instAction.CompletionDate
        instActionGrid.Priority = instAction.Priority
        instActionGrid.ResponsiblePersonID = instAction.ResponsiblePersonID
        tagData = instActionGrid

      End If

      ' Bugfix 3905 - pass the action into the method so it knows what it is adding.
      ' Tagdata carries priority date and person if action.

      Me.AddIntoGrid(instOtherObject, tagData, rowsAdded)

    Next

    If rowsAdded Then
      Me.dtgGrid.AutoResizeRow(Me.dtgGrid.Rows.Count - 1)

      Me.OnValueChanged(Me, New EventArgs())

      RaiseEvent ResizeRequired(Me, New EventArgs())

    End If

  End Sub

  ''' <summary>
  ''' Nothing and IDs already in CollectionGuids are skipped, so a paste never adds a second row for
  ''' the same item. added is only ever set to True, so across the paste loop it records whether any
  ''' row was added.
  ''' </summary>
  Private Sub AddIntoGrid(ByVal item As Data.ObjectBase, _
                         ByVal tagData As Object, _
                         ByRef added As Boolean)

    If item Is Nothing _
      OrElse Me.CollectionGuids.FindByID(item.ID) IsNot Nothing Then

      Exit Sub

    End If

    ' The guid goes in before the row, keeping the two lists aligned.
    Me.CollectionGuids.Add(New Data.GuidEx(item.ID, tagData))
    Me.dtgGrid.Rows.Add()

    added = True

  End Sub


  Private Sub CloseFormSelectProjectCollection()

    If (Not Me.m_formSelectProjectCollection Is Nothing) Then
      Me.m_formSelectProjectCollection.Close()
      Me.m_formSelectProjectCollection = Nothing
    End If

  End Sub

  ''' <summary>
  ''' When the editor creates a new action, the action takes the date, person and priority already
  ''' shown in the current row. This relies on the row's Tag already holding a StudyGridAction,
  ''' which OnCellValueNeeded creates when columns 2 to 4 are first displayed.
  ''' </summary>
  Private Sub OnCollectionItemAdded(ByVal sender As Object, ByVal item As Object)

    '
    ' Find the action entry for this current row and update the datainfo with
    ' the action's details
    '

    Try

      If Me.dtgGrid.CurrentRow.Index > -1 And Me.dtgGrid.CurrentRow.Index < Me.dtgGrid.Rows.Count Then

        Dim instActionSetup As StudyGridAction = CType(CollectionGuids(Me.dtgGrid.CurrentRow.Index).Tag, StudyGridAction)

        ' So we need to set this default date/priority and resp person in the action.
        Dim instAction As Calbezo.Hazop.Data.Action = CType(item, Calbezo.Hazop.Data.Action)
        instAction.ResponsiblePersonID = instActionSetup.ResponsiblePersonID
        instAction.Priority = instActionSetup.Priority
        instAction.CompletionDate = instActionSetup.CompletionDate
      End If
    Catch ex As Exception
      AppUtilities.ShowExceptionDialog(ex)
    End Try

  End Sub


End Class
