' Holds the fixed set of fourteen standard application tables and fills in their columns from a
' Hazop data object during construction. Each table's ImportOrder is its position in that list, 0
' to 13. A lookup by name stores the wanted name in a field that the List.Find predicate then
' reads. SortByImportOrder restores the list to ascending ImportOrder.
Imports Calbezo.Hazop.Data

Namespace Import

    Public Class ApplicationData

        Public Tables As New List(Of ApplicationTable)

        Public Sub New(ByVal HazopData As Calbezo.Hazop.Data.Hazop)
            RefreshTables(HazopData)
        End Sub

        Private Sub RefreshTables(ByVal HazopData As Calbezo.Hazop.Data.Hazop)

            ' Clearing first makes a rebuild replace the table list rather than append to it.
            Me.Tables.Clear()

            ' Create standard tables
            Me.Tables.Add(New ApplicationTable("Actions", 0))
            Me.Tables.Add(New ApplicationTable("Causes", 1))
            Me.Tables.Add(New ApplicationTable("Companies", 2))
            Me.Tables.Add(New ApplicationTable("Consequences", 3))
            Me.Tables.Add(New ApplicationTable("Deviations", 4))
            Me.Tables.Add(New ApplicationTable("Drawings", 5))
            Me.Tables.Add(New ApplicationTable("Guide Words", 6))
            Me.Tables.Add(New ApplicationTable("Nodes", 7))
            Me.Tables.Add(New ApplicationTable("Parameters", 8))
            Me.Tables.Add(New ApplicationTable("Persons", 9))
            Me.Tables.Add(New ApplicationTable("Roles", 10))
            Me.Tables.Add(New ApplicationTable("Safeguards", 11))
            Me.Tables.Add(New ApplicationTable("Sessions", 12))
            Me.Tables.Add(New ApplicationTable("Tasks", 13))

            ' Each table gets its columns from the matching Hazop collection. Any failure is
            ' rethrown with the table name prepended, so the caller knows which table broke.
            For Each Table As ApplicationTable In Me.Tables
                Try
                    Table.CreateColumns(HazopData)
                Catch ex As Exception
                    Throw New ApplicationException("Error creating application database table " & Table.Name & vbCrLf & vbCrLf & ex.Message)
                End Try
            Next

        End Sub


        Private m_Name As String
        ''' <summary>
        ''' Compares trimmed names, so "Nodes " finds the Nodes table. Returns Nothing when no table
        ''' matches.
        ''' </summary>
        Public Function FindTable(ByVal Name As String) As ApplicationTable
            Me.m_Name = Name
            Return Me.Tables.Find(AddressOf Compare)
        End Function

        Private Function Compare(ByVal ApplicationTable As ApplicationTable) As Boolean
            If ApplicationTable.Name.Trim = m_Name.Trim Then
                Return True
            End If
            Return False
        End Function

        Public Sub SortByImportOrder()
            ' Ascending ImportOrder: tables with orders 5, 0 and 2 end up ordered 0, 2, 5.
            Tables.Sort(AddressOf ApplicationData.CompareTables)
        End Sub

        Private Shared Function CompareTables(ByVal x As ApplicationTable, ByVal y As ApplicationTable) As Integer
            If x.ImportOrder = y.ImportOrder Then
                Return 0
            Else
                If x.ImportOrder < y.ImportOrder Then
                    Return -1
                ElseIf x.ImportOrder > y.ImportOrder Then
                    Return 1
                End If
            End If
        End Function


    End Class

End Namespace
