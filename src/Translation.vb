' Looks up translated UI strings either through the reporting service or through a shared
' translations table loaded from the application directory. Instances hold a language code that
' defaults to "en-US".
Imports ProjectLibraryLocalization

Public Class Translation
    Private m_defaultLanguage As String
    Private Shared m_translationsTable As MultipleTranslationsTable = Nothing

    Friend Sub New()
        m_defaultLanguage = "en-US"
    End Sub

    Friend Sub New(ByVal defaultLanguage As String)
        m_defaultLanguage = defaultLanguage
    End Sub

    ''' <summary>
    ''' Falls back to the reporting service until LoadTranslations has filled the shared table.
    ''' </summary>
    Friend Function Translate(stringToTranslate As String) As String
        If m_translationsTable Is Nothing Then
            Return Calbezo.Reporting.Service.ST(stringToTranslate)
        Else
            Return m_translationsTable.ST(m_defaultLanguage, stringToTranslate)
        End If
    End Function

    ''' <summary>
    ''' Always uses the reporting service, ignoring any loaded table and language.
    ''' </summary>
    Friend Shared Function TranslateText(stringToTranslate As String) As String
        Return Calbezo.Reporting.Service.ST(stringToTranslate)
    End Function

    Friend Shared Function CreateDefault() As Translation
        Dim trans As New Translation()
        Return trans
    End Function

    ''' <summary>
    ''' Loads only once, since all instances share the table.
    ''' </summary>
    Friend Sub LoadTranslations()
        If m_translationsTable Is Nothing Then
            m_translationsTable = New MultipleTranslationsTable()
            m_translationsTable.Load(AppDomain.CurrentDomain.BaseDirectory, "language_haz")
        End If
    End Sub

End Class
