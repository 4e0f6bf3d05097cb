' Stand-in for the licence library EMngr: a keyed transform (TripleDES, key hashed with MD5) that
' gives Base64 text, and the machine serials the keys are made from (no disk serial is read here:
' the machine id of this system stands for it).
Public Class Crypto

    Public Function Encrypt(ByVal text As String, ByVal key As String) As String
        Using md5 As New MD5CryptoServiceProvider(), des As New TripleDESCryptoServiceProvider()
            des.Key = md5.ComputeHash(Encoding.UTF8.GetBytes(key))
            des.Mode = CipherMode.ECB
            des.Padding = PaddingMode.PKCS7
            Dim data() As Byte = Encoding.UTF8.GetBytes(text)
            Using enc = des.CreateEncryptor()
                Return Convert.ToBase64String(enc.TransformFinalBlock(data, 0, data.Length))
            End Using
        End Using
    End Function

    Public Function getHDSerial() As String
        If File.Exists("/etc/machine-id") Then
            Return Left(File.ReadAllText("/etc/machine-id").Trim(), 8).ToUpper()
        End If
        Return ""
    End Function

    Public Function getOSSerial() As String
        Return Environment.OSVersion.VersionString & " " & Environment.MachineName
    End Function

End Class
