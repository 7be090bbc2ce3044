Namespace Data

Public Class Summary
    Inherits ObjectBaseCustom

    Public Property CompanyID() As Guid
        Get
            Return _CompanyID
        End Get
        Set(ByVal Value As Guid)
            _CompanyID = Value
        End Set
    End Property
    Private _CompanyID As Guid

    Public Property HazopManagerID() As Guid
        Get
            Return _HazopManagerID
        End Get
        Set(ByVal Value As Guid)
            _HazopManagerID = Value
        End Set
    End Property
    Private _HazopManagerID As Guid

    Public Property Location() As String
        Get
            Return _Location
        End Get
        Set(ByVal Value As String)
            _Location = Value
        End Set
    End Property
    Private _Location As String

    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal Value As String)
            _Description = Value
        End Set
    End Property
    Private _Description As String

    Public Property Comments() As String
        Get
            Return _Comments
        End Get
        Set(ByVal Value As String)
            _Comments = Value
        End Set
    End Property
    Private _Comments As String

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Guid.Empty stands for no company or manager chosen. The text fields stay Nothing until
        ' they are set.
        CompanyID = Guid.Empty
        HazopManagerID = Guid.Empty
    End Sub

    ''' <summary>
    ''' Returns the label of the object to display in titles and labels
    ''' </summary>
    Public Overrides Function Label() As String
        Label = ""
    End Function

#Region " Report Methods "

    ''' <summary>
    ''' This list is filled by CreateReportDatabaseColumns and must hold the six fixed columns
    ''' before SetDatabaseValue reaches its custom field branch.
    ''' </summary>
    Private ReportColumns As New List(Of Reports.Column)

    ''' <summary>
    ''' Creates column information for the report database
    ''' </summary>
    Public Function CreateReportDatabaseColumns(ByVal translation As Translation) As List(Of Reports.Column)

        Dim name As String
        Dim type As Reports.ReportColumnType
        Dim visible As Boolean

        ReportColumns.Clear()

        ' Index carries the RowIndex passed to SetDatabaseValue, not a stored value.
        name = "Index"
        visible = True
        type = Reports.ReportColumnType.Int
        ReportColumns.Add(New Reports.Column(name, translation.Translate(name), type, visible))

        name = "CompanyID"
        visible = False
        type = Reports.ReportColumnType.Guid
        ReportColumns.Add(New Reports.Column(name, translation.Translate("Company"), type, visible, "Companies", "ID"))

        name = "HazopManagerID"
        visible = False
        type = Reports.ReportColumnType.Guid
        ReportColumns.Add(New Reports.Column(name, translation.Translate("Hazop Manager"), type, visible, "Persons", "ID"))

        name = "Location"
        visible = False
        type = Reports.ReportColumnType.Memo
        ReportColumns.Add(New Reports.Column(name, translation.Translate(name), type, visible))

        name = "Description"
        visible = False
        type = Reports.ReportColumnType.Memo
        ReportColumns.Add(New Reports.Column(name, translation.Translate(name), type, visible))

        name = "Comments"
        visible = False
        type = Reports.ReportColumnType.Memo
        ReportColumns.Add(New Reports.Column(name, translation.Translate(name), type, visible))

        Return ReportColumns


    End Function


    ''' <summary>
    ''' Returns the number of rows to be used for this object in the report sheet
    ''' </summary>
    Public Function GetRowLimit() As Integer
        Return 0
    End Function

    ''' <summary>
    '''Returns a particular value from this object as a string based on the rowindex,fieldindex and setupcustomfields
    ''' </summary>
    ''' <param name="RowIndex">Index of the row to return</param>
    ''' <param name="FieldIndex">Index of the field to return</param>  
    ''' <param name="HazopData">HazopData object for the application being exported</param>
    ''' <param name="SetupCustomFields">The collection of custom field definitions</param>
    ''' <param name="IncludeInvisibleFields">Indicates whether to include non-visible fields  </param> 
    ''' <returns>Object containing exported value</returns>  
    Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Data.Hazop, ByVal SetupCustomFields As Data.SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object

        Select Case FieldIndex

            Case 0
                ' The order of these cases must follow the column order built in
                ' CreateReportDatabaseColumns.
                Return RowIndex


            Case 1
                'Company ID
                Return "{" & CompanyID.ToString & "}"


            Case 2
                'Hazop Manager ID
                Return "{" & HazopManagerID.ToString & "}"


            Case 3
                'Location
                Return AppUtilities.ToDbValueOrNull(Location)

            Case 4
                'Description
                Return AppUtilities.ToDbValueOrNull(Description)

            Case 5
                'Comments
                Return AppUtilities.ToDbValueOrNull(Comments)

            Case Else
                'Call the custom field function
                Return GetCustomFieldValue(FieldIndex - ReportColumns.Count + 1, SetupCustomFields.GetCustomFields, HazopData, IncludeInvisibleFields)

        End Select

    End Function


    ''' <summary>
    '''Checks the name of the field
    ''' </summary>
    ''' <returns>Boolean indicating whether field name is valid</returns> 
    ''' <param name="Name">Name of the field</param>
    Public Function CheckColumnName(ByVal Name As String) As Boolean
        ' This rebuilds ReportColumns with a default Translation, replacing any translated
        ' captions. The number of columns stays six.
        For Each clm As Reports.Column In CreateReportDatabaseColumns(New Translation)
            ' The match ignores case, so "location" matches Location.
            If clm.Name.ToLower = Name.ToLower Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Sub SetDefaultValue(ByVal Index As Integer, ByVal Value As Object)
        Me(Index) = Value
    End Sub

    Friend Function ReadCustomField(ByVal customField As CustomField, ByVal Index As Integer, ByRef Failure As String) As Boolean
        Return customField.ValidateExistingData(Me(Index), Failure)
    End Function

#End Region

    ''' <summary>
    ''' Copy method
    ''' </summary>
    ''' <param name="Source">Object to be copied</param> 
    Public Overloads Sub Copy(ByVal Source As Summary)

        'Assign common fields
        MyBase.Copy(Source)

        ' Assigning the specific fields
        Me.Comments = Source.Comments
        Me.CompanyID = Source.CompanyID
        Me.Description = Source.Description
        Me.Location = Source.Location
        Me.HazopManagerID = Source.HazopManagerID

    End Sub


End Class
End Namespace
