Imports Calbezo.Reporting

''' <summary>
''' A control that provides the ability to find specific information within the study records.
''' </summary>
Public Class ControlStudyRecordFindBar

    ''' <summary>
    ''' Event for changes in the state of the SelectAnd checkbox.  
    ''' </summary>
    Public Event SelectAnd(ByVal sender As Object, ByVal e As SelectAndEventArgs)

    ''' <summary>
    ''' Event for activation of the Find button.
    ''' </summary>
    Public Event Find(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Sets or gets the value if the SelectAnd CheckBox.Checked property.
    ''' </summary>
    Public Property AndButtonChecked() As Boolean
        Get
            Return chkAnd.Checked
        End Get
        Set(ByVal Value As Boolean)
            ' Setting this from code also raises SelectAnd, because the checkbox fires
            ' CheckStateChanged whenever Checked changes.
            chkAnd.Checked = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets or gets whether the find button is visible in the control.
    ''' </summary>
    Public Property FindButtonVisible() As Boolean
        Get
            Return btnFind.Visible
        End Get
        Set(ByVal Value As Boolean)
            btnFind.Visible = Value
        End Set
    End Property

    Public Property AndButtonVisible() As Boolean
        Get
            Return chkAnd.Visible
        End Get
        Set(ByVal Value As Boolean)
            chkAnd.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets the FindValue to be used in the find event.
    ''' </summary>
    ''' <value>The value in the FindValue TextBox.</value>
    Public ReadOnly Property FindValue() As String
        Get
            Return txtFind.Text
        End Get
    End Property

    ''' <summary>
    ''' Checks to see that some find value has been specified by the user.
    ''' If Not error is assigned to the TextBox and the value of the check
    ''' is false.
    ''' </summary>
    Public ReadOnly Property CheckValue() As Boolean
        Get
            ' Whitespace-only text counts as blank. Reading this property also sets or clears the
            ' error icon.
            If txtFind.Text.Trim() = "" Then
                errError.SetIconPadding(txtFind, 2)
                errError.SetError(txtFind, (Translation.TranslateText("The find value must be non-blank.")))
                Return False
            Else
                errError.Clear()
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property FindMode() As StudyRecordFindMode
        Get
            ' Only valid after LoadData has selected an item; before that SelectedItem is Nothing
            ' and reading Value throws.
            Return DirectCast(Me.cmbFind.SelectedItem, ListItem).Value
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent so the controls exist to be translated.
        Service.SetControlsLanguage(Me.Controls, True)
        AddHandler chkAnd.CheckStateChanged, AddressOf CheckStateSubForwarder
        AddHandler btnFind.Click, AddressOf FindSubForwarder
    End Sub

    Public Sub LoadData(ByVal HazopData As Data.Hazop)
        ' Cleared first so calling LoadData again replaces the modes rather than adding
        ' duplicates.
        Me.cmbFind.Items.Clear()
        Dim FindModes As List(Of StudyRecordFindMode)
        FindModes = StudyRecordFindMode.FindModes(HazopData)
        For Each itm As StudyRecordFindMode In FindModes
            Me.cmbFind.Items.Add(New ListItem(itm.Name, itm))
        Next
        ' Throws if FindModes returns an empty list, since index 0 does not exist.
        Me.cmbFind.SelectedIndex = 0
    End Sub


    ''' <summary>
    ''' Forwards the checkbox checkstatechanged event to the control's user by raising the
    ''' SelectAnd event.
    ''' </summary>
    Private Sub CheckStateSubForwarder(ByVal sender As Object, ByVal e As EventArgs)
        ' An exception from a SelectAnd handler is shown in a dialog here instead of passing back
        ' to the checkbox.
        Try
            RaiseEvent SelectAnd(Me, New SelectAndEventArgs(Me.chkAnd.Checked))
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub FindSubForwarder(ByVal sender As Object, ByVal e As EventArgs)
        ' Same handling for exceptions from Find handlers.
        Try
            RaiseEvent Find(Me, New EventArgs())
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

End Class
