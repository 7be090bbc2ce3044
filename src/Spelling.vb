' Wraps one session of a native spelling engine, reached through SpellInterop, and uses it to
' check text boxes, grid cells and grid cells that hold ID lists. The constructor opens the
' session, loads three user lexicons and two main lexicons chosen by culture, and registers their
' paths and file lists. A check opens a block over a padded copy of the text, checks it, then
' closes it; on a reported misspelling, the engine's dialog edits a padded buffer and its
' null-terminated content becomes the new text. The shared helpers create and close their own
' session, while callers of the instance methods must call Close themselves.
Imports System.IO
Imports System.Threading


Public Class Spelling

    Private m_SessionHandle As Short
    Private m_BlockHandle As Short
    Private m_Text As String
    Private m_Word As String
    ''' <summary>
    ''' Fixed 64-character writable buffers passed to SSCE_CheckBlock together with their length of
    ''' 64; nothing here reads them back.
    ''' </summary>
    Private m_OrigWord As String = New String(" "c, 64)
    Private m_SuggWord As String = New String(" "c, 64)

#Region "Static Members"

    'Licence key for the spelling engine.
    Private Const SpellCheckKey As Integer = 0

    ''' <summary>
    ''' Runs once before the class is first used, so the key is set before any session is opened.
    ''' </summary>
    Shared Sub New()
        SpellInterop.SSCE_SetKey(SpellCheckKey)
    End Sub

    Public Shared ReadOnly Property MainLexPath() As String
        Get
            Return AppUtilities.GetCommonDictionariesPath()
        End Get
    End Property

    Public Shared ReadOnly Property HelpPath() As String
        Get
            With My.Computer.FileSystem
                Return My.Application.Info.DirectoryPath
            End With
        End Get
    End Property

    Public Shared ReadOnly Property UserLexPath() As String
        Get
            Return AppUtilities.GetUserDictionariesPath()
        End Get
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' A culture of "en-GB" in any letter case selects "br"; every other culture selects "am", so
    ''' "en-US" loads ssceam.tlx and ssceam2.clx.
    ''' </summary>
    Public Sub New(ByVal culture As String)
        Dim MainLexFiles As String = ""
        Dim UserLexFiles As String = ""
        Dim UserLexFileDlg As List(Of String) = New List(Of String)

        Dim lang As String

        If culture.ToLower = "en-gb" Then
            lang = "br"
        Else
            lang = "am"
        End If

        UserLexFileDlg.Add("correct.tlx")
        UserLexFileDlg.Add("accent.tlx")
        UserLexFileDlg.Add("userdic.tlx")

        ' Opened before the Try so that the Catch can close it on any later failure.
        m_SessionHandle = SpellInterop.SSCE_OpenSession()

        Try

            Dim path As String
            Dim ret As Short

            With My.Computer.FileSystem
                'Build our list of user lexicons.
                For Each lex As String In UserLexFileDlg
                    ' The return value is not checked, unlike the main lexicons, so a failed user
                    ' lexicon does not stop construction.
                    SpellInterop.SSCE_OpenLex(m_SessionHandle, .CombinePath(UserLexPath, lex), 0)
                    UserLexFiles &= lex
                    ' The comma is left out only after the last entry, giving
                    ' "correct.tlx,accent.tlx,userdic.tlx".
                    If lex <> UserLexFileDlg(UserLexFileDlg.Count - 1) Then
                        UserLexFiles &= ","
                    End If
                Next lex

                'Load main dictionaries, 
                ret = SpellInterop.SSCE_OpenLex(m_SessionHandle, .CombinePath(MainLexPath, "ssce" & lang & ".tlx"), 0)
                ' A negative return means an error, and throwing sends control to the Catch, which
                ' closes the session.
                If ret < 0 Then
                    Throw New InvalidOperationException("SSCE_OpenLex: " & ret.ToString)
                End If

                ret = SpellInterop.SSCE_OpenLex(m_SessionHandle, .CombinePath(MainLexPath, "ssce" & lang & "2.clx"), 0)
                If ret < 0 Then
                    Throw New InvalidOperationException("SSCE_OpenLex: " & ret.ToString)
                End If

                MainLexFiles = "ssce" & lang & ".tlx,ssce" & lang & "2.clx"
            End With

            ret = SpellInterop.SSCE_SetMainLexPath(MainLexPath)
            If ret < 0 Then
                Throw New InvalidOperationException("SSCE_SetMainLexPath: " & ret.ToString)
            End If
            ' A 512-space buffer is used, and one less than its length is passed as the size the
            ' engine may fill.
            path = New String(" ", 512)
            SpellInterop.SSCE_GetMainLexPath(path, path.Length - 1)

            ret = SpellInterop.SSCE_SetMainLexFiles(MainLexFiles)
            If ret < 0 Then
                Throw New InvalidOperationException("SSCE_SetMainLexFiles: " & ret.ToString)
            End If

            ret = SpellInterop.SSCE_SetUserLexPath(UserLexPath)
            If ret < 0 Then
                Throw New InvalidOperationException("SSCE_SetUserLexPath: " & ret.ToString)
            End If

            ret = SpellInterop.SSCE_SetUserLexFiles(UserLexFiles)
            If ret < 0 Then
                Throw New InvalidOperationException("SSCE_SetUserLexFiles: " & ret.ToString)
            End If
        Catch
            ' Closes the half-built session, and the bare Throw rethrows the original exception
            ' unchanged.
            SpellInterop.SSCE_CloseSession(m_SessionHandle)
            Throw
        End Try
    End Sub

#End Region

#Region "Methods"

    Public Sub Close()
        SpellInterop.SSCE_CloseSession(m_SessionHandle)
    End Sub


    Public Function CheckBlock() As SpellInterop.CheckBlockResult
        Dim ret As Short

        ' Uses the block handle set by OpenBlock, so this must be called after OpenBlock and
        ' before CloseBlock.
        ret = SpellInterop.SSCE_CheckBlock(m_SessionHandle, m_BlockHandle, m_OrigWord, 64, m_SuggWord, 64)
        Return CType(ret, SpellInterop.CheckBlockResult)
    End Function

    Public Shared Sub OptionsDlg(ByVal ParentHwnd As IntPtr)
        ' A temporary session for the current thread culture, which Finally closes even if the
        ' dialog throws.
        Dim spelling As New Spelling(Thread.CurrentThread.CurrentCulture.Name)

        Try
            'Used by the help file access to point to the path of the help
            'file that's used.
            SpellInterop.SSCE_SetHelpFile(My.Computer.FileSystem.CombinePath(HelpPath, "ssce.hlp"))

            SpellInterop.SSCE_OptionsDlg(CInt(ParentHwnd))

        Finally
            spelling.Close()
        End Try
    End Sub


    Public Function CheckBlockDlg(ByVal ParentHwnd As IntPtr, ByVal InputText As String, ByRef ModifiedText As String) As SpellInterop.FunctionResult
        Dim ret As SpellInterop.FunctionResult
        Dim buf As String

        buf = InputText
        ' Adds 256 spaces of room for corrections that lengthen the text. A 10-character input
        ' gives a 266-character buffer, with 10 passed as the text length and 266 as the capacity.
        buf &= New String(" ", &H100)

        ret = CType(SpellInterop.SSCE_CheckBlockDlg(ParentHwnd.ToInt32(), buf, InputText.Length, buf.Length, 1), SpellInterop.FunctionResult)
        ' ModifiedText is set only on a non-negative result and is otherwise left as the caller
        ' passed it.
        If ret >= 0 Then
            'may have modified text
            ModifiedText = AppUtilities.ReadNullTerminated(buf)
        End If
        Return ret
    End Function


    Public Sub CloseBlock()
        SpellInterop.SSCE_CloseBlock(m_SessionHandle, m_BlockHandle)
    End Sub

    Public Sub OpenBlock(ByVal arText As String)
        ' Adds 4096 spaces of room. Len(arText) is passed as the text length and Len(m_Text) as
        ' the capacity. The buffer is kept in a field for as long as the block is open.
        m_Text = arText & New String(" "c, 4096)
        m_BlockHandle = SpellInterop.SSCE_OpenBlock(m_SessionHandle, m_Text, Len(arText), Len(m_Text), 1)
    End Sub

    Public Sub SetDebugFile(ByVal Filename As String)
        SpellInterop.SSCE_SetDebugFile(Filename)
    End Sub

#End Region

#Region "Utility Methods"

    Public Function CheckText(ByVal Text As String) As SpellInterop.CheckBlockResult
        'Currently, this ignores text after the first error.
        OpenBlock(Text)
        ' The block is closed after every check, so repeated calls each get a fresh block in the
        ' same session.
        CheckText = CheckBlock()
        CloseBlock()
    End Function


    ''' <summary>
    ''' Returns False at the first dialog failure and leaves the remaining boxes unchecked; Finally
    ''' still closes the session on that early Return. The modified flag is only ever set to True
    ''' here and is never reset.
    ''' </summary>
    Public Shared Function CheckTextBoxes(ByVal ParentHwnd As IntPtr, ByVal TextBoxes As List(Of TextBox), ByRef modified As Boolean) As Boolean
        Dim spelling As New Spelling(Thread.CurrentThread.CurrentCulture.Name)

        Try
            For Each TextBox As TextBox In TextBoxes
                ' A box goes to the dialog only when this test against MISSPELLED_WORD_RSLT
                ' passes.
                If spelling.CheckText(TextBox.Text) And SpellInterop.CheckBlockResult.MISSPELLED_WORD_RSLT Then
                    Dim modifiedText As String = ""

                    Dim retVal As SpellInterop.FunctionResult = spelling.CheckBlockDlg(ParentHwnd, TextBox.Text, modifiedText)
                    If retVal < 0 Then
                        Return False
                    Else
                        TextBox.Text = modifiedText
                        modified = True
                    End If

                End If

            Next TextBox

        Finally
            spelling.Close()
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Uses this instance's session, so the caller must Close it. The cell is scrolled into view
    ''' and selected while the dialog is open, and it is deselected only on success.
    ''' </summary>
    Public Function CheckGridCell(ByVal ParentHwnd As IntPtr, ByVal Cell As DataGridViewCell, ByRef modified As Boolean) As Boolean
        If CheckText(CStr(Cell.Value)) = SpellInterop.CheckBlockResult.MISSPELLED_WORD_RSLT Then
            Cell.DataGridView.FirstDisplayedCell = Cell
            Cell.Selected = True

            Dim modifiedText As String = ""
            Dim retVal As SpellInterop.FunctionResult = CheckBlockDlg(ParentHwnd, CStr(Cell.Value), modifiedText)
            If retVal >= 0 Then
                Cell.Value = modifiedText
                Cell.Selected = False
                modified = True
            Else
                Return False
            End If
        End If
        Return True
    End Function

    Public Function CheckGridCollection(ByVal ParentHwnd As IntPtr, ByVal HazopData As Hazop.Data.Hazop, ByVal Column As CollectionColumn, ByVal Cell As DataGridViewCell, ByRef modified As Boolean) As Boolean
        ' The cell holds a list of IDs. Column.Type decides which Hazop collection those IDs are
        ' looked up in, and a type not listed leaves collection Nothing, so that ID is skipped.
        Dim guids As Hazop.Data.GuidExs = CType(Cell.Value, Hazop.Data.GuidExs)

        Dim modifiedText As String

        For Each guid As Hazop.Data.GuidEx In guids
            Dim obj As Hazop.Data.ObjectBaseCustom = Nothing
            Dim collection As Hazop.Data.ObjectBaseCollection = Nothing

            Select Case Column.Type
                Case CollectionColumn.CollectionType.Causes
                    collection = HazopData.Causes
                Case CollectionColumn.CollectionType.Consequences
                    collection = HazopData.Consequences
                Case CollectionColumn.CollectionType.Safeguards
                    collection = HazopData.Safeguards
                Case CollectionColumn.CollectionType.Actions
                    collection = HazopData.Actions
                Case CollectionColumn.CollectionType.DeviationDetails
                    collection = HazopData.DeviationDetails
            End Select


            If Not collection Is Nothing Then
                obj = CType(collection.FindByID(guid.ID), Hazop.Data.ObjectBaseCustom)

                If CheckText(obj.Name) = SpellInterop.CheckBlockResult.MISSPELLED_WORD_RSLT Then
                    Cell.DataGridView.FirstDisplayedCell = Cell
                    Cell.Selected = True

                    modifiedText = ""

                    Dim retVal As SpellInterop.FunctionResult = CheckBlockDlg(ParentHwnd, obj.Name, modifiedText)
                    If retVal >= 0 Then
                        ' If the corrected text already names an object in the collection, the
                        ' cell's ID is repointed to that object instead of renaming. Cell.Value is
                        ' then reassigned with the same list.
                        Dim nobj As Hazop.Data.ObjectBaseCustom = CType(collection.FindByName(modifiedText), Hazop.Data.ObjectBaseCustom)
                        If Not nobj Is Nothing Then
                            'this is the replace guids routine: since we've used
                            'the collection to decide what type of collection was on the dgv, we know that all
                            'the guids are of the type held in the collection.
                            guids.FindByID(guid.ID).ID = nobj.ID
                            Cell.Value = guids
                        Else
                            ' No object has the corrected name, so the looked-up object is renamed
                            ' in place.
                            obj.Name = modifiedText
                        End If
                        modified = True
                        Cell.Selected = False
                    Else
                        ' A dialog failure stops the loop, and the IDs after this one are left
                        ' unchecked.
                        Return False
                    End If
                End If
            End If

        Next

        Return True
    End Function

#End Region


End Class
