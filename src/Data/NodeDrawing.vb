' Records that one drawing belongs to one node by pairing their two IDs. Both IDs start as
' Guid.Empty until set through the second constructor or the properties. Copy takes the base state
' from ObjectBaseSimple and then both IDs.
Namespace Data
Public Class NodeDrawing
    Inherits ObjectBaseSimple

    Private _drawingId As Guid
    Private _nodeId As Guid

    Public Property DrawingID() As Guid
        Get
            Return _drawingId
        End Get
        Set(ByVal Value As Guid)
            _drawingId = Value
        End Set
    End Property

    Public Property NodeID() As Guid
        Get
            Return _nodeId
        End Get
        Set(ByVal Value As Guid)
            _nodeId = Value
        End Set
    End Property

    Public Overrides Function Label() As String
        Return ""
    End Function

    Public Sub New()
        DrawingID = Guid.Empty
        NodeID = Guid.Empty
    End Sub

    Public Sub New(ByVal NodeID As Guid, ByVal DrawingID As Guid)
        ' Chains to the parameterless constructor first, so the empty defaults are set before the
        ' given IDs overwrite them.
        Me.New()
        Me.NodeID = NodeID
        Me.DrawingID = DrawingID
    End Sub

    Public Overloads Sub Copy(ByVal Source As NodeDrawing)
        ' The base copy runs first, then the two link IDs are copied.
        MyBase.Copy(Source)
        NodeID = Source.NodeID
        DrawingID = Source.DrawingID
    End Sub

End Class
End Namespace
