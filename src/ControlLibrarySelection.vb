' A user control that lets the user pick library entries of one kind (nodes, deviations, causes
' and so on) and pass them to the current study. LoadData stores the mode and the study, labels
' the controls and loads the library tree. Each tree selection change refills the list view with
' the named entries of every selected library. Entries whose name already exists in the study are
' greyed, italic and untagged, so they cannot be checked. The add link gathers the checked rows
' into a collection of the mode's type, raises AddSelection and rebuilds the list. LoadData must
' run first, since every handler reads _SelectionMode and HazopData.
Imports Calbezo.Reporting

Public Class ControlLibrarySelection
    Inherits ControlBase

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Service.SetControlsLanguage(Controls, True)

        ' Handlers are attached after InitializeComponent so the controls exist; both links share
        ' ctl_Click, which tells them apart by sender.
        AddHandler ctlLibraryTree.SelectionChanged, AddressOf ctlLibraryTree_SelectionChanged
        AddHandler lvwSelection.ItemChecked, AddressOf lvwSelection_ItemChecked
        AddHandler lnkAddSelection.Click, AddressOf ctl_Click
        AddHandler lnkSelectAll.Click, AddressOf ctl_Click
        AddHandler lnkHelp.Click, AddressOf lnkHelp_Click
    End Sub

    Public Event AddSelection(ByVal sender As Object, ByVal e As LibraryAddEventArgs)
    ''' <summary>
    ''' Set only by LoadData. It picks which study and library collections are compared, which
    ''' collection type is built on add, and which help page opens.
    ''' </summary>
    Dim _SelectionMode As Data.Library.SelectionMode

    Public Overloads Sub LoadData(ByVal HazopData As Data.Hazop, ByVal Mode As Data.Library.SelectionMode)
        _SelectionMode = Mode
        Me.HazopData = HazopData

        ' Modes without a case here, such as DeviationDetails, leave text empty, so the link reads
        ' just "Add &" and the label is blank. For Causes the link reads "Add &Causes"
        ' (translated), and the ampersand makes the following letter the access key.
        Dim text As String = ""
        Select Case Mode
            Case Data.Library.SelectionMode.Deviations : text = Translation.TranslateText("Deviations")
            Case Data.Library.SelectionMode.Drawings : text = Translation.TranslateText("Drawings")
            Case Data.Library.SelectionMode.Nodes : text = Translation.TranslateText("Nodes")
            Case Data.Library.SelectionMode.Actions : text = Translation.TranslateText("Actions")
            Case Data.Library.SelectionMode.Causes : text = Translation.TranslateText("Causes")
            Case Data.Library.SelectionMode.Safeguards : text = Translation.TranslateText("Safeguards")
            Case Data.Library.SelectionMode.Consequences : text = Translation.TranslateText("Consequences")
        End Select
        lnkAddSelection.Text = Translation.TranslateText("Add") & " &" & text
        lblSelection.Text = text

        ' Loading the tree can raise SelectionChanged, which fills the list through
        ' AddLibrariesToList.
        ctlLibraryTree.LoadData(HazopData)
        UpdateCtlStatus()
    End Sub

    ''' <summary>
    ''' Only the tree's state is saved, and False is returned in every case; the checked rows are
    ''' not persisted here.
    ''' </summary>
    Public Overrides Function SaveData() As Boolean
        ctlLibraryTree.SaveData()
        Return False
    End Function

    Private Sub ctl_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            If sender Is lnkAddSelection Then
                Dim Objects As Data.ObjectBaseCollection = Nothing
                Dim AddMode As LibraryAddEventArgs.AddMode

                ' The collection type and the event's AddMode are chosen together so handlers get
                ' objects matching the mode.
                If _SelectionMode = Data.Library.SelectionMode.Nodes Then
                    Objects = New Data.Nodes
                    AddMode = LibraryAddEventArgs.AddMode.Nodes
                ElseIf _SelectionMode = Data.Library.SelectionMode.Deviations Then
                    Objects = New Data.Deviations
                    AddMode = LibraryAddEventArgs.AddMode.Deviations
                ElseIf _SelectionMode = Data.Library.SelectionMode.Actions Then
                    Objects = New Data.Actions
                    AddMode = LibraryAddEventArgs.AddMode.Actions
                ElseIf _SelectionMode = Data.Library.SelectionMode.DeviationDetails Then
                    Objects = New Data.DeviationDetails
                    AddMode = LibraryAddEventArgs.AddMode.DeviationDetails
                ElseIf _SelectionMode = Data.Library.SelectionMode.Causes Then
                    Objects = New Data.Causes
                    AddMode = LibraryAddEventArgs.AddMode.Causes
                ElseIf _SelectionMode = Data.Library.SelectionMode.Consequences Then
                    Objects = New Data.Consequences
                    AddMode = LibraryAddEventArgs.AddMode.Consequences
                ElseIf _SelectionMode = Data.Library.SelectionMode.Safeguards Then
                    Objects = New Data.Safeguards
                    AddMode = LibraryAddEventArgs.AddMode.Safeguards
                ElseIf _SelectionMode = Data.Library.SelectionMode.Drawings Then
                    Objects = New Data.Drawings
                    AddMode = LibraryAddEventArgs.AddMode.Drawings
                End If

                ' The loop walks from the last row to the first, so the collection gets checked
                ' rows in reverse display order: with rows 0 and 2 checked, row 2 is added before
                ' row 0. Only tagged rows stay checked, so each Tag cast here is a library object.
                For n As Int32 = lvwSelection.Items.Count - 1 To 0 Step -1
                    Dim item As ListViewItem = lvwSelection.Items.Item(n)
                    If item.Checked Then
                        Objects.Add(DirectCast(item.Tag, Data.ObjectBase))
                    End If
                Next
                RaiseEvent AddSelection(Me, New LibraryAddEventArgs(AddMode, Objects))

                ' The list is rebuilt from the tree's current libraries, so anything the handlers
                ' put into the study now shows as "In project".
                UpdateLibraryItems()
            Else
                ' Setting Checked raises ItemChecked for each row, and that handler unchecks the
                ' in-project rows again.
                For Each lst As ListViewItem In lvwSelection.Items
                    lst.Checked = True
                Next
            End If
            ' Runs after either link, so the add link reflects the new check state.
            UpdateCtlStatus()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lvwSelection_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs)
        Try
            ' A missing Tag marks a row whose name is already in the study; unchecking it keeps it
            ' out of any selection, including Select All.
            If e.Item.Tag Is Nothing Then
                e.Item.Checked = False
            End If
            UpdateCtlStatus()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub ctlLibraryTree_SelectionChanged(ByVal sender As Object, ByVal e As LibraryTreeEventArgs)
        Try
            AddLibrariesToList(e.Libraries)
        Catch ex As Exception
            ' AddLibrariesToList restores the cursor only on success, so a failure partway through
            ' would otherwise leave the wait cursor showing.
            Cursor = Cursors.Default
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The add link is enabled only while at least one row is checked; an empty list disables it.
    ''' </summary>
    Private Sub UpdateCtlStatus()
        Dim Flag As Boolean = False
        For Each lst As ListViewItem In lvwSelection.Items
            If Not lst Is Nothing AndAlso lst.Checked Then
                Flag = True
            End If
        Next
        lnkAddSelection.Enabled = Flag
    End Sub

    Private Sub AddLibrariesToList(ByVal libraries As Data.Libraries)
        Cursor = Cursors.WaitCursor

        ' Clearing drops all checks, so changing the tree selection discards whatever was checked
        ' before. Rows already in the study carry their own italic font, released with them.
        AppUtilities.ClearListItems(lvwSelection)
        For Each [lib] As Data.Library In libraries
            ' Each selected library is opened again on every rebuild, so a rebuild reflects its
            ' current contents.
            Dim HazopLib As Data.Hazop = Project.OpenLibrary([lib])
            Dim Objects As Data.ObjectBaseCollection = Nothing
            Dim CurrentObjects As Data.ObjectBaseCollection = Nothing
            If _SelectionMode = Data.Library.SelectionMode.Nodes Then
                Objects = HazopLib.Nodes
                CurrentObjects = HazopData.Nodes
            ElseIf _SelectionMode = Data.Library.SelectionMode.Deviations Then
                Objects = HazopLib.Deviations
                CurrentObjects = HazopData.Deviations
            ElseIf _SelectionMode = Data.Library.SelectionMode.Actions Then
                Objects = HazopLib.Actions
                CurrentObjects = HazopData.Actions
            ElseIf _SelectionMode = Data.Library.SelectionMode.DeviationDetails Then
                Objects = HazopLib.DeviationDetails
                CurrentObjects = HazopData.DeviationDetails
            ElseIf _SelectionMode = Data.Library.SelectionMode.Causes Then
                Objects = HazopLib.Causes
                CurrentObjects = HazopData.Causes
            ElseIf _SelectionMode = Data.Library.SelectionMode.Consequences Then
                Objects = HazopLib.Consequences
                CurrentObjects = HazopData.Consequences
            ElseIf _SelectionMode = Data.Library.SelectionMode.Safeguards Then
                Objects = HazopLib.Safeguards
                CurrentObjects = HazopData.Safeguards
            ElseIf _SelectionMode = Data.Library.SelectionMode.Drawings Then
                Objects = HazopLib.Drawings
                CurrentObjects = HazopData.Drawings
            End If

            ' Entries with an empty name are skipped. The same name in two libraries yields two
            ' rows, each marked against the study by name.
            For Each item As Data.ObjectBaseCustom In Objects
                If Not item.Name = "" Then
                    Dim lst As New ListViewItem([lib].Name)
                    lst.SubItems.Add(item.Name)
                    If CurrentObjects.FindByName(item.Name) Is Nothing Then
                        lst.SubItems.Add(Translation.TranslateText("Not in project"))
                        ' The Tag carries the library object itself; ctl_Click reads it back when
                        ' building the added collection.
                        lst.Tag = item
                    Else
                        lst.SubItems.Add(Translation.TranslateText("In project"))
                        lst.ForeColor = SystemColors.GrayText
                        lst.Font = New System.Drawing.Font(lst.Font, FontStyle.Italic)
                        lst.Tag = Nothing
                    End If
                    lvwSelection.Items.Add(lst)
                End If
            Next
        Next
        ' Freshly added rows start unchecked, so after a rebuild this disables the add link.
        UpdateCtlStatus()

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The Finally block resets the cursor but does not catch, so errors reach the caller;
    ''' ctl_Click shows them in a dialog.
    ''' </summary>
    Public Sub UpdateLibraryItems()
        Try
            AddLibrariesToList(ctlLibraryTree.Libraries)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub lnkHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Raising the request leads to the OnHelpRequested override below, which picks the
            ' page for the current mode.
            RaiseHelpRequested()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The base method is not called, so HelpRequested subscribers on this control do not run.
    ''' Handled is set to True after the mode check, including for a mode with no page listed.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Try
            If _SelectionMode = Data.Library.SelectionMode.Nodes Then
                Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/Using_the_Library/UI_DS_Using_the_Library_Nodes.htm")
            ElseIf _SelectionMode = Data.Library.SelectionMode.Deviations Then
                Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/Using_the_Library/UI_DS_Using_the_Library_Deviations.htm")
            ElseIf _SelectionMode = Data.Library.SelectionMode.Actions Then
                Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/Using_the_Library/UI_DS_Using_the_Library_Actions.htm")
            ElseIf _SelectionMode = Data.Library.SelectionMode.DeviationDetails Then
                Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/Using_the_Library/UI_DS_Using_the_Library_Deviation_Details_Tab.htm")
            ElseIf _SelectionMode = Data.Library.SelectionMode.Causes Then
                Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/Using_the_Library/UI_DS_Using_the_Library_Analysis_CausesTab.htm")
            ElseIf _SelectionMode = Data.Library.SelectionMode.Consequences Then
                Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/Using_the_Library/UI_DS_Using_the_Library_Analysis_ConsequencesTab.htm")
            ElseIf _SelectionMode = Data.Library.SelectionMode.Safeguards Then
                Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/Using_the_Library/UI_DS_Using_the_Library_Analysis_SafeguardsTab.htm")
            ElseIf _SelectionMode = Data.Library.SelectionMode.Drawings Then
                Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/Using_the_Library/UI_DS_Using_the_Library_Drawings.htm")
            End If
            hevent.Handled = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

End Class
