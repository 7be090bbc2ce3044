' Grid cell whose value is a Data.GuidExs collection: its CollectionColumn draws and measures the
' content, and editing happens in a ControlStudyCollectionEditor that keeps its own size and
' floats over the grid. InitializeEditingControl loads the editor with the column's project
' collection, the row's study record and the cell value. PositionEditingControl then places it,
' and the editor's Close event ends the edit, after which the grid calls DetachEditingControl.
' Painting, sizing and editing all cast the grid to ControlStudyGrid to get the row's study
' record. Mono and .NET take separate paths when editing starts, when it ends and when the editor
' is placed.
Imports System.ComponentModel

Public Class CollectionCell
  Inherits DataGridViewTextBoxCell

  ''' <summary>
  ''' Top left of the cell in grid coordinates, saved by PositionEditingControl and read by
  ''' PositionEditor to place the editor.
  ''' </summary>
  Dim _MousePositionAdjust As Point

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Any exception stops the setup at that step and is shown in a dialog rather than thrown to the
  ''' grid.
  ''' </summary>
  Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle)
    Dim Editor As ControlStudyCollectionEditor
    Dim Width As Integer

    Try
      ' Mono hands the editor its grid only after this call; the editors notify the grid as values are set.
      If Not AppUtilities.IsMonoRuntime Then MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle) Else CType(Me.DataGridView.EditingControl, IDataGridViewEditingControl).EditingControlDataGridView = Me.DataGridView
      Editor = _
          CType(Me.DataGridView.EditingControl, ControlStudyCollectionEditor)
      ' The editor draws its choices from the project collection held by this cell's column, which
      ' must be a CollectionColumn.
      Editor.ProjectCollection = CType(DataGridView.Columns(ColumnIndex), CollectionColumn).ProjectCollection
      If TypeOf Me.DataGridView Is ControlDataViewGridEx Then
        Editor.SetEditOnCellEntry(CType(Me.DataGridView, ControlDataViewGridEx).EditOnCellEntry)
      End If

      ' The grid reuses one editing control per edit type, so DetachEditingControl removes this
      ' handler again; otherwise one Close would run Editor_Close once for every earlier edit.
      AddHandler Editor.Close, AddressOf Editor_Close

      Editor.ShowRowErrors = True
      Editor.CollectionGuids = Me.Value

      ' A new row's value is Nothing (see DefaultNewRowValue), so an empty GuidExs takes its place
      ' and the editor always has a collection to work on.
      If Editor.CollectionGuids Is Nothing Then
        Editor.CollectionGuids = New Data.GuidExs
      End If

      Width = Me.DataGridView.Columns(Me.ColumnIndex).Width
      ' The editor is never wider than the grid less its row headers and 12 pixels: for a grid 500
      ' wide with 40-pixel row headers, a 600-pixel column gives 448.
      If Width > Me.DataGridView.Width - Me.DataGridView.RowHeadersWidth - 12 Then
        Width = Me.DataGridView.Width - Me.DataGridView.RowHeadersWidth - 12
      End If
      ' The casts here require the grid to be a ControlStudyGrid; the editor also gets the
      ' column's cell and header styles.
      Editor.Initialise(GetCollectionType(ColumnIndex), CType(Me.DataGridView, ControlStudyGrid).GetStudyRecord(Me.RowIndex), Width, DataGridView.Columns(ColumnIndex).DefaultCellStyle, DataGridView.Columns(ColumnIndex).HeaderCell.Style, CType(Me.DataGridView, ControlStudyGrid))
    Catch exception As Exception
      AppUtilities.ShowExceptionDialog(exception)
    End Try
  End Sub

  ''' <summary>
  ''' Reverses InitializeEditingControl in order: the Close handler comes off, Terminate runs while
  ''' the editor is still attached, and only then does the base class detach it.
  ''' </summary>
  Public Overrides Sub DetachEditingControl()
    Dim Editor As ControlStudyCollectionEditor

    Try
      Editor = CType(Me.DataGridView.EditingControl, ControlStudyCollectionEditor)

      RemoveHandler Editor.Close, AddressOf Editor_Close

      Editor.Terminate()
      MyBase.DetachEditingControl()
    Catch exception As Exception
      AppUtilities.ShowExceptionDialog(exception)
    End Try
  End Sub

  Public Overrides ReadOnly Property EditType() As System.Type
    Get
      Return GetType(ControlStudyCollectionEditor)
    End Get
  End Property

  Public Overrides ReadOnly Property ValueType() As System.Type
    Get
      Return GetType(Data.GuidExs)
    End Get
  End Property

  ''' <summary>
  ''' New rows start with no collection; InitializeEditingControl supplies an empty one while
  ''' editing.
  ''' </summary>
  Public Overrides ReadOnly Property DefaultNewRowValue() As Object
    Get
      Return Nothing
    End Get
  End Property

  Public Overrides ReadOnly Property FormattedValueType() As System.Type
    Get
      Return GetType(Data.GuidExs)
    End Get
  End Property

  ''' <summary>
  ''' Paints in three passes: the base class draws background, border and selection background, the
  ''' column draws the collection into the content area, and the base class draws the focus
  ''' rectangle alone.
  ''' </summary>
  Protected Overrides Sub Paint(graphics As System.Drawing.Graphics, clipBounds As System.Drawing.Rectangle, cellBounds As System.Drawing.Rectangle, rowIndex As Integer, cellState As System.Windows.Forms.DataGridViewElementStates, value As Object, formattedValue As Object, errorText As String, cellStyle As System.Windows.Forms.DataGridViewCellStyle, advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, paintParts As System.Windows.Forms.DataGridViewPaintParts)
    Dim PaintParts2 As DataGridViewPaintParts
    Dim RectangleBorder As Rectangle
    Dim RectangleText As Rectangle
    Dim Column As CollectionColumn
    Dim OldClip As RectangleF
    Dim CellStyle2 As DataGridViewCellStyle
    Dim Padding As Padding

    Try
      ' Hide editor
      CType(DataGridView.Columns(ColumnIndex), CollectionColumn)._controlStudyCollectionEditor.Visible = False
      CType(DataGridView.Columns(ColumnIndex), CollectionColumn)._controlStudyCollectionEditor.ShouldValidate = False

      ' Paint background
      PaintParts2 = DataGridViewPaintParts.None
      ' Only these three parts are passed on, so the base pass never draws the text box value or
      ' its own focus rectangle.
      If (paintParts And DataGridViewPaintParts.Background) <> 0 Then
        PaintParts2 = DataGridViewPaintParts.Background
      End If
      If (paintParts And DataGridViewPaintParts.Border) <> 0 Then
        PaintParts2 = PaintParts2 Or DataGridViewPaintParts.Border
      End If
      If (paintParts And DataGridViewPaintParts.SelectionBackground) <> 0 Then
        PaintParts2 = PaintParts2 Or DataGridViewPaintParts.SelectionBackground
      End If
      MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, PaintParts2)

      ' Paint text
      If (paintParts And DataGridViewPaintParts.ContentForeground) <> 0 Then
        ' BorderWidths puts the left and top widths in X and Y and the right and bottom widths in
        ' Width and Height, so Right and Bottom are the totals; with widths 0, 0, 1, 1 a 100 by 20
        ' cell leaves 99 by 19.
        RectangleBorder = BorderWidths(advancedBorderStyle)
        RectangleText = cellBounds
        RectangleText.Offset(RectangleBorder.X, RectangleBorder.Y)
        RectangleText.Width -= RectangleBorder.Right
        RectangleText.Height -= RectangleBorder.Bottom

        Column = CType(DataGridView.Columns(ColumnIndex), CollectionColumn)
        RectangleText.Offset(Column.Margins.Left, Column.Margins.Top)
        RectangleText.Width -= Column.Margins.Width
        RectangleText.Height -= Column.Margins.Height
        ' Returning here also skips the focus pass, so a cell too short for content shows no focus
        ' rectangle.
        If RectangleText.Height < 1 Then
          Exit Sub
        End If

        If (paintParts And DataGridViewPaintParts.ContentBackground) <> 0 _
            AndAlso (RectangleText.Width > 0 And RectangleText.Height > 0) Then
          OldClip = graphics.ClipBounds
          Try
            ' Clipping to the cell keeps the column's drawing off neighbouring cells; the caller's
            ' clip is restored in Finally even if DrawToGraphics throws.
            graphics.SetClip(cellBounds, Drawing2D.CombineMode.Intersect)
            Column.DrawToGraphics(graphics, CType(DataGridView, ControlStudyGrid).GetStudyRecord(rowIndex), CType(value, Data.GuidExs), cellStyle, RectangleText, Me.Selected)
          Finally
            graphics.SetClip(OldClip)
          End Try
        End If
      End If

      ' Paint focus area?
      If (paintParts And DataGridViewPaintParts.Focus) <> 0 Then
        ' The style is cloned so the one-pixel padding for the focus pass leaves the grid's style
        ' untouched.
        CellStyle2 = cellStyle.Clone
        Padding = New Padding(1)
        CellStyle2.Padding = Padding
        MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, CellStyle2, advancedBorderStyle, DataGridViewPaintParts.Focus)
      End If

    Catch exception As Exception
      AppUtilities.ShowExceptionDialog(exception)
    End Try
  End Sub

  ''' <summary>
  ''' A zero constraint both ways gives an empty size; a zero width asks the column for the width at
  ''' the given height, and otherwise the column gives the height for the width less one pixel.
  ''' After an exception the function falls through and returns an empty Size.
  ''' </summary>
  Protected Overrides Function GetPreferredSize(ByVal graphics As System.Drawing.Graphics, cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal rowIndex As Integer, constraintSize As System.Drawing.Size) As System.Drawing.Size
    Dim Column As CollectionColumn

    Try
      Column = CType(DataGridView.Columns(ColumnIndex), CollectionColumn)
      If constraintSize.Width = 0 And constraintSize.Height = 0 Then
        Return New Size(0, 0)
      ElseIf constraintSize.Width = 0 Then
        Return New Size(Column.GetPreferredWidthEx(graphics, CType(DataGridView, ControlStudyGrid).GetStudyRecord(rowIndex), CType(DataGridView.Rows(rowIndex).Cells(ColumnIndex).Value, Data.GuidExs), cellStyle), constraintSize.Height)
      Else
        Return New Size(constraintSize.Width, Column.GetPreferredHeight(graphics, CType(DataGridView, ControlStudyGrid).GetStudyRecord(rowIndex), CType(DataGridView.Rows(rowIndex).Cells(ColumnIndex).Value, Data.GuidExs), cellStyle, constraintSize.Width - 1))
      End If
    Catch exception As Exception
      AppUtilities.ShowExceptionDialog(exception)
    End Try
  End Function

  ''' <summary>
  ''' The cell has no formatted text; its content exists only as what the column draws in Paint.
  ''' </summary>
  Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As System.Windows.Forms.DataGridViewCellStyle, valueTypeConverter As System.ComponentModel.TypeConverter, formattedValueTypeConverter As System.ComponentModel.TypeConverter, context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object
    Return Nothing
  End Function

  Private Sub Editor_Close(ByVal sender As Object, ByVal e As EventArgs)
    Try
      If Me.DataGridView IsNot Nothing Then
        If AppUtilities.IsMonoRuntime Then
          ' Mono disposes the editor as editing ends, while the Close link in it is still
          ' handling its click; so editing ends once that click is done.
          Dim grid As DataGridView = Me.DataGridView
          grid.BeginInvoke(New MethodInvoker(Sub() grid.EndEdit()))
        Else
          Me.DataGridView.EndEdit()
        End If
      End If
    Catch exception As Exception
      AppUtilities.ShowExceptionDialog(exception)
    End Try
  End Sub

  ''' <summary>
  ''' The editor keeps its own size and opens at the cell's top left, moved back inside the grid.
  ''' </summary>
  Public Overrides Sub PositionEditingControl(ByVal setLocation As Boolean, ByVal setSize As Boolean, ByVal cellBounds As Rectangle, ByVal cellClip As Rectangle, ByVal cellStyle As DataGridViewCellStyle, ByVal singleVerticalBorderAdded As Boolean, ByVal singleHorizontalBorderAdded As Boolean, ByVal isFirstDisplayedColumn As Boolean, ByVal isFirstDisplayedRow As Boolean)
    _MousePositionAdjust = cellBounds.Location
    PositionEditor()
  End Sub

  ''' <summary>
  ''' Starts from the stored cell corner less the default padding, pushes it right and down past the
  ''' headers, caps the size at the room left by headers and visible scroll bars, then moves it back
  ''' left or up until it fits.
  ''' </summary>
  Private Sub PositionEditor()
    Dim DataGridView1 As DataGridView = Me.DataGridView
    Dim Editor As ControlStudyCollectionEditor = _
        CType(DataGridView1.EditingControl, ControlStudyCollectionEditor)
    Dim Left As Integer = _MousePositionAdjust.X - DataGridView1.DefaultCellStyle.Padding.Left
    Dim Top As Integer = _MousePositionAdjust.Y - DataGridView1.DefaultCellStyle.Padding.Top
    Dim WidthEditor As Integer = Editor.Width
    Dim HeightEditor As Integer = Editor.Height
    Dim LeftMin As Integer = DataGridView1.Left + DataGridView1.RowHeadersWidth
    Dim TopMin As Integer = DataGridView1.Top + DataGridView1.ColumnHeadersHeight

    If Left < LeftMin Then
      Left = LeftMin
    End If
    If Top < TopMin Then
      Top = TopMin
    End If

    Dim VerticalScrollBar As VScrollBar = Nothing
    Dim HorizontalScrollBar As HScrollBar = Nothing
    ' The scroll bars are looked up among the grid's child controls; the last of each type found
    ' is used.
    For Each Control As Control In DataGridView1.Controls
      If TypeOf Control Is VScrollBar Then
        VerticalScrollBar = CType(Control, VScrollBar)
      End If
      If TypeOf Control Is HScrollBar Then
        HorizontalScrollBar = CType(Control, HScrollBar)
      End If
    Next

    Dim WidthMax As Integer = DataGridView1.Width - DataGridView1.RowHeadersWidth
    Dim HeightMax As Integer = DataGridView1.Height - DataGridView1.ColumnHeadersHeight

    If VerticalScrollBar.Visible Then
      WidthMax -= SystemInformation.VerticalScrollBarWidth
    End If
    If HorizontalScrollBar.Visible Then
      HeightMax -= SystemInformation.HorizontalScrollBarHeight
    End If

    If WidthEditor > WidthMax Then
      WidthEditor = WidthMax
    End If
    If HeightEditor > HeightMax Then
      HeightEditor = HeightMax
    End If

    ' Example with the grid at Left 0: width 500 less 40 of row headers and 17 of scroll bar gives
    ' WidthMax 443 and LeftMin 40, so a 300-wide editor at Left 300 ends at 600, past 483, and
    ' Left becomes 183.
    If Left + WidthEditor > LeftMin + WidthMax Then
      Left = LeftMin + WidthMax - WidthEditor
    End If
    If Top + HeightEditor > TopMin + HeightMax Then
      Top = TopMin + HeightMax - HeightEditor
    End If

    ' The padding taken off Left and Top is added back to the size; the same rectangle is given as
    ' both panel bounds and cell bounds.
    Dim RectangleEditor As New Rectangle(Left, Top, WidthEditor + DataGridView1.DefaultCellStyle.Padding.Size.Width, HeightEditor + DataGridView1.DefaultCellStyle.Padding.Size.Height)
    Dim RectangleCell As New Rectangle(Left, Top, WidthEditor + DataGridView1.DefaultCellStyle.Padding.Size.Width, HeightEditor + DataGridView1.DefaultCellStyle.Padding.Size.Height)

    ' Mono's grid has no editing panel (PositionEditingPanel throws there); its editor sits on the grid.
    If AppUtilities.IsMonoRuntime Then
      Editor.Bounds = RectangleEditor
    Else
      Me.PositionEditingPanel(RectangleEditor, RectangleCell, DataGridView1.DefaultCellStyle, False, False, True, True)
    End If
  End Sub

  Private Function GetCollectionType(ByVal Column As Integer) As CollectionColumn.CollectionType
    Return CType(Me.DataGridView.Columns(Column), CollectionColumn).Type
  End Function
End Class
