' Flexnet server settings; Port counts only when UseDefaultPort is False.
Namespace License
Public Class LicenseFlexnet
    Public Server As String = ""
    Public Port As Integer = 27000
    Public UseDefaultPort As Boolean = True
End Class
End Namespace
