' Grid that draws a risk ranking matrix, with one column per value of the first input field and
' one row per value of the second. Each cell shows the ID of the matrix value found for that pair.
' It works in virtual mode, so cells hold no data and OnCellValueNeeded looks each one up through
' the Tag of its column and row. LoadData has to run before cells are requested, since it sets the
' ranking, the collections and the size. IsModified then compares the two matrix collections entry
' by entry.
Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting
Imports System.Windows.Forms

Public Class ControlRiskRankingMatrixGrid
    Inherits System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Pixel size used for each column width, each row height and the row header width.
    ''' </summary>
    Private mCellSize As Integer = 100

    ''' <summary>
    ''' Collection the cells read and each column receives; IsModified compares it with
    ''' mMatrixValues.
    ''' </summary>
    Private mOriginalMatrixValues As RiskRankingMatrixValues
    ''' <summary>
    ''' Filled by Copy during LoadData.
    ''' </summary>
    Private mMatrixValues As New RiskRankingMatrixValues
    Private mRiskRanking As data.RiskRanking

    Public ReadOnly Property IsModified() As Boolean
        Get
            ' Entries at the same index are paired, so both collections must keep the same order
            ' and mOriginalMatrixValues must hold at least mMatrixValues.Count entries. A
            ' difference in either the output value ID or the Critical flag counts as a change.
            For Index As Integer = 0 To mMatrixValues.Count - 1
                If mMatrixValues(Index).OutputFieldValueID <> mOriginalMatrixValues(Index).OutputFieldValueID _
                Or mMatrixValues(Index).Critical <> mOriginalMatrixValues(Index).Critical Then
                    Return True
                End If
            Next

            Return False

        End Get
    End Property

    Public Sub New()
        ' Virtual mode makes cell values come from OnCellValueNeeded; EditOnEnter starts editing
        ' as soon as a cell is entered.
        VirtualMode = True
        AllowUserToDeleteRows = False
        AllowUserToAddRows = False
        EditMode = DataGridViewEditMode.EditOnEnter

    End Sub

    Public Sub LoadData(ByVal HazopData As data.Hazop, ByVal RiskRanking As data.RiskRanking)

        Rows.Clear()
        Columns.Clear()

        mOriginalMatrixValues = HazopData.RiskRankingMatrixValues.GetSubset(RiskRanking.ID)

        mMatrixValues.Copy(HazopData.RiskRankingMatrixValues.GetSubset(RiskRanking.ID))

        mRiskRanking = RiskRanking

        Dim Values1 As Values = HazopData.RiskRankingInputFieldValues.GetSubset(RiskRanking.Inputfield1ID)

        Dim Values2 As Values = HazopData.RiskRankingInputFieldValues.GetSubset(RiskRanking.InputField2ID)

        'Add the rows and columns required for the matrix
        For Each Values As data.Value In Values1
            Dim Column As New RiskRankingMatrixValueColumn
            Column.Width = mCellSize
            Column.HeaderText = Values.Name
            Column.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' The Tag keeps the input value so OnCellValueNeeded can reach its ID from the column
            ' index; rows do the same below.
            Column.Tag = Values
            Column.OutputFieldValues = HazopData.RiskRankingOutputFieldValues.GetSubset(RiskRanking.OutputFieldID)
            Column.MatrixValues = mOriginalMatrixValues
            Columns.Add(Column)
        Next

        For Each Value As data.Value In Values2
            Dim dataGridViewRow As New DataGridViewRow
            dataGridViewRow.Tag = Value
            dataGridViewRow.Height = mCellSize
            Rows.Add(dataGridViewRow)
        Next

        RowHeadersWidth = mCellSize
        ' One cell per column plus the row header: 5 column values give 6 × 100 = 600 pixels, and
        ' 4 row values give 400 pixels plus the header height plus 2.
        Width = (Values1.Count + 1) * mCellSize
        Height = Values2.Count * mCellSize + ColumnHeadersHeight + 2

    End Sub

    Protected Overrides Sub OnCellValueNeeded(ByVal dataGridViewCellValueEventArgs As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Try
            Dim InputValue1 As data.Value = Columns(dataGridViewCellValueEventArgs.ColumnIndex).Tag
            Dim InputValue2 As data.Value = Rows(dataGridViewCellValueEventArgs.RowIndex).Tag()
            ' FindByInputIDs takes the ranking ID, then the column value's ID, then the row
            ' value's ID, in that order.
            dataGridViewCellValueEventArgs.Value = mOriginalMatrixValues.FindByInputIDs(mRiskRanking.ID, InputValue1.ID, InputValue2.ID).ID
            MyBase.OnCellValueNeeded(dataGridViewCellValueEventArgs)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnCellPainting(ByVal dataGridViewCellPaintingEventArgs As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        Try
            ' ColumnIndex -1 is the row header column. With RowIndex -1 as well it is the top-left
            ' corner, which is left unhandled so the grid paints it as usual.
            If dataGridViewCellPaintingEventArgs.ColumnIndex = -1 Then
                If dataGridViewCellPaintingEventArgs.RowIndex > -1 Then
                    ' Row header
                    Dim Value As String = CType(Rows(dataGridViewCellPaintingEventArgs.RowIndex).Tag(), data.Value).Name
                    Dim StringFormat As New StringFormat(System.Drawing.StringFormat.GenericDefault)
                    StringFormat.Alignment = StringAlignment.Far
                    StringFormat.LineAlignment = StringAlignment.Center
                    ' Background and border are painted first, then the value name is drawn
                    ' right-aligned and vertically centred, 10 pixels in from the right edge;
                    ' Handled stops the default header painting over it.
                    dataGridViewCellPaintingEventArgs.Paint(dataGridViewCellPaintingEventArgs.CellBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.ContentBackground)
                    Dim Rectangle As System.Drawing.Rectangle = dataGridViewCellPaintingEventArgs.CellBounds
                    Rectangle.Width -= 10
                    dataGridViewCellPaintingEventArgs.Graphics.DrawString(Value, Me.DefaultCellStyle.Font, System.Drawing.Brushes.Black, Rectangle, StringFormat)
                    dataGridViewCellPaintingEventArgs.Handled = True
                End If
            Else
                MyBase.OnCellPainting(dataGridViewCellPaintingEventArgs)
            End If
        Catch
        End Try
    End Sub

    Protected Overrides Sub OnSelectionChanged(ByVal eventArgs As System.EventArgs)
        ' Any row selection is undone at once, and the base method is not called, so
        ' SelectionChanged is not raised to subscribers.
        For Each row As DataGridViewRow In SelectedRows()
            row.Selected = False
        Next
    End Sub

End Class
