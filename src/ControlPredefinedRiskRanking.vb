''' <summary>
''' Edits a PredefinedRiskRanking's cost and safety flags through two check boxes: LoadData copies
''' the flags in after the base load, and SaveData writes them back to the object the base class
''' kept, always returning True, so LoadData must come first.
''' </summary>
Public Class ControlPredefinedRiskRanking
    Inherits ControlBase

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)
    End Sub

    Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop, ByVal ObjectData As Data.ObjectBase)
        MyBase.LoadData(HazopData, ObjectData)
        With CType(ObjectData, PredefinedRiskRanking)
            Me.chkCostRanking.Checked = .CostRanking
            Me.chkSafetyRanking.Checked = .SafetyRanking
        End With
    End Sub

    Public Overrides Function SaveData() As Boolean
        With CType(MyBase.ObjectData, PredefinedRiskRanking)
            .CostRanking = Me.chkCostRanking.Checked
            .SafetyRanking = Me.chkSafetyRanking.Checked
        End With
        Return True
    End Function
End Class
