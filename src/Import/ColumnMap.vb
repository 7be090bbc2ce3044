' Pairs a source column name with an application column name; an empty application name means the
' source column is not imported.
Namespace Import

    Public Class ColumnMap

        Private m_SourceName As String
        ''' <summary>
        ''' Both getters turn Nothing into "", so callers can compare with "" without a null check.
        ''' </summary>
        Public Property SourceName() As String
            Get
                If m_SourceName Is Nothing Then
                    Return ""
                Else
                    Return m_SourceName
                End If
            End Get
            Set(ByVal value As String)
                m_SourceName = value
            End Set
        End Property

        Private m_ApplicationName As String
        Public Property ApplicationName() As String
            Get
                If m_ApplicationName Is Nothing Then
                    Return ""
                Else
                    Return m_ApplicationName
                End If
            End Get
            Set(ByVal value As String)
                m_ApplicationName = value
            End Set
        End Property

        Public Sub New()
            Me.SourceName = ""
            Me.ApplicationName = ""
        End Sub


    End Class

End Namespace
