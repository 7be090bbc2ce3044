' Lets the user choose which kinds of records to keep from a template study file. The constructor
' loads the file into _data, and the Data property exposes it. Ticking a checkbox forces on the
' boxes it depends on. Pressing OK prunes _data of every unticked kind before closing with an OK
' result. Cancel closes without pruning, so _data stays as loaded.
Partial Public Class FormSelectTemplateData
    Private _data As Data.Hazop
    Public ReadOnly Property Data() As Data.Hazop
        Get
            Return _data
        End Get
    End Property

    ''' <summary>
    ''' The template is read before InitializeComponent, so _data is available to the Setup check at
    ''' the end of the constructor.
    ''' </summary>
    Public Sub New(mainForm As FormMain, Filename As String)
        ' Load data from template
        _data = Project.ReadData(mainForm, Filename)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Localization
        Reporting.Service.SetFormLanguage(Me, False)

        ' Add any initialization after the InitializeComponent() call.
        AddHandler btnCancel.Click, AddressOf Control_Click
        AddHandler btnOK.Click, AddressOf Control_Click
        AddHandler btnSelectAll.Click, AddressOf Control_Click

        ' Only checkboxes placed directly in pnlControls are wired, and every one shares the same
        ' handler.
        For Each c As Control In pnlControls.Controls
            If TypeOf (c) Is CheckBox Then
                Dim check As CheckBox = CType(c, CheckBox)
                AddHandler check.CheckedChanged, AddressOf CheckBox_CheckedChanged
            End If
        Next

        ' The deviations box is relabelled to match how the template's setup defines deviations.
        If _data.Setup.SetupDeviations.UseParameterGuideWords = True Then
            chkDeviations.Text = Translation.TranslateText("Parameters & guide words")
        Else
            chkDeviations.Text = Translation.TranslateText("Deviations")
        End If
    End Sub

    Private Sub Control_Click(sender As Object, e As EventArgs)
        Try
            ' SetDataSelection runs before the dialog result is set, so an exception during
            ' pruning skips closing and goes to the exception dialog instead.
            If sender Is btnOK Then
                SetDataSelection()
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            ElseIf sender Is btnCancel Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            ElseIf sender Is btnSelectAll Then
                ' Each box that changes raises CheckedChanged, which reruns
                ' ApplyCheckboxDependencies. Select all therefore also leaves the dependent boxes
                ' greyed out.
                For Each c As Control In pnlControls.Controls
                    If TypeOf (c) Is CheckBox Then
                        Dim check As CheckBox = CType(c, CheckBox)
                        check.Checked = True
                    End If
                Next
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Every checkbox change recomputes all dependencies from the current box states rather than
    ''' reacting to the single box that changed.
    ''' </summary>
    Private Sub CheckBox_CheckedChanged(sender As Object, e As EventArgs)
        Try
            ApplyCheckboxDependencies()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The blocks run in order from requiring box to required box, so a chain resolves in one pass.
    ''' For example, ticking chkRiskRanking ticks chkStudyRecords, that block then ticks chkNodes,
    ''' and the last block ticks chkDrawings. Forced ticks raise CheckedChanged again, but they only
    ''' ever set True, so the re-entry settles.
    ''' </summary>
    Private Sub ApplyCheckboxDependencies()
        If chkPersonnel.Checked = True Then
            chkCompanies.Checked = True
            chkCompanies.Enabled = False
        Else
            chkCompanies.Enabled = True
        End If

        If chkSessionPersonnel.Checked = True Then
            chkSessions.Checked = True
            chkCompanies.Checked = True
            chkPersonnel.Checked = True
            chkSessions.Enabled = False
            chkCompanies.Enabled = False
            chkPersonnel.Enabled = False
        Else
            chkSessions.Enabled = True
            chkPersonnel.Enabled = True
            chkCompanies.Enabled = True
        End If

        If chkRiskRanking.Checked = True Then
            chkStudyRecords.Checked = True
            chkStudyRecords.Enabled = False
        Else
            chkStudyRecords.Enabled = True
        End If

        ' Study records need nodes, deviations and sessions, so those boxes are locked on while
        ' records are kept.
        If chkStudyRecords.Checked = True Then
            chkNodes.Checked = True
            chkDeviations.Checked = True
            chkSessions.Checked = True
            chkNodes.Enabled = False
            chkDeviations.Enabled = False
            chkSessions.Enabled = False
        Else
            chkNodes.Enabled = True
            chkDeviations.Enabled = True
            chkSessions.Enabled = True
        End If

        If chkTasks.Checked = True Then
            chkActions.Checked = True
            chkActions.Enabled = False
        Else
            chkActions.Enabled = True
        End If

        If chkNodes.Checked = True Then
            chkDrawings.Checked = True
            chkDrawings.Enabled = False
        Else
            chkDrawings.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Prunes _data in place, and this cannot be undone. Unticked kinds are deleted and ticked
    ''' ones are left as loaded. Data returns the pruned study afterwards.
    ''' </summary>
    Private Sub SetDataSelection()
        ' Delete the data to remove
        Dim summary As Data.Summary = _data.Summary
        ' customFields is only loaded when the summary is dropped.
        Dim customFields As List(Of Data.CustomField)
        Dim i As Integer
        If chkSummary.Checked = False Then
            summary.Comments = ""
            summary.CompanyID = Guid.Empty
            summary.Description = ""
            summary.HazopManagerID = Guid.Empty
            customFields = _data.Setup.SetupCustomSummary.GetCustomFields()
            ' The summary indexer runs from 1 to DefaultCount while the list is zero-based. Slot 1
            ' therefore pairs with customFields(0), and the list must hold at least DefaultCount
            ' entries.
            For i = 1 To AppUtilities.DefaultCount
                summary(i) = Nothing
                customFields(i - 1).Visible = False
            Next
        Else
            ' The summary is kept but the people or companies it refers to may be removed, so
            ' those ids are blanked rather than left pointing at deleted rows.
            If chkPersonnel.Checked = False Then
                summary.HazopManagerID = Guid.Empty
            End If
            If chkCompanies.Checked = False Then
                summary.CompanyID = Guid.Empty
            End If
        End If
        summary = Nothing

        ' Within each kind, the dependent value collections are deleted before the collection they
        ' belong to, such as RiskRankings or StudyRecords.
        If chkRiskRanking.Checked = False Then
            _data.RiskRankingInputFieldValues.DeleteAll(True)
            _data.RiskRankingMatrixValues.DeleteAll(True)
            _data.RiskRankingOutputFieldValues.DeleteAll(True)
            _data.RiskRankings.DeleteAll(True)
        End If


        If chkStudyRecords.Checked = False Then
            _data.StudyRecordActions.DeleteAll(True)
            _data.StudyRecordCauses.DeleteAll(True)
            _data.StudyRecordConsequences.DeleteAll(True)
            _data.StudyRecordSafeguards.DeleteAll(True)
            _data.StudyRecords.DeleteAll(True)
        End If

        If chkSessionPersonnel.Checked = False Then
            _data.SessionParticipants.DeleteAll(True)
        End If

        If chkSessions.Checked = False Then
            _data.Sessions.DeleteAll(True)
        End If

        ' Responsible person ids on tasks and actions are cleared before Persons is emptied, so
        ' kept tasks and actions do not refer to removed people.
        If chkPersonnel.Checked = False Then
            For Each task As Data.Task In _data.Tasks
                task.ResponsiblePersonID = Guid.Empty
            Next
            For Each action As Data.Action In _data.Actions
                action.ResponsiblePersonID = Guid.Empty
            Next
            _data.Persons.DeleteAll(True)
        End If

        If chkCompanies.Checked = False Then
            _data.Companies.DeleteAll(True)
        End If

        If chkNodes.Checked = False Then
            _data.Nodes.DeleteAll(True)
        End If

        If chkDrawings.Checked = False Then
            _data.Drawings.DeleteAll(True)
            _data.NodeDrawings.DeleteAll(True)
        End If

        ' Deviations and all of their parameter and guide word tables go together under one
        ' checkbox, matching the relabelled chkDeviations.
        If chkDeviations.Checked = False Then
            _data.Deviations.DeleteAll(True)
            _data.GuideWords.DeleteAll(True)
            _data.Parameters.DeleteAll(True)
            _data.ParameterGuideWords.DeleteAll(True)
            _data.NodeParameters.DeleteAll(True)
        End If

        ' Tasks are deleted before Actions. The dependency rules allow actions to be kept when
        ' tasks are dropped, but never the reverse.
        If chkTasks.Checked = False Then
            _data.Tasks.DeleteAll(True)
        End If

        If chkActions.Checked = False Then
            _data.Actions.DeleteAll(True)
        End If

        If chkCauses.Checked = False Then
            _data.Causes.DeleteAll(True)
        End If

        If chkConsequences.Checked = False Then
            _data.Consequences.DeleteAll(True)
        End If

        If chkSafeguards.Checked = False Then
            _data.Safeguards.DeleteAll(True)
        End If
    End Sub


End Class
