''' <summary>
''' Holds four settings (DSN name, table name, photo link and signature link) read from one
''' '|'-separated string. Merge2String writes them back as one string in the same order. The
''' properties store any value without checking it.
''' </summary>
Public Class DSNConfig

    Private m_DSNName As String
    Private m_TableName As String
    Private m_PhotoLink As String
    Private m_SignatureLink As String

    Public Sub New(ByVal strConfig As String)

        Dim arrMerge2() As String
        arrMerge2 = strConfig.Split("|"c)
        ' A string with fewer than three '|' separators leaves all four settings empty. Parts
        ' after the fourth are dropped, so "A|B|C|D|E" gives SignatureLink "D".
        If arrMerge2.Length < 4 Then
            m_DSNName = ""
            m_TableName = ""
            m_PhotoLink = ""
            m_SignatureLink = ""

        Else
            m_DSNName = arrMerge2(0)
            m_TableName = arrMerge2(1)
            m_PhotoLink = arrMerge2(2)
            m_SignatureLink = arrMerge2(3)
        End If

    End Sub

    Property DSNName() As String
        Get
            Return m_DSNName
        End Get

        Set(ByVal Value As String)
            m_DSNName = Value
        End Set
    End Property


    Property TableName() As String
        Get
            Return m_TableName
        End Get

        Set(ByVal Value As String)
            m_TableName = Value
        End Set
    End Property

    Property PhotoLink() As String
        Get
            Return m_PhotoLink
        End Get

        Set(ByVal Value As String)
            m_PhotoLink = Value
        End Set
    End Property

    Property SignatureLink() As String
        Get
            Return m_SignatureLink
        End Get

        Set(ByVal Value As String)
            m_SignatureLink = Value
        End Set
    End Property

    ''' <summary>
    ''' The result parses back through New to the same four values only while none of them contains
    ''' '|'.
    ''' </summary>
    ReadOnly Property Merge2String() As String
        Get
            Return m_DSNName & "|" & m_TableName & "|" & m_PhotoLink & "|" & m_SignatureLink

        End Get
    End Property
End Class
