Imports System.IO
Imports System.Xml
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Imports Calbezo.Hazop.Data

''' <summary>
''' Tests the study data model as xUnit facts, without showing the main window. NewStudy gives a
''' blank study, and BuildStudy adds to it one linked chain: node, parameter, guide word, deviation,
''' a record, and that record's cause, consequence, safeguard and action. ToXml and FromXml
''' round-trip a study through XmlSerializer, and FromXml calls PostRead on the result just as
''' NewStudy does. WriteFile and UnlicensedMainForm together give Project.ReadData a file on disk
''' and a form running unlicensed, for the demo-limit check.
''' </summary>
Public Class DataTests

    ' A blank study as Project.Create makes it, without a main form.
    Private Shared Function NewStudy() As Data.Hazop
        Dim study As New Data.Hazop
        ' FromXml also calls PostRead after deserialising, so fresh and read-back studies are
        ' prepared the same way before the tests use them.
        study.PostRead(Nothing)
        study.AddDefaultRankingFields()
        Return study
    End Function

    Private Shared Function ToXml(ByVal study As Data.Hazop) As String
        Using writer As New StringWriter
            ' Call lets a method be invoked directly on a New expression as a statement in Visual
            ' Basic; the text written into the StringWriter is what the function returns.
            Call New XmlSerializer(GetType(Data.Hazop)).Serialize(writer, study)
            Return writer.ToString
        End Using
    End Function

    ' Written as Project.Save writes a project file.
    Private Shared Sub WriteFile(ByVal study As Data.Hazop, ByVal file As String)
        ' The Using block closes and flushes the writer before Project.ReadData reads the file in
        ' the demo-limit test.
        Using writer As New XmlTextWriter(file, Text.Encoding.UTF8)
            Call New XmlSerializer(GetType(Data.Hazop)).Serialize(writer, study)
        End Using
    End Sub

    Private Shared Function FromXml(ByVal text As String) As Data.Hazop
        Using reader As New XmlTextReader(New StringReader(text))
            Dim study = CType(New XmlSerializer(GetType(Data.Hazop)).Deserialize(reader), Data.Hazop)
            ' PostRead runs on every deserialised study before it is returned, so the round-trip
            ' test compares studies prepared alike.
            study.PostRead(Nothing)
            Return study
        End Using
    End Function

    ' A main form never shown, with a fresh licence context: the program in demo mode.
    Private Shared Function UnlicensedMainForm() As FormMain
        ' GetUninitializedObject allocates the form without running any constructor, so no window
        ' or controls are made and every field starts at its default; that is why the licence
        ' field is set by hand next.
        Dim form = CType(FormatterServices.GetUninitializedObject(GetType(FormMain)), FormMain)
        ' The private field is found by name through reflection, so renaming _licenseContext in
        ' FormMain breaks this helper only at run time, when GetField gives Nothing.
        GetType(FormMain).GetField("_licenseContext", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(form, New LicenseContext)
        Return form
    End Function

    ' One node with one study record using a cause, consequence, safeguard and action.
    Private Shared Function BuildStudy() As Data.Hazop
        Dim h = NewStudy()
        ' The predefined safety ranking is what gives this study the 16 matrix values the
        ' round-trip test counts.
        RiskRanking.CreatePredefinedType(RiskRanking.PredefinedType.SafetyRanking, h)
        Dim company As New Company("ACME", h.Setup.SetupCustomCompany) : h.Companies.Add(company)
        Dim person As New Person(company.ID, "Mr", "John", "", "Smith", h.Setup.SetupCustomPerson) : h.Persons.Add(person)
        Dim session As New Session("S1", New DateTime(2024, 1, 2, 10, 0, 0), h.Setup.SetupCustomSession) : h.Sessions.Add(session)
        h.SessionParticipants.Add(New SessionParticipant(session.ID, person.ID))
        ' Field 1 of nodes gets a visible default before the node is built, and the round-trip
        ' test expects the node to read back "default" there, though nothing sets it on the node
        ' itself.
        h.Setup.SetupCustomNode.CustomField1.Visible = True
        h.Setup.SetupCustomNode.CustomField1.DefaultValue = "default"
        Dim node As New Node("Node A", h.Setup.SetupCustomNode) : h.Nodes.Add(node)
        Dim parameter As New Parameter("Flow", h.Setup.SetupCustomParameter) : h.Parameters.Add(parameter)
        Dim guideWord As New GuideWord("More", h.Setup.SetupCustomGuideWord) : h.GuideWords.Add(guideWord)
        Dim deviation As New Deviation("More flow", h.Setup.SetupCustomDeviation) : h.Deviations.Add(deviation)
        ' A record takes the study grid's custom columns when it is built and gets its links by ID
        ' afterwards; each ID it names belongs to an object added above.
        Dim record As New StudyRecord(h.Setup.SetupStudyGrid.CustomColumns)
        record.NodeID = node.ID : record.ParameterID = parameter.ID : record.GuideWordID = guideWord.ID : record.SessionID = session.ID
        h.StudyRecords.Add(record)
        Dim cause As New Cause("Pump fails", h.Setup.SetupCustomCause) : h.Causes.Add(cause)
        Dim consequence As New Consequence("Overflow", h.Setup.SetupCustomConsequence) : h.Consequences.Add(consequence)
        Dim safeguard As New Safeguard("Alarm", h.Setup.SetupCustomSafeguard) : h.Safeguards.Add(safeguard)
        Dim action As New Action("Check pump", h.Setup.SetupCustomAction) : h.Actions.Add(action)
        ' Each join object pairs the record's ID with one item's ID; this link is what makes the
        ' cause count as in use in ItemInUseIsNotDeleted.
        h.StudyRecordCauses.Add(New StudyRecordCause(record.ID, cause.ID))
        h.StudyRecordConsequences.Add(New StudyRecordConsequence(record.ID, consequence.ID))
        h.StudyRecordSafeguards.Add(New StudyRecordSafeguard(record.ID, safeguard.ID))
        h.StudyRecordActions.Add(New StudyRecordAction(record.ID, action.ID))
        Return h
    End Function

    <Fact>
    Public Sub NewStudyHasDefaultRankingFieldsAndFormats()
        ' A fresh study must have the Severity input, the Safety Ranking output, two cell formats,
        ' six roles and exactly one undo entry, the starting entry the undo tests build on.
        Dim h = NewStudy()
        Assert.NotNull(h.RiskRankingInputFields.FindByName("Severity"))
        Assert.NotNull(h.RiskRankingOutputFields.FindByName("Safety Ranking"))
        Assert.Equal(2, h.Setup.SetupStudyGrid.CellFormats.Count)
        Assert.Equal(6, h.Setup.SetupRoles.Count)
        Assert.Equal(1, h._undo.Count)
    End Sub

    <Fact>
    Public Sub StudyReadsBackFromXmlUnchanged()
        Dim h = BuildStudy()
        Dim text = ToXml(h)
        Dim back = FromXml(text)
        ' Comparing the whole XML of the original and the read-back study catches any member lost
        ' or altered by deserialising or by PostRead, not only the ones checked after.
        Assert.Equal(text, ToXml(back))
        Assert.Equal("default", CType(back.Nodes(0), Node).CustomField(1))
        Assert.Equal(1, back.StudyRecordCauses.Count)
        Assert.Equal(16, back.RiskRankingMatrixValues.Count)
        ' Custom field types are written by their enum names, so renaming a CustomFieldType member
        ' changes the saved format.
        Assert.Contains("<Type>MultiLineText</Type>", text)
    End Sub

    <Fact>
    Public Sub UndoRedoAndRestoreAcrossSteps()
        Dim h = NewStudy()
        For Each name In {"A", "B", "C"}
            h.Nodes.Add(New Node(name, h.Setup.SetupCustomNode))
            h._undo.AddStep("Add " & name)
        Next
        ' Trace: entries count from 0 for the starting entry, so three adds give four entries at
        ' position 3; two undos reach position 1 with one node, and Redo reaches position 2 with
        ' two nodes.
        h._undo.Undo() : h._undo.Undo()
        Assert.Equal(1, h.Nodes.Count)
        h._undo.Redo()
        Assert.Equal(2, h.Nodes.Count)
        ' RestorePosition jumps straight to an entry: 3 restores all three nodes, and Item(3) is
        ' the step named Add C.
        h._undo.RestorePosition(3)
        Assert.Equal(3, h.Nodes.Count)
        Assert.Equal("Add C", h._undo.Item(3).ToString)
        ' Going back to position 1 and then adding a step drops Add B and Add C, leaving the
        ' start, Add A and Add D: a count of 3 at position 2.
        h._undo.RestorePosition(1)
        h.Nodes.Add(New Node("D", h.Setup.SetupCustomNode))
        h._undo.AddStep("Add D")
        Assert.Equal(3, h._undo.Count)
        Assert.Equal(2, h._undo.Position)
    End Sub

    <Fact>
    Public Sub UndoBufferKeepsOnlyBufferSizeSteps()
        Dim h = NewStudy()
        ' With BufferSize 2, four steps leave three entries, the oldest being the state after Add
        ' B; three undos stop there, with two nodes.
        h._undo.BufferSize = 2
        For Each name In {"A", "B", "C", "D"}
            h.Nodes.Add(New Node(name, h.Setup.SetupCustomNode))
            h._undo.AddStep("Add " & name)
        Next
        Assert.Equal(3, h._undo.Count)
        h._undo.Undo() : h._undo.Undo() : h._undo.Undo()
        Assert.Equal(2, h.Nodes.Count)
    End Sub

    <Fact>
    Public Sub NodesAndCausesAreNumbered()
        Dim h = BuildStudy()
        Dim nodeB As New Node("Node B", h.Setup.SetupCustomNode)
        h.Nodes.Add(nodeB)
        Assert.Equal({1, 2}, h.Nodes.Cast(Of Node).Select(Function(n) n.Number).ToArray)
        h.Nodes.Add(New Node("Node C", h.Setup.SetupCustomNode))
        ' Removing the middle node renumbers the rest, so Node C takes 2 instead of keeping 3.
        h.Nodes.Remove(nodeB)
        Assert.Equal({1, 2}, h.Nodes.Cast(Of Node).Select(Function(n) n.Number).ToArray)
        Dim record = CType(h.StudyRecords(0), StudyRecord)
        Dim second As New Cause("Valve shut", h.Setup.SetupCustomCause) : h.Causes.Add(second)
        h.StudyRecordCauses.Add(New StudyRecordCause(record.ID, second.ID))
        ' The second cause linked to the same record is numbered 2 within that record.
        Assert.Equal({1, 2}, h.StudyRecordCauses.Cast(Of StudyRecordCause).Select(Function(c) c.Number).ToArray)
        ' The separator follows every item, the last included, which gives the trailing space in
        ' the expected text.
        Dim numbers As New NumberedStudyObjects(False, " ")
        For Each key In {({2, 1, 1}), ({1, 2, 1}), ({1, 1, 2})}
            numbers.Add(New NumberedStudyObject With {.Node = key(0), .Deviation = key(1), .Number = key(2)})
        Next
        ' Sort orders by node, then deviation, then number: keys 2.1.1, 1.2.1 and 1.1.2 come out
        ' as 1.1.2, 1.2.1, 2.1.1.
        numbers.Sort(False)
        Assert.Equal("1.1.2 1.2.1 2.1.1 ", numbers.ToString)
    End Sub

    <Fact>
    Public Sub PredefinedSafetyMatrixIsFilledAndNotRepeated()
        Dim h = NewStudy()
        Dim ranking = RiskRanking.CreatePredefinedType(RiskRanking.PredefinedType.SafetyRanking, h)
        ' Single fails the test if the predefined values hold no entry, or several entries, with
        ' this name.
        Dim probable = h.RiskRankingInputFieldValues.Cast(Of Value).Single(Function(v) v.Name = "Probable")
        Dim high = h.RiskRankingInputFieldValues.Cast(Of Value).Single(Function(v) v.Name = "High")
        ' A matrix cell is found by ranking ID and one value from each input; Probable with High
        ' must give the High output.
        Dim cell = h.RiskRankingMatrixValues.FindByInputIDs(ranking.ID, probable.ID, high.ID)
        Assert.Equal("High", h.RiskRankingOutputFieldValues.FindByID(cell.OutputFieldValueID).Name)
        ' Creating the same predefined type a second time in one study must throw.
        Assert.Throws(Of ApplicationException)(Sub() RiskRanking.CreatePredefinedType(RiskRanking.PredefinedType.SafetyRanking, h))
    End Sub

    <Fact>
    Public Sub CustomFieldDefaultsAndLimits()
        ' The minimum and maximum are inclusive: 10 passes, and 11 fails with the message filled
        ' in.
        Dim field As New CustomField(1) With {.Type = CustomFieldType.IntegerNumber, .Visible = True, .DefaultValue = 5, .MinimumIntegerValue = 0, .MaximumIntegerValue = 10}
        Dim message As String = ""
        Assert.True(field.ValidateExistingData(10, message))
        Assert.False(field.ValidateExistingData(11, message))
        Assert.NotEqual("", message)
        Dim node As New Node
        ' A node built without a setup gets its defaults from SetDefaultValues, here 5 from the
        ' integer field.
        node.SetDefaultValues(New List(Of CustomField) From {field})
        Assert.Equal(5, node.CustomField(1))
    End Sub

    <Fact>
    Public Sub NamesMustBeUnique()
        Dim h = NewStudy()
        h.Nodes.Add(New Node("Pump", h.Setup.SetupCustomNode))
        ' Names clash after trimming and ignoring case, so " pump " is refused against Pump;
        ' MakeUniqueName gives Pump.1.
        Assert.Throws(Of ApplicationException)(Sub() h.Nodes.Add(New Node(" pump ", h.Setup.SetupCustomNode)))
        Assert.Equal("Pump.1", h.Nodes.MakeUniqueName("Pump"))
    End Sub

    <Fact>
    Public Sub OpeningAStudyOverTheDemoLimitIsRefused()
        ' The study is built with New alone; an unlicensed form must refuse 17 nodes and read 16.
        Dim study As New Data.Hazop
        For i = 1 To 17
            study.Nodes.Add(New Node("Node " & i, study.Setup.SetupCustomNode))
        Next
        Dim file = Path.GetTempFileName()
        WriteFile(study, file)
        Dim ex = Assert.Throws(Of ApplicationException)(Function() Project.ReadData(UnlicensedMainForm(), file))
        Assert.Equal("Demonstration limit reached", ex.Message)
        ' RemoveAt(16) drops the seventeenth node, the last one added, leaving sixteen for the
        ' second read.
        study.Nodes.RemoveAt(16)
        WriteFile(study, file)
        Assert.Equal(16, Project.ReadData(UnlicensedMainForm(), file).Nodes.Count)
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub ItemInUseIsNotDeleted()
        Dim h = BuildStudy()
        Dim cause = h.Causes(0)
        ' The cause is linked to the record by a StudyRecordCause, so Remove throws and the
        ' collection keeps it.
        Dim ex = Assert.Throws(Of ApplicationException)(Sub() h.Causes.Remove(cause))
        Assert.Contains("in use", ex.Message)
        Assert.Equal(1, h.Causes.Count)
    End Sub

End Class
