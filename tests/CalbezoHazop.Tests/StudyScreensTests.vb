Imports System.Windows.Forms
Imports Calbezo.Hazop.Data

Public Class StudyScreensTests

    ' Closes any message box the screens raise and keeps its text, so a test never waits on one.
    Private Class DialogCloser
        Implements IDisposable
        Public ReadOnly Messages As New List(Of String)
        Private WithEvents _timer As New Timer With {.Interval = 100}

        Public Sub New()
            _timer.Start()
        End Sub

        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                If f.Modal Then
                    Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Messages.Add(If(field IsNot Nothing, CStr(field.GetValue(f)), String.Join(" | ", AllText(f))))
                    f.DialogResult = DialogResult.OK
                    f.Close()
                End If
            Next
        End Sub

        Private Shared Iterator Function AllText(ByVal c As Control) As IEnumerable(Of String)
            If c.Text <> "" Then Yield c.Text
            For Each child As Control In c.Controls
                For Each t In AllText(child)
                    Yield t
                Next
            Next
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _timer.Dispose()
        End Sub
    End Class

    Private Shared Function NewStudy() As Data.Hazop
        Dim study As New Data.Hazop
        study.PostRead(Nothing)
        study.AddDefaultRankingFields()
        Return study
    End Function

    ' One node, parameter, guide word and session with one study record.
    Private Shared Function BuildStudy() As Data.Hazop
        Dim h = NewStudy()
        Dim session As New Session("S1", New DateTime(2024, 1, 2, 10, 0, 0), h.Setup.SetupCustomSession) : h.Sessions.Add(session)
        Dim node As New Node("Node A", h.Setup.SetupCustomNode) : h.Nodes.Add(node)
        Dim parameter As New Parameter("Flow", h.Setup.SetupCustomParameter) : h.Parameters.Add(parameter)
        Dim guideWord As New GuideWord("More", h.Setup.SetupCustomGuideWord) : h.GuideWords.Add(guideWord)
        Dim record As New StudyRecord(h.Setup.SetupStudyGrid.CustomColumns)
        record.NodeID = node.ID : record.ParameterID = parameter.ID : record.GuideWordID = guideWord.ID : record.SessionID = session.ID
        h.StudyRecords.Add(record)
        Dim cause As New Cause("Pump fails", h.Setup.SetupCustomCause) : h.Causes.Add(cause)
        h.StudyRecordCauses.Add(New StudyRecordCause(record.ID, cause.ID))
        Return h
    End Function

    ' Messages the start-up of a main form raises for missing installed data, not for these screens.
    Private Shared Function ScreenErrors(ByVal closer As DialogCloser) As List(Of String)
        Return closer.Messages.Where(Function(m) Not m.Contains("reports data directory")).ToList
    End Function

    Private Shared Function Deepest(ByVal n As TreeNode) As TreeNode
        While n.Nodes.Count > 0
            n = n.Nodes(0)
        End While
        Return n
    End Function

    ' The Study screen hosted in the form as the main form hosts it, showing the deepest node.
    Private Shared Function OpenStudyOnDeepestNode(ByVal form As Form, ByVal h As Data.Hazop) As ControlStudy
        Dim study = CType(AppUtilities.ShowHostedControl(form.Controls, "Hazop.ControlStudy"), ControlStudy)
        form.Show()
        study.LoadData(h)
        study.tvwTree.SelectedNode = Deepest(study.tvwTree.Nodes(0))
        Application.DoEvents()
        Return study
    End Function
    ' The Study screen as the main form hosts it: a study record added on a guide word, deleted
    ' through the Edit menu's Delete, and brought back by undo.
    <Fact>
    Public Sub StudyGridAddsDeletesAndUndoes()
        Dim h = BuildStudy()
        Using closer As New DialogCloser, form As New Form With {.Width = 1200, .Height = 800}
            h.PostRead(New FormMain)
            Dim study = OpenStudyOnDeepestNode(form, h)
            Dim grid = CType(study.splSplit.Panel2.Controls(0), ControlStudyRecords).ctlGrid
            Assert.Equal(2, grid.Rows.Count)

            ' An edit in the row current since loading is one step once the row is left.
            grid.Focus()
            Dim undoSteps = h._undo.Count
            grid.Rows(0).Cells(0).Value = New GuidExs
            grid.CurrentCell = grid.Rows(1).Cells(0)
            Assert.Equal("Edit study record", h._undo.Item(h._undo.Count - 1).Label)
            Assert.Equal(0, h.StudyRecordCauses.Count)
            Assert.Equal(1, h.StudyRecords.Count)
            undoSteps = h._undo.Count

            grid.Command(ControlStudyGrid.CommandType.Add)
            Application.DoEvents()
            Assert.Equal(2, h.StudyRecords.Count)
            ' Leaving the new row records it as one step.
            grid.CurrentCell = grid.Rows(0).Cells(0)
            Assert.Equal({"Add study record"}, Enumerable.Range(undoSteps, h._undo.Count - undoSteps).Select(Function(i) h._undo.Item(i).Label))
            grid.ClearSelection()
            grid.Rows(1).Selected = True
            study.DeleteClick()
            Application.DoEvents()
            Assert.Equal(1, h.StudyRecords.Count)
            Assert.Equal("Delete study record", h._undo.Item(h._undo.Count - 1).Label)

            h._undo.Undo()
            Assert.Equal(2, h.StudyRecords.Count)
            Assert.True(h._undo.Count > undoSteps)
            ' A column move is one undo step, however often the grid is saved after it.
            grid.Columns(grid.Columns.Count - 1).DisplayIndex = grid.Columns.Count - 2
            grid.SaveData()
            grid.SaveData()
            Assert.Equal("Column position", h._undo.Item(h._undo.Count - 1).Label)
            Assert.NotEqual("Column position", h._undo.Item(h._undo.Count - 2).Label)
            Assert.Empty(ScreenErrors(closer))
        End Using
    End Sub

    ' The Risk Ranking screen as the main form hosts it: a pre-defined ranking is added and shown
    ' with its fields, its matrix opens a cell editor, and the study record then gets the default
    ' inputs and the matching output through FormUpdateStudyRiskRankingValues.
    <Fact>
    Public Sub RiskRankingScreenAddsPredefinedRankingAndFillsStudyValues()
        Dim h = BuildStudy()
        Using closer As New DialogCloser, form As New Form With {.Width = 1200, .Height = 800}
            h.PostRead(New FormMain)
            Dim screen = CType(AppUtilities.ShowHostedControl(form.Controls, "Hazop.ControlRiskRankings"), ControlRiskRankings)
            form.Show()
            screen.LoadData(h)
            screen.Add(NodeItem.NodeType.RiskRankingPredefined)
            Application.DoEvents()
            Assert.Equal(1, h.RiskRankings.Count)
            Dim ranking = CType(screen.splSplit.Panel2.Controls(0), ControlRiskRanking)
            Assert.Equal("Safety Ranking", ranking.NameTextBox.Text)
            Assert.Equal("Likelihood", ranking.cmbInput1.Text)

            screen.tvwTree.SelectedNode = screen.tvwTree.Nodes(0).Nodes(0)
            Application.DoEvents()
            Dim matrix = CType(screen.splSplit.Panel2.Controls(0), ControlRiskRankingMatrix).ctlRiskMatrix
            Assert.Equal(4, matrix.Rows.Count)
            ' Painting the row headers leaves the shared default text format, which reports use, alone.
            matrix.Refresh()
            Assert.Equal(System.Drawing.StringAlignment.Near, System.Drawing.StringFormat.GenericDefault.Alignment)
            matrix.CurrentCell = matrix.Rows(1).Cells(1)
            matrix.BeginEdit(False)
            Assert.IsType(Of ControlRiskRankingMatrixValueEditor)(matrix.EditingControl)

            Using update As New FormUpdateStudyRiskRankingValues(h, h.RiskRankings)
                update.Show()
                For i = 0 To update.ctlValues.Rows.Count - 1
                    ' The first value of each input field: Remote, then Minor.
                    update.ctlValues.CurrentCell = update.ctlValues.Rows(i).Cells(1)
                    update.ctlValues.Rows(i).Cells(1).Value = CType(update.ctlValues.Columns(1), RiskRankingInputFieldValueColumn).Values(0).ID
                Next
                update.btnOK.PerformClick()
            End Using
            Dim cell = CType(h.RiskRankingMatrixValues.FindByID(CType(h.StudyRecords(0).SafetyRanking, Guid)), RiskRankingMatrixValue)
            Assert.Equal("Low", CType(h.RiskRankingOutputFieldValues.FindByID(cell.OutputFieldValueID), Value).Name)
            ' Only the prompt about existing study records and the choice of ranking came up.
            Dim shown = ScreenErrors(closer)
            Assert.Equal(2, shown.Count)
            Assert.StartsWith("The project contains", shown(0))
            Assert.StartsWith("Select Pre-defined Risk Ranking", shown(1))
        End Using
    End Sub

    ' The output field's Values dialog of the Risk Ranking screen, built as the screen builds it,
    ' keeps every value it shows, paints each swatch, and a value added there paints its own.
    <Fact>
    Public Sub OutputValuesDialogKeepsItsValuesAndPaintsTheAddedOne()
        Dim h = NewStudy()
        Dim fieldID = h.RiskRankingOutputFields(0).ID
        h.RiskRankingOutputFieldValues.Add(New RiskRankingOutputFieldValue(fieldID, "Low", "", New Calbezo.Reporting.Color(System.Drawing.Color.PaleGreen)))
        Using closer As New DialogCloser, dialog As New FormSelectRiskRankingOutputValues(New Button, h.RiskRankingOutputFieldValues, h.RiskRankingOutputFieldValues.GetSubset(fieldID), fieldID, False)
            Assert.Equal(1, dialog.ctlGrid.Rows.Count)
            ' Loading the filled grid again keeps its value.
            dialog.ctlGrid.Load(h.RiskRankingOutputFieldValues, h.RiskRankingOutputFieldValues.GetSubset(fieldID), fieldID)
            Assert.Equal(1, dialog.ctlGrid.Rows.Count)
            dialog.ctlGrid.Add()
            Using picture As New System.Drawing.Bitmap(dialog.ctlGrid.Width, dialog.ctlGrid.Height)
                dialog.ctlGrid.DrawToBitmap(picture, New System.Drawing.Rectangle(0, 0, picture.Width, picture.Height))
                Dim swatch = dialog.ctlGrid.GetCellDisplayRectangle(2, 0, False)
                Assert.Equal(System.Drawing.Color.PaleGreen.ToArgb, picture.GetPixel(swatch.X + swatch.Width \ 2, swatch.Y + swatch.Height \ 2).ToArgb)
            End Using
            Assert.Empty(closer.Messages)
            Assert.Equal(2, h.RiskRankingOutputFieldValues.GetSubset(fieldID).Count)
        End Using
    End Sub

    ' The input and output Values dialogs refuse a blank or duplicate (other case) name as it is
    ' typed and do not close with it; a good name then becomes the added value.
    <Fact>
    Public Sub ValuesDialogsRefuseBlankAndDuplicateNames()
        Dim h = NewStudy()
        Dim inputID = h.RiskRankingInputFields(0).ID
        h.RiskRankingInputFieldValues.Add(New Value With {.ParentID = inputID, .Name = "Low"})
        Dim outputID = h.RiskRankingOutputFields(0).ID
        h.RiskRankingOutputFieldValues.Add(New RiskRankingOutputFieldValue(outputID, "Low", "", New Calbezo.Reporting.Color(System.Drawing.Color.PaleGreen)))
        Using closer As New DialogCloser,
              inputs As New FormSelectValues(New Button, h.RiskRankingInputFieldValues, h.RiskRankingInputFieldValues.GetSubset(inputID), inputID, False),
              outputs As New FormSelectRiskRankingOutputValues(New Button, h.RiskRankingOutputFieldValues, h.RiskRankingOutputFieldValues.GetSubset(outputID), outputID, False)
            For Each dialog In New (Form, DataGridView, Button, Button)() {(inputs, inputs.ctlValueGrid, inputs.btnAdd, inputs.btnClose), (outputs, outputs.ctlGrid, outputs.btnAdd, outputs.btnClose)}
                Dim grid = dialog.Item2
                dialog.Item1.Show()
                dialog.Item3.PerformClick()
                For Each refused In {("", "Value must be non-blank."), ("low", "Value must be unique.")}
                    grid.EditingControl.Text = refused.Item1
                    Assert.False(grid.EndEdit())
                    Assert.Equal(refused.Item2, grid.Rows(1).ErrorText)
                    dialog.Item4.PerformClick()
                    Assert.True(dialog.Item1.Visible)
                Next
                grid.EditingControl.Text = "High"
                Assert.True(grid.EndEdit())
                Assert.Equal({"Low", "High"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).FormattedValue))
                dialog.Item4.PerformClick()
                Assert.False(dialog.Item1.Visible)
            Next
            Assert.Contains(h.RiskRankingOutputFieldValues.Cast(Of Value), Function(v) v.Name = "High")
        End Using
    End Sub

    ' Copy and paste of a study record on the Study screen brings its cause links along.
    <Fact>
    Public Sub StudyGridCopiesAndPastesRecordWithCauses()
        Dim h = BuildStudy()
        Using closer As New DialogCloser, form As New Form With {.Width = 1200, .Height = 800}
            h.PostRead(New FormMain)
            Dim study = OpenStudyOnDeepestNode(form, h)
            Dim grid = CType(study.splSplit.Panel2.Controls(0), ControlStudyRecords).ctlGrid
            grid.ClearSelection()
            grid.Rows(0).Selected = True
            study.CopyClick(Clipboard.CopyMode.Copy)
            ' Pasted with the new-record row current, which adds no record by itself.
            grid.CurrentCell = grid.Rows(1).Cells(0)
            study.PasteClick()
            Application.DoEvents()
            Assert.Equal(2, h.StudyRecords.Count)
            Assert.Equal(2, h.StudyRecordCauses.Count)
            Assert.Equal(3, grid.Rows.Count)
            Assert.Equal(1, CType(grid.Rows(1).Cells(0).Value, GuidExs).Count)
            Assert.Empty(ScreenErrors(closer))
            ' On a node without records, where the record's parameter is not selected, nothing is
            ' pasted and the user is told why.
            Dim other As New Node("Node B", h.Setup.SetupCustomNode) : h.Nodes.Add(other)
            h.NodeParameters.Cast(Of NodeParameter).Single(Function(np) np.NodeID = other.ID).Selected = False
            grid.LoadData(h, h.Sessions(0).ID, other.ID, Guid.Empty, Guid.Empty, Guid.Empty, False, True)
            study.PasteClick()
            Assert.Equal(2, h.StudyRecords.Count)
            Assert.Contains(closer.Messages, Function(m) m.Contains("not selected"))
        End Using
    End Sub

    ' An action added in the study grid's Actions cell of a new record: the blank entry Add makes
    ' keeps the cell editing (it is never pushed), and the typed name becomes a new linked action.
    <Fact>
    Public Sub StudyGridAddsActionInActionsCell()
        Dim h = BuildStudy()
        Using closer As New DialogCloser, form As New Form With {.Width = 1200, .Height = 800}
            h.PostRead(New FormMain)
            Dim study = OpenStudyOnDeepestNode(form, h)
            Dim grid = CType(study.splSplit.Panel2.Controls(0), ControlStudyRecords).ctlGrid
            grid.Focus()
            ' Editing starts in the new-record row, which adds the record.
            grid.CurrentCell = grid.Rows(1).Cells(grid.Columns("actions").Index)
            grid.BeginEdit(False)
            Application.DoEvents()
            Dim editor = CType(grid.EditingControl, ControlStudyCollectionEditor)
            editor.lnkAdd.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(editor.lnkAdd, {EventArgs.Empty})
            Application.DoEvents()
            grid.EndEdit()
            Assert.True(grid.IsCurrentCellInEditMode)
            Assert.Empty(h.StudyRecordActions)

            Dim names = editor.dtgGrid
            names.CurrentCell = names.Rows(0).Cells(1)
            names.BeginEdit(False)
            CType(names.EditingControl, ControlStudyCollectionCellEditor).TextValue = "Check pump"
            names.EndEdit()
            grid.EndEdit()
            Assert.False(grid.IsCurrentCellInEditMode)
            Dim action = CType(h.Actions.FindByName("Check pump"), Action)
            Assert.Equal(h.StudyRecords(1).ID, h.StudyRecordActions(0).StudyRecordID)
            Assert.Equal(action.ID, h.StudyRecordActions(0).ActionID)
            Assert.Empty(ScreenErrors(closer))
        End Using
    End Sub

    ' The pick list shown as a cause name is edited must leave the keyboard with the name's editor.
    <Fact>
    Public Sub StudyGridCauseEditorKeepsKeyboardFromPickList()
        Dim h = BuildStudy()
        Using closer As New DialogCloser, form As New Form With {.Width = 1200, .Height = 800}
            h.PostRead(New FormMain)
            Dim study = OpenStudyOnDeepestNode(form, h)
            Dim grid = CType(study.splSplit.Panel2.Controls(0), ControlStudyRecords).ctlGrid
            grid.Focus()
            grid.CurrentCell = grid.Rows(0).Cells(grid.Columns("causes").Index)
            grid.BeginEdit(False)
            Application.DoEvents()
            Dim names = CType(grid.EditingControl, ControlStudyCollectionEditor).dtgGrid
            names.Focus()
            names.CurrentCell = names.Rows(0).Cells(1)
            names.BeginEdit(False)
            Application.DoEvents()
            Assert.True(CType(names.EditingControl, ControlStudyCollectionCellEditor).txtText.Focused)
            names.CancelEdit()
            names.EndEdit()
            Assert.Empty(ScreenErrors(closer))
        End Using
    End Sub

    ' Cells are measured in their style's font, wrapped to the width only when the style wraps.
    <Fact>
    Public Sub TextHelperWrapsOnlyWhenTheStyleWraps()
        Dim text = "pump fails and the tank overflows into the bund"
        Using bmp As New System.Drawing.Bitmap(10, 10), g = System.Drawing.Graphics.FromImage(bmp)
            Dim style As New DataGridViewCellStyle With {.Font = New System.Drawing.Font("Arial", 10), .WrapMode = DataGridViewTriState.False}
            Dim narrow As New System.Drawing.Rectangle(0, 0, 60, 21)
            Dim oneLine = AppUtilities.MeasureStringHeight(g, narrow, text, style)
            Assert.Equal(oneLine, AppUtilities.MeasureStringHeight(g, narrow, "", style))
            style.WrapMode = DataGridViewTriState.True
            Assert.True(AppUtilities.MeasureStringHeight(g, narrow, text, style) > 2 * (oneLine - 4))
            Assert.True(AppUtilities.MeasureStringWidth(g, text, style) > AppUtilities.MeasureStringWidth(g, "pump", style))
        End Using
    End Sub

    ' The Analysis summary lists the counts of the study it is given.
    <Fact>
    Public Sub AnalysisSummaryListsStudyCounts()
        Dim h = BuildStudy()
        Using closer As New DialogCloser
            h.PostRead(New FormMain)
            Using summary As New ControlAnalysisSummaryDetail
                summary.LoadData(h)
                Assert.Equal(h.AnalysisSummary.Count, summary.ctlGrid.Rows.Count)
                Assert.Contains(h.AnalysisSummary.Cast(Of Object), Function(l) CType(l, AnalysisSummaryLine).Value = "1")
            End Using
            Assert.Empty(ScreenErrors(closer))
        End Using
    End Sub

End Class
