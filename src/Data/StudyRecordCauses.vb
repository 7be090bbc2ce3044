' Keeps the links between study records and causes, each link carrying a display Number. Adding or
' removing a link fires the insert or remove hook, which renumbers the affected record's links
' whenever ParentHazop is set. Numbers either restart at 1 per study record or run on across all
' records sharing a node and deviation, as the study grid setup chooses. Update makes one record's
' links match an ID list, and the report members turn links into columns, cell values and joined
' cause names.
Imports System.ComponentModel, Calbezo.Hazop.Data, System.Collections.Generic, Calbezo.Hazop.Import, Calbezo.Hazop.Reports

Namespace Data

Public Class StudyRecordCauses
    Inherits ObjectBaseCollection

    ''' <summary>
    ''' Selects which ID a filter or delete matches; Delete and GetSubset treat any value other than
    ''' ByCause as ByStudyRecord.
    ''' </summary>
    Public Enum Mode As Integer
        ByStudyRecord = 0
        ByCause = 1
    End Enum

    <Browsable(False)> _
    Default Public Shadows Property Item(ByVal index As Integer) As StudyRecordCause
        Get
            Return CType(List(index), StudyRecordCause)
        End Get
        Set(ByVal value As StudyRecordCause)
            List(index) = value
        End Set
    End Property

    Public Overloads Function Add(ByVal value As StudyRecordCause) As Integer
        Return List.Add(value)
    End Function

    Public Overloads Function IndexOf(ByVal value As StudyRecordCause) As Integer
        Return List.IndexOf(value)
    End Function

    Public Overloads Sub Insert(ByVal index As Integer, ByVal value As StudyRecordCause)
        List.Insert(index, value)
    End Sub

    Public Overloads Sub Remove(ByVal value As StudyRecordCause)
        List.Remove(value)
    End Sub

    ''' <summary>
    ''' Renumbers after the list has shrunk, so the removed link is not counted; skipped without
    ''' ParentHazop because UpdateNumbers reads setup and records from it.
    ''' </summary>
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        If Not ParentHazop Is Nothing Then
            Dim link As StudyRecordCause = CType(value, StudyRecordCause)
            UpdateNumbers(link.StudyRecordID)
        End If

        MyBase.OnRemoveComplete(index, value)
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        If Not ParentHazop Is Nothing Then
            Dim link As StudyRecordCause = CType(value, StudyRecordCause)
            UpdateNumbers(link.StudyRecordID)
        End If

        MyBase.OnInsertComplete(index, value)
    End Sub

    ''' <summary>
    ''' Fills this collection with new link objects copied from the source; each Add fires the
    ''' insert hook.
    ''' </summary>
    Public Sub Copy(ByVal Source As StudyRecordCauses)
        DeleteAll(False)

        For Each link As StudyRecordCause In Source
            Dim newlink As New StudyRecordCause
            newlink.Copy(link)
            Me.Add(newlink)
        Next
    End Sub

    ''' <summary>
    ''' Linear scan that returns the first link joining both IDs, or Nothing.
    ''' </summary>
    Public Overloads Function FindByID(ByVal StudyRecordID As Guid, ByVal CauseID As Guid) As StudyRecordCause
        For Each link As StudyRecordCause In Me
            If link.StudyRecordID = StudyRecordID And link.CauseID = CauseID Then
                Return link
            End If
        Next
        Return Nothing
    End Function

    Public Sub Delete(ByVal DeleteMode As StudyRecordCauses.Mode, ByVal ID As Guid)
        ' Runs from the end so RemoveAt does not shift items not yet visited; a forward loop would
        ' skip the item after each removal.
        For i As Integer = Count - 1 To 0 Step -1
            If DeleteMode = StudyRecordCauses.Mode.ByCause Then
                If Item(i).CauseID = ID Then RemoveAt(i)
            Else
                If Item(i).StudyRecordID = ID Then RemoveAt(i)
            End If
        Next
    End Sub

    Public Function GetSubset(ByVal Mode As StudyRecordCauses.Mode, ByVal ID As Guid) As StudyRecordCauses
        ' No ParentHazop is assigned to this result here, so adding to it does not renumber; it
        ' keeps this collection's order.
        Dim result As New StudyRecordCauses

        For Each link As StudyRecordCause In Me
            If Mode = StudyRecordCauses.Mode.ByCause Then
                If link.CauseID = ID Then result.Add(link)
            Else
                If link.StudyRecordID = ID Then result.Add(link)
            End If
        Next
        Return result
    End Function
 
    ''' <summary>
    ''' Returns the IDs on the far side of the links: cause IDs for a study record, or study record
    ''' IDs for a cause.
    ''' </summary>
    Public Function GetSubsetIDs(ByVal Mode As StudyRecordCauses.Mode, ByVal ID As Guid) As GuidExs
        Dim result As New GuidExs

        If Mode = StudyRecordCauses.Mode.ByStudyRecord Then
            For Each link As StudyRecordCause In Me
                If link.StudyRecordID = ID Then result.Add(link.CauseID)
            Next
        Else
            For Each link As StudyRecordCause In Me
                If link.CauseID = ID Then result.Add(link.StudyRecordID)
            Next
        End If

        Return result
    End Function

    ''' <summary>
    ''' Makes the record's links match IDs: first drop links whose cause is not listed, then add any
    ''' listed cause not yet linked. Example: links {A,B} and IDs {B,C} remove A, keep B and add C.
    ''' </summary>
    Public Sub Update(ByVal StudyRecordID As Guid, ByVal IDs As GuidExs)
        Dim link As StudyRecordCause

        For i As Long = Count - 1 To 0 Step -1
            link = Item(CInt(i))
            If link.StudyRecordID = StudyRecordID AndAlso _
               IDs.FindByID(link.CauseID) Is Nothing Then
                RemoveAt(CInt(i))
            End If
        Next


        For Each ID As GuidEx In IDs
            If FindByID(StudyRecordID, ID.ID) Is Nothing Then
                link = New StudyRecordCause(StudyRecordID, ID.ID)
                Add(link)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Joins the record's cause names in link order with Separator between them, none after the
    ''' last; with displayNumbers, causes A and B and separator ", " give "1. A, 2. B". No links
    ''' give "".
    ''' </summary>
    Public Function GetAsReportText(ByVal StudyRecordID As Guid, ByVal Separator As String, ByVal displayNumbers As Boolean) As String
        Dim links As StudyRecordCauses = GetSubset(StudyRecordCauses.Mode.ByStudyRecord, StudyRecordID)

        Dim result As String = ""

        For Each link As StudyRecordCause In links
            If displayNumbers Then
                result &= link.Number.ToString & ". "
            End If
            result = result & ParentHazop.Causes.FindByID(link.CauseID).Name
            If Not link Is links.Item(links.Count - 1) Then
                result = result & Separator
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' Column order matches SetDatabaseValue's FieldIndex: 0 ID, 1 StudyRecordID, 2 CauseID, 3
    ''' Number.
    ''' </summary>
    Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As List(Of Reports.Column)
        ReportColumns.Clear()
        ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), ReportColumnType.Guid, True))
        ReportColumns.Add(New Reports.Column("StudyRecordID", translation.Translate("Study Record"), ReportColumnType.Guid, True, "Study Records", "ID"))
        ReportColumns.Add(New Reports.Column("CauseID", translation.Translate("Cause"), ReportColumnType.Guid, True, "Causes", "ID"))
        ReportColumns.Add(New Reports.Column("Number", translation.Translate("Number"), ReportColumnType.Int, False))
        Return ReportColumns
    End Function

    Public Overloads Overrides Sub CreateImportColumns(ByVal Columns As List(Of ApplicationColumn))

    End Sub

    ''' <summary>
    ''' GUIDs come back as braced text, Number as an Integer, and any other index as "".
    ''' </summary>
    Public Overloads Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
        Select Case FieldIndex
            Case 0
                Return "{" + Me(RowIndex).ID.ToString + "}"
            Case 1
                Return "{" + Me(RowIndex).StudyRecordID.ToString + "}"
            Case 2
                Return "{" + Me(RowIndex).CauseID.ToString + "}"
            Case 3
                Return Me(RowIndex).Number
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' In Deviation mode numbers run on across every record sharing this record's node and
    ''' deviation (or node, parameter and guide word), records first, then their links; two records
    ''' with two and one causes get 1, 2, 3. Otherwise the record's own links count from 1.
    ''' </summary>
    Public Sub UpdateNumbers(ByVal StudyRecordID As Guid)
        If ParentHazop.Setup.SetupStudyGrid.CauseNumberingMode = SetupStudyGrid.NumberingModeOptions.Deviation Then
            With CType(ParentHazop.StudyRecords.FindByID(StudyRecordID), StudyRecord)
                Dim subsetRecords As StudyRecords
                If ParentHazop.Setup.SetupDeviations.UseParameterGuideWords Then
                    subsetRecords = ParentHazop.StudyRecords.GetSubset(Guid.Empty, .NodeID, .ParameterID, .GuideWordID, StudyRecords.SubsetMode.Normal, Nothing)
                Else
                    subsetRecords = ParentHazop.StudyRecords.GetSubset(Guid.Empty, .NodeID, .DeviationID, StudyRecords.SubsetMode.Normal, Nothing)
                End If
                Dim deviationLinks As New StudyRecordCauses
                For Each record As StudyRecord In subsetRecords
                    For Each link As StudyRecordCause In GetSubset(StudyRecordCauses.Mode.ByStudyRecord, record.ID)
                        deviationLinks.Add(link)
                    Next
                Next
                Dim number As Integer = 1
                For Each link As StudyRecordCause In deviationLinks
                    link.Number = number
                    number += 1
                Next
            End With
        Else
            Dim number As Integer = 1
            For Each link As StudyRecordCause In GetSubset(StudyRecordCauses.Mode.ByStudyRecord, StudyRecordID)
                link.Number = number
                number += 1
            Next
        End If
    End Sub

    Public Sub UpdateNumbers()
        For Each record As StudyRecord In ParentHazop.StudyRecords
            UpdateNumbers(record.ID)
        Next
    End Sub

    ''' <summary>
    ''' Returns the link's Number, or -1 when the record is Nothing or has no link to the cause.
    ''' </summary>
    Public Function GetNumber(ByVal StudyRecord As StudyRecord, ByVal CauseID As Guid) As Object
        If StudyRecord Is Nothing Then Return -1
        For Each link As StudyRecordCause In Me
            If link.StudyRecordID = StudyRecord.ID And link.CauseID = CauseID Then
                Return link.Number
            End If
        Next
        Return -1
    End Function

End Class

End Namespace
