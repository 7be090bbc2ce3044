' Holds the links between nodes and deviations of a hazop as a typed collection, and rejects a
' second entry for the same node and deviation pair when one is added or inserted. Update creates
' links for one node or deviation against every deviation or node of ParentHazop. Delete removes
' links by either side, and GetSubset returns them in the order of ParentHazop's lists.
' CreateReportDatabaseColumns and SetDatabaseValue describe and fill the same four report fields
' by position, so their orders must stay aligned.
Namespace Data
Public Class NodeDeviations
    Inherits ObjectBaseCollection

    ''' <summary>
    ''' Chooses which ID of a link Delete, Update and GetSubset match against: the node's or the
    ''' deviation's.
    ''' </summary>
    Public Enum Mode
        ByDeviation
        ByNode
    End Enum

    Public Sub New()

    End Sub

    Default Public Property Item(ByVal index As Integer) As NodeDeviation
        Get
            Return CType(List.Item(index), NodeDeviation)
        End Get
        Set(ByVal Value As NodeDeviation)
            List(index) = Value
        End Set
    End Property

    Public Function Add(ByVal value As NodeDeviation) As Integer
        Return List.Add(value)
    End Function

    Public Overloads Function IndexOf(ByVal value As NodeDeviation) As Integer
        Return List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As NodeDeviation)
        List.Insert(index, value)
    End Sub

    Public Sub Remove(ByVal value As NodeDeviation)
        List.Remove(value)
    End Sub

    Protected Overloads Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
        If ParentHazop IsNot Nothing Then
            Dim str As String = ""
            If str.Trim <> "" Then
                Throw New ApplicationException(str)
            End If
        End If
        MyBase.OnRemove(index, value)
    End Sub

    Protected Overloads Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
        ' The cast fails for anything that is not a NodeDeviation.
        Dim newItem As NodeDeviation = CType(value, NodeDeviation)
        ' The new item is not in the list yet, so it cannot match itself; any match is an earlier
        ' link with the same pair.
        If FindByID(newItem.NodeID, newItem.DeviationID) IsNot Nothing Then
            Throw New ApplicationException("Node/Deviation combination already exists in the Node Deviations collection")
        End If
        MyBase.OnInsert(index, value)
    End Sub

    ''' <summary>
    ''' Clears this collection, then builds a fresh NodeDeviation for each source entry, so later
    ''' edits to the copies do not reach the source objects.
    ''' </summary>
    Public Sub Copy(ByVal Source As NodeDeviations)
        DeleteAll(False)
        For Each sourceItem As NodeDeviation In Source
            Dim copyItem As New NodeDeviation
            copyItem.Copy(sourceItem)
            Add(copyItem)
        Next
    End Sub

    Public Overloads Function FindByID(ByVal NodeID As Guid, ByVal DeviationID As Guid) As NodeDeviation
        ' Linear scan that returns the first entry whose node and deviation IDs both match, or
        ' Nothing when none does.
        For Each candidate As NodeDeviation In Me
            If candidate.DeviationID = DeviationID And candidate.NodeID = NodeID Then
                Return candidate
            End If
        Next
        Return Nothing
    End Function

    Public Sub Delete(ByVal DeleteMode As Mode, ByVal ID As Guid)
        ' Walks from the end so that RemoveAt does not shift items that are still to be checked.
        For i As Integer = Count - 1 To 0 Step -1
            If DeleteMode = Mode.ByNode Then
                If Item(i).NodeID = ID Then
                    RemoveAt(i)
                End If
            Else
                If Item(i).DeviationID = ID Then
                    RemoveAt(i)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' With ByNode, ID is a node and it gets one link per deviation in ParentHazop; otherwise ID is
    ''' a deviation and it gets one link per node. Each Add goes through List, so if a pair already
    ''' exists, OnInsert throws partway through and keeps the links added before it.
    ''' </summary>
    Public Sub [Update](ByVal InsertMode As Mode, ByVal ID As Guid)
        If InsertMode = Mode.ByNode Then
            For Each currentDeviation As Deviation In ParentHazop.Deviations
                Add(New NodeDeviation(ID, currentDeviation.ID))
            Next
        Else
            For Each currentNode As Node In ParentHazop.Nodes
                Add(New NodeDeviation(currentNode.ID, ID))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the same NodeDeviation objects, not copies, ordered by ParentHazop's list rather
    ''' than by this collection. Links whose other side is missing from that list are dropped.
    ''' </summary>
    Public Function GetSubset(ByVal Mode As Mode, ByVal nodeDevID As Guid) As NodeDeviations
        Dim targetId As Guid = nodeDevID
        Dim nodeDeviations0 As New NodeDeviations
        If Mode = Mode.ByNode Then
            ' Example: if the deviations are D1, D2, D3 and node N has links to D3 and D1, the
            ' result is N/D1 then N/D3.
            Dim nodeMatches As Generic.List(Of NodeDeviation) = (From d As NodeDeviation In Me Where d.NodeID = targetId).ToList
            Dim listDeviations As Generic.List(Of Deviation) = (From dev As Deviation In ParentHazop.Deviations).ToList
            For Each currentDeviation As Deviation In listDeviations
                ' SingleOrDefault throws if two links share the pair, so this relies on the
                ' uniqueness that OnInsert keeps.
                Dim match As NodeDeviation = nodeMatches.SingleOrDefault(Function(nd) nd.DeviationID = currentDeviation.ID)
                If match IsNot Nothing Then
                    nodeDeviations0.Add(match)
                End If
            Next
        Else
            Dim deviationMatches As Generic.List(Of NodeDeviation) = (From d As NodeDeviation In Me Where d.DeviationID = targetId).ToList
            Dim listNodes As Generic.List(Of Node) = (From n As Node In ParentHazop.Nodes).ToList
            For Each currentNode As Node In listNodes
                Dim match As NodeDeviation = deviationMatches.SingleOrDefault(Function(nd) nd.NodeID = currentNode.ID)
                If match IsNot Nothing Then
                    nodeDeviations0.Add(match)
                End If
            Next
        End If
        Return nodeDeviations0
    End Function

    ''' <summary>
    ''' The order here (ID, NodeID, DeviationID, Selected) is the FieldIndex order that
    ''' SetDatabaseValue uses.
    ''' </summary>
    Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As Generic.List(Of Reports.Column)
        ReportColumns.Clear()
        ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), Reports.ReportColumnType.Guid, True))
        ReportColumns.Add(New Reports.Column("NodeID", translation.Translate("Node"), Reports.ReportColumnType.Guid, True, "Nodes", "ID"))
        ReportColumns.Add(New Reports.Column("DeviationID", translation.Translate("Deviation"), Reports.ReportColumnType.Guid, True, "Deviations", "ID"))
        ReportColumns.Add(New Reports.Column("Selected", translation.Translate("Selected"), Reports.ReportColumnType.Bool, False))
        Return ReportColumns
    End Function

    Public Overrides Sub CreateImportColumns(ByVal Columns As Generic.List(Of Import.ApplicationColumn))

    End Sub

    ''' <summary>
    ''' Returns field FieldIndex of row RowIndex: the GUIDs wrapped in braces, Selected as a
    ''' Boolean, and an empty string for any other index. The translation, HazopData,
    ''' SetupCustomFields and IncludeInvisibleFields arguments are not read.
    ''' </summary>
    Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
        Select Case FieldIndex
            Case 0
                Return ("{" & Me(RowIndex).ID.ToString & "}")
            Case 1
                Return ("{" & Me(RowIndex).NodeID.ToString & "}")
            Case 2
                Return ("{" & Me(RowIndex).DeviationID.ToString & "}")
            Case 3
                Return Me(RowIndex).Selected
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Counts the links whose Selected flag is set; an empty collection gives 0.
    ''' </summary>
    Public Function Selected() As Integer
        Dim num As Integer = 0
        For Each entry As NodeDeviation In Me
            If entry.Selected Then
                num = (num + 1)
            End If
        Next
        Return num
    End Function
End Class
End Namespace
