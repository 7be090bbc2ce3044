Namespace Data

''' <summary>
''' Link between a study record and a safeguard
''' </summary>
''' <remarks></remarks>
Public Class StudyRecordSafeguard
    Inherits ObjectBaseSimple

    ''' <summary>
    ''' Both IDs start as Guid.Empty, so a link made with the empty constructor points at no study
    ''' record or safeguard until they are set.
    ''' </summary>
    Public StudyRecordID As System.Guid = Guid.Empty
    Public SafeguardID  As System.Guid = Guid.Empty

    ''' <summary>
    ''' Used to number the safeguard based on the sorting in the grid
    ''' </summary>
    ''' <remarks></remarks>
    Public Number As Integer = 1

    ''' <summary>
    ''' Get the name of the object
    ''' </summary>
    ''' <returns>String containing the object name</returns>
    ''' <remarks></remarks>
    Public Overrides Function Label() As String
        ' A link has no name of its own, so its label is always an empty string.
        Label = ""
    End Function

    ''' <summary>
    '''Empty constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Constructor using ids    
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal StudyRecordID As Guid, ByVal SafeguardID As Guid)
        Me.New()
        Me.SafeguardID = SafeguardID
        Me.StudyRecordID = StudyRecordID
    End Sub

    ''' <summary>
    '''Copy method
    ''' </summary>
    ''' <param name="Source">Object to be copied</param>
    ''' <remarks></remarks>
    Public Overloads Sub Copy(ByVal Source As StudyRecordSafeguard)

        'Assign common fields
        MyBase.Copy(Source)

        'Assign values
        Me.StudyRecordID  = Source.StudyRecordID
        ' Number is copied along with the IDs, so a copy keeps its position until the owning
        ' collection renumbers it.
        Me.SafeguardID = Source.SafeguardID
        Me.Number = Source.Number
    End Sub

End Class
End Namespace
