' Holds a Hazop setup's roles as a typed list and guards what it contains. The insert hook rejects
' duplicate custom names, custom names that match a builtin mode's name, and a second role of any
' builtin mode. The remove hook refuses roles that session participants still use.
' EnsureBuiltinRoles adds any missing builtin mode, and the chairman and secretary lookups depend
' on it having run, since they need exactly one role of each mode. Report export maps a row and a
' field index to a value, and import builds roles from a single name column.
Imports Calbezo.Hazop.Reports
Imports System.Collections.Generic
Imports Calbezo.Hazop.Import
Imports Calbezo.Reporting

Namespace Data
    Public Class SetupRoles
        Inherits ObjectBaseCollection

        Default Public Property Item(ByVal index As Integer) As Role
            Get
                Return CType(List(index), Role)
            End Get
            Set(ByVal Value As Role)
                List(index) = Value
            End Set
        End Property

        Public Function Add(ByVal value As Role) As Integer
            Return List.Add(value)
        End Function

        Public Overloads Function IndexOf(ByVal value As Role) As Integer
            Return List.IndexOf(value)
        End Function

        Public Sub Insert(ByVal index As Integer, ByVal value As Role)
            List.Insert(index, value)
        End Sub

        Public Sub Remove(ByVal value As Role)
            List.Remove(value)
        End Sub
        ''' <summary>
        ''' The check runs only when the collection has a parent Hazop. Any role referenced by a
        ''' session participant's RoleID makes it throw before MyBase.OnRemove runs. Reasons are
        ''' collected into one string, so more checks can add lines to the same message.
        ''' </summary>
        Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
            Dim roleItem As Role, useCount As Integer, reason As String

            If (ParentHazop IsNot Nothing) Then
                roleItem = value
                reason = ""
                useCount = (From x As SessionParticipantRole In ParentHazop.SessionParticipantRoles
                            Where x.RoleID = roleItem.ID).Count
                If useCount > 0 Then
                    reason &= Translation.TranslateText("Cannot delete role, it is in use by the Session Participants.") & vbCrLf
                End If

                If (reason.Trim <> "") Then
                    Throw New ApplicationException(reason)
                End If
            End If
            MyBase.OnRemove(index, value)
        End Sub
        ''' <summary>
        ''' Custom roles and builtin roles are checked differently: custom roles by name, builtin
        ''' roles by mode.
        ''' </summary>
        Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
            Dim roleItem As Role

            roleItem = value

            If (roleItem.Mode = Role.ModeOptions.Custom) Then
                If (FindByName(roleItem.Name) IsNot Nothing) Then
                    Throw New ApplicationException(Translation.TranslateText("Cannot add role") & " " & roleItem.Name & ". " & Translation.TranslateText("The role already exists."))
                End If

                ' Names are compared in lower case, so a custom role named "chairman" is rejected
                ' if a builtin mode lists "Chairman". SingleOrDefault also throws if two mode
                ' entries share that name.
                If (From listEntry As ListItem In Role.GetModeListItems(New Translation) Where listEntry.Name.ToLower = roleItem.Name.ToLower).SingleOrDefault IsNot Nothing Then
                    Throw New ApplicationException(Translation.TranslateText("Cannot add a custom role") & " " & roleItem.Name & " " & Translation.TranslateText("with the same name as a builtin role."))
                End If
            Else
                ' A builtin mode may appear once. If duplicates already exist, SingleOrDefault
                ' throws InvalidOperationException rather than the ApplicationException.
                If (From existing As Role In Me Where existing.Mode = roleItem.Mode).SingleOrDefault IsNot Nothing Then
                    Throw New ApplicationException(Translation.TranslateText("Cannot add builtin role") & " " & roleItem.Name & ". " & Translation.TranslateText("The builtin role already exists."))
                End If
            End If
            MyBase.OnInsert(index, value)
        End Sub
        ''' <summary>
        ''' Replaces the contents with new Role objects copied from the source. Because Add runs the
        ''' insert checks, a source holding duplicates makes the copy throw partway through.
        ''' </summary>
        Public Sub Copy(ByVal Source As SetupRoles)
            Dim Item As Role, NewItem As Role

            Call DeleteAll(False)

            For Each Item In Source
                NewItem = New Role
                NewItem.Copy(Item)
                Add(NewItem)
            Next
        End Sub
        ''' <summary>
        ''' The role is only built and returned, not added, so the caller must call Add to run the
        ''' insert checks.
        ''' </summary>
        Public Overloads Function Unique() As Role
            Return New Role(MakeUniqueName(Translation.TranslateText("New Role")), Role.ModeOptions.Custom)
        End Function

        Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As List(Of Reports.Column)
            ReportColumns.Clear()
            ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), Reports.ReportColumnType.Guid, True))
            ReportColumns.Add(New Reports.Column("Name", translation.Translate("Name"), Reports.ReportColumnType.Text, False))
            ReportColumns.Add(New Reports.Column("Mode", translation.Translate("Mode"), Reports.ReportColumnType.Text, False))
            Return ReportColumns
        End Function

        Public Overrides Sub CreateImportColumns(ByVal Columns As System.Collections.Generic.List(Of Import.ApplicationColumn))
            Columns.Add(New Import.ApplicationColumn("Name", Import.Column.ImportColumnType.Text, True))
        End Sub
        ''' <summary>
        ''' Field 0 is the ID wrapped in braces, field 1 the display name, field 2 the translated
        ''' name of the mode. Higher fields are custom field values.
        ''' </summary>
        Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Data.Hazop, ByVal SetupCustomFields As Data.SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
            Dim customFieldsIndex As Integer
            Select Case FieldIndex
                Case 0
                    Return "{" & Me(RowIndex).ID.ToString & "}"
                Case 1
                    Return Me(RowIndex).DisplayName
                Case 2
                    Return Role.GetModeListItems(translation).FindByValue(Me(RowIndex).Mode).Name
                Case Else
                    ' If ReportColumns holds just the three columns from
                    ' CreateReportDatabaseColumns, FieldIndex 3 gives custom field index 1 and
                    ' FieldIndex 4 gives 2. CreateReportDatabaseColumns must therefore run before
                    ' this.
                    customFieldsIndex = (FieldIndex - ReportColumns.Count) + 1
                    Return Me(RowIndex).GetCustomFieldValue(customFieldsIndex, SetupCustomFields.GetCustomFields, HazopData, IncludeInvisibleFields)
            End Select
        End Function

        ''' <summary>
        ''' Only a column named "name" is read, in any case. A Nothing value falls back to the name
        ''' of a fresh Role. Other columns are ignored, and the result is always True.
        ''' </summary>
        Protected Overrides Function ImportColumnValues(ByVal Data As ObjectBaseCustom, ByVal ColumnValues As System.Collections.Generic.List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean
            Dim defaultRole As New Role, ColumnValue As Import.ColumnValue, roleItem As Role

            roleItem = Data
            For Each ColumnValue In ColumnValues
                Select Case ColumnValue.ColumnName.ToLower
                    Case "name"
                        If (ColumnValue.Value IsNot Nothing) Then
                            roleItem.Name = ColumnValue.Value.ToString
                        Else
                            roleItem.Name = defaultRole.Name
                        End If
                End Select
            Next
            Return True
        End Function

        ''' <summary>
        ''' The result of ImportColumnValues is ignored. Validation here only rejects a blank or
        ''' whitespace name; Add can still throw for a duplicate name.
        ''' </summary>
        Protected Overrides Function AddImport(ByVal ColumnValues As System.Collections.Generic.List(Of ColumnValue), ByRef StatusText As String) As Boolean
            Dim newRole As New Role

            Call ImportColumnValues(newRole, ColumnValues, StatusText)

            If (String.IsNullOrWhiteSpace(newRole.Name)) Then
                StatusText = Translation.TranslateText("Cannot import a role with a blank name.")
                Return False
            End If

            Add(newRole)
            Return True
        End Function

        ''' <summary>
        ''' Adds each missing builtin mode with an empty name. Modes already present are left alone,
        ''' so repeated calls add nothing new. Each Add passes through OnInsert.
        ''' </summary>
        Friend Sub EnsureBuiltinRoles()
            Dim existing As Role

            existing = (From item As Role In Me Where item.Mode = Role.ModeOptions.Chairman).SingleOrDefault
            If (existing Is Nothing) Then
                Add(New Role("", Role.ModeOptions.Chairman))
            End If

            existing = (From item As Role In Me Where item.Mode = Role.ModeOptions.Secretary).SingleOrDefault
            If (existing Is Nothing) Then
                Add(New Role("", Role.ModeOptions.Secretary))
            End If

            existing = (From item As Role In Me Where item.Mode = Role.ModeOptions.Designer).SingleOrDefault
            If (existing Is Nothing) Then
                Add(New Role("", Role.ModeOptions.Designer))
            End If

            existing = (From item As Role In Me Where item.Mode = Role.ModeOptions.User).SingleOrDefault
            If (existing Is Nothing) Then
                Add(New Role("", Role.ModeOptions.User))
            End If

            existing = (From item As Role In Me Where item.Mode = Role.ModeOptions.Specialist).SingleOrDefault
            If (existing Is Nothing) Then
                Add(New Role("", Role.ModeOptions.Specialist))
            End If

            existing = (From item As Role In Me Where item.Mode = Role.ModeOptions.Maintainer).SingleOrDefault
            If (existing Is Nothing) Then
                Add(New Role("", Role.ModeOptions.Maintainer))
            End If
        End Sub

        ''' <summary>
        ''' Single throws unless exactly one chairman role exists. An AlternateName of Nothing also
        ''' compares equal to String.Empty in VB, so either gives the translated default.
        ''' </summary>
        Friend Function GetChairmanName() As String
            Dim value As String
            value = (From item As Role In Me Where item.Mode = Role.ModeOptions.Chairman).Single.AlternateName
            If (value = String.Empty) Then
                Return Translation.TranslateText("Chairman")
            End If
            Return value
        End Function

        ''' <summary>
        ''' Same rule as the chairman name, applied to the secretary mode.
        ''' </summary>
        Friend Function GetSecretaryName() As String
            Dim value As String
            value = (From item As Role In Me Where item.Mode = Role.ModeOptions.Secretary).Single.AlternateName
            If (value = String.Empty) Then
                Return Translation.TranslateText("Secretary")
            End If
            Return value
        End Function

        ''' <summary>
        ''' Appends a colon for use as a caption, for example "Chairman:" when no alternate name is
        ''' set.
        ''' </summary>
        Friend Function GetChairmanLabel() As String
            Return GetChairmanName() & ":"
        End Function

        Friend Function GetSecretaryLabel() As String
            Return GetSecretaryName() & ":"
        End Function

        ''' <summary>
        ''' Like the name lookups, this throws unless exactly one role of the mode exists, so
        ''' EnsureBuiltinRoles should run first.
        ''' </summary>
        Friend Function GetChairmanId() As Guid
            Return (From item As Role In Me Where item.Mode = Role.ModeOptions.Chairman).Single.ID
        End Function

        Friend Function GetSecretaryId() As Guid
            Return (From item As Role In Me Where item.Mode = Role.ModeOptions.Secretary).Single.ID
        End Function
    End Class
End Namespace
