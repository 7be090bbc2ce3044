' Stands in for ProjectLibraryLocalization.MultipleTranslationsTable, the project library's
' translation tables. Load reads every "<baseName>.<language>.txt" in a folder, one
' "text<TAB>translation" pair a line; ST looks a text up for a language and falls back to the text.
Imports System.IO

Namespace Global.ProjectLibraryLocalization

    Public Class MultipleTranslationsTable

        Private ReadOnly m_tables As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)

        Public Sub Load(ByVal directoryName As String, ByVal baseName As String)
            If Not Directory.Exists(directoryName) Then Return
            For Each fileName As String In Directory.GetFiles(directoryName, baseName & ".*.txt")
                Dim language As String = Path.GetFileNameWithoutExtension(fileName).Substring(baseName.Length + 1)
                Dim table As New Dictionary(Of String, String)
                For Each line As String In File.ReadAllLines(fileName)
                    Dim tab As Integer = line.IndexOf(ControlChars.Tab)
                    If tab > 0 Then table(line.Substring(0, tab)) = line.Substring(tab + 1)
                Next
                m_tables(language) = table
            Next
        End Sub

        Public Function ST(ByVal language As String, ByVal text As String) As String
            Dim table As Dictionary(Of String, String) = Nothing
            Dim translated As String = Nothing
            If text IsNot Nothing AndAlso m_tables.TryGetValue(language, table) AndAlso table.TryGetValue(text, translated) Then Return translated
            Return text
        End Function

    End Class

End Namespace
