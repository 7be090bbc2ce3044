' Builds a temporary Jet database file holding report tables filled from Hazop data, and indexes
' the report template files installed on disk. Create must run first: it makes an empty file at a
' fresh temp path, then asks TableList for table definitions, has each one build its column list,
' and appends each to the file through ADOX. CreateCustomColumns and Populate reopen that same
' file and walk the same _Tables list, so they act on nothing before Create. ReportLists.Load
' scans the locale's predefined report folders, maps each folder name to a ReportList type, and
' records each ".haz-repx" file in it as a ReportInfo.
Imports ADODB
Imports ADOX
Imports Calbezo.Hazop.Data

Namespace Reports
Public Class Database
    ''' <summary>
    ''' Path of the current database file; it stays empty until Create runs, and Delete removes
    ''' whatever file it names.
    ''' </summary>
    Private _FileName As String
    ''' <summary>
    ''' Set to True at the start of Create and back to False only when Create finishes without an
    ''' exception.
    ''' </summary>
    Private _Busy As Boolean = False

    ''' <summary>
    ''' Table definitions from the most recent CreateTables; later calls reuse these objects, not
    ''' fresh ones from TableList.
    ''' </summary>
    Private _Tables As New List(Of Table)
    ''' <summary>
    ''' Used only when building columns; Populate takes its own translation argument instead.
    ''' </summary>
    Private _Translation As New Translation

    Public ReadOnly Property Filename() As String
        Get
            Return _FileName
        End Get
    End Property

    Public Sub Create(ByVal HazopData As Data.Hazop)
        Me._Busy = True

        ' Removes the previous run's file before _FileName is replaced, so that file is not left
        ' behind.
        Me.Delete()

        With My.Computer.FileSystem
            Me._FileName = .GetTempFileName
            ' GetTempFileName creates an empty file, and ADOX Catalog.Create fails on an existing
            ' file, so the file is deleted and only the unique name is kept.
            If .FileExists(_FileName) Then .DeleteFile(_FileName)
        End With

        Dim cat As Catalog = New Catalog
        cat.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me._FileName)

        Dim con As ADODB.Connection = cat.ActiveConnection
        ' Closes the connection that Catalog.Create opened, releasing the file so CreateTables can
        ' open its own connection.
        con.Close()
        cat = Nothing

        Me.CreateTables(HazopData)

        Me._Busy = False
    End Sub

    Public Sub Delete()
        With My.Computer.FileSystem
            If .FileExists(Me._FileName) Then .DeleteFile(Me._FileName)
        End With
    End Sub

    Private Sub CreateTables(ByVal hazopData As Data.Hazop)
        Me._Tables.Clear()

        For Each t As Table In TableList.GetTableList(Me._Translation)
            Me._Tables.Add(t)
        Next

        ' Every column list is built before any connection is opened; the first failure is
        ' rethrown with the table name and only the inner message, and no table is then written to
        ' the file.
        For Each t As Table In Me._Tables
            Try
                t.CreateColumns(Me._Translation, hazopData)
            Catch e As Exception
                Throw New ApplicationException("Error creating report database table " & t.Name & ControlChars.NewLine & ControlChars.NewLine & e.Message)
            End Try
        Next

        Dim con As New ADODB.Connection()
        con.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me._FileName)

        Try
            Dim cat As New ADOX.Catalog()
            cat.ActiveConnection = con

            ' Each Append writes the table into the file; if one fails, the tables before it stay
            ' in the file, and Finally still closes the connection.
            For Each t As Table In Me._Tables
                t.BuildTable(cat)
            Next
        Finally
            con.Close()
            con = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds each table's custom columns in memory from the current Hazop data, then applies
    ''' them to the tables already in the file.
    ''' </summary>
    Public Sub CreateCustomColumns(ByVal HazopData As Data.Hazop)
        For Each t As Table In Me._Tables
            t.CreateCustomColumns(Me._Translation, HazopData)
        Next

        Dim con As New ADODB.Connection()
        con.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me._FileName)

        Try
            Dim cat As New ADOX.Catalog()
            cat.ActiveConnection = con

            For Each t As Table In Me._Tables
                t.UpdateCustomColumns(cat)
            Next
        Finally
            con.Close()
            con = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' TableName is matched case-insensitively, and an empty name selects every table. Each
    ''' selected table is emptied before it is refilled, so repeated calls replace rows rather than
    ''' add duplicates.
    ''' </summary>
    Public Sub Populate(ByVal translation As Translation, ByVal HazopData As Data.Hazop, ByVal TableName As String)
        Dim con As ADODB.Connection = Nothing

        Try
            con = New ADODB.Connection()
            con.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me._FileName)
            con.CursorLocation = CursorLocationEnum.adUseServer

            For Each t As Table In Me._Tables
                If t.Name.ToLower = TableName.ToLower Or TableName = "" Then
                    t.DeleteTableContents(con)
                    t.Populate(con, translation, HazopData)
                End If
            Next
        Finally
            ' con is still Nothing if creating the connection threw, so it is only closed once it
            ' exists.
            If Not con Is Nothing Then con.Close()
            con = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only for a non-blank name that does not start with a space and whose every
    ''' character is a letter, a digit or one of the special characters. Examples: "Flow rate" is
    ''' valid, " Flow" is rejected by the leading-space test, and "A.B" is rejected because '.' is
    ''' not in the special list.
    ''' </summary>
    Public Shared Function IsValidName(ByVal Name As String) As Boolean
        If Name.Trim = "" Then Return False

        Dim chars() As Char = Name.ToCharArray

        ' The blank check above guarantees chars(0) exists; a space is allowed later in the name
        ' but not as the first character, while a trailing space is still accepted.
        If chars(0) = " "c Then Return False

        Dim valid As Boolean = True

        ' There is no early exit: any single rejected character makes the result False.
        For Each c As Char In chars
            If Char.IsLetterOrDigit(c) = False Then
                If IsSpecialChar(c) = False Then
                    valid = False
                End If
            End If
        Next

        Return valid
    End Function

    Private Shared Function IsSpecialChar(ByVal character As Char) As Boolean
        ' Characters accepted besides letters and digits; this list includes the space and the
        ' apostrophe.
        Dim special_chars() As Char = "{}_-+/\|?<> ':;".ToCharArray
        Dim special_char As Boolean = False
        For Each c As Char In special_chars
            If c = character Then
                special_char = True
            End If
        Next
        Return special_char
    End Function
End Class

''' <summary>
''' Describes one report template file found by ReportLists.Load.
''' </summary>
Public Class ReportInfo
    Inherits ObjectBase

    ''' <summary>
    ''' Directory holding the file, not the file's full path; for a dynamic report the file on disk
    ''' still has the "dynamic-" prefix, which Name does not.
    ''' </summary>
    Public Path As String = ""
    Public Dynamic As Boolean = False
    Public Title As String = ""
    ''' <summary>
    ''' The folder entry this report was listed under.
    ''' </summary>
    Public Parent As ReportList = Nothing

    Public Overrides Function Label() As String
        Return ""
    End Function
End Class

Public Class ReportInfos
    Inherits ObjectBaseCollection

    Public Default Property Item(ByVal index As Integer) As ReportInfo
        Get
            Return CType(Me.List(index), ReportInfo)
        End Get
        Set(ByVal value As ReportInfo)
            Me.List(index) = value
        End Set
    End Property

    Public Function Add(ByVal value As ReportInfo) As Integer
        Return Me.List.Add(value)
    End Function

    Public Overloads Function IndexOf(ByVal value As ReportInfo) As Integer
        Return Me.List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As ReportInfo)
        Me.List.Insert(index, value)
    End Sub

    Public Sub Remove(ByVal value As ReportInfo)
        Me.List.Remove(value)
    End Sub 'Remove

    Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Calbezo.Hazop.Translation) As System.Collections.Generic.List(Of Column)
    End Function

    Public Overrides Sub CreateImportColumns(Columns As System.Collections.Generic.List(Of Calbezo.Hazop.Import.ApplicationColumn))
    End Sub
End Class

''' <summary>
''' One report folder on disk, classified by its folder name, together with the reports found in it.
''' </summary>
Public Class ReportList
    Inherits ObjectBase

    Public Path As String
    Public Type As TypeOptions
    Public Reports As New ReportInfos

    ''' <summary>
    ''' No folder name in the constructor maps to Messaging, so the constructor never assigns it;
    ''' UnknownDirectory marks folders that Load reports and skips.
    ''' </summary>
    Public Enum TypeOptions
        Setup
        ActionsParameterGuideWords
        ActionsDeviations
        Deviations
        ParameterGuideWords
        Drawings
        NodeParameters
        NodeDeviations
        Personnel
        RiskRanking
        Sessions
        StudyParameterGuideWords
        StudyDeviations
        AnalysisSummary
        AnalysisCausesParameterGuideWords
        AnalysisCausesDeviations
        AnalysisConsequencesParameterGuideWords
        AnalysisConsequencesDeviations
        AnalysisDeviationDetailsParameterGuideWords
        AnalysisDeviationDetailsDeviations
        AnalysisSafeguardsParameterGuideWords
        AnalysisSafeguardsDeviations
        Summary
        Messaging

        UnknownDirectory = 99
    End Enum

    Public Sub New(ByVal path As String, ByVal name As String)
        Me.Path = path
        MyBase.Name = name

        ' DirectoryInfo.Name gives the last path segment, for example a path ending in "Risk
        ' Ranking" gives TypeOptions.RiskRanking; any name not in the list becomes
        ' UnknownDirectory.
        Dim d As New System.IO.DirectoryInfo(path)
        Select Case d.Name
            Case "Actions - Deviations" : Me.Type = TypeOptions.ActionsDeviations
            Case "Actions - Parameter Guide Words" : Me.Type = TypeOptions.ActionsParameterGuideWords
            Case "Analysis Causes - Deviations" : Me.Type = TypeOptions.AnalysisCausesDeviations
            Case "Analysis Causes - Parameter Guide Words" : Me.Type = TypeOptions.AnalysisCausesParameterGuideWords
            Case "Analysis Consequences - Deviations" : Me.Type = TypeOptions.AnalysisConsequencesDeviations
            Case "Analysis Consequences - Parameter Guide Words" : Me.Type = TypeOptions.AnalysisConsequencesParameterGuideWords
            Case "Analysis Deviation Details - Deviations" : Me.Type = TypeOptions.AnalysisDeviationDetailsDeviations
            Case "Analysis Deviation Details - Parameter Guide Words" : Me.Type = TypeOptions.AnalysisDeviationDetailsParameterGuideWords
            Case "Analysis Safeguards - Deviations" : Me.Type = TypeOptions.AnalysisSafeguardsDeviations
            Case "Analysis Safeguards - Parameter Guide Words" : Me.Type = TypeOptions.AnalysisSafeguardsParameterGuideWords
            Case "Analysis Summary" : Me.Type = TypeOptions.AnalysisSummary
            Case "Deviations" : Me.Type = TypeOptions.Deviations
            Case "Drawings" : Me.Type = TypeOptions.Drawings
            Case "Nodes - Deviations" : Me.Type = TypeOptions.NodeDeviations
            Case "Nodes - Parameters" : Me.Type = TypeOptions.NodeParameters
            Case "Parameter Guide Words" : Me.Type = TypeOptions.ParameterGuideWords
            Case "Personnel" : Me.Type = TypeOptions.Personnel
            Case "Risk Ranking" : Me.Type = TypeOptions.RiskRanking
            Case "Sessions" : Me.Type = TypeOptions.Sessions
            Case "Setup" : Me.Type = TypeOptions.Setup
            Case "Study - Deviations" : Me.Type = TypeOptions.StudyDeviations
            Case "Study - Parameter Guide Words" : Me.Type = TypeOptions.StudyParameterGuideWords
            Case "Summary" : Me.Type = TypeOptions.Summary
            Case Else : Me.Type = TypeOptions.UnknownDirectory
        End Select
    End Sub

    Public Overrides Function Label() As String
        Return ""
    End Function
End Class

Public Class ReportLists
    Inherits ObjectBaseCollection

    Public Default Property Item(ByVal index As Integer) As ReportList
        Get
            Return CType(Me.List(index), ReportList)
        End Get
        Set(ByVal value As ReportList)
            Me.List(index) = value
        End Set
    End Property

    Public Function Add(ByVal value As ReportList) As Integer
        Return Me.List.Add(value)
    End Function

    Public Overloads Function IndexOf(ByVal value As ReportList) As Integer
        Return Me.List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As ReportList)
        Me.List.Insert(index, value)
    End Sub

    Public Sub Remove(ByVal value As ReportList)
        Me.List.Remove(value)
    End Sub 'Remove

    ''' <summary>
    ''' Throws a translated error if either the documents root or the locale report folder is
    ''' missing; only the report folder is scanned. Entries are appended without clearing, so
    ''' calling Load twice lists every folder twice.
    ''' </summary>
    Public Sub Load()
        With My.Computer.FileSystem
            Dim source As String = AppUtilities.GetDocumentsRoot()
            Dim target As String = AppUtilities.GetLocalePredefinedPath()

            If Not .DirectoryExists(source) Then
                Throw New ApplicationException(Translation.TranslateText("The Hazop+ project data directory cannot be found at the location") & ControlChars.NewLine & ControlChars.NewLine & source & "." & ControlChars.NewLine & ControlChars.NewLine & Translation.TranslateText("Please re-install and then run Hazop+ in order to re-create the project data directory."))
            End If

            If Not .DirectoryExists(target) Then
                Throw New ApplicationException(Translation.TranslateText("The Hazop+ reports data directory cannot be found at the location") & ControlChars.NewLine & ControlChars.NewLine & target & "." & ControlChars.NewLine & ControlChars.NewLine & Translation.TranslateText("Please ensure that 'Update My Documents content on program startup' is checked in the Options dialog and then run Hazop+ in order to re-create the reports data directory."))
            End If

            For Each sourceSubFolder In .GetDirectories(target)
                Dim folderList As New ReportList(.CombinePath(target, sourceSubFolder), .GetName(sourceSubFolder))

                ' An unknown folder is reported to the user and left out, and scanning goes on
                ' with the next folder.
                If folderList.Type <> ReportList.TypeOptions.UnknownDirectory Then

                    For Each reportFile In .GetFiles(folderList.Path)
                        If .GetFileInfo(reportFile).Extension.ToLower = ".haz-repx" Then
                            Dim reportName As String = .GetFileInfo(reportFile).Name

                            Dim ri As New ReportInfo
                            ' The prefix test is case-insensitive, and "dynamic-" is 8 characters
                            ' long. For example, "Dynamic-Node List.haz-repx" gives Dynamic =
                            ' True, Name "Node List.haz-repx" and Title "Node List".
                            If reportName.ToLower.IndexOf("dynamic-") = 0 Then
                                ri.Dynamic = True
                                reportName = reportName.Substring(8)
                            End If

                            ri.Name = reportName
                            ri.Path = folderList.Path
                            ' The extension was checked above, so IndexOf always finds it here;
                            ' Title is everything before its first case-insensitive occurrence.
                            ri.Title = reportName.Substring(0, reportName.IndexOf(".haz-repx", StringComparison.OrdinalIgnoreCase))
                            ri.Parent = folderList

                            folderList.Reports.Add(ri)
                        End If
                    Next

                    ' A known folder is added even when it has no report files, leaving its
                    ' Reports collection empty.
                    Me.Add(folderList)
                Else
                    AppUtilities.ShowMessage(Translation.TranslateText("The My Documents reporting installation may be damaged, an unknown folder has been found:") & ControlChars.NewLine & ControlChars.NewLine & folderList.Path)
                End If

            Next
        End With
    End Sub

    Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Calbezo.Hazop.Translation) As System.Collections.Generic.List(Of Column)
    End Function

    Public Overrides Sub CreateImportColumns(Columns As System.Collections.Generic.List(Of Calbezo.Hazop.Import.ApplicationColumn))
    End Sub
End Class
End Namespace
