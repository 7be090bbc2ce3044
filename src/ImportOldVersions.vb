''' <summary>
''' Converts a study database in the older Access format into the in-memory Data.Hazop model, one
''' table at a time over one shared connection. Each importer keeps the old integer row ID in an
''' object's Tag, and later importers turn old foreign keys into new IDs through FindByTag, so the
''' call order in ImportVersion2 follows these dependencies. Heading tables are read first to switch
''' on grid columns, fill custom-field slots and set the shared flags, which then decide which
''' columns the study, action and task rows read. Problems that do not stop the import are added to
''' the caller's Errors list.
''' </summary>
Public Class ImportOldVersions
    ''' <summary>
    ''' Records which fixed action headings (Comments, Completion Date, Status, Priority) the old
    ''' [Action Headings] table lists, so ImportVersion2_Actions reads only those columns.
    ''' </summary>
    Private Class ActionHeadingFlags
        Friend _hasComments As Boolean
        Friend _hasPriority As Boolean = False
        Friend _hasStatus As Boolean = False
        Friend _hasCompletionDate As Boolean = False

        Public Sub New()
            _hasComments = False
        End Sub
    End Class

    ''' <summary>
    ''' Task counterpart of ActionHeadingFlags, without Priority; set by ImportVersion2_TaskHeadings
    ''' and read by ImportVersion2_Tasks.
    ''' </summary>
    Private Class TaskHeadingFlags
        Friend _hasComments As Boolean
        Friend _hasStatus As Boolean = False
        Friend _hasCompletionDate As Boolean = False

        Public Sub New()
            _hasComments = False
        End Sub
    End Class
    ''' <summary>
    ''' Written by the heading importers and read by the action and task importers. Because these
    ''' fields are Shared, every import works on the same instances until ImportVersion2 replaces
    ''' them.
    ''' </summary>
    Private Shared _actionHeadingFlags As New ActionHeadingFlags
    Private Shared _taskHeadingFlags As New TaskHeadingFlags
    ''' <summary>
    ''' Fills the given model from the database file at Filename and returns the same object it was
    ''' given. Persons are imported before the summary and sessions that look them up by tag, nodes
    ''' before the parameter links, and parameters before the guide-word links. Moving a call ahead
    ''' of the data it looks up makes FindByTag or FindByName return Nothing, and the following .ID
    ''' read throws.
    ''' </summary>
    Public Shared Function ImportVersion2(ByVal data As Data.Hazop, ByVal Filename As String, ByVal Errors As List(Of String)) As Data.Hazop
        Dim source As New Reporting.DataSource.Source()
        source.Mode = Reporting.DataSource.Source.ConnectionMode.AccessMDB
        source.Database = Filename
        ' Fresh flags, so headings of an earlier import in this session do not carry over.
        _actionHeadingFlags = New ActionHeadingFlags
        _taskHeadingFlags = New TaskHeadingFlags
        ' One connection serves every reader below, and the Using block disposes it even when an
        ' importer throws partway through.
        Using connection As New Reporting.DataSource.Connection(source, False)
            ImportVersion2_Personnel(connection, source, data)
            ImportVersion2_Summary(connection, source, data)
            ImportVersion2_Sessions(connection, source, data)
            ImportVersion2_SessionParticipants(connection, source, data)
            ImportVersion2_Nodes(connection, source, data)
            ImportVersion2_Parameters(connection, source, data)
            ImportVersion2_GuideWords(connection, source, data)
            ' Setup decides which study columns are visible. The heading importers set the flags
            ' and custom slots that actions and tasks read, and RiskRanking decides which columns
            ' are ranking inputs and outputs, so all four must run before the study.
            ImportVersion2_Setup(connection, source, data, Errors)
            ImportVersion2_ActionHeadings(connection, source, data, Errors)
            ImportVersion2_TaskHeadings(connection, source, data, Errors)
            ImportVersion2_RiskRanking(connection, source, data, Errors)

            ' Study records must exist before actions, because each action is attached to the
            ' record whose Tag equals its StudyID.
            ImportVersion2_Study(connection, source, data, Errors)

            ' Tasks follow actions because a task finds its action by the action's name or Tag.
            ImportVersion2_Actions(connection, source, data, Errors)
            ImportVersion2_Tasks(connection, source, data, Errors)
        End Using
        Return data
    End Function

    ''' <summary>
    ''' Only the first row of Summary is used, and the result of Read is not checked, so the table
    ''' is expected to hold a single row.
    ''' </summary>
    Private Shared Sub ImportVersion2_Summary(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop)
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM Summary")
            With reader
                .DataReader.Read()
                Data.Summary.Description = AppUtilities.GetStringByName(.DataReader, "Hazop Description")
                Data.Summary.Location = AppUtilities.GetStringByName(.DataReader, "Equipment Location")

                Dim Name As String = AppUtilities.GetStringByName(.DataReader, "Company")
                ' The company is created here only if ImportVersion2_Personnel has not already
                ' added one with this name, so the lookup on the next line always finds a company.
                If Data.Companies.FindByName(Name) Is Nothing Then
                    Data.Companies.Add(New Data.Company(Name, Data.Setup.SetupCustomCompany))
                End If
                Data.Summary.CompanyID = Data.Companies.FindByName(Name).ID

                Dim HazopManagerID As Integer = AppUtilities.GetInt32ByName(.DataReader, "HazopManagerID")
                ' -1 means no manager. Any other value must be the old ID of an imported person,
                ' because Person.ID is read without a null check.
                If HazopManagerID <> -1 Then
                    Dim Person As Data.Person = Data.Persons.FindByTag(HazopManagerID)
                    Data.Summary.HazopManagerID = Person.ID
                End If
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Reads Personnel in two passes. The first adds a company for each distinct company name, and
    ''' the second builds the persons, whose company lookup can then rely on the company existing.
    ''' Rows whose ID reads as -1 are skipped in both passes, so they add neither a company nor a
    ''' person.
    ''' </summary>
    Private Shared Sub ImportVersion2_Personnel(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop)
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT  ID, Company FROM Personnel")
            With reader
                Do While (.DataReader.Read)
                    Dim ID As Integer = AppUtilities.GetInt32ByName(.DataReader, "ID")
                    If ID <> -1 Then
                        Dim Name As String = AppUtilities.GetStringByName(.DataReader, "Company")
                        If Data.Companies.FindByName(Name) Is Nothing Then
                            Data.Companies.Add(New Data.Company(Name, Data.Setup.SetupCustomCompany))
                        End If
                    End If
                Loop
            End With
        End Using

        ' The first three custom person fields become visible single-line text fields with
        ' translated labels. They receive the mobile, department and qualifications columns copied
        ' in the second pass.
        With Data.Setup.SetupCustomPerson
            .CustomField1.Visible = True
            .CustomField1.Label = Translation.TranslateText("Cell phone")
            .CustomField1.Type = Hazop.Data.CustomFieldType.SingleLineText
            .CustomField2.Visible = True
            .CustomField2.Label = Translation.TranslateText("Department")
            .CustomField2.Type = Hazop.Data.CustomFieldType.SingleLineText
            .CustomField3.Visible = True
            .CustomField3.Label = Translation.TranslateText("Qualifications")
            .CustomField3.Type = Hazop.Data.CustomFieldType.SingleLineText
        End With

        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT  * FROM Personnel")
            With reader
                Do While (.DataReader.Read)
                    Dim ID As Integer = AppUtilities.GetInt32ByName(.DataReader, "ID")
                    If ID <> -1 Then
                        Dim Person As New Data.Person
                        ' The first pass added a company for every name kept here, so FindByName
                        ' returns a company for each row.
                        Person.CompanyID = Data.Companies.FindByName(AppUtilities.GetStringByName(.DataReader, "Company")).ID
                        Person.Address1 = AppUtilities.GetStringByName(.DataReader, "Address1")
                        Person.Address2 = AppUtilities.GetStringByName(.DataReader, "Address2")
                        Person.Address3 = AppUtilities.GetStringByName(.DataReader, "Address3")
                        Person.Address4 = AppUtilities.GetStringByName(.DataReader, "Address4")
                        Person.Address5 = AppUtilities.GetStringByName(.DataReader, "Address5")
                        ' The sixth address column is stored as the postcode, not as another
                        ' address line.
                        Person.PostCode = AppUtilities.GetStringByName(.DataReader, "Address6")
                        Person.Comments = AppUtilities.GetStringByName(.DataReader, "Comments")
                        Person.EMail = AppUtilities.GetStringByName(.DataReader, "e-mail")
                        Person.Title = AppUtilities.GetStringByName(.DataReader, "title")
                        Person.FAX = AppUtilities.GetStringByName(.DataReader, "fax")
                        Person.FirstName = AppUtilities.GetStringByName(.DataReader, "first name")
                        Person.MiddleName = AppUtilities.GetStringByName(.DataReader, "middle initial(s)")
                        Person.Lastname = AppUtilities.GetStringByName(.DataReader, "surname")

                        Person.JobTitle = AppUtilities.GetStringByName(.DataReader, "job title")
                        Person.Telephone = AppUtilities.GetStringByName(.DataReader, "phone")
                        ' Custom fields 1 to 3 line up with the labels set above: mobile,
                        ' department and qualifications.
                        Person.CustomField1 = AppUtilities.GetStringByName(.DataReader, "mobile")
                        Person.CustomField2 = AppUtilities.GetStringByName(.DataReader, "department")
                        Person.CustomField3 = AppUtilities.GetStringByName(.DataReader, "qualifications")

                        ' The old ID becomes the Tag, so the summary, sessions and session
                        ' participants can find this person with FindByTag.
                        Person.Tag = AppUtilities.GetInt32ByName(.DataReader, "ID")
                        Data.Persons.Add(Person)
                    End If
                Loop
            End With
        End Using

    End Sub

    ''' <summary>
    ''' Each row becomes a session. Its chairman and secretary are translated from old person IDs,
    ''' where -1 means unset and any other value must match an imported person.
    ''' </summary>
    Private Shared Sub ImportVersion2_Sessions(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop)
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM Sessions")
            With reader
                Do While (.DataReader.Read)
                    Dim Session As New Data.Session

                    Session.Name = AppUtilities.GetStringByName(.DataReader, "Name")
                    ' The old Date column supplies both date and time of the session.
                    Session.DateTime = AppUtilities.GetDateTimeByName(.DataReader, "Date")
                    Session.Comments = AppUtilities.GetStringByName(.DataReader, "Description")

                    Dim ChairmanID As Integer = AppUtilities.GetInt32ByName(.DataReader, "ChairmanID")
                    Dim SecretaryID As Integer = AppUtilities.GetInt32ByName(.DataReader, "SecretaryID")

                    If ChairmanID <> -1 Then
                        Session.ChairmanID = Data.Persons.FindByTag(ChairmanID).ID
                    End If
                    If SecretaryID <> -1 Then
                        Session.SecretaryID = Data.Persons.FindByTag(SecretaryID).ID
                    End If

                    ' The location text is matched to a company by name. Unlike the summary, no
                    ' company is created here, so an unknown location leaves LocationID unset.
                    Dim Name As String = AppUtilities.GetStringByName(.DataReader, "Location")
                    If Data.Companies.FindByName(Name) IsNot Nothing Then
                        Session.LocationID = Data.Companies.FindByName(Name).ID
                    End If

                    ' Tag keeps the old session ID for the participant link rows and the study
                    ' rows.
                    Session.Tag = AppUtilities.GetInt32ByName(.DataReader, "ID")
                    Data.Sessions.Add(Session)
                Loop
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Each link row is translated into new IDs through the tags. The session and the person must
    ''' both have been imported, otherwise .ID is read from Nothing.
    ''' </summary>
    Private Shared Sub ImportVersion2_SessionParticipants(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop)
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM [Session Participants]")
            With reader
                Do While (.DataReader.Read)
                    Dim SessionParticipant As New Data.SessionParticipant
                    SessionParticipant.SessionID = Data.Sessions.FindByTag(AppUtilities.GetInt32ByName(.DataReader, "SessionID")).ID
                    SessionParticipant.PersonID = Data.Persons.FindByTag(AppUtilities.GetInt32ByName(.DataReader, "PersonnelID")).ID
                    Data.SessionParticipants.Add(SessionParticipant)
                Loop
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Reads Items twice. The first pass creates one drawing per distinct Drawing No, with
    ''' description and revision taken from the first row that names it; later rows with the same
    ''' number add nothing. The second pass makes one node per row and links it to its drawing by
    ''' name.
    ''' </summary>
    Private Shared Sub ImportVersion2_Nodes(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop)
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM Items")
            With reader
                Do While (.DataReader.Read)
                    Dim DrawingName As String = AppUtilities.GetStringByName(.DataReader, "Drawing No")
                    If Data.Drawings.FindByName(DrawingName) Is Nothing Then
                        Dim Drawing As New Data.Drawing
                        Drawing.Name = DrawingName

                        Drawing.Description = AppUtilities.GetStringByName(.DataReader, "P&ID Reference")
                        ' Revision date and number come from the first item row for this drawing
                        ' only, even if later rows show other values.
                        Drawing.RevisionDate = AppUtilities.GetDateTimeByName(.DataReader, "Revision Date")
                        Drawing.RevisionNumber = AppUtilities.GetInt32ByName(.DataReader, "Revision No")

                        Data.Drawings.Add(Drawing)
                    End If
                Loop
            End With
        End Using

        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM Items")
            With reader
                Do While (.DataReader.Read)
                    Dim Node As New Data.Node
                    Node.Name = AppUtilities.GetStringByName(.DataReader, "Name")
                    Node.DesignIntent = AppUtilities.GetStringByName(.DataReader, "Design Intent")
                    Node.Description = AppUtilities.GetStringByName(.DataReader, "Description")
                    ' Tag holds the old item ID, which [Item Parameters] and the study rows use to
                    ' refer to nodes.
                    Node.Tag = AppUtilities.GetInt32ByName(.DataReader, "ID")

                    Dim DrawingName As String = AppUtilities.GetStringByName(.DataReader, "Drawing No")
                    ' The first pass added a drawing for each Drawing No, so this lookup gives the
                    ' drawing that a NodeDrawing row links to the node.
                    Dim Drawing As Data.Drawing = Data.Drawings.FindByName(DrawingName)
                    If Drawing IsNot Nothing Then
                        Dim NodeDrawing As New Data.NodeDrawing
                        NodeDrawing.DrawingID = Drawing.ID
                        NodeDrawing.NodeID = Node.ID
                        Data.NodeDrawings.Add(NodeDrawing)
                    End If
                    Data.Nodes.Add(Node)
                Loop
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Imports parameters with their old IDs as tags, then rebuilds the node/parameter selection
    ''' from [Item Parameters].
    ''' </summary>
    Private Shared Sub ImportVersion2_Parameters(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop)
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM [Parameters]")
            With reader
                Do While (.DataReader.Read)
                    Dim Parameters As New Data.Parameter
                    Parameters.Name = AppUtilities.GetStringByName(.DataReader, "Name")
                    Parameters.Tag = AppUtilities.GetInt32ByName(.DataReader, "ID")
                    Data.Parameters.Add(Parameters)
                Loop
            End With
        End Using

        ' Clearing every pair first makes the old link table the only source of selection. Without
        ' it, pairs that were already selected would stay selected.
        For Each NodeParameter As Data.NodeParameter In Data.NodeParameters
            NodeParameter.Selected = False
        Next
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM [Item Parameters]")
            With reader
                Do While (.DataReader.Read)
                    Dim NodeID As Guid = Data.Nodes.FindByTag(AppUtilities.GetInt32ByName(.DataReader, "ItemID")).ID
                    Dim ParameterID As Guid = Data.Parameters.FindByTag(AppUtilities.GetInt32ByName(.DataReader, "ParameterID")).ID
                    ' The result of FindByID is used without a null check, so an entry must
                    ' already exist for every node/parameter pair the old table lists.
                    Data.NodeParameters.FindByID(NodeID, ParameterID).Selected = True
                Loop
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Same pattern as the parameters. Guide words get their old IDs as tags, every
    ''' parameter/guide-word pair is cleared, and only the pairs in [Parameter Guide Words] are
    ''' selected again.
    ''' </summary>
    Private Shared Sub ImportVersion2_GuideWords(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop)
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM [Guide Words]")
            With reader
                Do While (.DataReader.Read)
                    Dim GuideWords As New Data.GuideWord
                    GuideWords.Name = AppUtilities.GetStringByName(.DataReader, "Name")
                    GuideWords.Tag = AppUtilities.GetInt32ByName(.DataReader, "ID")
                    Data.GuideWords.Add(GuideWords)
                Loop
            End With
        End Using

        For Each ParameterGuideWord As Data.ParameterGuideWord In Data.ParameterGuideWords
            ParameterGuideWord.Selected = False
        Next
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM [Parameter Guide Words]")
            With reader
                Do While (.DataReader.Read)
                    ' Uses the parameter tags set by ImportVersion2_Parameters, which therefore
                    ' has to run first.
                    Dim ParameterID As Guid = Data.Parameters.FindByTag(AppUtilities.GetInt32ByName(.DataReader, "ParameterID")).ID
                    Dim GuideWordID As Guid = Data.GuideWords.FindByTag(AppUtilities.GetInt32ByName(.DataReader, "GuideWordID")).ID
                    Data.ParameterGuideWords.FindByID(ParameterID, GuideWordID).Selected = True
                Loop
            End With
        End Using
    End Sub
    ''' <summary>
    ''' Turns the old study headings into study grid columns. The seven known names only switch on
    ''' their built-in column. Every other heading takes the next custom column in the order read,
    ''' labelled with the heading name so that ImportVersion2_Study_CustomField can read the study
    ''' column of that name.
    ''' </summary>
    Private Shared Sub ImportVersion2_Setup(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop, ByVal Errors As List(Of String))
        Dim counter As Integer = 0
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM [Study Headings]")
            With reader
                Do While (.DataReader.Read)
                    Dim Name As String = AppUtilities.GetStringByName(.DataReader, "Name")
                    ' Type is read for every heading but only used when the heading becomes a
                    ' custom column.
                    Dim Type As Int16 = CShort(AppUtilities.GetInt16ByName(.DataReader, "Type"))

                    With Data.Setup.SetupStudyGrid
                        Select Case Name
                            Case "Cause"
                                .Causes.Visible = True
                            Case "Consequence"
                                .Consequences.Visible = True
                            Case "Cost Ranking"
                                .CostRanking.Visible = True
                            Case "Likelihood"
                                .Likelihood.Visible = True
                            Case "Safeguards/Checks"
                                .Safeguards.Visible = True
                            Case "Safety Ranking"
                                .SafetyRanking.Visible = True
                            Case "Severity"
                                .Severity.Visible = True
                            Case Else
                                With .CustomColumns
                                    counter += 1
                                    ' At most ten slots are filled. counter keeps growing past ten
                                    ' so the check after the loop can report the overflow. For
                                    ' example, 12 custom headings fill slots 0 to 9, drop the last
                                    ' two, and add one error.
                                    If (counter <= 10) Then
                                        .GetCustomFields()(counter - 1).Visible = True
                                        .GetCustomFields()(counter - 1).Label = Name
                                        ' Old type codes 0 to 3 map to multi-line text, date/time,
                                        ' floating-point and integer. Any other code leaves the
                                        ' slot's type as it was.
                                        Select Case Type
                                            Case 0 ' Text
                                                .GetCustomFields()(counter - 1).Type = Hazop.Data.CustomFieldType.MultiLineText
                                            Case 1 ' DateTime
                                                .GetCustomFields()(counter - 1).Type = Hazop.Data.CustomFieldType.DateTime
                                            Case 2 ' Number
                                                .GetCustomFields()(counter - 1).Type = Hazop.Data.CustomFieldType.FloatNumber
                                            Case 3 ' Integer
                                                .GetCustomFields()(counter - 1).Type = Hazop.Data.CustomFieldType.IntegerNumber
                                        End Select
                                    End If
                                End With
                        End Select
                    End With
                Loop
            End With
        End Using

        ' The message is added once, however many headings were dropped.
        If (counter > 10) Then
            Errors.Add(Translation.TranslateText("A maximum of 10 custom study headings can be imported"))
        End If
    End Sub

    ''' <summary>
    ''' Reads [Action Headings]. Comments, Completion Date, Status and Priority only set flags in
    ''' _actionHeadingFlags. Every other heading fills the next of up to ten custom action fields,
    ''' with the same type mapping as the study headings.
    ''' </summary>
    Private Shared Sub ImportVersion2_ActionHeadings(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop, ByVal Errors As List(Of String))
        Dim counter As Integer = 0
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM [Action Headings]")
            With reader
                Do While (.DataReader.Read)
                    Dim Name As String = AppUtilities.GetStringByName(.DataReader, "Name")
                    Dim Type As Int16 = CShort(AppUtilities.GetInt16ByName(.DataReader, "Type"))

                    With _actionHeadingFlags
                        Select Case Name
                            Case "Comments"
                                ._hasComments = True
                            Case "Completion Date"
                                ._hasCompletionDate = True
                            Case "Status"
                                ._hasStatus = True
                            Case "Priority"
                                ._hasPriority = True
                            Case Else
                                counter += 1
                                If (counter <= 10) Then
                                    ' The label is the heading name, which ImportVersion2_Actions
                                    ' later uses as the column name in [Actions]. Slots are filled
                                    ' in read order, so field n holds the n-th custom heading.
                                    With Data.Setup.SetupCustomAction.GetCustomFields()
                                        .Item(counter - 1).Visible = True
                                        .Item(counter - 1).Label = Name
                                        Select Case Type
                                            Case 0 ' Text
                                                .Item(counter - 1).Type = Hazop.Data.CustomFieldType.MultiLineText
                                            Case 1 ' DateTime
                                                .Item(counter - 1).Type = Hazop.Data.CustomFieldType.DateTime
                                            Case 2 ' Number
                                                .Item(counter - 1).Type = Hazop.Data.CustomFieldType.FloatNumber
                                            Case 3 ' Integer
                                                .Item(counter - 1).Type = Hazop.Data.CustomFieldType.IntegerNumber
                                        End Select
                                    End With
                                End If
                        End Select
                    End With
                Loop
            End With
        End Using

        ' One message is added for any number of dropped headings.
        If (counter > 10) Then
            Errors.Add(Translation.TranslateText("A maximum of 10 action headings can be imported"))
        End If
    End Sub

    ''' <summary>
    ''' Reads the same [Action Headings] table as ImportVersion2_ActionHeadings, because tasks come
    ''' from the same [Actions] rows. Only Comments, Completion Date and Status set task flags.
    ''' Priority has no case here, so it is counted and placed like any other custom heading.
    ''' </summary>
    Private Shared Sub ImportVersion2_TaskHeadings(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop, ByVal Errors As List(Of String))
        Dim counter As Integer = 0
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM [Action Headings]")
            With reader
                Do While (.DataReader.Read)
                    Dim Name As String = AppUtilities.GetStringByName(.DataReader, "Name")
                    Dim Type As Int16 = CShort(AppUtilities.GetInt16ByName(.DataReader, "Type"))

                    With _taskHeadingFlags
                        Select Case Name
                            Case "Comments"
                                ._hasComments = True
                            Case "Completion Date"
                                ._hasCompletionDate = True
                            Case "Status"
                                ._hasStatus = True
                            Case Else
                                counter += 1
                                If (counter <= 10) Then
                                    ' Slots are filled in read order, so custom task field n gets
                                    ' the n-th heading outside the three fixed names.
                                    With Data.Setup.SetupCustomTask.GetCustomFields()
                                        .Item(counter - 1).Visible = True
                                        .Item(counter - 1).Label = Name
                                        Select Case Type
                                            Case 0 ' Text
                                                .Item(counter - 1).Type = Hazop.Data.CustomFieldType.MultiLineText
                                            Case 1 ' DateTime
                                                .Item(counter - 1).Type = Hazop.Data.CustomFieldType.DateTime
                                            Case 2 ' Number
                                                .Item(counter - 1).Type = Hazop.Data.CustomFieldType.FloatNumber
                                            Case 3 ' Integer
                                                .Item(counter - 1).Type = Hazop.Data.CustomFieldType.IntegerNumber
                                        End Select
                                    End With
                                End If
                        End Select
                    End With
                Loop
            End With
        End Using

        If (counter > 10) Then
            Errors.Add(Translation.TranslateText("A maximum of 10 task headings can be imported"))
        End If
    End Sub

    ''' <summary>
    ''' Builds a risk ranking for each old dependent heading that has exactly two independent
    ''' headings, together with its output field, input fields, their values and its matrix.
    ''' indepCount and outDepCount carry over across rankings, so each new field name claims the
    ''' next CustomFieldN slot instead of reusing one.
    ''' </summary>
    Private Shared Sub ImportVersion2_RiskRanking(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop, ByVal Errors As List(Of String))
        Dim indepCount As Integer = 0
        Dim outDepCount As Integer = 0

        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM [Risk Ranking Dependent Headings]")
            With reader
                Do While (.DataReader.Read)
                    ' The association count decides whether the heading is supported. A heading
                    ' with any other number of independent headings is skipped, and one error is
                    ' added for each such heading, so the same message can appear several times.
                    If GetDependentHeadingCount(connection, source, AppUtilities.GetInt32ByName(.DataReader, "ID")) = 2 Then

                        Dim RiskRanking As New Data.RiskRanking

                        Dim StudyHeadingID As Integer = AppUtilities.GetInt32ByName(.DataReader, "StudyHeadingID")
                        ' The ranking takes the name of its study heading, which is how the study
                        ' importer later recognises the column as a ranking output.
                        RiskRanking.Name = GetStudyName(connection, source, StudyHeadingID)

                        RiskRanking.Tag = AppUtilities.GetInt32ByName(.DataReader, "ID")
                        ' The output field comes before the inputs, and both come before the
                        ' matrix, because the matrix needs the field IDs and the values stored
                        ' under them.
                        ImportVersion2_RiskRanking_Output(connection, source, Data, RiskRanking, outDepCount)
                        ImportVersion2_RiskRanking_Input(connection, source, Data, RiskRanking, indepCount)

                        '
                        ' Add the risk ranking
                        ' 
                        Data.RiskRankings.Add(RiskRanking)
                        ' The matrix is filled only after the ranking is in Data.RiskRankings and
                        ' all of its input and output values have been added.
                        ImportVersion2_RiskRanking_Matrix(connection, source, Data, RiskRanking)
                    Else
                        Errors.Add(Translation.TranslateText("Can only create risk rankings with 2 input fields"))
                    End If

                Loop
            End With
        End Using
    End Sub
    ''' <summary>
    ''' Chooses the output field for the ranking. A field whose name equals the ranking's name is
    ''' reused. Otherwise outDepCount rises and the field named CustomField plus that number gets
    ''' the ranking's name for display; for example, the first unmatched ranking takes CustomField1
    ''' and the second CustomField2. The lookup result is not checked, so enough CustomFieldN output
    ''' fields must exist.
    ''' </summary>
    Private Shared Sub ImportVersion2_RiskRanking_Output(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop, ByVal riskRanking As Data.RiskRanking, ByRef outDepCount As Integer)
        '
        ' Add the output field
        ' 
        If Data.RiskRankingOutputFields.FindByName(riskRanking.Name) IsNot Nothing Then
            riskRanking.OutputFieldID = Data.RiskRankingOutputFields.FindByName(riskRanking.Name).ID
        Else
            outDepCount += 1
            Dim outputField As Data.RiskRankingOutputField = Data.RiskRankingOutputFields.FindByName("CustomField" + outDepCount.ToString)
            outputField.VisibleName = riskRanking.Name
            riskRanking.OutputFieldID = outputField.ID
        End If

        '
        ' Add the output field values
        ' 
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM [Risk Ranking Dependent Heading Values] WHERE DependentHeadingID = " & riskRanking.Tag.ToString)
            With reader
                ' Each old value becomes an output value under the chosen field. The matrix import
                ' later finds these values by name within this field's subset.
                Do While (.DataReader.Read)
                    Dim outputFieldValue As New Data.RiskRankingOutputFieldValue()
                    outputFieldValue.ParentID = riskRanking.OutputFieldID
                    outputFieldValue.Name = AppUtilities.GetStringByName(.DataReader, "Value")
                    Data.RiskRankingOutputFieldValues.Add(outputFieldValue)
                Loop
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Reads the ranking's two association rows in the order returned. The first becomes input
    ''' field 1 and the second input field 2, and the old independent heading IDs are kept to fetch
    ''' each field's values.
    ''' </summary>
    Private Shared Sub ImportVersion2_RiskRanking_Input(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop, ByVal riskRanking As Data.RiskRanking, ByRef indepCount As Integer)

        '
        ' Add the input fields
        ' 
        Dim indepID1 As Integer
        Dim indepID2 As Integer
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM [Risk Ranking Association] WHERE DependentHeadingID = " & riskRanking.Tag.ToString)
            With reader
                ' The Read results are not checked. When called from ImportVersion2_RiskRanking,
                ' the count of exactly two tested there is what makes both reads land on a row.
                .DataReader.Read()
                indepID1 = AppUtilities.GetInt32ByName(.DataReader, "IndependentHeadingID")
                .DataReader.Read()
                indepID2 = AppUtilities.GetInt32ByName(.DataReader, "IndependentHeadingID")

                riskRanking.Inputfield1ID = ImportVersion2_RiskRanking_InputField(connection, source, Data, riskRanking, indepID1, indepCount)
                riskRanking.InputField2ID = ImportVersion2_RiskRanking_InputField(connection, source, Data, riskRanking, indepID2, indepCount)
            End With
        End Using

        '
        ' Add the input field values
        ' 
        ImportVersion2_RiskRanking_InputFieldValues(connection, source, Data, riskRanking.Inputfield1ID, indepID1)
        ' Values are added only after both field IDs are known. The old independent heading ID
        ' selects which values belong to each field.
        ImportVersion2_RiskRanking_InputFieldValues(connection, source, Data, riskRanking.InputField2ID, indepID2)
    End Sub
    ''' <summary>
    ''' Adds each value of one old independent heading under the new input field ID. These names are
    ''' what study columns and matrix queries are later matched against.
    ''' </summary>
    Private Shared Sub ImportVersion2_RiskRanking_InputFieldValues(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop, ByVal indepID As Guid, ByVal indepTag As Integer)
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM [Risk Ranking Independent Heading Values] WHERE IndependentHeadingID = " & indepTag.ToString)
            With reader
                Do While (.DataReader.Read)
                    Dim inputFieldValue As New Data.Value()
                    inputFieldValue.ParentID = indepID
                    inputFieldValue.Name = AppUtilities.GetStringByName(.DataReader, "Value")
                    Data.RiskRankingInputFieldValues.Add(inputFieldValue)
                Loop
            End With
        End Using
    End Sub
    ''' <summary>
    ''' Maps one old independent heading to an input field named after its study heading. A field
    ''' with that name is reused. Otherwise indepCount rises and CustomField plus that number takes
    ''' the heading name as its visible name; for example, two rankings over four distinct new names
    ''' use CustomField1 to CustomField4.
    ''' </summary>
    Private Shared Function ImportVersion2_RiskRanking_InputField(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop, ByVal riskRanking As Data.RiskRanking, ByVal indepID As Integer, ByRef indepCount As Integer) As Guid
        Dim InputFieldID As Guid
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM [Risk Ranking Independent Headings] WHERE ID = " & indepID.ToString)
            With reader
                .DataReader.Read()

                Dim Name As String = GetStudyName(connection, source, AppUtilities.GetInt32ByName(.DataReader, "StudyHeadingID"))

                If Data.RiskRankingInputFields.FindByName(Name) IsNot Nothing Then
                    InputFieldID = Data.RiskRankingInputFields.FindByName(Name).ID
                Else
                    indepCount += 1
                    ' The result is not checked for Nothing, so the number of new input names must
                    ' not exceed the CustomFieldN input fields in the model.
                    Dim inputField2 As Data.RiskRankingInputField = Data.RiskRankingInputFields.FindByName("CustomField" + indepCount.ToString)
                    inputField2.VisibleName = Name

                    InputFieldID = inputField2.ID
                End If
            End With
        End Using
        Return InputFieldID
    End Function
    ''' <summary>
    ''' Fills every cell of the ranking's matrix from [Risk Ranking Values]. Each pair of input
    ''' values is visited once, so 3 values on input 1 and 4 on input 2 give 12 lookups and 12
    ''' queries.
    ''' </summary>
    Private Shared Sub ImportVersion2_RiskRanking_Matrix(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop, ByVal riskRanking As Data.RiskRanking)
        Data.RiskRankingMatrixValues.Update(riskRanking.ID)

        ' The input field labels name the columns of [Risk Ranking Values] that hold each input's
        ' value text.
        Dim label0 As String = Data.RiskRankingInputFields.FindByID(riskRanking.Inputfield1ID).Label
        Dim label1 As String = Data.RiskRankingInputFields.FindByID(riskRanking.InputField2ID).Label
        For Each Value1 As Data.Value In Data.RiskRankingInputFieldValues.GetSubset(riskRanking.Inputfield1ID)
            For Each Value2 As Data.Value In Data.RiskRankingInputFieldValues.GetSubset(riskRanking.InputField2ID)
                ' Every value pair must already have a matrix entry, because the entry found here
                ' is passed on and written to without a null check.
                Dim RiskRankingMatrixValues As Data.RiskRankingMatrixValue = Data.RiskRankingMatrixValues.FindByInputIDs(riskRanking.ID, Value1.ID, Value2.ID)
                ImportVersion2_RiskRanking_MatrixValue(connection, source, Data, riskRanking, label0, Value1.Name, label1, Value2.Name, RiskRankingMatrixValues)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Looks up the old row for this ranking and value pair by matching the two label columns
    ''' against the value names, then copies its output value and Critical flag into the entry. Only
    ''' the first row is used, and the Read result is not checked.
    ''' </summary>
    Private Shared Sub ImportVersion2_RiskRanking_MatrixValue(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop, ByVal riskRanking As Data.RiskRanking, ByVal label0 As String, ByVal value0 As String, ByVal label1 As String, ByVal value1 As String, ByVal riskRankingMatrixValue As Data.RiskRankingMatrixValue)
        ' Column names go into brackets and values through QuoteLiteral. The labels come from the
        ' model's input fields and are placed in the SQL unchanged.
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM [Risk Ranking Values] WHERE DependentHeadingID = " & riskRanking.Tag.ToString & " AND [" & label0 & "] = " & AppUtilities.QuoteLiteral(value0) & " AND [" & label1 & "] = " & AppUtilities.QuoteLiteral(value1))
            With reader
                .DataReader.Read()

                Dim Value As String = AppUtilities.GetStringByName(.DataReader, "Value")
                ' The output value is searched by name only among the values of this ranking's
                ' output field, so the same name in another ranking cannot be picked.
                riskRankingMatrixValue.OutputFieldValueID = Data.RiskRankingOutputFieldValues.GetSubset(riskRanking.OutputFieldID).FindByName(Value).ID
                riskRankingMatrixValue.Critical = AppUtilities.GetBooleanByName(.DataReader, "Critical")
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Returns the Name of the study heading with the given old ID, read from the first matching
    ''' row.
    ''' </summary>
    Private Shared Function GetStudyName(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal ID As Integer) As String
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT Name FROM [Study Headings] WHERE ID = " & ID.ToString)
            With reader
                .DataReader.Read()
                Return AppUtilities.GetStringByName(.DataReader, "Name")
            End With
        End Using
    End Function
    ''' <summary>
    ''' Counts the association rows of one dependent heading. The aggregate has no column name in
    ''' the query, so it is read by index 0.
    ''' </summary>
    Private Shared Function GetDependentHeadingCount(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal ID As Integer) As Integer
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT Count(ID) FROM [Risk Ranking Association] WHERE DependentHeadingID = " & ID.ToString)
            With reader
                .DataReader.Read()
                Return AppUtilities.GetInt32ByIndex(.DataReader, 0)
            End With
        End Using
    End Function

    ''' <summary>
    ''' Imports the study rows. When causes, consequences or safeguards are visible, their distinct
    ''' names are collected first so that each record can link to them by name. Each row then
    ''' becomes a record with IDs translated through tags, receives its visible columns, and finally
    ''' gets its ranking outputs worked out from its inputs.
    ''' </summary>
    Private Shared Sub ImportVersion2_Study(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop, ByVal Errors As List(Of String))
        If Data.Setup.SetupStudyGrid.Causes.Visible Then ImportVersion2_Study_Cause(connection, source, Data, Errors)
        If Data.Setup.SetupStudyGrid.Consequences.Visible Then ImportVersion2_Study_Consequence(connection, source, Data, Errors)
        If Data.Setup.SetupStudyGrid.Safeguards.Visible Then ImportVersion2_Study_Safeguard(connection, source, Data, Errors)

        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM [Study]")
            With reader
                Do While (.DataReader.Read)
                    '
                    ' Create the record
                    ' 
                    Dim StudyRecord As New Data.StudyRecord
                    ' Session, parameter, guide word and node must all have been imported under
                    ' these old IDs, because each ID is read without a check.
                    StudyRecord.SessionID = Data.Sessions.FindByTag(AppUtilities.GetInt32ByName(.DataReader, "SessionID")).ID
                    StudyRecord.ParameterID = Data.Parameters.FindByTag(AppUtilities.GetInt32ByName(.DataReader, "ParameterID")).ID
                    StudyRecord.GuideWordID = Data.GuideWords.FindByTag(AppUtilities.GetInt32ByName(.DataReader, "GuideWordID")).ID
                    StudyRecord.NodeID = Data.Nodes.FindByTag(AppUtilities.GetInt32ByName(.DataReader, "ItemID")).ID
                    ' The old study ID becomes the Tag, so ImportVersion2_Actions can find this
                    ' record from an action's StudyID.
                    StudyRecord.Tag = AppUtilities.GetInt32ByName(.DataReader, "ID")
                    Data.StudyRecords.Add(StudyRecord)

                    '
                    ' Add other columns
                    ' 
                    If Data.Setup.SetupStudyGrid.Causes.Visible Then
                        ' The lists built at the start hold every name in the column, so this
                        ' lookup finds the shared cause. Many records can link to one cause.
                        Dim Cause As Data.Cause = Data.Causes.FindByName(AppUtilities.GetStringByName(.DataReader, "Cause"))
                        Dim StudyRecordCause As New Data.StudyRecordCause
                        StudyRecordCause.CauseID = Cause.ID
                        StudyRecordCause.StudyRecordID = StudyRecord.ID
                        Data.StudyRecordCauses.Add(StudyRecordCause)
                    End If
                    If Data.Setup.SetupStudyGrid.Consequences.Visible Then
                        Dim Consequence As Data.Consequence = Data.Consequences.FindByName(AppUtilities.GetStringByName(.DataReader, "Consequence"))
                        Dim StudyRecordConsequence As New Data.StudyRecordConsequence
                        StudyRecordConsequence.ConsequenceID = Consequence.ID
                        StudyRecordConsequence.StudyRecordID = StudyRecord.ID
                        Data.StudyRecordConsequences.Add(StudyRecordConsequence)
                    End If
                    If Data.Setup.SetupStudyGrid.Safeguards.Visible Then
                        Dim Safeguards As Data.Safeguard = Data.Safeguards.FindByName(AppUtilities.GetStringByName(.DataReader, "Safeguards/Checks"))
                        Dim StudyRecordSafeguard As New Data.StudyRecordSafeguard
                        StudyRecordSafeguard.SafeguardID = Safeguards.ID
                        StudyRecordSafeguard.StudyRecordID = StudyRecord.ID
                        Data.StudyRecordSafeguards.Add(StudyRecordSafeguard)
                    End If

                    ' Severity, likelihood and comments go through
                    ' ImportVersion2_Study_RiskRanking, which stores an input value ID when the
                    ' heading is a ranking input and the raw text otherwise.
                    If Data.Setup.SetupStudyGrid.Severity.Visible Then
                        ImportVersion2_Study_RiskRanking(StudyRecord, Data, "severity", AppUtilities.GetStringByName(.DataReader, "severity"))
                    End If
                    If Data.Setup.SetupStudyGrid.Likelihood.Visible Then
                        ImportVersion2_Study_RiskRanking(StudyRecord, Data, "likelihood", AppUtilities.GetStringByName(.DataReader, "likelihood"))
                    End If
                    If Data.Setup.SetupStudyGrid.Comments.Visible Then
                        ImportVersion2_Study_RiskRanking(StudyRecord, Data, "comments", AppUtilities.GetStringByName(.DataReader, "comments"))
                    End If
                    ' For a column that a ranking computes, the output ranking step stores
                    ' nothing; ImportVersion2_Study_UpdateRiskRanking sets the real value at the
                    ' end of the row.
                    If Data.Setup.SetupStudyGrid.SafetyRanking.Visible Then
                        ImportVersion2_Study_OutputRanking(StudyRecord, Data, "safety ranking", AppUtilities.GetStringByName(.DataReader, "safety ranking"))
                    End If
                    If Data.Setup.SetupStudyGrid.CostRanking.Visible Then
                        ImportVersion2_Study_OutputRanking(StudyRecord, Data, "cost ranking", AppUtilities.GetStringByName(.DataReader, "cost ranking"))
                    End If

                    ' Only custom columns switched on by ImportVersion2_Setup are read, each from
                    ' the study column named by its label.
                    For Each customField As Data.CustomField In Data.Setup.SetupStudyGrid.CustomColumns.GetCustomFields
                        If customField.Visible Then
                            ImportVersion2_Study_CustomField(reader, Data, customField, StudyRecord)
                        End If
                    Next
                    ' Must come after every input above has been stored, because the matrix lookup
                    ' works from those stored inputs.
                    ImportVersion2_Study_UpdateRiskRanking(Data, StudyRecord)
                Loop
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Collects the distinct Cause texts of all study rows. A Cause object is built for every row
    ''' but added only when Data.Causes has no entry with that name yet, so each name appears once.
    ''' </summary>
    Private Shared Sub ImportVersion2_Study_Cause(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop, ByVal Errors As List(Of String))
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT Cause FROM [Study]")
            With reader
                Do While (.DataReader.Read)
                    Dim Name As String = AppUtilities.GetStringByName(.DataReader, "Cause")
                    Dim Cause As New Data.Cause
                    If Data.Causes.FindByName(Name) Is Nothing Then
                        Cause.Name = Name
                        Data.Causes.Add(Cause)
                    End If
                Loop
            End With
        End Using
    End Sub
    ''' <summary>
    ''' Same as the causes, for the distinct Consequence texts of the study rows.
    ''' </summary>
    Private Shared Sub ImportVersion2_Study_Consequence(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop, ByVal Errors As List(Of String))
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT Consequence FROM [Study]")
            With reader
                Do While (.DataReader.Read)
                    Dim Name As String = AppUtilities.GetStringByName(.DataReader, "Consequence")
                    Dim Consequence As New Data.Consequence
                    If Data.Consequences.FindByName(Name) Is Nothing Then
                        Consequence.Name = Name
                        Data.Consequences.Add(Consequence)
                    End If
                Loop
            End With
        End Using
    End Sub
    ''' <summary>
    ''' Same as the causes, for the distinct Safeguards/Checks texts; the column name is bracketed
    ''' because it contains a slash.
    ''' </summary>
    Private Shared Sub ImportVersion2_Study_Safeguard(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop, ByVal Errors As List(Of String))
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT [Safeguards/Checks] FROM [Study]")
            With reader
                Do While (.DataReader.Read)
                    Dim Name As String = AppUtilities.GetStringByName(.DataReader, "Safeguards/Checks")
                    Dim Safeguard As New Data.Safeguard
                    If Data.Safeguards.FindByName(Name) Is Nothing Then
                        Safeguard.Name = Name
                        Data.Safeguards.Add(Safeguard)
                    End If
                Loop
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Rows of [Actions] with PreviousID 0 become actions; rows with a positive PreviousID are left
    ''' for ImportVersion2_Tasks. Each action attaches to a study record through its StudyID.
    ''' </summary>
    Private Shared Sub ImportVersion2_Actions(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop, ByVal Errors As List(Of String))
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM [Actions] WHERE PreviousID = 0")
            With reader
                Do While (.DataReader.Read)
                    Dim Action As New Data.Action
                    ' The name is the old row ID as text, so ImportVersion2_Tasks can find this
                    ' action from a task's PreviousID. The Tag keeps the StudyID for the study
                    ' link and for the tasks' fallback.
                    Action.Name = AppUtilities.GetInt32ByName(.DataReader, "ID").ToString

                    Action.Tag = AppUtilities.GetInt32ByName(.DataReader, "StudyID")
                    ' Each fixed column is read only when ImportVersion2_ActionHeadings saw its
                    ' heading, so a column the old database never had is not requested.
                    If (_actionHeadingFlags._hasComments) Then
                        Action.Comments = AppUtilities.GetStringByName(.DataReader, "Recommendations")
                    End If
                    If (_actionHeadingFlags._hasPriority) Then
                        Dim Value As Object = AppUtilities.GetStringByName(.DataReader, "Priority")
                        ' The old text is matched by name against the priority list, and the
                        ' matching item's value is stored. A text that is not in the list leaves
                        ' Priority unchanged.
                        Dim Item As Reporting.ListItem = Hazop.Data.Action.BuildPriorityItems(New Translation).FindByName(Value)
                        If Item Is Nothing = False Then
                            Action.Priority = Item.Value
                        End If
                    End If
                    If (_actionHeadingFlags._hasStatus) Then
                        Dim Value As Object = AppUtilities.GetStringByName(.DataReader, "Status")
                        Dim Item As Reporting.ListItem = Hazop.Data.Action.BuildStatusItems(New Translation).FindByName(Value)
                        If Item Is Nothing = False Then
                            Action.Status = Item.Value
                        End If
                    End If
                    If (_actionHeadingFlags._hasCompletionDate) Then
                        ' A value that cannot be cast raises InvalidCastException, which is caught
                        ' here, leaving CompletionDate at its default and letting the row import.
                        Try
                            Action.CompletionDate = AppUtilities.GetDateTimeByName(.DataReader, "Completion Date")
                        Catch ex As System.InvalidCastException
                        End Try
                    End If

                    ' Custom columns are read by their heading label into the slot given by Index.
                    ' Float and integer columns fall back to 0 when the value cannot be cast; text
                    ' and date columns have no such fallback.
                    For Each CustomField As Data.CustomField In Data.Setup.SetupCustomAction.GetCustomFields
                        If CustomField.Visible Then
                            Select Case CustomField.Type
                                Case Hazop.Data.CustomFieldType.MultiLineText
                                    Action.CustomField(CustomField.Index) = AppUtilities.GetStringByName(.DataReader, CustomField.Label)
                                Case Hazop.Data.CustomFieldType.DateTime
                                    Action.CustomField(CustomField.Index) = AppUtilities.GetDateTimeByName(.DataReader, CustomField.Label)
                                Case Hazop.Data.CustomFieldType.FloatNumber
                                    Try
                                        Action.CustomField(CustomField.Index) = AppUtilities.GetDoubleByName(.DataReader, CustomField.Label)
                                    Catch ex As System.InvalidCastException
                                        Action.CustomField(CustomField.Index) = 0.0
                                    End Try
                                Case Hazop.Data.CustomFieldType.IntegerNumber
                                    Try
                                        Action.CustomField(CustomField.Index) = AppUtilities.GetInt32ByName(.DataReader, CustomField.Label)
                                    Catch ex As System.InvalidCastException
                                        Action.CustomField(CustomField.Index) = 0
                                    End Try
                            End Select
                        End If
                    Next

                    Data.Actions.Add(Action)
                    '
                    ' Add the action to the study record
                    ' 
                    Dim StudyRecord As Data.StudyRecord = Data.StudyRecords.FindByTag(Action.Tag)
                    ' The record found through the StudyID tag must exist, because its ID is read
                    ' without a check. Each action gets one link row.
                    Dim StudyRecordAction As New Data.StudyRecordAction
                    StudyRecordAction.ActionID = Action.ID
                    StudyRecordAction.StudyRecordID = StudyRecord.ID
                    Data.StudyRecordActions.Add(StudyRecordAction)
                Loop
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Imports the follow-up rows of [Actions] (PreviousID greater than 0) as tasks of an action.
    ''' Each task reads the columns switched on by the task heading flags and the custom task
    ''' fields.
    ''' </summary>
    Private Shared Sub ImportVersion2_Tasks(ByVal connection As Reporting.DataSource.Connection, ByVal source As Reporting.DataSource.Source, ByVal Data As Data.Hazop, ByVal Errors As List(Of String))
        Using reader As New Reporting.DataSource.DataReader(connection, source, "SELECT * FROM [Actions] WHERE PreviousID > 0")
            With reader
                Do While (.DataReader.Read)
                    Dim Task As New Data.Task
                    Task.Name = AppUtilities.GetInt32ByName(.DataReader, "ID").ToString

                    Dim StudyID As Integer = AppUtilities.GetInt32ByName(.DataReader, "StudyID")
                    ' A task goes to the action it follows: PreviousID is that action's old row
                    ' ID, which ImportVersion2_Actions made the action's name. A task whose
                    ' PreviousID names no action goes to the action imported for the same study
                    ' row, found by the StudyID that ImportVersion2_Actions stores in its Tag.
                    Dim Action As Data.ObjectBase = Data.Actions.FindByName(AppUtilities.GetInt32ByName(.DataReader, "PreviousID").ToString)
                    If Action Is Nothing Then Action = Data.Actions.FindByTag(StudyID)
                    Task.ActionID = Action.ID
                    ' Task comments go into Description, from the same Recommendations column that
                    ' actions use for Comments.
                    If (_taskHeadingFlags._hasComments) Then
                        Task.Description = AppUtilities.GetStringByName(.DataReader, "Recommendations")
                    End If
                    If (_taskHeadingFlags._hasStatus) Then
                        Dim Value As Object = AppUtilities.GetStringByName(.DataReader, "Status")
                        ' Tasks use the action status list, so a matching text stores the same
                        ' status value an action would get.
                        Dim Item As Reporting.ListItem = Hazop.Data.Action.BuildStatusItems(New Translation).FindByName(Value)
                        If Item Is Nothing = False Then
                            Task.Status = Item.Value
                        End If
                    End If

                    If (_taskHeadingFlags._hasCompletionDate) Then
                        Try
                            Task.CompletionDate = AppUtilities.GetDateTimeByName(.DataReader, "Completion Date")
                        Catch ex As System.InvalidCastException
                        End Try
                    End If

                    ' Same rules as the action custom fields: the label names the column, and
                    ' float or integer values that cannot be cast become 0.
                    For Each CustomField As Data.CustomField In Data.Setup.SetupCustomTask.GetCustomFields
                        If CustomField.Visible Then
                            Select Case CustomField.Type
                                Case Hazop.Data.CustomFieldType.MultiLineText
                                    Task.CustomField(CustomField.Index) = AppUtilities.GetStringByName(.DataReader, CustomField.Label)
                                Case Hazop.Data.CustomFieldType.DateTime
                                    Task.CustomField(CustomField.Index) = AppUtilities.GetDateTimeByName(.DataReader, CustomField.Label)
                                Case Hazop.Data.CustomFieldType.FloatNumber
                                    Try
                                        Task.CustomField(CustomField.Index) = AppUtilities.GetDoubleByName(.DataReader, CustomField.Label)
                                    Catch ex As System.InvalidCastException
                                        Task.CustomField(CustomField.Index) = 0.0
                                    End Try
                                Case Hazop.Data.CustomFieldType.IntegerNumber
                                    Try
                                        Task.CustomField(CustomField.Index) = AppUtilities.GetInt32ByName(.DataReader, CustomField.Label)
                                    Catch ex As System.InvalidCastException
                                        Task.CustomField(CustomField.Index) = 0
                                    End Try
                            End Select
                        End If
                    Next

                    Data.Tasks.Add(Task)
                Loop
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Called with a lower-case heading name. The name decides both the ranking check and which
    ''' record property gets the value.
    ''' </summary>
    Private Shared Sub ImportVersion2_Study_RiskRanking(ByVal studyRecord As Data.StudyRecord, ByVal Data As Data.Hazop, ByVal name As String, ByVal value As String)
        Dim StudyValue As Object = Nothing
        ' When the heading is an input of an imported risk ranking, the record stores the ID of
        ' the input value whose name matches the old text, so the matrix lookup can use it. A text
        ' that matches none of the field's values, such as the blank of a record not ranked yet,
        ' leaves the input empty. Otherwise the raw text is stored.
        Dim inputField As Data.RiskRankingInputField = Data.RiskRankings.IsInputField(name)
        If inputField Is Nothing Then
            StudyValue = value
        Else
            Dim inputValue As Data.ObjectBase = Data.RiskRankingInputFieldValues.GetSubset(inputField.ID).FindByName(value)
            If inputValue IsNot Nothing Then StudyValue = inputValue.ID
        End If

        ' Only these three names set a property. Any other name leaves the record untouched.
        Select Case name.ToLower
            Case "severity"
                studyRecord.Severity = StudyValue
            Case "likelihood"
                studyRecord.Likelihood = StudyValue
            Case "comments"
                studyRecord.Comments = StudyValue
        End Select
    End Sub
    ''' <summary>
    ''' For each risk ranking, reads the record's stored value IDs for both inputs, finds the matrix
    ''' cell for that pair, and stores the cell's ID under the ranking's output field.
    ''' </summary>
    Private Shared Sub ImportVersion2_Study_UpdateRiskRanking(ByVal Data As Data.Hazop, ByVal studyRecord As Data.StudyRecord)
        For Each riskRanking As Data.RiskRanking In Data.RiskRankings
            Dim InputID0 As Guid = studyRecord.GetRiskRankingStudyInputValue(Data, riskRanking.Inputfield1ID)
            Dim InputID1 As Guid = studyRecord.GetRiskRankingStudyInputValue(Data, riskRanking.InputField2ID)
            Dim riskRankingMatrixValue As Data.RiskRankingMatrixValue = Data.RiskRankingMatrixValues.FindByInputIDs(riskRanking.ID, InputID0, InputID1)

            ' Guid.Empty is stored when no cell matches, for example when an input was left empty
            ' because its text matched none of the field's values.
            Dim RiskRankingMatrixValueID As Guid = Guid.Empty
            If riskRankingMatrixValue IsNot Nothing Then
                RiskRankingMatrixValueID = riskRankingMatrixValue.ID
            End If
            studyRecord.SetStudyRiskRankingMatrixValueID(Data, riskRanking.OutputFieldID, RiskRankingMatrixValueID)
        Next
    End Sub
    ''' <summary>
    ''' When a ranking computes this column, StudyValue stays Nothing, so the old text is dropped
    ''' and the property is set to Nothing; the value comes from the matrix cell set by
    ''' ImportVersion2_Study_UpdateRiskRanking. Otherwise the old text is stored as it is.
    ''' </summary>
    Private Shared Sub ImportVersion2_Study_OutputRanking(ByVal studyRecord As Data.StudyRecord, ByVal Data As Data.Hazop, ByVal name As String, ByVal value As String)
        Dim StudyValue As Object = Nothing
        Dim outputField As Data.RiskRanking = Data.RiskRankings.IsOutputField(name)
        If outputField Is Nothing Then
            StudyValue = value
        End If

        Select Case name.ToLower
            Case "safety ranking"
                studyRecord.SafetyRanking = StudyValue
            Case "cost ranking"
                studyRecord.CostRanking = StudyValue
        End Select
    End Sub
    Private Shared Sub ImportVersion2_Study_CustomField(ByVal dataReader As Reporting.DataSource.DataReader, ByVal Data As Data.Hazop, ByVal customField As Data.CustomField, ByVal studyRecord As Data.StudyRecord)
        ' A custom study column is checked against the risk rankings under the name CustomField
        ' followed by its index.
        Dim inputField As Data.RiskRankingInputField = Data.RiskRankings.IsInputField("CustomField" + customField.Index.ToString)
        Dim outputField As Data.RiskRanking = Data.RiskRankings.IsOutputField("CustomField" + customField.Index.ToString)
        ' A column that is neither input nor output is copied according to its type. An input
        ' column stores the matching value's ID (none when no value matches), and an output column
        ' is left for ImportVersion2_Study_UpdateRiskRanking.
        If inputField Is Nothing And outputField Is Nothing Then
            If customField.Type = Hazop.Data.CustomFieldType.MultiLineText Then
                studyRecord.CustomField(customField.Index) = AppUtilities.GetStringByName(dataReader.DataReader, customField.Label)
            ElseIf customField.Type = Hazop.Data.CustomFieldType.FloatNumber Then
                Try
                    studyRecord.CustomField(customField.Index) = AppUtilities.GetDoubleByName(dataReader.DataReader, customField.Label)
                Catch ex As System.InvalidCastException
                    studyRecord.CustomField(customField.Index) = 0.0
                End Try
            ElseIf customField.Type = Hazop.Data.CustomFieldType.IntegerNumber Then
                Try
                    studyRecord.CustomField(customField.Index) = AppUtilities.GetInt32ByName(dataReader.DataReader, customField.Label)
                Catch ex As System.InvalidCastException
                    studyRecord.CustomField(customField.Index) = 0
                End Try
            ElseIf customField.Type = Hazop.Data.CustomFieldType.DateTime Then
                Try
                    studyRecord.CustomField(customField.Index) = AppUtilities.GetDateTimeByName(dataReader.DataReader, customField.Label)
                Catch ex As System.InvalidCastException
                    ' A date that cannot be cast is replaced with the current time, unlike the
                    ' number cases, which fall back to 0.
                    studyRecord.CustomField(customField.Index) = DateTime.Now
                End Try
            End If

        ElseIf inputField IsNot Nothing Then
            ' The old text is matched by name only among the values of this input field.
            Dim Value1 As Data.ObjectBase = Data.RiskRankingInputFieldValues.GetSubset(inputField.ID).FindByName(AppUtilities.GetStringByName(dataReader.DataReader, customField.Label))
            If Value1 IsNot Nothing Then studyRecord.CustomField(customField.Index) = Value1.ID
        End If
    End Sub
End Class
