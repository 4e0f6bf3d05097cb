Module modMain

    ' The remote server address: read from rs.ini when the wizard opens, changed in frmSetAddr,
    ' and saved with the licence.
    Public TheServerAddr As String

End Module
