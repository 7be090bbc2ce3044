' Edits a setup action sheet through a user control that binds one checkbox to the sheet's
' ShowRecordNumber value. LoadData must run before editing: it builds custom controls from the
' Hazop data, clears the bindings, initialises the base with the sheet, then loads bound values
' from ObjectData.
Imports Calbezo.Hazop.DataBinding
Imports Calbezo.Hazop.Data
Imports Calbezo.Hazop.Utils

Partial Public Class ControlSetupActionSheetDetail
    Inherits ControlBase

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Reporting.Service.SetControlsLanguage(Me.Controls, True)

        bindings = New DataBindings

        ' The checkbox is bound as a boolean value.
        bindings.Add(New DataBinding.DataBinding(New System.Windows.Forms.Control() {ShowRecordNumberCheckBox}, "ShowRecordNumber", DataBinding.DataBinding.ControlTypeOptions.BooleanValue, False))
    End Sub


    Public Overloads Sub LoadData(ByVal HazopData As Hazop.Data.Hazop, ByVal Data As SetupActionSheet)
        CreateCustomControls(HazopData, Nothing, bindings, Nothing, Nothing)

        Me.bindings.Clear(True)

        Me.Initialise(Data, bindings, Nothing)

        Me.bindings.Load(ObjectData)
    End Sub

    Public Overrides Function SaveData() As Boolean
        ' The result simply mirrors the base SaveData.
        If MyBase.SaveData Then Return True

        Return False
    End Function

    Public Overrides ReadOnly Property UndoLabel() As String
        Get
            ' The label is translated again on each read.
            Return Translation.TranslateText("Edit setup action sheet")
        End Get
    End Property

    Private bindings As DataBindings

End Class
