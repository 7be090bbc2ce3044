' Lists a Hazop's drawings, leaving out any whose ID is in the exclusion list, and returns the IDs
' of the rows the user selects. Each row's Tag holds its drawing. The Select button is enabled
' only while at least one row is selected. DrawingIDs stays empty unless the form closes through
' Select.
Imports Calbezo.Hazop.Data

Public Class FormSelectDrawing

    Private sourceHazop As Data.Hazop
    ''' <summary>
    ''' Created empty in the constructor and appended to only by Select, so after Cancel it has no
    ''' entries.
    ''' </summary>
    Public DrawingIDs As List(Of Guid)

    Public Sub New(HazopData As Data.Hazop, ExcludeDrawingIDs As List(Of Guid))
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Calbezo.Reporting.Service.SetFormLanguage(Me, False)
        AddHandler btnSelect.Click, AddressOf btnSave_Click
        AddHandler btnCancel.Click, AddressOf btnSave_Click
        AddHandler lvwDrawings.ItemSelectionChanged, AddressOf lvwDrawings_ItemSelectionChanged

        DrawingIDs = New List(Of Guid)
        For Each drawingData As Data.Drawing In HazopData.Drawings
            ' A drawing whose ID appears in ExcludeDrawingIDs gets no row in the list.
            If ExcludeDrawingIDs.IndexOf(drawingData.ID) <> -1 Then
                Continue For
            End If
            Dim item As New ListViewItem(drawingData.Name)
            item.SubItems.Add(drawingData.RevisionDate.ToString)
            item.SubItems.Add(drawingData.RevisionNumber.ToString)
            item.Tag = drawingData
            lvwDrawings.Items.Add(item)
        Next

        ' Runs once at construction, when no row is selected yet, so Select starts disabled.
        ButtonsSetEnabled()

    End Sub
    Private Sub btnSave_Click(sender As Object, e As System.EventArgs)

        Try
            If sender Is btnSelect Then

                For Each lvi As ListViewItem In lvwDrawings.SelectedItems
                    ' Each ID is read back from the drawing kept in the row's Tag, in the order
                    ' the selected items are enumerated.
                    DrawingIDs.Add(DirectCast(lvi.Tag, Data.Drawing).ID)
                Next

                Me.DialogResult = DialogResult.OK
                Me.Close()
            Else
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub
    Private Sub lvwDrawings_ItemSelectionChanged(sender As Object, e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs)
        Try
            ButtonsSetEnabled()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    Private Sub ButtonsSetEnabled()

        If lvwDrawings.SelectedItems.Count > 0 Then
            btnSelect.Enabled = True
        Else
            btnSelect.Enabled = False
        End If

    End Sub

End Class
