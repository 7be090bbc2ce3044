' Shows and edits a Guid that names an entry in a risk ranking input field's value list, drawing
' the entry's name in place of the ID. The column holds two lists: names come from ValuesEx when
' it is set and from Values otherwise, while the drop-down editor is given Values.
' InitializeEditingControl primes the editor and hooks its DropdownClosed event,
' DetachEditingControl unhooks it, and the handler paints over the cell on the grid's window.
' Paint and GetPreferredSize both get their text from Object_To_FormattedValue.
Imports System.Windows.Forms
Imports Calbezo.Hazop.Data
Imports System.Drawing
Imports System.Drawing.Drawing2D

''' <summary>
'''  Represents a Risk Ranking Input Field Cell that provides an editing control, that allows a value to be selected from a list.
''' </summary>
''' <remarks></remarks>
Public Class RiskRankingInputFieldValueCell
    Inherits System.Windows.Forms.DataGridViewTextBoxCell

    ' Constructor
    Public Sub New()


        ' Call parent
        MyBase.New()

    End Sub

    ''' <summary>
    ''' The whole setup sits in a Try, so a failure is shown in the exception dialog and is not
    ''' passed on to the grid.
    ''' </summary>
    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle)

        Try

            ' Call parent
            ' Mono hands the editor its grid only after this call; the editors notify the grid as values are set.
            If Not AppUtilities.IsMonoRuntime Then MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle) Else CType(Me.DataGridView.EditingControl, IDataGridViewEditingControl).EditingControlDataGridView = Me.DataGridView

            Dim ctl As ControlRiskRankingInputFieldValueEditor

            ' Get editor
            ctl = CType(Me.DataGridView.EditingControl, ControlRiskRankingInputFieldValueEditor)


            Dim col As RiskRankingInputFieldValueColumn

            ' The editor is filled from the column's Values only, even when ValuesEx is set and
            ' the cell displays names from it.
            col = CType(Me.DataGridView.Columns(Me.ColumnIndex), RiskRankingInputFieldValueColumn)

            ' Initialise editor
            ctl.Initialise(col.Values)

            ' Value
            If TypeOf Me.Value Is Guid Then

                ctl.Value = Me.Value

            Else

                ' Any non-Guid value, including the empty string that new rows start with, opens
                ' the editor on Guid.Empty.
                ctl.Value = Guid.Empty

            End If

            ctl.BackColor = dataGridViewCellStyle.SelectionBackColor

            ' Subscribed at every edit start and removed in DetachEditingControl; without that
            ' pairing, an editor instance the grid reuses would collect one more handler per edit.
            AddHandler ctl.DropdownClosed, AddressOf Editor_DropdownClosed

        Catch ex As Exception

            ' Trace error
            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

    Public Overrides Sub DetachEditingControl()

        ' The handler is removed only when the grid is set and its editing control is this editor
        ' type; the base detach runs either way.
        If Me.DataGridView IsNot Nothing Then
            Dim ctl As ControlRiskRankingInputFieldValueEditor = TryCast(Me.DataGridView.EditingControl, ControlRiskRankingInputFieldValueEditor)
            If ctl IsNot Nothing Then
                RemoveHandler ctl.DropdownClosed, AddressOf Editor_DropdownClosed
            End If
        End If

        MyBase.DetachEditingControl()

    End Sub

    ''' <summary>
    ''' Paints straight onto the grid's window, outside the Paint cycle, filling the cell's visible
    ''' rectangle with the grid's default selection colour rather than this cell's style; the next
    ''' repaint of that area replaces it.
    ''' </summary>
    Private Sub Editor_DropdownClosed(ByVal sender As Object, ByVal e As EventArgs)

        If Me.DataGridView IsNot Nothing Then
            'brute force smash over the combobox
            Using gfx As Graphics = Graphics.FromHwnd(Me.DataGridView.Handle)
                Using fillBrush As New SolidBrush(Me.DataGridView.DefaultCellStyle.SelectionBackColor)
                    gfx.FillRectangle(fillBrush, Me.DataGridView.GetCellDisplayRectangle(Me.ColumnIndex, Me.RowIndex, True))
                End Using
            End Using
        End If

    End Sub

#Region "Properties"
    Public Overrides ReadOnly Property EditType() As System.Type
        Get
            Return GetType(ControlRiskRankingInputFieldValueEditor)

        End Get
    End Property

    Public Overrides ReadOnly Property ValueType() As System.Type
        Get
            Return GetType(Guid)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            ' New rows start with an empty String, not a Guid, so every TypeOf Guid check in this
            ' class treats them as unset.
            Return ""
        End Get
    End Property

    Public Overrides ReadOnly Property FormattedValueType() As System.Type

        Get

            Return GetType(Guid)

        End Get
    End Property
#End Region

    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal valueTypeConverter As System.ComponentModel.TypeConverter, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object

        ' No formatted value is produced, so the base Paint gets no text; the name comes only from
        ' Object_To_FormattedValue.
        Return Nothing

    End Function

    Protected Overrides Function GetPreferredSize(ByVal graphics As System.Drawing.Graphics, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal rowIndex As Integer, ByVal constraintSize As System.Drawing.Size) As System.Drawing.Size

        Dim item As String

        If rowIndex > -1 Then

            item = Object_To_FormattedValue(Me.GetValue(rowIndex))

        Else

            item = "^_"

        End If

        If item.Trim = "" Then

            item = "^_"

        End If

        ' Both an unconstrained call and a fixed-height call land here; with no constraint at all,
        ' the returned height is constraintSize.Height, which is 0.
        If constraintSize.Width = 0 Then

            Dim rect = New Rectangle(0, 0, 21, constraintSize.Height - 1)

            ' Adds 22 pixels to the measured text width: a name measuring 60 gives a preferred
            ' width of 82.
            Return New Size(AppUtilities.MeasureStringWidth(graphics, item, cellStyle) + 22, constraintSize.Height)

        Else
            Dim rect = New Rectangle(0, 0, constraintSize.Width - 1, 21)
            ' Height is measured in a rectangle one pixel narrower than the fixed width, then 12
            ' is added: text 15 high in a 100-wide column gives 100 by 27.
            Return New Size(constraintSize.Width, AppUtilities.MeasureStringHeight(graphics, rect, item, cellStyle) + 12)

        End If


    End Function

    Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal cellBounds As System.Drawing.Rectangle, ByVal rowIndex As Integer, ByVal cellState As System.Windows.Forms.DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, ByVal paintParts As System.Windows.Forms.DataGridViewPaintParts)


        Try
            ' formattedValue arrives as Nothing from this class's GetFormattedValue, so painting
            ' carries on past this check.
            If TypeOf formattedValue Is Guid Then

                Exit Sub

            End If

            ' HB-21765: Ensure that the text paint part is hidden
            Dim part As DataGridViewPaintParts = DataGridViewPaintParts.None

            ' Only paint the parts we are supplied
            If paintParts And DataGridViewPaintParts.Background Then

                ' The rebuilt mask keeps at most background, border, focus and selection
                ' background and drops content foreground, so the base class adds no text.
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

            ' Content background is drawn only when the grid asks for exactly that part; otherwise
            ' both the fill and the name are skipped.
            If (paintParts And DataGridViewPaintParts.ContentBackground) = DataGridViewPaintParts.ContentBackground Then

                Dim backcolor As Object

                If Me.Selected = True Then

                    backcolor = cellStyle.SelectionBackColor

                Else

                    backcolor = cellStyle.BackColor

                End If

                ' The current clip is saved as its bounding rectangle and restored in Finally, so
                ' narrowing it to cellBounds cannot carry over to later painting, even when
                ' drawing throws.
                Dim clipRegion As RectangleF = graphics.ClipBounds

                Try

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

    ' Check value,  return FormattedValue
    Private Function Object_To_FormattedValue(ByVal cellValue As Object) As Object

        Dim xFormattedValue As String = ""

        ' Get column
        Dim column = CType(Me.DataGridView.Columns(Me.ColumnIndex), RiskRankingInputFieldValueColumn)

        ' Extra values not assigned?
        If column.ValuesEx Is Nothing Then


            ' Check value
            If TypeOf cellValue Is Guid Then

                ' Values is used only while ValuesEx is Nothing; a non-Guid value leaves the name
                ' empty.
                xFormattedValue = column.Values.GetName(CType(cellValue, Guid))

            End If

        Else

            ' Check value
            If TypeOf cellValue Is Guid Then

                ' Once ValuesEx is assigned, it wins over Values for every Guid.
                xFormattedValue = column.ValuesEx.GetName(CType(cellValue, Guid))

            End If

        End If

        Return xFormattedValue

    End Function

End Class
