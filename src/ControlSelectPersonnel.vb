Imports Calbezo.Hazop.Data
''' <summary>
''' Utility used in forms that let the user assign a person to a task
''' </summary>
''' <remarks></remarks>
Public Class ControlSelectPersonnel
    ''' <summary>
    ''' Fired when the user changes the checked state of a person
    ''' </summary>
    ''' <remarks></remarks>
    Public Event UpdateSelection As EventHandler


    ''' <summary>
    ''' The ID's of the people selected in the list of people
    ''' </summary>
    ''' <remarks></remarks>
    Public Property PersonIds As List(Of Guid) = New List(Of Guid)

    ''' <summary>
    ''' Call this method to fill the list of people with personnel
    ''' </summary>
    ''' <param name="Hazop"></param>
    ''' <remarks></remarks>
    Public Sub LoadData(ByVal hazop As Data.Hazop)
        lvwPersonnel.Items.Clear()
        ' This also drops the designer's placeholder "Company" group; one group per company is
        ' built below.
        lvwPersonnel.Groups.Clear()

        Dim plist As List(Of Person) = hazop.Persons.Cast(Of Person).ToList
        Dim clist As List(Of Company) = hazop.Companies.Cast(Of Company).ToList
        ' A person whose CompanyID matches none of these companies, such as a new person still on
        ' Guid.Empty, is never listed.
        For Each company In clist
            Dim persons As List(Of Person) = (From p In plist Where p.CompanyID = company.ID).ToList
            ' Companies without people get no group, so no empty headers appear.
            If persons.Count > 0 Then
                Dim lvg As ListViewGroup = New ListViewGroup(company.Name)
                lvwPersonnel.Groups.Add(lvg)
                For Each person In persons.OrderBy(Function(p) p.FirstName)
                    ' The Tag must hold the person's Guid, since OnItemChecked casts it straight
                    ' back.
                    Dim lvi As ListViewItem = New ListViewItem(person.Label) With {.Group = lvg, .Tag = person.ID}
                    lvi.SubItems.Add(person.Telephone)
                    lvi.SubItems.Add(person.EMail)
                    lvwPersonnel.Items.Add(lvi)
                Next

            End If

        Next

    End Sub


    ''' <summary>
    ''' User changed the checked state
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs)
        Try

            ' Rebuilt from every checked item on each change, so PersonIds always mirrors the
            ' ticks in list order rather than gathering changes.
            Me.PersonIds.Clear()
            For Each lvi As ListViewItem In lvwPersonnel.CheckedItems
                Me.PersonIds.Add(CType(lvi.Tag, Guid))
            Next
            RaiseEvent UpdateSelection(Me, New System.EventArgs)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler lvwPersonnel.ItemChecked, AddressOf OnItemChecked

    End Sub

End Class
