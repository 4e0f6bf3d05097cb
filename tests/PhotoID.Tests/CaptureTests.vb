' A photo (frmPic: file, camera, webcam, scanner; zoom, pan, accept) and a signature
' (frmSig: pad, clear, file, cancel) taken for a record in issue mode; then the rules they rest on.
<Collection("PhotoID")>
Public Class CaptureTests

    ''' <summary>
    ''' Reflection flags for the protected and private members the tests reach: event raisers,
    ''' fitImage, getTempFileName and private fields.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ' A layout with a camera and a signature layer named after [Custom.Name], in issue mode on the
    ' record "Ann", as the user gets there.
    Private Shared Sub IssueCard()
        ' frmPic reads the device list from the data folder, else from beside the program.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Equipment.lst"), Path.Combine(Start(), "Equipment.lst"))
        ' A header row and one record, Ann in HR; the layer links later name the saved files after
        ' that Name.
        Dim strCsv As String = Path.Combine(NewFolder(), "rows.csv")
        File.WriteAllLines(strCsv, {"Name,Dept", "Ann,HR"})
        UI(Sub()
               ' Queued before the click, so the dialog that New opens is answered with Card1.
               OnDialog(Typed("Card1"))
               MainForm.WeltevelMenu1.btnNew.PerformClick()
               DataPane.rbtnCustom.Checked = True
               ImportTextFileEX(strCsv, "tblESSI")
               gFormFront.FaceSelected()
               For Each strKind As String In {"Camera", "Signature"}
                   ' Each button is found by its caption among all nested controls of the menu;
                   ' Camera then Signature gives the layers addressed later as Camera1 and
                   ' Signature2.
                   AllControls(MainForm.WeltevelMenu1).OfType(Of Button)().First(Function(b) b.Text = strKind).PerformClick()
               Next
               ' Late bound through CObj because uProperties is no Control member; naming by
               ' [Custom.Name] is why Ann's files come out as Ann.jpg and Ann.gif.
               CObj(gFormFront.Controls("Camera1")).uProperties.NamingLink = "[Custom.Name]"
               CObj(gFormFront.Controls("Signature2")).uProperties.NamingLink = "[Custom.Name]"
               MainForm.WeltevelMenu1.chkMain.Checked = True
               Dim grid As DataGridView = MainForm.gridDB1
               grid.CurrentCell = grid.Rows(0).Cells("Name")
               ' OnCellDoubleClick is protected, so it is raised by reflection on Ann's Name cell,
               ' as a user's double click would.
               GetType(DataGridView).GetMethod("OnCellDoubleClick", Hidden).Invoke(grid, {New DataGridViewCellEventArgs(grid.CurrentCell.ColumnIndex, 0)})
           End Sub)
    End Sub

    ' A click on the card's camera or signature picture (frmRender opens frmPic or frmSig).
    Private Shared Sub ClickLayer(ByVal name As String)
        ' Raises the protected OnClick of the named control on the rendered front face.
        GetType(Control).GetMethod("OnClick", Hidden).Invoke(gRenderFront.Controls(name), {EventArgs.Empty})
    End Sub

    Private Shared Function Pic() As frmPic
        ' The My.Forms default instance, which is the form the layer click shows, so tests reach
        ' the open form's controls.
        Return Global.PhotoID.My.MyProject.Forms.frmPic
    End Function

    Private Shared Function Images() As String
        ' The status strip's workspace, then the layout name and "_images\", ending in a separator
        ' so a file name can be appended.
        Return MainForm.tssWorkspace.Text & gCurrLayout & "_images\"
    End Function

    ' A picture saved in the layout's _images folder (read through the file system, which maps "\").
    Private Shared Function Saved(ByVal name As String) As Bitmap
        ' The bytes are read first so the Bitmap does not hold the file open, which would block
        ' overwriting it later in the same test.
        Return New Bitmap(New MemoryStream(File.ReadAllBytes(Images() & name)))
    End Function

    Private Shared Function RecordValue(ByVal field As String) As String
        Dim dt As New DataTable
        ' The Jet stand-in keeps the layout's database as an SQLite file.
        Using da As New SqliteDataAdapter("SELECT " & field & " FROM tblESSI WHERE Name = 'Ann'", "Data Source=" & gCustomDB.Replace("\", "/"))
            da.Fill(dt)
        End Using
        ' A null link reads as an empty string, the same as a link never set.
        Return If(IsDBNull(dt.Rows(0)(0)), "", CStr(dt.Rows(0)(0)))
    End Function

    ' An answer for the open file dialog: types the file's path and presses Open.
    Private Shared Function OpenFile(ByVal strFile As String) As Action(Of Form)
        Return Sub(f)
                   ' The exact ComboBox type with DropDown style is taken as the file name box;
                   ' subclasses and drop-down lists are passed over.
                   AllControls(f).OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = strFile
                   Press("Open")(f)
               End Sub
    End Function

    Private Shared Sub Mouse(ByVal ctl As Control, ByVal strEvent As String, ByVal p As Point)
        ' Left button, one click, no wheel delta; the point is in the control's own coordinates.
        GetType(Control).GetMethod("OnMouse" & strEvent, Hidden).Invoke(ctl, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
    End Sub

    ' A pen stroke on the pad: press, move through the points, lift.
    Private Shared Sub Draw(ByVal pad As Control, ByVal ParamArray points() As Point)
        Mouse(pad, "Down", points(0))
        For Each p As Point In points.Skip(1)
            Mouse(pad, "Move", p)
        Next
        ' Up repeats the last point, so the stroke ends where it was drawn.
        Mouse(pad, "Up", points.Last())
    End Sub

    ' The dark pixels of the pad's signature image.
    Private Shared Function Ink(ByVal pad As Topaz.SigPlusNET) As Integer
        Using bmp As Bitmap = pad.GetSigImage()
            ' Walks every pixel by one index, with x = i Mod width and y = i \ width: in a 500
            ' wide image, i = 1001 is (1, 2). A red channel under 128 counts as ink.
            Return Enumerable.Range(0, bmp.Width * bmp.Height).Count(Function(i) bmp.GetPixel(i Mod bmp.Width, i \ bmp.Width).R < 128)
        End Using
    End Function

    Private Shared Function CallHidden(ByVal obj As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return obj.GetType().GetMethod(name, Hidden).Invoke(obj, args)
    End Function

    ' Red, green, blue and yellow quarters (top left, top right, bottom left, bottom right).
    Private Shared Function Quarters(ByVal w As Integer, ByVal h As Integer, ByVal strFile As String) As String
        Using bmp As New Bitmap(w, h), g As Graphics = Graphics.FromImage(bmp)
            ' Integer halves: with an odd size, the right and bottom quarters take the extra
            ' pixel, so w = 5 gives 2 and 3 columns.
            g.FillRectangle(Brushes.Red, 0, 0, w \ 2, h \ 2)
            g.FillRectangle(Brushes.Lime, w \ 2, 0, w - w \ 2, h \ 2)
            g.FillRectangle(Brushes.Blue, 0, h \ 2, w \ 2, h - h \ 2)
            g.FillRectangle(Brushes.Yellow, w \ 2, h \ 2, w - w \ 2, h - h \ 2)
            strFile = Path.Combine(NewFolder(), strFile)
            ' The extension picks GIF; every other name saves as JPEG.
            bmp.Save(strFile, If(strFile.EndsWith(".gif"), ImageFormat.Gif, ImageFormat.Jpeg))
        End Using
        Return strFile
    End Function

    Private Shared Function Near(ByVal c As Color, ByVal expected As Color) As Boolean
        ' Each channel must lie within 59 of the expected one, enough to pass JPEG's colour loss.
        Return Math.Abs(CInt(c.R) - expected.R) < 60 And Math.Abs(CInt(c.G) - expected.G) < 60 And Math.Abs(CInt(c.B) - expected.B) < 60
    End Function

    <Fact>
    Public Sub PhotoFromFile_ZoomPanAccept_SavedShownAndStored()
        IssueCard()
        Dim strScene As String = Quarters(800, 600, "scene.jpg")
        UI(Sub()
               ClickLayer("Camera1")
               Dim frm As frmPic = Pic()
               Assert.True(frm.Visible)
               Assert.False(MainForm.pnlDB.Enabled)
               ' The device list comes in a fixed order, with the file entry last.
               Assert.Equal({"PELLAVAN Camera", "Webcam:0", "WIA Scanner", "From file..."}, frm.cboDevices.Items.Cast(Of String)().ToArray())
               frm.cboDevices.SelectedItem = "From file..."
               ' Registered before Preview, so the file dialog that Preview opens gets the scene's
               ' path.
               OnDialog(OpenFile(strScene))
               frm.btnPreview.PerformClick()
               Assert.Equal(New Size(800, 600), frm.picCam.Image.Size)
               Dim size0 As Size = frm.picCam.Size
               frm.btnZoomIn.PerformClick()
               ' One zoom step adds 2.5 percent of the height, rounded: 480 high becomes
               ' CInt(492.0) = 492.
               Assert.Equal(CInt(size0.Height * 1.025), frm.picCam.Height)
               frm.btnZoomOut.PerformClick()
               Dim scroll0 As Point = frm.pnlImage.AutoScrollPosition
               Mouse(frm.picCam, "Down", New Point(100, 100))
               Mouse(frm.picCam, "Move", New Point(70, 80))
               ' The scroll position shifts by the drag's own offset, here 30 left and 20 up.
               Assert.Equal(New Point(scroll0.X - 30, scroll0.Y - 20), frm.pnlImage.AutoScrollPosition)
               frm.btnAccept.PerformClick()
               Assert.False(frm.Visible)
               Assert.True(MainForm.pnlDB.Enabled)
               Using img As Bitmap = Saved("Ann.jpg")
                   ' The saved crop is the panel's size less 17 each way.
                   Assert.Equal(New Size(frm.pnlImage.Width - 17, frm.pnlImage.Height - 17), img.Size)
                   ' The card shows the new photo in place of the layer's placeholder.
                   Assert.Equal(img.Size, CType(gRenderFront.Controls("Camera1"), PictureBox).Image.Size)
               End Using
           End Sub)
        ' Only the file name is stored, not its folder.
        Assert.Equal("Ann.jpg", RecordValue("PhotoLink"))
    End Sub

    ' A record saved before with two fields at once (as the grid commits a row): the links of the
    ' photo and the signature accepted next still reach the database.
    <Fact>
    Public Sub LinksReachTheDatabaseForARecordSavedBefore()
        IssueCard()
        Dim strScene As String = Quarters(400, 300, "scene.jpg")
        UI(Sub()
               Dim rec As DataRowView = MainForm.gridDB1.Rows(0).DataBoundItem
               ' Two fields are changed in one edit and committed through UpdateDBGrid, leaving
               ' PhotoLink at old.jpg for the accept to overwrite.
               rec.BeginEdit()
               rec("Dept") = "IT"
               rec("PhotoLink") = "old.jpg"
               rec.EndEdit()
               MainForm.UpdateDBGrid()
               ClickLayer("Camera1")
               Pic().cboDevices.SelectedItem = "From file..."
               OnDialog(OpenFile(strScene))
               Pic().btnPreview.PerformClick()
               Pic().btnAccept.PerformClick()
               ' Queued before the signature layer is clicked, since frmSig opens modally: the
               ' answer draws one stroke and accepts.
               OnDialog(Sub(f)
                            Draw(CType(f, frmSig).SigPlusNET1, New Point(20, 100), New Point(200, 110))
                            CType(f, frmSig).btnAccept.PerformClick()
                        End Sub)
               ClickLayer("Signature2")
           End Sub)
        Assert.Equal({"Ann.jpg", "Ann.gif"}, {RecordValue("PhotoLink"), RecordValue("SignatureLink")})
    End Sub

    <Fact>
    Public Sub SecondAcceptOnTheSameNameAsksBeforeReplacing()
        IssueCard()
        Dim strFirst As String = Quarters(400, 400, "first.jpg")
        UI(Sub()
               ClickLayer("Camera1")
               Pic().cboDevices.SelectedItem = "From file..."
               OnDialog(OpenFile(strFirst))
               Pic().btnPreview.PerformClick()
               Pic().btnAccept.PerformClick()
               ' The first save's bytes, used to tell whether a later accept overwrote the file.
               Dim bytes0() As Byte = File.ReadAllBytes(Images() & "Ann.jpg")
               ClickLayer("Camera1")
               Mouse(Pic().picCam, "Down", New Point(0, 0))
               ' A drag from the corner moves the view, so the second crop differs from the first.
               Mouse(Pic().picCam, "Move", New Point(-200, -200))
               ' Queued before the accept, so the replace question is answered No and the first
               ' file stays.
               Reply("No")
               Pic().btnAccept.PerformClick()
               ' The question names the full path, then a line break, then asks to replace.
               Assert.Contains("File: " & Images() & "Ann.jpg" & vbCrLf & "Do you want to replace?", Messages)
               Assert.Equal(bytes0, File.ReadAllBytes(Images() & "Ann.jpg"))
               ClickLayer("Camera1")
               Reply("Yes")
               Pic().btnAccept.PerformClick()
               Assert.NotEqual(bytes0, File.ReadAllBytes(Images() & "Ann.jpg"))
           End Sub)
    End Sub

    <Fact>
    Public Sub PhotoFromCameraStandIn()
        IssueCard()
        Dim strScene As String = Path.Combine(NewFolder(), "scene.jpg")
        ' A noisy scene, so the shot passes the 500000 bytes CamSnap waits for.
        Using bmp As New Bitmap(1200, 900)
            ' The fixed seed keeps the scene the same on every run.
            Dim rnd As New Random(9)
            For y As Integer = 0 To 899
                For x As Integer = 0 To 1199
                    bmp.SetPixel(x, y, Color.FromArgb(rnd.Next(256), rnd.Next(256), rnd.Next(256)))
                Next
            Next
            bmp.Save(strScene, ImageFormat.Jpeg)
        End Using
        ' Set before the form and its Camera are created in this test.
        Environment.SetEnvironmentVariable("PELLAVAN_CAMERA_SCENE", strScene)
        UI(Sub()
               ' A camera handed in before the form loads: the form still finds its layer and devices.
               Using given As New frmPic With {.camera = New PELLAVAN.CameraSDK.Camera}
                   given.Show()
                   Assert.Equal("PELLAVAN Camera", given.cboDevices.Text)
               End Using
               ClickLayer("Camera1")
               Dim frm As frmPic = Pic()
               Assert.Equal("PELLAVAN Camera", frm.cboDevices.Text)
               ' The camera's zoom choice is offered when the camera is the selected device.
               Assert.True(frm.cboCameraZoom.Available)
               frm.btnPreview.PerformClick()
               Assert.Empty(Messages)
               ' The shot keeps the scene's 1200 by 900 size.
               Assert.Equal(New Size(1200, 900), frm.picCam.Image.Size)
               frm.btnAccept.PerformClick()
               Assert.True(File.Exists(Images() & "Ann.jpg"))
           End Sub)
        Assert.Equal("Ann.jpg", RecordValue("PhotoLink"))
    End Sub

    <Fact>
    Public Sub PhotoFromWebcamStandIn()
        IssueCard()
        Environment.SetEnvironmentVariable("PHOTOID_WEBCAM_FRAME", Quarters(320, 240, "frame.jpg"))
        UI(Sub()
               ClickLayer("Camera1")
               Dim frm As frmPic = Pic()
               frm.cboDevices.SelectedItem = "Webcam:0"
               ' Choosing the webcam starts a live view in picWebCam; Preview hides it and puts
               ' the still into picCam.
               Assert.True(frm.picWebCam.Visible)
               Assert.NotNull(frm.picWebCam.Image)
               frm.btnPreview.PerformClick()
               Assert.False(frm.picWebCam.Visible)
               Dim bmp As Bitmap = frm.picCam.Image
               ' The 320 by 240 frame comes out at 640 by 480, so the sample points lie well
               ' inside the red and yellow quarters.
               Assert.Equal(New Size(640, 480), bmp.Size)
               ' The bottom-up frame is turned upright.
               Assert.True(Near(bmp.GetPixel(20, 20), Color.Red))
               Assert.True(Near(bmp.GetPixel(620, 460), Color.Yellow))
               frm.btnAccept.PerformClick()
               Assert.True(File.Exists(Images() & "Ann.jpg"))
           End Sub)
    End Sub

    <Fact>
    Public Sub ScannerEntryEndsWithoutPictureWhenTheScanFails()
        IssueCard()
        UI(Sub()
               ClickLayer("Camera1")
               Pic().cboDevices.SelectedItem = "WIA Scanner"
               Pic().btnPreview.PerformClick()
               ' The failed scan ends quietly, with no picture and no message.
               Assert.Null(Pic().picCam.Image)
               Assert.Empty(Messages)
           End Sub)
        Assert.False(ScanAcquireImage(Path.Combine(NewFolder(), "scan.jpg")))
    End Sub

    <Fact>
    Public Sub SignatureDrawnOnThePad_SavedAsGifShownAndStored()
        IssueCard()
        UI(Sub()
               OnDialog(Sub(f)
                            Dim frm As frmSig = CType(f, frmSig)
                            ' Three points make a two-segment stroke across the pad.
                            Draw(frm.SigPlusNET1, New Point(20, 100), New Point(100, 20), New Point(200, 110))
                            frm.btnAccept.PerformClick()
                        End Sub)
               ClickLayer("Signature2")
               Assert.Empty(Messages)
               Using img As Bitmap = Saved("Ann.gif")
                   Assert.Equal(ImageFormat.Gif, img.RawFormat)
                   ' The GIF is 500 by 150, the same size the card shows below.
                   Assert.Equal(New Size(500, 150), img.Size)
               End Using
               Assert.Equal(New Size(500, 150), CType(gRenderFront.Controls("Signature2"), PictureBox).Image.Size)
           End Sub)
        Assert.Equal("Ann.gif", RecordValue("SignatureLink"))
    End Sub

    <Fact>
    Public Sub SignatureClearedThenCancelled_SavesNothing()
        IssueCard()
        Dim inked As New List(Of Integer)
        UI(Sub()
               OnDialog(Sub(f)
                            Dim frm As frmSig = CType(f, frmSig)
                            Draw(frm.SigPlusNET1, New Point(20, 20), New Point(200, 100))
                            ' Dark pixels are counted after the stroke, then after Clear; Cancel
                            ' then leaves no file and no link.
                            inked.Add(Ink(frm.SigPlusNET1))
                            frm.btnClear.PerformClick()
                            inked.Add(Ink(frm.SigPlusNET1))
                            frm.btnCancel.PerformClick()
                        End Sub)
               ClickLayer("Signature2")
               Assert.False(File.Exists(Images() & "Ann.gif"))
           End Sub)
        Assert.True(inked(0) > 100)
        Assert.Equal(0, inked(1))
        Assert.Equal("", RecordValue("SignatureLink"))
    End Sub

    <Fact>
    Public Sub SignatureFromFileIsCopiedUnchanged()
        IssueCard()
        Dim strFile As String = Quarters(120, 40, "sig.gif")
        Dim shown As Boolean, bOpenAfterFailure As Boolean
        UI(Sub()
               ' An existing Ann.gif makes the accept ask whether to replace it.
               File.WriteAllText(Images() & "Ann.gif", "older")
               ' The file dialog opens from within the modal frmSig: the next answers take it.
               OnDialog(Sub(f) f.BeginInvoke(New Action(AddressOf CType(f, frmSig).btnOpen.PerformClick)))
               OnDialog(OpenFile(strFile))
               OnDialog(Sub(f)
                            shown = CType(f, frmSig).picSig.Visible
                            ' Posted again, so the steps below run once the form has shown the
                            ' opened file.
                            f.BeginInvoke(Sub()
                                              ' The opened file gone: the failure is shown and the form stays.
                                              Dim bytes() As Byte = File.ReadAllBytes(strFile)
                                              File.Delete(strFile)
                                              ' With the source gone, the accept fails: a message
                                              ' starting "Save signature failed!" is shown and the
                                              ' form stays open.
                                              CType(f, frmSig).btnAccept.PerformClick()
                                              bOpenAfterFailure = f.Visible
                                              File.WriteAllBytes(strFile, bytes)
                                              ' Replacing declined, then accepted.
                                              Reply("No")
                                              CType(f, frmSig).btnAccept.PerformClick()
                                              Reply("Yes")
                                              CType(f, frmSig).btnAccept.PerformClick()
                                          End Sub)
                        End Sub)
               ClickLayer("Signature2")
               Assert.Equal(File.ReadAllBytes(strFile), File.ReadAllBytes(Images() & "Ann.gif"))
               ' No copy of the source with "old" appended to its name is left behind.
               Assert.False(File.Exists(strFile & "old"))
           End Sub)
        Assert.True(shown)
        Assert.True(bOpenAfterFailure)
        Assert.Contains(Messages, Function(m) m.StartsWith("Save signature failed!"))
        Assert.Equal("Ann.gif", RecordValue("SignatureLink"))
    End Sub

    <Fact>
    Public Sub PadNotConnectedGivesTheMessageAndTakesNoPen()
        IssueCard()
        Dim state As Integer = -1, inked As Integer = -1
        ' Zero makes the pad report itself not connected; Finally clears it even when an assert
        ' fails, so it does not reach later tests.
        Environment.SetEnvironmentVariable("TOPAZ_SIGPAD_CONNECTED", "0")
        Try
            UI(Sub()
                   OnDialog(Sub(f)
                                Dim frm As frmSig = CType(f, frmSig)
                                state = frm.SigPlusNET1.GetTabletState()
                                Draw(frm.SigPlusNET1, New Point(20, 20), New Point(200, 100))
                                inked = Ink(frm.SigPlusNET1)
                                frm.btnCancel.PerformClick()
                            End Sub)
                   ClickLayer("Signature2")
                   Assert.Contains("Tablet is not connected. Please check connection before continuing", Messages)
               End Sub)
        Finally
            Environment.SetEnvironmentVariable("TOPAZ_SIGPAD_CONNECTED", Nothing)
        End Try
        ' The pad reported state 0 and took no ink from the stroke.
        Assert.Equal(0, state)
        Assert.Equal(0, inked)
    End Sub

    ' fitImage caps each side at 1280 keeping the ratio, then grows the image to cover the panel;
    ' the cover runs last, so it wins over the cap.
    <Fact>
    Public Sub FitImageCapsAt1280AndCoversThePanel()
        IssueCard()
        UI(Sub()
               ClickLayer("Camera1")
               Dim frm As frmPic = Pic()
               Dim pnl As Size = frm.pnlImage.Size
               ' Each case is source width and height, then the expected size. 3000 by 2000 is
               ' capped to 1280 by 853 (1280 / 1.5 = 853.3). 100 by 50 grows to the panel's height
               ' at twice that width, and 50 by 100 to the panel's width at twice that height.
               ' 5000 by 100 fills the height at 50 times its width, past the cap.
               For Each c In {({3000, 2000, 1280, 853}), ({100, 50, pnl.Height * 2, pnl.Height}), ({50, 100, pnl.Width, pnl.Width * 2}), ({5000, 100, pnl.Height * 50, pnl.Height})}
                   ' AutoSize makes the picture box take the image size, so the ratio stored next
                   ' is the image's own.
                   frm.picCam.SizeMode = PictureBoxSizeMode.AutoSize
                   frm.picCam.Image = New Bitmap(c(0), c(1))
                   GetType(frmPic).GetField("dPicRatio", Hidden).SetValue(frm, frm.picCam.Width / frm.picCam.Height)
                   CallHidden(frm, "fitImage")
                   Assert.Equal(New Size(c(2), c(3)), frm.picCam.Size)
               Next
               ' Cancel closes the form opened by the layer click.
               frm.btnCancel.PerformClick()
           End Sub)
    End Sub

    ' After a pan to the bottom right corner the saved crop is the part of the image shown there.
    <Fact>
    Public Sub CropAfterPanIsThePartShown()
        IssueCard()
        Dim strScene As String = Quarters(800, 800, "scene.jpg")
        UI(Sub()
               ClickLayer("Camera1")
               Dim frm As frmPic = Pic()
               frm.cboDevices.SelectedItem = "From file..."
               OnDialog(OpenFile(strScene))
               frm.btnPreview.PerformClick()
               ' A drag of 1000 each way overshoots, so the view stops at the bottom right edge.
               Mouse(frm.picCam, "Down", New Point(1000, 1000))
               Mouse(frm.picCam, "Move", New Point(0, 0))
               ' The view is at the image's bottom right corner (the scroll bars take 16 or 17 pixels).
               Assert.InRange(frm.picCam.Right, frm.pnlImage.Width - 17, frm.pnlImage.Width - 16)
               Assert.InRange(frm.picCam.Bottom, frm.pnlImage.Height - 17, frm.pnlImage.Height - 16)
               frm.btnAccept.PerformClick()
               Using img As Bitmap = Saved("Ann.jpg")
                   ' Both corners of the crop lie in the yellow quarter, so the crop is the part
                   ' of the image shown.
                   Assert.True(Near(img.GetPixel(5, 5), Color.Yellow))
                   Assert.True(Near(img.GetPixel(img.Width - 5, img.Height - 5), Color.Yellow))
               End Using
           End Sub)
    End Sub

    ' The signature GIF: 16 grey levels, black at 0 and white at 15, the entry made transparent.
    <Fact>
    Public Sub SignatureGifHasGreyLevelsWithWhiteLast()
        Dim strFile As String = Path.Combine(NewFolder(), "sig.gif")
        UI(Sub()
               ' The bitmap is 64 by 16: black in columns 0 to 15, mid grey in 16 to 31, white
               ' beyond.
               Using frm As New frmSig, bmp As New Bitmap(64, 16)
                   Using g As Graphics = Graphics.FromImage(bmp)
                       g.Clear(Color.White)
                       g.FillRectangle(Brushes.Black, 0, 0, 16, 16)
                       g.FillRectangle(New SolidBrush(Color.FromArgb(128, 128, 128)), 16, 0, 16, 16)
                   End Using
                   CallHidden(frm, "SaveGIFWithNewColorTable", bmp, strFile)
               End Using
           End Sub)
        Using gif As New Bitmap(strFile)
            Dim pal() As Color = gif.Palette.Entries
            For i As Integer = 0 To 15
                ' Entry i is grey at i times 17, running from 0 to 255.
                Assert.Equal({i * 17, i * 17, i * 17}, {CInt(pal(i).R), CInt(pal(i).G), CInt(pal(i).B)})
            Next
            Dim data As BitmapData = gif.LockBits(New Rectangle(0, 0, 64, 16), ImageLockMode.ReadOnly, PixelFormat.Format8bppIndexed)
            ' Stride can exceed the width, so rows are addressed as row times Stride.
            Dim bits(data.Stride * 16 - 1) As Byte
            Runtime.InteropServices.Marshal.Copy(data.Scan0, bits, 0, bits.Length)
            gif.UnlockBits(data)
            ' Row 8 is sampled at columns 8, 24 and 40, one in each band: black is entry 0, the
            ' grey entry 8 and white entry 15.
            Assert.Equal({0, 8, 15}, {CInt(bits(8 * data.Stride + 8)), CInt(bits(8 * data.Stride + 24)), CInt(bits(8 * data.Stride + 40))})
        End Using
    End Sub

    ' Both forms take their temp files in turn (im1, im2, im3, im1...) whatever folder holds them,
    ' deleting a file left there.
    <Fact>
    Public Sub TempFilesRotateAndStartEmpty()
        Start()
        UI(Sub()
               For Each frm As Form In {New frmPic(), New frmSig()}
                   ' A leftover file at the second temp path, present when each form hands that
                   ' path out.
                   File.WriteAllText(gTempImg2, "old")
                   Dim names = Enumerable.Range(0, 4).Select(Function(i) CStr(CallHidden(frm, "getTempFileName"))).ToArray()
                   ' Both forms begin at the first path and wrap after the third, so the count
                   ' does not carry over from frmPic to frmSig.
                   Assert.Equal({gTempImg1, gTempImg2, gTempImg3, gTempImg1}, names)
                   Assert.False(File.Exists(gTempImg2))
                   frm.Dispose()
               Next
           End Sub)
    End Sub
End Class
