' Extends a data Task with values ready for display: dates formatted with the user's date format,
' the status name from translated status items, and the responsible person and parent action
' wrapped as PersonEx and ActionEx. The formatted properties compute their text on each read and
' ignore assignments.
Namespace Messaging
    Public Class TaskEx
        Inherits Calbezo.Hazop.Data.Task

        ''' <summary>
        ''' Built once per instance with a new Translation and searched by FormattedStatus.
        ''' </summary>
        Private _statusItems As Calbezo.Reporting.ListItems = Data.Action.BuildStatusItems(New Translation)

        Public Property FormattedStartDate As String
            Get
                Return String.Format(AppUserSettings.InstanceSettings.DateFormatAsFormatString, StartDate)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property FormattedCompletionDate As String
            Get
                Return String.Format(AppUserSettings.InstanceSettings.DateFormatAsFormatString, CompletionDate)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property FormattedStatus As String
            Get
                ' Single needs exactly one status item whose Value equals Status; none or several
                ' throw InvalidOperationException.
                Dim itemMatch As Calbezo.Reporting.ListItem = (From itemList1 As Reporting.ListItem In _statusItems Where itemList1.Value = Status).Single

                Return itemMatch.Name
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property ResponsiblePerson As PersonEx = Nothing
        Public Property ParentAction As ActionEx = Nothing

        Public Sub New()

        End Sub

        Public Sub New(ByVal hazop As Data.Hazop, ByVal task As Data.Task)
            Me.New
            ' Copy fills ResponsiblePersonID and ActionID, which the lookups below need. A missing
            ' person leaves ResponsiblePerson Nothing, but the parent action must exist exactly
            ' once or Single throws.
            Me.Copy(task)

            Dim foundPerson As Data.Person = (From person1 As Data.Person In hazop.Persons Where person1.ID = ResponsiblePersonID).SingleOrDefault
            If foundPerson IsNot Nothing Then
                ResponsiblePerson = New PersonEx(foundPerson)
            End If
            ParentAction = New ActionEx(hazop, (From action1 As Data.Action In hazop.Actions Where action1.ID = ActionID).Single)

        End Sub
    End Class

End Namespace
