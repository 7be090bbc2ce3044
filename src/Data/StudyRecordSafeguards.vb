Imports System.Collections.Generic

Namespace Data

''' <summary>
'''Collection of StudyRecordSafeguard objects
''' </summary>
''' <remarks></remarks>
Public Class StudyRecordSafeguards
    Inherits ObjectBaseCollection

    ''' <summary>
    '''Empty constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Gets or sets the object in the collection at the specified index    
    ''' </summary>
    ''' <param name="index">Array index of the object</param>
    ''' <value>Sets the object</value>
    ''' <returns>Reference to the object</returns>
    ''' <remarks></remarks>
    Default Public Property Item(ByVal index As Integer) As StudyRecordSafeguard
        Get
            Return CType(List.Item(index), StudyRecordSafeguard)
        End Get
        Set(ByVal value As StudyRecordSafeguard)
            List.Item(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Adds an object to a collection
    ''' </summary>
    ''' <param name="value">Reference to the object to be added</param>
    ''' <returns>Index of newly added object</returns>
    ''' <remarks></remarks>
    Public Function Add(ByVal value As StudyRecordSafeguard) As Integer
        Return List.Add(value)
    End Function

    Public Overloads Function IndexOf(ByVal value As StudyRecordSafeguard) As Integer
        Return List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As StudyRecordSafeguard)
        List.Insert(index, value)
    End Sub

    Public Sub Remove(ByVal value As StudyRecordSafeguard)
        List.Remove(value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)

        ' Renumbering reads the setup and study records from ParentHazop, so it is skipped for a
        ' collection without one.
        If Not ParentHazop Is Nothing Then
            ' The item is already out of the list at this point, so the remaining links of its
            ' study record close the gap, for example 1,2,3 becoming 1,2 after the second one is
            ' removed.
            Dim StudyRecordSafeguard As StudyRecordSafeguard = value
            'Update the numbers
            UpdateNumbers(StudyRecordSafeguard.StudyRecordID)
        End If

        MyBase.OnRemoveComplete(index, value)
    End Sub

    Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
        MyBase.OnInsert(index, value)
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)

        If Not ParentHazop Is Nothing Then
            'Update the number
            Dim StudyRecordSafeguard As StudyRecordSafeguard = value
            ' This runs after every Add and Insert, so a new link's default Number of 1 is
            ' replaced by its position in the collection.
            UpdateNumbers(StudyRecordSafeguard.StudyRecordID)
        End If

        MyBase.OnInsertComplete(index, value)
    End Sub

    ''' <summary>
    '''Copy method
    ''' </summary>
    ''' <param name="Source">Object to be copied</param>
    ''' <remarks></remarks>
    Public Sub Copy(ByVal Source As StudyRecordSafeguards)

        Dim StudyRecordSafeguard As StudyRecordSafeguard
        Dim objStudyRecordSafeguard As StudyRecordSafeguard

        'Delete any existing items
        Me.DeleteAll(False)

        'Create copies
        For Each StudyRecordSafeguard In Source
            ' Each link is copied into a new object so the two collections share no items. Add
            ' renumbers when ParentHazop is set, so copied numbers can be recomputed here.
            objStudyRecordSafeguard = New StudyRecordSafeguard
            objStudyRecordSafeguard.Copy(StudyRecordSafeguard)
            Me.Add(objStudyRecordSafeguard)
        Next StudyRecordSafeguard

    End Sub

    ''' <summary>
    ''' Finds an item in the collection corresponding to the given study record and safeguard IDs
    ''' </summary>
    ''' <param name="StudyRecordID">Study record ID for matching against objects in the collection</param>
    ''' <param name="SafeguardID">Safeguard ID for matching against objects in the collection</param>
    ''' <returns>Reference to the found object, or nothing</returns>
    Public Overloads Function FindByID(ByVal StudyRecordID As Guid, ByVal SafeguardID As Guid) As StudyRecordSafeguard

        Dim StudyRecordSafeguard As StudyRecordSafeguard

        For Each StudyRecordSafeguard In Me
            ' Only the first matching link is returned if a pair is linked more than once.
            If StudyRecordSafeguard.StudyRecordID = StudyRecordID And StudyRecordSafeguard.SafeguardID = SafeguardID Then
                Return StudyRecordSafeguard
            End If
        Next StudyRecordSafeguard

        Return Nothing

    End Function

    Public Enum Mode
        ByStudyRecord
        BySafeguard
    End Enum

    ''' <summary>
    ''' Removes from the collection all STS relating to a given safeguard or study record
    '''  </summary>
    ''' <param name="DeleteMode">whether to delete based on StudyRecord or Safeguard ID</param>
    ''' <param name="ID">ID to base deletion on</param>
    ''' <remarks></remarks>
    Public Sub Delete(ByVal DeleteMode As Mode, ByVal ID As Guid)

        Dim Index As Integer

        ' The loop walks backwards so that RemoveAt does not shift items that have not been
        ' checked yet. Each removal also triggers a renumber.
        For Index = (Me.Count - 1) To 0 Step -1
            If DeleteMode = Mode.BySafeguard Then
                If Me(Index).SafeguardID = ID Then
                    Me.RemoveAt(Index)
                End If
            Else
                If Me(Index).StudyRecordID = ID Then
                    Me.RemoveAt(Index)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Creates a new collection containing a subset of the safeguards to STS links relating to a given safeguard or study record
    ''' </summary>
    ''' <param name="Mode">Determines whether ID is safeguard or study record</param>
    ''' <param name="ID">Safeguard or StudyRecord ID for matching against objects in the collection</param>
    ''' <returns>Reference to the created subset collection</returns>
    Public Function GetSubset(ByVal Mode As Mode, ByVal ID As Guid) As StudyRecordSafeguards

        ' The subset holds the same link objects, not copies, so changing an item's Number through
        ' the subset changes it in this collection. UpdateNumbers depends on this. Items keep this
        ' collection's order.
        Dim subset As New StudyRecordSafeguards
        Dim safeguardSts As StudyRecordSafeguard

        For Each safeguardSts In Me
            If Mode = StudyRecordSafeguards.Mode.BySafeguard Then
                If safeguardSts.SafeguardID = ID Then
                    subset.Add(safeguardSts)
                End If
            Else
                If safeguardSts.StudyRecordID = ID Then
                    subset.Add(safeguardSts)
                End If
            End If
        Next

        Return subset

    End Function

    ''' <summary>
    ''' Creates a summary collection of IDs from safeguards or STS associated with a given safeguard or study record
    ''' </summary>
    ''' <param name="Mode">Determines whether ID is safeguard or study record</param>
    ''' <param name="ID">Safeguard or StudyRecord ID for matching against objects in the collection</param>
    ''' <returns>Reference to the created subset collection</returns>
    ''' <remarks></remarks>
    Public Function GetSubsetIDs(ByVal Mode As Mode, ByVal ID As Guid) As GuidExs

        Dim subset As New GuidExs
        Dim safeguardSts As StudyRecordSafeguard

        ' The IDs returned are from the other side of the link: safeguard IDs for a study record,
        ' and study record IDs for a safeguard.
        If Mode = StudyRecordSafeguards.Mode.ByStudyRecord Then

            For Each safeguardSts In Me
                If safeguardSts.StudyRecordID = ID Then
                    subset.Add(safeguardSts.SafeguardID)
                End If
            Next

        Else

            For Each safeguardSts In Me
                If safeguardSts.SafeguardID = ID Then
                    subset.Add(safeguardSts.StudyRecordID)
                End If
            Next

        End If

        Return subset

    End Function

    ''' <summary>
    ''' Updates the collection to match a supplied list of GuidEx objects with references to safeguards or study records
    ''' </summary>
    ''' <param name="StudyRecordID">ID of STS whose safeguard descriptions are to be updated</param>
    ''' <param name="IDs">Collection of GuidEx objects with references to safeguards or study records</param>
    ''' <remarks></remarks>
    Public Sub Update(ByVal StudyRecordID As Guid, ByVal IDs As GuidExs)
        ' Only links of the given study record are touched. An empty IDs list removes all of them,
        ' and IDs already linked are not added a second time.
        Dim index As Long
        Dim safeguardSTS As StudyRecordSafeguard
        Dim id As GuidEx

        'Delete any safeguard STSs we don't have in the list
        For index = (Me.Count - 1) To 0 Step -1
            safeguardSTS = Me(index)
            If safeguardSTS.StudyRecordID = StudyRecordID Then
                'This is the STS for which we are updating safeguards, and we want to check
                'if we have this safeguard ID in the list that we have been given
                If IDs.FindByID(safeguardSTS.SafeguardID) Is Nothing Then
                    ' The first pass runs backwards so that RemoveAt does not skip items. It must
                    ' finish before the add pass so that FindByID only sees surviving links.
                    Me.RemoveAt(index)
                End If
            End If
        Next

        'Add any safeguard STSs we are missing
        For Each id In IDs
            If Me.FindByID(StudyRecordID, id.ID) Is Nothing Then
                safeguardSTS = New StudyRecordSafeguard(StudyRecordID, id.ID)
                Add(safeguardSTS)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Names appear in collection order, and Separator goes between names but not after the last
    ''' one, which is found by reference. An empty subset gives "". Every linked safeguard must
    ''' exist in ParentHazop.Safeguards.
    ''' </summary>
    Public Function GetAsReportText(StudyRecordID As Guid, Separator As String, displayNumbers As Boolean) As String
            'this function returns a string containing all the associated safeguard names and numbers separated by the separator
            Dim lStudyRecordSafeguards As StudyRecordSafeguards = GetSubset(StudyRecordSafeguards.Mode.ByStudyRecord, StudyRecordID)
            Dim result As String = ""
            For Each lstudyRecordSafeguard As StudyRecordSafeguard In lStudyRecordSafeguards
                If displayNumbers Then
                    result = result & lstudyRecordSafeguard.Number.ToString & ". "
            End If
            result = result & ParentHazop.Safeguards.FindByID(lstudyRecordSafeguard.SafeguardID).Name
            If lstudyRecordSafeguard IsNot lStudyRecordSafeguards.Item(lStudyRecordSafeguards.Count - 1) Then result = result & Separator
        Next

            GetAsReportText = result

        End Function
#Region " Report Methods "

    ''' <summary>
    ''' Creates database fields for the report database
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As List(Of Reports.Column)

        Dim name As String
        Dim type As Reports.ReportColumnType
        Dim visible As Boolean

        ' The list is cleared first so that repeated calls do not append duplicate columns.
        MyBase.ReportColumns.Clear()

        'ID
        name = "ID"
        visible = True
        type = Reports.ReportColumnType.Guid

        ' Column order must match the FieldIndex cases in SetDatabaseValue: 0 ID, 1 StudyRecordID,
        ' 2 SafeguardID, 3 Number.
        MyBase.ReportColumns.Add(New Reports.Column(name, translation.Translate(name), type, visible))


        'Study Record ID
        name = "StudyRecordID"
        visible = True
        type = Reports.ReportColumnType.Guid
        MyBase.ReportColumns.Add(New Reports.Column(name, translation.Translate("Study Record"), type, visible, "Study Records", "ID"))


        'Safeguard ID
        name = "SafeguardID"
        visible = True
        type = Reports.ReportColumnType.Guid
        MyBase.ReportColumns.Add(New Reports.Column(name, translation.Translate("Safeguard"), type, visible, "Safeguards", "ID"))

        'Number
        name = "Number"
        visible = False
        type = Reports.ReportColumnType.Int
        MyBase.ReportColumns.Add(New Reports.Column(name, translation.Translate(name), type, visible))

        Return MyBase.ReportColumns

    End Function

    ''' <summary>
    ''' Not used
    ''' </summary>
    ''' <param name="Columns">not used</param>       
    ''' <remarks></remarks>
    Public Overrides Sub CreateImportColumns(ByVal Columns As List(Of Import.ApplicationColumn))

    End Sub

    ''' <summary>
    ''' Returns a particular value from this object as a string based on the rowindex,fieldindex and setupcustomfields
    ''' </summary>
    ''' <param name="RowIndex">Index of the row to return</param>
    ''' <param name="FieldIndex">Index of the field to return</param>   
    ''' <param name="IncludeInvisibleFields">Indicates whether to include non-visible fields  </param> 
    ''' <returns>Object containing exported value</returns>   
    ''' <remarks></remarks>
    Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Data.Hazop, ByVal SetupCustomFields As Data.SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object

        ' A FieldIndex outside 0 to 3 returns an empty string.
        Dim value As Object = ""
        Select Case FieldIndex

            Case 0
                'ID
                value = "{" & Me.Item(RowIndex).ID.ToString & "}"

            Case 1
                'Study Record ID
                value = "{" & Me.Item(RowIndex).StudyRecordID.ToString & "}"

            Case 2
                'Safeguard ID
                value = "{" & Me.Item(RowIndex).SafeguardID.ToString & "}"

            Case 3
                'Number
                value = Me.Item(RowIndex).Number

        End Select

        Return value

    End Function


    ''' <summary>
    ''' Update all the numbers to link with the display order in the grid
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateNumbers(ByVal StudyRecordID As Guid)

        ' In Deviation mode, numbers run on across all study records of the same deviation within
        ' the node. If record A has two safeguards and record B has three, A gets 1 and 2 and B
        ' gets 3, 4 and 5. Otherwise each record restarts at 1. The study record for StudyRecordID
        ' must exist in ParentHazop.StudyRecords.
        If ParentHazop.Setup.SetupStudyGrid.SafeguardNumberingMode = SetupStudyGrid.NumberingModeOptions.Deviation Then

            Dim lStudyRecord As StudyRecord = ParentHazop.StudyRecords.FindByID(StudyRecordID)
            Dim lSelectedStudyRecord As StudyRecord = lStudyRecord

            Dim lStudyRecords As StudyRecords
            ' The deviation is identified either by parameter and guide word or by DeviationID,
            ' matching the setup.
            If ParentHazop.Setup.SetupDeviations.UseParameterGuideWords Then
                lStudyRecords = ParentHazop.StudyRecords.GetSubset(Guid.Empty, lSelectedStudyRecord.NodeID, lSelectedStudyRecord.ParameterID, lSelectedStudyRecord.GuideWordID, StudyRecords.SubsetMode.Normal, Nothing)
            Else
                lStudyRecords = ParentHazop.StudyRecords.GetSubset(Guid.Empty, lSelectedStudyRecord.NodeID, lSelectedStudyRecord.DeviationID, StudyRecords.SubsetMode.Normal, Nothing)
            End If

            Dim lstudyRecordSts As New StudyRecordSafeguards
            For Each lStudyRecordItem As StudyRecord In lStudyRecords
                ' The order is study records in subset order, then links in this collection's
                ' order. Setting Number on these shared objects updates this collection.
                For Each lSts As StudyRecordSafeguard In Me.GetSubset(Mode.ByStudyRecord, lStudyRecordItem.ID)
                    lstudyRecordSts.Add(lSts)
                Next
            Next

            Dim lSectionStudyRecordIndex As Integer = 1
            For Each lSts As StudyRecordSafeguard In lstudyRecordSts
                lSts.Number = lSectionStudyRecordIndex
                lSectionStudyRecordIndex += 1
            Next

        Else

            Dim lSectionStudyRecordIndex As Integer = 1
            For Each lstudyRecordSts As StudyRecordSafeguard In Me.GetSubset(Mode.ByStudyRecord, StudyRecordID)
                lstudyRecordSts.Number = lSectionStudyRecordIndex
                lSectionStudyRecordIndex += 1
            Next
        End If


    End Sub

    ''' <summary>
    ''' Update all the numbers for all the safeguard sts links for each study record
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateNumbers()

        'loop through every study record and update the numbers
        For Each sr As StudyRecord In ParentHazop.StudyRecords
            ' In Deviation mode each record renumbers its whole deviation, so a deviation is
            ' recomputed once per record, with the same result each time.
            UpdateNumbers(sr.ID)
        Next

    End Sub

    Public Function GetNumber(StudyRecord As StudyRecord, safeguardID As Guid) As Object
        ' -1 is returned both for a missing study record and for a safeguard that is not linked to
        ' it.
        If StudyRecord Is Nothing Then Return -1
        For Each sts As StudyRecordSafeguard In Me
            If sts.StudyRecordID = StudyRecord.ID And sts.SafeguardID = safeguardID Then
                Return sts.Number
            End If
        Next
        Return -1
    End Function


#End Region

End Class
End Namespace
