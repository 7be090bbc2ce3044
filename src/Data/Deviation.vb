' Defines a deviation as a named custom-field record labelled by its name, with constructors for
' setup defaults and for copying while keeping its own ID.
Namespace Data

    Public Class Deviation
        Inherits Data.ObjectBaseCustom

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Source As Deviation)
            Dim lngID As System.Guid = ID
            Copy(Source)
            ID = lngID
        End Sub

        Public Sub New(ByVal Name As String, ByVal CustomFields As SetupCustomFields)
            Me.Name = Name
            SetDefaultValues(CustomFields.GetCustomFields)
        End Sub

        Public Overrides Function Label() As String
            Return Name
        End Function

    End Class
End Namespace
