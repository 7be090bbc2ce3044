' Stores a Color, draws it as a filled swatch, and edits it with a ControlColorCellEditor. Paint
' lets the base class draw only the background, border, focus and selection, and then fills the
' content area with the value's color. No text is drawn, because the formatted value is Nothing.
Imports System.ComponentModel
Imports Calbezo.Reporting

Public Class ColorCell
    Inherits DataGridViewTextBoxCell

    Public Sub New()


    End Sub

    Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, dataGridViewCellStyle As DataGridViewCellStyle)
        ' Mono hands the editor its grid only after this call; the editors notify the grid as values are set.
        If Not AppUtilities.IsMonoRuntime Then MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle) Else CType(Me.DataGridView.EditingControl, IDataGridViewEditingControl).EditingControlDataGridView = Me.DataGridView
        Dim ctl As ControlColorCellEditor = CType(DataGridView.EditingControl, ControlColorCellEditor)
        ' A value that is not a Color makes this cast throw, and no handler here catches it.
        ctl.Color = CType(Me.Value, Color)

    End Sub


    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(ControlColorCellEditor)
        End Get
    End Property


    Public Overrides ReadOnly Property ValueType() As Type
        Get
            Return GetType(Color)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            ' New rows start white.
            Return New Color(System.Drawing.Color.White)
        End Get
    End Property

    Public Overrides ReadOnly Property FormattedValueType() As Type
        Get
            Return GetType(Color)
        End Get
    End Property


    ''' <summary>
    ''' Always returns Nothing, so no text is formatted for the cell; the color appears only through
    ''' Paint.
    ''' </summary>
    Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, valueTypeConverter As TypeConverter, formattedValueTypeConverter As TypeConverter, context As DataGridViewDataErrorContexts) As Object
        Try

            Return Nothing
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
            Return ""
        End Try
    End Function

    Protected Overrides Sub Paint(graphics As Graphics, clipBounds As Rectangle, cellBounds As Rectangle, rowIndex As Integer, cellState As DataGridViewElementStates, value As Object, formattedValue As Object, errorText As String, cellStyle As DataGridViewCellStyle, advancedBorderStyle As DataGridViewAdvancedBorderStyle, paintParts As DataGridViewPaintParts)
        Try
            ' The mask leaves out content foreground and content background, so the base class
            ' draws no text and the swatch below fills the content area.
            Dim PartsToPaint As DataGridViewPaintParts = DataGridViewPaintParts.None
            If (paintParts And DataGridViewPaintParts.Background) <> 0 Then
                PartsToPaint = PartsToPaint Or DataGridViewPaintParts.Background
            End If
            If (paintParts And DataGridViewPaintParts.Border) <> 0 Then

                PartsToPaint = PartsToPaint Or DataGridViewPaintParts.Border
            End If
            If (paintParts And DataGridViewPaintParts.Focus) <> 0 Then
                PartsToPaint = PartsToPaint Or DataGridViewPaintParts.Focus
            End If
            If (paintParts And DataGridViewPaintParts.SelectionBackground) <> 0 Then
                PartsToPaint = PartsToPaint Or DataGridViewPaintParts.SelectionBackground
            End If

            'you should call base class paint
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState,
                    value, formattedValue, errorText, cellStyle,
                    advancedBorderStyle, PartsToPaint)

            'paint your stuff
            If (paintParts And DataGridViewPaintParts.ContentBackground) <> 0 Then
                ' Border and padding are removed from the swatch area. For example, a 100x20 cell
                ' with border widths X 0, Y 0, Right 1 and Bottom 1 gives 99x19, and padding of 2
                ' on every side then moves it by 2,2 and leaves 95x15.
                Dim borderWidths As Rectangle = Me.BorderWidths(advancedBorderStyle)

                Dim valBounds As Rectangle = cellBounds
                valBounds.Offset(borderWidths.X, borderWidths.Y)

                valBounds.Width = valBounds.Width - borderWidths.Right
                valBounds.Height = valBounds.Height - borderWidths.Bottom

                If cellStyle.Padding <> Padding.Empty Then
                    valBounds.Offset(cellStyle.Padding.Left, CType(cellStyle.Padding.Top, Integer))
                    valBounds.Width -= cellStyle.Padding.Horizontal
                    valBounds.Height -= cellStyle.Padding.Vertical
                End If

                ' The caller's clip is saved and restored in Finally, so later painting is not
                ' limited to this cell even if filling fails.
                Dim saveClipRect As RectangleF = graphics.ClipBounds
                Try
                    ' The clip is narrowed to the cell, so the fill cannot draw over neighbouring
                    ' cells.
                    graphics.SetClip(cellBounds, Drawing2D.CombineMode.Intersect)
                    ' A value that is not a Color, such as an empty or null field, leaves
                    ' the swatch unpainted.
                    If TypeOf value Is Color Then
                        Dim color As Color = CType(value, Color)
                        Using brsh As New SolidBrush(color.ToColor)
                            graphics.FillRectangle(brsh, valBounds)
                        End Using
                    End If
                Finally
                    graphics.SetClip(saveClipRect)
                End Try
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

End Class
