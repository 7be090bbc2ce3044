' Describes one import column: its name and ImportColumnType, whether it is a custom field along
' with that field, and whether it is a key. The enum's table maps each type to its storage in each
' source format. TypeName turns the type into a translated label for display.
Imports Calbezo.Hazop.Data

Namespace Import

    Public Class Column

        Public Enum ImportColumnType

            ' Access (mdb)      Word        Excell          Access (accdb)
            ' --------------------------------------------------------------------------------------------------
            Text        ' TEXT(250)                       Short Text (255 characters)
            Memo        ' MEMO
            Int         '           INTEGER / FLOAT   INTEGER/FLOAT      Number (Integer)
            Float       '           FLOAT             FLOAT              Number (double)
            DateTime    '           DATE              DATE/TIME          Date
            Bool        ' BIT                                           Boolean
        End Enum

        ''' <summary>
        ''' Set once by a constructor. The source readers fill it from the detected or reported
        ''' type.
        ''' </summary>
        Public Type As ImportColumnType        ' Access Data Type
        Public Name As String

        Public Custom As Boolean
        Public CustomField As CustomField
        Public Key As Boolean

        ''' <summary>
        ''' Plain, non-custom, non-key column. ApplicationColumn sets Key after calling this.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal Type As ImportColumnType)
            Me.Name = Name
            Me.Type = Type
            Me.Custom = False
            Me.CustomField = Nothing
            Me.Key = False
        End Sub


        Public Sub New(ByVal Name As String, ByVal Type As ImportColumnType, ByVal Custom As Boolean, ByVal CustomField As CustomField)
            Me.Name = Name
            Me.Type = Type
            Me.Custom = Custom
            Me.CustomField = CustomField
            Me.Key = False
        End Sub

        ''' <summary>
        ''' Every enum member has a label; a value outside the enum returns an empty string.
        ''' </summary>
        Public Function TypeName() As String
            Select Case Me.Type
                Case Column.ImportColumnType.Bool
                    Return Translation.TranslateText("Boolean")
                Case Column.ImportColumnType.DateTime
                    Return Translation.TranslateText("Date and time")
                Case Column.ImportColumnType.Float
                    Return Translation.TranslateText("Floating point")
                Case Column.ImportColumnType.Int
                    Return Translation.TranslateText("Integer")
                Case Column.ImportColumnType.Memo
                    Return Translation.TranslateText("Large text")
                Case Column.ImportColumnType.Text
                    Return Translation.TranslateText("Text (254 characters)")
            End Select

            Return ""
        End Function

    End Class

End Namespace
