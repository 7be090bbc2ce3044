' A named cause that carries custom field values through its base class; it can be built empty, by
' name, as a copy of another cause, or by name with custom field defaults applied.
Namespace Data

    Public Class Cause
        Inherits ObjectBaseCustom


#Region "Public Constructors"

        Public Sub New()

        End Sub

        Public Sub New(ByVal name As String)

            Me.Name = name

        End Sub

        Public Sub New(ByVal Source As Cause)

            ' Keeps the ID this instance holds before Copy and restores it afterwards, so the copy
            ' ends with that ID rather than one Copy assigns.
            Dim ID As Guid = Me.ID
            Copy(Source)
            Me.ID = ID

        End Sub

        Public Sub New(ByVal Name As String, ByVal CustomFields As SetupCustomFields)

            Me.Name = Name
            SetDefaultValues(CustomFields.GetCustomFields)

        End Sub

#End Region

#Region "Public Overrides Methods"

        Public Overrides Function Label() As String

            Return Name

        End Function

#End Region

    End Class

End Namespace
