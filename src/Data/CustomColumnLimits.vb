Namespace Data

    ''' <summary>
    ''' Number of custom field slots each record type has (cf. AppUtilities.DefaultCount).
    ''' </summary>
    Friend NotInheritable Class CustomColumnLimits
        Friend Const MaxCustomFields As Integer = 20
        Friend Const NumberOfCustomFields As Integer = 20
        Friend Const CustomFieldsPerRecord As Integer = 20
    End Class

End Namespace
