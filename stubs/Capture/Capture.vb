' Stand-in for the DirectShow webcam capture class (a device that is not on this machine),
' compiled into PhotoID. Its one webcam, index 0 ("Webcam:0"), shows in the preview box, and hands
' out as its frames, the image file named by the environment variable PHOTOID_WEBCAM_FRAME or,
' failing that, the appSettings key "Capture.Frame" of the program's configuration. The file is
' read again at each Click, so a changed file is a new frame. With no such file, or another
' index, there is no webcam and New fails.
Imports System.Configuration
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices

Public Class Capture
    Implements IDisposable

    Private m_Width As Integer, m_Height As Integer, m_Stride As Integer
    Private m_Preview As PictureBox

    ''' <summary>Opens webcam index at width x height pixels, bpp bits a pixel (24 only), and
    ''' shows its picture in previewBox.</summary>
    Public Sub New(ByVal index As Integer, ByVal width As Integer, ByVal height As Integer, ByVal bpp As Short, ByVal previewBox As Control)
        If bpp <> 24 Then Throw New ArgumentException("Only 24 bits a pixel are captured.", "bpp")
        If index <> 0 OrElse Not File.Exists(FramePath) Then Throw New IOException("No webcam " & index & " is connected.")
        m_Width = width
        m_Height = height
        m_Stride = (width * 3 + 3) And Not 3
        m_Preview = TryCast(previewBox, PictureBox)
        If m_Preview IsNot Nothing Then
            m_Preview.Image = GrabFrame()
        End If
    End Sub

    Public Shared ReadOnly Property FramePath() As String
        Get
            Dim res As String = Environment.GetEnvironmentVariable("PHOTOID_WEBCAM_FRAME")
            If String.IsNullOrEmpty(res) Then res = ConfigurationManager.AppSettings("Capture.Frame")
            Return If(res, "")
        End Get
    End Property

    Public ReadOnly Property Width() As Integer
        Get
            Return m_Width
        End Get
    End Property

    Public ReadOnly Property Height() As Integer
        Get
            Return m_Height
        End Get
    End Property

    Public ReadOnly Property Stride() As Integer
        Get
            Return m_Stride
        End Get
    End Property

    ''' <summary>The frame file scaled to Width x Height.</summary>
    Private Function GrabFrame() As Bitmap
        Dim frame As New Bitmap(m_Width, m_Height, PixelFormat.Format24bppRgb)
        Using source As New Bitmap(FramePath), g As Graphics = Graphics.FromImage(frame)
            g.DrawImage(source, 0, 0, m_Width, m_Height)
        End Using
        Return frame
    End Function

    ''' <summary>Takes a frame: Height rows of Stride bytes, 24-bit BGR, bottom row first, in memory
    ''' from AllocCoTaskMem that the caller frees with FreeCoTaskMem.</summary>
    Public Function Click() As IntPtr
        Dim rows(m_Stride * m_Height - 1) As Byte
        Using frame As Bitmap = GrabFrame()
            Dim data As BitmapData = frame.LockBits(New Rectangle(0, 0, m_Width, m_Height), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb)
            For y As Integer = 0 To m_Height - 1
                Marshal.Copy(IntPtr.Add(data.Scan0, y * data.Stride), rows, (m_Height - 1 - y) * m_Stride, m_Width * 3)
            Next
            frame.UnlockBits(data)
        End Using
        Dim ip As IntPtr = Marshal.AllocCoTaskMem(rows.Length)
        Marshal.Copy(rows, 0, ip, rows.Length)
        Return ip
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_Preview IsNot Nothing AndAlso m_Preview.Image IsNot Nothing Then
            m_Preview.Image.Dispose()
            m_Preview.Image = Nothing
        End If
        m_Preview = Nothing
    End Sub
End Class
