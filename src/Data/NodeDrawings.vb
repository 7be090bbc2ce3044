' Holds the node-to-drawing links of a hazop and rejects a second entry for the same node and
' drawing pair when one is added or inserted. Delete and GetSubset select links by either the node
' or the drawing side. GetDrawingIDs lists the distinct drawings that are referenced.
' BuildDrawingSummary joins ParentHazop's drawings to the links into a readable list for one node.
' The report columns and SetDatabaseValue share a three-field positional order.
Namespace Data
Public Class NodeDrawings
    Inherits ObjectBaseCollection

    Public Enum Mode
        ByDrawing
        ByNode
    End Enum

    Public Sub New()

    End Sub

    Default Public Property Item(ByVal index As Integer) As NodeDrawing
        Get
            Return CType(List.Item(index), NodeDrawing)
        End Get
        Set(ByVal Value As NodeDrawing)
            List(index) = Value
        End Set
    End Property

    Public Function Add(ByVal value As NodeDrawing) As Integer
        Return List.Add(value)
    End Function

    Public Overloads Function IndexOf(ByVal value As NodeDrawing) As Integer
        Return List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As NodeDrawing)
        List.Insert(index, value)
    End Sub

    Public Sub Remove(ByVal value As NodeDrawing)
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
        Dim newItem As NodeDrawing = CType(value, NodeDrawing)
        ' The incoming item is not in the list yet, so a match means an existing link has the same
        ' pair.
        If FindByID(newItem.NodeID, newItem.DrawingID) IsNot Nothing Then
            Throw New ApplicationException("Node/drawing combination already exists in the Node Drawings collection")
        End If
        MyBase.OnInsert(index, value)
    End Sub

    Public Sub Copy(ByVal Source As NodeDrawings)
        ' Rebuilds this collection from new NodeDrawing copies of each source entry.
        DeleteAll(False)
        For Each sourceItem As NodeDrawing In Source
            Dim copyItem As New NodeDrawing
            copyItem.Copy(sourceItem)
            Add(copyItem)
        Next
    End Sub

    Public Overloads Function FindByID(ByVal NodeID As Guid, ByVal DrawingID As Guid) As NodeDrawing
        For Each candidate As NodeDrawing In Me
            If candidate.DrawingID = DrawingID And candidate.NodeID = NodeID Then
                Return candidate
            End If
        Next
        Return Nothing
    End Function

    Public Sub Delete(ByVal DeleteMode As Mode, ByVal ID As Guid)
        ' Iterates backwards so that removals do not skip the next element.
        For i As Integer = Count - 1 To 0 Step -1
            If DeleteMode = Mode.ByNode Then
                If Item(i).NodeID = ID Then
                    RemoveAt(i)
                End If
            Else
                If Item(i).DrawingID = ID Then
                    RemoveAt(i)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Unlike the deviations version, this keeps the collection's own order and returns the same
    ''' objects. Any mode other than ByNode filters by drawing.
    ''' </summary>
    Public Function GetSubset(ByVal Mode As Mode, ByVal ID As Guid) As NodeDrawings
        Dim nodeDrawings0 As New NodeDrawings
        For Each entry As NodeDrawing In Me
            If Mode <> Mode.ByNode Then
                If entry.DrawingID = ID Then
                    nodeDrawings0.Add(entry)
                End If
            ElseIf entry.NodeID = ID Then
                nodeDrawings0.Add(entry)
            End If
        Next
        Return nodeDrawings0
    End Function

    ''' <summary>
    ''' Gives the distinct drawing IDs in first-seen order. Each IndexOf is a linear search, so the
    ''' cost grows with the square of the count.
    ''' </summary>
    Public Function GetDrawingIDs() As Generic.List(Of Guid)
        Dim guids As New Generic.List(Of Guid)
        For Each entry As NodeDrawing In Me
            If guids.IndexOf(entry.DrawingID) = -1 Then
                guids.Add(entry.DrawingID)
            End If
        Next
        Return guids
    End Function

    ''' <summary>
    ''' The column order (ID, NodeID, DrawingID) matches the FieldIndex cases in SetDatabaseValue.
    ''' </summary>
    Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As Generic.List(Of Reports.Column)
        ReportColumns.Clear()
        ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), Reports.ReportColumnType.Guid, True))
        ReportColumns.Add(New Reports.Column("NodeID", translation.Translate("Node"), Reports.ReportColumnType.Guid, True, "Nodes", "ID"))
        ReportColumns.Add(New Reports.Column("DrawingID", translation.Translate("Drawing"), Reports.ReportColumnType.Guid, True, "Drawings", "ID"))
        Return ReportColumns
    End Function

    Public Overrides Sub CreateImportColumns(ByVal Columns As Generic.List(Of Import.ApplicationColumn))

    End Sub

    ''' <summary>
    ''' Each GUID is returned wrapped in braces; any index above 2 returns an empty string. The
    ''' other parameters are not read.
    ''' </summary>
    Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
        Select Case FieldIndex
            Case 0
                Return ("{" & Me(RowIndex).ID.ToString & "}")
            Case 1
                Return ("{" & Me(RowIndex).NodeID.ToString & "}")
            Case 2
                Return ("{" & Me(RowIndex).DrawingID.ToString & "}")
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Joins ParentHazop.Drawings to this node's links and builds, in drawing-list order, text such
    ''' as "A Rev. 2, B Rev. 0" with a translated "Rev." label. A drawing that has no matching link
    ''' is left out, and a node with no links gives an empty string.
    ''' </summary>
    Friend Function BuildDrawingSummary(ByVal translator As Translation, ByVal nodeID As Guid) As String
        Dim [string] As String = String.Empty
        Dim drawings = From d As Drawing In ParentHazop.Drawings
                       Join nd As NodeDrawing In Me On d.ID Equals nd.DrawingID
                       Where nd.NodeID = nodeID
                       Select New With {Key .DrawingID = d.ID, Key .Name = d.Name, Key .RevisionNumber = d.RevisionNumber}
        For Each entry In drawings
            [string] = [string] & entry.Name & " " & translator.Translate("Rev.") & " " & entry.RevisionNumber.ToString
            ' The comma is left off only after the final entry. drawings.Last runs the query again
            ' on every pass, and this test works because a node links to each drawing at most
            ' once.
            If entry.DrawingID <> drawings.Last.DrawingID Then
                [string] = [string] & ", "
            End If
        Next
        Return [string]
    End Function

End Class
End Namespace
