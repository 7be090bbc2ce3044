' Shows and edits a Guid that identifies a risk ranking matrix value, painting the cell in the
' colour of the output field value that the matrix value points to and writing that value's name.
' The column provides two collections: MatrixValues resolves the cell's Guid to a
' RiskRankingMatrixValue, and OutputFieldValues resolves that value's OutputFieldValueID to the
' name and colour. Paint and Object_To_FormattedValue both walk this chain, falling back to white
' and empty text when a link is missing, and add a Critical line for critical values.
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports Calbezo.Hazop.Data

''' <summary>
'''   Represents a Risk Ranking Cell that provides an editing control, that allows a value to be selected from a list.
''' </summary>
''' <remarks></remarks>
Public Class RiskRankingMatrixValueCell
    Inherits System.Windows.Forms.DataGridViewTextBoxCell


    ' Constructor
    Public Sub New()

        ' Call parent
        MyBase.New()

    End Sub

    ''' <summary>
    ''' The editor lists the output field values. The current matrix value is found from Me.Value
    ''' when it holds a Guid; otherwise the editor's value is not set. Any failure is reported through
    ''' the exception dialog.
    ''' </summary>
    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle)

        Try

            ' Call parent
            ' Mono hands the editor its grid only after this call; the editors notify the grid as values are set.
            If Not AppUtilities.IsMonoRuntime Then MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle) Else CType(Me.DataGridView.EditingControl, IDataGridViewEditingControl).EditingControlDataGridView = Me.DataGridView

            Dim ctl As ControlRiskRankingMatrixValueEditor

            ' Get editor
            ctl = CType(Me.DataGridView.EditingControl, ControlRiskRankingMatrixValueEditor)


            Dim col As RiskRankingMatrixValueColumn

            col = CType(Me.DataGridView.Columns(Me.ColumnIndex), RiskRankingMatrixValueColumn)

            ' Initialise editor
            ctl.Initialise(col.OutputFieldValues)


            If TypeOf Me.Value Is Guid Then
                ' The Guid is resolved through MatrixValues.FindByID, so the editor is handed the
                ' matrix value object rather than the ID; when no matrix value matches, it
                ' receives Nothing.
                ctl.Value = CType(col.MatrixValues.FindByID(CType(Me.Value, Guid)), RiskRankingMatrixValue)
            End If

            ' Unlike the input field cell, this editor's background is the system control colour,
            ' not the style's selection colour.
            ctl.BackColor = System.Drawing.SystemColors.Control

        Catch ex As Exception

            ' Trace error
            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

#Region "Properties"
    Public Overrides ReadOnly Property EditType() As System.Type
        Get
            Return GetType(ControlRiskRankingMatrixValueEditor)

        End Get
    End Property

    ''' <summary>
    ''' GetValue and SetValue only forward to the base class and change nothing about storage.
    ''' </summary>
    Protected Overrides Function GetValue(ByVal rowIndex As Integer) As Object

        Return MyBase.GetValue(rowIndex)

    End Function

    Protected Overrides Function SetValue(ByVal rowIndex As Integer, ByVal value As Object) As Boolean

        Return MyBase.SetValue(rowIndex, value)

    End Function

    Public Overrides ReadOnly Property ValueType() As System.Type
        Get
            Return GetType(Guid)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            ' New rows start with an empty String, which fails every TypeOf Guid check here, so an
            ' unselected new cell shows white with no text.
            Return ""
        End Get
    End Property

    Public Overrides ReadOnly Property FormattedValueType() As System.Type

        Get

            Return GetType(Guid)

        End Get
    End Property
#End Region


    Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal valueTypeConverter As System.ComponentModel.TypeConverter) As Object

        ' Whatever formatted value is handed in, parsing yields Nothing.
        Return Nothing

    End Function

    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal valueTypeConverter As System.ComponentModel.TypeConverter, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object

        Try

            ' Returning Nothing gives the base Paint no text; what appears in the cell comes from
            ' Object_To_FormattedValue in Paint.
            Return Nothing

        Catch ex As Exception


            ' Trace error
            AppUtilities.ShowExceptionDialog(ex)

            Return ""

        End Try

    End Function

    Protected Overrides Function GetPreferredSize(ByVal graphics As System.Drawing.Graphics, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal rowIndex As Integer, ByVal constraintSize As System.Drawing.Size) As System.Drawing.Size

        Dim item As String

        If rowIndex > -1 Then

            item = Object_To_FormattedValue(Me.GetValue(rowIndex))

        Else

            item = "^_"

        End If

        ' Blank or unresolved values are measured as the sample string.
        If item.Trim = "" Then

            item = "^_"

        End If

        ' No margins are added here: the width is the bare measured text width, and the height is
        ' the bare measured height for the column width less one pixel.
        If constraintSize.Width = 0 Then

            Dim rect = New Rectangle(0, 0, 21, constraintSize.Height - 1)

            Return New Size(AppUtilities.MeasureStringWidth(graphics, item, cellStyle), constraintSize.Height)

        Else
            Dim rect = New Rectangle(0, 0, constraintSize.Width - 1, 21)

            ' A critical value's two extra lines are part of the measured text, so its preferred
            ' height is larger than a plain name's.
            Return New Size(constraintSize.Width, AppUtilities.MeasureStringHeight(graphics, rect, item, cellStyle))

        End If


    End Function

    Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal cellBounds As System.Drawing.Rectangle, ByVal rowIndex As Integer, ByVal cellState As System.Windows.Forms.DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, ByVal paintParts As System.Windows.Forms.DataGridViewPaintParts)

        ' There is no early exit for a Guid formattedValue here, so the custom fill runs whenever
        ' content background is requested.
        Try


            ' HB-21765: Ensure that the text paint part is hidden
            Dim part As DataGridViewPaintParts = DataGridViewPaintParts.None

            ' Only paint the parts we are supplied
            If paintParts And DataGridViewPaintParts.Background Then

                ' The mask keeps at most background, border, focus and selection background;
                ' content foreground is left out, so the base class draws no text.
                part = DataGridViewPaintParts.Background

            End If

            If paintParts And DataGridViewPaintParts.Border Then

                part = part Or DataGridViewPaintParts.Border

            End If

            If paintParts And DataGridViewPaintParts.Focus Then

                part = part Or DataGridViewPaintParts.Focus

            End If

            If paintParts And DataGridViewPaintParts.SelectionBackground Then

                part = part Or DataGridViewPaintParts.SelectionBackground

            End If

            ' Paint
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, part)


            If (paintParts And DataGridViewPaintParts.ContentBackground) = DataGridViewPaintParts.ContentBackground Then

                Dim col As RiskRankingMatrixValueColumn = CType(Me.DataGridView.Columns(Me.ColumnIndex), RiskRankingMatrixValueColumn)


                Dim matrixValue As RiskRankingMatrixValue
                Dim outputFieldValue As RiskRankingOutputFieldValue
                ' White is the fallback whenever the value is not a Guid, no matrix value has that
                ' ID, or the matrix value's OutputFieldValueID matches no output field value.
                Dim outputColor As Calbezo.Reporting.Color = Calbezo.Reporting.Color.White

                'check value is assigned, and that cell is not [new cell] (strange behaviour), then find RR Matrix Value
                If TypeOf value Is System.Guid Then

                    matrixValue = CType(col.MatrixValues.FindByID(CType(value, Guid)), RiskRankingMatrixValue)

                    If matrixValue IsNot Nothing Then

                        ' Second link of the chain: the matrix value's OutputFieldValueID picks
                        ' the output field value that carries the colour.
                        outputFieldValue = CType(col.OutputFieldValues.FindByID(matrixValue.OutputFieldValueID), RiskRankingOutputFieldValue)

                        If outputFieldValue IsNot Nothing Then

                            outputColor = outputFieldValue.Color

                        End If

                    End If

                End If

                Dim backcolor As Object = Nothing

                ' Selection overrides the risk colour, so a selected cell shows SelectionBackColor
                ' whatever its ranking.
                If Me.Selected = True Then

                    backcolor = cellStyle.SelectionBackColor

                Else

                    ' ToColor turns the reporting colour into the value the brush below is built
                    ' from.
                    backcolor = outputColor.ToColor()

                End If

                ' Saved so that the Finally block can restore the clip after it has been narrowed
                ' to the cell, even if drawing fails.
                Dim clipRegion As RectangleF = graphics.ClipBounds

                Try

                    ' Intersecting with cellBounds keeps the coloured fill and the possibly
                    ' multi-line text inside this cell.
                    graphics.SetClip(cellBounds, CombineMode.Intersect)

                    Dim rect As Rectangle = AppUtilities.GetPaddedCellBounds(cellBounds, cellStyle, Me.BorderWidths(advancedBorderStyle), False)

                    Using fillBrush As New System.Drawing.SolidBrush(CType(backcolor, Color))

                        graphics.FillRectangle(fillBrush, rect)

                    End Using

                    AppUtilities.DrawToGraphicsStringRect(graphics, rect, Nothing, Object_To_FormattedValue(value), cellStyle, Me.Selected)

                Finally

                    graphics.SetClip(clipRegion)

                End Try

            End If


        Catch ex As Exception

            ' Trace error
            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the display text through the same MatrixValues-then-OutputFieldValues lookup as
    ''' Paint; a non-Guid value or any missing link gives empty text.
    ''' </summary>
    Private Function Object_To_FormattedValue(ByVal cellValue As Object) As Object

        ' Get column
        Dim column = CType(Me.DataGridView.Columns(Me.ColumnIndex), RiskRankingMatrixValueColumn)

        Dim xFormattedValue As String = ""

        ' Value assigned?
        If TypeOf cellValue Is Guid Then

            Dim matrixValue As RiskRankingMatrixValue = CType(column.MatrixValues.FindByID(CType(cellValue, Guid)), RiskRankingMatrixValue)

            If matrixValue IsNot Nothing Then

                Dim outputFieldValue As RiskRankingOutputFieldValue = CType(column.OutputFieldValues.FindByID(matrixValue.OutputFieldValueID), RiskRankingOutputFieldValue)

                If outputFieldValue IsNot Nothing Then

                    xFormattedValue = outputFieldValue.Name

                    If matrixValue.Critical Then

                        ' Critical values get a blank line and then the word Critical: an output
                        ' name High becomes High, newline, newline, Critical.
                        xFormattedValue += vbNewLine + vbNewLine + "Critical"

                    End If
                End If
            End If

        End If

        Return xFormattedValue

    End Function

End Class
