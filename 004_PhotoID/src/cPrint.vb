''' <summary>
''' Declares a class with no members, so it adds no state or behaviour.
''' </summary>
Public Class cPrint

End Class
