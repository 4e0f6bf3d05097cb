''' <summary>
''' Drives the camera library in the order a picture form uses it: start, enumerate, connect, then
''' release a shot. A solid red 40 by 20 PNG in a fresh temp folder is named in the scene
''' environment variable before the Camera is built. The handlers copy the device list and the
''' connected name into locals, so each assert sees what the preceding call's event delivered.
''' </summary>
Public Class CameraTests
    ' As frmPic does: start, enumerate (the list arrives through DeviceListEventArgs), connect to
    ' the listed name (handed back through ConnectionEventArgs) and release a shot to a file.
    <Fact>
    Public Sub EnumeratesConnectsAndTakesAShot()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim scene As String = Path.Combine(dir, "scene.png")
        Using bmp As New Bitmap(40, 20)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.Red)
            End Using
            bmp.Save(scene, Imaging.ImageFormat.Png)
        End Using
        Environment.SetEnvironmentVariable("PELLAVAN_CAMERA_SCENE", scene)
        Dim camera As New Camera()
        Dim names As List(Of String) = Nothing
        Dim connectedName As String = Nothing
        AddHandler camera.DevicesEnumerated, Sub(s, e) names = e.DeviceNames
        AddHandler camera.Connected, Sub(s, e) connectedName = e.CameraName
        Assert.True(camera.StartSDK())
        camera.GetDevices()
        Assert.Single(names)
        camera.Connect(names(0))
        Assert.Equal(names(0), connectedName)
        Dim shot As String = Path.Combine(dir, "shot.jpg")
        camera.AsyncRelease(shot)
        ' The release returns before the file exists, so this polls up to 100 times at 100 ms; if
        ' the file never appears, the Bitmap load below throws.
        For i As Integer = 1 To 100
            If File.Exists(shot) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Using img As New Bitmap(shot)
            Assert.Equal(New Size(40, 20), img.Size)
        End Using
    End Sub
End Class
