' Stores a DateTime, edits it with a DataGridDateTimeEditingControl, and displays it as text using
' the column's format. The picker's display format comes from the user settings rather than the
' cell style.
Imports System.ComponentModel

Public Class DateCell
    Inherits DataGridViewTextBoxCell

    ' Constructor.
    Public Sub New()
        ' The cell style's format starts as "d", the short date pattern.
        Me.Style.Format = "d"
    End Sub

    Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, dataGridViewCellStyle As DataGridViewCellStyle)
        Try
            ' Mono hands the editor its grid only after this call; the editors notify the grid as values are set.
            If Not AppUtilities.IsMonoRuntime Then MyBase.InitializeEditingControl(rowIndex, initialFormattedValue,
                dataGridViewCellStyle) Else CType(Me.DataGridView.EditingControl, IDataGridViewEditingControl).EditingControlDataGridView = Me.DataGridView
            Dim ctl As DataGridDateTimeEditingControl = CType(DataGridView.EditingControl, DataGridDateTimeEditingControl)
            ' An empty or DBNull value opens the picker at the current time instead of failing the
            ' cast.
            If Me.Value Is Nothing OrElse IsDBNull(Me.Value) Then ctl.Value = DateTime.Now Else ctl.Value = CType(Me.Value, DateTime)
            ctl.Format = AppUserSettings.InstanceSettings.DateFormatAsDatePickerFormat
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Public Overrides ReadOnly Property EditType() As Type
        Get
            ' Return the type of the editing control that DateCell uses.
            Return GetType(DataGridDateTimeEditingControl)
        End Get
    End Property


    Public Overrides ReadOnly Property ValueType() As Type
        Get
            ' Return the type of the value that DateCell contains.

            Return GetType(DateTime)
        End Get
    End Property

    Public Overrides ReadOnly Property FormattedValueType() As Type
        Get
            Return GetType(String)
        End Get
    End Property

    Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, valueTypeConverter As TypeConverter, formattedValueTypeConverter As TypeConverter, context As DataGridViewDataErrorContexts) As Object
        ' The column's DefaultCellStyle.Format is used as the whole composite format string with
        ' the value as argument {0}, so it needs a placeholder such as "{0:dd MMM yyyy}". A blank
        ' format falls back to "{0:d}".
        Dim sValue As String = Me.DataGridView.Columns(Me.ColumnIndex).DefaultCellStyle.Format
        If sValue.Trim = "" Then
            Return String.Format("{0:d}", value)
        Else
            Return String.Format(Me.DataGridView.Columns(Me.ColumnIndex).DefaultCellStyle.Format, value)
        End If
    End Function


    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            ' A new row's value is the moment the grid asks for it.
            Return DateTime.Now
        End Get
    End Property


    Protected Overrides Function GetPreferredSize(graphics As Graphics, cellStyle As DataGridViewCellStyle, rowIndex As Integer, constraintSize As Size) As Size
        Return MyBase.GetPreferredSize(graphics, cellStyle, rowIndex, constraintSize)
    End Function
End Class
