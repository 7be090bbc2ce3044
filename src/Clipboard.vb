' Moves sets of project data records between the application and the system clipboard by
' XML-serialising a whole Clipboard object. A caller-supplied PrepareDataForClipboard delegate
' fills the record lists and DataFormat. CopyToClipboard then serialises the object and stores the
' bytes under that format name. CopyFromClipboard works out which known format name is present,
' deserialises it and passes the result to an ExtractDataFromClipboard delegate. CutFromProject
' removes the copied records from a project by ID, Clear empties the lists, and the shared label
' functions build undo captions from whatever format is on the system clipboard.
Imports System
Imports System.Xml.Serialization
Imports System.IO
Imports System.Collections.Generic
Imports System.Windows.Forms

Public Class Clipboard

	''' <summary>
	''' Each member besides None has a clipboard format name, the lowercase form of its name,
	''' returned by FormatNameFor and probed by CurrentDataMode; a new member needs an entry in both
	''' before copy and paste can find it.
	''' </summary>
	Public Enum DataMode
		None = 0
		Company
		Person
		Session
		SessionParticipant
		Drawing
		Node
		Deviation
		Parameter
		GuideWord
		StudyRecord
		Action
		Task
		Cause
		Consequence
		Safeguard
		DeviationDetail
		StudyRecordCause
		StudyRecordConsequence
		StudyRecordDeviationDetail
		StudyRecordSafeguard
		StudyRecordAction
	End Enum

	''' <summary>
	''' Stored in Mode and serialised with the data; Clear resets it to None.
	''' </summary>
	Public Enum CopyMode
		None = 0
		Copy
		Cut
	End Enum

	''' <summary>
	''' The prepare callback runs after Mode and ProjectID are set and before serialisation, so
	''' whatever it adds to the lists, plus the DataFormat it sets, decides what reaches the system
	''' clipboard; the extract callback receives the deserialised object.
	''' </summary>
	Public Delegate Sub PrepareDataForClipboard(ByVal CopyMode As Clipboard.CopyMode, ByVal Clipboard As Clipboard)
	Public Delegate Sub ExtractDataFromClipboard(ByVal Clipboard As Clipboard)

	Public Mode As CopyMode
	''' <summary>
	''' Serialised along with the lists and carried over by Copy, so a pasted object still names the
	''' project its records came from.
	''' </summary>
	Public ProjectID As Guid

	' Mode data
	Public Companies As New Data.Companies
	Public Persons As New Data.Persons
	Public Sessions As New Data.Sessions
	Public SessionParticipants As New Data.SessionParticipants
	Public SessionParticipantRoles As New Data.SessionParticipantRoles
	Public Drawings As New Data.Drawings
	Public Nodes As New Data.Nodes
	Public GuideWords As New Data.GuideWords
	Public Parameters As New Data.Parameters
	Public Deviations As New Data.Deviations
	Public StudyRecords As New Data.StudyRecords
	Public Actions As New Data.Actions
	Public Tasks As New Data.Tasks
	Public DeviationDetails As New Data.DeviationDetails
	Public Causes As New Data.Causes
	Public Consequences As New Data.Consequences
	Public Safeguards As New Data.Safeguards


	''' <summary>
	''' Study-record-level lists reuse the plain record collection types but have their own
	''' clipboard formats, kept apart from the plain Causes, Consequences and so on.
	''' </summary>
	Public StudyRecordConsequences As New Data.Consequences
	Public StudyRecordCauses As New Data.Causes
	Public StudyRecordDeviationDetails As New Data.DeviationDetails
	Public StudyRecordSafeguards As New Data.Safeguards
	Public StudyRecordActions As New Data.Actions

	''' <summary>
	''' A public field, so it is serialised along with everything else.
	''' </summary>
	Public Dependencies As New ClipboardDependencies

	''' <summary>
	''' Format name passed to SetData; nothing in this class assigns it, so the prepare callback
	''' must set it to one of the FormatNameFor names or CurrentDataMode will not recognise the data
	''' later. Because it is Friend, XmlSerializer skips it, so a deserialised object has it unset.
	''' </summary>
	Friend DataFormat As String

	''' <summary>
	''' Builds a fresh object, lets the callback fill it, serialises it to XML in memory and puts
	''' the raw bytes on the system clipboard. The returned object is the one that was serialised,
	''' so the caller can go on using it, for example with CutFromProject after a cut.
	''' </summary>
	Public Shared Function CopyToClipboard(ByVal CopyMode As Clipboard.CopyMode, ByVal ProjectID As Guid, ByVal PrepareDataForClipboard As PrepareDataForClipboard) As Clipboard

		Dim xmlSerialiser As XmlSerializer = Nothing

		Dim Clipboard As New Clipboard

		Clipboard.Mode = CopyMode
		Clipboard.ProjectID = ProjectID

		' Mode and ProjectID are already set at this point, so the callback can branch on CopyMode
		' and its output ends up in the serialised data.
		PrepareDataForClipboard(CopyMode, Clipboard)

		xmlSerialiser = New XmlSerializer(GetType(Clipboard))

		Dim Stream As New System.IO.MemoryStream
		xmlSerialiser.Serialize(Stream, Clipboard)

		Dim Bytes As Byte()
		' VB arrays are declared by upper bound, so a 100-byte stream gives indices 0 to 99,
		' exactly its length.
		ReDim Bytes(CInt(Stream.Length) - 1)
		' Serialize leaves the position at the end; without rewinding, Read would copy nothing and
		' the array would stay all zero bytes.
		Stream.Position = 0
		Stream.Read(Bytes, 0, CInt(Stream.Length))
		Stream.Close()

		' Setting data on the system clipboard replaces what it held before.
		My.Computer.Clipboard.SetData(Clipboard.DataFormat, Bytes)

		Return Clipboard

	End Function

	''' <summary>
	''' Reads back whatever known format is present. Any failure is swallowed and the function
	''' returns Nothing, so callers must check the result. Failures include having no recognised
	''' format, bytes that are not a valid serialised Clipboard, or an exception raised inside the
	''' callback.
	''' </summary>
	Public Shared Function CopyFromClipboard(ByVal ExtractDataFromClipboard As ExtractDataFromClipboard) As Clipboard

		With My.Computer.Clipboard
			Try
				' The format is chosen by CurrentDataMode's probing order; when nothing matches,
				' the name is empty, and the read or the deserialising then fails into the Catch.
				Dim Bytes As Byte() = .GetData(CurrentFormatName())
				Dim Clipboard As Clipboard = FromBytes(Bytes)

				' The callback is optional; when it is Nothing, the deserialised object is simply
				' returned.
				If ExtractDataFromClipboard IsNot Nothing Then
					ExtractDataFromClipboard(Clipboard)
				End If

				Return Clipboard

			Catch

			End Try
		End With

	End Function

	''' <summary>
	''' Expects the bytes written by CopyToClipboard; a Nothing array or XML that does not match the
	''' Clipboard type raises an exception, which CopyFromClipboard catches.
	''' </summary>
	Private Shared Function FromBytes(ByVal Bytes As Byte()) As Clipboard

		Dim Stream As New System.IO.MemoryStream(Bytes)

		Dim xmlSerialiser As New XmlSerializer(GetType(Clipboard))
		' Deserialize returns Object, and this assignment converts it implicitly, which compiles
		' only with Option Strict Off.
		Dim Clipboard As Clipboard = xmlSerialiser.Deserialize(Stream)

		Return Clipboard

	End Function

	''' <summary>
	''' Probes the system clipboard for each known format in a fixed order and returns the first one
	''' present, so if several are present the earlier check wins. ContainsData compares whole
	''' format names, so "consequence" does not match "studyrecordconsequence". Any exception from
	''' clipboard access, such as the clipboard being unavailable, yields None.
	''' </summary>
	Friend Shared Function CurrentDataMode() As DataMode
		Try
			If My.Computer.Clipboard.ContainsData("company") Then
				Return DataMode.Company
			ElseIf My.Computer.Clipboard.ContainsData("person") Then
				Return DataMode.Person
			ElseIf My.Computer.Clipboard.ContainsData("session") Then
				Return DataMode.Session
			ElseIf My.Computer.Clipboard.ContainsData("sessionparticipant") Then
				Return DataMode.SessionParticipant
			ElseIf My.Computer.Clipboard.ContainsData("node") Then
				Return DataMode.Node
			ElseIf My.Computer.Clipboard.ContainsData("guideword") Then
				Return DataMode.GuideWord
			ElseIf My.Computer.Clipboard.ContainsData("parameter") Then
				Return DataMode.Parameter
			ElseIf My.Computer.Clipboard.ContainsData("deviation") Then
				Return DataMode.Deviation
			ElseIf My.Computer.Clipboard.ContainsData("studyrecord") Then
				Return DataMode.StudyRecord
			ElseIf My.Computer.Clipboard.ContainsData("action") Then
				Return DataMode.Action
			ElseIf My.Computer.Clipboard.ContainsData("task") Then
				Return DataMode.Task
			ElseIf My.Computer.Clipboard.ContainsData("cause") Then
				Return DataMode.Cause
			ElseIf My.Computer.Clipboard.ContainsData("consequence") Then
				Return DataMode.Consequence
			ElseIf My.Computer.Clipboard.ContainsData("safeguard") Then
				Return DataMode.Safeguard
			ElseIf My.Computer.Clipboard.ContainsData("drawing") Then
				Return DataMode.Drawing
			ElseIf My.Computer.Clipboard.ContainsData("deviationdetail") Then
				Return DataMode.DeviationDetail
				' Study Record Data
			ElseIf My.Computer.Clipboard.ContainsData("studyrecordconsequence") Then
				Return DataMode.StudyRecordConsequence
			ElseIf My.Computer.Clipboard.ContainsData("studyrecordcause") Then
				Return DataMode.StudyRecordCause
			ElseIf My.Computer.Clipboard.ContainsData("studyrecordsafeguard") Then
				Return DataMode.StudyRecordSafeguard
			ElseIf My.Computer.Clipboard.ContainsData("studyrecorddeviationdetail") Then
				Return DataMode.StudyRecordDeviationDetail
			ElseIf My.Computer.Clipboard.ContainsData("studyrecordaction") Then
				Return DataMode.StudyRecordAction
			Else
				Return DataMode.None
			End If
		Catch

			Return DataMode.None
		End Try

	End Function

	''' <summary>
	''' Returns an empty string when no known format is present, because FormatNameFor maps None to
	''' it.
	''' </summary>
	Friend Shared Function CurrentFormatName() As String
		Return Clipboard.FormatNameFor(Clipboard.CurrentDataMode)
	End Function

	''' <summary>
	''' Inverse of CurrentDataMode's probing: each mode maps to the exact name checked there, for
	''' example StudyRecordCause to "studyrecordcause". None and any unlisted value give an empty
	''' string.
	''' </summary>
	Friend Shared Function FormatNameFor(ByVal mode As Clipboard.DataMode) As String
		Select Case mode
			Case DataMode.Company
				Return "company"
			Case DataMode.Person
				Return "person"
			Case DataMode.Session
				Return "session"
			Case DataMode.SessionParticipant
				Return "sessionparticipant"
			Case DataMode.Drawing
				Return "drawing"
			Case DataMode.Node
				Return "node"
			Case DataMode.Deviation
				Return "deviation"
			Case DataMode.Parameter
				Return "parameter"
			Case DataMode.GuideWord
				Return "guideword"
			Case DataMode.StudyRecord
				Return "studyrecord"
			Case DataMode.Action
				Return "action"
			Case DataMode.Task
				Return "task"
			Case DataMode.Cause
				Return "cause"
			Case DataMode.Consequence
				Return "consequence"
			Case DataMode.Safeguard
				Return "safeguard"
			Case DataMode.DeviationDetail
				Return "deviationdetail"

			Case DataMode.StudyRecordCause
				Return "studyrecordcause"
			Case DataMode.StudyRecordConsequence
				Return "studyrecordconsequence"
			Case DataMode.StudyRecordDeviationDetail
				Return "studyrecorddeviationdetail"
			Case DataMode.StudyRecordSafeguard
				Return "studyrecordsafeguard"
			Case DataMode.StudyRecordAction
				Return "studyrecordaction"

			Case Else
				Return ""
		End Select
	End Function

	''' <summary>
	''' Overwrites this object's ProjectID and Mode and hands each list to its collection's Copy;
	''' DataFormat and Dependencies are not copied.
	''' </summary>
	Public Sub Copy(ByVal Source As Clipboard)

		Me.ProjectID = Source.ProjectID
		Me.Mode = Source.Mode

		Me.Companies.Copy(Source.Companies)
		Me.Persons.Copy(Source.Persons)

		Me.Sessions.Copy(Source.Sessions)
		Me.SessionParticipants.Copy(Source.SessionParticipants)
		Me.SessionParticipantRoles.Copy(Source.SessionParticipantRoles)

		Me.Drawings.Copy(Source.Drawings)
		Me.Nodes.Copy(Source.Nodes)
		Me.GuideWords.Copy(Source.GuideWords)
		Me.Parameters.Copy(Source.Parameters)
		Me.Deviations.Copy(Source.Deviations)
		Me.StudyRecords.Copy(Source.StudyRecords)
		Me.Actions.Copy(Source.Actions)
		Me.Tasks.Copy(Source.Tasks)
		Me.Causes.Copy(Source.Causes)
		Me.Consequences.Copy(Source.Consequences)
		Me.Safeguards.Copy(Source.Safeguards)

		Me.Drawings.Copy(Source.Drawings)
		Me.DeviationDetails.Copy(Source.DeviationDetails)

		Me.StudyRecordConsequences.Copy(Source.StudyRecordConsequences)
		Me.StudyRecordCauses.Copy(Source.StudyRecordCauses)
		Me.StudyRecordDeviationDetails.Copy(Source.StudyRecordDeviationDetails)
		Me.StudyRecordSafeguards.Copy(Source.StudyRecordSafeguards)
		Me.StudyRecordActions.Copy(Source.StudyRecordActions)

	End Sub

	''' <summary>
	''' Removes from the given project every record whose ID appears in this object's lists, looking
	''' each one up with FindByID. Session participants go first, then sessions, persons and
	''' companies, then drawings, nodes and the rest. Of the study-record-level lists, only
	''' StudyRecordConsequences is processed here; the other four and Dependencies are left
	''' untouched.
	''' </summary>
	Public Sub CutFromProject(ByVal HazopData As Data.Hazop)

		For Each SessionParticipant As Data.SessionParticipant In SessionParticipants
			HazopData.SessionParticipants.Remove(HazopData.SessionParticipants.FindByID(SessionParticipant.ID))
		Next

		For Each Session As Data.Session In Sessions
			HazopData.Sessions.Remove(HazopData.Sessions.FindByID(Session.ID))
		Next

		For Each Person As Data.Person In Persons
			HazopData.Persons.Remove(HazopData.Persons.FindByID(Person.ID))
		Next

		For Each company As Data.Company In Companies
			HazopData.Companies.Remove(HazopData.Companies.FindByID(company.ID))
		Next

		Dim i As Integer
		For i = Drawings.Count - 1 To 0 Step -1
			HazopData.Drawings.Remove(HazopData.Drawings.FindByID(Drawings.Item(i).ID))
		Next

		For i = Nodes.Count - 1 To 0 Step -1
			HazopData.Nodes.Remove(HazopData.Nodes.FindByID(Nodes.Item(i).ID))
		Next

		For Each GuideWord As Data.GuideWord In GuideWords
			HazopData.GuideWords.Remove(HazopData.GuideWords.FindByID(GuideWord.ID))
		Next

		For Each Parameter As Data.Parameter In Parameters
			HazopData.Parameters.Remove(HazopData.Parameters.FindByID(Parameter.ID))
		Next

		For Each Deviation As Data.Deviation In Deviations
			HazopData.Deviations.Remove(HazopData.Deviations.FindByID(Deviation.ID))
		Next

		For Each Task As Data.Task In Tasks
			HazopData.Tasks.Remove(HazopData.Tasks.FindByID(Task.ID))
		Next

		For Each Action As Data.Action In Actions
			HazopData.Actions.Remove(HazopData.Actions.FindByID(Action.ID))
		Next

		For Each DeviationDetail As Data.DeviationDetail In DeviationDetails
			HazopData.DeviationDetails.Remove(HazopData.DeviationDetails.FindByID(DeviationDetail.ID))
		Next

		For Each Cause As Data.Cause In Causes
			HazopData.Causes.Remove(HazopData.Causes.FindByID(Cause.ID))
		Next

		For Each Consequence As Data.Consequence In Consequences
			HazopData.Consequences.Remove(HazopData.Consequences.FindByID(Consequence.ID))
		Next

		For Each Safeguard As Data.Safeguard In Safeguards
			HazopData.Safeguards.Remove(HazopData.Safeguards.FindByID(Safeguard.ID))
		Next

		For Each StudyRecord As Data.StudyRecord In StudyRecords
			HazopData.StudyRecords.Remove(HazopData.StudyRecords.FindByID(StudyRecord.ID))
		Next

		For Each StudyRecordConsequence As Data.StudyRecordConsequence In StudyRecordConsequences
			HazopData.StudyRecordConsequences.Remove(HazopData.StudyRecordConsequences.FindByID(StudyRecordConsequence.ID))
		Next

	End Sub

	''' <summary>
	''' Empties every record list and resets Mode; ProjectID, Dependencies and DataFormat keep their
	''' values.
	''' </summary>
	Public Sub Clear()

		Mode = CopyMode.None

		Companies.DeleteAll(False)
		Persons.DeleteAll(False)
		SessionParticipants.DeleteAll(False)
		SessionParticipantRoles.DeleteAll(False)
		Sessions.DeleteAll(False)
		Drawings.DeleteAll(False)
		Nodes.DeleteAll(False)
		GuideWords.DeleteAll(False)
		Parameters.DeleteAll(False)
		Deviations.DeleteAll(False)
		StudyRecords.DeleteAll(False)
		Actions.DeleteAll(False)
		Tasks.DeleteAll(False)
		DeviationDetails.DeleteAll(False)
		Causes.DeleteAll(False)
		Consequences.DeleteAll(False)
		Safeguards.DeleteAll(False)

		StudyRecordConsequences.DeleteAll(False)
		StudyRecordCauses.DeleteAll(False)
		StudyRecordDeviationDetails.DeleteAll(False)
		StudyRecordSafeguards.DeleteAll(False)
		StudyRecordActions.DeleteAll(False)

	End Sub

	''' <summary>
	''' The caption reflects the format on the system clipboard at call time, not this object, so it
	''' has to be read while the cut data is still there. Session participants and all
	''' study-record-level modes fall into Case Else and give an empty string.
	''' </summary>
	Public Shared Function UndoCutLabel() As String

		Select Case CurrentDataMode()
			Case DataMode.Company
				Return Translation.TranslateText("Cut companies")
			Case DataMode.Person
				Return Translation.TranslateText("Cut persons")
			Case DataMode.Session
				Return Translation.TranslateText("Cut sessions")
			Case DataMode.Drawing
				Return Translation.TranslateText("Cut drawings")
			Case DataMode.Node
				Return Translation.TranslateText("Cut nodes")
			Case DataMode.Deviation
				Return Translation.TranslateText("Cut deviations")
			Case DataMode.Parameter
				Return Translation.TranslateText("Cut parameters")
			Case DataMode.GuideWord
				Return Translation.TranslateText("Cut guide words")
			Case DataMode.StudyRecord
				Return Translation.TranslateText("Cut study records")
			Case DataMode.Action
				Return Translation.TranslateText("Cut actions")
			Case DataMode.Task
				Return Translation.TranslateText("Cut tasks")
			Case DataMode.Cause
				Return Translation.TranslateText("Cut causes")
			Case DataMode.Consequence
				Return Translation.TranslateText("Cut consequences")
			Case DataMode.Safeguard
				Return Translation.TranslateText("Cut safeguards")
			Case DataMode.DeviationDetail
				Return Translation.TranslateText("Cut deviation details")
			Case Else
				Return ""
		End Select
	End Function

	''' <summary>
	''' Uses the same lookup as UndoCutLabel, with the same cases and the same empty-string
	''' fallback.
	''' </summary>
	Public Shared Function UndoCutAndPasteLabel() As String

		Select Case CurrentDataMode()
			Case DataMode.Company
				Return Translation.TranslateText("Cut and paste companies")
			Case DataMode.Person
				Return Translation.TranslateText("Cut and paste persons")
			Case DataMode.Session
				Return Translation.TranslateText("Cut and paste sessions")
			Case DataMode.Drawing
				Return Translation.TranslateText("Cut and paste drawings")
			Case DataMode.Node
				Return Translation.TranslateText("Cut and paste nodes")
			Case DataMode.Deviation
				Return Translation.TranslateText("Cut and paste deviations")
			Case DataMode.Parameter
				Return Translation.TranslateText("Cut and paste parameters")
			Case DataMode.GuideWord
				Return Translation.TranslateText("Cut and paste guide words")
			Case DataMode.StudyRecord
				Return Translation.TranslateText("Cut and paste study records")
			Case DataMode.Action
				Return Translation.TranslateText("Cut and paste actions")
			Case DataMode.Task
				Return Translation.TranslateText("Cut and paste tasks")
			Case DataMode.Cause
				Return Translation.TranslateText("Cut and paste causes")
			Case DataMode.Consequence
				Return Translation.TranslateText("Cut and paste consequences")
			Case DataMode.Safeguard
				Return Translation.TranslateText("Cut and paste safeguards")
			Case DataMode.DeviationDetail
				Return Translation.TranslateText("Cut and paste deviation details")
			Case Else
				Return ""
		End Select

	End Function

	''' <summary>
	''' Unlike the cut labels, this covers four study-record-level modes; StudyRecordAction,
	''' SessionParticipant and None still give an empty string.
	''' </summary>
	Public Shared Function UndoPasteLabel() As String

		Select Case CurrentDataMode()
			Case DataMode.Company
				Return Translation.TranslateText("Paste companies")
			Case DataMode.Person
				Return Translation.TranslateText("Paste persons")
			Case DataMode.Session
				Return Translation.TranslateText("Paste sessions")
			Case DataMode.Drawing
				Return Translation.TranslateText("Paste drawings")
			Case DataMode.Node
				Return Translation.TranslateText("Paste nodes")
			Case DataMode.Deviation
				Return Translation.TranslateText("Paste deviations")
			Case DataMode.Parameter
				Return Translation.TranslateText("Paste parameters")
			Case DataMode.GuideWord
				Return Translation.TranslateText("Paste guide words")
			Case DataMode.StudyRecord
				Return Translation.TranslateText("Paste study records")
			Case DataMode.Action
				Return Translation.TranslateText("Paste actions")
			Case DataMode.Task
				Return Translation.TranslateText("Paste tasks")
			Case DataMode.Cause
				Return Translation.TranslateText("Paste causes")
			Case DataMode.Consequence
				Return Translation.TranslateText("Paste consequences")
			Case DataMode.Safeguard
				Return Translation.TranslateText("Paste safeguards")
			Case DataMode.DeviationDetail
				Return Translation.TranslateText("Paste deviation details")
			Case DataMode.StudyRecordCause
				Return Translation.TranslateText("Paste study record causes")
			Case DataMode.StudyRecordConsequence
				Return Translation.TranslateText("Paste study record consequences")
			Case DataMode.StudyRecordDeviationDetail
				Return Translation.TranslateText("Paste study record deviation details")
			Case DataMode.StudyRecordSafeguard
				Return Translation.TranslateText("Paste study record safeguards")
			Case Else
				Return ""
		End Select

	End Function

End Class
