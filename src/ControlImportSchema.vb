''' <summary>
''' Shows a data source's schema as a tree of tables, each with its columns as child nodes.
''' LoadData, also run by the double-click handler, raises UpdateSourceData so the host can supply
''' the source or cancel. It then asks that source for its schema and rebuilds the tree from the
''' returned tables. Messages from the source are passed on through this control's own Message
''' event, but only while the schema is being read.
''' </summary>
Public Class ControlImportSchema

    Public Event UpdateSourceData(ByVal sender As Object, ByVal e As UpdateSourceDataEventArgs)
    Public Event Message(ByVal sender As Object, ByVal e As MessageEventArgs)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Reporting.Service.SetControlsLanguage(Me.Controls, True)

    End Sub

    ''' <summary>
    ''' Any exception from loading is shown in a dialog instead of reaching the caller.
    ''' </summary>
    Private Sub ControlImportEventDoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Call LoadData()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    Public Sub LoadData()

        Dim eUpdateSourceData As New UpdateSourceDataEventArgs(False)
        RaiseEvent UpdateSourceData(Me, eUpdateSourceData)

        ' A handler that sets Cancel stops the load before SourceData is used, so the current tree
        ' stays as it is.
        If eUpdateSourceData.Cancel Then Exit Sub

        With eUpdateSourceData.SourceData
            ' The forwarding handler is removed in the Finally block, so running LoadData again
            ' does not stack duplicate handlers on a reused source.
            AddHandler .Message, AddressOf SourceDataMessage

            Try
                ' The tree is rebuilt only when GetSchema returns True; otherwise the previous
                ' nodes remain.
                If .GetSchema() Then
                    Call LoadTables(.Tables)
                End If

                ' The Clear message is sent whether or not the schema loaded, but it is skipped if
                ' GetSchema throws.
                RaiseEvent Message(Me, New MessageEventArgs(MessageEventArgs.MessageMode.Clear, "", 0))

            Finally
                RemoveHandler .Message, AddressOf SourceDataMessage
            End Try
        End With

    End Sub

    Private Sub SourceDataMessage(ByVal sender As Object, ByVal e As MessageEventArgs)
        RaiseEvent Message(Me, e)
    End Sub

    Private Sub LoadTables(ByVal list As List(Of Import.SourceTable))

        Try
            With Me.tvwSchema
                ' EndUpdate sits in the Finally block, so repainting resumes even if building the
                ' nodes fails partway.
                .BeginUpdate()
                .Nodes.Clear()

                For Each sourceTab As Import.SourceTable In list
                    'Add table 
                    Dim nodeTable As New TreeNode(sourceTab.Name)
                    nodeTable.ImageIndex = 0
                    nodeTable.SelectedImageIndex = 0
                    Me.tvwSchema.Nodes.Add(nodeTable)

                    'Add Columns
                    For Each sourceColumn As Import.SourceColumn In sourceTab.Columns
                        Dim nodeColumn As New TreeNode(sourceColumn.Name)

                        ' Icon index follows the column type: Int 5, DateTime 6, Bool 7, Float 8,
                        ' any other type 2. Tables always use 0.
                        If sourceColumn.Type = Import.Column.ImportColumnType.Int Then
                            nodeColumn.ImageIndex = 5
                            nodeColumn.SelectedImageIndex = 5

                        ElseIf sourceColumn.Type = Import.Column.ImportColumnType.DateTime Then
                            nodeColumn.ImageIndex = 6
                            nodeColumn.SelectedImageIndex = 6

                        ElseIf sourceColumn.Type = Import.Column.ImportColumnType.Bool Then
                            nodeColumn.ImageIndex = 7
                            nodeColumn.SelectedImageIndex = 7

                        ElseIf sourceColumn.Type = Import.Column.ImportColumnType.Float Then
                            nodeColumn.ImageIndex = 8
                            nodeColumn.SelectedImageIndex = 8

                        Else
                            nodeColumn.ImageIndex = 2
                            nodeColumn.SelectedImageIndex = 2
                        End If

                        nodeTable.Nodes.Add(nodeColumn)
                    Next

                Next
            End With
        Finally
            Me.tvwSchema.EndUpdate()
        End Try

    End Sub

End Class
