' Keeps per-field lists of earlier entered text that serve as autocomplete suggestions, stored as
' one XML file in the libraries folder. Load reads that file, or returns an instance with empty
' lists when it is missing. AddFromHazop collects non-blank values from a HAZOP's companies,
' persons, sessions, drawings, nodes and analysis items, skipping case-insensitive duplicates.
' Save writes the whole object back to the same file. MergeFrom replaces every list with another
' instance's contents and ClearAll empties them. AutocompleteValues is the list type behind each
' field and carries a multi-line flag, while AutoCompleteCustomSource pairs a stored value with
' its display text.
Imports Calbezo.Hazop.Data
Imports System.Xml.Serialization
Imports Calbezo.Reporting.Service
Imports System.IO
Imports System.Text

Namespace AutoComplete

  ''' <summary>
  ''' XmlSerializer writes each public property as an element named after it. Renaming a property
  ''' therefore changes the file format, and an existing file's list under the old name is ignored
  ''' on load.
  ''' </summary>
  Public Class AutoComplete

    Public Property CompanyNames As AutocompleteValues = New AutocompleteValues()
    ''' <summary>
    ''' Lists built with True are flagged multi-line. The flag is Friend, so XmlSerializer does not
    ''' write it, and it is set only by these initializers.
    ''' </summary>
    Public Property CompanyComments As AutocompleteValues = New AutocompleteValues(True)
    ''' <summary>
    ''' The address, post code, phone and FAX lists are shared by companies and persons, and
    ''' AddFromHazop feeds both into them.
    ''' </summary>
    Public Property Address1 As AutocompleteValues = New AutocompleteValues()
    Public Property Address2 As AutocompleteValues = New AutocompleteValues()
    Public Property Address3 As AutocompleteValues = New AutocompleteValues()
    Public Property Address4 As AutocompleteValues = New AutocompleteValues()
    Public Property Address5 As AutocompleteValues = New AutocompleteValues()
    Public Property PostCodes As AutocompleteValues = New AutocompleteValues()
    Public Property PhoneNumbers As AutocompleteValues = New AutocompleteValues()
    Public Property FAXNumbers As AutocompleteValues = New AutocompleteValues()

    Public Property Titles As AutocompleteValues = New AutocompleteValues()
    ''' <summary>
    ''' Also receives persons' middle names.
    ''' </summary>
    Public Property FirstNames As AutocompleteValues = New AutocompleteValues()
    Public Property LastNames As AutocompleteValues = New AutocompleteValues()
    Public Property Initials As AutocompleteValues = New AutocompleteValues()
    Public Property JobTitles As AutocompleteValues = New AutocompleteValues()
    Public Property PersonComments As AutocompleteValues = New AutocompleteValues(True)
    Public Property Emails As AutocompleteValues = New AutocompleteValues()

    Public Property SessionNames As AutocompleteValues = New AutocompleteValues()
    Public Property SessionComments As AutocompleteValues = New AutocompleteValues(True)

    Public Property DeviationNames As AutocompleteValues = New AutocompleteValues()
    Public Property GuideWordNames As AutocompleteValues = New AutocompleteValues()
    Public Property ParameterNames As AutocompleteValues = New AutocompleteValues()

    Public Property DrawingNames As AutocompleteValues = New AutocompleteValues()
    Public Property DrawingDescription As AutocompleteValues = New AutocompleteValues(True)

    Public Property NodeNames As AutocompleteValues = New AutocompleteValues()
    Public Property NodeDesignIntents As AutocompleteValues = New AutocompleteValues(True)
    Public Property NodeDescriptions As AutocompleteValues = New AutocompleteValues(True)

    Public Property DeviationDetailNames As AutocompleteValues = New AutocompleteValues(True)
    Public Property CauseNames As AutocompleteValues = New AutocompleteValues(True)
    Public Property ConsequenceNames As AutocompleteValues = New AutocompleteValues(True)
    Public Property SafeguardNames As AutocompleteValues = New AutocompleteValues(True)

    Public Property ActionNames As AutocompleteValues = New AutocompleteValues(True)
    Public Property ActionComments As AutocompleteValues = New AutocompleteValues(True)
    Public Property TaskNames As AutocompleteValues = New AutocompleteValues(True)
    Public Property TaskDescriptions As AutocompleteValues = New AutocompleteValues(True)

    Public Shared ReadOnly Property Pathname As String
      Get
        ' Load and Save both use this fixed file name under the libraries path, so they always
        ' read and write the same file.
        Return Path.Combine(AppUtilities.GetLibrariesPath(), "Standard.haz-acmx")
      End Get
    End Property

    Friend Shared Function Load() As AutoComplete

      ' A missing file is not an error and yields empty lists. A file that exists but does not
      ' match the class makes Deserialize throw, and the exception reaches the caller.
      If (File.Exists(Pathname)) Then

        Dim deserializer As New System.Xml.Serialization.XmlSerializer(GetType(AutoComplete))

        Using textReader = New System.Xml.XmlTextReader(Pathname)
          ' With no resolver, the reader does not fetch external DTDs or entities that the file
          ' refers to.
          textReader.XmlResolver = Nothing
          Dim xAutoComplete = CType(deserializer.Deserialize(textReader), AutoComplete)
          ' Returning inside the Using block still disposes the reader before the caller gets the
          ' result.
          Return xAutoComplete
        End Using
      End If

      Return New AutoComplete
    End Function

    Friend Sub Save()
      Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(AutoComplete))

      ' Creates or overwrites the file at Pathname as indented UTF-8. This throws if the libraries
      ' folder does not exist.
      Using xmlTextWriter As New System.Xml.XmlTextWriter(Pathname, Encoding.UTF8)
        xmlTextWriter.Formatting = System.Xml.Formatting.Indented
        serializer.Serialize(xmlTextWriter, Me)
      End Using
    End Sub

    ''' <summary>
    ''' Replaces rather than combines: ClearAll runs first, then each list takes source's items in
    ''' order with no duplicate filtering. AddRange does not copy MultiLine, so this instance keeps
    ''' its own flags, unlike AutocompleteValues.AddValues. Passing Me empties every list, because
    ''' the source is cleared before it is read.
    ''' </summary>
    Friend Sub MergeFrom(source As AutoComplete)
      ClearAll()

      CompanyNames.AddRange(source.CompanyNames)
      CompanyComments.AddRange(source.CompanyComments)

      Address1.AddRange(source.Address1)
      Address2.AddRange(source.Address2)
      Address3.AddRange(source.Address3)
      Address4.AddRange(source.Address4)
      Address5.AddRange(source.Address5)
      PostCodes.AddRange(source.PostCodes)
      PhoneNumbers.AddRange(source.PhoneNumbers)
      FAXNumbers.AddRange(source.FAXNumbers)

      Titles.AddRange(source.Titles)
      FirstNames.AddRange(source.FirstNames)
      LastNames.AddRange(source.LastNames)
      Initials.AddRange(source.Initials)
      JobTitles.AddRange(source.JobTitles)
      PersonComments.AddRange(source.PersonComments)
      Emails.AddRange(source.Emails)

      SessionNames.AddRange(source.SessionNames)
      SessionComments.AddRange(source.SessionComments)

      DeviationNames.AddRange(source.DeviationNames)
      GuideWordNames.AddRange(source.GuideWordNames)
      ParameterNames.AddRange(source.ParameterNames)

      DrawingNames.AddRange(source.DrawingNames)
      DrawingDescription.AddRange(source.DrawingDescription)

      NodeNames.AddRange(source.NodeNames)
      NodeDesignIntents.AddRange(source.NodeDesignIntents)
      NodeDescriptions.AddRange(source.NodeDescriptions)

      DeviationDetailNames.AddRange(source.DeviationDetailNames)
      CauseNames.AddRange(source.CauseNames)
      ConsequenceNames.AddRange(source.ConsequenceNames)
      SafeguardNames.AddRange(source.SafeguardNames)

      ActionNames.AddRange(source.ActionNames)
      ActionComments.AddRange(source.ActionComments)
      TaskNames.AddRange(source.TaskNames)
      TaskDescriptions.AddRange(source.TaskDescriptions)
    End Sub

    ''' <summary>
    ''' Adds to the current lists without clearing them, so repeated calls accumulate. Values
    ''' already present in any letter case are skipped.
    ''' </summary>
    Friend Sub AddFromHazop(hazopData As Data.Hazop)

      For Each companyItem As Company In hazopData.Companies
        AddUniqueToList(CompanyNames, companyItem.Name)
        AddUniqueToList(Address1, companyItem.Address1)
        AddUniqueToList(Address2, companyItem.Address2)
        AddUniqueToList(Address3, companyItem.Address3)
        AddUniqueToList(Address4, companyItem.Address4)
        AddUniqueToList(Address5, companyItem.Address5)

        AddUniqueToList(PostCodes, companyItem.PostCode)
        AddUniqueToList(PhoneNumbers, companyItem.Telephone)
        AddUniqueToList(FAXNumbers, companyItem.FAX)

        AddUniqueToList(CompanyComments, companyItem.Comments)
      Next

      For Each personItem As Person In hazopData.Persons
        AddUniqueToList(Titles, personItem.Title)
        AddUniqueToList(FirstNames, personItem.FirstName)
        ' Middle names share the FirstNames list.
        AddUniqueToList(FirstNames, personItem.MiddleName)
        AddUniqueToList(LastNames, personItem.Lastname)
        AddUniqueToList(Initials, personItem.Initials)
        AddUniqueToList(JobTitles, personItem.JobTitle)

        ' Person addresses go into the same lists as company addresses.
        AddUniqueToList(Address1, personItem.Address1)
        AddUniqueToList(Address2, personItem.Address2)
        AddUniqueToList(Address3, personItem.Address3)
        AddUniqueToList(Address4, personItem.Address4)
        AddUniqueToList(Address5, personItem.Address5)

        AddUniqueToList(PostCodes, personItem.PostCode)
        AddUniqueToList(PhoneNumbers, personItem.Telephone)
        AddUniqueToList(FAXNumbers, personItem.FAX)

        AddUniqueToList(Emails, personItem.EMail)
        AddUniqueToList(PersonComments, personItem.Comments)
      Next

      For Each sessionItem As Session In hazopData.Sessions
        AddUniqueToList(SessionComments, sessionItem.Comments)
        AddUniqueToList(SessionNames, sessionItem.Name)
      Next


      For Each drawingItem As Drawing In hazopData.Drawings
        AddUniqueToList(DrawingDescription, drawingItem.Description)
        AddUniqueToList(DrawingNames, drawingItem.Name)
      Next

      For Each deviationItem As Deviation In hazopData.Deviations
        AddUniqueToList(DeviationNames, deviationItem.Name)
      Next

      For Each parameterItem As Parameter In hazopData.Parameters
        AddUniqueToList(ParameterNames, parameterItem.Name)
      Next

      For Each guideWordItem As GuideWord In hazopData.GuideWords
        AddUniqueToList(GuideWordNames, guideWordItem.Name)
      Next

      For Each nodeItem As Node In hazopData.Nodes
        AddUniqueToList(NodeDescriptions, nodeItem.Description)
        AddUniqueToList(NodeDesignIntents, nodeItem.DesignIntent)
        AddUniqueToList(NodeNames, nodeItem.Name)
      Next

      For Each deviationDetailItem As DeviationDetail In hazopData.DeviationDetails
        AddUniqueToList(DeviationDetailNames, deviationDetailItem.Name)
      Next

      For Each causeItem As Cause In hazopData.Causes
        AddUniqueToList(CauseNames, causeItem.Name)
      Next

      For Each consequenceItem As Consequence In hazopData.Consequences
        AddUniqueToList(ConsequenceNames, consequenceItem.Name)
      Next

      For Each safeguardItem As Safeguard In hazopData.Safeguards
        AddUniqueToList(SafeguardNames, safeguardItem.Name)
      Next

      For Each actionItem As Action In hazopData.Actions
        AddUniqueToList(ActionComments, actionItem.Comments)
        AddUniqueToList(ActionNames, actionItem.Name)
      Next

      For Each taskItem As Task In hazopData.Tasks
        AddUniqueToList(TaskDescriptions, taskItem.Description)
        AddUniqueToList(TaskNames, taskItem.Name)
      Next

    End Sub

    ''' <summary>
    ''' A new suggestion property has to be handled here as well as in MergeFrom, AddFromHazop and
    ''' ToString.
    ''' </summary>
    Friend Sub ClearAll()

      CompanyNames.Clear()
      CompanyComments.Clear()
      Address1.Clear()
      Address2.Clear()
      Address3.Clear()
      Address4.Clear()
      Address5.Clear()
      PostCodes.Clear()
      PhoneNumbers.Clear()
      FAXNumbers.Clear()

      Titles.Clear()
      FirstNames.Clear()
      LastNames.Clear()
      Initials.Clear()
      JobTitles.Clear()
      PersonComments.Clear()
      Emails.Clear()

      SessionNames.Clear()
      SessionComments.Clear()

      DeviationNames.Clear()
      GuideWordNames.Clear()
      ParameterNames.Clear()

      DrawingNames.Clear()
      DrawingDescription.Clear()

      NodeNames.Clear()
      NodeDesignIntents.Clear()
      NodeDescriptions.Clear()

      DeviationDetailNames.Clear()
      CauseNames.Clear()
      ConsequenceNames.Clear()
      SafeguardNames.Clear()

      ActionNames.Clear()
      ActionComments.Clear()
      TaskNames.Clear()
      TaskDescriptions.Clear()

    End Sub

    ''' <summary>
    ''' Nothing, empty and whitespace-only values are skipped, and a kept value is stored untrimmed.
    ''' Example: with "Pump" in the list, "PUMP" is skipped, "Valve" is added, and "   " is ignored.
    ''' </summary>
    Private Shared Sub AddUniqueToList(ByVal list As List(Of String), ByVal value As String)


      If (value IsNot Nothing AndAlso value.Trim() <> "") Then
        ' Both sides are lowercased with the current culture, and the whole list is scanned for
        ' each value, so cost grows with list length. The first spelling added is the one kept.
        If (list.Where(Function(x) x.ToLower() = value.ToLower()).Count() = 0) Then
          list.Add(value)
        End If
      End If

    End Sub

#Region " Overrides "

    Public Overrides Function ToString() As String
      ' Sums the counts of all 35 lists. For example, 3 company names plus 2 titles, with every
      ' other list empty, gives 5.
      Dim result = Me.ActionComments.Count +
        ActionNames.Count +
        Me.Address1.Count +
        Me.Address2.Count +
        Me.Address3.Count +
        Me.Address4.Count +
        Me.Address5.Count +
        Me.CauseNames.Count +
        Me.CompanyComments.Count +
        Me.CompanyNames.Count +
        Me.ConsequenceNames.Count +
        Me.DeviationDetailNames.Count +
        Me.DeviationNames.Count +
        Me.DrawingNames.Count +
        Me.DrawingDescription.Count +
        Me.Emails.Count +
        Me.FAXNumbers.Count +
        Me.FirstNames.Count +
        Me.GuideWordNames.Count +
        Me.Initials.Count +
        Me.JobTitles.Count +
        Me.LastNames.Count +
        Me.NodeNames.Count +
        Me.NodeDescriptions.Count +
        Me.NodeDesignIntents.Count +
        Me.ParameterNames.Count +
        Me.PersonComments.Count +
        Me.PhoneNumbers.Count +
        Me.PostCodes.Count +
        Me.SafeguardNames.Count +
        Me.SessionComments.Count +
        Me.SessionNames.Count +
        Me.TaskDescriptions.Count +
        Me.TaskNames.Count +
        Me.Titles.Count

      ' The result is the string returned by ST, then a space, then the total.
      Return ST("Total number of entries:") & " " & result.ToString
    End Function

#End Region

  End Class

  ''' <summary>
  ''' Pairs a stored value with separate display text. ToString returns the display text, so
  ''' anything that renders items through ToString shows that text instead of the value.
  ''' </summary>
  Public Class AutoCompleteCustomSource

    Private ReadOnly _value As String
    Private ReadOnly _displayValue As String

    Public ReadOnly Property Value As String
      Get
        Return _value
      End Get
    End Property

    Public ReadOnly Property DisplayValue As String
      Get
        Return _displayValue
      End Get
    End Property

    Public Sub New(ByVal value As String, ByVal displayValue As String)
      _value = value
      _displayValue = displayValue
    End Sub

    Public Overrides Function ToString() As String
      Return _displayValue
    End Function

  End Class

  ''' <summary>
  ''' XmlSerializer treats this class as a collection and writes only its strings, so MultiLine is
  ''' never stored in the file.
  ''' </summary>
  Public Class AutocompleteValues
    Inherits List(Of String)

    ''' <summary>
    ''' Marks lists whose entries may span several lines. Only the constructors and AddValues set
    ''' it.
    ''' </summary>
    Friend Property MultiLine As Boolean = False

    Public Sub New()
      Me.MultiLine = False
    End Sub

    Public Sub New(multiline As Boolean)
      Me.MultiLine = multiline
    End Sub

    ''' <summary>
    ''' Makes this list an exact copy of source, flag included. The Clear call means items already
    ''' present are not kept.
    ''' </summary>
    Friend Sub AddValues(source As AutocompleteValues)
      Clear()
      AddRange(source)
      Me.MultiLine = source.MultiLine
    End Sub

  End Class

End Namespace
