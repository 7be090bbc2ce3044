' Stands in for ProjectLibraryLocalization.MultipleTranslationsTable (the vendor's translation
' table library): reads "<baseName>.<language>.txt" files of "text<TAB>translation" lines.
Imports System.IO

Namespace ProjectLibraryLocalization

    Public Class MultipleTranslationsTable
        Private ReadOnly _tables As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)

        Public Sub Load(ByVal directory As String, ByVal baseName As String)
            If Not IO.Directory.Exists(directory) Then Return
            For Each path As String In IO.Directory.GetFiles(directory, baseName & ".*.txt")
                Dim language As String = IO.Path.GetFileNameWithoutExtension(path).Substring(baseName.Length + 1)
                Dim table As New Dictionary(Of String, String)
                For Each line As String In File.ReadAllLines(path)
                    Dim tab As Integer = line.IndexOf(ControlChars.Tab)
                    If tab > 0 Then table(line.Substring(0, tab)) = line.Substring(tab + 1)
                Next
                _tables(language) = table
            Next
        End Sub

        ''' <summary>The text in the given language, or the text itself where no translation is loaded.</summary>
        Public Function ST(ByVal language As String, ByVal text As String) As String
            Dim table As Dictionary(Of String, String) = Nothing
            Dim result As String = Nothing
            If text IsNot Nothing AndAlso _tables.TryGetValue(language, table) AndAlso table.TryGetValue(text, result) Then Return result
            Return text
        End Function
    End Class

End Namespace
