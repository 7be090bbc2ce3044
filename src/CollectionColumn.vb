' Lays out and paints a grid column in which each cell shows a list of study items as a small
' inner table of sub-columns. Drawing and height measurement both follow the same steps.
' PreprocessWidths measures a natural width for each sub-column, and OptimizeColumnWidths fits
' those widths into the space available, marking any dropped sub-column with -1. GetColumnValue
' then supplies each row's text. The preferred-width query skips the fitting step and simply adds
' up the measured widths. Numbers and names are looked up through ProjectCollection.
Imports System.Windows.Forms
Imports System.Drawing
Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting

Public Class CollectionColumn
    Inherits DataGridViewColumn

    ''' <summary>
    ''' Chooses which study list the cells show. GetColumnValue uses it to pick the numbering
    ''' source, and for Actions only the constructor adds the extra sub-columns.
    ''' </summary>
    Enum CollectionType
        NotSet = -1
        Causes
        Consequences
        Safeguards
        Actions
        DeviationDetails
    End Enum
    ''' <summary>
    ''' Read when the sub-columns are built and on every value lookup. Changing it after
    ''' construction does not add or remove sub-columns.
    ''' </summary>
    Public Type As CollectionType

    ''' <summary>
    ''' Starts at zero on all four sides.
    ''' </summary>
    Public Margins As Reporting.Margins

    Private mProjectCollection As ObjectBaseCollection

    Public Property ProjectCollection() As ObjectBaseCollection
        Get
            Return mProjectCollection
        End Get
        Set(ByVal value As ObjectBaseCollection)
            mProjectCollection = value
            ' The editor is created in the constructor, so it already exists here and receives the
            ' same collection.
            _controlStudyCollectionEditor.ProjectCollection = value
        End Set
    End Property

    ''' <summary>
    ''' Sub-column specs in display order. Every widths array below is indexed in parallel with this
    ''' list.
    ''' </summary>
    Private mColumns As List(Of CollectionColumnChildColumn)
    ''' <summary>
    ''' Owned by this column and disposed with it in Dispose.
    ''' </summary>
    Friend _controlStudyCollectionEditor As ControlStudyCollectionEditor

    ''' <summary>
    ''' Sub-columns as the editor's inner grid lays them out: number and name, and for actions
    ''' also date, person and priority.
    ''' </summary>
    Public Sub New(ByVal Type As CollectionType)
        ' New cells for this column are cloned from a CollectionCell template.
        MyBase.New(New CollectionCell)
        Me.Type = Type
        Me.Margins = New Reporting.Margins(0, 0, 0, 0)
        mColumns = New List(Of CollectionColumnChildColumn)
        ' Number and name appear for every type. The number fits its text but is never narrower
        ' than 25, and the name shares out the leftover space from a base of 120.
        mColumns.Add(New CollectionColumnChildColumn(CollectionColumnChildColumn.ColumnType.NumberColumn, CollectionColumnChildColumn.SizeModeType.Auto, 0, 25))
        mColumns.Add(New CollectionColumnChildColumn(CollectionColumnChildColumn.ColumnType.GuidColumn, CollectionColumnChildColumn.SizeModeType.Fill, 120, 100))
        If Type = CollectionType.Actions Then
            mColumns.Add(New CollectionColumnChildColumn(CollectionColumnChildColumn.ColumnType.DateColumn, CollectionColumnChildColumn.SizeModeType.Auto, 0, 80))
            mColumns.Add(New CollectionColumnChildColumn(CollectionColumnChildColumn.ColumnType.PersonColumn, CollectionColumnChildColumn.SizeModeType.None, 120, 80))
            mColumns.Add(New CollectionColumnChildColumn(CollectionColumnChildColumn.ColumnType.PriorityColumn, CollectionColumnChildColumn.SizeModeType.Auto, 0, 30))
        End If
        _controlStudyCollectionEditor = New ControlStudyCollectionEditor
    End Sub

    Public Overrides Property CellTemplate() As System.Windows.Forms.DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(ByVal value As System.Windows.Forms.DataGridViewCell)
            ' Nothing is accepted so the template can be cleared, but any cell type not derived
            ' from CollectionCell is rejected.
            If Not value Is Nothing AndAlso _
               Not GetType(CollectionCell).IsAssignableFrom(value.GetType) Then Throw New InvalidCastException("Must be a Collection Cell")
            MyBase.CellTemplate = value
        End Set
    End Property

    ''' <summary>
    ''' Paints one cell's inner table into Rect. It fills the background in the selection or normal
    ''' colour, then draws each item as a row of bordered text boxes, one per visible sub-column.
    ''' </summary>
    Public Sub DrawToGraphics(ByVal Graphics As System.Drawing.Graphics, ByVal StudyRecord As StudyRecord, ByVal Guids As GuidExs, ByVal CellStyle As DataGridViewCellStyle, ByVal Rect As Rectangle, ByVal Selected As Boolean)
        Dim w() As Integer = PreprocessWidths(Graphics, StudyRecord, Guids, CellStyle)

        ' After fitting, a -1 in w marks a sub-column that is not drawn.
        OptimizeColumnWidths(Rect.Width, w)
        Dim backColor As System.Drawing.Color
        If Selected Then
            backColor = CellStyle.SelectionBackColor
        Else
            backColor = CellStyle.BackColor
        End If
        Using brush As New SolidBrush(backColor)
            Graphics.FillRectangle(brush, Rect)
        End Using

        Dim cellBorder As Reporting.Border
        Dim bottom As Integer = Rect.Top

        If Not Guids Is Nothing Then
            For i As Integer = 0 To Guids.Count - 1
                Dim left As Integer = Rect.Left
                Dim height2 As Integer = 0
                ' The last row takes all the height left down to Rect.Bottom, so the inner table
                ' fills the whole cell even when the cell is taller than its content.
                If i = Guids.Count - 1 Then
                    height2 = Rect.Bottom - bottom
                Else
                    For j As Integer = 0 To mColumns.Count - 1
                        If w(j) > -1 Then
                            ' Height is measured at the fitted width, so wrapped text gives a
                            ' taller row, and the tallest sub-column sets the row height.
                            Dim r As New Rectangle(0, 0, w(j), 21)
                            Dim h = AppUtilities.MeasureStringHeight(Graphics, r, GetColumnValue(mColumns(j), i, StudyRecord, Guids), CellStyle)
                            If h > height2 Then height2 = h
                        End If
                    Next
                    ' The extra pixel leaves room for the row's bottom border, matching the +1 per
                    ' row in GetPreferredHeight.
                    height2 += 1
                End If
                For j As Integer = 0 To mColumns.Count - 1
                    If w(j) > -1 Then
                        cellBorder = New Reporting.Border(0, _
                                                      1, _
                                                      New Reporting.Color(System.Drawing.Color.LightGray))
                        ' Rows are separated by a bottom border that the last row leaves off. The
                        ' right border is left off only the last sub-column in the list, even when
                        ' later sub-columns are hidden.
                        If i < Guids.Count - 1 Then
                            cellBorder.Mode = cellBorder.Mode Or Reporting.Border.BorderMode.Bottom
                        End If
                        If j < mColumns.Count - 1 Then
                            cellBorder.Mode = cellBorder.Mode Or Reporting.Border.BorderMode.Right
                        End If
                        Dim r As New Rectangle(left, bottom, w(j), height2)
                        AppUtilities.DrawToGraphicsStringRect(Graphics, r, cellBorder, GetColumnValue(mColumns(j), i, StudyRecord, Guids), CellStyle, Selected)
                        ' Hidden sub-columns do not advance left, so the visible ones close up.
                        left += w(j)
                    End If
                Next
                bottom += height2
            Next
        End If
    End Sub

    ''' <summary>
    ''' Measures Fill sub-columns by their text too and does no fitting, giving the width at which
    ''' each item's longest line fits without wrapping.
    ''' </summary>
    Public Function GetPreferredWidthEx(ByVal graphics As Graphics, ByVal StudyRecord As StudyRecord, ByVal Guids As GuidExs, ByVal CellStyle As DataGridViewCellStyle) As Integer
        Dim w() As Integer = PreprocessWidths(graphics, StudyRecord, Guids, CellStyle, True)
        Dim h As Integer = 0
        For Each i As Integer In w
            h += i
        Next
        Return h
    End Function

    Public Function GetPreferredHeight(ByVal graphics As Graphics, ByVal StudyRecord As StudyRecord, ByVal Guids As GuidExs, ByVal CellStyle As DataGridViewCellStyle, ByVal Width As Integer) As Integer
        Dim w() As Integer = PreprocessWidths(graphics, StudyRecord, Guids, CellStyle)

        ' Uses the same fitted widths as DrawToGraphics, so the measured height matches what is
        ' painted at this width.
        OptimizeColumnWidths(Width, w)

        Dim top As Integer = 0
        If Not Guids Is Nothing Then
            For i As Integer = 0 To Guids.Count - 1
                Dim this_row_height As Integer = 0
                For j As Integer = 0 To mColumns.Count - 1
                    If w(j) > -1 Then
                        Dim r As New Rectangle(0, 0, w(j), 21)
                        Dim h = AppUtilities.MeasureStringHeight(graphics, r, GetColumnValue(mColumns(j), i, StudyRecord, Guids), CellStyle)
                        If h > this_row_height Then this_row_height = h
                    End If
                Next
                top += this_row_height + 1
            Next
        End If
        ' Each row adds one pixel for its border, plus one at the end. For example, two rows 15
        ' high give 15+1+15+1+1=33.
        Return top + 1
    End Function

    ''' <summary>
    ''' Works out a natural width for each sub-column. Fixed (None) columns take their base width
    ''' scaled by font size over 10, so 120 becomes 144 at 12pt. Fill columns take their base width,
    ''' or their widest text when AutoFillColumns is set. Auto columns take their widest text.
    ''' </summary>
    Private Function PreprocessWidths(ByVal graphics As Graphics, ByVal StudyRecord As StudyRecord, ByVal Guids As GuidExs, ByVal CellStyle As DataGridViewCellStyle, Optional ByVal AutoFillColumns As Boolean = False) As Integer()
        Try
            Dim w(mColumns.Count - 1) As Integer
            For i As Integer = 0 To mColumns.Count - 1
                If mColumns(i).Type = CollectionColumnChildColumn.ColumnType.PriorityColumn Then
                    'don't want to draw the massive text
                    If mColumns(i).SizeMode = CollectionColumnChildColumn.SizeModeType.Auto Then
                        w(i) = 0
                        ' Measures every possible priority name, so the width does not depend on
                        ' which priorities the rows happen to hold.
                        For Each item As Reporting.ListItem In Data.Action.BuildPriorityItems(New Translation)
                            Dim ww = GetWidth(graphics, item.Name, CellStyle)
                            If ww > w(i) Then w(i) = ww
                        Next item
                    Else
                        w(i) = mColumns(i).Width
                    End If
                ElseIf mColumns(i).SizeMode = CollectionColumnChildColumn.SizeModeType.None Then
                    'still need to resize for font changes
                    w(i) = mColumns(i).Width * CellStyle.Font.Size / 10
                ElseIf mColumns(i).SizeMode = CollectionColumnChildColumn.SizeModeType.Fill Then
                    If Not AutoFillColumns Then
                        w(i) = mColumns(i).Width
                    Else
                        'If the column can allow text to wrap then we need
                        'to allow enough room so that one one line of text is shown
                        'you should then in theory always be able to still fill the document
                        'e.g. in guidance dialogs
                        w(i) = 0
                        If Not Guids Is Nothing Then
                            For j As Integer = 0 To Guids.Count - 1
                                ' Measures each row's widest line, so a Fill column is wide enough
                                ' to show every item on one line.
                                Dim ww = GetWidth(graphics, GetColumnValue(mColumns(i), j, StudyRecord, Guids), CellStyle)
                                If ww > w(i) Then w(i) = ww
                            Next
                        End If
                    End If
                ElseIf mColumns(i).SizeMode = CollectionColumnChildColumn.SizeModeType.Auto Then
                    w(i) = 0
                    If Not Guids Is Nothing Then
                        For j As Integer = 0 To Guids.Count - 1
                            Dim ww = GetWidth(graphics, GetColumnValue(mColumns(i), j, StudyRecord, Guids), CellStyle)
                            If ww > w(i) Then w(i) = ww
                        Next
                    End If

                End If
                ' The minimum applies in every mode, so an empty list still gets 25 for the number
                ' and 100 for the name.
                If w(i) < mColumns(i).MinimumWidth Then w(i) = mColumns(i).MinimumWidth
            Next
            Return w
        Catch ex As Exception
            AppUtilities.ShowExceptionMessage(ex)
        End Try
    End Function

    ''' <summary>
    ''' Fits the widths into totalwidth in place. The array is a reference type, so the caller sees
    ''' the changes. Fixed columns are never changed. Auto columns are shrunk proportionally only
    ''' when they do not fit, and Fill columns take whatever space is left.
    ''' </summary>
    Private Sub OptimizeColumnWidths(ByVal totalwidth As Integer, ByVal widths() As Integer)
        Dim fixedwidth As Integer = 0
        For i As Integer = 0 To mColumns.Count - 1
            If mColumns(i).SizeMode = CollectionColumnChildColumn.SizeModeType.None Then fixedwidth += widths(i)
        Next
        If fixedwidth > totalwidth Then
            'fixed size columns are already wider than we have got
            'so everything else must be sized to zero
            'note we're not changing the size of fixed columns here
            For i As Integer = 0 To mColumns.Count - 1
                ' Every sub-column that is not fixed is hidden, so the result can still be wider
                ' than totalwidth.
                If mColumns(i).SizeMode <> CollectionColumnChildColumn.SizeModeType.None Then widths(i) = -1
            Next
        Else

            'now we need to check whether we can accomodate all of the fit to text columns
            Dim totalautowidth As Integer = 0
            For i As Integer = 0 To mColumns.Count - 1
                If mColumns(i).SizeMode = CollectionColumnChildColumn.SizeModeType.Auto Then totalautowidth += widths(i)
            Next

            ' For example, Actions at 10pt with fixed 120 and auto widths 25+80+30=135 overflow a
            ' width of 200, since 255 is greater than 200.
            If fixedwidth + totalautowidth > totalwidth Then
                'we need to strip back some of the fit to text columns
                Dim autowidth As Integer = totalwidth - fixedwidth
                For i As Integer = 0 To mColumns.Count - 1
                    If mColumns(i).SizeMode = CollectionColumnChildColumn.SizeModeType.Auto Then
                        ' Continuing the example, 80 pixels remain for the auto columns, so 25, 80
                        ' and 30 scale to 15, 47 and 18. Fill columns are dropped.
                        widths(i) = CInt(CDbl(widths(i)) * autowidth / totalautowidth)
                    ElseIf mColumns(i).SizeMode = CollectionColumnChildColumn.SizeModeType.Fill Then
                        widths(i) = -1
                    End If
                Next
            Else
                'we then need to resize the fill to fill columns
                Dim totalfillwidth As Integer = 0
                For i As Integer = 0 To mColumns.Count - 1
                    If mColumns(i).SizeMode = CollectionColumnChildColumn.SizeModeType.Fill Then totalfillwidth += widths(i)
                Next
                Dim fillwidth As Integer = totalwidth - fixedwidth - totalautowidth
                For i As Integer = 0 To mColumns.Count - 1
                    If mColumns(i).SizeMode = CollectionColumnChildColumn.SizeModeType.Fill Then
                        ' For example, with a total width of 400, fixed 120 and auto 135 leave
                        ' 145, so the name column goes from 120 to 145 and the row sums to exactly
                        ' 400.
                        widths(i) = CInt(CDbl(widths(i)) * fillwidth / totalfillwidth)
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the width of the widest line after splitting on carriage returns. Nothing measures
    ''' as zero.
    ''' </summary>
    Private Function GetWidth(ByVal graphics As Graphics, ByVal text As String, ByVal CellStyle As DataGridViewCellStyle) As Integer
        If text Is Nothing Then Return 0
        Dim h As Integer = 0
        For Each t As String In text.Split(vbCr)
            Dim i = AppUtilities.MeasureStringWidth(graphics, t, CellStyle)
            If i > h Then h = i
        Next
        Return h
    End Function

    ''' <summary>
    ''' Returns the text for one sub-column of one row. Errors are shown to the user and not passed
    ''' on, and in that case no string is returned.
    ''' </summary>
    Private Function GetColumnValue(ByVal Column As CollectionColumnChildColumn, ByVal RowNumber As Integer, ByVal StudyRecord As StudyRecord, ByVal Guids As GuidExs) As String
        Try
            If Column.Type = CollectionColumnChildColumn.ColumnType.NumberColumn Then
                If Type = CollectionType.DeviationDetails Then
                    ' Any row past the end of Guids shows "1".
                    If RowNumber < Guids.Count Then
                        Return mProjectCollection.ParentHazop.StudyRecordDeviationDetails.GetNumber(StudyRecord, Guids(RowNumber).ID).ToString
                    Else
                        Return "1"
                    End If
                ElseIf Type = CollectionType.Causes Then
                    If RowNumber < Guids.Count Then
                        Return mProjectCollection.ParentHazop.StudyRecordCauses.GetNumber(StudyRecord, Guids(RowNumber).ID).ToString
                    Else
                        Return "1"
                    End If
                ElseIf Type = CollectionType.Consequences Then
                    If RowNumber < Guids.Count Then
                        Return mProjectCollection.ParentHazop.StudyRecordConsequences.GetNumber(StudyRecord, Guids(RowNumber).ID).ToString
                    Else
                        Return "1"
                    End If
                ElseIf Type = CollectionType.Safeguards Then
                    If RowNumber < Guids.Count Then
                        Return mProjectCollection.ParentHazop.StudyRecordSafeguards.GetNumber(StudyRecord, Guids(RowNumber).ID).ToString
                    Else
                        Return "1"
                    End If
                ElseIf Type = CollectionType.Actions Then
                    If RowNumber < Guids.Count Then
                        ' Actions are numbered by their 1-based position in the project's action
                        ' list, not by a per-record number.
                        Return (mProjectCollection.ParentHazop.Actions.IndexOf(Guids(RowNumber).ID) + 1).ToString
                    Else
                        Return "1"
                    End If
                End If
            ElseIf Column.Type = CollectionColumnChildColumn.ColumnType.GuidColumn Then
                If RowNumber < Guids.Count Then
                    ' The name comes from looking the row's ID up in ProjectCollection.
                    Return mProjectCollection.FindByID(Guids(RowNumber).ID).Name
                Else
                    Return ""
                End If
            ElseIf Column.Type = CollectionColumnChildColumn.ColumnType.DateColumn Then
                ' Date, person and priority come from the row's Tag, which is cast to
                ' StudyGridAction. A missing Tag gives an empty string.
                Dim ss = CType(Guids(RowNumber).Tag, StudyGridAction)
                If Not ss Is Nothing Then
                    Return String.Format(AppUserSettings.InstanceSettings.DateFormatAsFormatString, ss.CompletionDate)
                Else
                    Return ""
                End If
            ElseIf Column.Type = CollectionColumnChildColumn.ColumnType.PersonColumn Then
                Dim ss = CType(Guids(RowNumber).Tag, StudyGridAction)
                Dim ff As String = ""
                ' An unassigned person (Guid.Empty) shows as blank, with no lookup.
                If Not ss Is Nothing AndAlso ss.ResponsiblePersonID <> Guid.Empty Then
                    ff = mProjectCollection.ParentHazop.Persons.FindByID(ss.ResponsiblePersonID).Label(mProjectCollection.ParentHazop)
                End If
                Return ff
            ElseIf Column.Type = CollectionColumnChildColumn.ColumnType.PriorityColumn Then
                Dim ss = CType(Guids(RowNumber).Tag, StudyGridAction)
                If Not ss Is Nothing Then
                    ' Maps the stored priority value to its display name, using the same item list
                    ' that PreprocessWidths measures.
                    Return Data.Action.BuildPriorityItems(New Translation).FindByValue(ss.Priority).Name
                Else
                    Return ""
                End If
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionMessage(ex)
        End Try
    End Function
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Releases the editor this column created in its constructor.
        Me._controlStudyCollectionEditor.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
