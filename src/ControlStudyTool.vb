' Provides a study-grid options panel that lets the user choose a session, a node, and either a
' parameter with a guide word or a single deviation from a loaded HAZOP data set. It also holds
' the grid's edit and font settings. LoadData must run first because it stores the data set that
' every selection handler reads. The combos form a cascade: choosing a node rebuilds the parameter
' list, and choosing a parameter rebuilds the guide-word list. Each selection change raises
' StudySelected with a snapshot of all current choices. The checkbox, radio button and trackbar
' write straight into the per-instance user settings and raise their own events.
Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting

Public Class ControlStudyTool

#Region "Events"
    ''' <summary>
    ''' Carries a snapshot built by GetSelectedEventArgs, so a handler sees every current choice and
    ''' not only the combo that changed, along with which level triggered it.
    ''' </summary>
    Public Event StudySelected(ByVal Sender As Object, ByVal RecordSelect As Calbezo.Hazop.StudyRecordSelect)
    ''' <summary>
    ''' Raised when the option to edit all sessions is changed.
    ''' </summary>
    Public Event StudyEditAllSessionsChanged(ByVal sender As Object, ByVal e As StudyEditAllSessionsEventArgs)
    ''' <summary>
    ''' Raised when the user changes the cell edit setting
    ''' </summary>
    Public Event StudyEditOnCellEntry(ByVal sender As Object, ByVal e As StudyEditOnCellEntryEventArgs)
    ''' <summary>
    ''' Raised when the font size scale is increased or decreased
    ''' </summary>
    Public Event StudyFontSizeIncrease(ByVal sender As Object, ByVal e As StudyFontSizeIncreaseEventArgs)

#End Region

#Region "Properties"
    ''' <summary>
    ''' Reads the Guid stored in the selected session item, which is Guid.Empty for the "&lt;All
    ''' Sessions&gt;" entry or when nothing is selected. The setter selects by value through the
    ''' same helper LoadData uses.
    ''' </summary>
    Public Property SessionID() As Guid
        Get
            If Me.cmbSession.SelectedItem Is Nothing Then
                Return Guid.Empty
            End If
            Dim Value As Object
            Value = CType(Me.cmbSession.SelectedItem, Reporting.ListItem).Value
            If Value Is Nothing Then
                ' Returning Nothing from a Guid property yields Guid.Empty, so a null item value
                ' reads the same as "all sessions".
                Return Nothing
            Else
                Return CType(Value, Guid)
            End If
        End Get
        Set(ByVal value As Guid)
            Reporting.Service.ComboBoxSelectByValue(Me.cmbSession, value, 0)
        End Set
    End Property

#End Region

#Region "Variables"
    ''' <summary>
    ''' Set only by LoadData; the selection handlers, SelectCombos and GetSelectedEventArgs all
    ''' dereference it, so none of them may run before LoadData.
    ''' </summary>
    Private mHazop As Calbezo.Hazop.Data.Hazop

#End Region

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Reporting.Service.SetControlsLanguage(Me.Controls, True)

        ' All four combos share one handler, which tells them apart by sender so the cascade order
        ' stays in one place.
        AddHandler Me.cmbSession.SelectedIndexChanged, AddressOf UserControl_SelectedIndexChanged
        AddHandler Me.cmbNode.SelectedIndexChanged, AddressOf UserControl_SelectedIndexChanged
        AddHandler Me.cmbParameter.SelectedIndexChanged, AddressOf UserControl_SelectedIndexChanged
        AddHandler Me.cmbGuideWord.SelectedIndexChanged, AddressOf UserControl_SelectedIndexChanged

        AddHandler Me.chkEditAllSessions.CheckedChanged, AddressOf UserControl_CheckedChanged
        AddHandler Me.chkCreateActionWhenExistingModified.CheckedChanged, AddressOf UserControl_CheckedChanged

        ' Only the on-entry button is wired; the key-press button's state is read as the opposite
        ' of this one.
        AddHandler Me.rdbCellEditEntry.CheckedChanged, AddressOf UserControl_RadioButtonChanged

        AddHandler Me.trkFontSize.ValueChanged, AddressOf UserControl_TrackbarValueChanged
    End Sub

    ''' <summary>
    ''' Fills the session and node lists and restores the saved settings. Because mHazop is assigned
    ''' first, any selection change raised while filling already has data to read.
    ''' </summary>
    Public Sub LoadData(ByVal HazopData As Data.Hazop, ByVal InitialSession As Guid)

        mHazop = HazopData

        ' The same label and combo serve both modes: in guide-word mode the parameter combo lists
        ' parameters, and otherwise it lists deviations while the guide-word combo is hidden.
        If HazopData.Setup.SetupDeviations.UseParameterGuideWords Then
            Me.lblDeviation.Text = Translation.TranslateText("Parameter") + ":"
            Me.lblGuideWord.Visible = True
            Me.cmbGuideWord.Visible = True
        Else
            Me.lblDeviation.Text = Translation.TranslateText("Deviation") + ":"
            Me.lblGuideWord.Visible = False
            Me.cmbGuideWord.Visible = False
        End If

        Me.cmbSession.Items.Clear()
        Me.cmbNode.Items.Clear()

        ' The leading Guid.Empty item means "all"; SessionID and SelectCombos treat Guid.Empty as
        ' this entry.
        Me.cmbSession.Items.Add(New Reporting.ListItem(Translation.TranslateText("<All Sessions>"), Guid.Empty))

        For Each Session As Calbezo.Hazop.Data.Session In mHazop.Sessions
            Me.cmbSession.Items.Add(New Reporting.ListItem(Session.Name, Session.ID))
        Next

        ' Selecting the initial session can raise StudySelected through the handler while the
        ' control is enabled.
        Reporting.Service.ComboBoxSelectByValue(Me.cmbSession, InitialSession, 0)

        ' Nodes are added but none is selected here, so the parameter and guide-word lists stay as
        ' they are until a node is chosen.
        Me.cmbNode.Items.Add(New Reporting.ListItem(Translation.TranslateText("<All Nodes>"), Guid.Empty))
        For Each Node As Calbezo.Hazop.Data.Node In mHazop.Nodes
            Me.cmbNode.Items.Add(New Reporting.ListItem(Node.Name, Node.ID))
        Next

        ' Assigning the saved values below raises the wired change handlers when a value differs,
        ' which writes the same value back to settings and raises the matching events.
        Me.chkEditAllSessions.Checked = False

        If (AppUserSettings.InstanceSettings.StudyEditOnEntry = True) Then
            Me.rdbCellEditEntry.Checked = True
        Else
            Me.rdbCellEditKeyPress.Checked = True
        End If

        Me.chkCreateActionWhenExistingModified.Checked = AppUserSettings.InstanceSettings.CreateActionWhenExistingModified
        ' TrackBar.Value throws if the stored scale is outside the trackbar's Minimum and Maximum.
        Me.trkFontSize.Value = AppUserSettings.InstanceSettings.StudyFontSizeScale

    End Sub

    ''' <summary>
    ''' StudySelected is raised only while the control is enabled, so a host can disable it to
    ''' rebuild the lists without notifications. The dependent lists are still refilled while it is
    ''' disabled.
    ''' </summary>
    Private Sub UserControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If sender Is cmbSession Then

                If Me.Enabled Then RaiseEvent StudySelected(Me, GetSelectedEventArgs(StudyRecordSelect.EventType.Session))

            ElseIf sender Is cmbNode Then
                ' A new node invalidates both lower levels, so both are emptied before the
                ' parameter or deviation list is rebuilt.
                Me.cmbParameter.Items.Clear()
                Me.cmbGuideWord.Items.Clear()

                If Me.cmbNode.SelectedItem IsNot Nothing Then
                    If mHazop.Setup.SetupDeviations.UseParameterGuideWords Then
                        Dim NodeID As Guid
                        Dim NodeParameters As Data.NodeParameters
                        Dim NodeParameter As Data.NodeParameter
                        Dim Parameter As Data.Parameter

                        NodeID = CType(CType(Me.cmbNode.SelectedItem, Reporting.ListItem).Value, Guid)
                        NodeParameters = mHazop.NodeParameters.GetSubset(Data.NodeParameters.Mode.ByNode, NodeID)
                        For Each NodeParameter In NodeParameters
                            ' Only links flagged Selected for this node are offered; FindByID is
                            ' expected to find each linked parameter.
                            If NodeParameter.Selected Then
                                Parameter = mHazop.Parameters.FindByID(NodeParameter.ParameterID)
                                Me.cmbParameter.Items.Add(New Reporting.ListItem(Parameter.Name, Parameter.ID))
                            End If
                        Next
                    Else
                        Dim NodeID As Guid
                        Dim NodeDeviations As Data.NodeDeviations
                        Dim NodeDeviation As Data.NodeDeviation
                        Dim Deviation As Data.Deviation

                        NodeID = CType(CType(Me.cmbNode.SelectedItem, Reporting.ListItem).Value, Guid)
                        NodeDeviations = mHazop.NodeDeviations.GetSubset(Data.NodeDeviations.Mode.ByNode, NodeID)
                        For Each NodeDeviation In NodeDeviations
                            If NodeDeviation.Selected Then
                                Deviation = mHazop.Deviations.FindByID(NodeDeviation.DeviationID)
                                Me.cmbParameter.Items.Add(New Reporting.ListItem(Deviation.Name, Deviation.ID))
                            End If
                        Next
                    End If
                End If

                If Me.Enabled Then RaiseEvent StudySelected(Me, GetSelectedEventArgs(StudyRecordSelect.EventType.Node))

            ElseIf sender Is cmbParameter Then
                ' In deviation mode a parameter-combo change is a deviation choice with no lower
                ' level, so the event type differs and no list is rebuilt.
                If mHazop.Setup.SetupDeviations.UseParameterGuideWords Then
                    Me.cmbGuideWord.Items.Clear()

                    If Me.cmbParameter.SelectedItem IsNot Nothing Then
                        Dim ParameterID As Guid
                        Dim ParameterGuideWords As Data.ParameterGuideWords
                        Dim ParameterGuideWord As Data.ParameterGuideWord
                        Dim GuideWord As Data.GuideWord

                        ParameterID = CType(CType(Me.cmbParameter.SelectedItem, Reporting.ListItem).Value, Guid)
                        ParameterGuideWords = mHazop.ParameterGuideWords.GetSubset(Data.ParameterGuideWords.Mode.ByParameter, ParameterID)
                        For Each ParameterGuideWord In ParameterGuideWords
                            If ParameterGuideWord.Selected Then
                                GuideWord = mHazop.GuideWords.FindByID(ParameterGuideWord.GuideWordID)
                                Me.cmbGuideWord.Items.Add(New Reporting.ListItem(GuideWord.Name, GuideWord.ID))
                            End If
                        Next
                    End If

                    If Me.Enabled Then RaiseEvent StudySelected(Me, GetSelectedEventArgs(StudyRecordSelect.EventType.Parameter))
                Else
                    If Me.Enabled Then RaiseEvent StudySelected(Me, GetSelectedEventArgs(StudyRecordSelect.EventType.Deviation))
                End If 'mHazop.Setup.SetupDeviations.UseParameterGuideWords

            ElseIf sender Is cmbGuideWord Then
                If Me.Enabled Then RaiseEvent StudySelected(Me, GetSelectedEventArgs(StudyRecordSelect.EventType.GuideWord))

            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Drives the combos from IDs, for example to follow a record chosen elsewhere. The node is set
    ''' before the parameter, and the parameter before the guide word, because each selection's
    ''' handler rebuilds the next list.
    ''' </summary>
    Public Sub SelectCombos(ByVal NodeID As Guid, ByVal ParameterID As Guid, ByVal GuideWordID As Guid, ByVal DeviationID As Guid)

        If NodeID = Guid.Empty Then
            ' Index 0 is the "<All Nodes>" entry added by LoadData, so the lower levels are left
            ' to the node handler.
            Me.cmbNode.SelectedIndex = 0
        Else
            ' Selecting the node that is already selected does not raise SelectedIndexChanged, so
            ' in that case the parameter list is not rebuilt.
            Reporting.Service.ComboBoxSelectByValue(Me.cmbNode, NodeID, -1)

            If mHazop.Setup.SetupDeviations.UseParameterGuideWords Then
                If ParameterID = Guid.Empty Then
                    Me.cmbParameter.SelectedItem = Nothing
                    Me.cmbGuideWord.Items.Clear()
                Else
                    Reporting.Service.ComboBoxSelectByValue(Me.cmbParameter, ParameterID, -1)
                    If GuideWordID = Guid.Empty Then
                        Me.cmbGuideWord.SelectedItem = Nothing
                    Else
                        Reporting.Service.ComboBoxSelectByValue(Me.cmbGuideWord, GuideWordID, -1)
                    End If
                End If
            Else
                If DeviationID = Guid.Empty Then
                    Me.cmbParameter.SelectedItem = Nothing
                Else
                    Reporting.Service.ComboBoxSelectByValue(Me.cmbParameter, DeviationID, -1)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds a snapshot in which a missing selection becomes Guid.Empty. For example, in
    ''' guide-word mode with node N and parameter P chosen and no guide word, it gives NodeID=N,
    ''' ParameterID=P and GuideWordID=Guid.Empty, and DeviationID is left unset. In deviation mode
    ''' only DeviationID is filled from the parameter combo.
    ''' </summary>
    Public Function GetSelectedEventArgs(ByVal Type As StudyRecordSelect.EventType) As StudyRecordSelect
        GetSelectedEventArgs = New StudyRecordSelect
        GetSelectedEventArgs.Type = Type
        GetSelectedEventArgs.SessionID = Me.SessionID
        If Me.cmbNode.SelectedItem Is Nothing Then
            GetSelectedEventArgs.NodeID = Guid.Empty
        Else
            GetSelectedEventArgs.NodeID = CType(CType(Me.cmbNode.SelectedItem, Reporting.ListItem).Value, Guid)
        End If
        If mHazop.Setup.SetupDeviations.UseParameterGuideWords Then
            If Me.cmbParameter.SelectedItem Is Nothing Then
                GetSelectedEventArgs.ParameterID = Guid.Empty
            Else
                GetSelectedEventArgs.ParameterID = CType(CType(Me.cmbParameter.SelectedItem, Reporting.ListItem).Value, Guid)
            End If
            If Me.cmbGuideWord.SelectedItem Is Nothing Then
                GetSelectedEventArgs.GuideWordID = Guid.Empty
            Else
                GetSelectedEventArgs.GuideWordID = CType(CType(Me.cmbGuideWord.SelectedItem, Reporting.ListItem).Value, Guid)
            End If
        Else
            If Me.cmbParameter.SelectedItem Is Nothing Then
                GetSelectedEventArgs.DeviationID = Guid.Empty
            Else
                GetSelectedEventArgs.DeviationID = CType(CType(Me.cmbParameter.SelectedItem, Reporting.ListItem).Value, Guid)
            End If
        End If
    End Function

    ''' <summary>
    ''' The edit-all-sessions box only raises an event for the host, while the create-action box
    ''' only updates the saved setting and raises nothing.
    ''' </summary>
    Private Sub UserControl_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If sender Is chkEditAllSessions Then
                If Me.chkEditAllSessions.Checked Then
                    RaiseEvent StudyEditAllSessionsChanged(Me, New StudyEditAllSessionsEventArgs(True))
                Else
                    RaiseEvent StudyEditAllSessionsChanged(Me, New StudyEditAllSessionsEventArgs(False))
                End If
            ElseIf sender Is chkCreateActionWhenExistingModified Then
                AppUserSettings.InstanceSettings.CreateActionWhenExistingModified = Me.chkCreateActionWhenExistingModified.Checked
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Persists the choice before raising the event, so handlers that read the settings see the new
    ''' value.
    ''' </summary>
    Private Sub UserControl_RadioButtonChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Me.rdbCellEditEntry.Checked Then
                AppUserSettings.InstanceSettings.StudyEditOnEntry = True
            Else
                AppUserSettings.InstanceSettings.StudyEditOnEntry = False
            End If
            RaiseEvent StudyEditOnCellEntry(Me, New StudyEditOnCellEntryEventArgs(Me.rdbCellEditEntry.Checked))
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The trackbar value is stored and passed unchanged as the new font size scale.
    ''' </summary>
    Private Sub UserControl_TrackbarValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            AppUserSettings.InstanceSettings.StudyFontSizeScale = Me.trkFontSize.Value
            RaiseEvent StudyFontSizeIncrease(Me, New StudyFontSizeIncreaseEventArgs(Me.trkFontSize.Value))
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Try
            Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/Study_Grid_Options.htm")
            ' Marking the request handled stops it from also reaching the parent control's help
            ' handling.
            hevent.Handled = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
End Class
