' Shows the Hazop study's library files as a checkable tree. A root node holds the standard
' libraries found in the application's library folder, plus a child node that lists external
' libraries the user has added. LoadData rebuilds the tree from the study's saved library list and
' ticks the saved entries marked as selected. SaveData writes every library node back to the
' study. Ticking nodes rebuilds m_libraries from the ticked nodes and raises SelectionChanged with
' that list, while the Browse and Remove links add or drop external libraries.
Imports Calbezo.Hazop.Data

Public Class ControlLibraryTree
    Inherits ControlTreeviewBase

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)

        AddHandler tvwTree.AfterCheck, AddressOf tvwTree_AfterCheck
        AddHandler tvwTree.AfterSelect, AddressOf tvwTree_AfterSelect
        AddHandler lnkBrowse.Click, AddressOf lnkBrowse_Click
        AddHandler lnkRemove.Click, AddressOf lnkRemove_Click

    End Sub

    ''' <summary>
    ''' Holds only the currently ticked libraries. It is cleared and refilled from the tree after
    ''' each tick change and after each removal.
    ''' </summary>
    Private m_libraries As New Data.Libraries
    ''' <summary>
    ''' Parent node for external libraries, created in LoadData and reused by the Browse link to
    ''' place new nodes.
    ''' </summary>
    Private nBrowseRoot As TreeNode
    ''' <summary>
    ''' True while LoadData runs, so the AfterCheck events caused by ticking saved libraries do not
    ''' mark the study as modified.
    ''' </summary>
    Private bInhibitTreeEvent As Boolean = False

    Public Event SelectionChanged(ByVal sender As Object, ByVal e As LibraryTreeEventArgs)

    Public ReadOnly Property Libraries() As Data.Libraries
        Get
            Return m_libraries
        End Get
    End Property

    Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop)
        Try

            bInhibitTreeEvent = True
            Dim mod_fileSystem As Microsoft.VisualBasic.MyServices.FileSystemProxy = My.Computer.FileSystem

            Initialise(HazopData, tvwTree)

            tvwTree.Nodes.Clear()
            m_libraries.Clear()

            ' add standard libs
            Dim nStdRoot As TreeNode = CreateNode(tvwTree, Nothing, Nothing, Translation.TranslateText("Libraries"), NodeItem.NodeType.LibraryRoot, -1, True)
            ' Only the top level of the library folder is searched, so library files in subfolders
            ' never appear.
            For Each sLib As String In mod_fileSystem.GetFiles(AppUtilities.GetLibrariesPath(), FileIO.SearchOption.SearchTopLevelOnly, New String("*.haz-libx"))
                CreateNode(tvwTree, nStdRoot, New Data.Library(True, AppUtilities.GetFileNameWithoutExtension(sLib), sLib), AppUtilities.GetFileNameWithoutExtension(sLib), NodeItem.NodeType.LibraryStandard, -1, True)
            Next

            ' add browse addition
            nBrowseRoot = CreateNode(tvwTree, nStdRoot, Nothing, Translation.TranslateText("External Libraries") & "...", NodeItem.NodeType.LibraryBrowse, -1, True)

            nStdRoot.Expand()

            ' add saved browse ones
            For Each [lib] As Library In Me.HazopData.Libraries
                ' Standard entries in the saved list are not recreated here. They are only matched
                ' against the files found on disk by the next loop, so a saved standard library
                ' whose file is gone does not appear.
                If Not [lib].Standard Then CreateNode(tvwTree, nBrowseRoot, New Data.Library(False, AppUtilities.GetFileNameWithoutExtension([lib].Path), [lib].Path), AppUtilities.GetFileNameWithoutExtension([lib].Path), NodeItem.NodeType.LibraryBrowseAdded, -1, True)
            Next

            ' check the ones checked
            For Each [lib] As Library In Me.HazopData.Libraries
                ' Each saved library is checked against every node below the first root node. A
                ' match is ticked, which fires AfterCheck while bInhibitTreeEvent is still True.
                TraverseNode(TraverseDirection.Down, tvwTree.Nodes(0), AddressOf CheckExistingLibrary, [lib])
            Next

            nBrowseRoot.Expand()

            AdjustRemoveButtonEnabledState()

            ' Raised here as well so listeners get the list even when nothing was ticked and no
            ' AfterCheck ran.
            RaiseEvent SelectionChanged(Me, New LibraryTreeEventArgs(m_libraries))
            mod_fileSystem = Nothing
        Finally
            ' Cleared in Finally so a failed folder read cannot leave later user ticks unable to
            ' set Modified.
            bInhibitTreeEvent = False
        End Try
    End Sub

    Public Overrides Function SaveData() As Boolean
        ' Every library node is copied back, ticked or not. The Selected flag set by
        ' CheckLibraries is what LoadData later uses to decide which nodes to tick.
        HazopData.Libraries.DeleteAll(False)

        TraverseNode(TraverseDirection.Down, tvwTree.Nodes(0), AddressOf CopyLibraries, HazopData.Libraries)

        Return False
    End Function

    Private Sub tvwTree_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        Try
            ' Nested AfterCheck events raised while the root's tick is pushed down find the tree
            ' disabled and return at once.
            If Not tvwTree.Enabled = True Then Exit Sub

            m_libraries.DeleteAll(True)

            Dim Item As NodeItem = CType(e.Node.Tag, NodeItem)

            ' Ticking the root sets every node to the root's state. The tree is disabled meanwhile
            ' so the list is rebuilt once, below, instead of once per node.
            If Item.NodeKind = NodeItem.NodeType.LibraryRoot Then
                Try
                    tvwTree.Enabled = False
                    TraverseNode(TraverseDirection.Down, tvwTree.Nodes(0), AddressOf CheckSubNodes, e.Node.Checked)
                Finally
                    tvwTree.Enabled = True
                End Try
            End If

            ' Rebuilds m_libraries from all ticked library nodes after the list has been emptied
            ' above.
            TraverseNode(TraverseDirection.Down, tvwTree.Nodes(0), AddressOf CheckLibraries, Nothing)

            ' Ticks made by LoadData leave the study unmodified, while user ticks mark it
            ' modified.
            If Not bInhibitTreeEvent Then
                HazopData.Modified = True
            End If

            RaiseEvent SelectionChanged(Me, New LibraryTreeEventArgs(m_libraries))
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub tvwTree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        Try
            AdjustRemoveButtonEnabledState()

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Function CheckLibraries(ByVal treeNode As TreeNode, ByVal Data As Object) As Boolean

        Dim Item As NodeItem = CType(treeNode.Tag, NodeItem)

        ' Root and browse nodes carry no library object, so only library nodes are read.
        If Item.NodeKind = NodeItem.NodeType.LibraryStandard Or _
            Item.NodeKind = NodeItem.NodeType.LibraryBrowseAdded Then
            Dim [lib] As Library = CType(Item.ObjectData, Data.Library)
            ' Selected follows the tick for every library node, including unticked ones, so the
            ' copies made by SaveData keep the right state.
            [lib].Selected = treeNode.Checked

            If treeNode.Checked Then m_libraries.Add([lib])
        End If

        Return False
    End Function

    Private Function CheckSubNodes(ByVal treeNode As TreeNode, ByVal Data As Object) As Boolean
        treeNode.Checked = CBool(Data)
        Return False
    End Function

    Private Function CopyLibraries(ByVal treeNode As TreeNode, ByVal Data As Object) As Boolean

        Dim Item As NodeItem = CType(treeNode.Tag, NodeItem)
        Dim CurrentLibs As Libraries = CType(Data, Libraries)

        If Item.NodeKind = NodeItem.NodeType.LibraryStandard Or _
            Item.NodeKind = NodeItem.NodeType.LibraryBrowseAdded Then
            Dim [lib] As New Data.Library
            [lib].Copy(CType(Item.ObjectData, Data.Library))

            CurrentLibs.Add([lib])
        End If

        Return False
    End Function

    Private Function CheckExistingLibrary(ByVal treeNode As TreeNode, ByVal Data As Object) As Boolean

        Dim Item As NodeItem = CType(treeNode.Tag, NodeItem)
        If Item.NodeKind = NodeItem.NodeType.LibraryStandard Or _
            Item.NodeKind = NodeItem.NodeType.LibraryBrowseAdded Then

            Dim objLib As Library = CType(Item.ObjectData, Data.Library)
            Dim LibCompare As Library = CType(Data, Data.Library)

            ' Paths are compared without regard to case, so a saved "C:\Libs\A.haz-libx" ticks a
            ' node whose path is "c:\libs\a.haz-libx". Only saved entries marked Selected tick a
            ' node.
            If LibCompare.Selected = True And ( _
                LibCompare.Path.ToLower = objLib.Path.ToLower) Then
                treeNode.Checked = True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' The search result is kept in this field, because the callback's return value goes to the
    ''' traversal. It must be reset to False before each search.
    ''' </summary>
    Private bLibraryFound As Boolean
    Private Function LibraryFound(ByVal treeNode As TreeNode, ByVal Data As Object) As Boolean

        Dim Item As NodeItem = CType(treeNode.Tag, NodeItem)
        If Item.NodeKind = NodeItem.NodeType.LibraryStandard Or _
            Item.NodeKind = NodeItem.NodeType.LibraryBrowseAdded Then

            Dim objLib As Library = CType(Item.ObjectData, Data.Library)
            If (objLib.Path.ToLower = CType(Data, String).ToLower) Then
                bLibraryFound = True
            End If
        End If

        Return False
    End Function

    Private Sub lnkBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim dlgOpenFile As OpenFileDialog = New OpenFileDialog
            dlgOpenFile.Title = Translation.TranslateText("Open Library")
            dlgOpenFile.Filter = "Hazop Library Files (*.haz-libx)|*.haz-libx|All Files (*.*)|*.*"
            dlgOpenFile.DefaultExt = "haz-libx"
            dlgOpenFile.CheckFileExists = True
            dlgOpenFile.InitialDirectory = Project.LastLibraryDirectory
            If dlgOpenFile.ShowDialog() = Windows.Forms.DialogResult.OK Then

                bLibraryFound = False
                Dim sFullPath As String = dlgOpenFile.FileName
                ' The search covers standard and external nodes alike. A file from the standard
                ' folder chosen again through Browse is therefore reported as already listed.
                TraverseNode(TraverseDirection.Down, tvwTree.Nodes(0), AddressOf LibraryFound, sFullPath)

                If bLibraryFound Then
                    AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("The library is already in the list."))
                Else
                    Dim mod_fileSystem As Microsoft.VisualBasic.MyServices.FileSystemProxy = My.Computer.FileSystem

                    CreateNode(tvwTree, nBrowseRoot, New Data.Library(False, AppUtilities.GetFileNameWithoutExtension(sFullPath), sFullPath), AppUtilities.GetFileNameWithoutExtension(sFullPath), NodeItem.NodeType.LibraryBrowseAdded, -1, True)
                    ' Adding a library changes the study's saved list even though the new node
                    ' does not alter the ticked set here.
                    HazopData.Modified = True
                    nBrowseRoot.Expand()

                End If
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    Private Sub lnkRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' removing from the list
            tvwTree.SelectedNode.Remove()
            ' When the removal leaves no node selected, the Remove link state is refreshed here
            ' directly.
            If tvwTree.SelectedNode Is Nothing Then AdjustRemoveButtonEnabledState()
            ' The list is rebuilt from the ticked nodes left, so a removed library is no longer used.
            m_libraries.DeleteAll(True)
            TraverseNode(TraverseDirection.Down, tvwTree.Nodes(0), AddressOf CheckLibraries, Nothing)
            RaiseEvent SelectionChanged(Me, New LibraryTreeEventArgs(m_libraries))
            HazopData.Modified = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub AdjustRemoveButtonEnabledState()
        Dim bEnable As Boolean = False
        If tvwTree.SelectedNode IsNot Nothing Then
            Dim Item As NodeItem = CType(tvwTree.SelectedNode.Tag, NodeItem)
            ' Only external libraries added under the browse node can be removed. Standard
            ' libraries and the root nodes keep the link disabled.
            If Item.NodeKind = NodeItem.NodeType.LibraryBrowseAdded Then bEnable = True
        End If
        lnkRemove.Enabled = bEnable
    End Sub


End Class
