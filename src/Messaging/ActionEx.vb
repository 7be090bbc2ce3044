' Extends Action with display-ready values for notification XML. It formats the completion date
' with the user's date format, shows status and priority as translated list names and finds the
' responsible person among the Hazop's persons.
Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting

Namespace Messaging
Public Class ActionEx
    Inherits Action

    Public Property FormattedCompletionDate() As String
        Get
            ' The setter ignores assignments, so the value is always recomputed from
            ' CompletionDate.
            Return String.Format(AppUserSettings.InstanceSettings.DateFormatAsFormatString, CompletionDate)
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    ''' <summary>
    ''' Both lists are built for each instance when it is constructed, each with a new Translation.
    ''' </summary>
    Dim statusItems As ListItems = Action.BuildStatusItems(New Translation())
    Dim priorityItems As ListItems = Action.BuildPriorityItems(New Translation())

    Public Property FormattedStatus() As String
        Get
            ' Single throws when the status matches no list item or matches more than one.
            Dim localStatus As ListItem = statusItems.Cast(Of ListItem)().Single(Function(listItem1) listItem1.Value = Status)
            Return localStatus.Name
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    Public Property FormattedPriority() As String
        Get
            Dim localPriority As ListItem = priorityItems.Cast(Of ListItem)().Single(Function(listItem1) listItem1.Value = Priority)
            Return localPriority.Name
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    Public Property ResponsiblePerson() As PersonEx = Nothing
    Public Sub New()
    End Sub
    Public Sub New(ByVal hazop As Data.Hazop, ByVal action As Action)
        Me.New()
        Copy(action)
        ' SingleOrDefault gives Nothing when no person has the ID, leaving ResponsiblePerson
        ' Nothing; more than one match throws.
        Dim localPerson As Person = hazop.Persons.Cast(Of Person)().SingleOrDefault(Function(candidate) candidate.ID = ResponsiblePersonID)
        If localPerson IsNot Nothing Then
            ResponsiblePerson = New PersonEx(localPerson)
        End If
    End Sub
End Class

''' <summary>
''' A person as written into the notification XML.
''' </summary>
Public Class PersonEx
    Inherits Data.Person

    Public Sub New()
    End Sub

    Public Sub New(ByVal person As Data.Person)
        MyBase.New(person)
    End Sub
End Class

End Namespace
