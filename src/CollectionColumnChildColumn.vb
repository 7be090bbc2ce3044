''' <summary>
''' Describes one sub-column of the collection grid: what it shows, how its width is sized (fixed
''' and scaled by font, filling the leftover space, or fitted to text), its base width, and the
''' minimum applied when widths are measured.
''' </summary>
Public Class CollectionColumnChildColumn
    Enum ColumnType
        NumberColumn
        GuidColumn
        DateColumn
        PersonColumn
        PriorityColumn
    End Enum
    Enum SizeModeType
        None
        Fill
        Auto
    End Enum
    Sub New(ByVal Type As ColumnType, ByVal SizeMode As SizeModeType, ByVal Width As Integer, ByVal MinimumWidth As Integer)
        Me.Type = Type
        Me.SizeMode = SizeMode
        Me.Width = Width
        Me.MinimumWidth = MinimumWidth
    End Sub

    Public Type As ColumnType
    Public SizeMode As SizeModeType
    Public Width As Integer
    Public MinimumWidth As Integer

End Class
