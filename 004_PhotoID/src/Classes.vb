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
End Module
