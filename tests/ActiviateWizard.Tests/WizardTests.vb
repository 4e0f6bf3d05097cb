' Starts the activation server stand-in on a free localhost port and points the wizard at it: the
' web service setting, and rs.ini / pd.ini beside the program (the test host's folder, which is
' what Application.StartupPath gives here). Files it wrote are removed at the end.
Public Class WizardFixture
    Implements IDisposable

    Public ReadOnly Url As String
    Private ReadOnly server As ActivationServer.ActivationServer
    ''' <summary>
    ''' Full paths of the files written through WriteIni, each listed once, so that Dispose deletes
    ''' each of them.
    ''' </summary>
    Private ReadOnly written As New List(Of String)

    Public Sub New()
        ' Port 0 lets the system pick a free port; the listener is stopped at once so that the
        ' activation server can bind that port itself.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        server = New ActivationServer.ActivationServer(port)
        server.Start()
        Url = "http://localhost:" & port & "/WebRegister.asmx"
        ' The wizard's web service proxy takes its URL from this setting, so it must be set before
        ' any wizard form is opened.
        Global.ActiviateWizard.My.MySettings.Default("ActiviateWizard_com_seltanorinc_essi_WebRegister") = Url
        ' The wizard reads rs.ini at Load as its server address (modMain.TheServerAddr); pd.ini
        ' gives the program name that the status page shows.
        WriteIni("rs.ini", Url)
        WriteIni("pd.ini", "PhotoID")
    End Sub

    Public Sub WriteIni(ByVal name As String, ByVal line As String)
        Dim p As String = Path.Combine(Application.StartupPath, name)
        ' The Contains check keeps a path listed only once when a test writes the same file again,
        ' for example when rs.ini is restored.
        If Not written.Contains(p) Then written.Add(p)
        File.WriteAllText(p, line & Environment.NewLine)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Stop()
        For Each p In written
            File.Delete(p)
        Next
    End Sub
End Class

Public Class WizardTests
    Implements IClassFixture(Of WizardFixture), IDisposable

    ''' <summary>
    ''' The message box text the wizard shows when an entered key is refused.
    ''' </summary>
    Private Const CodeError As String = "Activation code error please repeat the process!"
    Private ReadOnly fx As WizardFixture
    ''' <summary>
    ''' The license file the wizard reads at Load; it is deleted before and after each test, so a
    ''' test has no license unless SaveDemo writes one.
    ''' </summary>
    Private ReadOnly poly As String = Path.Combine(Application.StartupPath, "poly.dll")
    Private frm As frmMain

    Public Sub New(ByVal fixture As WizardFixture)
        fx = fixture
        ' xUnit builds a new instance for each test, so this runs before every test, with the
        ' fixture shared across them.
        File.Delete(poly)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The form may already be disposed, as it is after Cancel on the status page.
        If frm IsNot Nothing AndAlso Not frm.IsDisposed Then frm.Dispose()
        File.Delete(poly)
    End Sub

    ' The wizard as the program starts it: its Load reads poly.dll, pd.ini and rs.ini.
    Private Function Open() As frmMain
        frm = New frmMain()
        ' Show rather than ShowDialog, so that Load runs and control comes back to the test.
        frm.Show()
        Return frm
    End Function

    ' Runs act; each dialog it opens goes to onDialog, or (a message box) has its text noted and
    ' is closed.
    Private Shared Function Dialogs(ByVal act As Action, Optional ByVal onDialog As Action(Of Form) = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        ' A Tick timer runs on the UI thread; it still fires while a modal dialog opened by act
        ' runs its own message loop, which is how it reaches that dialog.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' ToList takes a copy, because closing a form changes
                               ' Application.OpenForms while it is being walked.
                               For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Visible).ToList()
                                   ' Without onDialog, every visible modal form is treated as a
                                   ' message box.
                                   If onDialog IsNot Nothing AndAlso Not f.GetType().Name.Contains("MessageBox") Then
                                       onDialog(f)
                                   Else
                                       ' The message box form does not expose its text publicly,
                                       ' so it is read from the non-public field msgbox_text.
                                       texts.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            act()
        Finally
            ' Disposing the timer stops it even when act throws, so it cannot close dialogs that
            ' belong to a later test.
            t.Dispose()
        End Try
        ' The texts in the order the boxes appeared; an empty list means no message box was shown.
        Return texts
    End Function

    Private Shared Sub ClickLink(ByVal link As LinkLabel)
        ' Calls the protected OnLinkClicked with the link's first link, which raises LinkClicked
        ' as a user click would.
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(link, New Object() {New LinkLabelLinkClickedEventArgs(link.Links(0))})
    End Sub

    Private Shared Sub SaveDemo(ByVal d1 As String)
        Dim lp As New EMngr.LicProperty With {.ProductName = "PhotoID", .S2 = "", .D1 = d1}
        ' The license is saved to the same poly.dll path the wizard reads at Load.
        Call New EMngr.Manager().Save(lp, Path.Combine(Application.StartupPath, "poly.dll"))
    End Sub

    <Fact>
    Public Sub StatusPage_WithoutPolyDll_ShowsNoDemoDaysAndTheIniValues()
        Open()
        Assert.True(frm.Page1.Visible)
        Assert.False(frm.Page2.Visible Or frm.Page3.Visible Or frm.Page4.Visible)
        Assert.Equal("0", frm.lblDaysLeft.Text)
        Assert.Equal("PhotoID", frm.Page1_ProgName.Text)
        Assert.Equal(fx.Url, modMain.TheServerAddr)
        Assert.Equal(SystemInformation.ComputerName, frm.lblCompName.Text)
        Assert.Equal(New Drawing.Point(0, 0), frm.Page3.Location)
        Assert.True(frm.ClientSize.Width < frm.Page1.Width + 10 And frm.ClientSize.Height > frm.Button1.Bottom)
    End Sub

    <Theory>
    <InlineData("|", "0")>
    <InlineData("-5", "0")>
    <InlineData("10", "9")>
    Public Sub StatusPage_DemoPolyDll_ShowsTheDaysLeftNeverBelowZero(ByVal days As String, ByVal expected As String)
        ' For "10", D1 is today plus ten days in short date form and the label shows "9"; for "-5"
        ' the date has passed and "0" is shown; for "|" the value is saved as it stands and "0" is
        ' expected.
        SaveDemo(If(days = "|", "|", Date.Today.AddDays(CInt(days)).ToShortDateString()))
        Open()
        Assert.Equal(expected, frm.lblDaysLeft.Text)
        Assert.False(frm.Label6.Visible)
        Assert.True(frm.Button1.Enabled And frm.Button1.Text = "Next")
    End Sub

    <Fact>
    Public Sub Next_WithoutPurchaseCode_AsksForIt()
        Open()
        frm.Button1.PerformClick()
        Assert.True(frm.Page2.Visible And frm.txtPurchaseCode.Visible)
        frm.Button1.PerformClick()
        Assert.Equal("Required!", frm.Label16.Text)
        Assert.True(frm.Page2.Visible)
    End Sub

    <Fact>
    Public Sub Next_WithPurchaseCode_TheServerDoesNotFindIt()
        Open()
        frm.Button1.PerformClick()
        frm.txtPurchaseCode.Text = "PC-1234-5678"
        ' The server's not-found answer shows no message box; only the label changes.
        Assert.Empty(Dialogs(Sub() frm.Button1.PerformClick()))
        Assert.Equal("Purchase Code Not Found!", frm.Label16.Text)
        Assert.False(frm.Page3.Visible)
        Assert.False(File.Exists(poly))
    End Sub

    <Fact>
    Public Sub Next_ServerUnreachable_SaysSoAndFindsNothing()
        Dim settings = Global.ActiviateWizard.My.MySettings.Default
        ' Nothing is expected to listen on localhost port 1, so the call fails; Finally restores
        ' the setting, since it is shared with the other tests.
        settings("ActiviateWizard_com_seltanorinc_essi_WebRegister") = "http://localhost:1/WebRegister.asmx"
        Try
            Open()
            frm.Button1.PerformClick()
            frm.txtPurchaseCode.Text = "PC-1234-5678"
            Dim texts = Dialogs(Sub() frm.Button1.PerformClick())
            Assert.Equal({"Connection to the Seltanor Activation server can not be estibished."}, texts)
            Assert.Equal("Purchase Code Not Found!", frm.Label16.Text)
        Finally
            settings("ActiviateWizard_com_seltanorinc_essi_WebRegister") = fx.Url
        End Try
    End Sub

    <Fact>
    Public Sub Phone_ShowsSystemCodeAndRefusesAWrongKey()
        Dim crypt As New EMngr.Crypto()
        ' The expected system code is the trimmed disk serial or, when that is empty, the OS
        ' serial from its 11th character on.
        Dim pc As String = Trim(crypt.getHDSerial())
        If pc = "" Then pc = Mid(crypt.getOSSerial(), 11)
        Open()
        frm.Button1.PerformClick()
        frm.Button4.PerformClick()
        Assert.True(frm.subPage2.Visible)
        Assert.Equal("System Code:  " & pc, frm.txtSystemCode.Text)
        Assert.Equal("PC Name:  " & SystemInformation.ComputerName, frm.lblPCName.Text)
        Assert.False(frm.Button1.Enabled Or frm.txtPurchaseCode.Visible)

        frm.PurchaseCodeByPhone.Text = "PC-1234-5678"
        ' Four sections of four characters that are not expected to be a valid key for this
        ' machine.
        frm.Section1.Text = "AAAA" : frm.Section2.Text = "BBBB" : frm.Section3.Text = "CCCC" : frm.Section4.Text = "DDDD"
        Assert.Equal({CodeError}, Dialogs(Sub() frm.Button5.PerformClick()))
        Assert.True(frm.subPage2.Visible)
        Assert.False(File.Exists(poly))
    End Sub

    <Fact>
    Public Sub MakePermanent_RefusedOnlineAndForEmptyBoxesOrAWrongKey()
        Open()
        frm.btnMakePerma.Visible = True
        frm.btnMakePerma.PerformClick()
        Assert.True(frm.pnl1.Visible And frm.pnl2.Visible)

        ' Online: the server gives the status "X", so nothing is made permanent.
        Assert.Empty(Dialogs(Sub() frm.Button7.PerformClick()))
        Assert.True(frm.btnMakePerma.Visible)

        ' An empty Box2 brings up the validation message before any key check runs.
        frm.Box1.Text = "AAAA" : frm.Box2.Text = "" : frm.Box3.Text = "CCCC" : frm.Box4.Text = "DDDD"
        Assert.Equal({"Please enter a valid licenase key!"}, Dialogs(Sub() frm.btnGO.PerformClick()))
        Assert.False(frm.Label29.Visible)

        frm.Box2.Text = "BBBB"
        Assert.Equal({CodeError}, Dialogs(Sub() frm.btnGO.PerformClick()))
        Assert.True(frm.pnl2.Visible)
        Assert.False(File.Exists(poly))
    End Sub

    <Fact>
    Public Sub SetRemoteServerAddress_ShowsAndSavesTheAddress()
        Dim shown As String = Nothing
        Open()
        Try
            Dialogs(Sub() ClickLink(frm.LinkLabel1),
                    Sub(d)
                        Dim dlg = CType(d, frmSetAddr)
                        shown = dlg.txtServerAddr.Text
                        ' The new address is only saved and shown, never contacted.
                        dlg.txtServerAddr.Text = "http://localhost:9/WebRegister.asmx"
                        dlg.btnOK.PerformClick()
                    End Sub)
            Assert.Equal(fx.Url, shown)
            Assert.Equal("http://localhost:9/WebRegister.asmx", modMain.TheServerAddr)
            Assert.Equal("http://localhost:9/WebRegister.asmx", File.ReadAllLines(Path.Combine(Application.StartupPath, "rs.ini"))(0))
        Finally
            ' Restored through WriteIni so that the fixture still deletes the file afterwards.
            fx.WriteIni("rs.ini", fx.Url)
        End Try
    End Sub

    <Fact>
    Public Sub Paste_SplitsTheClipboardKeyIntoTheFourBoxes()
        Open()
        frm.Button1.PerformClick()
        frm.Button4.PerformClick()
        ' Sixteen characters without dashes are cut every four characters; the second paste below
        ' has dashes and gives the same four-box split.
        Clipboard.SetText("QRSTUVWXYZ123456")
        ClickLink(frm.LinkPaste2)
        Assert.Equal({"QRST", "UVWX", "YZ12", "3456"}, {frm.Section1.Text, frm.Section2.Text, frm.Section3.Text, frm.Section4.Text})

        Clipboard.SetText("ABCD-EFGH-IJKL-MNOP")
        ClickLink(frm.LinkPaste)
        Assert.Equal({"ABCD", "EFGH", "IJKL", "MNOP"}, {frm.Box1.Text, frm.Box2.Text, frm.Box3.Text, frm.Box4.Text})
    End Sub

    <Fact>
    Public Sub BackThenCancel_ReturnsToTheStatusPageThenCloses()
        Open()
        frm.Button1.PerformClick()
        Assert.Equal("Back", frm.Button2.Text)
        frm.Button2.PerformClick()
        Assert.True(frm.Page1.Visible And Not frm.Page2.Visible And Not frm.Button3.Visible)
        Assert.Equal("Cancel", frm.Button2.Text)
        frm.Button2.PerformClick()
        ' On the status page the second button reads Cancel and closes the form, which disposes
        ' it.
        Assert.True(frm.IsDisposed)
        ' Processes the messages that closing the form has queued.
        Application.DoEvents()
    End Sub

End Class
