' Defines how a notification becomes mail text. Notification serializes the concrete notification
' to XML and applies one of three XSLT files supplied by an INotificationXSLTPaths, giving a
' subject, a text body or an HTML body. TaskNotification and ActionNotification each find one
' record by ID in a hazop, wrap it as TaskEx or ActionEx, and serialize under their own type.
Namespace Messaging
    Public Class TaskNotification
        Inherits Notification

        Public Property Task As TaskEx

        Public Sub New()
            ClearTask()
        End Sub

        Friend Sub New(ByVal messagingSettingsXSLTPaths As INotificationXSLTPaths, ByVal hazop As Data.Hazop, ByVal taskID As Guid)
            MyBase.New(messagingSettingsXSLTPaths)

            ClearTask()

            ' Single needs exactly one task with taskID in the hazop; no match throws
            ' InvalidOperationException.
            Me.Task = New TaskEx(hazop, (From task1 As Data.Task In hazop.Tasks Where task1.ID = taskID).Single)
        End Sub

        Friend Sub ClearTask()
            Me.Task = Nothing
        End Sub

        Friend Overrides Function GetXMLTransform(xsltFilename As String) As String
            ' This class's type is passed to the serializer, so the Task property and its values
            ' appear in the XML the templates read.
            Return XSLT.TransformToString(NotificationHelper.SerializeToXmlDocument(Me, GetType(TaskNotification)), xsltFilename)
        End Function
    End Class

    ''' <summary>
    ''' The three XSLT files that turn a notification into a subject, a text body and an HTML body.
    ''' </summary>
    Public Interface INotificationXSLTPaths
        ReadOnly Property GetSubjectPath As String
        ReadOnly Property GetBodyTextPath As String
        ReadOnly Property GetBodyHTMLPath As String
    End Interface

    ''' <summary>
    ''' A notification serialised to XML and transformed by its XSLT files into subject and body.
    ''' </summary>
    Public MustInherit Class Notification
        Implements ITextProvider

        ''' <summary>
        ''' Nothing after the public constructor, so GetSubject and GetBody then throw
        ''' NullReferenceException when reading a path.
        ''' </summary>
        Private _xsltPaths As INotificationXSLTPaths

        Public Sub New()
        End Sub

        Friend Sub New(ByVal xsltPaths As INotificationXSLTPaths)
            _xsltPaths = xsltPaths
        End Sub

        ''' <summary>
        ''' Each subclass serializes itself, applies the named XSLT file and returns the result as a
        ''' string.
        ''' </summary>
        Friend MustOverride Function GetXMLTransform(ByVal xsltFilename As String) As String

        Public Function GetSubject() As String Implements ITextProvider.GetTitle
            Return GetXMLTransform(_xsltPaths.GetSubjectPath)
        End Function

        ''' <summary>
        ''' html True uses the HTML template; False uses the text template.
        ''' </summary>
        Public Function GetBody(ByVal html As Boolean) As String Implements ITextProvider.GetText
            If html Then Return GetXMLTransform(_xsltPaths.GetBodyHTMLPath)
            Return GetXMLTransform(_xsltPaths.GetBodyTextPath)
        End Function
    End Class

    Public Class ActionNotification
        Inherits Notification

        Public Property Action As ActionEx

        Public Sub New()
            ClearAction()
        End Sub

        Friend Sub New(ByVal messagingSettingsXSLTPaths As INotificationXSLTPaths, ByVal hazop As Data.Hazop, ByVal actionID As Guid)
            MyBase.New(messagingSettingsXSLTPaths)

            ClearAction()

            ' As for tasks, exactly one action must match actionID.
            Me.Action = New ActionEx(hazop, (From action1 As Data.Action In hazop.Actions Where action1.ID = actionID).Single)
        End Sub

        Friend Sub ClearAction()
            Me.Action = Nothing
        End Sub

        Friend Overrides Function GetXMLTransform(xsltFilename As String) As String
            Return XSLT.TransformToString(NotificationHelper.SerializeToXmlDocument(Me, GetType(ActionNotification)), xsltFilename)
        End Function
    End Class
End Namespace
