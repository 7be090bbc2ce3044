' Lets the user pair each table of an import source with an application table in a grid. The grid
' keeps no values of its own: CellValueNeeded reads names from the ImportControl, and
' CellValuePushed writes choices straight into its Mappings. For that reason LoadData must set
' ObjectData before rows exist. Row validation rejects an application table that is chosen for two
' rows, and SaveData succeeds or fails on that validation.
Imports Calbezo.Hazop.Import

Public Class ControlImportTables
    Inherits ControlBase

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Reporting.Service.SetControlsLanguage(Me.Controls, True)

        ' These handlers supply cell values on request, store edits, and check a row before focus
        ' leaves it.
        AddHandler Me.ctlTables.CellValueNeeded, AddressOf ctlTables_CellValueNeeded
        AddHandler Me.ctlTables.CellValuePushed, AddressOf ctlTables_CellValuePushed
        AddHandler Me.ctlTables.RowValidating, AddressOf ctlTables_RowValidating

    End Sub

    Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop, ByVal ObjectData As Data.ObjectBase)
        Dim ImportControl As ImportControl
        Dim Table As ApplicationTable
        Dim ColumnItems As DataGridViewColumn
        Dim ColumnText As DataGridViewComboBoxColumn

        ImportControl = ObjectData

        MyBase.LoadData(HazopData, ObjectData)
        ' Column 1 is the combo box column. The blank first item lets unmapped rows show the empty
        ' string that CellValueNeeded returns for them.
        ColumnItems = ctlTables.Columns(1)
        ColumnText = ColumnItems
        ColumnText.Items.Add("")
        For Each Table In ImportControl.ApplicationData.Tables
            ColumnText.Items.Add(Table.Name)
        Next
        ' Items are filled before any row exists, so mapped values are already in the list. One
        ' row is added per source table, and each row index equals its table's index; for example,
        ' three source tables give rows 0 to 2.
        ctlTables.Rows.Add(ImportControl.SourceData.Tables.Count)
        ImportControl = Nothing

    End Sub

    Public Overrides Function SaveData() As Boolean
        ' Succeeds only if every child validates, and that includes the duplicate check in
        ' ctlTables_RowValidating.
        If Me.ValidateChildren = True Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub ctlTables_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Try
            Dim ImportControl As ImportControl
            Dim TableMap As TableMap

            ImportControl = ObjectData
            ' Column 0 shows the row's source table name. Column 1 shows the application table
            ' mapped to that source name, or blank when there is no mapping.
            If e.ColumnIndex = 0 Then
                e.Value = ImportControl.SourceData.Tables.Item(e.RowIndex).Name
            ElseIf e.ColumnIndex = 1 Then
                TableMap = ImportControl.Mappings.FindSourceTable(ImportControl.SourceData.Tables.Item(e.RowIndex).Name)
                If TableMap Is Nothing = False Then
                    e.Value = TableMap.ApplicationName
                Else
                    e.Value = ""
                End If
            End If
            ImportControl = Nothing
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    Private Sub ctlTables_CellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Try
            Dim ImportControl As ImportControl
            Dim TableMap As TableMap
            Dim SourceName As String

            ImportControl = ObjectData
            ' Pushes for column 0 are ignored. An existing map is renamed, or removed when the
            ' value is Nothing; otherwise a new map is added for this source table.
            If e.ColumnIndex = 1 Then
                SourceName = ImportControl.SourceData.Tables.Item(e.RowIndex).Name
                TableMap = ImportControl.Mappings.FindSourceTable(SourceName)
                If TableMap Is Nothing = False Then
                    If e.Value Is Nothing = False Then
                        TableMap.ApplicationName = e.Value
                    Else
                        ImportControl.Mappings.TableMaps.Remove(TableMap)
                    End If
                Else
                    TableMap = New TableMap
                    TableMap.SourceName = SourceName
                    TableMap.ApplicationName = e.Value
                    ImportControl.Mappings.TableMaps.Add(TableMap)
                End If
            End If
            ImportControl = Nothing
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    Private Sub ctlTables_RowValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs)
        Try
            Dim ApplicationName As String
            Dim RowIndex As Integer

            If e.ColumnIndex = 1 Then
                ApplicationName = ctlTables.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value
                For RowIndex = 0 To ctlTables.Rows.Count - 1
                    If e.RowIndex <> RowIndex Then
                        ' Blank cells are skipped so that several unmapped rows never clash.
                        ' Example: if rows 0 and 2 both hold Persons, validating row 2 finds row
                        ' 0, sets the row error and cancels, which keeps focus on row 2.
                        If ctlTables.Rows.Item(RowIndex).Cells(1).Value <> "" And ctlTables.Rows.Item(RowIndex).Cells(1).Value = ApplicationName Then
                            ctlTables.Rows.Item(e.RowIndex).ErrorText = Translation.TranslateText("Duplicate application table selected.")
                            e.Cancel = True
                        End If
                    End If
                Next
                ' The error text is cleared only after a full pass finds no clash.
                If e.Cancel = False Then
                    ctlTables.Rows.Item(e.RowIndex).ErrorText = ""
                End If
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

End Class
