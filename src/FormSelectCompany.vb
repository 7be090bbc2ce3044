' Lets the user pick a company, a person or a set of session participants from a tree control,
' depending on the display mode passed in. The constructor snapshots the Hazop's company and
' person lists before the control is loaded on form Load. Selection events keep the Select button
' and the public ID in step. Select asks the control to save and then closes with OK, filling
' SessionParticipants in participant mode. Cancel copies the snapshot back into the source Hazop.
Imports Calbezo.Hazop.Data

Public Class FormSelectCompany

    ''' <summary>
    ''' Result for company or person mode; it is Guid.Empty whenever the last selected node is of
    ''' the wrong kind.
    ''' </summary>
    Public ID As Guid
    ''' <summary>
    ''' Filled only when Select succeeds in participant mode; in every other case it stays Nothing.
    ''' </summary>
    Public SessionParticipants As Data.SessionParticipants
    Private displayMode As ControlCompanies.DisplayMode
    Private currentSessionID As Guid
    Private sourceHazop As Data.Hazop
    ''' <summary>
    ''' Holds the company and person lists as they stood when the form opened, so Cancel can put
    ''' them back into the source.
    ''' </summary>
    Private hazopDataCopy As New Data.Hazop

    Public Sub New(Mode As ControlCompanies.DisplayMode, HazopData As Data.Hazop, Optional SessionID As Object = Nothing)
        ' The snapshot is taken before InitializeComponent and before Load hands sourceHazop to
        ' the control for editing.
        hazopDataCopy.Companies.Copy(HazopData.Companies)
        hazopDataCopy.Persons.Copy(HazopData.Persons)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Calbezo.Reporting.Service.SetFormLanguage(Me, False)

        AddHandler ctlCompanies.Selected, AddressOf ctlCompanies_Selected
        AddHandler btnSelect.Click, AddressOf btn_Click
        AddHandler btnCancel.Click, AddressOf btn_Click
        AddHandler Me.Load, AddressOf FormSelectCompany_Load
        If Mode = ControlCompanies.DisplayMode.SelectParticipant Then
            ' The veto on unchecking is wired only in participant mode, since only that mode uses
            ' check boxes for session membership.
            AddHandler ctlCompanies.BeforeCheck, AddressOf ctlCompanies_BeforeCheck
        End If

        Me.displayMode = Mode
        Me.currentSessionID = SessionID
        Me.sourceHazop = HazopData

        Select Case displayMode
            Case ControlCompanies.DisplayMode.Normal, ControlCompanies.DisplayMode.SelectCompany
                Me.Text = Translation.TranslateText("Select Company")
            Case ControlCompanies.DisplayMode.SelectPerson
                Me.Text = Translation.TranslateText("Select Person")
            Case ControlCompanies.DisplayMode.SelectParticipant
                Me.Text = Translation.TranslateText("Select Session Participant")
        End Select
    End Sub
    ''' <summary>
    ''' In company and person modes a node of the wrong kind clears ID and disables Select.
    ''' Participant mode enables Select while at least one person is checked. Normal mode never
    ''' enables it.
    ''' </summary>
    Private Sub ctlCompanies_Selected(ByVal sender As Object, ByVal selectedNode As NodeItem)

        Try
            If displayMode = ControlCompanies.DisplayMode.SelectCompany Then
                If selectedNode.NodeKind = NodeItem.NodeType.Company Then
                    ID = DirectCast(selectedNode.ObjectData, Data.Company).ID
                    btnSelect.Enabled = True
                Else
                    ID = Guid.Empty
                    btnSelect.Enabled = False
                End If
            ElseIf displayMode = ControlCompanies.DisplayMode.SelectPerson Then
                If selectedNode.NodeKind = NodeItem.NodeType.Person Then
                    ID = DirectCast(selectedNode.ObjectData, Data.Person).ID
                    btnSelect.Enabled = True
                Else
                    ID = Guid.Empty
                    btnSelect.Enabled = False
                End If
            ElseIf displayMode = ControlCompanies.DisplayMode.SelectParticipant Then
                If ctlCompanies.SelectedPersons.Count > 0 Then
                    btnSelect.Enabled = True
                Else
                    btnSelect.Enabled = False
                End If
            Else
                btnSelect.Enabled = False
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try


    End Sub
    Private Sub btn_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If sender Is btnSelect Then
                'populate info
                If ctlCompanies.SaveData Then
                    If displayMode = ControlCompanies.DisplayMode.SelectParticipant Then

                        ' A new collection is built on every successful Select, with one entry per
                        ' checked person, each tied to the session ID given to the constructor.
                        SessionParticipants = New Data.SessionParticipants
                        For Each personID As Guid In ctlCompanies.SelectedPersons
                            Dim oSessionParticipant As New Data.SessionParticipant
                            oSessionParticipant.SessionID = currentSessionID
                            oSessionParticipant.PersonID = personID
                            SessionParticipants.Add(oSessionParticipant)
                        Next

                    End If
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            Else
                ' Cancel copies the snapshot back into the source Hazop's lists, so the company
                ' and person data taken at construction replaces what the control may have
                ' changed.
                sourceHazop.Companies.Copy(hazopDataCopy.Companies)
                sourceHazop.Persons.Copy(hazopDataCopy.Persons)
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()

            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub
    Private Sub FormSelectCompany_Load(sender As Object, e As System.EventArgs)
        Try
            ' Loading waits until Load so the control is created before it is given the mode, the
            ' source Hazop and the session.
            ctlCompanies.LoadData(displayMode, sourceHazop, currentSessionID)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Cancelling the event stops the uncheck, so the session's chairman and secretary always stay
    ''' among the checked participants.
    ''' </summary>
    Private Sub ctlCompanies_BeforeCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs)
        'don't de-select a person if they are chairman/secretary
        Dim ni As NodeItem = Nothing
        If Not e.Node Is Nothing Then
            ni = DirectCast(e.Node.Tag, NodeItem)
        End If

        If ni.NodeKind = NodeItem.NodeType.Person Then
            Dim sessionData As Data.Session = sourceHazop.Sessions.FindByID(currentSessionID)
            ' Only unchecking is checked here; checking a person is never blocked.
            If e.Node.Checked Then

                If sessionData.ChairmanID = ni.ObjectData.ID Then
                    AppUtilities.ShowMessage(Translation.TranslateText("The participant cannot be de-selected as they are the session chairman"))
                    e.Cancel = True
                ElseIf sessionData.SecretaryID = ni.ObjectData.ID Then
                    AppUtilities.ShowMessage(Translation.TranslateText("The participant cannot be de-selected as they are the session secretary"))
                    e.Cancel = True
                End If

            End If
        End If
    End Sub
End Class
