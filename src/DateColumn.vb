''' <summary>
''' Column whose cell template must be a DateCell.
''' </summary>
Public Class DateColumn
    Inherits DataGridViewColumn
    Public Sub New()
        MyBase.New(New DateCell)
    End Sub
    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(value As DataGridViewCell)
            ' Nothing is accepted. Any other template passes only if DateCell is assignable
            ' from its type, or InvalidCastException is thrown.
            If (Not (value Is Nothing)) AndAlso Not _
       GetType(DateCell).IsAssignableFrom(value.GetType()) Then
                Throw New InvalidCastException("Must be a DateCell")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property
End Class
