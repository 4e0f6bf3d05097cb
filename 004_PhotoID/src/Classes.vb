''' <summary>
''' Bit flags: 1 top-left, 2 top-right, 4 bottom-left, 8 bottom-right; each combined member is their
''' sum, e.g. 5 = 1 + 4.
''' </summary>
Public Enum CurveCorners
    None = 0
    TopLeft = 1
    TopRight = 2
    TopLeft_TopRight = 3
    BottomLeft = 4
    TopLeft_BottomLeft = 5
    TopRight_BottomLeft = 6
    TopLeft_TopRight_BottomLeft = 7
    BottomRight = 8
    BottomRight_TopLeft = 9
    BottomRight_TopRight = 10
    BottomRight_TopLeft_TopRight = 11
    BottomRight_BottomLeft = 12
    BottomRight_TopLeft_BottomLeft = 13
    BottomRight_TopRight_BottomLeft = 14
    All = 15
End Enum
Public Enum Orientation
    Landscape
    Portrait
End Enum

''' <summary>
''' What every layer's uProperties shares: its type, position and size on the face. A setter
''' raises ValueChanged only when the value really changes, so the layer and its properties can
''' follow each other without looping.
''' </summary>
Public MustInherit Class clsElementProperties
    Event ValueChanged(ByVal PropChange As String)

    Private _Type As String
    Private _Location As Point = New Point(12, 12)
    Private _ElementSize As Size

    Protected Sub New(ByVal strType As String, ByVal szDefault As Size)
        _Type = strType
        _ElementSize = szDefault
    End Sub

    <ComponentModel.Category("(Type)"), ComponentModel.Description("Layer Type"), _
    ComponentModel.[ReadOnly](True)> _
    Public ReadOnly Property LayerType() As String
        Get
            Return _Type
        End Get
    End Property

    <ComponentModel.Category("Layout"), ComponentModel.Description("Position on the face.")> _
    Public Property Location() As Point
        Get
            Return _Location
        End Get
        Set(ByVal value As Point)
            SetValue(_Location, value, "Location")
        End Set
    End Property

    <ComponentModel.Category("Layout"), ComponentModel.Description("Width and height of the element.")> _
    Public Property ElementSize() As Size
        Get
            Return _ElementSize
        End Get
        Set(ByVal value As Size)
            SetValue(_ElementSize, value, "ElementSize")
        End Set
    End Property

    Protected Sub SetValue(Of T)(ByRef field As T, ByVal value As T, ByVal strName As String)
        If Not Object.Equals(field, value) Then
            field = value
            OnValueChanged(strName)
        End If
    End Sub

    Protected Sub OnValueChanged(ByVal strName As String)
        RaiseEvent ValueChanged(strName)
    End Sub
End Class

''' <summary>
''' What the camera and signature layers share: the place of a picture the card gets when it is
''' issued. At design time it shows a frame with strCaption, turned as the picture will be.
''' </summary>
Public MustInherit Class essiPlaceholder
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

    Public WithEvents uProperties As clsPlaceholderProperties
    Private m_strCaption As String

    Protected Sub New(ByVal uProps As clsPlaceholderProperties, ByVal strCaption As String)
        MyBase.New()
        uProperties = uProps
        m_strCaption = strCaption
        Me.SizeMode = PictureBoxSizeMode.StretchImage
        ApplyProperties()
    End Sub

    Private Sub ApplyProperties()
        Me.Location = uProperties.Location
        Me.Size = uProperties.ElementSize
        Me.BorderStyle = uProperties.ElementBorder
        ShowTurned(Me, PlaceholderImage(UnturnedSize(Me.Size, uProperties.Angle), m_strCaption & vbCrLf & uProperties.NamingLink), uProperties.Angle)
    End Sub

    Private Sub uProperties_ValueChanged(ByVal PropChange As String) Handles uProperties.ValueChanged
        ' A move changes nothing else, and must not put back a size that is being changed too.
        If PropChange = "Location" Then Me.Location = uProperties.Location Else ApplyProperties()
    End Sub
End Class

Public MustInherit Class clsPlaceholderProperties
    Inherits clsElementProperties

    Private _Angle As essiPlaceholder.ImgRotation = essiPlaceholder.ImgRotation.None
    Private _ElementBorder As BorderStyle = BorderStyle.None
    Private _NamingLink As String = ""

    Protected Sub New(ByVal strType As String, ByVal szDefault As Size)
        MyBase.New(strType, szDefault)
    End Sub

    <ComponentModel.Category("Image"), ComponentModel.Description("Rotation and flip of the picture.")> _
    Public Property Angle() As essiPlaceholder.ImgRotation
        Get
            Return _Angle
        End Get
        Set(ByVal value As essiPlaceholder.ImgRotation)
            SetValue(_Angle, value, "Angle")
        End Set
    End Property

    <ComponentModel.Category("Appearance"), ComponentModel.Description("Border around the picture.")> _
    Public Property ElementBorder() As BorderStyle
        Get
            Return _ElementBorder
        End Get
        Set(ByVal value As BorderStyle)
            SetValue(_ElementBorder, value, "ElementBorder")
        End Set
    End Property

    <ComponentModel.Category("Data"), ComponentModel.Description("Field whose value names the picture file of a record.")> _
    Public Property NamingLink() As String
        Get
            Return _NamingLink
        End Get
        Set(ByVal value As String)
            SetValue(_NamingLink, value, "NamingLink")
        End Set
    End Property
End Class

Friend Module modElementDrawing
    ''' <summary>
    ''' A grey frame with a caption, standing for a picture the card gets when it is issued.
    ''' </summary>
    Friend Function PlaceholderImage(ByVal szImage As Size, ByVal strCaption As String) As Bitmap
        Dim bmp As New Bitmap(Math.Max(szImage.Width, 1), Math.Max(szImage.Height, 1))
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.Gainsboro)
            g.DrawRectangle(Pens.Gray, 0, 0, bmp.Width - 1, bmp.Height - 1)
            Dim fmt As New StringFormat
            fmt.Alignment = StringAlignment.Center
            fmt.LineAlignment = StringAlignment.Center
            g.DrawString(strCaption, SystemFonts.DefaultFont, Brushes.DimGray, New RectangleF(0, 0, bmp.Width, bmp.Height), fmt)
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' The size to draw a picture at so that, turned by nAngle (a RotateFlipType), it fills szShown.
    ''' </summary>
    Friend Function UnturnedSize(ByVal szShown As Size, ByVal nAngle As Integer) As Size
        If nAngle Mod 2 = 1 Then Return New Size(szShown.Height, szShown.Width)
        Return szShown
    End Function

    ''' <summary>
    ''' Turns bmp by nAngle (a RotateFlipType) and shows it in pb, freeing the picture shown before.
    ''' </summary>
    Friend Sub ShowTurned(ByVal pb As PictureBox, ByVal bmp As Bitmap, ByVal nAngle As Integer)
        bmp.RotateFlip(CType(nAngle, RotateFlipType))
        Dim imgOld As Image = pb.Image
        pb.Image = bmp
        If imgOld IsNot Nothing Then imgOld.Dispose()
    End Sub
End Module
