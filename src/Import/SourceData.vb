' Base for the source-file readers. It keeps the file settings and the SourceTable list, and
' declares GetSchema, Read and RecordCount for each format to override. It also raises the Message
' and ReadData events on behalf of subclasses. DetectColumnType guesses a column type from sample
' values by trying type tests in a fixed order until one accepts every value.
Imports Calbezo.Reporting

Namespace Import

    Public Class SourceData

        Public Enum SourceType
            AccessMdb
            AccessAccdb
            Excel
            Text
        End Enum

        Public Filename As String = "" ' Full path
        Public FirstRowAsColumnNames As Boolean = True

        ' Text files only.
        Public Enum DelimiterType
            CSV
            Tab
            Other
        End Enum

        Public Delimiter As DelimiterType
        Public DelimiterChar As Char

        Public Tables As New List(Of SourceTable)

        ''' <summary>
        ''' A type test receives a column's sample values and returns True when all of them fit the
        ''' type.
        ''' </summary>
        Friend Delegate Function ColumnTypeTest(ByVal values As List(Of Object)) As Boolean
        ''' <summary>
        ''' Supplies the sample values for column index from a format-specific reader object.
        ''' </summary>
        Friend Delegate Function ValueReader(ByVal reader As Object, ByVal index As Integer) As List(Of Object)

        ''' <summary>
        ''' Base versions report no schema, read nothing and count zero records.
        ''' </summary>
        Public Overridable Function GetSchema() As Boolean
            Return False
        End Function

        Public Overridable Sub Read(ByVal TableMap As TableMap)

        End Sub

        Public Overridable Function RecordCount(ByVal TableName As String) As Integer
            Return 0
        End Function


        Public Function GetClassAsType() As SourceType
            If TypeOf Me Is AccessMdbSourceData Then
                Return SourceType.AccessMdb
            ElseIf TypeOf Me Is AccessAccdbSourceData Then
                Return SourceType.AccessAccdb
            ElseIf TypeOf Me Is ExcelSourceData Then
                Return SourceType.Excel
            ElseIf TypeOf Me Is TextSourceData Then
                Return SourceType.Text
            End If
        End Function

        Private m_Name As String
        ''' <summary>
        ''' The name is kept in m_Name for Compare, which matches trimmed names; the result is
        ''' Nothing if no table matches.
        ''' </summary>
        Public Function FindTable(ByVal Name As String) As SourceTable
            Me.m_Name = Name
            FindTable = Me.Tables.Find(AddressOf Compare)
        End Function
        Protected Function Compare(ByVal Table As SourceTable) As Boolean
            If Table.Name.Trim = m_Name.Trim Then
                Return True
            End If
            Return False
        End Function

        Public Event Message(sender As Object, e As MessageEventArgs)

        Protected Sub RaiseReadDataEvent(ByVal args As ReadDataEventArgs)
            RaiseEvent ReadData(Me, args)
        End Sub
        Public Event ReadData(sender As Object, e As ReadDataEventArgs)

        Friend Sub RaiseMessage(ByVal args As MessageEventArgs)
            RaiseEvent Message(Me, args)
        End Sub

        ''' <summary>
        ''' Tests run from strictest to loosest: DateTime, Bool, Int, Float, Memo, then Text, and
        ''' the first passing test decides. An empty sample fails every test except Text, so it
        ''' yields Text.
        ''' </summary>
        Friend Function DetectColumnType(del As ValueReader, reader As Object, index As Integer) As Column.ImportColumnType
            Dim Types() As Column.ImportColumnType = {Column.ImportColumnType.DateTime, Column.ImportColumnType.Bool, Column.ImportColumnType.Int, Column.ImportColumnType.Float, Column.ImportColumnType.Memo, Column.ImportColumnType.Text}
            Dim Functions() As ColumnTypeTest = {AddressOf DateTimeType, AddressOf BoolType, AddressOf IntType, AddressOf FloatType, AddressOf MemoType, AddressOf TextType}
            Dim values As List(Of Object) = del(reader, index)
            Dim idx As Integer = 0
            For Each iType As Column.ImportColumnType In Types
                If Functions(idx)(values) = True Then
                    Return iType
                End If
                idx = idx + 1
            Next
            Return Column.ImportColumnType.Text
        End Function
        Private Function DateTimeType(values As List(Of Object)) As Boolean
            Try
                If values.Count = 0 Then Return False

                For Each value As Object In values
                    Dim dateValue As Date = CDate(value)
                Next
            Catch
                Return False
            End Try

            Return True
        End Function
        ''' <summary>
        ''' The value must convert with CBool and its string form must read true or false. A numeric
        ''' 1 converts, but its text "1" fails, so numbers are left for IntType.
        ''' </summary>
        Private Function BoolType(values As List(Of Object)) As Boolean
            Try
                If values.Count = 0 Then Return False

                For Each iObject As Object In values

                    Dim bValue As Boolean = CBool(iObject)
                    Dim sValue As String = CStr(iObject)
                    If sValue.ToLower <> "false" And sValue.ToLower <> "true" Then Return False
                Next
            Catch
                Return False
            End Try

            Return True
        End Function
        ''' <summary>
        ''' The first loop rejects anything CLng cannot convert. The second rejects fractions: "4.5"
        ''' gives CLng 4 and CDbl 4.5, a difference of -0.5, so it falls through to FloatType.
        ''' </summary>
        Private Function IntType(values As List(Of Object)) As Boolean
            Try
                If values.Count = 0 Then Return False

                For Each iObject As Object In values
                    Dim Temporary As Long = CLng(iObject)
                Next
                For Each iObject As Object In values
                    Dim lValue As Long = CLng(iObject)
                    Dim fValue As Double = CDbl(iObject)
                    If (lValue - fValue) <> 0.0F Then Return False
                Next
            Catch
                Return False
            End Try

            Return True
        End Function
        Private Function FloatType(values As List(Of Object)) As Boolean
            Try
                If values.Count = 0 Then Return False

                For Each iObject As Object In values
                    Dim fValue As Double = CDbl(iObject)
                Next
            Catch
                Return False
            End Try

            Return True
        End Function
        ''' <summary>
        ''' One value longer than 255 characters is enough to make the whole column Memo.
        ''' </summary>
        Private Function MemoType(values As List(Of Object)) As Boolean
            If values.Count = 0 Then Return False

            For Each value As Object In values
                If value.ToString.Length > 255 Then Return True
            Next
            Return False
        End Function
        ''' <summary>
        ''' Accepts anything, so it is the final fallback in the DetectColumnType order.
        ''' </summary>
        Private Function TextType(values As List(Of Object)) As Boolean
            Return True
        End Function

    End Class

End Namespace
