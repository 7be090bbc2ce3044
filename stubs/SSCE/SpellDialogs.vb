' Stands in for the SSCE (Sentry Spelling Checker Engine) check-spelling and spelling-options dialogs.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms

''' <summary>Steps through the problem words of one text: Ignore, Ignore All, Add, Change, Change All,
''' Cancel. Closes with OK and the corrected text in Result when the end is reached.</summary>
Friend Class FormCheckSpelling
    Inherits Form

    Private ReadOnly _lexicons As List(Of SpellInterop.Lexicon)
    Private ReadOnly _userLexicon As SpellInterop.Lexicon
    Private _problem As SpellInterop.Problem
    Private _position As Integer
    Friend Result As String

    Private ReadOnly lblProblem As New Label With {.Location = New Point(8, 8), .AutoSize = True}
    Private ReadOnly txtContext As New TextBox With {.Location = New Point(8, 28), .Size = New Size(300, 60), .Multiline = True, .ReadOnly = True, .HideSelection = False, .ScrollBars = ScrollBars.Vertical}
    Private ReadOnly txtChangeTo As New TextBox With {.Location = New Point(8, 112), .Width = 300}
    Private ReadOnly lstSuggestions As New ListBox With {.Location = New Point(8, 140), .Size = New Size(300, 110)}
    Private ReadOnly btnIgnore As New Button With {.Text = "&Ignore"}
    Private ReadOnly btnIgnoreAll As New Button With {.Text = "I&gnore All"}
    Private ReadOnly btnAdd As New Button With {.Text = "&Add"}
    Private ReadOnly btnChange As New Button With {.Text = "&Change"}
    Private ReadOnly btnChangeAll As New Button With {.Text = "C&hange All"}
    Private ReadOnly btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

    Friend Sub New(ByVal lexicons As List(Of SpellInterop.Lexicon), ByVal text As String, ByVal userLexicon As SpellInterop.Lexicon)
        _lexicons = lexicons
        _userLexicon = userLexicon
        Result = text
        Text = "Check Spelling"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MinimizeBox = False
        MaximizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 260)
        CancelButton = btnCancel
        AcceptButton = btnChange
        Controls.AddRange(New Control() {lblProblem, txtContext, New Label With {.Text = "Change &to:", .Location = New Point(8, 94), .AutoSize = True}, txtChangeTo, lstSuggestions})
        Dim top As Integer = 28
        For Each b As Button In {btnIgnore, btnIgnoreAll, btnAdd, btnChange, btnChangeAll, btnCancel}
            b.SetBounds(320, top, 90, 24)
            top += 32
            Controls.Add(b)
        Next
        btnAdd.Enabled = userLexicon IsNot Nothing
        AddHandler btnIgnore.Click, Sub() ShowNext()
        AddHandler btnIgnoreAll.Click, Sub()
                                           SpellInterop.IgnoreAll.Add(_problem.Word)
                                           ShowNext()
                                       End Sub
        AddHandler btnAdd.Click, Sub()
                                     _userLexicon.Add(_problem.Word)
                                     ShowNext()
                                 End Sub
        AddHandler btnChange.Click, Sub() Change(False)
        AddHandler btnChangeAll.Click, Sub() Change(True)
        AddHandler lstSuggestions.SelectedIndexChanged, Sub() If lstSuggestions.SelectedItem IsNot Nothing Then txtChangeTo.Text = CStr(lstSuggestions.SelectedItem)
        AddHandler lstSuggestions.DoubleClick, Sub() Change(False)
        AddHandler Load, Sub() ShowNext()
    End Sub

    Private Sub Change(ByVal all As Boolean)
        Dim word As String = _problem.Word
        Dim replacement As String = txtChangeTo.Text
        If _problem.Result = SpellInterop.CheckBlockResult.DOUBLED_WORD_RSLT AndAlso replacement = "" Then
            ' Deleting a doubled word also removes the space before it.
            Dim from As Integer = _problem.Index
            While from > 0 AndAlso Char.IsWhiteSpace(Result(from - 1))
                from -= 1
            End While
            Result = Result.Remove(from, _problem.Index + word.Length - from)
            _position = from
        Else
            Result = Result.Substring(0, _problem.Index) & replacement & Result.Substring(_problem.Index + word.Length)
            _position = _problem.Index + replacement.Length
            If all Then
                Result = Result.Substring(0, _position) & System.Text.RegularExpressions.Regex.Replace(Result.Substring(_position), "\b" & System.Text.RegularExpressions.Regex.Escape(word) & "\b", replacement.Replace("$", "$$"))
            End If
        End If
        ShowNext(False)
    End Sub

    ''' <summary>Moves to the next problem word, or closes with OK at the end of the text.</summary>
    Private Sub ShowNext(Optional ByVal skipCurrent As Boolean = True)
        If skipCurrent AndAlso _problem IsNot Nothing Then _position = _problem.Index + _problem.Word.Length
        _problem = SpellInterop.FindProblem(_lexicons, Result, _position)
        If _problem Is Nothing Then
            DialogResult = DialogResult.OK
            Return
        End If
        txtContext.Text = Result
        txtContext.Select(_problem.Index, _problem.Word.Length)
        txtContext.ScrollToCaret()
        lstSuggestions.Items.Clear()
        If _problem.Result = SpellInterop.CheckBlockResult.DOUBLED_WORD_RSLT Then
            lblProblem.Text = "Doubled word: " & _problem.Word
            txtChangeTo.Text = ""
            btnChange.Text = "&Delete"
        Else
            lblProblem.Text = "Not in dictionary: " & _problem.Word
            btnChange.Text = "&Change"
            If _problem.ChangeTo <> "" Then lstSuggestions.Items.Add(_problem.ChangeTo)
            For Each s As String In SpellInterop.Suggest(_lexicons, _problem.Word)
                If Not lstSuggestions.Items.Contains(s) Then lstSuggestions.Items.Add(s)
            Next
            txtChangeTo.Text = If(lstSuggestions.Items.Count > 0, CStr(lstSuggestions.Items(0)), _problem.Word)
        End If
        btnAdd.Enabled = _userLexicon IsNot Nothing AndAlso _problem.Result <> SpellInterop.CheckBlockResult.DOUBLED_WORD_RSLT
    End Sub
End Class

''' <summary>The checking options; they are kept in ssce.ini beside the user word lists.</summary>
Friend Class FormSpellingOptions
    Inherits Form

    Private ReadOnly chkCaps As New CheckBox With {.Text = "Ignore words in &capitals", .Location = New Point(12, 12), .AutoSize = True}
    Private ReadOnly chkDigits As New CheckBox With {.Text = "Ignore words with &numbers", .Location = New Point(12, 38), .AutoSize = True}
    Private ReadOnly chkDoubled As New CheckBox With {.Text = "Report &doubled words", .Location = New Point(12, 64), .AutoSize = True}
    Private ReadOnly btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(110, 100)}
    Private ReadOnly btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(190, 100)}

    Friend Sub New()
        Text = "Spelling Options"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MinimizeBox = False
        MaximizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(280, 136)
        AcceptButton = btnOK
        CancelButton = btnCancel
        Controls.AddRange(New Control() {chkCaps, chkDigits, chkDoubled, btnOK, btnCancel})
        chkCaps.Checked = SpellInterop.IgnoreAllCaps
        chkDigits.Checked = SpellInterop.IgnoreWithDigits
        chkDoubled.Checked = SpellInterop.ReportDoubled
        AddHandler btnOK.Click, Sub()
                                    SpellInterop.IgnoreAllCaps = chkCaps.Checked
                                    SpellInterop.IgnoreWithDigits = chkDigits.Checked
                                    SpellInterop.ReportDoubled = chkDoubled.Checked
                                    SpellInterop.SaveOptions()
                                End Sub
    End Sub
End Class

Partial Public Class SpellInterop
    Private Shared ReadOnly Property OptionsFile As String
        Get
            Return Path.Combine(_userLexPath, "ssce.ini")
        End Get
    End Property

    Friend Shared Sub SaveOptions()
        If _userLexPath = "" OrElse Not Directory.Exists(_userLexPath) Then Return
        File.WriteAllLines(OptionsFile, {"IgnoreAllCaps=" & IgnoreAllCaps, "IgnoreWithDigits=" & IgnoreWithDigits, "ReportDoubled=" & ReportDoubled})
    End Sub

    Private Shared Sub LoadOptions()
        If Not File.Exists(OptionsFile) Then Return
        For Each line As String In File.ReadAllLines(OptionsFile)
            Dim parts() As String = line.Split("="c)
            If parts.Length <> 2 Then Continue For
            Dim value As Boolean = String.Equals(parts(1).Trim(), "True", StringComparison.OrdinalIgnoreCase)
            Select Case parts(0).Trim()
                Case "IgnoreAllCaps" : IgnoreAllCaps = value
                Case "IgnoreWithDigits" : IgnoreWithDigits = value
                Case "ReportDoubled" : ReportDoubled = value
            End Select
        Next
    End Sub
End Class
