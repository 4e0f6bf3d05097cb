''' <summary>
''' Shape layer: a rectangle drawn with its border and fill, its chosen corners rounded by
''' Curvature (the corner radius in pixels).
''' </summary>
Public Class essiShape
    Inherits Control

    ''' <summary>
    ''' Solid fills with FillColor. Transparent gets no brush in OnPaint, so only the border is
    ''' drawn. The rest hatch FillColor lines over a transparent background.
    ''' </summary>
    Public Enum ShapeFillStyle
        Solid
        Transparent
        Horizontal
        Vertical
        ForwardDiagonal
        BackwardDiagonal
        Cross
        DiagonalCross
    End Enum

    ''' <summary>
    ''' The control takes its place, size and looks from this object, and each change it reports
    ''' through ValueChanged is applied below.
    ''' </summary>
    Public WithEvents uProperties As New clsShapeProperties

    Public Sub New()
        MyBase.New()
        ' SupportsTransparentBackColor lets BackColor keep its Transparent default. ResizeRedraw
        ' repaints on every resize, since the outline is computed from the current size. User
        ' painting with double buffering draws the shape in one pass without flicker.
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or _
                 ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        ' Applies the defaults of the new property object before the shape is first shown.
        ApplyProperties()
    End Sub

    Private Sub ApplyProperties()
        Me.Location = uProperties.Location
        Me.Size = uProperties.ElementSize
        Me.BackColor = uProperties.BackColor
        ' Border and fill are read only in OnPaint, so a repaint is requested to show them.
        Invalidate()
    End Sub

    ''' <summary>
    ''' Border, fill and corner changes reach the screen only through the repaint in
    ''' ApplyProperties.
    ''' </summary>
    Private Sub uProperties_ValueChanged(ByVal PropChange As String) Handles uProperties.ValueChanged
        ' A move changes nothing else, and must not put back a size that is being changed too.
        If PropChange = "Location" Then Me.Location = uProperties.Location Else ApplyProperties()
    End Sub

    ''' <summary>
    ''' The outline of the shape inside rc; CurveCorners' bits 1, 2, 4, 8 round the top-left,
    ''' top-right, bottom-left and bottom-right corners.
    ''' </summary>
    Friend Function ShapePath(ByVal rc As Rectangle) As GraphicsPath
        Dim path As New GraphicsPath
        ' d is the corner diameter: twice Curvature, but no more than the shorter side. With rc 99
        ' by 59, Curvature 20 gives 40 and Curvature 40 gives 59, so opposite arcs can meet but
        ' never overlap.
        Dim d As Integer = Math.Min(uProperties.Curvature * 2, Math.Min(rc.Width, rc.Height))
        Dim nCorners As Integer = CInt(uProperties.CurveCorners)
        ' With no radius every corner is square, whatever CurveCorners holds.
        If d < 1 Then nCorners = 0
        path.StartFigure()
        ' Corners are added clockwise from top-left. A square corner is a zero-length line at the
        ' corner point, so the path's edges run from corner to corner and each arc joins its
        ' neighbours.
        If (nCorners And CurveCorners.TopLeft) <> 0 Then path.AddArc(rc.X, rc.Y, d, d, 180, 90) Else path.AddLine(rc.X, rc.Y, rc.X, rc.Y)
        If (nCorners And CurveCorners.TopRight) <> 0 Then path.AddArc(rc.Right - d, rc.Y, d, d, 270, 90) Else path.AddLine(rc.Right, rc.Y, rc.Right, rc.Y)
        If (nCorners And CurveCorners.BottomRight) <> 0 Then path.AddArc(rc.Right - d, rc.Bottom - d, d, d, 0, 90) Else path.AddLine(rc.Right, rc.Bottom, rc.Right, rc.Bottom)
        If (nCorners And CurveCorners.BottomLeft) <> 0 Then path.AddArc(rc.X, rc.Bottom - d, d, d, 90, 90) Else path.AddLine(rc.X, rc.Bottom, rc.X, rc.Bottom)
        ' Closes the left edge from the bottom-left corner back to the start.
        path.CloseFigure()
        Return path
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim w As Integer = uProperties.BorderWidth
        ' Inset by half the border width so the pen, centred on the outline, stays inside the
        ' control. A 100 by 60 shape with width 4 gets rc (2, 2, 95, 55), whose right edge is at
        ' 97, and the pen reaches 99.
        Dim rc As New Rectangle(w \ 2, w \ 2, Me.Width - w - 1, Me.Height - w - 1)
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        Using path As GraphicsPath = ShapePath(rc)
            Dim br As Brush = Nothing
            ' Transparent matches no case, which leaves br Nothing, so the shape is not filled.
            Select Case uProperties.FillStyle
                Case ShapeFillStyle.Solid
                    br = New SolidBrush(uProperties.FillColor)
                Case ShapeFillStyle.Horizontal
                    ' The hatch background is transparent so BackColor shows between the lines.
                    br = New HatchBrush(HatchStyle.Horizontal, uProperties.FillColor, Color.Transparent)
                Case ShapeFillStyle.Vertical
                    br = New HatchBrush(HatchStyle.Vertical, uProperties.FillColor, Color.Transparent)
                Case ShapeFillStyle.ForwardDiagonal
                    br = New HatchBrush(HatchStyle.ForwardDiagonal, uProperties.FillColor, Color.Transparent)
                Case ShapeFillStyle.BackwardDiagonal
                    br = New HatchBrush(HatchStyle.BackwardDiagonal, uProperties.FillColor, Color.Transparent)
                Case ShapeFillStyle.Cross
                    br = New HatchBrush(HatchStyle.Cross, uProperties.FillColor, Color.Transparent)
                Case ShapeFillStyle.DiagonalCross
                    br = New HatchBrush(HatchStyle.DiagonalCross, uProperties.FillColor, Color.Transparent)
            End Select
            If br IsNot Nothing Then
                e.Graphics.FillPath(br, path)
                br.Dispose()
            End If
            ' A width of 0 or less draws no border.
            If w > 0 Then
                Using pen As New Pen(uProperties.BorderColor, w)
                    pen.DashStyle = uProperties.BorderStyle
                    e.Graphics.DrawPath(pen, path)
                End Using
            End If
        End Using
        ' The base call raises Paint after the shape is drawn.
        MyBase.OnPaint(e)
    End Sub
End Class

Public Class clsShapeProperties
    Inherits clsElementProperties

    ''' <summary>
    ''' Fills the control's rectangle outside the rounded outline. It is transparent by default,
    ''' which the SupportsTransparentBackColor style allows.
    ''' </summary>
    Private _BackColor As Color = Color.Transparent
    Private _BorderColor As Color = Color.Black
    Private _BorderStyle As DashStyle = DashStyle.Solid
    Private _BorderWidth As Integer = 1
    Private _Curvature As Integer = 0
    Private _CurveCorners As CurveCorners = CurveCorners.All
    Private _FillColor As Color = Color.White
    ''' <summary>
    ''' By default a new shape is outline only.
    ''' </summary>
    Private _FillStyle As essiShape.ShapeFillStyle = essiShape.ShapeFillStyle.Transparent

    Public Sub New()
        MyBase.New("Shape", New Size(100, 60))
    End Sub

    <Category("Appearance"), Description("Colour around the shape.")> _
    Public Property BackColor() As Color
        Get
            Return _BackColor
        End Get
        Set(ByVal value As Color)
            SetValue(_BackColor, value, "BackColor")
        End Set
    End Property

    <Category("Border"), Description("Colour of the border.")> _
    Public Property BorderColor() As Color
        Get
            Return _BorderColor
        End Get
        Set(ByVal value As Color)
            SetValue(_BorderColor, value, "BorderColor")
        End Set
    End Property

    <Category("Border"), Description("Line style of the border.")> _
    Public Property BorderStyle() As DashStyle
        Get
            Return _BorderStyle
        End Get
        Set(ByVal value As DashStyle)
            SetValue(_BorderStyle, value, "BorderStyle")
        End Set
    End Property

    <Category("Border"), Description("Width of the border in pixels; 0 draws none.")> _
    Public Property BorderWidth() As Integer
        Get
            Return _BorderWidth
        End Get
        Set(ByVal value As Integer)
            SetValue(_BorderWidth, value, "BorderWidth")
        End Set
    End Property

    <Category("Corners"), Description("Radius of the rounded corners in pixels.")> _
    Public Property Curvature() As Integer
        Get
            Return _Curvature
        End Get
        Set(ByVal value As Integer)
            ' Not limited here; ShapePath caps the diameter to the shape's shorter side.
            SetValue(_Curvature, value, "Curvature")
        End Set
    End Property

    <Category("Corners"), Description("Corners that are rounded.")> _
    Public Property CurveCorners() As CurveCorners
        Get
            Return _CurveCorners
        End Get
        Set(ByVal value As CurveCorners)
            SetValue(_CurveCorners, value, "CurveCorners")
        End Set
    End Property

    <Category("Fill"), Description("Colour of the fill.")> _
    Public Property FillColor() As Color
        Get
            Return _FillColor
        End Get
        Set(ByVal value As Color)
            SetValue(_FillColor, value, "FillColor")
        End Set
    End Property

    <Category("Fill"), Description("Pattern of the fill.")> _
    Public Property FillStyle() As essiShape.ShapeFillStyle
        Get
            Return _FillStyle
        End Get
        Set(ByVal value As essiShape.ShapeFillStyle)
            SetValue(_FillStyle, value, "FillStyle")
        End Set
    End Property
End Class
