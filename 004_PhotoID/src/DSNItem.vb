''' <summary>
''' Basic item to display in a combo box to allow
''' associations between actual value and user
''' visiable values.
''' </summary>
Public Class DSNItem

    ''' <summary>
    ''' Both values are set only by the constructor and cannot change afterwards.
    ''' </summary>
    Private m_DisplayName As String
    Private m_ValueName As String
    ''' <summary>
    ''' Value associated with this display item.
    ''' </summary>
    Public ReadOnly Property ValueName() As String
        Get
            Return m_ValueName
        End Get
    End Property
    ''' <summary>
    ''' Text to display to the user.
    ''' </summary>
    Public ReadOnly Property DisplayName() As String
        Get
            Return m_DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Create a new item to place into a combo box control.
    ''' </summary>
    ''' <param name="strDisplayName">Text to display to the user</param>
    ''' <param name="strValueName">Value associated with this item</param>
    Public Sub New(ByVal strDisplayName As String, ByVal strValueName As String)
        ' The argument order is display text first, then value, so swapping them would show the
        ' value to the user.
        m_ValueName = strValueName
        m_DisplayName = strDisplayName
    End Sub

End Class
