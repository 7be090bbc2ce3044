Imports Calbezo.Hazop.Data

''' <summary>
''' Column whose cells resolve Guids to names through ProjectCollection.
''' </summary>
Public Class GuidColumn
    Inherits DataGridViewColumn
    ''' <summary>
    ''' Must be set before its cells format or parse values.
    ''' </summary>
    Public Property ProjectCollection As ObjectBaseCollection
    Public Sub New()
        MyBase.New(New GuidCell)
    End Sub
    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(value As DataGridViewCell)
            ' Nothing is accepted. Any other template passes only if it is a GuidCell or derives
            ' from it.
            If (Not (value Is Nothing)) AndAlso Not _
       GetType(GuidCell).IsAssignableFrom(value.GetType()) Then
                Throw New InvalidCastException("Must be a Guid Cell")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property
End Class
