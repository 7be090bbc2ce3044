' Stores a GuidEx that refers to an item in the owning CollectionEditorColumn's ProjectCollection,
' shows that item's name, and edits it through a ControlStudyCollectionCellEditor.
' InitializeEditingControl hooks the editor's events and loads the collection and the current
' GuidEx into it, and DetachEditingControl unhooks the same handlers. ParseFormattedValue maps a
' typed name back to an ID, adding a new item of the collection's kind when no name matches and
' recording an undo step. Placement is shared between the two PositionEditingControl overloads
' through EditControlLoc, so the editor can be moved again when it asks to resize.
Imports System.ComponentModel
Imports Calbezo.Hazop.Data

Public Class CollectionEditorCell
    Inherits DataGridViewTextBoxCell

    ''' <summary>
    ''' Raised each time the editor is placed, with a rectangle one pixel narrower and shorter than
    ''' the editor.
    ''' </summary>
    Public Event EditControlMoved(ByVal Sender As Object, ByVal Bounds As System.Drawing.Rectangle)
    Public Event ValueChanged(ByVal Sender As Object, ByVal Text As String)
    Public Event KeyboardPreview(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)
    ''' <summary>
    ''' The cell's top-left corner from the grid's last positioning call; the parameterless
    ''' PositionEditingControl reuses it when the editor requests a resize.
    ''' </summary>
    Private EditControlLoc As System.Drawing.Point
    ''' <summary>
    ''' Read only by the Actions branch of ParseFormattedValue, to decide whether to rename the
    ''' action this cell already refers to.
    ''' </summary>
    Friend Property CurrentID As GuidEx
    ''' <summary>
    ''' Cleared at the start of every edit and set True only when an existing action is renamed in
    ''' place rather than replaced.
    ''' </summary>
    Friend Property RefreshColumn As Boolean

    Public Sub New()

    End Sub


    Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, dataGridViewCellStyle As DataGridViewCellStyle)
        Try
            ' Mono hands the editor its grid only after this call; the editors notify the grid as values are set.
            If Not AppUtilities.IsMonoRuntime Then MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle) Else CType(Me.DataGridView.EditingControl, IDataGridViewEditingControl).EditingControlDataGridView = Me.DataGridView
            ' Reset here so a rename flag from an earlier edit does not carry over.
            RefreshColumn = False
            Dim ctl As ControlStudyCollectionCellEditor = CType(DataGridView.EditingControl, ControlStudyCollectionCellEditor)
            ctl.Font = dataGridViewCellStyle.Font
            ' Each handler added here is removed in DetachEditingControl, so this cell stops
            ' receiving the editor's events once its edit ends.
            AddHandler ctl.ResizeRequired, AddressOf EditControlResizeRequired
            AddHandler ctl.ValueChanged, AddressOf ControlValueChanged
            AddHandler ctl.KeyboardPreview, AddressOf ControlKeyboardPreview

            If dataGridViewCellStyle.WrapMode = DataGridViewTriState.True Then
                ctl.WordWrap = True
            Else
                ctl.WordWrap = False
            End If

            ' The editor starts at the row's height; PositionEditingControl changes only its width
            ' and location, so this height stays.
            ctl.Height = Me.DataGridView.Rows(Me.RowIndex).Height

            ' The collection is assigned before the current GuidEx is selected and StartEditing is
            ' called.
            ctl.ObjectBases = CType(Me.DataGridView.Columns(Me.ColumnIndex), CollectionEditorColumn).ProjectCollection
            ctl.SetSelectedGuid(CType(Me.Value, GuidEx))
            ctl.StartEditing()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub


    Protected Overrides Function GetValue(rowIndex As Integer) As Object
        Return MyBase.GetValue(rowIndex)
    End Function

    Protected Overrides Function SetValue(rowIndex As Integer, value As Object) As Boolean
        Return MyBase.SetValue(rowIndex, value)
    End Function


    ''' <summary>
    ''' The grid creates an editing control of this type, and both InitializeEditingControl and
    ''' DetachEditingControl cast to it.
    ''' </summary>
    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(ControlStudyCollectionCellEditor)
        End Get
    End Property


    ''' <summary>
    ''' The stored value is a GuidEx while the displayed value is a String, so GetFormattedValue and
    ''' ParseFormattedValue convert between an ID and a name.
    ''' </summary>
    Public Overrides ReadOnly Property ValueType() As Type
        Get
            Return GetType(GuidEx)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            ' New rows refer to no item and therefore display as blank.
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property FormattedValueType() As Type
        Get
            Return GetType(String)
        End Get
    End Property


    Public Overrides Sub DetachEditingControl()
        Try
            Dim ctl As ControlStudyCollectionCellEditor = CType(DataGridView.EditingControl, ControlStudyCollectionCellEditor)
            RemoveHandler ctl.ResizeRequired, AddressOf EditControlResizeRequired
            RemoveHandler ctl.ValueChanged, AddressOf ControlValueChanged
            RemoveHandler ctl.KeyboardPreview, AddressOf ControlKeyboardPreview
            MyBase.DetachEditingControl()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the GuidEx from the row's cell instead of the value argument. Nothing or an empty Guid
    ''' displays "". Otherwise the item's Name is shown, so a GuidEx whose ID belongs to an item
    ''' named "Pump trip" displays "Pump trip". Any exception shows the dialog and returns "".
    ''' </summary>
    Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, valueTypeConverter As TypeConverter, formattedValueTypeConverter As TypeConverter, context As DataGridViewDataErrorContexts) As Object
        Try
            Dim projectcollection As ObjectBaseCollection = CType(Me.DataGridView.Columns(Me.ColumnIndex), CollectionEditorColumn).ProjectCollection
            Dim uid As GuidEx = CType(Me.DataGridView.Rows(rowIndex).Cells(Me.ColumnIndex).Value, GuidEx)
            If uid Is Nothing Then Return ""
            If uid.ID = Guid.Empty Then Return ""
            Return projectcollection.FindByID(uid.ID).Name
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' The typed text is trimmed, and blank text returns Nothing, which clears the cell. A name
    ''' that already exists returns that item's ID. An unknown name creates an item for the
    ''' collection's type. For example, " Overpressure " in a Causes collection becomes the new
    ''' Cause "Overpressure", gets an undo step, and its ID is returned.
    ''' </summary>
    Public Overrides Function ParseFormattedValue(formattedValue As Object, cellStyle As DataGridViewCellStyle, formattedValueTypeConverter As TypeConverter, valueTypeConverter As TypeConverter) As Object
        Try
            Dim projectcollection As ObjectBaseCollection = CType(Me.DataGridView.Columns(Me.ColumnIndex), CollectionEditorColumn).ProjectCollection
            Dim sName As String = formattedValue.ToString.Trim
            If sName = String.Empty Then Return Nothing
            Dim o As ObjectBase = projectcollection.FindByName(sName)
            ' The type checks run in sequence, and each branch returns. A collection of none of
            ' these kinds falls through to the final Return Nothing.
            If o Is Nothing Then
                If TypeOf projectcollection Is DeviationDetails Then
                    Dim dd As New DeviationDetail(sName)
                    Dim dds As DeviationDetails = CType(projectcollection, DeviationDetails)
                    ' The item is added before the undo step is recorded.
                    dds.Add(dd)
                    dds.ParentHazop._undo.AddStep(Translation.TranslateText("Add deviation detail"))
                    Return New GuidEx(dd.ID)
                End If
                If TypeOf projectcollection Is Causes Then
                    Dim c As New Cause(sName)
                    Dim cs As Causes = CType(projectcollection, Causes)
                    cs.Add(c)
                    cs.ParentHazop._undo.AddStep(Translation.TranslateText("Add cause"))
                    Return New GuidEx(c.ID)
                End If
                If TypeOf projectcollection Is Consequences Then
                    Dim c As New Consequence(sName)
                    Dim cs As Consequences = CType(projectcollection, Consequences)
                    cs.Add(c)
                    cs.ParentHazop._undo.AddStep(Translation.TranslateText("Add consequence"))
                    Return New GuidEx(c.ID)
                End If
                If TypeOf projectcollection Is Safeguards Then
                    Dim s As New Safeguard(sName)
                    Dim ss As Safeguards = CType(projectcollection, Safeguards)
                    ss.Add(s)
                    ss.ParentHazop._undo.AddStep(Translation.TranslateText("Add safeguard"))
                    Return New GuidEx(s.ID)
                End If
                If TypeOf projectcollection Is Actions Then
                    Dim a As Action
                    Dim result As List(Of Action)
                    Dim existingAction As Action
                    Dim doit As Boolean = True
                    ' When the CreateActionWhenExistingModified setting is off and the cell
                    ' already refers to an action (CurrentID.ID is not the empty Guid), the typed
                    ' text renames that action instead of creating a new one.
                    If Not AppUserSettings.InstanceSettings.CreateActionWhenExistingModified And CurrentID.ID <> Nothing Then doit = False
                    If doit Then
                        a = New Action(sName)
                        Dim ac As Actions = CType(projectcollection, Actions)
                        ac.Add(a)
                        ' Only this branch raises the column's CollectionItemAdded event.
                        CType(Me.DataGridView.Columns(Me.ColumnIndex), CollectionEditorColumn).RaiseCollectionItemAdded(a)
                        ac.ParentHazop._undo.AddStep(Translation.TranslateText("Add action"))
                        Return New GuidEx(a.ID)
                    Else
                        ' Every action whose ID equals CurrentID.ID receives the new name.
                        result = Enumerable.ToList(Enumerable.Where(Enumerable.Cast(Of Action)(projectcollection), Function(candidate) candidate.ID = CurrentID.ID))
                        For Each existingAction In result
                            existingAction.Name = sName
                        Next
                        ' The cell keeps the same ID, so the name change shows only if the column
                        ' is redrawn; this flag signals that.
                        RefreshColumn = True
                        Return CurrentID
                    End If
                End If
            Else
                Return New GuidEx(o.ID)
            End If
        Catch exa As ApplicationException
            AppUtilities.ShowMessage(exa.Message)
            Return Nothing
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' The editor asked to resize, so it is placed again from the stored EditControlLoc.
    ''' </summary>
    Private Sub EditControlResizeRequired(sender As Object, e As EventArgs)
        Try
            PositionEditingControl()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the editor's text change on with this cell as the sender.
    ''' </summary>
    Private Sub ControlValueChanged(Sender As Object, Text As String)
        Try
            RaiseEvent ValueChanged(Me, Text)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the editor's key preview on with this cell as the sender.
    ''' </summary>
    Private Sub ControlKeyboardPreview(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)
        Try
            RaiseEvent KeyboardPreview(Me, e)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the editor so it stays inside the grid.
    ''' </summary>
    ''' <summary>
    ''' The editor opens at the cell's top left and keeps its own height.
    ''' </summary>
    Public Overrides Sub PositionEditingControl(ByVal setLocation As Boolean, ByVal setSize As Boolean, ByVal cellBounds As System.Drawing.Rectangle, ByVal cellClip As System.Drawing.Rectangle, ByVal cellStyle As DataGridViewCellStyle, ByVal singleVerticalBorderAdded As Boolean, ByVal singleHorizontalBorderAdded As Boolean, ByVal isFirstDisplayedColumn As Boolean, ByVal isFirstDisplayedRow As Boolean)
        ' Only cellBounds.Location is kept; the other arguments are not used, and the placement is
        ' done by the parameterless overload.
        EditControlLoc = cellBounds.Location
        PositionEditingControl()
    End Sub

    ''' <summary>
    ''' Exits when no edit is active, because a resize request can arrive when there is no editing
    ''' control.
    ''' </summary>
    Private Overloads Sub PositionEditingControl()
        If DataGridView.EditingControl Is Nothing Then Exit Sub
        'Sets the width and position of the editing control to fit the associated cell
        Dim ctl As ControlStudyCollectionCellEditor = CType(DataGridView.EditingControl, ControlStudyCollectionCellEditor)
        Dim x As Integer = EditControlLoc.X
        Dim y As Integer = EditControlLoc.Y

        ' The width follows the column, and the height set in InitializeEditingControl is kept.
        ctl.Width = DataGridView.Columns.Item(ColumnIndex).Width

        Dim vscrollbar As VScrollBar = Nothing
        Dim hscrollbar As HScrollBar = Nothing

        ' The grid's scroll bars are found among its child controls, so their visibility can
        ' decide how much edge space to reserve.
        For Each ctlX As Control In DataGridView.Controls
            If TypeOf ctlX Is VScrollBar Then
                vscrollbar = CType(ctlX, VScrollBar)
            End If

            If TypeOf ctlX Is HScrollBar Then
                hscrollbar = CType(ctlX, HScrollBar)
            End If
        Next

        Dim vs As Integer = 0
        Dim hs As Integer = 0

        ' Only a visible scroll bar reserves space; otherwise its width or height counts as zero.
        If vscrollbar.Visible Then vs = SystemInformation.VerticalScrollBarWidth
        If hscrollbar.Visible Then hs = SystemInformation.HorizontalScrollBarHeight

        ' Example: grid width 500, editor 200, scroll bar 17, x 400 gives 400+200+17=617,
        ' which exceeds 500, so x becomes 500-200-17=283.
        If x + ctl.Width + vs > DataGridView.Width Then x = DataGridView.Width - ctl.Width - vs
        ' Works like the horizontal check: grid height 300, editor 60, scroll bar 17 and y 250
        ' give 327, which is more than 300, so y becomes 223.
        If y + ctl.Height + hs > DataGridView.Height Then y = DataGridView.Height - ctl.Height - hs

        ' A copy of the grid's default style, so setting its padding does not change the grid
        ' itself.
        Dim sty As New DataGridViewCellStyle(DataGridView.DefaultCellStyle)
        sty.Padding = New Padding(0)

        ' The event is raised before the editor is placed.
        RaiseEvent EditControlMoved(Me, New Rectangle(x, y, ctl.Width - 1, ctl.Height - 1))
        ' Zero padding keeps the panel at exactly the rectangle passed in.
        ' Mono's grid has no editing panel (PositionEditingPanel throws there); its editor sits on the grid.
        If AppUtilities.IsMonoRuntime Then
            ' On Mono the editor keeps its full size, while the panel path below uses a rectangle
            ' one pixel smaller in each dimension.
            ctl.Bounds = New Rectangle(x, y, ctl.Width, ctl.Height)
        Else
            PositionEditingPanel(New Rectangle(x, y, ctl.Width - 1, ctl.Height - 1), New Rectangle(x, y, ctl.Width - 1, ctl.Height - 1), sty, False, False, True, True)
        End If
    End Sub

End Class
