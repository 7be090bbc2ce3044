Namespace Messaging

    ''' <summary>
    ''' A person of the project and the way (To, Cc or Bcc) a message goes to them.
    ''' </summary>
    Public Class Recipient

        Public Enum TypeOptions
            ToRecipient
            CcRecipient
            BccRecipient
        End Enum

        Public Property Person As Data.Person
        Public Property Type As TypeOptions

        Public Sub New(ByVal person As Data.Person, ByVal type As TypeOptions)
            Me.Person = person
            Me.Type = type
        End Sub

        Public ReadOnly Property TypeAsText As String
            Get
                Select Case Type
                    Case TypeOptions.CcRecipient
                        Return Translation.TranslateText("Cc")
                    Case TypeOptions.BccRecipient
                        Return Translation.TranslateText("Bcc")
                    Case Else
                        Return Translation.TranslateText("To")
                End Select
            End Get
        End Property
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

    ''' <summary>
    ''' The actions and tasks selected for notification of one responsible person.
    ''' </summary>
    Public Class PersonActionTaskNotification
        Public Property PersonID As Guid
        Public Property ActionIDs As New List(Of Guid)
        Public Property TaskIDs As New List(Of Guid)
    End Class

End Namespace
