' Describes one report to send with a report notification. The parameterless constructor gives a
' new Guid and empty or default values. The copy constructor carries every value over, ID
' included, so a copy still identifies the same report.
Namespace Messaging
    ''' <summary>
    ''' Used to identify reports to be sent via the ReportNotification object
    ''' </summary>
    Public Class Report
        Public Property Name As String
        Public Property Path As String
        Public Property Dynamic As Boolean
        Public Property Category As String
        Public Property Type As Reports.ReportList.TypeOptions
        ''' <summary>
        ''' Derived from Name on each read, e.g. Name "Summary.pdf" gives "Summary". Assigning a
        ''' value has no effect.
        ''' </summary>
        Public Property BaseName As String
            Get
                Return IO.Path.GetFileNameWithoutExtension(Name)
            End Get
            Set(ByVal value As String)
            End Set
        End Property


        Friend Property ID As Guid

        Public Sub New()
            ID = Guid.NewGuid()
            Name = ""
            Path = ""
            Dynamic = False
            Category = ""
            Type = Reports.ReportList.TypeOptions.Setup
        End Sub

        Public Sub New(ByVal source As Report)
            ID = source.ID
            Name = source.Name
            Path = source.Path
            Dynamic = source.Dynamic
            Category = source.Category
            Type = source.Type
        End Sub

    End Class
End Namespace
