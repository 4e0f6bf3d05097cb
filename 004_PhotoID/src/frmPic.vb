' Acquires a still image for one picture element of a layout from a camera driven through an SDK
' object, a numbered webcam, a scanner or an image file. It shows the image in a scrollable,
' zoomable picture box, saves the part visible in the panel as the element's image and passes that
' path to the front or back renderer. Load reads the device list from the equipment list, finds
' the target control on the front or back form and shapes the panel to that element's aspect
' ratio. Preview fills picCam from the selected source, and fitImage sizes it to cover the panel.
' The zoom buttons and mouse drag then adjust it, and Accept crops and saves it. The camera path
' depends on SDK events setting shared flags while doWait pumps messages, so enumeration and
' connection complete between its polls.
Imports System.Threading
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Drawing.Imaging
Public Class frmPic
    ''' <summary>
    ''' Device table loaded from the equipment list; indexing it by a device name gives that
    ''' device's type, and "camera" selects the SDK path.
    ''' </summary>
    Dim dsCam As New clsXML
#Region " Member Variables "
    ''' <summary>
    ''' dPnlRatio is the element's width over height after rotation; dPicRatio is the acquired
    ''' image's width over height, which fitImage keeps when it clamps or enlarges.
    ''' </summary>
    Private dPnlRatio As Double, dPicRatio As Double = 1
    ''' <summary>
    ''' Current display size of picCam, scaled by the zoom buttons and set by fitImage.
    ''' </summary>
    Private pPicSize As Point
    Public camera As PELLAVAN.CameraSDK.Camera
    Private strTempFile As String = ""
    Private bSDKStarted As Boolean = False
    ''' <summary>
    ''' bCamConStat is 0 before any connection, 1 once connected and -1 after a failed connection;
    ''' only 1 lets DoZoom and CamSnap act, and any value below 1 makes CamSnap call Connect again.
    ''' </summary>
    Private bCamConStat As Short = 0, bDeviceEnumed As Boolean = False
    ''' <summary>
    ''' ds_ip is the frame buffer returned by ds_Webcam.Click; it is freed with FreeCoTaskMem before
    ''' the next grab and in dsCapture_Dispose.
    ''' </summary>
    Dim ds_Webcam As Capture
    Dim ds_ip As IntPtr

#End Region
    Public Sub New()
        InitializeComponent()
        ' picCam_MouseDown has no Handles clause, so it is attached here.
        AddHandler picCam.MouseDown, AddressOf picCam_MouseDown
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Hiding rather than closing keeps the camera connection and webcam alive for the next
        ' use; VisibleChanged re-enables the main form.
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Sends m_ZoomMax to the camera only while connected and only when it differs from the last
    ''' value sent. A maximum below 1, such as the initial -1 or the 0 that Val gives for
    ''' non-numeric text, forces both values to 1. Example: m_ZoomMax 3 and m_Zoom -1 send ZoomPos
    ''' 3, and a second call with 3 sends nothing.
    ''' </summary>
    Private Sub DoZoom()
        If bCamConStat <> 1 Then Exit Sub
        If m_Zoom <> m_ZoomMax Then
            If m_ZoomMax < 1 Then
                m_Zoom = 1
                m_ZoomMax = 1
            Else
                m_Zoom = m_ZoomMax
            End If
            camera.ZoomPos = m_Zoom
        End If
    End Sub

    ''' <summary>
    ''' Releases the camera SDK and any webcam, and clears the shared link name; any error is shown
    ''' rather than thrown.
    ''' </summary>
    Private Sub frmPic_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        Try
            If camera IsNot Nothing Then
                camera.Disconnect()
                camera.EndSDK()
            End If
            If Not ds_Webcam Is Nothing Then dsCapture_Dispose()
            gCamLinkName = ""
        Catch exp As Exception
            MessageBox.Show("Err disconnecting webcam. " & exp.Message)
        End Try
    End Sub
    Private Sub frmPic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dsCam.XMLPath = getEquiptmentPath()
        dsCam.LoadXML("Equipment", True)
        ' gCam is a dotted name: "Front" anywhere in it picks the front form, and the text after
        ' the last dot is the control name, so "a.Front.pic1" gives Controls("pic1") on
        ' gFormFront.
        If gCam.Contains("Front") Then
            m_Cam = DirectCast(gFormFront.Controls(gCam.Substring(gCam.LastIndexOf("."c) + 1)), essiCam)
        Else
            m_Cam = DirectCast(gFormBack.Controls(gCam.Substring(gCam.LastIndexOf("."c) + 1)), essiCam)
        End If
        ' The SDK object and its event handlers are set up only once; if it already exists, the
        ' flags are set as started, enumerated and connected, so CamSnap goes straight to the
        ' shutter release.
        If camera Is Nothing Then
            camera = New PELLAVAN.CameraSDK.Camera
            ' Configure to receive events.
            AddHandler camera.Connected, AddressOf Me.camera_Connected
            AddHandler camera.ConnectionFailed, AddressOf Me.camera_ConnectionFailed
            AddHandler camera.DevicesEnumerated, AddressOf Me.camera_DevicesEnumerated
        Else
            bCamConStat = 1
            bDeviceEnumed = True
            bSDKStarted = True
        End If

        LoadDeviceList()

        ' LoadDeviceList always adds "From file...", so the list is never empty here; selecting
        ' index 0 raises SelectedIndexChanged, which prepares the controls for the first device.
        If cboDevices.Items.Count > 0 Then
            btnPreview.Enabled = True
            cboDevices.SelectedIndex = 0
        End If

        ' At 90 and 270 degree rotations the element's width and height swap.
        If m_Cam.uProperties.Angle = essiCam.ImgRotation.None Or m_Cam.uProperties.Angle = essiCam.ImgRotation.R_180 Then
            dPnlRatio = m_Cam.uProperties.ElementSize.Width / m_Cam.uProperties.ElementSize.Height
        Else
            dPnlRatio = m_Cam.uProperties.ElementSize.Height / m_Cam.uProperties.ElementSize.Width
        End If

        ' The longer side becomes 320 plus 17 for a scrollbar, centred in a 376 square with a
        ' margin of 30. Example: ratio 2 gives 337 by 177, and Top is (376 - 177) / 2 = 99.5,
        ' which VB rounds to 100.
        If dPnlRatio > 1 Then
            pnlImage.Size = New Point(337, 320 / dPnlRatio + 17)
            pnlImage.Top = (376 - pnlImage.Height) / 2
            pnlImage.Left = 30
        Else
            pnlImage.Size = New Point(320 * dPnlRatio + 17, 337)
            pnlImage.Top = 30
            pnlImage.Left = (376 - pnlImage.Width) / 2
        End If

        If Not picCam.Image Is Nothing Then
            picCam.Image.Dispose()
        End If
        ' Cleared last so that VisibleChanged ignores the first show during loading.
        isLoading = False

    End Sub
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Dim bImage, bTempImage As Bitmap
        Try

            ToolStrip2.Visible = True
            If Not picCam.Image Is Nothing Then
                picCam.Image.Dispose()
                picCam.Image = Nothing
            End If
            ' Each branch disposes nothing it hands to picCam; the image is copied with New Bitmap
            ' so the source bitmap, and the file it was read from, can be released at once.
            If cboDevices.Text = "From file..." Then
                ' With the flag False, fitImage centres the scroll position on the loaded image.
                m_FreezeFrame = False
                Dim dgOpen As New OpenFileDialog
                dgOpen.Filter = "JPEG Images (*.jpg,*.jpeg)|*.jpg;*.jpeg|Gif Images (*.gif)|*.gif|Bitmaps (*.bmp)|*.bmp"
                dgOpen.InitialDirectory = My.Forms.frmMain.tssWorkspace.Text & gCurrLayout & "_images"
                If DialogResult.OK = dgOpen.ShowDialog() Then
                    bImage = New Bitmap(dgOpen.FileName)
                    picCam.Image = New Bitmap(bImage)
                    bImage.Dispose()
                    picCam.SizeMode = PictureBoxSizeMode.AutoSize
                    ' AutoSize has just made picCam match the image, so this is the image's own
                    ' aspect ratio.
                    dPicRatio = picCam.Width / picCam.Height
                    fitImage()
                Else
                    Exit Sub
                End If
            ElseIf dsCam(cboDevices.Text) = "camera" Then
                Cursor = System.Windows.Forms.Cursors.WaitCursor
                If CamSnap() Then
                    If FileIO.FileSystem.GetFileInfo(strTempFile).Length = 0 Then
                        MsgBox(strTempFile, , "Snap picture failed. Code 01")
                    Else
                        bTempImage = New Bitmap(strTempFile)
                        Application.DoEvents()
                        picCam.Image = New Bitmap(bTempImage)
                        picCam.SizeMode = PictureBoxSizeMode.AutoSize
                        dPicRatio = picCam.Width / picCam.Height
                        Application.DoEvents()
                        fitImage()
                        bTempImage.Dispose()
                    End If
                Else
                    MsgBox("Snap picture failed. Code 02")
                End If
                Cursor = System.Windows.Forms.Cursors.Default
                ' Set after fitImage, so a snap is centred only while the flag is still False;
                ' later snaps keep the current scroll position.
                m_FreezeFrame = True
            ElseIf cboDevices.Text.Contains("Webcam:") Then
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
                ' The previous frame's buffer is freed before Click returns a new one.
                If ds_ip <> IntPtr.Zero Then
                    Marshal.FreeCoTaskMem(ds_ip)
                    ds_ip = IntPtr.Zero
                End If
                ds_ip = ds_Webcam.Click()
                'pass in width and height so a bitmap object can be created.   
                ' The frame is copied into the bitmap's own memory: under Mono a bitmap that wraps
                ' 24-bit memory it does not own is not drawn.
                Dim bmp As New Bitmap(ds_Webcam.Width, ds_Webcam.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
                Dim bmpData As BitmapData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.WriteOnly, bmp.PixelFormat)
                ' The buffer holds Stride times Height bytes; for example, a stride of 1920 at
                ' height 480 gives 921,600 bytes.
                Dim frame(ds_Webcam.Stride * ds_Webcam.Height - 1) As Byte
                Marshal.Copy(ds_ip, frame, 0, frame.Length)
                Marshal.Copy(frame, 0, bmpData.Scan0, frame.Length)
                bmp.UnlockBits(bmpData)
                bmp.RotateFlip(RotateFlipType.RotateNoneFlipY)
                ' No fitImage here: picCam keeps the 640 by 480 size set when the webcam was
                ' selected, and hiding the live overlay reveals the still.
                picCam.Image = New Bitmap(bmp)
                picWebCam.Visible = False
                bmp.Dispose()
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                m_FreezeFrame = True

            Else
                ' Any device that is neither a camera nor a webcam is treated as a scanner that
                ' writes to the next temp file.
                Dim strFile As String = getTempFileName()
                If ScanAcquireImage(strFile) Then
                    Dim bScanTemp As New Bitmap(strFile)
                    picCam.Image = New Bitmap(bScanTemp)
                    bScanTemp.Dispose()
                    picCam.SizeMode = PictureBoxSizeMode.AutoSize
                    dPicRatio = picCam.Width / picCam.Height
                    fitImage()
                Else
                    Exit Sub
                End If
            End If
        Catch exp As Exception
            MsgBox("Error acquiring image.")
        End Try
    End Sub

    ''' <summary>
    ''' The first call after AutoSize captures the natural size and switches to stretching. The size
    ''' is then limited to 1280 on each side and enlarged to cover the panel, keeping dPicRatio.
    ''' Example: 2000 by 1500 at ratio 1.333 becomes about 1707 by 1280, then 1280 by 960, which
    ''' already covers a 337 by 270 panel.
    ''' </summary>
    Private Sub fitImage()
        If picCam.SizeMode = PictureBoxSizeMode.AutoSize Then
            pPicSize = picCam.Size
            picCam.SizeMode = PictureBoxSizeMode.StretchImage
        End If
        If pPicSize.Y > 1280 Then
            pPicSize.Y = 1280
            pPicSize.X = 1280 * dPicRatio
        End If
        If pPicSize.X > 1280 Then
            pPicSize.X = 1280
            pPicSize.Y = 1280 / dPicRatio
        End If

        ' Small images are enlarged: 200 by 150 in a 337 by 270 panel becomes 360 by 270, and
        ' since 360 is at least 337, the width check leaves it.
        If pPicSize.Y < pnlImage.Height Then
            pPicSize.Y = pnlImage.Height
            pPicSize.X = pnlImage.Height * dPicRatio
        End If
        If pPicSize.X < pnlImage.Width Then
            pPicSize.X = pnlImage.Width
            pPicSize.Y = pnlImage.Width / dPicRatio
        End If

        picCam.Size = pPicSize
        If Not m_FreezeFrame Then
            ' Scrolls to half of the overflow in each direction, centring the image in the panel.
            pnlImage.AutoScrollPosition = New Point(CInt((picCam.Location.X + picCam.Width - pnlImage.ClientRectangle.Width) / 2), CInt((picCam.Location.Y + picCam.Height - pnlImage.ClientRectangle.Height) / 2))
        End If

    End Sub
    Private Sub btnZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomIn.Click
        ' Each click compounds 2.5 percent on pPicSize, for example 400 then 410 then about 420,
        ' until either side of picCam reaches 1280.
        If (picCam.Width < 1280) And (picCam.Height < 1280) Then
            pPicSize.Y = pPicSize.Y * 1.025
            pPicSize.X = pPicSize.X * 1.025
            picCam.Size = pPicSize
        End If
    End Sub
    Private Sub btnZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomOut.Click
        ' Shrinking stops once either side of picCam is within 3 pixels of the panel, so the image
        ' keeps covering it.
        If picCam.Width > pnlImage.Width + 3 And picCam.Height > pnlImage.Height + 3 Then
            pPicSize.Y = pPicSize.Y * 0.975
            pPicSize.X = pPicSize.X * 0.975
            picCam.Size = pPicSize
        End If
    End Sub

    Private Function CropImage() As Boolean

        Dim croppedBitmap, printBitmap As Bitmap
        Try
            ' picCam's location inside the scrolled panel is the negative of the scroll offset, so
            ' this rectangle is the visible region less the 17 pixels kept for scrollbars.
            Dim cropArea As New Rectangle(0 - picCam.Left, 0 - picCam.Top, pnlImage.Width - 17, pnlImage.Height - 17)
            Dim strFileName As String

            If gCamLinkName.Length > 0 Then
                strFileName = gCamLinkName
            Else
                ' Without a link name, the file is named by a 14-digit local timestamp.
                strFileName = Date.Now.ToString("yyyyMMddHHmmss")
            End If

            ' The image is resampled to the size shown on screen, so cropArea's screen pixels map
            ' directly onto it.
            Dim displayBitmap As New Bitmap(picCam.Image, picCam.Width + 1, picCam.Height + 1)
            croppedBitmap = New Bitmap(pnlImage.Width - 17, pnlImage.Height - 17)
            Dim grDraw As Graphics = Graphics.FromImage(croppedBitmap)
            grDraw.DrawImage(displayBitmap, 0, 0, cropArea, GraphicsUnit.Pixel)
            grDraw.Dispose()
            displayBitmap.Dispose()
            m_ResultImage = My.Forms.frmMain.tssWorkspace.Text & gCurrLayout & "_images\" & strFileName & ".jpg"
            If FileIO.FileSystem.FileExists(m_ResultImage) Then
                Dim dgRes As DialogResult = MessageBox.Show("File: " + m_ResultImage + vbCrLf + "Do you want to replace?", "Warning", MessageBoxButtons.YesNo)
                If dgRes = Windows.Forms.DialogResult.Yes Then
                    FileIO.FileSystem.DeleteFile(m_ResultImage)
                Else
                    ' Declining to replace returns False, so Accept only hides the form.
                    Return False
                End If
            End If
            ' The path is built with backslashes and converted to the platform separator just
            ' before saving.
            croppedBitmap.Save(m_ResultImage.Replace("\"c, Path.DirectorySeparatorChar))
            Return True
        Catch exp As Exception
            MsgBox("Save image failed. ")
            Return False
        Finally
            ' Runs on every exit, including the early False return.
            If croppedBitmap IsNot Nothing Then croppedBitmap.Dispose()
        End Try

    End Function
    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        ' Only a successful save is rendered; the form hides either way.
        If CropImage() Then
            If gCam.Contains("Front") Then
                gRenderFront.RenderCamPic(m_ResultImage)
            Else
                gRenderBack.RenderCamPic(m_ResultImage)
            End If
        End If
        Me.Hide()
    End Sub

    Private Function getTempFileName() As String
        ' The next name depends on whether the current file name contains "1" or "2"; any other name
        ' gives gTempImg1. An old file is deleted so CamSnap's size check starts from nothing.
        ' Failures to delete are ignored.
        If Path.GetFileName(strTempFile).Contains("1") Then
            strTempFile = gTempImg2
        ElseIf Path.GetFileName(strTempFile).Contains("2") Then
            strTempFile = gTempImg3
        Else
            strTempFile = gTempImg1
        End If
        Try
            If Dir(strTempFile) <> "" Then FileSystem.Kill(strTempFile)
        Catch exp As Exception
        End Try
        Return strTempFile
    End Function

    Private Sub camera_Connected(ByVal sender As System.Object, ByVal e As PELLAVAN.CameraSDK.ConnectionEventArgs)
        bCamConStat = 1
        ' DoZoom is called after the flag is set, because it does nothing until the status is 1.
        DoZoom()
    End Sub
    Private Sub camera_ConnectionFailed(ByVal sender As System.Object, ByVal e As PELLAVAN.CameraSDK.ConnectionEventArgs)
        MsgBox("Camera connection failed. ")
        ' -1 stays below 1, so the next CamSnap tries to connect again.
        bCamConStat = -1
    End Sub
    Private Sub camera_DevicesEnumerated(ByVal sender As System.Object, ByVal e As PELLAVAN.CameraSDK.DeviceListEventArgs)
        ' The names go to a buffer combo; CamSnap relies only on the flag.
        Me.cboCamDevBuf.DataSource = e.DeviceNames
        bDeviceEnumed = True
    End Sub
    ''' <summary>
    ''' Five 200 ms sleeps per second, pumping messages between them so SDK events and the UI run on
    ''' this thread.
    ''' </summary>
    Private Sub doWait(ByVal intSeconds As Integer)
        Dim i As Integer
        For i = 0 To 5 * intSeconds - 1
            Application.DoEvents()
            Thread.Sleep(200)
        Next
    End Sub
    ''' <summary>
    ''' Starts the SDK and enumerates devices, each only once, then waits 1 s and connects by the
    ''' selected device name before waiting 2 s more. It then releases the shutter to the next temp
    ''' file and polls 21 times, about once a second, until the file exists and reaches 500000
    ''' bytes. The function returns True whenever the camera was connected, even if the file never
    ''' arrived or the capture raised an error, and returns the default False on either early exit.
    ''' </summary>
    Private Function CamSnap() As Boolean

        If Not bSDKStarted Then
            bSDKStarted = camera.StartSDK()
        End If
        If bSDKStarted And Not bDeviceEnumed Then
            camera.GetDevices()
        End If
        doWait(1)
        If Not bDeviceEnumed Then Exit Function
        If bDeviceEnumed And bCamConStat < 1 Then
            camera.Connect(Trim(cboDevices.Text))
        End If
        doWait(2)
        If bCamConStat = 1 Then
            Try

                camera.AsyncRelease(getTempFileName())
                For i As Integer = 0 To 20
                    If Dir(strTempFile) = "" Then
                        doWait(1)

                    ElseIf FileIO.FileSystem.GetFileInfo(strTempFile).Length < 500000 Then
                        doWait(1)
                    Else
                        Exit For
                    End If
                Next


            Catch exp As Exception
                System.Windows.Forms.MessageBox.Show(Me, "Capture error.")
            End Try
            Application.DoEvents()
        Else
            Exit Function
        End If
        Return True
    End Function

    Private Sub picCam_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' A left press starts a pan from this point of the image; MouseMove scrolls by the drag.
        If e.Button = Windows.Forms.MouseButtons.Left Then m_PanPoint = e.Location
    End Sub

    Private Sub LoadDeviceList()
        ' The devices of Equipment.lst in stored order, then the file choice.
        cboDevices.Items.Clear()
        For Each row As DataRow In dsCam.GetDataTable().Rows
            cboDevices.Items.Add(row("Key"))
        Next
        cboDevices.Items.Add("From file...")
    End Sub

    ''' <summary>
    ''' AutoScrollPosition reads back as negative values, so subtracting them gives a positive
    ''' offset. Example: a scroll of 50 reads -50, and a drag of 10 gives 10 - (-50) = 60. Because
    ''' m_PanPoint is in picCam's coordinates and picCam moves with the scroll, the grabbed point
    ''' stays under the cursor.
    ''' </summary>
    Private Sub picCam_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picCam.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim DeltaX As Integer = m_PanPoint.X - e.X
            Dim DeltaY As Integer = m_PanPoint.Y - e.Y
            pnlImage.AutoScrollPosition = New Point(DeltaX - pnlImage.AutoScrollPosition.X, DeltaY - pnlImage.AutoScrollPosition.Y)
        End If
    End Sub
    Private Sub cboCameraZoom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCameraZoom.SelectedIndexChanged

        ' Val takes the leading number, so "3x" gives 3; the text is kept globally, and selecting
        ' the camera later restores it.
        gCameraZoom = cboCameraZoom.Text
        m_ZoomMax = Val(gCameraZoom)
        DoZoom()
    End Sub

    Private Sub cboDevices_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDevices.SelectedIndexChanged

        ' Hides every source-specific control and releases any webcam, then shows only what the
        ' new selection needs.
        lblCamZoom.Visible = False
        cboCameraZoom.Visible = False
        ToolStrip2.Visible = False
        picWebCam.Visible = False
        dsCapture_Dispose()
        If dsCam(cboDevices.Text) = "camera" Then
            lblCamZoom.Visible = True
            cboCameraZoom.Visible = True
            cboCameraZoom.Text = gCameraZoom
        ElseIf cboDevices.Text.Contains("Webcam:") Then
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            Dim index As Integer = 0
            ' The index is the text after "Webcam:", so "Webcam:1" gives 1; a failed parse leaves
            ' 0.
            Integer.TryParse(cboDevices.Text.Replace("Webcam:", ""), index)
            picCam.Width = 640
            picCam.Height = 480
            picWebCam.Size = New Size(picCam.Size)
            picWebCam.Location = New Point(picCam.Location)
            picWebCam.Visible = True
            ' The live preview draws into picWebCam, overlaid on picCam at the same 640 by 480
            ' size.
            ds_Webcam = New Capture(index, 640, 480, 24, picWebCam)
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End If
    End Sub

    Private Sub frmPic_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If isLoading Then Exit Sub
        If Me.Visible Then
            ' The main form stays disabled while this form is shown, and the live webcam overlay
            ' returns when it reappears.
            My.Forms.frmMain.EnableControls(False)
            If cboDevices.Text.Contains("Webcam:") Then
                picWebCam.Visible = True
            End If
        Else
            My.Forms.frmMain.EnableControls(True)
        End If
    End Sub

    ''' <summary>
    ''' Called when the device changes and when the form is disposed.
    ''' </summary>
    Private Sub dsCapture_Dispose()
        If Not ds_Webcam Is Nothing Then
            ds_Webcam.Dispose()
        End If
        If ds_ip <> IntPtr.Zero Then
            Marshal.FreeCoTaskMem(ds_ip)
            ds_ip = IntPtr.Zero
        End If
    End Sub

    Private Function getEquiptmentPath() As String
        Dim res As String = ""
        ' A list in the application data folder takes precedence over the one beside the
        ' executable.
        res = Path.Combine(gAppDataPath, "Equipment.lst")
        If Not File.Exists(res) Then
            res = Path.Combine(Application.StartupPath, "Equipment.lst")
        End If

        Return res
    End Function

#Region " Private declerations "

    ''' <summary>
    ''' Both values start at -1, so DoZoom sends nothing until a zoom value is chosen.
    ''' </summary>
    Dim m_Zoom As Integer = -1
    Dim m_ZoomMax As Integer = -1
    Dim m_Cam As essiCam
    Dim m_ResultImage As String = ""
    ''' <summary>
    ''' Set by MouseDown in picCam's coordinates and read by MouseMove.
    ''' </summary>
    Private m_PanPoint As New Point
    Private m_FreezeFrame As Boolean = False
    Private isLoading As Boolean = True
#End Region
End Class
