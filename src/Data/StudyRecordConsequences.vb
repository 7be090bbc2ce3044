' Keeps the links between study records and consequences and their display numbers. Insert and
' remove hooks renumber the touched record's links, but only when ParentHazop is set, so subsets
' built by GetSubset never trigger it. Because StudyRecordConsequence is a class, subsets hold the
' same link objects, and UpdateNumbers writes Number through them into this collection. Update
' makes one record's links match a chosen ID list; the report members produce columns, cell values
' and joined consequence names.
Imports System.ComponentModel, Calbezo.Hazop.Data, System.Collections.Generic, Calbezo.Hazop.Import, Calbezo.Hazop.Reports

Namespace Data

Public Class StudyRecordConsequences
    Inherits ObjectBaseCollection

    ''' <summary>
    ''' Chooses the ID side used by filters and deletes; any value other than ByConsequence acts as
    ''' ByStudyRecord.
    ''' </summary>
    Public Enum Mode As Integer
        ByStudyRecord = 0
        ByConsequence = 1
    End Enum

    <Browsable(False)> _
    Default Public Shadows Property Item(ByVal index As Integer) As StudyRecordConsequence
        Get
            Return CType(List(index), StudyRecordConsequence)
        End Get
        Set(ByVal value As StudyRecordConsequence)
            List(index) = value
        End Set
    End Property

    Public Overloads Function Add(ByVal value As StudyRecordConsequence) As Integer
        Return List.Add(value)
    End Function

    Public Overloads Function IndexOf(ByVal value As StudyRecordConsequence) As Integer
        Return List.IndexOf(value)
    End Function

    Public Overloads Sub Insert(ByVal index As Integer, ByVal value As StudyRecordConsequence)
        List.Insert(index, value)
    End Sub

    Public Overloads Sub Remove(ByVal value As StudyRecordConsequence)
        List.Remove(value)
    End Sub

    ''' <summary>
    ''' Runs after the link has left the list, so renumbering counts only the links that remain.
    ''' </summary>
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        If Not ParentHazop Is Nothing Then
            Dim link As StudyRecordConsequence = CType(value, StudyRecordConsequence)
            UpdateNumbers(link.StudyRecordID)
        End If

        MyBase.OnRemoveComplete(index, value)
    End Sub

    Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
        MyBase.OnInsert(index, value)
    End Sub

    ''' <summary>
    ''' Numbers the new link as soon as it is in the list; collections without ParentHazop skip
    ''' this.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        If Not ParentHazop Is Nothing Then
            Dim link As StudyRecordConsequence = CType(value, StudyRecordConsequence)
            UpdateNumbers(link.StudyRecordID)
        End If

        MyBase.OnInsertComplete(index, value)
    End Sub

    ''' <summary>
    ''' Each source link is copied into a new object, so later edits to one collection's links do
    ''' not reach the other.
    ''' </summary>
    Public Sub Copy(ByVal Source As StudyRecordConsequences)
        DeleteAll(False)

        For Each link As StudyRecordConsequence In Source
            Dim newlink As New StudyRecordConsequence
            newlink.Copy(link)
            Me.Add(newlink)
        Next
    End Sub

    ''' <summary>
    ''' First match on both IDs wins; Nothing when none matches.
    ''' </summary>
    Public Overloads Function FindByID(ByVal StudyRecordID As Guid, ByVal ConsequenceID As Guid) As StudyRecordConsequence
        For Each link As StudyRecordConsequence In Me
            If link.StudyRecordID = StudyRecordID And link.ConsequenceID = ConsequenceID Then
                Return link
            End If
        Next
        Return Nothing
    End Function

    Public Sub Delete(ByVal DeleteMode As StudyRecordConsequences.Mode, ByVal ID As Guid)
        ' Backwards loop so each RemoveAt leaves the unvisited lower indices in place.
        For i As Integer = Count - 1 To 0 Step -1
            If DeleteMode = StudyRecordConsequences.Mode.ByConsequence Then
                If Item(i).ConsequenceID = ID Then RemoveAt(i)
            Else
                If Item(i).StudyRecordID = ID Then RemoveAt(i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Holds references to this collection's own links, in their original order.
    ''' </summary>
    Public Function GetSubset(ByVal Mode As StudyRecordConsequences.Mode, ByVal ID As Guid) As StudyRecordConsequences
        Dim result As New StudyRecordConsequences

        For Each link As StudyRecordConsequence In Me
            If Mode = StudyRecordConsequences.Mode.ByConsequence Then
                If link.ConsequenceID = ID Then result.Add(link)
            Else
                If link.StudyRecordID = ID Then result.Add(link)
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Reports the opposite IDs: consequence IDs for a record, or record IDs for a consequence.
    ''' </summary>
    Public Function GetSubsetIDs(ByVal Mode As StudyRecordConsequences.Mode, ByVal ID As Guid) As GuidExs
        Dim result As New GuidExs

        If Mode = StudyRecordConsequences.Mode.ByStudyRecord Then
            For Each link As StudyRecordConsequence In Me
                If link.StudyRecordID = ID Then result.Add(link.ConsequenceID)
            Next
        Else
            For Each link As StudyRecordConsequence In Me
                If link.ConsequenceID = ID Then result.Add(link.StudyRecordID)
            Next
        End If

        Return result
    End Function

    ''' <summary>
    ''' Brings the record's links in line with IDs: delete links whose consequence is missing from
    ''' IDs, then add the listed ones not yet linked. Links {X,Y} with IDs {Y,Z} end as {Y,Z}, Y's
    ''' link untouched; each change renumbers through the hooks.
    ''' </summary>
    Public Sub Update(ByVal StudyRecordID As Guid, ByVal IDs As GuidExs)
        Dim link As StudyRecordConsequence

        For i As Long = Count - 1 To 0 Step -1
            link = Item(CInt(i))
            If link.StudyRecordID = StudyRecordID AndAlso _
               IDs.FindByID(link.ConsequenceID) Is Nothing Then
                RemoveAt(CInt(i))
            End If
        Next


        For Each ID As GuidEx In IDs
            If FindByID(StudyRecordID, ID.ID) Is Nothing Then
                link = New StudyRecordConsequence(StudyRecordID, ID.ID)
                Add(link)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Joins the record's consequence names in link order with Separator between them;
    ''' displayNumbers prefixes "n. ". One link gives just its name, no links give "".
    ''' </summary>
    Public Function GetAsReportText(ByVal StudyRecordID As Guid, ByVal Separator As String, ByVal displayNumbers As Boolean) As String
        Dim links As StudyRecordConsequences = GetSubset(StudyRecordConsequences.Mode.ByStudyRecord, StudyRecordID)

        Dim result As String = ""

        For Each link As StudyRecordConsequence In links
            If displayNumbers Then
                result &= link.Number.ToString & ". "
            End If
            result = result & ParentHazop.Consequences.FindByID(link.ConsequenceID).Name
            ' Reference check against the last link, so no separator trails the final name.
            If Not link Is links.Item(links.Count - 1) Then
                result = result & Separator
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' Order here fixes SetDatabaseValue's FieldIndex mapping; the two ID columns name the tables
    ''' they point to.
    ''' </summary>
    Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As List(Of Reports.Column)
        ReportColumns.Clear()
        ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), ReportColumnType.Guid, True))
        ReportColumns.Add(New Reports.Column("StudyRecordID", translation.Translate("Study Record"), ReportColumnType.Guid, True, _
                                "Study Records", "ID"))
        ReportColumns.Add(New Reports.Column("ConsequenceID", translation.Translate("Consequence"), ReportColumnType.Guid, True, _
                                "Consequences", "ID"))
        ReportColumns.Add(New Reports.Column("Number", translation.Translate("Number"), ReportColumnType.Int, False))
        Return ReportColumns
    End Function

    Public Overloads Overrides Sub CreateImportColumns(ByVal Columns As List(Of ApplicationColumn))

    End Sub

    ''' <summary>
    ''' Index 0 to 2 return braced GUID text, 3 the Integer Number, others "".
    ''' </summary>
    Public Overloads Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
        Select Case FieldIndex
            Case 0
                Return "{" + Me(RowIndex).ID.ToString + "}"
            Case 1
                Return "{" + Me(RowIndex).StudyRecordID.ToString + "}"
            Case 2
                Return "{" + Me(RowIndex).ConsequenceID.ToString + "}"
            Case 3
                Return Me(RowIndex).Number
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' In Deviation mode all links of records sharing this record's node and deviation (or
    ''' parameter and guide word) are numbered in one run: records of one and two consequences give
    ''' 1, 2, 3. Otherwise only this record's links are numbered from 1.
    ''' </summary>
    Public Sub UpdateNumbers(ByVal StudyRecordID As Guid)
        If ParentHazop.Setup.SetupStudyGrid.ConsequenceNumberingMode = SetupStudyGrid.NumberingModeOptions.Deviation Then
            With CType(ParentHazop.StudyRecords.FindByID(StudyRecordID), StudyRecord)
                Dim subsetRecords As StudyRecords
                If ParentHazop.Setup.SetupDeviations.UseParameterGuideWords Then
                    subsetRecords = ParentHazop.StudyRecords.GetSubset(Guid.Empty, .NodeID, .ParameterID, .GuideWordID, StudyRecords.SubsetMode.Normal, Nothing)
                Else
                    subsetRecords = ParentHazop.StudyRecords.GetSubset(Guid.Empty, .NodeID, .DeviationID, StudyRecords.SubsetMode.Normal, Nothing)
                End If
                Dim deviationLinks As New StudyRecordConsequences
                For Each record As StudyRecord In subsetRecords
                    For Each link As StudyRecordConsequence In GetSubset(StudyRecordConsequences.Mode.ByStudyRecord, record.ID)
                        deviationLinks.Add(link)
                    Next
                Next
                Dim number As Integer = 1
                For Each link As StudyRecordConsequence In deviationLinks
                    link.Number = number
                    number += 1
                Next
            End With
        Else
            Dim number As Integer = 1
            For Each link As StudyRecordConsequence In GetSubset(StudyRecordConsequences.Mode.ByStudyRecord, StudyRecordID)
                link.Number = number
                number += 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Renumbers every study record; a deviation group is redone once per member record, with the
    ''' same result each time.
    ''' </summary>
    Public Sub UpdateNumbers()
        For Each record As StudyRecord In ParentHazop.StudyRecords
            UpdateNumbers(record.ID)
        Next
    End Sub

    ''' <summary>
    ''' Gives -1 when the record is Nothing or no link joins it to the consequence.
    ''' </summary>
    Public Function GetNumber(ByVal StudyRecord As StudyRecord, ByVal consequenceID As Guid) As Object
        If StudyRecord Is Nothing Then Return -1
        For Each link As StudyRecordConsequence In Me
            If link.StudyRecordID = StudyRecord.ID And link.ConsequenceID = consequenceID Then
                Return link.Number
            End If
        Next
        Return -1
    End Function

End Class

End Namespace
