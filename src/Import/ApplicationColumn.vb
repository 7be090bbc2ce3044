' Extends Column with a constructor that also sets Key, which both base constructors always leave
' False.
Namespace Import

    Public Class ApplicationColumn
        Inherits Column

        Public Sub New(ByVal Name As String, ByVal Type As ImportColumnType)
            MyBase.New(Name, Type)
        End Sub

        Public Sub New(ByVal Name As String, ByVal Type As ImportColumnType, ByVal Key As Boolean)
            MyBase.New(Name, Type)
            Me.Key = Key
        End Sub

    End Class

End Namespace
