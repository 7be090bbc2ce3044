''' <summary>
''' Wraps one Level value. Level is a four-step scale from None to High, and Toggle is Off or On,
''' numbered in order.
''' </summary>
Friend Class LevelHolder

    Friend IsCauseAndEffects As LevelHolder.Level

    Sub New(ByVal IsCauseAndConsequences As LevelHolder.Level)
        Me.IsCauseAndEffects = IsCauseAndConsequences
    End Sub


#Region "Enums"
    Friend Enum Level
        None = 0
        Low = 1
        Medium = 2
        High = 3
    End Enum
    Friend Enum Toggle
        Off = 0
        [On] = 1
    End Enum

#End Region

End Class
