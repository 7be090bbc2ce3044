' A user control that edits one risk ranking matrix value through a checkbox for its critical flag
' and a combo box that picks an output field value. Initialise fills the combo with list items
' carrying each output value's name and ID. Assigning Value then pushes that object's fields into
' the two controls. User edits write straight back into the same held object and end in the
' overridable OnValueChanged hook, which subclasses use to react.
Imports System.Windows.Forms

Public Class ControlRiskRankingMatrixValue
    Private dataRiskRankingMatrixValue As Data.RiskRankingMatrixValue

    Public Property Value() As Data.RiskRankingMatrixValue
        Get
            Return dataRiskRankingMatrixValue
        End Get
        Set(ByVal value As Data.RiskRankingMatrixValue)
            dataRiskRankingMatrixValue = value
            chkCritical.Checked = value.Critical
            ' Initialise must have run first, or the combo has no items whose value can match this
            ' ID.
            Reporting.Service.ComboBoxSelectByValue(cmbOutputs, value.OutputFieldValueID, -1)
        End Set
    End Property

    Public Sub New()

        InitializeComponent()

        Reporting.Service.SetControlsLanguage(Controls, True)

        ' Add event handlers
        AddHandler chkCritical.CheckedChanged, AddressOf ControlChanged
        AddHandler cmbOutputs.SelectedIndexChanged, AddressOf ControlChanged

    End Sub

    Public Sub Initialise(ByVal OutputFieldValues As Data.RiskRankingOutputFieldValues)
        cmbOutputs.Items.Clear()

        For Each riskRankingOutputFieldValue As Data.RiskRankingOutputFieldValue In OutputFieldValues
            cmbOutputs.Items.Add(New Reporting.ListItem(riskRankingOutputFieldValue.Name, riskRankingOutputFieldValue.ID))
        Next
    End Sub

    ''' <summary>
    ''' Shared handler for both controls, so the sender decides which field of the held object is
    ''' updated.
    ''' </summary>
    Private Sub ControlChanged(sender As System.Object, e As System.EventArgs)

        Try

            ' If the selection is cleared, the stored ID stays unchanged, but OnValueChanged is
            ' still called below.
            If sender Is cmbOutputs AndAlso cmbOutputs.SelectedItem IsNot Nothing Then
                dataRiskRankingMatrixValue.OutputFieldValueID = DirectCast(cmbOutputs.SelectedItem, Reporting.ListItem).Value
            ElseIf sender Is chkCritical Then
                dataRiskRankingMatrixValue.Critical = chkCritical.Checked
            End If

            OnValueChanged(Me, New EventArgs)

        Catch ex As Exception
            ' Exceptions are shown in a dialog instead of escaping the event handler.
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Empty by default; derived controls override it to learn that the held value was edited.
    ''' </summary>
    Protected Overridable Sub OnValueChanged(ByVal sender As Object, ByVal eventargs As System.EventArgs)

    End Sub


End Class
