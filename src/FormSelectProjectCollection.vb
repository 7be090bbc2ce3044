''' <summary>
''' Shows the named members of an object collection in a list filtered by a name prefix, and reports
''' the chosen member to the host through the Selected event. The host calls FilterProjectCollection
''' to fill the list and SelectFirstCause to highlight its top entry. Selecting an item, by mouse or
''' by that call, goes through ItemSelectionChanged and raises Selected. In the list, Tab raises
''' TakeFocus, and Space or Enter re-raises Selected for the single selected item.
''' </summary>
Public Class FormSelectProjectCollection

	Public Event Selected(ByVal sender As Object, ByVal ObjectBase As Data.ObjectBase)
    Public Event TakeFocus(ByVal sender As Object, ByVal e As EventArgs)


    Friend _hostControl As Control
    Private _projectCollection As Data.ObjectBaseCollection

    Public Sub New(ByVal ProjectCollection As Data.ObjectBaseCollection)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Reporting.Service.SetFormLanguage(Me, False)

        Me._projectCollection = ProjectCollection

        ' The column heading follows the collection's runtime type; any other type keeps the
        ' heading set in the designer.
        If TypeOf (ProjectCollection) Is Data.DeviationDetails Then
            Me.lvwCauses.Columns(0).Text = Translation.TranslateText("Deviation Details")
        ElseIf TypeOf (ProjectCollection) Is Data.Causes Then
            Me.lvwCauses.Columns(0).Text = Translation.TranslateText("Causes")
        ElseIf TypeOf (ProjectCollection) Is Data.Consequences Then
            Me.lvwCauses.Columns(0).Text = Translation.TranslateText("Consequences")
        ElseIf TypeOf (ProjectCollection) Is Data.Safeguards Then
            Me.lvwCauses.Columns(0).Text = Translation.TranslateText("Safeguards")
        ElseIf TypeOf (ProjectCollection) Is Data.Actions Then
            Me.lvwCauses.Columns(0).Text = Translation.TranslateText("Actions")
        End If

    End Sub

    Public Sub FilterProjectCollection(ByVal Name As String)
        Try
            Me.lvwCauses.BeginUpdate()
            Me.lvwCauses.Items.Clear()

            For Each ObjectBase As Data.ObjectBase In Me._projectCollection
                ' Case-insensitive prefix match: filter "pu" keeps "Pump failure" because its
                ' first two lowercased characters are "pu". Items with an empty name are always
                ' skipped, and an empty filter keeps every other item. The length check stops
                ' Substring from throwing on names shorter than the filter.
                If ObjectBase.Name <> "" AndAlso ObjectBase.Name.Length >= Name.Length AndAlso ObjectBase.Name.ToLower.Substring(0, Name.Length) = Name.ToLower Then
                    Dim lvwi As New ListViewItem(ObjectBase.Name)
                    ' The Tag carries the object back out when the item is later selected.
                    lvwi.Tag = ObjectBase
                    Me.lvwCauses.Items.Add(lvwi)
                End If
            Next
        Finally
            ' Runs in Finally so the list resumes drawing even if enumeration throws.
            Me.lvwCauses.EndUpdate()
        End Try
    End Sub

    Public Sub SelectFirstCause()
        If Me.lvwCauses.Items.Count > 0 Then
            ' Setting Selected fires ItemSelectionChanged, which raises the Selected event for
            ' this item.
            Me.lvwCauses.Items(0).Selected = True
        End If
        Me.lvwCauses.Select()
        Me.Select()
    End Sub

    Private Sub lvwCauses_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvwCauses.ItemSelectionChanged
        Try
            If e.IsSelected Then
                RaiseEvent Selected(Me, CType(e.Item.Tag, Data.ObjectBase))
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lvwCauses_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvwCauses.KeyDown
        Try
            If e.KeyCode = Keys.Tab Then
                RaiseEvent TakeFocus(Me, New EventArgs)
            ElseIf e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter Then
                ' With no selection or several selected items, nothing is raised.
                If Me.lvwCauses.SelectedItems.Count = 1 Then
                    RaiseEvent Selected(Me, CType(Me.lvwCauses.SelectedItems(0).Tag, Data.ObjectBase))
                End If
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

End Class
