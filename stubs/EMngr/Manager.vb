' Stand-in for the licence library EMngr: saves a LicProperty to a file and loads it back (XML).
Imports System.Xml.Serialization

Public Class Manager

    Private ReadOnly serializer As New XmlSerializer(GetType(LicProperty))

    Public Function Load(ByVal path As String) As LicProperty
        Using fs As New FileStream(path, FileMode.Open, FileAccess.Read)
            Return CType(serializer.Deserialize(fs), LicProperty)
        End Using
    End Function

    Public Sub Save(ByVal lp As LicProperty, ByVal path As String)
        Using fs As New FileStream(path, FileMode.Create, FileAccess.Write)
            serializer.Serialize(fs, lp)
        End Using
    End Sub

End Class
