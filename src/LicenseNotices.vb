''' <summary>
''' Supplies translated shutdown notices: a five-minute termination warning, given alone or after a
''' note that the license was returned or modified. Each sentence is translated separately and
''' joined with a space. The two flags start True and are not read here.
''' </summary>
Friend Class LicenseNotices
    Friend Fulllicense As Boolean = True
    Friend Enterprise As Boolean = True

    Friend Shared Function GetTerminationWarning() As String
        Return Translation.TranslateText("Hazop+ will automatically terminate in 5 minutes. Please save your project data now.")
    End Function

    Friend Shared Function GetReturnedMessage() As String
        Return Translation.TranslateText("Your license has been returned.") & " " & Translation.TranslateText("Hazop+ will automatically terminate in 5 minutes. Please save your project data now.")
    End Function

    Friend Shared Function GetModifiedMessage() As String
        Return Translation.TranslateText("Your license has been modified.") & " " & Translation.TranslateText("Hazop+ will automatically terminate in 5 minutes. Please save your project data now.")
    End Function
End Class
