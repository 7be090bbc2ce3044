''' <summary>
''' Binds a SetupDeviations object's UseParameterGuideWords flag, as a Boolean, to the
''' UseParametersAndGuideWords and UseDeviations controls. The binding is added once in the
''' constructor. On each LoadData the control first builds custom controls, then clears the binding
''' set, passes the data to the base and loads the bindings from ObjectData.
''' </summary>
Public Class ControlSetupDeviationsDetail
    Inherits Calbezo.Hazop.ControlBase

    Private bindings As New DataBinding.DataBindings

    Public Overloads Sub LoadData(ByVal HazopData As Data.Hazop, ByVal Data As Data.SetupDeviations)
        CreateCustomControls(HazopData, Nothing, bindings, Nothing, Nothing)

        bindings.Clear(True)
        ' Initialise receives the new data before Load reads ObjectData.
        Initialise(Data, bindings, Nothing)
        bindings.Load(ObjectData)
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        bindings.Add(New DataBinding.DataBinding(New Control() {Me.UseParametersAndGuideWords, Me.UseDeviations}, NameOf(Data.SetupDeviations.UseParameterGuideWords), DataBinding.DataBinding.ControlTypeOptions.BooleanValue, False))

        ' Runs after the binding is added, on the whole Controls collection.
        Reporting.Service.SetControlsLanguage(Me.Controls, True)
    End Sub

    Public Overrides ReadOnly Property UndoLabel() As String
        Get
            ' Translated on every read.
            Return Translation.TranslateText("Edit setup deviations")
        End Get
    End Property

End Class
