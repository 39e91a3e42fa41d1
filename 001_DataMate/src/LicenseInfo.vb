''' <summary>
''' The program's licence state. Nothing in this program grants a licence, so IsLicensed stays
''' False, LicName Nothing and ExpiryDate Date.MinValue, which every caller reads as unlicensed.
''' </summary>
Friend Class LicenseInfo
    Friend ReadOnly IsLicensed As Boolean
    Friend ReadOnly LicName As String
    Friend ReadOnly ExpiryDate As Date
End Class
