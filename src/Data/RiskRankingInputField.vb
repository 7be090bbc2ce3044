Namespace Data

    ''' <summary>
    ''' Parameterless constructor of RiskRankingInputField (the XML reader needs it). Like an
    ''' output field, a new input field is no custom field (index -1).
    ''' </summary>
    Partial Public Class RiskRankingInputField

        Public Sub New()
            MyBase.New()
            CustomFieldIndex = -1
        End Sub

    End Class

End Namespace
