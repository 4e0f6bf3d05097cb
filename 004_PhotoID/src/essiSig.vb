Imports System.ComponentModel

''' <summary>
''' Signature layer: the place of the card holder's signature, shown and named as the camera
''' layer's photo.
''' </summary>
Public Class essiSig
    Inherits PictureBox

    ' Same order as RotateFlipType.
    Public Enum ImgRotation
        None
        R_90
        R_180
        R_270
        FlipX
        FlipX_R90
        FlipX_R180
        FlipX_R270
    End Enum

    Public WithEvents uProperties As New clsSigProperties

    Public Sub New()
        MyBase.New()
        Me.SizeMode = PictureBoxSizeMode.StretchImage
        ApplyProperties()
    End Sub

    Private Sub ApplyProperties()
        Me.Location = uProperties.Location
        Me.Size = uProperties.ElementSize
        Me.BorderStyle = uProperties.ElementBorder
        Dim bQuarter As Boolean = (CInt(uProperties.Angle) Mod 2 = 1)
        Dim bmp As Bitmap = PlaceholderImage(If(bQuarter, New Size(Me.Height, Me.Width), Me.Size), "Signature" & vbCrLf & uProperties.NamingLink)
        bmp.RotateFlip(CType(uProperties.Angle, RotateFlipType))
        Dim imgOld As Image = Me.Image
        Me.Image = bmp
        If imgOld IsNot Nothing Then imgOld.Dispose()
    End Sub

    Private Sub uProperties_ValueChanged(ByVal PropChange As String) Handles uProperties.ValueChanged
        ' A move changes nothing else, and must not put back a size that is being changed too.
        If PropChange = "Location" Then Me.Location = uProperties.Location Else ApplyProperties()
    End Sub
End Class

Public Class clsSigProperties
    Inherits clsElementProperties

    Private _Angle As essiSig.ImgRotation = essiSig.ImgRotation.None
    Private _ElementBorder As BorderStyle = BorderStyle.None
    Private _NamingLink As String = ""

    Public Sub New()
        MyBase.New("Signature", New Size(150, 50))
    End Sub

    <Category("Image"), Description("Rotation and flip of the picture.")> _
    Public Property Angle() As essiSig.ImgRotation
        Get
            Return _Angle
        End Get
        Set(ByVal value As essiSig.ImgRotation)
            SetValue(_Angle, value, "Angle")
        End Set
    End Property

    <Category("Appearance"), Description("Border around the picture.")> _
    Public Property ElementBorder() As BorderStyle
        Get
            Return _ElementBorder
        End Get
        Set(ByVal value As BorderStyle)
            SetValue(_ElementBorder, value, "ElementBorder")
        End Set
    End Property

    <Category("Data"), Description("Field whose value names the picture file of a record.")> _
    Public Property NamingLink() As String
        Get
            Return _NamingLink
        End Get
        Set(ByVal value As String)
            SetValue(_NamingLink, value, "NamingLink")
        End Set
    End Property
End Class
