' Creates a grid column whose cells are CollectionEditorCell. All its cells share one
' ProjectCollection for name lookup and item creation. The column also passes new actions on
' through CollectionItemAdded.
Imports Calbezo.Hazop.Data

Public Class CollectionEditorColumn
    Inherits DataGridViewColumn

    Public Event CollectionItemAdded(ByVal Sender As Object, ByVal Data As Object)
    ''' <summary>
    ''' Each cell reads this field when it formats, parses or begins an edit.
    ''' </summary>
    Public ProjectCollection As ObjectBaseCollection

    Public Sub New()
        MyBase.New(New CollectionEditorCell)
    End Sub
    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(value As DataGridViewCell)
            ' Nothing is accepted. Any other template must be a CollectionEditorCell or derive
            ' from it, or an InvalidCastException is thrown.
            If (Not (value Is Nothing)) AndAlso Not _
       GetType(CollectionEditorCell).IsAssignableFrom(value.GetType()) Then
                Throw New InvalidCastException("Must be a Collection Editor Cell")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property

    Public Sub RaiseCollectionItemAdded(ByVal Data As Object)

        RaiseEvent CollectionItemAdded(Me, Data)

    End Sub

End Class
