' Print a card, batch print, run a layout script; then the rules printing rests on.
' The ID printer is the CUPS queue "PDF" (printer-driver-cups-pdf), which writes ~/PDF/*.pdf.
<Collection("PhotoID")>
Public Class PrintTests

    Private Shared ReadOnly PdfDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
    Private Shared ReadOnly People As String() = {"Name,Code,City", "ALICE,1001,Oslo", "BOB,1002,Rome", "CAROL,1003,Oslo", "DAVE,1004,Oslo"}

    ' What the property grid does with an edited value.
    Private Shared Sub SetProp(ByVal obj As Object, ByVal name As String, ByVal value As Object)
        TypeDescriptor.GetProperties(obj)(name).SetValue(obj, value)
    End Sub

    Private Shared Function MenuButton(ByVal text As String) As Button
        Return AllControls(MainForm.WeltevelMenu1).OfType(Of Button)().First(Function(b) b.Text = text)
    End Function

    ' The newest layer the menu put on the face.
    Private Shared Function AddOn(ByVal frm As frmLayout, ByVal kind As String, ByVal x As Integer, ByVal y As Integer) As Object
        Dim before As Control() = frm.Controls.Cast(Of Control).ToArray()
        frm.FaceSelected()
        MenuButton(kind).PerformClick()
        Dim layer As Object = frm.Controls.Cast(Of Control).Except(before).Single(Function(c) c.GetType.Name.StartsWith("essi"))
        layer.uProperties.Location = New Point(x, y)
        Return layer
    End Function

    ' Card1, front and back, printer PDF, as the user builds it: every kind of element on the
    ' front (a text and a rotated text with field tags, image, shape, barcode, rich text), a text
    ' on the back, the tracks; Custom data of four people imported; then issue mode.
    Private Shared Function IssueCard(Optional ByVal strTrack2 As String = ";" & vbLf & "[Custom.Code]-00" & vbLf & "?",
                                      Optional ByVal strTrack3 As String = "") As String
        Dim data As String = Start()
        Dim csv As String = Path.Combine(NewFolder(), "people.txt")
        File.WriteAllLines(csv, People)
        UI(Sub()
               OnDialog(Typed("Card1"))
               MainForm.WeltevelMenu1.btnNew.PerformClick()
               SetProp(MainForm.lProperties, "Back", True)
               SetProp(MainForm.lProperties, "IDPrinter", "PDF")
               AddOn(gFormFront, "Text", 10, 10).uProperties.Text = "Name [Custom.Name]"
               Dim rotated As Object = AddOn(gFormFront, "Text", 250, 10)
               rotated.uProperties.Text = "ROT [Custom.City]"
               rotated.uProperties.ElementSize = New Size(30, 120)
               rotated.uProperties.Angle = 90
               Dim img As Object = AddOn(gFormFront, "Image", 180, 120)
               img.Image = New Bitmap(20, 20)
               Graphics.FromImage(img.Image).Clear(Color.Red)
               AddOn(gFormFront, "Shape", 120, 120)
               AddOn(gFormFront, "Barcode", 10, 50).uProperties.ElementText = "[Custom.Code]"
               AddOn(gFormFront, "RichText", 10, 150).Rtf = "{\rtf1{\fonttbl{\f0 Arial;}}{\colortbl;\red0\green0\blue255;}\f0\fs28 RTB \cf1\b [Custom.City]}"
               AddOn(gFormBack, "Text", 10, 10).uProperties.Text = "Back [Custom.City]"
               MainForm.lProperties.MagTrack1 = "%" & vbLf & "t1 [Custom.Name]" & vbLf & "?"
               MainForm.lProperties.MagTrack2 = strTrack2
               MainForm.lProperties.MagTrack3 = strTrack3
               Global.PhotoID.My.MyProject.Forms.frmDB.rbtnCustom.Checked = True
               ImportTextFileEX(csv, "tblESSI")
               loadCustomFields()
               MainForm.WeltevelMenu1.chkMain.Checked = True
           End Sub)
        Return data
    End Function

    ' Selects record r and renders it as a double click on the grid does.
    Private Shared Sub Pick(ByVal r As Integer)
        MainForm.gridDB1.Rows(r).Selected = True
        gRenderFront.RenderDB()
        gRenderBack.RenderDB()
    End Sub

    ' Runs the print, then waits for CUPS to write the new PDFs; returns them, oldest first.
    Private Shared Function Printed(ByVal nExpected As Integer, ByVal work As Action) As String()
        Directory.CreateDirectory(PdfDir)
        Dim before As String() = Directory.GetFiles(PdfDir, "*.pdf")
        UI(work)
        Dim found As String() = {}
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Threading.Thread.Sleep(500)
            found = Directory.GetFiles(PdfDir, "*.pdf").Except(before).OrderBy(Function(f) File.GetLastWriteTimeUtc(f)).ToArray()
        Loop Until (found.Length >= nExpected And Run("lpstat", "-o") = "") Or sw.Elapsed.TotalSeconds > 60
        Threading.Thread.Sleep(500)
        Return found
    End Function

    Private Shared Function Run(ByVal exe As String, ByVal args As String) As String
        Dim psi As New ProcessStartInfo(exe, args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(psi)
            Dim s As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return s.Trim()
        End Using
    End Function

    Private Shared Function PageText(ByVal pdf As String, ByVal page As Integer) As String
        Return Run("pdftotext", String.Format("-f {0} -l {0} ""{1}"" -", page, pdf))
    End Function

    Private Shared Function Pages(ByVal pdf As String) As Integer
        Return CInt(Run("pdfinfo", """" & pdf & """").Split({vbLf}, StringSplitOptions.None).First(Function(l) l.StartsWith("Pages:")).Substring(6))
    End Function

    ' A page as a picture at 100 dpi, where a unit of the face (1/100 inch) is a pixel.
    Private Shared Function PagePicture(ByVal pdf As String, Optional ByVal page As Integer = 1) As Bitmap
        Dim png As String = Path.Combine(NewFolder(), "page")
        Run("pdftoppm", String.Format("-r 100 -f {2} -l {2} -singlefile -png ""{0}"" ""{1}""", pdf, png, page))
        Return New Bitmap(png & ".png")
    End Function

    ' The size of the face on a page: how far its pale yellow background reaches.
    Private Shared Function FaceSize(ByVal page As Bitmap) As Size
        Dim pale As List(Of Point) = (From i In Enumerable.Range(0, page.Width) From j In Enumerable.Range(0, page.Height)
                                      Where page.GetPixel(i, j).ToArgb() = Color.LightYellow.ToArgb() Select New Point(i, j)).ToList()
        Return New Size(pale.Max(Function(p) p.X) - pale.Min(Function(p) p.X) + 1, pale.Max(Function(p) p.Y) - pale.Min(Function(p) p.Y) + 1)
    End Function

    Private Shared Function Inked(ByVal page As Bitmap, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Boolean
        Return Enumerable.Range(x, w).Any(Function(i) Enumerable.Range(y, h).Any(Function(j) page.GetPixel(i, j).GetBrightness() < 0.4))
    End Function

    Private Shared Function PrintMember(ByVal name As String) As MemberInfo
        Return GetType(frmMain).Assembly.GetType("PhotoID.modPrint").GetMember(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static)(0)
    End Function

    <Fact>
    Public Sub PrintButtonPrintsFrontAndBackWithTheRecord()
        IssueCard()
        ' Saved and reopened, with a short text in a box just large enough for it on screen, and
        ' a pale background picture on each face.
        Dim pale As String = Path.Combine(NewFolder(), "pale.png")
        Using bmp As New Bitmap(4, 4)
            Graphics.FromImage(bmp).Clear(Color.LightYellow)
            bmp.Save(pale, Imaging.ImageFormat.Png)
        End Using
        Dim box As Rectangle
        UI(Sub()
               MainForm.WeltevelMenu1.chkMain.Checked = False
               SetProp(gFormFront.uProperties, "FaceImage", pale)
               SetProp(gFormBack.uProperties, "FaceImage", pale)
               Dim dept As Object = AddOn(gFormFront, "Text", 10, 230)
               dept.uProperties.Text = "Dept: HR"
               dept.uProperties.ElementSize = dept.PreferredSize
               box = dept.Bounds
               MainForm.WeltevelMenu1.btnSave.PerformClick()
               gLayout2Open = "Card1"
               LoadLayout()
               MainForm.WeltevelMenu1.chkMain.Checked = True
           End Sub)
        Dim pdfs As String() = Printed(1, Sub()
                                              Pick(1)
                                              MainForm.WeltevelMenu1.btnPrint.PerformClick()
                                          End Sub)
        Assert.Single(pdfs)
        Assert.Equal(2, Pages(pdfs(0)))
        Dim front As String = PageText(pdfs(0), 1)
        Assert.Contains("Name BOB", front)
        Assert.Contains("Dept: HR", front)
        Assert.DoesNotContain("Back", front)
        Assert.Contains("Back Rome", PageText(pdfs(0), 2))
        ' Rotated text, barcode, rich text, shape and image are drawn as pictures, in place.
        Dim page As Bitmap = PagePicture(pdfs(0))
        Assert.True(Inked(page, 250, 10, 30, 120), "rotated text")
        Assert.True(Inked(page, 10, 50, 150, 50), "barcode")
        Assert.True(Inked(page, 10, 150, 100, 40), "rich text")
        Assert.True(Inked(page, 118, 125, 5, 20), "shape")
        ' The text in its box, none beside or below it.
        Assert.True(Inked(page, box.X, box.Y, box.Width, box.Height), "short text")
        Assert.False(Inked(page, box.Right, box.Y, 30, box.Height) Or Inked(page, box.X, box.Bottom, box.Width + 30, 30), "text out of its box")
        Assert.Equal(Color.Red.ToArgb(), page.GetPixel(230, 180).ToArgb())
        ' Each face prints at its true size, 213 x 337 units of 1/100 inch (the CR80 card).
        For Each p As Integer In {1, 2}
            Dim size As Size = FaceSize(PagePicture(pdfs(0), p))
            Assert.InRange(size.Width, 207, 219)
            Assert.InRange(size.Height, 327, 347)
        Next
        Assert.DoesNotContain(Messages, Function(m) m.Contains("Print"))
    End Sub

    <Fact>
    Public Sub PrinterNotInstalledAsksForOne_CancelStopsWithAMessage()
        IssueCard()
        UI(Sub() SetProp(MainForm.lProperties, "IDPrinter", "NoSuchPrinter"))
        Dim bAsked As Boolean = False
        Dim pdfs As String() = Printed(0, Sub()
                                              Pick(0)
                                              OnDialog(Sub(f)
                                                           bAsked = TypeOf f.Controls(0) Is GroupBox
                                                           Press("Cancel")(f)
                                                       End Sub)
                                              MainForm.WeltevelMenu1.btnPrint.PerformClick()
                                          End Sub)
        Assert.True(bAsked)
        Assert.Empty(pdfs)
        Assert.Contains("No ID printer selected. Print Canceled", Messages)
        ' OK in the dialog prints on the printer chosen there.
        pdfs = Printed(1, Sub()
                              OnDialog(Press("OK"))
                              MainForm.WeltevelMenu1.btnPrint.PerformClick()
                          End Sub)
        Assert.Single(pdfs)
        Assert.Contains("Name ALICE", PageText(pdfs(0), 1))
    End Sub

    <Fact>
    Public Sub BatchPrintsEachFilteredRecord_LogsEachCard()
        Dim data As String = IssueCard()
        UI(Sub()
               gbLog = True
               MainForm.cboFilterField.Text = "City"
               MainForm.txtFilter.Text = "Oslo"
           End Sub)
        Dim pdfs As String() = Printed(3, Sub() MainForm.WeltevelMenu1.btnBatch.PerformClick())
        Assert.Equal({"ALICE", "CAROL", "DAVE"}, pdfs.Select(Function(f) PageText(f, 1).Split(" "c, vbLf(0))(1)).ToArray())
        Assert.All(pdfs, Sub(f) Assert.Contains("Back Oslo", PageText(f, 2)))
        Assert.Equal(3, File.ReadAllLines(Path.Combine(data, "Issue.log")).Count(Function(l) l.EndsWith("\Card1\" & gUserName)))
        UI(Sub() gbLog = False)
    End Sub

    <Fact>
    Public Sub ScriptListsTheLayoutsScripts_RunsOneWithMain_RefusesOneWithout()
        Dim data As String = Start()
        UI(Sub()
               OnDialog(Typed("Card1"))
               MainForm.WeltevelMenu1.btnNew.PerformClick()
           End Sub)
        Dim images As String = Path.Combine(data, "Layouts", "Card1_images")
        Directory.CreateDirectory(images)
        File.WriteAllText(Path.Combine(images, "Good.vbs"), "Sub Main" & vbCrLf & "  x = 1" & vbCrLf & "End Sub")
        File.WriteAllText(Path.Combine(images, "Bad.vbs"), "Sub Other" & vbCrLf & "End Sub")
        File.WriteAllText(Path.Combine(images, "notes.txt"), "")
        File.WriteAllText(Path.Combine(images, "Gone.vbs"), "Sub Main" & vbCrLf & "End Sub")
        Dim listed As String() = Nothing, shown As String = Nothing, kept As String = Nothing, bOpenAfterBad As Boolean, bOpenAfterGood As Boolean
        UI(Sub()
               OnDialog(Sub(f)
                            Dim dlg As frmScript = CType(f, frmScript)
                            listed = dlg.lstScript.Items.Cast(Of String).OrderBy(Function(s) s).ToArray()
                            ' A listed script gone before it is picked leaves nothing of the one before.
                            dlg.lstScript.SelectedItem = "Good.vbs"
                            File.Delete(Path.Combine(images, "Gone.vbs"))
                            dlg.lstScript.SelectedItem = "Gone.vbs"
                            kept = dlg.txtScript.Text
                            dlg.lstScript.SelectedItem = "Bad.vbs"
                            ' Run's message box is answered in the dialog's own loop.
                            dlg.BeginInvoke(New Action(AddressOf dlg.btnRun.PerformClick))
                        End Sub)
               OnDialog(Sub(f)
                            Dim dlg As frmScript = CType(f, frmScript)
                            bOpenAfterBad = dlg.Visible
                            dlg.lstScript.SelectedItem = "Good.vbs"
                            shown = dlg.txtScript.Text
                            dlg.btnRun.PerformClick()
                            bOpenAfterGood = dlg.Visible
                        End Sub)
               MainForm.WeltevelMenu1.btnScript.PerformClick()
           End Sub)
        Assert.Equal({"Bad.vbs", "Gone.vbs", "Good.vbs"}, listed)
        Assert.Equal("", kept)
        Assert.True(bOpenAfterBad)
        Assert.Contains("Run script ERROR!", Messages)
        Assert.StartsWith("Sub Main", shown)
        Assert.False(bOpenAfterGood)
    End Sub

    ' Rules: only a track with a non-empty middle line is written; track 1 in capitals, the
    ' middle line of the others keeps its digits only; line feeds go.
    <Fact>
    Public Sub TracksWrittenAndCleaned()
        Dim clean As MethodInfo = PrintMember("CleanMagValue")
        Assert.Equal("%T1 BOB?", clean.Invoke(Nothing, {"%" & vbLf & "t1 bob" & vbLf & "?", True}))
        Assert.Equal(";100200?", clean.Invoke(Nothing, {";" & vbLf & "1002-00" & vbLf & "?", False}))
        Assert.Equal("A1234", clean.Invoke(Nothing, {"A" & vbLf & "12-34", False}))

        IssueCard(";" & vbLf & vbLf & "?", "NOLINES")
        Dim pdfs As String() = Printed(1, Sub()
                                              Pick(1)
                                              MainForm.WeltevelMenu1.btnPrint.PerformClick()
                                          End Sub)
        Dim back As String = PageText(pdfs(0), 2).Replace(vbLf, "").Replace(" ", "")
        Assert.Contains("%T1BOB?", back)
        Assert.DoesNotContain(";?", back)
        Assert.DoesNotContain("NOLINES", back)
    End Sub

    ' Rules: DrawPictureBox stretches (StretchImage, AutoSize), centres or crops the middle
    ' (CenterImage) and copies the top left (Normal).
    <Fact>
    Public Sub DrawPictureBoxSizeModes()
        Dim draw As MethodInfo = PrintMember("DrawPictureBox")
        ' A 40x40 image: red left half, blue right half.
        Dim img As New Bitmap(40, 40)
        Using g As Graphics = Graphics.FromImage(img)
            g.FillRectangle(Brushes.Red, 0, 0, 20, 40)
            g.FillRectangle(Brushes.Blue, 20, 0, 20, 40)
        End Using
        Dim paint = Function(mode As PictureBoxSizeMode, w As Integer) As Bitmap
                        Dim page As New Bitmap(100, 100)
                        Using g As Graphics = Graphics.FromImage(page)
                            g.Clear(Color.White)
                            Dim pic As New PictureBox With {.Image = img, .SizeMode = mode}
                            draw.Invoke(Nothing, {pic, g, 10, 10, w, 20})
                        End Using
                        Return page
                    End Function
        For Each mode In {PictureBoxSizeMode.StretchImage, PictureBoxSizeMode.AutoSize}
            Dim page As Bitmap = paint(mode, 80)
            Assert.Equal(Color.Red.ToArgb(), page.GetPixel(15, 15).ToArgb())
            Assert.Equal(Color.Blue.ToArgb(), page.GetPixel(85, 25).ToArgb())
            Assert.Equal(Color.White.ToArgb(), page.GetPixel(85, 35).ToArgb())
        Next
        ' Centred: 80 wide box, image at 30..70 across; 20 high box crops the middle rows.
        Dim centred As Bitmap = paint(PictureBoxSizeMode.CenterImage, 80)
        Assert.Equal(Color.White.ToArgb(), centred.GetPixel(25, 15).ToArgb())
        Assert.Equal(Color.Red.ToArgb(), centred.GetPixel(35, 15).ToArgb())
        Assert.Equal(Color.Blue.ToArgb(), centred.GetPixel(65, 29).ToArgb())
        Assert.Equal(Color.White.ToArgb(), centred.GetPixel(75, 15).ToArgb())
        ' Normal: the top left 10x20 pixels fill the 10x20 box; all red.
        Dim normal As Bitmap = paint(PictureBoxSizeMode.Normal, 10)
        Assert.Equal(Color.Red.ToArgb(), normal.GetPixel(19, 29).ToArgb())
        Assert.Equal(Color.White.ToArgb(), normal.GetPixel(21, 15).ToArgb())
        ' Zoom: the whole image at half size (20x20), centred across the 80 wide box.
        Dim zoomed As Bitmap = paint(PictureBoxSizeMode.Zoom, 80)
        Assert.Equal({Color.White, Color.Red, Color.Blue, Color.White}.Select(Function(c) c.ToArgb()), {35, 45, 55, 65}.Select(Function(x) zoomed.GetPixel(x, 20).ToArgb()))
    End Sub

    ' Rules: a two-sided job prints the front, then the back, each page in its face's
    ' orientation (QueryPageSettings); a one-sided job prints the front alone.
    <Fact>
    Public Sub TwoSidedJobFaceOrderAndOrientation()
        IssueCard()
        Dim landscape As New List(Of Boolean)
        UI(Sub()
               SetProp(gFormFront.uProperties, "FaceOrientation", Orientation.Landscape)
               SetProp(gFormBack.uProperties, "FaceOrientation", Orientation.Portrait)
               Pick(0)
           End Sub)
        Dim pdfs As String() = Printed(1, Sub() MainForm.WeltevelMenu1.btnPrint.PerformClick())
        Assert.Contains("ALICE", PageText(pdfs(0), 1))
        Assert.Contains("Back Oslo", PageText(pdfs(0), 2))
        ' The same job again, on a preview controller, shows the settings each page gets (the PDF
        ' queue takes one orientation for the whole job).
        UI(Sub()
               Dim doc As PrintDocument = CType(PrintMember("PrintDoc1"), PropertyInfo).GetValue(Nothing, Nothing)
               ' printSingleCard's start of a job: two-sided, front first.
               CType(PrintMember("bDuplexed"), FieldInfo).SetValue(Nothing, True)
               CType(PrintMember("m_strFace"), FieldInfo).SetValue(Nothing, "Front")
               AddHandler doc.QueryPageSettings, Sub(s, e) landscape.Add(e.PageSettings.Landscape)
               doc.PrintController = New PreviewPrintController
               doc.Print()
           End Sub)
        Assert.Equal({True, False}, landscape.ToArray())
    End Sub

End Class
