' Holds one person's Guid and shows that person in a text box; the select button opens a
' person-selection dialog over HazopData and, on OK, stores the returned ID through PersonID.
Imports System.ComponentModel
Imports System.Guid

Public Class ControlPersonSelect

    Public HazopData As Data.Hazop

    Public Property PersonID As Guid
        Set(ByVal value As Guid)
            m_PersonID = value
            ' The text is refreshed only when HazopData is set, so assign HazopData before
            ' PersonID; in the constructor HazopData is still Nothing, which keeps this from
            ' touching the not yet created text box.
            If Not HazopData Is Nothing Then
                AppUtilities.SetPersonText(Me.txtPerson, HazopData, m_PersonID)
            End If
        End Set
        Get
            Return m_PersonID
        End Get
    End Property
    Private m_PersonID As Guid

    Public Sub New()
        Me.PersonID = Guid.Empty
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)
        AddHandler Me.btnSelectPerson.Click, AddressOf btnSelectPerson_Click
    End Sub

    Private Sub btnSelectPerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Using dlg As New FormSelectCompany(ControlCompanies.DisplayMode.SelectPerson, HazopData, Nothing)
                If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Me.PersonID = dlg.ID
                End If
            End Using
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

End Class
