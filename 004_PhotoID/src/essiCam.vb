''' <summary>
''' Camera layer: the place of the card holder's photo. At design time it shows a frame turned as
''' the photo will be; NamingLink names the field whose value names the photo file.
''' </summary>
Public Class essiCam
    Inherits essiPlaceholder

    Public Sub New()
        MyBase.New(New clsCamProperties, "Photo")
    End Sub
End Class

Public Class clsCamProperties
    Inherits clsPlaceholderProperties

    Public Sub New()
        MyBase.New("Camera", New Size(90, 110))
    End Sub
End Class
