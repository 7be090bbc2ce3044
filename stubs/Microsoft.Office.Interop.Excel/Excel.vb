' Stands in for Microsoft.Office.Interop.Excel (Excel automation): Application, Workbooks,
' Workbook, Sheets, Worksheet and Range with the members the program calls. Workbooks are read
' from .xlsx/.xls files through the ExcelDataReader package; cells hold Double, Date, Boolean or
' String values as Excel gives them, and Nothing when empty.
Imports ExcelDataReader

Namespace Microsoft.Office.Interop.Excel

    <System.Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application
        Public ReadOnly Workbooks As New Workbooks

        Public Sub Quit()
            Workbooks.List.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly List As New List(Of Workbook)

        Public Function Open(ByVal Filename As String) As Workbook
            Dim Book As New Workbook(Me)
            Using Stream As IO.Stream = IO.File.Open(Filename, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                Using Reader As IExcelDataReader = ExcelReaderFactory.CreateReader(Stream)
                    Do
                        Dim Sheet As New Worksheet(Reader.Name)
                        Do While Reader.Read()
                            Dim Values(Reader.FieldCount - 1) As Object
                            For Index As Integer = 0 To Reader.FieldCount - 1
                                Values(Index) = Reader.GetValue(Index)
                                If TypeOf Values(Index) Is String AndAlso CStr(Values(Index)) = "" Then Values(Index) = Nothing
                            Next
                            Sheet.Data.Add(Values)
                        Loop
                        Book.Worksheets.List.Add(Sheet)
                    Loop While Reader.NextResult()
                End Using
            End Using
            List.Add(Book)
            Return Book
        End Function

        ''' <summary>Index starts at 1, as in Excel.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Workbook
            Get
                Return List(CInt(Index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
    End Class

    Public Class Workbook
        Private ReadOnly Owner As Workbooks
        Public ReadOnly Worksheets As New Sheets

        Friend Sub New(ByVal Owner As Workbooks)
            Me.Owner = Owner
        End Sub

        Public Sub Close()
            Owner.List.Remove(Me)
        End Sub
    End Class

    Public Class Sheets
        Implements IEnumerable
        Friend ReadOnly List As New List(Of Worksheet)

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>Index starts at 1; a name finds the sheet of that name.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                ' An unknown sheet name gives Nothing here, where Excel raises an error.
                If TypeOf Index Is String Then Return List.Find(Function(s) s.Name = CStr(Index))
                Return List(CInt(Index) - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    Public Class Worksheet
        Public Name As String
        Friend ReadOnly Data As New List(Of Object())

        Friend Sub New(ByVal Name As String)
            Me.Name = Name
        End Sub

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 0, 0, 1048576, 16384)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, 0, 0, 1, 16384)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 0, 0, 1048576, 1)
            End Get
        End Property

        Friend Function GetCell(ByVal Row As Integer, ByVal Column As Integer) As Object
            If Row < 1 OrElse Row > Data.Count Then Return Nothing
            Dim Values = Data(Row - 1)
            If Column < 1 OrElse Column > Values.Length Then Return Nothing
            Return Values(Column - 1)
        End Function
    End Class

    ''' <summary>
    ''' A block of cells of one sheet: Count is its number of rows or columns (the whole sheet's
    ''' for Rows and Columns), Value the value of its first cell.
    ''' </summary>
    Public Class Range
        Private ReadOnly Sheet As Worksheet
        Private ReadOnly Row, Column, RowCount, ColumnCount As Integer

        Friend Sub New(ByVal Sheet As Worksheet, ByVal Row As Integer, ByVal Column As Integer, ByVal RowCount As Integer, ByVal ColumnCount As Integer)
            Me.Sheet = Sheet
            Me.Row = Row
            Me.Column = Column
            Me.RowCount = RowCount
            Me.ColumnCount = ColumnCount
        End Sub

        ''' <summary>The cell at RowIndex, ColumnIndex (from 1) counted from this range's corner.</summary>
        Default Public ReadOnly Property Item(ByVal RowIndex As Object, ByVal ColumnIndex As Object) As Range
            Get
                ' Indexes are added to this range's own row and column, so Item(1, 1) of a
                ' one-cell range at B2 gives C3, where Excel gives B2 itself, the range's top-left
                ' cell; only indexing from Cells, whose corner is 0, 0, matches Excel.
                Return New Range(Sheet, Row + CInt(RowIndex), Column + CInt(ColumnIndex), 1, 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return RowCount * ColumnCount
            End Get
        End Property

        ''' <summary>
        ''' Read-only here, and a single value even for a block of several cells, where Excel's
        ''' Value can be set and gives a two-dimensional array for such a block.
        ''' </summary>
        Public ReadOnly Property Value As Object
            Get
                Return Sheet.GetCell(Math.Max(Row, 1), Math.Max(Column, 1))
            End Get
        End Property
    End Class

End Namespace
