''' <summary>
''' Hosts two tab pages, a general editor and a parameters editor, and acts as one node editor over
''' both. Only the page currently shown is loaded or saved. Leaving a page saves it, and the switch
''' is cancelled if the save fails. Arriving on a page reloads it. The modified flag combines the
''' base flag with both child editors, and selection changes from the parameters editor are
''' re-raised as this control's own.
''' </summary>
Public Class ControlNode

    Public Event SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' The node name lives in the general editor, so it is read and written there, not in this
    ''' control.
    ''' </summary>
    Public Overrides Property NodeName() As String
        Get
            Return ctlGeneral.NodeName
        End Get
        Set(ByVal Value As String)
            ctlGeneral.NodeName = Value
        End Set
    End Property

    Public Sub New()

        InitializeComponent()

        ' Runs after InitializeComponent because the Controls collection it receives must already
        ' hold the designer-created children.
        Reporting.Service.SetControlsLanguage(Controls, True)

        AddHandler tbcTab.Deselecting, AddressOf tbcTab_Deselecting
        AddHandler tbcTab.Selected, AddressOf tbcTab_Selected
        AddHandler ctlParameters.SelectionChanged, AddressOf ctl_SelectionChanged
    End Sub

    Public Overloads Overrides Sub LoadData(ByVal HazopData As Hazop.Data.Hazop, ByVal ObjectData As Hazop.Data.ObjectBase)
        ' The base call runs first because UpdateForm passes HazopData and ObjectData on to the
        ' child editors.
        MyBase.LoadData(HazopData, ObjectData)

        ' The second tab is titled from the setup flag, using the translated "Parameters" or
        ' "Deviations".
        If HazopData.Setup.SetupDeviations.UseParameterGuideWords Then
            tbpParameters.Text = Translation.TranslateText("Parameters")
        Else
            tbpParameters.Text = Translation.TranslateText("Deviations")
        End If

        UpdateForm()

    End Sub

    ''' <summary>
    ''' Loads only the editor on the visible page. The other page gets its data when tbcTab_Selected
    ''' calls this again after a switch. AddMode is passed only to the general editor.
    ''' </summary>
    Private Sub UpdateForm()
        If tbcTab.SelectedTab Is tbpGeneral Then
            ctlGeneral.AddMode = AddMode
            ctlGeneral.LoadData(HazopData, ObjectData)
        ElseIf tbcTab.SelectedTab Is tbpParameters Then
            ctlParameters.LoadData(HazopData, ObjectData)
        End If
    End Sub
    ''' <summary>
    ''' Saves only the visible page's editor. If neither known page is selected, the function falls
    ''' off the end and returns False.
    ''' </summary>
    Public Overloads Overrides Function SaveData() As Boolean
        If tbcTab.SelectedTab Is tbpGeneral Then
            Return ctlGeneral.SaveData()
        ElseIf tbcTab.SelectedTab Is tbpParameters Then
            Return ctlParameters.SaveData()
        End If
    End Function
    ''' <summary>
    ''' If none of the three flags is set, the getter reaches End Get and returns False.
    ''' </summary>
    Public Overrides Property IsModified() As Boolean
        Get
            ' The setter passes the value on to the children, so this reads back what was set.
            If MyBase.IsModified Or _
               ctlGeneral.IsModified Or _
               ctlParameters.IsModified Then
                Return True
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' Assigning False, for example after a save, clears the base flag and both children
            ' together.
            MyBase.IsModified = Value
            ctlGeneral.IsModified = Value
            ctlParameters.IsModified = Value
        End Set
    End Property
    Private Sub tbcTab_Deselecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs)
        Try
            ' A failed save cancels the tab switch and keeps the user's edits on screen. If
            ' SaveData throws, the switch is cancelled as well.
            e.Cancel = Not SaveData()
        Catch ex As Exception
            ' An exception cancels the switch, just as a False from SaveData does, and then shows
            ' the error.
            e.Cancel = True
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    Private Sub tbcTab_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs)
        Try
            ' Reloading on arrival means that returning to a page shows freshly loaded data rather
            ' than stale edits.
            UpdateForm()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    Public Overrides Sub SpellCheckClick()
        ' Spell checking is forwarded only when the general page is visible. On the parameters
        ' page it does nothing.
        If tbcTab.SelectedTab Is tbpGeneral Then
            ctlGeneral.SpellCheckClick()
        End If
    End Sub
    Private Sub ctl_SelectionChanged(ByVal sender As Object, ByVal e As SelectedChangedEventArgs)
        ' Re-raised with Me as sender, so listeners see this node control rather than the inner
        ' parameters editor. The original event args are passed through unchanged.
        RaiseEvent SelectionChanged(Me, e)
    End Sub
End Class
