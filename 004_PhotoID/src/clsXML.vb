''' <summary>
''' Key/value store kept in an XML file: the settings file, layouts and the equipment lists.
''' The file holds one Item element a key under a root element, in the order the keys were first
''' set; LoadLayout reads the rows by position, so that order is kept on load and save.
''' </summary>
Public Class clsXML
    Public XMLPath As String = ""

    Private m_rootName As String = "Root"
    Private m_table As DataTable = NewTable()

    Private Shared Function NewTable() As DataTable
        Dim dt As New DataTable("Item")
        dt.Columns.Add("Key", GetType(String))
        dt.Columns.Add("Value", GetType(String))
        dt.CaseSensitive = True
        dt.PrimaryKey = New DataColumn() {dt.Columns("Key")}
        Return dt
    End Function

    ''' <summary>
    ''' Starts the store under rootName. With loadFile the keys of XMLPath are read (a missing
    ''' file gives an empty store); without it the store starts empty.
    ''' </summary>
    Public Sub LoadXML(ByVal rootName As String, ByVal loadFile As Boolean)
        m_rootName = rootName
        m_table = NewTable()
        If Not loadFile OrElse Not IO.File.Exists(XMLPath) Then Exit Sub

        Dim doc As XDocument = XDocument.Load(XMLPath)
        For Each el As XElement In doc.Root.Elements("Item")
            Item(el.Element("Key").Value) = If(el.Element("Value")?.Value, "")
        Next
    End Sub

    ''' <summary>The value of key, or "" when the key is absent. Setting adds or updates it.</summary>
    Default Public Property Item(ByVal key As String) As String
        Get
            Dim row As DataRow = m_table.Rows.Find(key)
            If row Is Nothing Then Return ""
            Return CStr(row("Value"))
        End Get
        Set(ByVal value As String)
            Dim row As DataRow = m_table.Rows.Find(key)
            If row Is Nothing Then
                m_table.Rows.Add(key, If(value, ""))
            Else
                row("Value") = If(value, "")
            End If
        End Set
    End Property

    ''' <summary>Writes every key to XMLPath in stored order.</summary>
    Public Sub SaveXML()
        Dim root As New XElement(Xml.XmlConvert.EncodeLocalName(m_rootName))
        For Each row As DataRow In m_table.Rows
            root.Add(New XElement("Item", New XElement("Key", row("Key")), New XElement("Value", row("Value"))))
        Next
        ' Carriage returns in values (rich text, conditions) are written as entities so they
        ' come back unchanged.
        Dim settings As New Xml.XmlWriterSettings With {.Indent = True, .NewLineHandling = Xml.NewLineHandling.Entitize}
        Dim doc As New XDocument(root)
        Using writer As Xml.XmlWriter = Xml.XmlWriter.Create(XMLPath, settings)
            doc.Save(writer)
        End Using
    End Sub

    ''' <summary>The keys and values in stored order, columns "Key" and "Value".</summary>
    Public Function GetDataTable() As DataTable
        Return m_table.Copy()
    End Function
End Class
