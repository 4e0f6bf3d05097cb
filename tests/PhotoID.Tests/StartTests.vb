' The start (ending at the licence check), then behind it the main window, new, open,
' save, save as, workspace and settings; then the rules those jobs rest on.
<Collection("PhotoID")>
Public Class StartTests

    Private Shared Sub NewLayout(ByVal name As String)
        UI(Sub()
               ' The typed name is queued before New is clicked, so New's name prompt receives it.
               OnDialog(Typed(name))
               MainForm.WeltevelMenu1.btnNew.PerformClick()
           End Sub)
    End Sub

    Private Shared Function Layouts(ByVal dataPath As String, ByVal ParamArray parts() As String) As String
        ' The parts are joined under "Layouts", so Layouts(data, "Card1_images", "me.bmp") gives
        ' data/Layouts/Card1_images/me.bmp.
        Return Path.Combine({dataPath, "Layouts"}.Concat(parts).ToArray())
    End Function

    <Fact>
    Public Sub StartEndsAtTheLicenceCheck()
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PhotoID.exe")
        ' The program is started under mono with standard error redirected, so a failure can
        ' report what was written there.
        Dim psi As New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False, .RedirectStandardError = True}
        Using p As Process = Process.Start(psi)
            ' After 60 seconds a process still running is taken to have gone past the licence
            ' check, and it is killed before the test fails.
            Dim bEnded As Boolean = p.WaitForExit(60000)
            If Not bEnded Then p.Kill()
            Assert.True(bEnded, "PhotoID went past the licence check")
            ' The exit code must be 0. The standard error text is the failure message.
            Assert.True(p.ExitCode = 0, p.StandardError.ReadToEnd())
        End Using
    End Sub

    <Fact>
    Public Sub MainWindowShowsDataPaneAndWorkspace()
        ' Start returns the data folder that the assertions below build their paths from.
        Dim data As String = Start()
        UI(Sub()
               Assert.True(DataPane.Visible)
               Assert.Same(MainForm, DataPane.MdiParent)
               Assert.Equal(DockStyle.Right, DataPane.Dock)
               Assert.Equal(Path.Combine(data, "Layouts") & "\", MainForm.tssWorkspace.Text)
               Assert.True(MainForm.tssWorkspace.Visible)
               ' A click on the main window before a layout is open leaves it open.
               GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(MainForm, {EventArgs.Empty})
               Assert.True(MainForm.Visible)
           End Sub)
        Assert.True(Directory.Exists(Layouts(data)))
    End Sub

    <Fact>
    Public Sub NewMakesAndOpensALayoutWithAFrontFace_EmptyNameMakesNone()
        Dim data As String = Start()
        NewLayout("Card1")
        UI(Sub()
               Assert.Equal("Card1", gCurrLayout)
               Assert.Equal("Card1", MainForm.tvProperty.Nodes(0).Text)
               Assert.Equal("Front", MainForm.tvProperty.Nodes(0).Nodes(0).Text)
               Assert.True(gFormFront.Visible)
           End Sub)
        Assert.True(File.Exists(Layouts(data, "Card1.layout")))
        ' An empty name keeps Card1 as the current layout and writes no second .layout file.
        NewLayout("")
        Assert.Equal("Card1", UI(Function() gCurrLayout))
        Assert.Single(Directory.GetFiles(Layouts(data), "*.layout"))
    End Sub

    <Fact>
    Public Sub SaveWritesLayoutAndPreview()
        Dim data As String = Start()
        NewLayout("Card1")
        ' The layout file is deleted, so its existence afterwards shows the save wrote it.
        File.Delete(Layouts(data, "Card1.layout"))
        UI(Sub() MainForm.WeltevelMenu1.btnSave.PerformClick())
        Assert.True(File.Exists(Layouts(data, "Card1.layout")))
        Assert.Contains("Card1 successfully saved.", Messages)
        Using bmp As New Bitmap(Layouts(data, "Card1_images", "me.bmp"))
            ' The preview has the front face's client size.
            Assert.Equal(UI(Function() gFormFront.ClientSize), bmp.Size)
            ' The face's grid is in the picture, not only the form's plain background.
            Assert.True(Enumerable.Range(0, bmp.Width).Select(Function(x) bmp.GetPixel(x, 21).ToArgb).Distinct.Count > 1)
        End Using
        ' A preview that cannot be written: the save says so and the saved layout stays.
        File.Delete(Layouts(data, "Card1_images", "me.bmp"))
        ' A folder with the preview's file name makes writing the preview fail.
        Directory.CreateDirectory(Layouts(data, "Card1_images", "me.bmp"))
        UI(Sub() MainForm.WeltevelMenu1.btnSave.PerformClick())
        Assert.Contains("Save layout failed!", Messages)
        Assert.True(File.Exists(Layouts(data, "Card1.layout")))
    End Sub

    <Fact>
    Public Sub OpenListsLayoutsWithPreviewAndReopensOne()
        Dim data As String = Start()
        NewLayout("Card1")
        UI(Sub() MainForm.WeltevelMenu1.btnSave.PerformClick())
        NewLayout("Card2")
        Dim listed As String() = Nothing, preview As Image = Nothing
        UI(Sub()
               OnDialog(Sub(f)
                            Dim dlg As frmOpen = CType(f, frmOpen)
                            listed = dlg.lstLayout.Items.Cast(Of String).OrderBy(Function(s) s).ToArray()
                            dlg.lstLayout.SelectedItem = "Card1"
                            ' The preview loads in the background.
                            Dim t0 As Date = Now
                            ' This polls until the preview is 213 wide or 10 seconds pass.
                            ' DoEvents lets the background load finish its work on the UI thread.
                            Do While (dlg.PictureBox1.Image Is Nothing OrElse dlg.PictureBox1.Image.Width <> 213) And Now < t0.AddSeconds(10)
                                Application.DoEvents()
                            Loop
                            preview = dlg.PictureBox1.Image
                            Press("Open")(f)
                        End Sub)
               MainForm.WeltevelMenu1.btnOpen.PerformClick()
               Assert.Equal("Card1", gCurrLayout)
               Assert.Equal("Card1", MainForm.tvProperty.Nodes(0).Text)
           End Sub)
        Assert.Equal({"Card1", "Card2"}, listed)
        ' The listed preview is 213 by 337.
        Assert.Equal(New Size(213, 337), preview.Size)
    End Sub

    <Fact>
    Public Sub SaveAsCopiesLayoutAndImages_AsksBeforeReplacing()
        Dim data As String = Start()
        NewLayout("Card1")
        Dim strCsv As String = Path.Combine(NewFolder(), "rows.csv")
        File.WriteAllLines(strCsv, {"Name", "Ann"})
        UI(Sub()
               ' Card1 has its own custom database, named Card1 in Card1_images.
               DataPane.rbtnCustom.Checked = True
               ' The rows are imported into table tblESSI of Card1's custom database before the
               ' save.
               ImportTextFileEX(strCsv, "tblESSI")
               MainForm.WeltevelMenu1.btnSave.PerformClick()
               ' A layer added and not saved goes into the copy, not into the original.
               gFormFront.FaceSelected()
               ' This adds Text1 to the front face without saving Card1.
               MainForm.WeltevelMenu1.btnTextElement.PerformClick()
               OnDialog(Typed("Card2"))
               MainForm.WeltevelMenu1.btnSaveAs.PerformClick()
               ' After Save As, the open form still has the unsaved layer.
               Assert.NotNull(gFormFront.Controls("Text1"))
           End Sub)
        Assert.Contains("Text1", File.ReadAllText(Layouts(data, "Card2.layout")))
        Assert.DoesNotContain("Text1", File.ReadAllText(Layouts(data, "Card1.layout")))
        Assert.Equal("Card2", UI(Function() gCurrLayout))
        Assert.True(File.Exists(Layouts(data, "Card2.layout")))
        Assert.True(File.Exists(Layouts(data, "Card2_images", "me.bmp")))
        Assert.True(File.Exists(Layouts(data, "Card1.layout")))

        ' Card2's copy of the database gains a record, then Card2 is saved over Card1.
        File.WriteAllLines(strCsv, {"Name", "Bob"})
        ' Importing Bob into Card2's copy gives it two rows, which the final count checks after
        ' the copy replaces Card1.
        UI(Function() ImportTextFileEX(strCsv, "tblESSI"))
        ' The replace question is answered "No", so Card1 must stay as it was and Card2 stays
        ' open.
        Reply("No")
        UI(Sub()
               OnDialog(Typed("Card1"))
               MainForm.WeltevelMenu1.btnSaveAs.PerformClick()
           End Sub)
        Assert.Contains(Messages, Function(m) m.Contains("Do you want to replace?"))
        Assert.Equal("Card2", UI(Function() gCurrLayout))
        Assert.DoesNotContain("Text1", File.ReadAllText(Layouts(data, "Card1.layout")))
        Messages.Clear()
        ' The answer is now "Yes", so Card2 is saved over Card1 and Card1 becomes the open layout.
        Reply("Yes")
        UI(Sub()
               OnDialog(Typed("Card1"))
               MainForm.WeltevelMenu1.btnSaveAs.PerformClick()
           End Sub)
        Assert.DoesNotContain("Rename layout failed!", Messages)
        Assert.Contains("Card1 successfully saved.", Messages)
        Assert.Equal("Card1", UI(Function() gCurrLayout))
        Assert.Contains("Text1", File.ReadAllText(Layouts(data, "Card1.layout")))
        ' No database named Card2 is left in Card1's image folder; the copied database is under
        ' Card1's name.
        Assert.False(File.Exists(Layouts(data, "Card1_images", "Card2")))
        Dim dt As New DataTable
        ' The replaced Card1 database is read directly, and the count of 2 is Ann plus Bob.
        Using da As New SqliteDataAdapter("SELECT * FROM tblESSI", "Data Source=" & Layouts(data, "Card1_images", "Card1"))
            da.Fill(dt)
        End Using
        Assert.Equal(2, dt.Rows.Count)
    End Sub

    <Fact>
    Public Sub WorkspaceLabelChangesTheWorkspace()
        Start()
        Dim other As String = NewFolder()
        UI(Sub()
               ' The folder is preset and the answers are queued in order: OK on the browser, OK
               ' on the message, then "W1" for the layout made in the new workspace.
               MainForm.FolderBrowser.SelectedPath = other
               OnDialog(Press("OK"))
               Reply("OK")
               OnDialog(Typed("W1"))
               MainForm.tssLabel2.PerformClick()
               ' The workspace gets a trailing backslash.
               Assert.Equal(other & "\", gWorkspace)
               Assert.Equal(gWorkspace, MainForm.tssWorkspace.Text)
               Assert.Equal("W1", gCurrLayout)
           End Sub)
        Assert.True(File.Exists(Path.Combine(other, "W1.layout")))
    End Sub

    <Fact>
    Public Sub ClosingSavesSettings_NextStartReopensLastLayout()
        Dim data As String = Start()
        NewLayout("Card1")
        ' Closing the main window is expected to write the settings that are read back below.
        CloseMain()
        Dim cfg As New clsXML With {.XMLPath = Path.Combine(data, "PhotoID.cfg")}
        ' True reads the saved file; at the end of the XML store test, False starts with no keys.
        cfg.LoadXML("PhotoID", True)
        Assert.Equal("Card1", cfg("Layout"))
        Start(data)
        UI(Sub()
               Assert.Equal("Card1", gCurrLayout)
               Assert.Equal("Front", MainForm.tvProperty.Nodes(0).Nodes(0).Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub VanishedWorkspaceFallsBackToDefault()
        Dim data As String = NewFolder()
        Dim cfg As New clsXML With {.XMLPath = Path.Combine(data, "PhotoID.cfg")}
        cfg.LoadXML("PhotoID", False)
        ' The workspace points at a folder that does not exist, with a layout to reopen.
        cfg("Workspace") = Path.Combine(data, "gone") & "\"
        cfg("Layout") = "Card1"
        cfg.SaveXML()
        Start(data)
        Assert.Contains(Messages, Function(m) m.StartsWith("Access to ") And m.EndsWith("Workspace changed to default location."))
        UI(Sub()
               Assert.Equal(Path.Combine(data, "Layouts") & "\", gWorkspace)
               ' The layout to open is cleared, so no layout opens and the tree stays empty.
               Assert.Equal("", gLayout2Open)
               Assert.Equal(0, MainForm.tvProperty.Nodes.Count)
           End Sub)
    End Sub

    ' The rules the jobs rest on.

    <Fact>
    Public Sub XmlStoreKeepsOrder_AbsentKeyIsEmpty()
        Dim strFile As String = Path.Combine(NewFolder(), "t.layout")
        Dim store As New clsXML With {.XMLPath = strFile}
        store.LoadXML("t", False)
        store("b") = "1"
        store("a") = "2"
        store("c") = "3"
        ' Rewriting "a" with a two-line value checks that the key keeps its first place and that
        ' line breaks survive.
        store("a") = "two" & vbCrLf & "lines"
        store.SaveXML()
        Dim loaded As New clsXML With {.XMLPath = strFile}
        loaded.LoadXML("t", True)
        Dim dt As DataTable = loaded.GetDataTable()
        ' Keys come back in first-write order, b, a, c.
        Assert.Equal({"b", "a", "c"}, dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
        Assert.Equal("two" & vbCrLf & "lines", loaded("a"))
        Assert.Equal("", loaded("absent"))
        loaded.LoadXML("t", False)
        ' Loading with False discards the keys just read, so "b" reads as "".
        Assert.Equal("", loaded("b"))
    End Sub

    <Fact>
    Public Sub LoadLayoutWalksASavedLayoutWithBackFace()
        Dim data As String = Start()
        NewLayout("Card1")
        UI(Sub()
               ' Back face, landscape back orientation, track 2 and conditions are all set before
               ' SaveLayout, so LoadLayout must bring back each of them.
               MainForm.lProperties.Back = True
               gFormBack.uProperties.FaceOrientation = Orientation.Landscape
               MainForm.lProperties.MagTrack2 = "123"
               gConditions = "cond"
               SaveLayout()
               ' LoadLayout opens the layout named in gLayout2Open.
               gLayout2Open = "Card1"
               LoadLayout()
               Dim faces = MainForm.tvProperty.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
               Assert.Equal({"Front", "Back"}, faces)
               Assert.True(MainForm.lProperties.Back)
               Assert.Equal("123", MainForm.lProperties.MagTrack2)
               Assert.Equal(Orientation.Landscape, gFormBack.uProperties.FaceOrientation)
               Assert.Equal("cond", gConditions)
           End Sub)
    End Sub

    <Fact>
    Public Sub FontStringRoundTrip_ShortStringThrows()
        Using f As New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
            Dim s As String = Font2String(f)
            ' The string is family, size and style, where the style 3 is Bold (1) Or Italic (2).
            Assert.Equal(f.FontFamily.Name & ",12,3", s)
            Using back As Font = FontFromString(s)
                Assert.Equal(f.FontFamily.Name, back.FontFamily.Name)
                Assert.Equal(12.0F, back.Size)
                Assert.Equal(f.Style, back.Style)
            End Using
        End Using
        ' A string with only two parts throws.
        Assert.ThrowsAny(Of Exception)(Function() FontFromString("Arial,12"))
        ' A fractional size under a culture with a decimal comma.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' Under de-DE the decimal separator is a comma, yet 8.25 must come back as 8.25.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Using f As New Font("Arial", 8.25F, FontStyle.Bold), back As Font = FontFromString(Font2String(f))
                ' Style 1 is Bold.
                Assert.Equal({8.25F, 1}, {back.Size, CSng(back.Style)})
            End Using
        Finally
            ' The culture is restored in Finally, so a failure does not leave other tests running
            ' under de-DE.
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub CiferDecifer()
        ' The error log is pointed at a fresh folder before the call that fails.
        gErrLogPath = Path.Combine(NewFolder(), "ers.log")
        ' The output for one fixed input is pinned, and a round trip must give back the original
        ' text.
        Assert.Equal("QUI=", Cifer("AB"))
        Assert.Equal("Dsn=x|tbl", Decifer(Cifer("Dsn=x|tbl")))
        ' Input that is not base64 gives "" and no exception.
        Assert.Equal("", Decifer("not base64!"))
    End Sub

    <Fact>
    Public Sub ImageTextRoundTrip_BadTextGivesNothing()
        gErrLogPath = Path.Combine(NewFolder(), "ers.log")
        Using bmp As New Bitmap(3, 2)
            ' One pixel is set, so the round trip checks the pixel data as well as the size.
            bmp.SetPixel(2, 1, Color.FromArgb(255, 10, 20, 30))
            Using back As Bitmap = CType(Text2Image(Image2Text(bmp)), Bitmap)
                Assert.Equal(New Size(3, 2), back.Size)
                Assert.Equal(Color.FromArgb(255, 10, 20, 30).ToArgb, back.GetPixel(2, 1).ToArgb)
            End Using
        End Using
        ' Text that is not an image's text gives Nothing and no exception.
        Assert.Null(Text2Image("bm90IGFuIGltYWdl"))
    End Sub

    <Fact>
    Public Sub SecurityCheckBranches()
        Dim secFile As String = Path.Combine(NewFolder(), "WELTEVEL531")
        gSecPath = secFile
        ' With no security file the check passes, the roll is 1 and the user is the current
        ' account.
        Assert.True(SecurityChecked())
        Assert.Equal(1, gUserRoll)
        Assert.Equal(Environment.UserName, gUserName)

        ' Each line is a user and a roll separated by "|". The current user's line gives roll 2.
        File.WriteAllLines(secFile, {"someone|1", Environment.UserName & "|2"})
        Assert.True(SecurityChecked())
        Assert.Equal(2, gUserRoll)

        File.WriteAllLines(secFile, {"someone|1"})
        ' A file that lacks the current user fails the check.
        Assert.False(SecurityChecked())
        ' gUserRoll is reset to 1, so later tests see the same roll as after the no-file case.
        gUserRoll = 1
    End Sub

End Class
