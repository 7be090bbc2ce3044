' Lets the user browse parameters and guide words from the libraries selected in the tree, and
' hand the checked ones to the host for adding to the project. When the tree selection changes,
' LoadLibrary opens each library and fills two list views. A row is tagged with its library object
' only when the project has nothing of the same name; otherwise the row is greyed, italic and
' untagged. Checking rows enables the matching add link through LoadSelection. Clicking that link
' collects the tagged objects, raises AddSelection and rebuilds both lists.
Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting

Partial Public Class ControlLibraryParameters
    Inherits ControlBase

    ''' <summary>
    ''' The control never adds anything to HazopData itself; a handler of this event must do it from
    ''' the collection in the event args.
    ''' </summary>
    Public Event AddSelection As AddSelectionEventHandler
    Public Delegate Sub AddSelectionEventHandler(sender As Object, e As LibraryAddEventArgs)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Service.SetControlsLanguage(Me.Controls, True)

        ' Add Event Handlers
        AddHandler ctlLibraryTree.SelectionChanged, AddressOf ctlLibraryTree_SelectionChanged
        AddHandler lvwParameters.ItemChecked, AddressOf lvws_ItemChecked
        AddHandler lvwGuideWords.ItemChecked, AddressOf lvws_ItemChecked
        ' All four links share lnksAdd_Click, which tells them apart by comparing sender against
        ' each link.
        AddHandler lnkAddGuideWord.Click, AddressOf lnksAdd_Click
        AddHandler lnkAddParameter.Click, AddressOf lnksAdd_Click
        AddHandler lnkSelectAllGuideWords.Click, AddressOf lnksAdd_Click
        AddHandler lnkSelectAllParameters.Click, AddressOf lnksAdd_Click
        AddHandler lnkHelp.Click, AddressOf lnkHelp_Click

    End Sub

    ''' <summary>
    ''' HazopData is set before the tree loads because any library load reads it to decide which
    ''' rows are already in the project.
    ''' </summary>
    Public Overrides Sub LoadData(ByVal HazopData As Hazop.Data.Hazop)
        Me.HazopData = HazopData
        '
        ctlLibraryTree.LoadData(HazopData)
        LoadSelection()
    End Sub

    ''' <summary>
    ''' Only the tree persists anything, and the result is False whatever the tree does.
    ''' </summary>
    Public Overrides Function SaveData() As Boolean
        Call ctlLibraryTree.SaveData()
        Return False
    End Function
    '
    Private Sub lnksAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' After an add, UpdateLibraryItems rebuilds the lists so the added items reappear
            ' marked as in project. The final LoadSelection then recomputes which add links are
            ' enabled.
            If sender Is lnkAddParameter Then
                '
                Dim Parameters As Parameters = New Parameters
                Dim lvwItem As ListViewItem
                ' The loop runs backwards because removing a row shifts the rows after it down by
                ' one. With rows 0 and 1 both checked, a forward loop would remove row 0, move on
                ' to index 1 and skip the old row 1.
                For iCount As Integer = lvwParameters.Items.Count - 1 To 0 Step -1
                    lvwItem = lvwParameters.Items.Item(iCount)
                    If lvwItem.Checked Then
                        ' Every checked row has a Tag here, since lvws_ItemChecked unchecks any
                        ' row whose Tag is Nothing.
                        Parameters.Add(lvwItem.Tag)
                        '
                        lvwParameters.Items.Remove(lvwItem)
                    End If
                Next
                '
                RaiseEvent AddSelection(Me, New LibraryAddEventArgs(LibraryAddEventArgs.AddMode.Parameters, Parameters))
                '
                Call UpdateLibraryItems()
                '
            ElseIf sender Is lnkAddGuideWord Then
                '
                Dim GuideWords As GuideWords = New GuideWords
                Dim lvwItem As ListViewItem
                For iCount As Integer = lvwGuideWords.Items.Count - 1 To 0 Step -1
                    lvwItem = lvwGuideWords.Items.Item(iCount)
                    If lvwItem.Checked Then
                        GuideWords.Add(lvwItem.Tag)
                        '
                        lvwGuideWords.Items.Remove(lvwItem)
                    End If
                Next
                '
                RaiseEvent AddSelection(Me, New LibraryAddEventArgs(LibraryAddEventArgs.AddMode.GuideWords, GuideWords))
                '
                Call UpdateLibraryItems()
                '
            ElseIf sender Is lnkSelectAllGuideWords Then
                ' Each assignment fires lvws_ItemChecked, which unchecks the untagged in-project
                ' rows again. Select-all therefore leaves only addable rows checked.
                For Each lvwItem As ListViewItem In Me.lvwGuideWords.Items
                    lvwItem.Checked = True
                Next
                '
            ElseIf sender Is lnkSelectAllParameters Then
                For Each lvwItem As ListViewItem In Me.lvwParameters.Items
                    lvwItem.Checked = True
                Next
                '
            End If
            '
            Call LoadSelection()
            '
        Catch exp As Exception
            '
            AppUtilities.ShowExceptionDialog(exp)
            '
        End Try
    End Sub

    ''' <summary>
    ''' Unchecking here fires ItemChecked a second time. That pass sees an unchecked row and only
    ''' refreshes the links, so there is no loop.
    ''' </summary>
    Private Sub lvws_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs)
        Try
            '
            If e.Item.Tag Is Nothing Then
                e.Item.Checked = False
            End If
            '
            Call LoadSelection()
        Catch exp As Exception
            '
            AppUtilities.ShowExceptionDialog(exp)
            '
        End Try
    End Sub

    ''' <summary>
    ''' The cursor is reset here because LoadLibrary sets the wait cursor and restores it only when
    ''' it finishes without an exception.
    ''' </summary>
    Private Sub ctlLibraryTree_SelectionChanged(sender As Object, e As LibraryTreeEventArgs)
        Try
            '
            LoadLibrary(e.Libraries)
            '
        Catch exp As Exception
            '
            Me.Cursor = Cursors.Default
            AppUtilities.ShowExceptionDialog(exp)
            '
        End Try
    End Sub

    ''' <summary>
    ''' Each add link is enabled only while at least one row in its own list is checked. The
    ''' select-all links are never disabled.
    ''' </summary>
    Private Sub LoadSelection()
        Dim bEnabled As Boolean = False
        '
        For Each lvwItem As ListViewItem In Me.lvwParameters.Items
            If lvwItem IsNot Nothing AndAlso lvwItem.Checked Then
                bEnabled = True
            End If
        Next
        Me.lnkAddParameter.Enabled = bEnabled
        '
        bEnabled = False
        For Each lvwItem As ListViewItem In Me.lvwGuideWords.Items
            If lvwItem IsNot Nothing AndAlso lvwItem.Checked Then
                bEnabled = True
            End If
        Next
        Me.lnkAddGuideWord.Enabled = bEnabled
        '
    End Sub

    Private Overloads Sub LoadLibrary(ByVal libraries As Libraries)
        ' If opening a library throws, the cursor stays busy here. The SelectionChanged handler
        ' and UpdateLibraryItems reset it.
        Me.Cursor = Cursors.WaitCursor
        '
        AppUtilities.ClearListItems(Me.lvwParameters)
        AppUtilities.ClearListItems(Me.lvwGuideWords)
        '
        Dim localHazopData As Hazop.Data.Hazop
        ' Rows from all selected libraries accumulate in the same lists, with the library name in
        ' the first column. A name found in two libraries therefore gives two rows.
        For Each Library As Library In libraries
            localHazopData = Project.OpenLibrary(Library)
            '
            Dim lvwItem As ListViewItem
            For Each Parameter As Parameter In localHazopData.Parameters
                lvwItem = New ListViewItem(Library.Name)
                lvwItem.SubItems.Add(Parameter.Name)
                ' Matching is by name only. For example, if the project holds "Flow" and a library
                ' has "Flow" and "Pressure", the Flow row is greyed and untagged, while the
                ' Pressure row carries its Parameter and can be checked.
                If HazopData.Parameters.FindByName(Parameter.Name) Is Nothing Then
                    lvwItem.SubItems.Add(Translation.TranslateText("Not in project"))
                    lvwItem.Tag = Parameter
                Else
                    lvwItem.SubItems.Add(Translation.TranslateText("In project"))
                    lvwItem.ForeColor = System.Drawing.SystemColors.GrayText
                    ' The italic font is built from the row's current font, keeping its family and
                    ' size.
                    lvwItem.Font = New System.Drawing.Font(lvwItem.Font, System.Drawing.FontStyle.Italic)
                    lvwItem.Tag = Nothing
                End If
                Me.lvwParameters.Items.Add(lvwItem)
            Next
            '
            For Each GuideWord As GuideWord In localHazopData.GuideWords
                lvwItem = New ListViewItem(Library.Name)
                lvwItem.SubItems.Add(GuideWord.Name)
                If HazopData.GuideWords.FindByName(GuideWord.Name) Is Nothing Then
                    lvwItem.SubItems.Add(Translation.TranslateText("Not in project"))
                    lvwItem.Tag = GuideWord
                Else
                    lvwItem.SubItems.Add(Translation.TranslateText("In project"))
                    lvwItem.ForeColor = System.Drawing.SystemColors.GrayText
                    lvwItem.Font = New System.Drawing.Font(lvwItem.Font, System.Drawing.FontStyle.Italic)
                    lvwItem.Tag = Nothing
                End If
                Me.lvwGuideWords.Items.Add(lvwItem)
            Next
        Next
        '
        Call LoadSelection()
        '
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Finally restores the cursor even when opening a library throws, but the exception still
    ''' reaches the caller; lnksAdd_Click catches it and shows it.
    ''' </summary>
    Public Sub UpdateLibraryItems()
        Try
            Call LoadLibrary(ctlLibraryTree.Libraries)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub lnkHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            '
            RaiseHelpRequested()
            '
        Catch exp As Exception
            '
            AppUtilities.ShowExceptionDialog(exp)
            '
        End Try
    End Sub

    ''' <summary>
    ''' Setting Handled stops the help request from being passed on to the parent controls.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(hevent As System.Windows.Forms.HelpEventArgs)
        Try
            '
            Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/Using_the_Library/UI_DS_Using_the_Library_Guide_Words_and_Parameter.htm")
            hevent.Handled = True
            '
        Catch exp As Exception
            '
            AppUtilities.ShowExceptionDialog(exp)
            '
        End Try
    End Sub


End Class
