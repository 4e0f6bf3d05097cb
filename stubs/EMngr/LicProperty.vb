' Stand-in for the licence library EMngr: the licence record that Manager saves and loads.
' ProductName, S1 (machine serial), S2 (activation key, "" for a demo), S3 (purchase code),
' D1 (expiry date, encoded date or "|"), D2 (last date used), ServerAddr (activation server).
Public Class LicProperty
    Public ProductName As String = ""
    Public S1 As String = ""
    Public S2 As String = ""
    Public S3 As String = ""
    Public D1 As String = ""
    Public D2 As String = ""
    Public ServerAddr As String = ""
End Class
