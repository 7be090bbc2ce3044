' Records that a parameter applies to a node, with a Selected flag that starts as True. The IDs
' start as Guid.Empty until the pairing constructor or the properties set them. Copy carries
' across the base state, both IDs and the flag.
Namespace Data
Public Class NodeParameter
    Inherits ObjectBaseSimple

    Private _parameterId As Guid
    Private _nodeId As Guid
    Private _selected As Boolean

    Public Property Selected() As Boolean
        Get
            Return _selected
        End Get
        Set(ByVal Value As Boolean)
            _selected = Value
        End Set
    End Property

    Public Property ParameterID() As Guid
        Get
            Return _parameterId
        End Get
        Set(ByVal Value As Guid)
            _parameterId = Value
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
        ParameterID = Guid.Empty
        NodeID = Guid.Empty
        ' New links count as selected unless this flag is cleared later.
        Selected = True
    End Sub

    Public Sub New(ByVal NodeID As Guid, ByVal ParameterID As Guid)
        ' Runs the default constructor first, so Selected is True and only the IDs are replaced.
        Me.New()
        Me.NodeID = NodeID
        Me.ParameterID = ParameterID
    End Sub

    Public Overloads Sub Copy(ByVal Source As NodeParameter)
        MyBase.Copy(Source)
        NodeID = Source.NodeID
        ParameterID = Source.ParameterID
        Selected = Source.Selected
    End Sub

End Class
End Namespace
