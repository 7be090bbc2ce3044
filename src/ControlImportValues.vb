' Runs the import that the table mappings describe and reports the outcome in a status text box.
' Import subscribes to the source's ReadData event and walks the application tables in import
' order, asking the source to read each mapped table. The source then raises SourceData_ReadData
' once per row, and the handler passes that row to the matching Hazop collection. Two fields carry
' the error flag and the current table's record count from Import into that handler. Status lines
' and progress messages appear while the reading runs.
Imports Calbezo.Hazop.Import

Public Class ControlImportValues
    Inherits ControlBase

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.

#End Region

    ''' <summary>
    ''' Set by the row handler when any row fails during the current Import, and reset when Import
    ''' starts.
    ''' </summary>
    Private m_bErrors As Boolean
    ''' <summary>
    ''' Record count of the table being read, set before each Read so the handler can compute
    ''' percent progress.
    ''' </summary>
    Private m_iTableRecords As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Reporting.Service.SetControlsLanguage(Me.Controls, True)

    End Sub

#Region "Implementation"

    Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop, ByVal ObjectData As Data.ObjectBase)
        MyBase.LoadData(HazopData, ObjectData)
    End Sub

    Public Overrides Function SaveData() As Boolean
        Return True
    End Function

    Public Function Import() As Boolean
        Dim ImportControl As ImportControl
        Dim TableMap As TableMap
        Dim ApplicationData As ApplicationData
        Dim ApplicationTable As ApplicationTable

        ImportControl = ObjectData

        ' Clearing and resetting first keeps messages and the error flag of an earlier run out of
        ' this one.
        ClearStatus()
        m_bErrors = False

        Try
            ' Add handler to receive data from source data being read
            AddHandler ImportControl.SourceData.ReadData, AddressOf SourceData_ReadData

            ' Open the application data
            ApplicationData = New ApplicationData(HazopData)
            ApplicationData.SortByImportOrder()

            ' Read all application tables
            For Each ApplicationTable In ApplicationData.Tables
                ' Application tables without a mapping are skipped. The record count is taken
                ' before Read so that progress for this table is measured against its own total.
                TableMap = ImportControl.Mappings.FindApplicationTable(ApplicationTable.Name)
                If TableMap Is Nothing = False Then
                    m_iTableRecords = ImportControl.SourceData.RecordCount(TableMap.SourceName)
                    OnMessage(New MessageEventArgs(MessageEventArgs.MessageMode.Text, Translation.TranslateText("Importing table") & " " & TableMap.ApplicationName, 0))
                    ImportControl.SourceData.Read(TableMap)
                End If
            Next
        Finally
            ' Removing the handler in Finally means a later Import, even one after an exception,
            ' does not subscribe twice and handle each row twice.
            RemoveHandler ImportControl.SourceData.ReadData, AddressOf SourceData_ReadData
        End Try

        ' Display outstanding errors.
        If m_bErrors = True Then
            AddStatusLine(Translation.TranslateText("Import completed with errors."))
        Else
            AddStatusLine(Translation.TranslateText("Import completed with no errors."))
        End If
        ' The Clear message ends the progress display once all tables are read.
        OnMessage(New MessageEventArgs(MessageEventArgs.MessageMode.Clear, "", 0))

        ImportControl = Nothing

        ' Row failures do not change the result; they show only in the status text.
        Return True

    End Function

#End Region

#Region "Events/Event Handlers"

    Private Sub SourceData_ReadData(ByVal sender As Object, ByVal e As ReadDataEventArgs)
        Dim ErrorText As String
        Dim ImportControl As ImportControl
        Dim Imported As Boolean

        Try
            ErrorText = ""
            ImportControl = ObjectData

            ' Append the record reading to the table being read
            Select Case e.TableMap.ApplicationName.ToLower
                Case "companies"
                    Imported = HazopData.Companies.ImportRowValue(ImportControl.Mode, e.RowValue, ErrorText)
                Case "persons"
                    Imported = HazopData.Persons.ImportRowValue(ImportControl.Mode, e.RowValue, ErrorText)
                Case "actions"
                    Imported = HazopData.Actions.ImportRowValue(ImportControl.Mode, e.RowValue, ErrorText)
                Case "causes"
                    Imported = HazopData.Causes.ImportRowValue(ImportControl.Mode, e.RowValue, ErrorText)
                Case "consequences"
                    Imported = HazopData.Consequences.ImportRowValue(ImportControl.Mode, e.RowValue, ErrorText)
                Case "safeguards"
                    Imported = HazopData.Safeguards.ImportRowValue(ImportControl.Mode, e.RowValue, ErrorText)
                Case "nodes"
                    Imported = HazopData.Nodes.ImportRowValue(ImportControl.Mode, e.RowValue, ErrorText)
                Case "sessions"
                    Imported = HazopData.Sessions.ImportRowValue(ImportControl.Mode, e.RowValue, ErrorText)
                Case "drawings"
                    Imported = HazopData.Drawings.ImportRowValue(ImportControl.Mode, e.RowValue, ErrorText)
                Case "parameters"
                    Imported = HazopData.Parameters.ImportRowValue(ImportControl.Mode, e.RowValue, ErrorText)
                Case "guide words"
                    Imported = HazopData.GuideWords.ImportRowValue(ImportControl.Mode, e.RowValue, ErrorText)
                Case "deviations"
                    Imported = HazopData.Deviations.ImportRowValue(ImportControl.Mode, e.RowValue, ErrorText)
                Case "tasks"
                    Imported = HazopData.Tasks.ImportRowValue(ImportControl.Mode, e.RowValue, ErrorText)
                Case "roles"
                    Imported = HazopData.Setup.SetupRoles.ImportRowValue(ImportControl.Mode, e.RowValue, ErrorText)
            End Select

            If Imported = False Then
                ' Display error
                AddStatusRowError(e.RowIndex, ErrorText)
                m_bErrors = True
            End If
            ImportControl = Nothing

            ' Update progress
            If m_iTableRecords > 0 Then
                ' Example: row 50 of 200 records gives CInt(100 * 50 / 200) = 25. The guard avoids
                ' dividing by zero for an empty table.
                OnMessage(New MessageEventArgs(MessageEventArgs.MessageMode.Progress, "", CInt(100 * e.RowIndex / m_iTableRecords)))
            End If
        Catch ex As Exception
            ' The exception is shown here and does not reach the source's Read call; it does not
            ' set m_bErrors.
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

#End Region

#Region "User Interface"

    Private Sub AddStatusRowError(ByVal RowNumber As Integer, ByVal Message As String)
        txtStatus.Text = txtStatus.Text & Translation.TranslateText("Row number") & " " & RowNumber.ToString & ": " & Message & vbCrLf
        ' Refresh repaints at once, so lines appear while the import loop is still running.
        txtStatus.Refresh()
    End Sub

    Private Sub AddStatusLine(ByVal Message As String)
        txtStatus.Text = txtStatus.Text & Message & vbCrLf
        txtStatus.Refresh()
    End Sub

    Private Sub ClearStatus()
        txtStatus.Text = ""
        txtStatus.Refresh()
    End Sub

#End Region

End Class
