Namespace Data

    ''' <summary>
    ''' Kind of value a custom field holds. Stored in the study XML by name.
    ''' </summary>
    Public Enum CustomFieldType
        SingleLineText
        MultiLineText
        DropdownList
        DateTime
        FloatNumber
        IntegerNumber
        Personnel
        RiskRankingInput
        RiskRankingOutput
    End Enum

End Namespace
