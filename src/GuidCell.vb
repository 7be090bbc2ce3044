Imports System.ComponentModel
Imports Calbezo.Hazop.Data

''' <summary>
''' Cell holding a Guid that shows the Name of the matching item in the column's
''' ProjectCollection.
''' </summary>
Public Class GuidCell
    Inherits DataGridViewTextBoxCell
    Public Sub New()

    End Sub

    Protected Overrides Function GetValue(rowIndex As Integer) As Object
        Return MyBase.GetValue(rowIndex)
    End Function

    ''' <summary>
    ''' A typed name, as ParseFormattedValue hands it on, renames the collection item at the current
    ''' row's index, and the cell keeps that item's ID. This assumes the grid rows and the collection
    ''' are in the same order.
    ''' </summary>
    Protected Overrides Function SetValue(rowIndex As Integer, value As Object) As Boolean
        If TypeOf value Is String Then
            Try
                Dim objectBaseCollection As ObjectBaseCollection = CType(Me.DataGridView.Columns(Me.ColumnIndex), GuidColumn).ProjectCollection
                objectBaseCollection(Me.DataGridView.CurrentRow.Index).Name = CType(value, String)
                value = objectBaseCollection(Me.DataGridView.CurrentRow.Index).ID
            Catch ex As Exception
                AppUtilities.ShowExceptionDialog(ex)
                Return False
            End Try
        End If
        Return MyBase.SetValue(rowIndex, value)
    End Function


    Public Overrides ReadOnly Property ValueType() As Type
        Get
            Return GetType(Guid)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            Return ""
        End Get
    End Property

    Public Overrides ReadOnly Property FormattedValueType() As Type
        Get
            Return GetType(String)
        End Get
    End Property

    Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, valueTypeConverter As TypeConverter, formattedValueTypeConverter As TypeConverter, context As DataGridViewDataErrorContexts) As Object
        Try
            ' The new row and empty cells show blank text, with no lookup.
            If Me.DataGridView.Rows(rowIndex).IsNewRow Then
                Return ""
            End If

            If Me.DataGridView.Rows(rowIndex).Cells(Me.ColumnIndex).Value Is Nothing Then
                Return ""
            End If
            ' The column must be a GuidColumn. An unset ProjectCollection or a Guid with no
            ' matching item displays blank; any other failure shows the exception dialog.
            Dim objectBaseCollection As ObjectBaseCollection = CType(Me.DataGridView.Columns(Me.ColumnIndex), GuidColumn).ProjectCollection
            If objectBaseCollection Is Nothing Then
                Return ""
            End If
            If objectBaseCollection.FindByID(CType(Me.DataGridView.Rows(rowIndex).Cells(Me.ColumnIndex).Value, Guid)) Is Nothing Then
                Return ""
            End If
            Return objectBaseCollection.FindByID(CType(Me.DataGridView.Rows(rowIndex).Cells(Me.ColumnIndex).Value, Guid)).Name

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' The typed name is handed on as it is, so CellValidating sees it also where the grid parses
    ''' before it validates (Mono); SetValue renames the item once the name is accepted.
    ''' </summary>
    Public Overrides Function ParseFormattedValue(formattedValue As Object, cellStyle As DataGridViewCellStyle, formattedValueTypeConverter As TypeConverter, valueTypeConverter As TypeConverter) As Object
        Return formattedValue
    End Function

End Class
