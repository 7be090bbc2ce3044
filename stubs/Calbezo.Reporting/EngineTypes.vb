' Stand-in for the report definitions, event arguments and interfaces of the maker's report library
' Calbezo.Reporting, through which the program asks its report engine for a report.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Calbezo.Reporting

    ''' <summary>Which report to open (a file OriginalName in OriginalPath) and how.</summary>
    Public Class ReportDefinition
        Public AddToRecentFiles As Boolean = True
        Public Dynamic As Boolean
        Public InPreview As Boolean
        Public OriginalName As String = ""
        Public OriginalPath As String = ""
        Public ReadWrite As Boolean = True
        Public NewReport As Boolean
        Public Tag As Object

        ''' <summary>Points the definition at the report file fileName.</summary>
        Public Sub UpdateNames(ByVal fileName As String)
            OriginalName = IO.Path.GetFileName(fileName)
            OriginalPath = IO.Path.GetDirectoryName(fileName)
        End Sub

        ''' <summary>
        ''' The report file: OriginalName in OriginalPath, with "Dynamic-" in front for a dynamic report
        ''' and ".haz-repx" added when the name has no extension. Names match ignoring case.
        ''' </summary>
        Public Function FileName(ByVal extension As String) As String
            Dim name As String = If(Dynamic, "Dynamic-", "") & OriginalName
            If IO.Path.GetExtension(name) = "" Then name &= "." & extension
            Dim path As String = IO.Path.Combine(OriginalPath, name)
            If Not IO.File.Exists(path) AndAlso IO.Directory.Exists(OriginalPath) Then
                For Each candidate As String In IO.Directory.GetFiles(OriginalPath)
                    If String.Equals(IO.Path.GetFileName(candidate), name, StringComparison.OrdinalIgnoreCase) Then Return candidate
                Next
            End If
            Return path
        End Function
    End Class

    Public Class ReportDesignerDefinition
        Public ApplicationForm As Form
        Public ApplicationName As String = ""
        Public InitialDirectory As String = ""
        Public TemplateDirectory As String = ""
        Public TemplateExtension As String = "template-repx"
        Public ReportExtension As String = "repx"
        Public ReadingMode As Boolean
        Public DataSource As New DataSource.Source()
    End Class

    ''' <summary>A named query the report designer offers; the last three texts are passed through.</summary>
    Public Class StandardQuery
        Public Name As String
        Public DisplayName As String
        Public SQL As String
        Public GroupBy As String
        Public Parameter1 As String
        Public Parameter2 As String

        Public Sub New(ByVal name As String, ByVal displayName As String, ByVal sql As String, ByVal groupBy As String, ByVal parameter1 As String, ByVal parameter2 As String)
            Me.Name = name
            Me.DisplayName = displayName
            Me.SQL = sql
            Me.GroupBy = groupBy
            Me.Parameter1 = parameter1
            Me.Parameter2 = parameter2
        End Sub

        Public Overrides Function ToString() As String
            Return DisplayName
        End Function
    End Class

    Public Interface IPrintParent
        Function ScreenLocation() As Rectangle
        Sub UpdateRecentProjectsList()
    End Interface

    Public Class ReportingException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    ''' <summary>Asks the program to fill one table of the report database before the report reads it.</summary>
    Public Class WriteDatabaseEventArgs
        Inherits EventArgs

        Public Enum EventType
            EventReportTable = 0
            HazopDatabase = 1
        End Enum

        Public Type As EventType
        Public TableName As String
        Public Cancel As Boolean

        Public Sub New(ByVal type As EventType, ByVal tableName As String)
            Me.Type = type
            Me.TableName = tableName
        End Sub
    End Class

    ''' <summary>Lets the program change a dynamic report's design, saved at Path, before it is run.</summary>
    Public Class DynamicReportEventArgs
        Inherits EventArgs

        Public ReportDesigner As ControlReportDesigner
        Public ReportDefinition As ReportDefinition
        Public Path As String
        Public Cancel As Boolean

        Public Sub New(ByVal reportDesigner As ControlReportDesigner, ByVal reportDefinition As ReportDefinition, ByVal path As String)
            Me.ReportDesigner = reportDesigner
            Me.ReportDefinition = reportDefinition
            Me.Path = path
        End Sub
    End Class

    Public Class ReportSelectedEventArgs
        Inherits EventArgs

        Public ReportTitle As String

        Public Sub New(ByVal reportTitle As String)
            Me.ReportTitle = reportTitle
        End Sub
    End Class

    Public Class PrinterControllerStatus
        Public Class PrintStatusEventArgs
            Inherits EventArgs

            Public Enum PrintStatusType
                Started = 0
                Page = 1
                Complete = 2
            End Enum

            Public Type As PrintStatusType
            Public Page As Integer
            ''' <summary>The file written when there was no printer to print to.</summary>
            Public FileName As String

            Public Sub New(ByVal type As PrintStatusType, ByVal page As Integer, ByVal fileName As String)
                Me.Type = type
                Me.Page = page
                Me.FileName = fileName
            End Sub
        End Class
    End Class

End Namespace
