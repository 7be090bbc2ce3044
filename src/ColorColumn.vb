''' <summary>
''' Column whose cell template must be a ColorCell.
''' </summary>
Public Class ColorColumn
    Inherits DataGridViewColumn
    Public Sub New()
        MyBase.New(New ColorCell)
    End Sub
    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(value As DataGridViewCell)
            ' Nothing is accepted. Any other template passes only if it is a ColorCell or derives
            ' from it, or InvalidCastException is thrown.
            If (Not (value Is Nothing)) AndAlso Not _
       GetType(ColorCell).IsAssignableFrom(value.GetType()) Then
                Throw New InvalidCastException("Must be a Color Cell")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property
End Class
