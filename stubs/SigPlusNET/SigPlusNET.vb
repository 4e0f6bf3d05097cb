' Stand-in for the Topaz SigPlusNET signature pad control (a device that is not on this machine),
' compiled into PhotoID. The pad's pen is the mouse on the control: strokes are drawn while the
' left button is held and the tablet state is 1. The pad counts as connected unless the
' environment variable TOPAZ_SIGPAD_CONNECTED (or the appSettings key "Topaz.SigPad.Connected")
' is "0"; a com test then finds no tablet and the tablet state stays 0.
Imports System.Configuration

Namespace Global.Topaz

    Public Class SigPlusNET
        Inherits Control

        Private m_Strokes As New List(Of List(Of Point))
        Private m_TabletState As Integer = 0
        Private m_ComTest As Integer = 0
        Private m_TabletType As Integer = 0
        Private m_DisplayPenWidth As Integer = 1
        Private m_ImagePenWidth As Integer = 1
        Private m_ImageXSize As Integer = 0
        Private m_ImageYSize As Integer = 0
        Private m_JustifyMode As Integer = 0
        Private m_JustifyX As Integer = 0
        Private m_JustifyY As Integer = 0
        Private m_ImageFileFormat As Integer = 0
        Private m_PenDown As Boolean = False

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        End Sub

        Public Shared ReadOnly Property PadConnected() As Boolean
            Get
                Dim res As String = Environment.GetEnvironmentVariable("TOPAZ_SIGPAD_CONNECTED")
                If String.IsNullOrEmpty(res) Then res = ConfigurationManager.AppSettings("Topaz.SigPad.Connected")
                Return res <> "0"
            End Get
        End Property

        ''' <summary>1 starts capture, 0 stops it. With the com test on, a pad that does not answer
        ''' leaves the state at 0.</summary>
        Public Sub SetTabletState(ByVal state As Integer)
            If state <> 0 AndAlso m_ComTest <> 0 AndAlso Not PadConnected Then state = 0
            m_TabletState = state
        End Sub

        Public Function GetTabletState() As Integer
            Return m_TabletState
        End Function

        Public Sub SetTabletComTest(ByVal value As Integer)
            m_ComTest = value
        End Sub

        Public Sub SetTabletType(ByVal value As Integer)
            m_TabletType = value
        End Sub

        Public Sub SetDisplayPenWidth(ByVal value As Integer)
            m_DisplayPenWidth = value
            Invalidate()
        End Sub

        Public Sub SetImagePenWidth(ByVal value As Integer)
            m_ImagePenWidth = value
        End Sub

        Public Sub SetImageXSize(ByVal value As Integer)
            m_ImageXSize = value
        End Sub

        Public Sub SetImageYSize(ByVal value As Integer)
            m_ImageYSize = value
        End Sub

        ''' <summary>0: the pad is drawn scaled to the image; 5: the signature is zoomed to fill the
        ''' image less the JustifyX / JustifyY margins, centred.</summary>
        Public Sub SetJustifyMode(ByVal value As Integer)
            m_JustifyMode = value
        End Sub

        Public Sub SetJustifyX(ByVal value As Integer)
            m_JustifyX = value
        End Sub

        Public Sub SetJustifyY(ByVal value As Integer)
            m_JustifyY = value
        End Sub

        Public Sub SetImageFileFormat(ByVal value As Integer)
            m_ImageFileFormat = value
        End Sub

        Public Sub ClearTablet()
            m_Strokes.Clear()
            Invalidate()
        End Sub

        ''' <summary>The strokes, black on white, at the image size (the control's size while
        ''' none is set), pen width and justification.</summary>
        Public Function GetSigImage() As Image
            Dim w As Integer = If(m_ImageXSize > 0, m_ImageXSize, Width)
            Dim h As Integer = If(m_ImageYSize > 0, m_ImageYSize, Height)
            Dim bmp As New Bitmap(w, h)
            Dim scale As Single = 1, dx As Single = 0, dy As Single = 0
            If m_JustifyMode = 0 Then
                scale = Math.Min(w / Math.Max(Width, 1), h / Math.Max(Height, 1))
            ElseIf m_Strokes.Count > 0 Then
                Dim minX As Integer = Integer.MaxValue, minY As Integer = Integer.MaxValue
                Dim maxX As Integer = Integer.MinValue, maxY As Integer = Integer.MinValue
                For Each stroke As List(Of Point) In m_Strokes
                    For Each p As Point In stroke
                        minX = Math.Min(minX, p.X) : maxX = Math.Max(maxX, p.X)
                        minY = Math.Min(minY, p.Y) : maxY = Math.Max(maxY, p.Y)
                    Next
                Next
                scale = Math.Min((w - 2 * m_JustifyX) / Math.Max(maxX - minX, 1), (h - 2 * m_JustifyY) / Math.Max(maxY - minY, 1))
                dx = (w - (maxX - minX) * scale) / 2 - minX * scale
                dy = (h - (maxY - minY) * scale) / 2 - minY * scale
            End If
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                g.TranslateTransform(dx, dy)
                g.ScaleTransform(scale, scale)
                DrawStrokes(g, m_ImagePenWidth / scale)
            End Using
            Return bmp
        End Function

        Private Sub DrawStrokes(ByVal g As Graphics, ByVal penWidth As Single)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Using pen As New Pen(Color.Black, penWidth)
                pen.StartCap = Drawing2D.LineCap.Round
                pen.EndCap = Drawing2D.LineCap.Round
                pen.LineJoin = Drawing2D.LineJoin.Round
                For Each stroke As List(Of Point) In m_Strokes
                    If stroke.Count > 1 Then
                        g.DrawLines(pen, stroke.ToArray())
                    ElseIf stroke.Count = 1 Then
                        g.DrawLine(pen, stroke(0).X, stroke(0).Y, stroke(0).X + 0.5F, stroke(0).Y)
                    End If
                Next
            End Using
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.Clear(Color.White)
            DrawStrokes(e.Graphics, m_DisplayPenWidth)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button = MouseButtons.Left AndAlso m_TabletState <> 0 Then
                m_PenDown = True
                m_Strokes.Add(New List(Of Point) From {e.Location})
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If m_PenDown AndAlso m_TabletState <> 0 Then
                m_Strokes(m_Strokes.Count - 1).Add(e.Location)
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            m_PenDown = False
        End Sub
    End Class

End Namespace
