' Shows and edits a person reference stored as a Guid in a grid cell, displaying the person's
' label instead of the ID. PersonColumn supplies the Persons collection. Each non-empty Guid is
' resolved with Persons.FindByID, and its label is built with the collection's ParentHazop; that
' text feeds GetFormattedValue, Paint and GetPreferredSize alike. Paint lets the base class draw
' only frame and background parts, then fills the padded content area and draws the label itself.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports Calbezo.Hazop.Data

''' <summary>
'''  Represents a Person "Type" Cell that provides an editing control, that allows a Person to be selected from a list.
''' </summary>
''' <remarks></remarks>
Public Class PersonCell
    Inherits System.Windows.Forms.DataGridViewTextBoxCell

    ' Constructor
    Public Sub New()

        ' Call parent
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Runs each time an edit starts and has no Try block, so a failure here reaches the grid. The
    ''' editor is read back from DataGridView.EditingControl, so the cast holds only while EditType
    ''' stays ControlPersonValueEditor.
    ''' </summary>
    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle)

        ' Call parent
        ' Mono hands the editor its grid only after this call; the editors notify the grid as values are set.
        If Not AppUtilities.IsMonoRuntime Then MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle) Else CType(Me.DataGridView.EditingControl, IDataGridViewEditingControl).EditingControlDataGridView = Me.DataGridView


        ' The editor receives the column's Persons.ParentHazop and the stored Me.Value rather than
        ' initialFormattedValue, so it starts from the Guid, not from the label; the column's
        ' Persons must be assigned before editing begins.
        Dim ctl As ControlPersonValueEditor

        ' Get editor
        ctl = CType(Me.DataGridView.EditingControl, ControlPersonValueEditor)

        ' Initialise editor
        ctl.Initialise(CType(Me.DataGridView.Columns(Me.ColumnIndex), PersonColumn).Persons.ParentHazop, Me.Value)


    End Sub

    Public Overrides Sub DetachEditingControl()

        MyBase.DetachEditingControl()
    End Sub

#Region "Properties"
    Public Overrides ReadOnly Property EditType() As System.Type
        Get
            Return GetType(ControlPersonValueEditor)
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType() As System.Type
        Get
            Return GetType(Guid)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            ' New rows start at Guid.Empty, which Object_To_FormattedValue turns into empty text
            ' without any lookup.
            Return Guid.Empty
        End Get
    End Property

    Public Overrides ReadOnly Property FormattedValueType() As System.Type

        Get
            Return GetType(Guid)

        End Get
    End Property

#End Region


    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal valueTypeConverter As System.ComponentModel.TypeConverter, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object

        ' Yields the person's label as a String, or empty text for Guid.Empty or a non-Guid value;
        ' the converters and style are not consulted.
        Return Object_To_FormattedValue(value)

    End Function

    Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal cellBounds As System.Drawing.Rectangle, ByVal rowIndex As Integer, ByVal cellState As System.Windows.Forms.DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, ByVal paintParts As System.Windows.Forms.DataGridViewPaintParts)


        MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)

        Try

            ' GetFormattedValue returns a String, so values formatted through it pass this check
            ' and get the custom drawing below.
            If TypeOf formattedValue Is Guid Then

                Exit Sub

            End If

            ' HB-21765: Ensure that the text paint part is hidden
            Dim part As DataGridViewPaintParts = DataGridViewPaintParts.None

            ' Only paint the parts we are supplied
            If paintParts And DataGridViewPaintParts.Background Then

                ' This second base call gets at most these four parts and never content
                ' foreground, so it adds no text of its own; paintParts = All becomes Background
                ' Or Border Or Focus Or SelectionBackground.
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



            ' Content background is tested with an exact mask comparison; when the grid omits that
            ' part, neither the fill nor the label is drawn.
            If (paintParts And DataGridViewPaintParts.ContentBackground) = DataGridViewPaintParts.ContentBackground Then

                Dim rect As Rectangle
                Dim backcolor As Color

                If Me.Selected = True Then

                    backcolor = cellStyle.SelectionBackColor

                Else

                    backcolor = cellStyle.BackColor

                End If

                ' The fill and the text go into the rectangle that
                ' AppUtilities.GetPaddedCellBounds derives from the cell bounds, the style and the
                ' border widths.
                rect = AppUtilities.GetPaddedCellBounds(cellBounds, cellStyle, Me.BorderWidths(advancedBorderStyle), False)

                Using fillBrush As New System.Drawing.SolidBrush(backcolor)

                    graphics.FillRectangle(fillBrush, rect)

                End Using


                ' The label is recomputed from the raw value rather than taken from
                ' formattedValue, and the selection state is passed along for drawing the text.
                AppUtilities.DrawToGraphicsStringRect(graphics, rect, Nothing, Object_To_FormattedValue(value), cellStyle, Me.Selected())

            End If

        Catch ex As Exception

            ' Trace error
            AppUtilities.ShowExceptionDialog(ex)

        End Try


    End Sub

    Protected Overrides Function GetPreferredSize(ByVal graphics As System.Drawing.Graphics, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal rowIndex As Integer, ByVal constraintSize As System.Drawing.Size) As System.Drawing.Size

        Dim rect As Rectangle

        Try

            Dim item As String

            If rowIndex > -1 Then

                item = Object_To_FormattedValue(Me.GetValue(rowIndex))

            Else

                item = "^_"

            End If

            ' Empty or whitespace labels are measured as the same sample string, so a blank cell
            ' is still sized for a little text.
            If item.Trim = "" Then

                item = "^_"

            End If

            ' No constraint gives both width and height from the text; a fixed height alone yields
            ' the measured width; a fixed width yields the height measured for that width.
            If constraintSize.Width = 0 And constraintSize.Height = 0 Then

                ' Nothing is fixed, so the width is measured first and the height for that width.
                rect = New Rectangle(0, 0, AppUtilities.MeasureStringWidth(graphics, item, cellStyle) - 1, 21)
                ' Height is measured in a rectangle one pixel narrower than the text, and the
                ' pixel is added back: text measuring 80 gives a 79-wide rectangle and a returned
                ' width of 80.
                Return New Size(rect.Width + 1, AppUtilities.MeasureStringHeight(graphics, rect, item, cellStyle))

            ElseIf constraintSize.Width = 0 Then

                rect = New Rectangle(0, 0, 21, constraintSize.Height - 1)
                Return New Size(AppUtilities.MeasureStringWidth(graphics, item, cellStyle), constraintSize.Height)

            Else

                rect = New Rectangle(0, 0, constraintSize.Width - 1, 21)
                Return New Size(constraintSize.Width, AppUtilities.MeasureStringHeight(graphics, rect, item, cellStyle))

            End If

        Catch ex As Exception

            ' Trace error
            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Function

    ' Check value,  return FormattedValue
    Private Function Object_To_FormattedValue(ByVal cellValue As Object) As Object

        ' Starts empty, so Nothing, any other non-Guid value and Guid.Empty all come back as empty
        ' text.
        Dim xFormattedValue As String = ""

        ' Get column
        Dim column = CType(Me.DataGridView.Columns(Me.ColumnIndex), PersonColumn)

        If TypeOf cellValue Is Guid Then

            ' Only a non-empty Guid is looked up, and its label is built with the column's
            ' ParentHazop.
            If CType(cellValue, Guid) <> Guid.Empty Then

                xFormattedValue = column.Persons.FindByID(CType(cellValue, Guid)).Label(column.Persons.ParentHazop)

            End If

        End If

        Return xFormattedValue

    End Function


End Class
