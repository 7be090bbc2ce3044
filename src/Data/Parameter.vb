' Holds a named parameter with custom fields, made empty, copied from another parameter, or named
' with custom-field defaults.
Namespace Data
Public Class Parameter
    Inherits ObjectBaseCustom

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Source As Parameter)
        Dim Id As Guid
        ' Keeps this instance's own ID, so the copy takes Source's fields but not its identity.
        Id = Me.ID
        Me.Copy(Source)
        Me.ID = Id
    End Sub

    Public Sub New(ByVal Name As String, ByVal CustomFields As SetupCustomFields)
        Me.Name = Name
        Me.SetDefaultValues(CustomFields.GetCustomFields())
    End Sub

    Public Overrides Function Label() As String
        Return Name
    End Function

End Class
End Namespace
