' Displays a hazop's analysis summary as a read-only grid whose cells are filled on demand.
' LoadData stores the hazop, rebuilds its summary lines and then adds one empty row per line.
' CellValueNeeded reads the category, description and value for each row from that summary by row
' index. The menu and paste overrides turn off add, delete, copy, cut and paste.
Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting.Service
Imports Calbezo.Reporting



Partial Public Class ControlAnalysisSummaryDetail
    Inherits ControlBase

    Public Sub New()
        ' Make sure the InitializeComponent() is the first statement of this function
        InitializeComponent()
        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)
    End Sub

    Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop)
        'Load the module and force it to re-initialise
        Me.HazopData = HazopData
        ' The lines must be rebuilt before the row count is taken, because the count below comes
        ' from them.
        Me.HazopData.AnalysisSummary.BuildSummaryLines(New Translation())

        ctlGrid.Rows.Clear()

        ' The rows hold no data of their own; their text comes from ctlGrid_CellValueNeeded, so
        ' grid row N always shows summary line N.
        ctlGrid.Rows.Add(Me.HazopData.AnalysisSummary.Count)
    End Sub

    ''' <summary>
    ''' Nothing on this view can be edited, so saving always reports success.
    ''' </summary>
    Public Overrides Function SaveData() As Boolean
        Return True
    End Function

    Private Sub ctlGrid_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles ctlGrid.CellValueNeeded
        Dim modHazopData As Calbezo.Hazop.Data.Hazop = HazopData

        Select Case e.ColumnIndex
            Case 0
                If e.RowIndex = 0 Then
                    e.Value = modHazopData.AnalysisSummary(0).Category
                Else
                    ' A category is shown only on the first row of a run, so categories A, A, B
                    ' display as A, blank, B; equal categories are grouped only when they are
                    ' adjacent in the summary.
                    If modHazopData.AnalysisSummary(e.RowIndex).Category = modHazopData.AnalysisSummary(e.RowIndex - 1).Category Then
                        e.Value = ""
                    Else
                        e.Value = modHazopData.AnalysisSummary(e.RowIndex).Category
                    End If
                End If
            Case 1
                e.Value = modHazopData.AnalysisSummary(e.RowIndex).Description
            Case 2
                e.Value = modHazopData.AnalysisSummary(e.RowIndex).Value
        End Select
        ''Clean up
        modHazopData = Nothing
    End Sub

#Region "Menu"

    Public Overrides ReadOnly Property UpdateAddMenuState() As AddMenuState
        Get
            Return MyBase.UpdateAddMenuState()
        End Get
    End Property

    Public Overrides ReadOnly Property UpdateMenuState() As MenuState
        Get
            Dim state As New MenuState()
            state.Add = False
            state.Add2 = False
            state.Delete = False
            state.Copy = False
            state.Cut = False
            Return state
        End Get
    End Property

    Public Overrides ReadOnly Property PasteEnabled() As Boolean
        Get
            Return False
        End Get
    End Property

#End Region

End Class
