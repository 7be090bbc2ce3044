' Describes one application table: its name, its import order and its list of ApplicationColumn.
' CreateColumns fills that list by calling the CreateImportColumns method of the Hazop collection
' chosen by the table's trimmed name. Find and FindCompacted look up columns by name, storing the
' wanted name in a field that their List.Find predicates read.
Imports Calbezo.Hazop.Data

Namespace Import

    Partial Public Class ApplicationTable

        ''' <summary>
        ''' Matches the CreateImportColumns handlers, which receive the table's own Columns list to
        ''' add to.
        ''' </summary>
        Public Delegate Sub DelegateCreateColumns(ByVal Columns As List(Of ApplicationColumn))

        ''' <summary>
        ''' Carries the handler picked by GetCreateColumnsState from the table name.
        ''' </summary>
        Friend Class CreateColumnsState
            Public _createColumnsHandler As ApplicationTable.DelegateCreateColumns = Nothing
        End Class

        Public Columns As New List(Of ApplicationColumn)
        Public Name As String

        ' Setting the import order ensures standard tables are imported first
        ' as they are likely to contain key attributes or related information 
        ' required by custom tables.
        Public ImportOrder As Integer     ' 0-based index

        Public Sub New(ByVal Name As String, ByVal ImportOrder As Integer)
            Me.Name = Name
            Me.ImportOrder = ImportOrder
        End Sub

        Public Sub CreateColumns(ByVal HazopData As Calbezo.Hazop.Data.Hazop)

            Dim State As CreateColumnsState = GetCreateColumnsState(HazopData)

            ' The handler fills Me.Columns directly. A name outside the Select Case leaves the
            ' handler Nothing, and ApplicationData only creates tables with the listed names.
            State._createColumnsHandler.Invoke(Me.Columns)

        End Sub

        Private m_Name As String
        ''' <summary>
        ''' Trimmed, exact name match. A Nothing name finds nothing, and the result is Nothing when
        ''' no column matches.
        ''' </summary>
        Public Function Find(ByVal Name As String) As ApplicationColumn
            Me.m_Name = Name
            Return Me.Columns.Find(AddressOf Compare)
        End Function
        Protected Function Compare(ByVal Column As ApplicationColumn) As Boolean
            If Me.m_Name Is Nothing Then
                Return False
            End If
            If Column.Name.Trim = Me.m_Name.Trim Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Both names pass through AppUtilities.StripSpaces before comparing, so this match is
        ''' looser than Find about spacing.
        ''' </summary>
        Public Function FindCompacted(ByVal Name As String) As ApplicationColumn
            Me.m_Name = Name
            Return Me.Columns.Find(AddressOf CompareCompacted)
        End Function
        Protected Function CompareCompacted(ByVal Column As ApplicationColumn) As Boolean
            If AppUtilities.StripSpaces(Column.Name) = AppUtilities.StripSpaces(m_Name) Then
                Return True
            End If
            Return False
        End Function


    End Class

    Partial Public Class ApplicationTable

        ''' <summary>
        ''' The handler is the CreateImportColumns of the collection the table is named after;
        ''' "Roles" are the setup's roles.
        ''' </summary>
        Friend Function GetCreateColumnsState(ByVal HazopData As Calbezo.Hazop.Data.Hazop) As CreateColumnsState
            Dim State As New CreateColumnsState
            ' Names are trimmed before matching, so they must otherwise equal the strings used
            ' when ApplicationData creates the tables.
            Select Case Me.Name.Trim
                Case "Actions" : State._createColumnsHandler = AddressOf HazopData.Actions.CreateImportColumns
                Case "Causes" : State._createColumnsHandler = AddressOf HazopData.Causes.CreateImportColumns
                Case "Companies" : State._createColumnsHandler = AddressOf HazopData.Companies.CreateImportColumns
                Case "Consequences" : State._createColumnsHandler = AddressOf HazopData.Consequences.CreateImportColumns
                Case "Deviations" : State._createColumnsHandler = AddressOf HazopData.Deviations.CreateImportColumns
                Case "Drawings" : State._createColumnsHandler = AddressOf HazopData.Drawings.CreateImportColumns
                Case "Guide Words" : State._createColumnsHandler = AddressOf HazopData.GuideWords.CreateImportColumns
                Case "Nodes" : State._createColumnsHandler = AddressOf HazopData.Nodes.CreateImportColumns
                Case "Parameters" : State._createColumnsHandler = AddressOf HazopData.Parameters.CreateImportColumns
                Case "Persons" : State._createColumnsHandler = AddressOf HazopData.Persons.CreateImportColumns
                Case "Roles" : State._createColumnsHandler = AddressOf HazopData.Setup.SetupRoles.CreateImportColumns
                Case "Safeguards" : State._createColumnsHandler = AddressOf HazopData.Safeguards.CreateImportColumns
                Case "Sessions" : State._createColumnsHandler = AddressOf HazopData.Sessions.CreateImportColumns
                Case "Tasks" : State._createColumnsHandler = AddressOf HazopData.Tasks.CreateImportColumns
            End Select
            Return State
        End Function

    End Class

End Namespace
