' Defines a deviation detail: a named custom-field record labelled by its name.
Namespace Data

    Public Class DeviationDetail
        Inherits Data.ObjectBaseCustom

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal name As String)
            Me.Name = name
            ' Gives the new detail a fresh Guid as its ID.
            ID = System.Guid.NewGuid
        End Sub

        Public Sub New(ByVal Source As DeviationDetail)
            Dim lngID As System.Guid = ID
            Copy(Source)
            ID = lngID
        End Sub

        Public Sub New(ByVal Name As String, ByVal CustomFields As SetupCustomFields)
            ' Runs the parameterless constructor first, then sets the name and the setup's
            ' custom-field defaults.
            MyClass.New()
            Me.Name = Name
            SetDefaultValues(CustomFields.GetCustomFields)
        End Sub

        Public Overrides Function Label() As String
            Return Name
        End Function

    End Class

End Namespace
