' A user control that wraps a study-record grid (ctlGrid) and exposes it to the hosting form
' through the ControlBase overrides. Most public members forward straight to the grid: properties
' read and write grid settings, and the delete, add, clipboard and spelling actions become grid
' calls or grid commands. Grid events flow back up: study updates, maximise requests and edit-menu
' refreshes are re-raised with this control as sender, modify-state text goes to the status strip,
' and error tooltips are shown or hidden here. The constructor wires these handlers, and LoadData
' prepares the bindings before the grid loads its records. Popup requests from the grid go to the
' base copy, paste and delete handlers or to a format dialog.
Partial Public Class ControlStudyRecords
    Inherits ControlBase

    Public Event StudyUpdated(ByVal sender As Object, ByVal e As StudyUpdatedEventArgs)
    Public Event Maximise(ByVal sender As Object, ByVal e As MaximiseEventArgs)
    Public Event UpdateEditMenus(ByVal sender As Object, ByVal e As StudyUpdateEditMenusEventArgs)

    ''' <summary>
    ''' One binding set kept for the life of the control; LoadData clears and reuses it instead of
    ''' creating a new one, so the same instance reaches CreateCustomControls and Initialise.
    ''' </summary>
    Dim studyBindings As New DataBinding.DataBindings

    Public Property EditAllSessions() As Boolean
        Get
            Return ctlGrid.EditAllSessions
        End Get
        Set(ByVal value As Boolean)
            ctlGrid.EditAllSessions = value
        End Set
    End Property

    Public Property EditOnCellEntry() As Boolean
        Get
            Return Me.ctlGrid.EditOnCellEntry
        End Get
        Set(ByVal value As Boolean)
            Me.ctlGrid.EditOnCellEntry = value
        End Set
    End Property

    Public Property MaximiseButtonVisible() As Boolean
        Get
            Return Me.ctlGrid.MaximiseButtonVisible
        End Get
        Set(ByVal Value As Boolean)
            Me.ctlGrid.MaximiseButtonVisible = Value
        End Set
    End Property

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)

        ' The grid handlers are attached once, here; each private handler below either forwards
        ' its event or acts on it directly.
        AddHandler ctlGrid.StudyUpdated, New ControlStudyGrid.StudyUpdatedEventHandler(AddressOf ctlGrid_StudyUpdated)

        AddHandler ctlGrid.ModifyStateChanged, New ControlStudyGrid.ModifyStateChangedEventHandler(AddressOf ctlGrid_ModifyStateChanged)

        AddHandler ctlGrid.Maximise, New ControlStudyGrid.MaximiseEventHandler(AddressOf ctlGrid_Maximise)

        AddHandler ctlGrid.UpdateEditMenus, New ControlStudyGrid.UpdateEditMenusEventHandler(AddressOf ctlGrid_UpdateEditMenus)

        AddHandler ctlGrid.ShowErrorTooltip, New ControlDataViewGridEx.ShowErrorTooltipEventHandler(AddressOf ctlGrid_ShowErrorTooltip)
        AddHandler ctlGrid.StudyPopup, New ControlStudyGrid.StudyPopupEventHandler(AddressOf ctlGrid_StudyPopup)
    End Sub

    ''' <summary>
    ''' Only HazopData is used for the base setup; the IDs, modes and SelectedID pass unchanged to
    ''' the grid, which uses them to choose and select the records shown.
    ''' </summary>
    Public Overloads Sub LoadData(ByVal HazopData As Hazop.Data.Hazop, ByVal SessionID As Guid, ByVal NodeID As Guid, ByVal ParameterID As Guid, ByVal GuideWordID As Guid, ByVal DeviationID As Guid, ByVal ReadMode As Boolean, ByVal UseParameterGuideWords As Boolean, Optional ByVal DisplayMode As Hazop.Data.StudyRecords.SubsetMode = Hazop.Data.StudyRecords.SubsetMode.Normal, Optional ByVal SelectedID As Hazop.Data.GuidEx = Nothing)


        ' Runs before the grid load, which reads Me.HazopData rather than the HazopData argument.
        CreateCustomControls(HazopData, Nothing, studyBindings, Nothing, Nothing)

        ' Bindings from an earlier load are cleared before Initialise binds ObjectData again.
        studyBindings.Clear(True)

        Initialise(ObjectData, studyBindings, Nothing)

        ctlGrid.LoadData(Me.HazopData, SessionID, NodeID, ParameterID, GuideWordID, DeviationID, ReadMode, UseParameterGuideWords, DisplayMode, SelectedID)
    End Sub

    ''' <summary>
    ''' Success or failure is decided entirely by the grid's own save.
    ''' </summary>
    Public Overrides Function SaveData() As Boolean
        Return Me.ctlGrid.SaveData()
    End Function

    ''' <summary>
    ''' Every command goes to the grid first; for Spelling the base spell check then runs as well.
    ''' </summary>
    Public Sub Command(ByVal Command As ControlStudyGrid.CommandType)
        Me.ctlGrid.Command(Command)

        If Command = ControlStudyGrid.CommandType.Spelling Then
            MyBase.SpellCheckClick()
        End If

    End Sub

    Private Sub ctlGrid_StudyUpdated(ByVal sender As Object, ByVal e As StudyUpdatedEventArgs)
        RaiseEvent StudyUpdated(Me, e)
    End Sub

    ''' <summary>
    ''' Writes the grid's text into the first status strip item; any exception is shown in a dialog
    ''' instead of reaching the grid.
    ''' </summary>
    Private Sub ctlGrid_ModifyStateChanged(ByVal sender As Object, ByVal e As ModifyStudyStateEventArgs)
        Try
            stbStatus.Items(0).Text = e.Text
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Re-raised with Me as sender, so listeners see this control, not the inner grid; exceptions
    ''' from listeners are caught and shown here.
    ''' </summary>
    Private Sub ctlGrid_Maximise(ByVal sender As Object, ByVal e As MaximiseEventArgs)
        Try
            RaiseEvent Maximise(Me, e)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub ctlGrid_UpdateEditMenus(ByVal sender As Object, ByVal e As StudyUpdateEditMenusEventArgs)
        Try
            RaiseEvent UpdateEditMenus(Me, e)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete and Add both become grid commands; Add ignores Mode, so every node type triggers the
    ''' same grid Add command.
    ''' </summary>
    Public Overrides Sub DeleteClick()
        Me.ctlGrid.Command(ControlStudyGrid.CommandType.Delete)
    End Sub


    Public Overrides Sub Add(ByVal Mode As Hazop.NodeItem.NodeType)
        Me.ctlGrid.Command(ControlStudyGrid.CommandType.Add)
    End Sub

    Public Overrides Sub RemoveCutNodes(ByVal Clipboard As Hazop.Clipboard)
        Me.ctlGrid.RemoveCutNodes(Clipboard)
    End Sub


    ''' <summary>
    ''' Edit menu state is taken wholly from the grid.
    ''' </summary>
    Public Overrides ReadOnly Property UpdateMenuState() As MenuState
        Get
            Return Me.ctlGrid.UpdateEditMenuState
        End Get
    End Property

    Public Overrides ReadOnly Property PasteEnabled() As Boolean
        Get
            Return Me.ctlGrid.PasteEnabled
        End Get
    End Property

    Public Overrides Sub PrepareDataForClipboard(ByVal CopyMode As Hazop.Clipboard.CopyMode, ByVal Clipboard As Hazop.Clipboard)
        Me.ctlGrid.PrepareDataForClipboard(CopyMode, Clipboard)
    End Sub

    Public Overrides Sub ExtractDataFromClipboard(ByVal Clipboard As Hazop.Clipboard)
        Me.ctlGrid.ExtractDataFromClipboard(Clipboard)
    End Sub

    Public Sub SelectStudyRecord(ByVal ID As Guid)
        Me.ctlGrid.SelectStudyRecord(ID)
    End Sub

    Public Sub IncreaseFontSize(ByVal Value As Integer)
        Me.ctlGrid.IncreaseFontSize(Value, True)
    End Sub

    ''' <summary>
    ''' The tooltip is shown at e.Location with Me as its window, so the point is placed relative to
    ''' this control.
    ''' </summary>
    Private Sub ctlGrid_ShowErrorTooltip(ByVal sender As Object, ByVal e As DataGridRowErrorEventArgs)
        Try
            If e.Show Then
                tipTooltip.Show(e.ErrorText, Me, e.Location)
            Else
                tipTooltip.Hide(Me)
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copy and Cut share CopyClick and differ only by copy mode; Paste and Delete reuse the same
    ''' handlers as the menu commands.
    ''' </summary>
    Private Sub ctlGrid_StudyPopup(ByVal sender As Object, ByVal e As StudyPopupEventArgs)
        Try
            If e.Mode = StudyPopupEventArgs.PopupMode.Copy Then
                CopyClick(Clipboard.CopyMode.Copy)

            ElseIf e.Mode = StudyPopupEventArgs.PopupMode.Paste Then
                PasteClick()

            ElseIf e.Mode = StudyPopupEventArgs.PopupMode.Delete Then
                DeleteClick()

            ElseIf e.Mode = StudyPopupEventArgs.PopupMode.Cut Then
                CopyClick(Clipboard.CopyMode.Cut)

            ElseIf e.Mode = StudyPopupEventArgs.PopupMode.ColumnHeading Then
                'Show the Format dialog with the column mode
                'Tell the grid to refresh if required
                If ValidateChildren() Then
                    ' ValidateChildren must succeed first, so invalid pending input blocks the
                    ' dialog; the grid reloads only when the dialog returns OK, and Cancel leaves
                    ' it untouched.
                    Using Format As New FormGridCellFormat(FormGridCellFormat.FormatMode.ColumnHeading, HazopData)

                        If Format.ShowDialog = Windows.Forms.DialogResult.OK Then
                            Me.ctlGrid.Reload()
                        End If
                    End Using
                End If

            ElseIf e.Mode = StudyPopupEventArgs.PopupMode.Cell Then
                'Show the Format dialog with the cell mode
                'Tell the grid to refresh if required
                If ValidateChildren() Then
                    ' Same flow as the column heading branch, but the dialog opens in cell mode.
                    Using Format As New FormGridCellFormat(FormGridCellFormat.FormatMode.Cell, HazopData)

                        If Format.ShowDialog = Windows.Forms.DialogResult.OK Then
                            Me.ctlGrid.Reload()
                        End If
                    End Using
                End If

            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same order as Command with Spelling: the grid's spelling command first, then the base spell
    ''' check.
    ''' </summary>
    Public Overrides Sub SpellCheckClick()
        ctlGrid.Command(ControlStudyGrid.CommandType.Spelling)

        MyBase.SpellCheckClick()

    End Sub

    ''' <summary>
    ''' Intercept the help event
    ''' </summary>
    ''' <param name="hevent"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Try
            'Call the form specific help file
            If Not Me.ctlGrid.EditingControl Is Nothing AndAlso Me.ctlGrid.EditingControl.Visible Then
                ' Any visible editing control is cast to ControlStudyCollectionEditor; if it were
                ' another type the cast would throw and the catch would report it.
                Dim ctlEditor As ControlStudyCollectionEditor = CType(CObj(Me.ctlGrid.EditingControl), ControlStudyCollectionEditor)

                ' Two tests pick one of four help pages: whether the editor's selection form is
                ' showing and whether the column holds Actions. For example, a visible selection
                ' form on an Actions column opens the select-action page.
                If ctlEditor.IsSelectionFormVisible Then
                    If ctlEditor.Type = CollectionColumn.CollectionType.Actions Then
                        Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/UI_D_Select_Action.htm")
                    Else
                        Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/UI_D_Select_Study_Record_Entries.htm")
                    End If
                Else
                    If ctlEditor.Type = CollectionColumn.CollectionType.Actions Then
                        Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/UI_D_Action_Entry_Editor.htm")
                    Else
                        Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/UI_D_Study_Record_Entry_Editor.htm")
                    End If
                End If

            Else
                ' With no visible editor, the general study records page is shown.
                Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Study_Study_Records.htm")
            End If

            ' Marking the event handled keeps the help request from passing on to parent controls;
            ' if showing help throws, this line is skipped and Handled stays False.
            hevent.Handled = True

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

End Class
