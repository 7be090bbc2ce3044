Public Class ControlNodeGeneral
    Inherits ControlBase

    Private nodeBindings As DataBinding.DataBindings

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Set up data bindings
        nodeBindings = New DataBinding.DataBindings
        nodeBindings.Add(New DataBinding.DataBinding({Me.NameTextBox}, "Name"))
        nodeBindings.Add(New DataBinding.DataBinding({Me.DescriptionTextBox}, "Description"))
        nodeBindings.Add(New DataBinding.DataBinding({Me.DesignIntentTextBox}, "DesignIntent"))

        ' Set up auto-complete
        With My.Forms.FormMain.AutoComplete
            Me.AutoCompleteBindings.Add(New AutoCompleteEntry(Me.NameTextBox, .NodeNames))
            Me.AutoCompleteBindings.Add(New AutoCompleteEntry(Me.DesignIntentTextBox, .NodeDesignIntents))
            Me.AutoCompleteBindings.Add(New AutoCompleteEntry(Me.DescriptionTextBox, .NodeDescriptions))
        End With

        ' Set up language
        Reporting.Service.SetControlsLanguage(Me.Controls, True)

        ' Set event handlers
        AddHandler Me.Validating, AddressOf Me.HandlerValidating

        ' One handler serves all three buttons and chooses the action by sender.
        AddHandler btnAdd.Click, AddressOf Me.btn_Click
        AddHandler btnDelete.Click, AddressOf Me.btn_Click
        AddHandler btnView.Click, AddressOf Me.btn_Click

        AddHandler lvwDrawings.ItemSelectionChanged, AddressOf Me.lvwDrawings_ItemSelectionChanged

    End Sub

    ''' <summary>
    ''' Populate the controls with the object's data.
    ''' </summary>
    ''' <param name="HazopData">The Hazop data</param>
    ''' <param name="ObjectData">The object being edited</param>
    Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop, ByVal ObjectData As Data.ObjectBase)

        ' This runs on every load, so the custom field controls match the current custom node
        ' setup before the bindings are reloaded.
        Me.CreateCustomControls(HazopData, HazopData.Setup.SetupCustomNode, Me.nodeBindings, Me.DescriptionTextBox, Me.DescriptionLabel)
        Me.nodeBindings.Clear(True)
        Me.Initialise(ObjectData, Me.nodeBindings, HazopData.Setup.SetupCustomNode)

        ' Load binding data
        nodeBindings.Load(ObjectData)

        ' Set auto-complete dictionary
        Me.AutoCompleteBindings.ApplyAutoComplete(True)

        Me.PopulateDrawings()
        Me.ButtonEnable()

        ' Set focus onto name control
        If Me.AddMode Then
            Me.NameTextBox.Focus()
        End If

    End Sub

    ''' Validate a control on the form
    '''
    ''' <returns>True if the data on the form is valid, else false</returns>
    Public Overrides Function ValidateData() As Boolean

        ' If the base validation fails, the name checks are skipped and the base result is
        ' returned.
        If MyBase.ValidateData = True Then

            ' Validate the node name
            Me.NameTextBox.Text = Me.NameTextBox.Text.Trim
            ' The validator returns True when the name is a duplicate, so True marks the data
            ' invalid. Both checks always run, so either one can flag the error.
            If Me.HazopData.Nodes.ValidateUniqueNameEx(Me.NameTextBox, Me.ObjectData, Translation.TranslateText("The node name is already in use."), False) Then
                Me.IsValidData = False
            End If

            ' Name must be non-blank
            If Data.ObjectBaseCollection.ValidateRequiredTextEx(Me.NameTextBox, Translation.TranslateText("The name must be non-blank."), False) Then
                Me.IsValidData = False
            End If

            ' The error is cleared only when both checks pass, so an error set by either check
            ' stays visible.
            If Me.IsValidData Then
                Me.NameTextBox.ClearError()
            End If

        End If

        Return Me.IsValidData

    End Function

    ''' <summary>
    ''' Handle a button being clicked.
    ''' </summary>
    ''' <param name="sender">The source of the event</param>
    ''' <param name="e">A System.EventArgs that contains the event data</param>
    Private Sub btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

        ' Drawing remove button?
        If sender Is btnDelete Then

            ' Remove the selected list items
            For Each item As ListViewItem In Me.lvwDrawings.SelectedItems
                ' The Tag holds the NodeDrawing set in PopulateDrawings, so each link is removed
                ' from both the data and the list.
                Dim NodeDrawing As Data.NodeDrawing = CType(item.Tag, Data.NodeDrawing)

                ' Remove the node drawing from the list
                Me.HazopData.NodeDrawings.Remove(NodeDrawing)
                ' Remove the node drawing from the listview
                Me.lvwDrawings.Items.Remove(item)
            Next

            ' Select the first item
            If Me.lvwDrawings.Items.Count > 0 Then
                ' Reselecting a row keeps Delete and View enabled through the selection-changed
                ' handler.
                Me.lvwDrawings.Items(0).Selected = True
            End If
            Me.lvwDrawings.[Select]()
            Me.IsModified = True

            ' Drawing add button?
        ElseIf sender Is btnAdd Then

            ' Display the drawing selection form
            Dim selectForm As New FormSelectDrawing(Me.HazopData, Me.HazopData.NodeDrawings.GetSubset(Data.NodeDrawings.Mode.ByNode, Me.ObjectData.ID).GetDrawingIDs)
            If selectForm.ShowDialog() = DialogResult.OK Then

                With CType(Me.ObjectData, Data.Node)

                    ' Add the selected drawings
                    For Each DrawingID In selectForm.DrawingIDs

                        Me.HazopData.NodeDrawings.Add(New Data.NodeDrawing(.ID, DrawingID))

                    Next

                End With

                ' Reload the listview
                Me.PopulateDrawings()

            End If
            Me.IsModified = True

            ' Drawing view button?
        ElseIf sender Is btnView Then

            ' Only the first selected drawing is opened. This relies on ButtonEnable leaving View
            ' enabled only while a row is selected.
            With CType(Me.lvwDrawings.SelectedItems(0).Tag, Data.NodeDrawing)

                Dim Drawing As Data.Drawing = CType(Me.HazopData.Drawings.FindByID(.DrawingID), Data.Drawing)

                ' The file opens in its associated program; any failure, such as a missing file,
                ' is caught below and shown to the user.
                Process.Start(Drawing.DrawingFile)

            End With

        End If

        Catch ex As Exception

            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Return the undo/redo text.
    ''' </summary>
    Public Overrides ReadOnly Property UndoLabel() As String
        Get
            Return Translation.TranslateText("Edit node")
        End Get
    End Property

    ''' <summary>
    ''' Populate the list of drawings linked to the node.
    ''' </summary>
    Private Sub PopulateDrawings()

        Me.lvwDrawings.Items.Clear()

        For Each NodeDrawing As Data.NodeDrawing In Me.HazopData.NodeDrawings.GetSubset(Data.NodeDrawings.Mode.ByNode, Me.ObjectData.ID)

            Dim lvi As ListViewItem

            Dim Drawing As Data.Drawing = CType(Me.HazopData.Drawings.FindByID(NodeDrawing.DrawingID), Data.Drawing)

            ' The list shows the drawing name, while the Tag keeps the link for Delete and View.
            lvi = New ListViewItem(Drawing.Name)
            lvi.Tag = NodeDrawing
            Me.lvwDrawings.Items.Add(lvi)

        Next

    End Sub

    Private Sub lvwDrawings_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs)

        Try

            Me.ButtonEnable()

        Catch ex As Exception

            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Enable or disable buttons
    ''' </summary>
    Private Sub ButtonEnable()

        If Me.lvwDrawings.SelectedItems.Count > 0 Then

            Me.btnDelete.Enabled = True

            Me.btnView.Enabled = True

        Else

            Me.btnDelete.Enabled = False

            Me.btnView.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Spell check the node's text boxes, including custom field text boxes.
    ''' </summary>
    Public Overrides Sub SpellCheckClick()

        Dim Cancel As Boolean = False

        ' The name box is not spell checked; only design intent, description and custom field
        ' boxes are.
        Spelling.CheckTextBoxes(MyBase.Handle, Me.GetTextBoxesWithCustomFields({Me.DesignIntentTextBox, Me.DescriptionTextBox}, Me.HazopData.Setup.SetupCustomNode), Cancel)

        MyBase.SpellCheckClick()

    End Sub

End Class
