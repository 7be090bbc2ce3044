' Defines named, described values that belong to a parent through ParentID, a coloured kind of
' those values, and a typed collection of the coloured kind. The collection copies its items into
' new objects through the chain of per-class Copy methods and can filter items by parent. It
' exports each row as report database values whose field order follows the report columns it
' builds.
Imports Calbezo.Reporting

Namespace Data

    Public Class RiskRankingOutputFieldValue
        Inherits Value

        ''' <summary>
        ''' Display colour of this output value; Copy carries it over along with the Value fields.
        ''' </summary>
        Public Color As Color

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Sets the same fields as the three-argument Value constructor, and also Color.
        ''' </summary>
        Public Sub New(ByVal ParentID As Guid, ByVal Name As String, ByVal Description As String, ByVal Color As Color)
            Me.Color = Color
            Me.ParentID = ParentID
            Me.Name = Name
            Me.Description = Description
        End Sub

        ''' <summary>
        ''' Value.Copy runs first for the base fields, ParentID and Description, and then the colour
        ''' is added.
        ''' </summary>
        Public Shadows Sub Copy(ByVal Source As RiskRankingOutputFieldValue)
            MyBase.Copy(Source)
            Me.Color = Source.Color
        End Sub

    End Class

    ''' <summary>
    ''' A named, described item owned by the parent whose ID is ParentID; its label is its Name.
    ''' </summary>
    Public Class Value
        Inherits ObjectBase

        Public ParentID As Guid
        Public Property Description() As String

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal ParentID As Guid, ByVal Name As String, ByVal Description As String)
            MyBase.New()
            Me.ParentID = ParentID
            Me.Name = Name
            Me.Description = Description
        End Sub

        Public Overrides Function Label() As String
            Return Name
        End Function

        ''' <summary>
        ''' Copy is declared Shadows rather than Overrides, so the Copy that runs depends on the
        ''' declared type of the variable it is called through.
        ''' </summary>
        Public Shadows Sub Copy(ByVal Source As Value)
            MyBase.Copy(Source)
            Me.ParentID = Source.ParentID
            Me.Description = Source.Description
        End Sub

    End Class

    Public Class RiskRankingOutputFieldValues
        Inherits ObjectBaseCollection

        Public Sub New()
            MyBase.New()
        End Sub

        Default Public Shadows Property Item(ByVal index As Integer) As RiskRankingOutputFieldValue
            Get
                Return CType(List.Item(index), RiskRankingOutputFieldValue)
            End Get
            Set(ByVal Value As RiskRankingOutputFieldValue)
                List.Item(index) = Value
            End Set
        End Property

        Public Function Add(ByVal Value As RiskRankingOutputFieldValue) As Integer
            Return List.Add(Value)
        End Function

        Public Function IndexOf(ByVal RiskRankingOutputValue As RiskRankingOutputFieldValue) As Integer
            Return List.IndexOf(RiskRankingOutputValue)
        End Function

        Public Sub Insert(ByVal index As Integer, ByVal RiskRankingOutputValue As RiskRankingOutputFieldValue)
            List.Insert(index, RiskRankingOutputValue)
        End Sub

        Public Sub Remove(ByVal RiskRankingOutputValue As RiskRankingOutputFieldValue)
            List.Remove(RiskRankingOutputValue)
        End Sub

        Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal RiskRankingOutputValue As Object)
            MyBase.OnRemove(index, RiskRankingOutputValue)
        End Sub

        Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal RiskRankingOutputValue As Object)
            MyBase.OnInsert(index, RiskRankingOutputValue)
        End Sub

        ''' <summary>
        ''' Clears this collection, then adds a new RiskRankingOutputFieldValue for each source
        ''' item, so the two collections share no item objects.
        ''' </summary>
        Public Sub Copy(ByVal Source As RiskRankingOutputFieldValues)
            Me.DeleteAll(False)
            For Each Item As RiskRankingOutputFieldValue In Source
                Dim NewItem As New RiskRankingOutputFieldValue
                NewItem.Copy(Item)
                Me.Add(NewItem)
            Next
        End Sub

        ''' <summary>
        ''' Adds the same item objects, not copies, whose ParentID equals the given ID; the result
        ''' is empty when none match.
        ''' </summary>
        Public Function GetSubset(ByVal ParentID As Guid) As RiskRankingOutputFieldValues
            Dim SubSet As New RiskRankingOutputFieldValues

            For Each RiskRankingOutputFieldValue As RiskRankingOutputFieldValue In Me
                If RiskRankingOutputFieldValue.ParentID = ParentID Then
                    SubSet.Add(RiskRankingOutputFieldValue)
                End If
            Next

            Return SubSet
        End Function

        ''' <summary>
        ''' Column order here fixes the FieldIndex order in SetDatabaseValue; the ParentID column
        ''' points at the ID column of the output fields table.
        ''' </summary>
        Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As List(Of Reports.Column)
            Me.ReportColumns.Clear()

            Me.ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), Reports.ReportColumnType.Guid, True))
            Me.ReportColumns.Add(New Reports.Column("ParentID", translation.Translate("Parent"), Reports.ReportColumnType.Guid, True, "Risk Ranking Output Fields", "ID"))
            Me.ReportColumns.Add(New Reports.Column("Name", translation.Translate("Name"), Reports.ReportColumnType.Text, False))
            Me.ReportColumns.Add(New Reports.Column("Description", translation.Translate("Description"), Reports.ReportColumnType.Memo, False))

            Return Me.ReportColumns
        End Function

        Public Overrides Sub CreateImportColumns(ByVal Columns As System.Collections.Generic.List(Of Import.ApplicationColumn))
        End Sub

        ''' <summary>
        ''' IDs are returned as their ToString form wrapped in braces, text goes through
        ''' ToDbValueOrNull, and any index past 3 gives an empty string; the other parameters are
        ''' not used here.
        ''' </summary>
        Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Data.Hazop, ByVal SetupCustomFields As Data.SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
            Select Case FieldIndex
                Case 0 '"ID"
                    Return "{" & Me.Item(RowIndex).ID.ToString & "}"

                Case 1 '"ParentID"
                    Return "{" & Me.Item(RowIndex).ParentID.ToString & "}"

                Case 2 '"Name"
                    Return AppUtilities.ToDbValueOrNull(Me.Item(RowIndex).Name)

                Case 3 '"Description"
                    Return AppUtilities.ToDbValueOrNull(Me.Item(RowIndex).Description)

                Case Else
                    Return ""
            End Select

        End Function

    End Class

End Namespace
