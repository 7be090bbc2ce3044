Imports System.ComponentModel

''' <summary>
''' Dropdown of risk ranking input values. Value holds the Guid ID of the chosen item.
''' </summary>
Public Class ControlRiskRankingInputFieldValue

    Public Event DropdownClosed(ByVal sender As Object, ByVal e As EventArgs)

    Private msrInputFieldID As Guid
    Public Property Value() As Guid
        Get
            Return msrInputFieldID
        End Get
        Set(ByVal Value As Guid)
            msrInputFieldID = Value
            Reporting.Service.ComboBoxSelectByValue(cmbInputFields, Value, -1)
        End Set
    End Property

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        AddHandler cmbInputFields.SelectedIndexChanged, AddressOf Me.OnValueSelected

    End Sub

    ''' <summary>
    ''' Clears and refills the list. It must run before Value is set, because the Value setter
    ''' selects among the items already loaded.
    ''' </summary>
    Public Sub Initialise(ByVal Values As Hazop.Data.Values)

        cmbInputFields.Items.Clear()
        For Each fieldValue As Data.Value In Values
            cmbInputFields.Items.Add(New Reporting.ListItem(fieldValue.Name, fieldValue.ID))
        Next
    End Sub

    Private Sub OnValueSelected(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Every item is expected to be a ListItem holding a Guid, as Initialise adds them. A
            ' cleared selection (index -1) has no item and changes nothing.
            If cmbInputFields.SelectedItem Is Nothing Then Exit Sub
            msrInputFieldID = CType(CType(cmbInputFields.SelectedItem, Global.Calbezo.Reporting.ListItem).Value, Guid)
            Me.OnValueChanged(Me, New EventArgs)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Hook for subclasses. It is called after msrInputFieldID has been updated, and does nothing
    ''' here.
    ''' </summary>
    Protected Overridable Sub OnValueChanged(ByVal sender As Object, ByVal eventargs As EventArgs)

    End Sub

    Private Sub cmbInputFields_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbInputFields.DropDownClosed
        Try
            RaiseEvent DropdownClosed(Me, New EventArgs)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

End Class
