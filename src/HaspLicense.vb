''' <summary>
''' Checks a HASP hardware key through the Aladdin HASP API. It logs in to one feature at a time
''' with the vendor code's bytes in the system default encoding, logs out at once and keeps only the
''' status. TryLogin clears both feature flags, then checks the program feature. Only when that
''' succeeds does it test the standard and enterprise features, set the matching flags and return
''' True, whatever those two results are. Any other status returns False and sets message to a
''' translated text for a known status, or else to the status name. Message is left untouched on
''' success.
''' </summary>
Friend Class HaspLicense
    Friend HasStandardFeature As Boolean = False
    Friend HasEnterpriseFeature As Boolean = False
    Private Const ProgramFeatureId As Integer = 30100
    Private Const StandardFeatureId As Integer = 30001
    Private Const EnterpriseFeatureId As Integer = 30002
    Private Const VendorCode As String = "YOUR_HASP_VENDOR_CODE"

    Friend Shared Function GetVendorKeyBytes() As Byte()
        Return System.Text.Encoding.Default.GetBytes(VendorCode)
    End Function

    Friend Function TryLogin(ByRef message As String) As Boolean
        HasStandardFeature = False
        HasEnterpriseFeature = False

        Dim status As Aladdin.HASP.HaspStatus = LoginFeature(ProgramFeatureId)
        If status = Aladdin.HASP.HaspStatus.StatusOk Then
            If LoginFeature(StandardFeatureId) = Aladdin.HASP.HaspStatus.StatusOk Then
                HasStandardFeature = True
            End If
            If LoginFeature(EnterpriseFeatureId) = Aladdin.HASP.HaspStatus.StatusOk Then
                HasEnterpriseFeature = True
            End If
            Return True
        ElseIf status = Aladdin.HASP.HaspStatus.HaspNotFound Then
            message = Translation.TranslateText("Hardware key not found")
        ElseIf status = Aladdin.HASP.HaspStatus.FeatureNotFound Then
            message = Translation.TranslateText("Cannot find program license on key")
        ElseIf status = Aladdin.HASP.HaspStatus.FeatureTypeNotImpl Then
            message = Translation.TranslateText("The requested feature type is not available")
        ElseIf status = Aladdin.HASP.HaspStatus.IncompatibleFeature Then
            message = Translation.TranslateText("Incompatible feature")
        ElseIf status = Aladdin.HASP.HaspStatus.TooManyOpenFeatures Then
            message = Translation.TranslateText("Too many features")
        ElseIf status = Aladdin.HASP.HaspStatus.InsufficientMemory Then
            message = Translation.TranslateText("Not enough memory in the hardware key")
        ElseIf status = Aladdin.HASP.HaspStatus.InvalidVendorCode Then
            message = Translation.TranslateText("Invalid vendor code")
        ElseIf status = Aladdin.HASP.HaspStatus.NoDriver Then
            message = Translation.TranslateText("Hardware key driver not found")
        ElseIf status = Aladdin.HASP.HaspStatus.OldDriver Then
            message = Translation.TranslateText("Hardware key driver is too old")
        ElseIf status = Aladdin.HASP.HaspStatus.TerminalServiceDetected Then
            message = Translation.TranslateText("Terminal service detected")
        ElseIf status = Aladdin.HASP.HaspStatus.InvalidFeature Then
            message = Translation.TranslateText("Invalid feature")
        Else
            message = status.ToString
        End If
        Return False
    End Function

    Private Function LoginFeature(ByVal featureId As Integer) As Aladdin.HASP.HaspStatus
        Dim fearture As Aladdin.HASP.HaspFeature = Aladdin.HASP.HaspFeature.FromFeature(featureId)
        Dim key As Aladdin.HASP.Hasp = New Aladdin.HASP.Hasp(fearture)
        Dim loginStatus As Aladdin.HASP.HaspStatus = key.Login(GetVendorKeyBytes())
        key.Logout()
        Return loginStatus
    End Function
End Class
