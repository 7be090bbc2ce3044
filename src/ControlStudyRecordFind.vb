' Lets the user search a hazop's study records with up to four chained criterion bars and lists
' the matches in a list view whose columns follow the study's setup. LoadData must run first: it
' hands the data to every bar, stores it, and lays out the columns. Each bar's And toggle shows or
' hides the next bar. Find, wired only to the first bar, validates and collects the visible bars'
' criteria, calls StudyRecordExFind.Copy and fills rows in the same column order LoadData built.
' Selecting a row raises Selected with the record's Guid.
Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting

Public Class ControlStudyRecordFind

#Region "Var"

    ''' <summary>
    ''' Raised only when a row becomes selected, never on deselection; the argument carries the Guid
    ''' stored in that row's Tag.
    ''' </summary>
    Public Event Selected(ByVal sender As Object, ByVal e As StudyRecordFindEventArgs)

    ''' <summary>
    ''' Assigned by LoadData and read by Find for both the search and the row layout, so LoadData
    ''' has to run before a search.
    ''' </summary>
    Private _Hazop As Data.Hazop

#End Region
#Region "Constructors"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent because the child controls must already exist to be
        ' translated.
        Service.SetControlsLanguage(Me.Controls, True)

        ' Add any initialization after the InitializeComponent() call.
        AddHandler ctlFindBar1.SelectAnd, AddressOf SelectAnd
        AddHandler ctlFindBar2.SelectAnd, AddressOf SelectAnd
        AddHandler ctlFindBar3.SelectAnd, AddressOf SelectAnd
        AddHandler ctlFindBar4.SelectAnd, AddressOf SelectAnd
        AddHandler ctlFindBar1.Find, AddressOf Find
        AddHandler lvwFind.ItemSelectionChanged, AddressOf lvwFind_ItemSelectionChanged

    End Sub

#End Region
#Region "LoadData"

    ''' <summary>
    ''' Columns are removed and appended on every call, so a second call would append the optional
    ''' columns again.
    ''' </summary>
    Public Sub LoadData(ByVal HazopData As Data.Hazop)
        Me.ctlFindBar1.LoadData(HazopData)
        Me.ctlFindBar2.LoadData(HazopData)
        Me.ctlFindBar3.LoadData(HazopData)
        Me.ctlFindBar4.LoadData(HazopData)


        Me._Hazop = HazopData

        ' Keeps either the Parameter and GuideWord columns or the Deviation column, matching the
        ' branch Find uses when it adds subitems.
        If Me._Hazop.Setup.SetupDeviations.UseParameterGuideWords Then
            Me.lvwFind.Columns.Remove(Me.colDeviation)
        Else
            Me.lvwFind.Columns.Remove(Me.colGuideWord)
            Me.lvwFind.Columns.Remove(Me.colParameter)
        End If

        ' Optional columns are appended in a fixed order, and Find must add subitems in exactly
        ' this order under the same conditions, or values land under the wrong headers. For
        ' example, with only Severity and Causes enabled, Find adds Session, Node, the deviation
        ' subitem(s), then Severity, then Causes.
        If StudyRecord.ShowSeverity(HazopData) Then
            Me.lvwFind.Columns.Add(Translation.TranslateText("Severity"), 120)
        End If
        If StudyRecord.ShowLikelihood(HazopData) Then
            Me.lvwFind.Columns.Add(Translation.TranslateText("Likelihood"), 120)
        End If
        If StudyRecord.ShowComments(HazopData) Then
            Me.lvwFind.Columns.Add(Translation.TranslateText("Comments"), 120)
        End If
        If StudyRecord.ShowSafetyRanking(HazopData) Then
            Me.lvwFind.Columns.Add(Translation.TranslateText("Safety Ranking"), 120)
        End If
        If StudyRecord.ShowCostRanking(HazopData) Then
            Me.lvwFind.Columns.Add(Translation.TranslateText("Cost Ranking"), 120)
        End If
        With HazopData.Setup.SetupStudyGrid
            If .DeviationDetails.Visible Then
                Me.lvwFind.Columns.Add(Translation.TranslateText("Deviation Details"), 120)
            End If
            If .Causes.Visible Then
                Me.lvwFind.Columns.Add(Translation.TranslateText("Causes"), 120)
            End If
            If .Consequences.Visible Then
                Me.lvwFind.Columns.Add(Translation.TranslateText("Consequences"), 120)
            End If
            If .Safeguards.Visible Then
                Me.lvwFind.Columns.Add(Translation.TranslateText("Safeguards"), 120)
            End If
            If .Actions.Visible Then
                Me.lvwFind.Columns.Add(Translation.TranslateText("Actions"), 120)
            End If
        End With

    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Forms a chain in which bar 1 reveals bar 2, bar 2 reveals bar 3 and bar 3 reveals bar 4.
    ''' Unchecking also clears the next bar's And state so it does not keep one while hidden. Bar 4
    ''' has no successor, so its toggle changes nothing here.
    ''' </summary>
    Private Sub SelectAnd(ByVal sender As Object, ByVal e As SelectAndEventArgs)
        Try
            If sender Is ctlFindBar1 Then
                Me.ctlFindBar2.Visible = e.Checked
                If Not e.Checked Then
                    Me.ctlFindBar2.AndButtonChecked = False
                End If
            ElseIf sender Is ctlFindBar2 Then
                Me.ctlFindBar3.Visible = e.Checked
                If Not e.Checked Then
                    Me.ctlFindBar3.AndButtonChecked = False
                End If
            ElseIf sender Is ctlFindBar3 Then
                Me.ctlFindBar4.Visible = e.Checked
                If Not e.Checked Then
                    Me.ctlFindBar4.AndButtonChecked = False
                End If
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Only visible bars contribute criteria, in bar order. With bars 1 and 2 showing, for example,
    ''' the list holds two StudyRecordFind entries.
    ''' </summary>
    Private Sub Find(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' If any visible bar fails validation, nothing is searched and the previous results
            ' stay in the list.
            If CheckValues() Then

                ' The inner Finally restores the cursor even if the search throws; the outer Catch
                ' then reports the exception.
                Try
                    Me.Cursor = Cursors.WaitCursor
                    Dim StudyRecordFind As New List(Of StudyRecordFind)
                    If ctlFindBar1.Visible Then
                        StudyRecordFind.Add(New StudyRecordFind(ctlFindBar1.FindMode.Mode, ctlFindBar1.FindValue))
                    End If
                    If ctlFindBar2.Visible Then
                        StudyRecordFind.Add(New StudyRecordFind(ctlFindBar2.FindMode.Mode, ctlFindBar2.FindValue))
                    End If
                    If ctlFindBar3.Visible Then
                        StudyRecordFind.Add(New StudyRecordFind(ctlFindBar3.FindMode.Mode, ctlFindBar3.FindValue))
                    End If
                    If ctlFindBar4.Visible Then
                        StudyRecordFind.Add(New StudyRecordFind(ctlFindBar4.FindMode.Mode, ctlFindBar4.FindValue))
                    End If
                    ' Receives the whole hazop, all of its study records and the criteria list,
                    ' and returns one result per matching record.
                    Dim StudyRecordExFinds As List(Of StudyRecordExFind) = StudyRecordExFind.Copy(Me._Hazop, Me._Hazop.StudyRecords, StudyRecordFind)

                    ' Clears the old rows only after the search returns, so a search that throws
                    ' leaves the previous results in place.
                    Me.lvwFind.Items.Clear()
                    For Each FindResult As StudyRecordExFind In StudyRecordExFinds
                        With FindResult
                            Dim Item As ListViewItem = New ListViewItem(.Session)
                            Item.SubItems.Add(.Node)


                            If Me._Hazop.Setup.SetupDeviations.UseParameterGuideWords Then
                                Item.SubItems.Add(.Parameter)
                                Item.SubItems.Add(.GuideWord)
                            Else
                                Item.SubItems.Add(.Deviation)
                            End If
                            ' Each condition mirrors the one LoadData used to add the column, so
                            ' every row has as many subitems as there are headers.
                            If StudyRecord.ShowSeverity(Me._Hazop) Then
                                Item.SubItems.Add(AppUtilities.NullToEmpty(CStr(.Severity)))
                            End If
                            If StudyRecord.ShowLikelihood(Me._Hazop) Then
                                Item.SubItems.Add(AppUtilities.NullToEmpty(CStr(.Likelihood)))
                            End If
                            If StudyRecord.ShowComments(Me._Hazop) Then
                                Item.SubItems.Add(AppUtilities.NullToEmpty(CStr(.Comments)))
                            End If
                            If StudyRecord.ShowSafetyRanking(Me._Hazop) Then
                                Item.SubItems.Add(AppUtilities.NullToEmpty(CStr(.SafetyRanking)))
                            End If
                            If StudyRecord.ShowCostRanking(Me._Hazop) Then
                                Item.SubItems.Add(AppUtilities.NullToEmpty(CStr(.CostRanking)))
                            End If
                            If Me._Hazop.Setup.SetupStudyGrid.DeviationDetails.Visible Then
                                Item.SubItems.Add(AppUtilities.NullToEmpty(.DeviationDetails))
                            End If
                            If Me._Hazop.Setup.SetupStudyGrid.Causes.Visible Then
                                Item.SubItems.Add(AppUtilities.NullToEmpty(.Causes))
                            End If
                            If Me._Hazop.Setup.SetupStudyGrid.Consequences.Visible Then
                                Item.SubItems.Add(AppUtilities.NullToEmpty(.Consequences))
                            End If
                            If Me._Hazop.Setup.SetupStudyGrid.Safeguards.Visible Then
                                Item.SubItems.Add(AppUtilities.NullToEmpty(.Safeguards))
                            End If
                            If Me._Hazop.Setup.SetupStudyGrid.Actions.Visible Then
                                Item.SubItems.Add(AppUtilities.NullToEmpty(.Actions))
                            End If
                            ' The record ID is stored here because lvwFind_ItemSelectionChanged
                            ' casts the Tag back to Guid when raising Selected.
                            Item.Tag = .ID
                            Me.lvwFind.Items.Add(Item)
                        End With
                    Next

                Finally
                    Me.Cursor = Cursors.Default
                End Try

            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lvwFind_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs)
        Try
            ' ItemSelectionChanged also fires for the row losing selection, so only the newly
            ' selected row raises Selected.
            If e.IsSelected Then
                RaiseEvent Selected(Me, New StudyRecordFindEventArgs(CType(e.Item.Tag, Guid)))
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub


    ''' <summary>
    ''' F1 on the control opens its help page. Marking the event handled prevents it from being
    ''' passed on to parent controls.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Try
            Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Study_Search_Tool.htm")
            hevent.Handled = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Every visible bar's CheckValue is called, with no early exit after the first failure, so
    ''' each bar gets validated in a single pass. Hidden bars are ignored.
    ''' </summary>
    Private Function CheckValues() As Boolean
        Dim Result As Boolean = True

        If Me.ctlFindBar1.Visible AndAlso Not Me.ctlFindBar1.CheckValue Then
            Result = False
        End If
        If Me.ctlFindBar2.Visible AndAlso Not Me.ctlFindBar2.CheckValue Then
            Result = False
        End If
        If Me.ctlFindBar3.Visible AndAlso Not Me.ctlFindBar3.CheckValue Then
            Result = False
        End If
        If Me.ctlFindBar4.Visible AndAlso Not Me.ctlFindBar4.CheckValue Then
            Result = False
        End If

        Return Result
    End Function

#End Region


End Class
