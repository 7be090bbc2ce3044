' Shows a risk ranking as a matrix grid with axis captions, plus a lock check box that decides
' whether the grid can be edited. LoadData binds the ranking, fills the grid and captions the axes
' from the ranking's two input fields. It then applies the lock state through MakeDataEditable,
' which the check box handler also calls. SaveData takes its modified flag from the grid before
' saving through the base class.
Imports Calbezo.Hazop.DataBinding
Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting

Public Class ControlRiskRankingMatrix
    Inherits ControlBase

    Dim DataBindings As New DataBindings

    Public Sub New()
        InitializeComponent()
        Service.SetControlsLanguage(Me.Controls, True)

        AddHandler chkStudyLocked.CheckedChanged, AddressOf chkStudyLocked_CheckedChanged
    End Sub

    Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop, ByVal ObjectData As Data.ObjectBase)

        CreateCustomControls(HazopData, Nothing, DataBindings, Nothing, Nothing)
        DataBindings.Clear(True)
        Initialise(ObjectData, DataBindings, Nothing)
        ' Load the databindings and set the data source for the controls 
        DataBindings.Load(ObjectData)

        ' Load the risk matrix
        ctlRiskMatrix.LoadData(Me.HazopData, ObjectData)

        ' ObjectData must be a RiskRanking here; its first input field gives the column axis and
        ' its second gives the row axis.
        Dim RiskRanking As data.RiskRanking = ObjectData

        ' Axis descriptors
        Dim InputField1 As RiskRankingInputField = Me.HazopData.RiskRankingInputFields.FindByID(RiskRanking.Inputfield1ID)
        Dim InputField2 As RiskRankingInputField = Me.HazopData.RiskRankingInputFields.FindByID(RiskRanking.InputField2ID)

        ' A CustomFieldIndex of -1 means the input field carries its own label; any other value
        ' indexes a custom column of the study grid setup, and that column's label is used
        ' instead.
        If InputField1.CustomFieldIndex = -1 Then
            labXAxis.Label = InputField1.Label
        Else
            labXAxis.Label = HazopData.Setup.SetupStudyGrid.CustomColumns(InputField1.CustomFieldIndex).CustomField.Label
        End If
        If InputField2.CustomFieldIndex = -1 Then
            labYAxis.Label = InputField2.Label
        Else
            labYAxis.Label = HazopData.Setup.SetupStudyGrid.CustomColumns(InputField2.CustomFieldIndex).CustomField.Label
        End If
        ' Sized after the grid's LoadData, which sets the grid's width and height from the value
        ' counts.
        labXAxis.Width = ctlRiskMatrix.Width
        labYAxis.Height = ctlRiskMatrix.Height

        ' The handler is detached while Checked is set, so loading raises no warning; the editable
        ' state is applied below.
        RemoveHandler chkStudyLocked.CheckedChanged, AddressOf chkStudyLocked_CheckedChanged
        chkStudyLocked.Checked = RiskRanking.Locked
        AddHandler chkStudyLocked.CheckedChanged, AddressOf chkStudyLocked_CheckedChanged

        MakeDataEditable()

        ' Cleared last so the loading steps above are not counted as a user change.
        IsModified = False
    End Sub

    Public Overrides Function SaveData() As Boolean

        ' The grid's comparison of its matrix values replaces whatever flag was held before.
        MyBase.IsModified = ctlRiskMatrix.IsModified

        Return MyBase.SaveData()

    End Function

    Public Overrides ReadOnly Property UndoLabel() As String
        Get
            Return Translation.TranslateText("Edit risk ranking matrix")
        End Get
    End Property

    Private Sub chkStudyLocked_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Only unlocking warns; checking the box just reapplies the read-only state.
            If chkStudyLocked.Checked = False Then
                AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("This will allow you to modify values.") + vbCrLf + vbCrLf + Translation.TranslateText("The modified values will be reflected in the study."))
            End If
            MakeDataEditable()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Editing is blocked only when the ranking is locked and the box is still checked. An unlocked
    ''' ranking leaves the box disabled, since there is no lock to lift. Example: Locked True with
    ''' the box unchecked gives enabled parts and a writable grid.
    ''' </summary>
    Private Sub MakeDataEditable()

        Dim RiskRanking As data.RiskRanking = ObjectData

        Dim DataIsEditable As Boolean = True

        If RiskRanking.Locked = True Then
            chkStudyLocked.Enabled = True
            If chkStudyLocked.Checked = True Then
                DataIsEditable = False
            End If
        Else
            chkStudyLocked.Enabled = False
        End If

        If Not DataIsEditable Then
            EnableControlParts(False)
        Else
            EnableControlParts(True)
        End If

        ' Read-only follows the box alone, not DataIsEditable.
        If chkStudyLocked.Checked = True Then
            ctlRiskMatrix.ReadOnly = True
            ctlRiskMatrix.SelectionMode = DataGridViewSelectionMode.ColumnHeaderSelect
        Else
            ctlRiskMatrix.ReadOnly = False
            ctlRiskMatrix.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
        End If
    End Sub

    Private Sub EnableControlParts(ByVal Enable As Boolean)
        labXAxis.Enabled = Enable
        labYAxis.Enabled = Enable
        ctlRiskMatrix.Enabled = Enable
    End Sub
End Class
