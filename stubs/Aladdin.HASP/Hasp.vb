' Stands in for Aladdin.HASP (the Sentinel HASP hardware-key runtime, hasp_net_windows.dll).
' No key can be reached from here: Login always answers HaspNotFound, so the program stays in demo mode.
Namespace Aladdin.HASP

    Public Enum HaspStatus
        StatusOk = 0
        InsufficientMemory = 3
        TooManyOpenFeatures = 4
        IncompatibleFeature = 6
        HaspNotFound = 7
        OldDriver = 11
        NoDriver = 14
        InvalidVendorCode = 22
        TerminalServiceDetected = 27
        FeatureTypeNotImpl = 28
        FeatureNotFound = 31
        InvalidFeature = 36
    End Enum

    Public Structure HaspFeature
        Public ReadOnly FeatureId As Integer

        Private Sub New(ByVal featureId As Integer)
            Me.FeatureId = featureId
        End Sub

        Public Shared Function FromFeature(ByVal feature As Integer) As HaspFeature
            Return New HaspFeature(feature)
        End Function
    End Structure

    Public Class Hasp
        Private ReadOnly _feature As HaspFeature

        Public Sub New(ByVal feature As HaspFeature)
            _feature = feature
        End Sub

        Public Function Login(ByVal vendorCode As Byte()) As HaspStatus
            Return HaspStatus.HaspNotFound
        End Function

        Public Function Logout() As HaspStatus
            Return HaspStatus.HaspNotFound
        End Function
    End Class

End Namespace
