''' <summary>
''' Signature layer: the place of the card holder's signature, shown and named as the camera
''' layer's photo.
''' </summary>
Public Class essiSig
    Inherits essiPlaceholder

    Public Sub New()
        MyBase.New(New clsSigProperties, "Signature")
    End Sub
End Class

Public Class clsSigProperties
    Inherits clsPlaceholderProperties

    Public Sub New()
        MyBase.New("Signature", New Size(150, 50))
    End Sub
End Class
