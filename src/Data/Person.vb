' Person holds the name, address and contact details of one individual and links them to a company
' through CompanyID. Every constructor first sets all fields to "" (CompanyID to Guid.Empty), so a
' new person starts with known values. Copy overwrites every field declared here from another
' person after MyBase.Copy has run. The copy constructor uses Copy but keeps its own ID. Label()
' builds a display name from Title, FirstName and Lastname, and Label(HazopData) adds in front the
' name of the matching company in that Hazop.
Namespace Data
Public Class Person
    Inherits ObjectBaseCustom

    ''' <summary>
    ''' CompanyID is a public field, so callers set it directly. It is matched against the IDs in a
    ''' Hazop's Companies to find the person's company, and Guid.Empty is the value a new person
    ''' starts with.
    ''' </summary>
    Public CompanyID As Guid
    Private m_Firstname As String
    Private m_MiddleName As String
    Private m_LastName As String
    Private m_Intitials As String
    Private m_Title As String
    Private m_JobTitle As String
    Private m_Address1 As String
    Private m_Address2 As String
    Private m_Address3 As String
    Private m_Address4 As String
    Private m_Address5 As String
    Private m_PostCode As String
    Private m_Telephone As String
    Private m_FAX As String
    Private m_EMail As String
    Private m_Comments As String

    Public Property FirstName As String
        Get
            Return m_Firstname
        End Get
        Set(value As String)
            m_Firstname = value
        End Set
    End Property

    Public Property MiddleName As String
        Get
            Return m_MiddleName
        End Get
        Set(value As String)
            m_MiddleName = value
        End Set
    End Property

    Public Property Lastname As String
        Get
            Return m_LastName
        End Get
        Set(value As String)
            m_LastName = value
        End Set
    End Property

    Public Property Initials As String
        Get
            Return m_Intitials
        End Get
        Set(value As String)
            m_Intitials = value
        End Set
    End Property

    Public Property Title As String
        Get
            Return m_Title
        End Get
        Set(value As String)
            m_Title = value
        End Set
    End Property

    Public Property JobTitle As String
        Get
            Return m_JobTitle
        End Get
        Set(value As String)
            m_JobTitle = value
        End Set
    End Property

    Public Property Address1 As String
        Get
            Return m_Address1
        End Get
        Set(value As String)
            m_Address1 = value
        End Set
    End Property

    Public Property Address2 As String
        Get
            Return m_Address2
        End Get
        Set(value As String)
            m_Address2 = value
        End Set
    End Property

    Public Property Address3 As String
        Get
            Return m_Address3
        End Get
        Set(value As String)
            m_Address3 = value
        End Set
    End Property

    Public Property Address4 As String
        Get
            Return m_Address4
        End Get
        Set(value As String)
            m_Address4 = value
        End Set
    End Property

    Public Property Address5 As String
        Get
            Return m_Address5
        End Get
        Set(value As String)
            m_Address5 = value
        End Set
    End Property

    Public Property Telephone As String
        Get
            Return m_Telephone
        End Get
        Set(value As String)
            m_Telephone = value
        End Set
    End Property

    Public Property FAX As String
        Get
            Return m_FAX
        End Get
        Set(value As String)
            m_FAX = value
        End Set
    End Property

    Public Property EMail As String
        Get
            Return m_EMail
        End Get
        Set(value As String)
            m_EMail = value
        End Set
    End Property

    Public Property PostCode As String
        Get
            Return m_PostCode
        End Get
        Set(value As String)
            m_PostCode = value
        End Set
    End Property

    Public Property Comments As String
        Get
            Return m_Comments
        End Get
        Set(value As String)
            m_Comments = value
        End Set
    End Property

    ''' <summary>
    ''' Creates a new Person
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Every string starts as "" rather than Nothing, including Name, which is set here but not
        ' declared in this class.
        Me.Address1 = ""
        Me.Address2 = ""
        Me.Address3 = ""
        Me.Address4 = ""
        Me.Address5 = ""
        Me.Comments = ""
        Me.CompanyID = Guid.Empty
        Me.EMail = ""
        Me.FAX = ""
        Me.FirstName = ""
        Me.JobTitle = ""
        Me.MiddleName = ""
        Me.Name = ""
        Me.PostCode = ""
        Me.Lastname = ""
        Me.Initials = ""
        Me.Telephone = ""
        Me.Title = ""
    End Sub

    ''' <summary>
    ''' Creates a new person based on an existing person
    ''' </summary>
    ''' <param name="Source"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Source As Person)
        ' The default constructor runs first, so any field Copy does not touch stays "". The ID
        ' held before Copy is saved and put back afterwards. Whatever Copy does to ID, the new
        ' person ends with its own ID, not Source's.
        MyClass.New()
        Dim oldid As Guid = Me.ID

        Me.Copy(Source)

        Me.ID = oldid
    End Sub

    ''' <summary>
    ''' Creates a new person based on the information sent in
    ''' </summary>
    ''' <param name="CompanyID"></param>
    ''' <param name="Title"></param>
    ''' <param name="FirstName"></param>
    ''' <param name="MiddleName"></param>
    ''' <param name="Lastname"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal CompanyID As Guid, ByVal Title As String, ByVal FirstName As String, ByVal MiddleName As String, ByVal Lastname As String, ByVal CustomFields As SetupCustomFields)
        ' Chaining to the default constructor leaves every field not passed in, such as Initials,
        ' JobTitle and the address lines, as "". CustomFields must not be Nothing, because
        ' GetCustomFields is called on it.
        MyClass.New()
        Me.CompanyID = CompanyID
        Me.FirstName = FirstName
        Me.Title = Title
        Me.MiddleName = MiddleName
        Me.Lastname = Lastname
        Me.SetDefaultValues(CustomFields.GetCustomFields)
    End Sub


    ''' <summary>
    ''' Stores the data about the person wth the Source information
    ''' </summary>
    ''' <param name="Source"></param>
    ''' <remarks></remarks>
    Public Overloads Sub Copy(ByVal Source As Person)
        ' Each field declared in this class is copied after the base-class copy; ID is not
        ' reassigned here.
        MyBase.Copy(Source)
        Me.CompanyID = Source.CompanyID
        Me.Address1 = Source.Address1
        Me.Address2 = Source.Address2
        Me.Address3 = Source.Address3
        Me.Address4 = Source.Address4
        Me.Address5 = Source.Address5
        Me.Comments = Source.Comments
        Me.FAX = Source.FAX
        Me.PostCode = Source.PostCode
        Me.Telephone = Source.Telephone
        Me.FirstName = Source.FirstName
        Me.MiddleName = Source.MiddleName
        Me.Lastname = Source.Lastname
        Me.Initials = Source.Initials
        Me.Title = Source.Title
        Me.JobTitle = Source.JobTitle
        Me.EMail = Source.EMail
    End Sub


    ''' <summary>
    ''' For a company named "North Plant" and a person with Title "Dr", FirstName "Ann" and Lastname
    ''' "Lee", this returns "North Plant - Dr Ann Lee". With no matching company it returns " - Dr
    ''' Ann Lee", starting with the separator.
    ''' </summary>
    Public Overrides Function Label(ByVal HazopData As Hazop) As String
        Dim companyName As String = ""
        ' If CompanyID names no company in HazopData, the company name is left as "".
        Dim company As Company = HazopData.Companies.FindByID(Me.CompanyID)
        If company IsNot Nothing Then companyName = company.Name
        Return companyName + " - " + Me.Label
    End Function


    Public Overrides Function Label() As String
        ' MiddleName and Initials are not part of the label. Trim removes only the outer spaces.
        ' Title "" with "Ann" and "Lee" gives " Ann Lee", trimmed to "Ann Lee". An empty FirstName
        ' between "Dr" and "Lee" leaves the inner double space, giving "Dr  Lee".
        Dim answer As String = Me.Title + " " + Me.FirstName + " " + Me.Lastname
        answer = answer.Trim
        Return answer
    End Function


End Class
End Namespace
