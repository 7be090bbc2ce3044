''' <summary>
''' Modal dialog that asks for one default input value for each distinct risk-ranking input field
''' used by the selected rankings, then applies those values to the study records. The grid runs in
''' virtual mode: CellValueNeeded reads names and chosen GUIDs from inputFields and inputValueIds,
''' which match by row index, and CellValuePushed writes choices back. RowEnter limits the value
''' column's choices to the current row's field. OK validates, applies and sets DialogResult;
''' FormClosing blocks every other way of closing.
''' </summary>
Public Class FormUpdateStudyRiskRankingValues
    Private currentHazop As Hazop.Data.Hazop
    Private selectedRiskRankings As Hazop.Data.RiskRankings
    Private inputFields As Hazop.Data.RiskRankingInputFields
    ''' <summary>
    ''' Matches inputFields by index; Guid.Empty marks a row with no value chosen yet.
    ''' </summary>
    Private inputValueIds As Hazop.Data.GuidExs

    Public Sub New(ByVal HazopData As Hazop.Data.Hazop, ByVal RiskRankings As Hazop.Data.RiskRankings)
        currentHazop = HazopData
        selectedRiskRankings = RiskRankings

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Calbezo.Reporting.Service.SetFormLanguage(Me)
        lblCaption.Text = Translation.TranslateText("You must select the default risk ranking input values. These will be used to set any missing study values.")

        inputFields = New Calbezo.Hazop.Data.RiskRankingInputFields
        ' Each ranking's two field IDs must exist in the study's fields, since their IDs are read
        ' without a Nothing check.
        For Each riskRanking As Hazop.Data.RiskRanking In RiskRankings
            Dim riskRankingInputField As Hazop.Data.RiskRankingInputField = Me.currentHazop.RiskRankingInputFields.FindByID(riskRanking.Inputfield1ID)
            Dim riskRankingInputField2 As Hazop.Data.RiskRankingInputField = Me.currentHazop.RiskRankingInputFields.FindByID(riskRanking.InputField2ID)

            ' Fields shared by rankings are added once; rankings using (A,B) and (B,C) give three
            ' rows: A, B, C.
            If inputFields.FindByID(riskRankingInputField.ID) Is Nothing Then
                inputFields.Add(riskRankingInputField)
            End If
            If inputFields.FindByID(riskRankingInputField2.ID) Is Nothing Then
                inputFields.Add(riskRankingInputField2)
            End If
        Next

        AddHandler ctlValues.CellValueNeeded, AddressOf Me.ctlValues_CellValueNeeded
        AddHandler ctlValues.CellValuePushed, AddressOf Me.ctlValues_CellValuePushed
        AddHandler ctlValues.RowEnter, AddressOf Me.ctlValues_RowEnter
        AddHandler btnOK.Click, AddressOf Me.btnOK_Click
        AddHandler FormClosing, AddressOf FormUpdateStudyRiskRankingValues_FormClosing

        Dim valueColumn As RiskRankingInputFieldValueColumn = Me.ctlValues.Columns(1)
        ' Column 1 is the value column; it gets the study's full value set here, while its per-row
        ' choice list is set in RowEnter.
        valueColumn.ValuesEx = Me.currentHazop.RiskRankingInputFieldValues

        ' One empty GUID per field, so every row starts unselected and ValidateValues rejects it
        ' until the user picks a value.
        Me.inputValueIds = New Data.GuidExs
        For i As Integer = 0 To inputFields.Count - 1
            Dim guidEx As Data.GuidEx = New Data.GuidEx(Guid.Empty)
            Me.inputValueIds.Add(guidEx)
        Next

        ' Rows are added only after both lists are filled, because the virtual-mode handlers index
        ' them by row.
        ctlValues.Rows.Add(inputFields.Count)
    End Sub

    Private Sub ctlValues_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Try
            If e.ColumnIndex = 0 Then
                e.Value = inputFields(e.RowIndex).VisibleName
            ElseIf e.ColumnIndex = 1 Then
                e.Value = Me.inputValueIds(e.RowIndex).ID
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    Private Sub ctlValues_CellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Try
            If Not e.ColumnIndex = 1 Then
            Else
                ' The value column pushes the chosen value's GUID, which is stored in place in
                ' this row's entry.
                Me.inputValueIds(e.RowIndex).ID = CType(e.Value, Guid)
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    Private Sub ctlValues_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ctlValues.RowEnter
        Try
            Dim valueColumn As RiskRankingInputFieldValueColumn = Me.ctlValues.Columns(1)
            ' A fresh list per row keeps earlier rows' choices out; only values from GetSubset for
            ' this row's field ID are offered.
            valueColumn.Values = New Data.Values

            For Each value As Data.Value In Me.currentHazop.RiskRankingInputFieldValues.GetSubset(Me.inputFields(e.RowIndex).ID)
                valueColumn.Values.Add(value)
            Next

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not Me.ValidateValues() Then
            Else
                ' The three lists passed here are the selected rankings, the distinct fields and
                ' the chosen value IDs, the last two matching by index.
                Me.currentHazop.StudyRecords.ApplyRiskRankings(selectedRiskRankings, inputFields, inputValueIds)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                ' DialogResult is set before Close so FormClosing lets this close go ahead.
                Me.Close()
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    Private Sub FormUpdateStudyRiskRankingValues_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Any close without OK, including the window's close button, is cancelled, so the dialog
        ' can only end through a valid OK.
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then
            AppUtilities.ShowMessage(Translation.TranslateText("The default risk ranking input values must be set."))
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Checks every row instead of stopping at the first empty one, so each unset row shows its
    ''' error and earlier errors are cleared.
    ''' </summary>
    Private Function ValidateValues() As Boolean
        Dim flag As Boolean = True
        For i As Integer = 0 To Me.inputValueIds.Count - 1
            Dim guidEx As Hazop.Data.GuidEx = Me.inputValueIds(i)
            If Not guidEx.ID = Guid.Empty Then
                Me.ctlValues.Rows(i).ErrorText = String.Empty
            Else
                Me.ctlValues.Rows(i).ErrorText = Translation.TranslateText("You must select an input value.")
                flag = False
            End If
        Next
        Return flag
    End Function
End Class
