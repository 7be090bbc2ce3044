''' <summary>
''' Declares an empty class with no members and no behaviour.
''' </summary>
Friend Class LicenseDefaults
End Class
