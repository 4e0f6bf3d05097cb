' Stand-in for the licence library EMngr: the licence check. It always refuses (no licence is
' ever accepted), so LicMode stays empty.
Public Class Verifier

    Private mLicMode As String = ""

    Public ReadOnly Property LicMode() As String
        Get
            Return mLicMode
        End Get
    End Property

    Public Function VerifyLic(ByVal path As String) As Boolean
        Return False
    End Function

End Class
