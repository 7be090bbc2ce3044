' Stands in for the Sentry Spelling Checker Engine (SSCE, a Windows DLL called through SpellInterop).
' A replacement that really checks: words are looked up in the plain word lists (one word a line;
' "word<TAB>replacement" marks a change pair) that the caller opens, and the correction dialog offers
' the closest listed words.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Partial Public Class SpellInterop

    ''' <summary>
    ''' Sessions and blocks live in shared dictionaries under Short ids drawn from one counter, so
    ''' session and block ids come out distinct. SSCE_CheckBlock passes a block's text and cursor,
    ''' with the session's lexicons, to FindProblem and moves the cursor past each reported word.
    ''' SSCE_CheckBlockDlg uses no session: it rebuilds its lexicons from the main and user path and
    ''' file settings and hands the dialog the last user list. Suggest ranks listed words by an edit
    ''' distance in which swapping two neighbouring letters counts as one edit.
    ''' </summary>
    <Flags()> Public Enum CheckBlockResult As Short
        OK_RSLT = 0
        MISSPELLED_WORD_RSLT = 1
        AUTO_CHANGE_WORD_RSLT = 2
        UNCAPPED_WORD_RSLT = 8
        END_OF_BLOCK_RSLT = 64
        DOUBLED_WORD_RSLT = 128
    End Enum

    Public Enum FunctionResult As Integer
        OK_RSLT = 0
        BAD_SESSION_ID_ERR = -2
        FILE_NOT_FOUND_ERR = -4
        BAD_BLOCK_ID_ERR = -14
        CANCEL_ERR = -15
        BUFFER_TOO_SMALL_ERR = -8
    End Enum

    Friend Class Lexicon
        Public ReadOnly Words As New HashSet(Of String)(StringComparer.Ordinal)
        Public ReadOnly Changes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Public ReadOnly Path As String

        Public Sub New(ByVal path As String)
            Me.Path = path
            For Each line As String In File.ReadAllLines(path)
                Dim parts() As String = line.Split(ControlChars.Tab)
                Dim word As String = parts(0).Trim()
                If word = "" OrElse word.StartsWith("#") Then Continue For
                If parts.Length > 1 AndAlso parts(1).Trim() <> "" Then Changes(word) = parts(1).Trim() Else Words.Add(word)
            Next
        End Sub

        Public Sub Add(ByVal word As String)
            If Words.Add(word) Then File.AppendAllText(Path, word & Environment.NewLine)
        End Sub
    End Class

    Private Class Block
        Public Text As String
        Public Cursor As Integer
    End Class

    Private Class Session
        Public ReadOnly Lexicons As New List(Of Lexicon)
        Public ReadOnly Blocks As New Dictionary(Of Short, Block)
    End Class

    Private Shared ReadOnly Sessions As New Dictionary(Of Short, Session)
    Private Shared _nextId As Short = 1
    Private Shared _mainLexPath As String = ""
    Private Shared _mainLexFiles As String = ""
    Private Shared _userLexPath As String = ""
    Private Shared _userLexFiles As String = ""
    Private Shared _helpFile As String = ""
    Private Shared _debugFile As String = ""
    Friend Shared ReadOnly IgnoreAll As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Friend Shared IgnoreAllCaps As Boolean = True
    Friend Shared IgnoreWithDigits As Boolean = True
    Friend Shared ReportDoubled As Boolean = True

    Private Shared ReadOnly WordPattern As New Regex("[\p{L}\p{N}]+(?:['’][\p{L}]+)*")

    Private Shared Function NextId() As Short
        _nextId = CShort(_nextId + 1)
        Return _nextId
    End Function

    Public Shared Sub SSCE_SetKey(ByVal key As Integer)
    End Sub

    Public Shared Function SSCE_OpenSession() As Short
        Dim id As Short = NextId()
        Sessions(id) = New Session
        Return id
    End Function

    Public Shared Function SSCE_CloseSession(ByVal session As Short) As Short
        Return If(Sessions.Remove(session), 0S, CShort(FunctionResult.BAD_SESSION_ID_ERR))
    End Function

    ''' <summary>Opens a word list into the session; returns its id, or a negative error.</summary>
    Public Shared Function SSCE_OpenLex(ByVal session As Short, ByVal path As String, ByVal memBudget As Integer) As Short
        If Not Sessions.ContainsKey(session) Then Return FunctionResult.BAD_SESSION_ID_ERR
        If Not File.Exists(path) Then Return FunctionResult.FILE_NOT_FOUND_ERR
        Sessions(session).Lexicons.Add(New Lexicon(path))
        Return CShort(Sessions(session).Lexicons.Count - 1)
    End Function

    Public Shared Function SSCE_SetMainLexPath(ByVal path As String) As Short
        _mainLexPath = path
        Return 0
    End Function

    Public Shared Function SSCE_GetMainLexPath(ByRef path As String, ByVal size As Integer) As Short
        If _mainLexPath.Length >= size Then Return FunctionResult.BUFFER_TOO_SMALL_ERR
        path = _mainLexPath & ControlChars.NullChar
        Return 0
    End Function

    Public Shared Function SSCE_SetMainLexFiles(ByVal files As String) As Short
        _mainLexFiles = files
        Return 0
    End Function

    Public Shared Function SSCE_SetUserLexPath(ByVal path As String) As Short
        _userLexPath = path
        LoadOptions()
        Return 0
    End Function

    Public Shared Function SSCE_SetUserLexFiles(ByVal files As String) As Short
        _userLexFiles = files
        Return 0
    End Function

    Public Shared Function SSCE_SetHelpFile(ByVal path As String) As Short
        _helpFile = path
        Return 0
    End Function

    Public Shared Function SSCE_SetDebugFile(ByVal path As String) As Short
        _debugFile = path
        Return 0
    End Function

    Public Shared Function SSCE_OpenBlock(ByVal session As Short, ByVal text As String, ByVal length As Integer, ByVal size As Integer, ByVal copyBlock As Short) As Short
        If Not Sessions.ContainsKey(session) Then Return FunctionResult.BAD_SESSION_ID_ERR
        Dim id As Short = NextId()
        Sessions(session).Blocks(id) = New Block With {.Text = If(text, "").Substring(0, Math.Min(length, If(text, "").Length))}
        Return id
    End Function

    Public Shared Function SSCE_CloseBlock(ByVal session As Short, ByVal block As Short) As Short
        If Not Sessions.ContainsKey(session) OrElse Not Sessions(session).Blocks.Remove(block) Then Return FunctionResult.BAD_BLOCK_ID_ERR
        Return 0
    End Function

    ''' <summary>Checks the block from its cursor and reports the first problem word (word, and the
    ''' change-to word when one is known), leaving the cursor after it.</summary>
    Public Shared Function SSCE_CheckBlock(ByVal session As Short, ByVal blockId As Short, ByRef word As String, ByVal wordSize As Integer, ByRef otherWord As String, ByVal otherWordSize As Integer) As Short
        If Not Sessions.ContainsKey(session) Then Return FunctionResult.BAD_SESSION_ID_ERR
        If Not Sessions(session).Blocks.ContainsKey(blockId) Then Return FunctionResult.BAD_BLOCK_ID_ERR
        Dim blk As Block = Sessions(session).Blocks(blockId)
        Dim problem As Problem = FindProblem(Sessions(session).Lexicons, blk.Text, blk.Cursor)
        If problem Is Nothing Then
            blk.Cursor = blk.Text.Length
            Return CheckBlockResult.END_OF_BLOCK_RSLT
        End If
        blk.Cursor = problem.Index + problem.Word.Length
        word = Left(problem.Word, wordSize - 1) & ControlChars.NullChar
        otherWord = Left(problem.ChangeTo, otherWordSize - 1) & ControlChars.NullChar
        If _debugFile <> "" Then File.AppendAllText(_debugFile, problem.Result.ToString & ": " & problem.Word & Environment.NewLine)
        Return problem.Result
    End Function

    ''' <summary>Runs the correction dialog over the block (text of length in a buffer of size).
    ''' Writes the corrected text, null-terminated, back into block and returns its length, or
    ''' CANCEL_ERR when the user cancels.</summary>
    Public Shared Function SSCE_CheckBlockDlg(ByVal parentHwnd As Integer, ByRef block As String, ByVal length As Integer, ByVal size As Integer, ByVal showContext As Short) As Integer
        Dim lexicons As List(Of Lexicon) = DefaultLexicons()
        Using dlg As New FormCheckSpelling(lexicons, block.Substring(0, length), UserLexicon(lexicons))
            If dlg.ShowDialog(Control.FromHandle(New IntPtr(parentHwnd))) <> DialogResult.OK Then Return FunctionResult.CANCEL_ERR
            If dlg.Result.Length >= size Then Return FunctionResult.BUFFER_TOO_SMALL_ERR
            block = dlg.Result & ControlChars.NullChar & New String(" "c, size - dlg.Result.Length - 1)
            Return dlg.Result.Length
        End Using
    End Function

    Public Shared Function SSCE_OptionsDlg(ByVal parentHwnd As Integer) As Short
        Using dlg As New FormSpellingOptions
            dlg.ShowDialog(Control.FromHandle(New IntPtr(parentHwnd)))
        End Using
        Return 0
    End Function

    ''' <summary>The main then the user word lists named by SetMainLex*/SetUserLex*.</summary>
    Private Shared Function DefaultLexicons() As List(Of Lexicon)
        Dim result As New List(Of Lexicon)
        For Each pair In {({_mainLexPath, _mainLexFiles}), ({_userLexPath, _userLexFiles})}
            For Each name As String In pair(1).Split(","c)
                Dim path As String = System.IO.Path.Combine(pair(0), name.Trim())
                If name.Trim() <> "" AndAlso File.Exists(path) Then result.Add(New Lexicon(path))
            Next
        Next
        Return result
    End Function

    ''' <summary>Words are added to the last user list named (the user's own dictionary).</summary>
    Private Shared Function UserLexicon(ByVal lexicons As List(Of Lexicon)) As Lexicon
        Dim names() As String = _userLexFiles.Split(","c)
        Dim path As String = System.IO.Path.Combine(_userLexPath, names(names.Length - 1).Trim())
        Return lexicons.LastOrDefault(Function(l) String.Equals(l.Path, path, StringComparison.OrdinalIgnoreCase))
    End Function

    Friend Class Problem
        Public Index As Integer
        Public Word As String
        Public ChangeTo As String = ""
        Public Result As CheckBlockResult
    End Class

    Friend Shared Function IsKnown(ByVal lexicons As List(Of Lexicon), ByVal word As String) As Boolean
        If IgnoreAll.Contains(word) Then Return True
        If IgnoreWithDigits AndAlso word.Any(AddressOf Char.IsDigit) Then Return True
        If IgnoreAllCaps AndAlso word.Length > 1 AndAlso word = word.ToUpper() Then Return True
        Dim lower As String = word.ToLower()
        Dim capped As String = Char.ToUpper(word(0)) & word.Substring(1).ToLower()
        For Each lex As Lexicon In lexicons
            ' A listed lower-case word may be written capitalised or in capitals; a listed proper noun
            ' must keep its capital.
            If lex.Words.Contains(word) OrElse lex.Words.Contains(lower) OrElse (word = word.ToUpper() AndAlso lex.Words.Contains(capped)) Then Return True
        Next
        Return False
    End Function

    ''' <summary>The first word from start that is not listed, is listed as a change, or repeats the word before it.</summary>
    Friend Shared Function FindProblem(ByVal lexicons As List(Of Lexicon), ByVal text As String, ByVal start As Integer) As Problem
        Dim previous As String = Nothing
        Dim m As Match = WordPattern.Match(text, start)
        While m.Success
            Dim word As String = m.Value
            For Each lex As Lexicon In lexicons
                If lex.Changes.ContainsKey(word) Then Return New Problem With {.Index = m.Index, .Word = word, .ChangeTo = lex.Changes(word), .Result = CheckBlockResult.MISSPELLED_WORD_RSLT}
            Next
            If Not IsKnown(lexicons, word) Then Return New Problem With {.Index = m.Index, .Word = word, .Result = CheckBlockResult.MISSPELLED_WORD_RSLT}
            If ReportDoubled AndAlso previous IsNot Nothing AndAlso String.Equals(previous, word, StringComparison.OrdinalIgnoreCase) _
                AndAlso text.Substring(start, m.Index - start).Trim() = "" Then
                Return New Problem With {.Index = m.Index, .Word = word, .Result = CheckBlockResult.DOUBLED_WORD_RSLT}
            End If
            previous = word
            start = m.Index + m.Length
            m = m.NextMatch()
        End While
        Return Nothing
    End Function

    ''' <summary>Listed words at most two edits (insert, delete, change, swap) away, nearest first.</summary>
    Friend Shared Function Suggest(ByVal lexicons As List(Of Lexicon), ByVal word As String) As List(Of String)
        Dim lower As String = word.ToLower()
        Dim found As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        For Each lex As Lexicon In lexicons
            For Each candidate As String In lex.Words
                If Math.Abs(candidate.Length - word.Length) > 2 OrElse found.ContainsKey(candidate) Then Continue For
                Dim d As Integer = Distance(lower, candidate.ToLower())
                If d <= 2 Then found(candidate) = d
            Next
        Next
        Dim result As List(Of String) = found.OrderBy(Function(p) p.Value).ThenBy(Function(p) p.Key).Take(8).Select(Function(p) p.Key).ToList()
        ' The suggestion keeps the capitals of the word it replaces.
        If Char.IsUpper(word(0)) Then result = result.Select(Function(s) If(word = word.ToUpper() AndAlso word.Length > 1, s.ToUpper(), Char.ToUpper(s(0)) & s.Substring(1))).ToList()
        Return result
    End Function

    Private Shared Function Distance(ByVal a As String, ByVal b As String) As Integer
        Dim d(a.Length, b.Length) As Integer
        For i As Integer = 0 To a.Length : d(i, 0) = i : Next
        For j As Integer = 0 To b.Length : d(0, j) = j : Next
        For i As Integer = 1 To a.Length
            For j As Integer = 1 To b.Length
                Dim cost As Integer = If(a(i - 1) = b(j - 1), 0, 1)
                d(i, j) = Math.Min(Math.Min(d(i - 1, j) + 1, d(i, j - 1) + 1), d(i - 1, j - 1) + cost)
                If i > 1 AndAlso j > 1 AndAlso a(i - 1) = b(j - 2) AndAlso a(i - 2) = b(j - 1) Then d(i, j) = Math.Min(d(i, j), d(i - 2, j - 2) + 1)
            Next
        Next
        Return d(a.Length, b.Length)
    End Function

End Class
