' Holds deviation settings, currently one flag that defaults to True. The overridden Label returns
' Nothing. Copy copies the base object state first and then the flag, so a copy matches its
' source.
Imports System
Imports System.Xml.Serialization

Namespace Data
    Public Class SetupDeviations
        Inherits ObjectBase

        Public Overrides Function Label() As String
            Return Nothing
        End Function

        Private mUseParameterGuideWords As Boolean = True
        Public Property UseParameterGuideWords() As Boolean
            Get
                Return mUseParameterGuideWords
            End Get
            Set(ByVal Value As Boolean)
                mUseParameterGuideWords = Value
            End Set
        End Property
        Public Overloads Sub Copy(ByVal Source As SetupDeviations)
            MyBase.Copy(Source)
            UseParameterGuideWords = Source.UseParameterGuideWords
        End Sub
    End Class
End Namespace
