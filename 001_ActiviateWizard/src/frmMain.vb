Imports System.IO

Public Class frmMain

    ''' <summary>
    ''' Wizard step currently on screen, from 1 to 4. Button1 and Button2 branch on it, so every
    ''' handler that changes which page is visible also sets it. Form load sets it to 1 or 4.
    ''' </summary>
    Private CurrentPage As Integer
    ''' <summary>
    ''' Set from the first line of pd.ini on load. It is joined to the machine identifier as the
    ''' input of every key derived in this form, and it is sent with each registration request.
    ''' </summary>
    Private TheProductName As String
    ''' <summary>
    ''' Sixteen-character key that SaveRegInfoLocal writes into the license file. It must be set
    ''' before that call by ProcessActivation, Button5_Click, Button7_Click or btnGO_Click.
    ''' </summary>
    Private TheBigKey As String
    ''' <summary>
    ''' Zero marks a permanent license, and SaveRegInfoLocal then writes empty dates. Any other
    ''' value is the number of days from today until the temporary license ends. Each path sets it
    ''' just before calling SaveRegInfoLocal.
    ''' </summary>
    Private TempDaysToUse As Double
    ''' <summary>
    ''' Filled from the license file only on the already-activated branch of form load.
    ''' Button7_Click uses it to ask the server for the current status.
    ''' </summary>
    Private thePurchaseCode As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Button2's caption decides its role, not CurrentPage. As "Cancel" it exits; as "Back" it
    ''' steps one page down. Going back to page 1 restores that page's layout, including the Cancel
    ''' caption, the hidden Button3 and the closed phone sub-panel.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Button2.Text = "Cancel" Then
            Application.Exit()
        Else
            Select Case CurrentPage

                Case 2
                    Page1.Visible = True
                    Page2.Visible = False
                    Page3.Visible = False
                    subPage2.Visible = False

                    Label9.Visible = True
                    Button2.Text = "Cancel"
                    Button3.Visible = False
                    ' Next is re-enabled because the phone sub-panel opened by Button4 disables it
                    ' on page 2.
                    Button1.Enabled = True

                    CurrentPage = 1
                Case 3
                    Page1.Visible = False
                    Page2.Visible = True
                    Page3.Visible = False
                    ' Page 3 disables Next when no licence remains, so stepping back re-enables it
                    ' for another attempt.
                    Button1.Enabled = True

                    CurrentPage = 2
                Case 4
                    Page1.Visible = False
                    Page2.Visible = False
                    Page3.Visible = True
                    Page4.Visible = False

                    Button1.Enabled = True

                    CurrentPage = 3

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Chooses the starting page from files in the startup folder. An unreadable rs.ini leaves the
    ''' form on page 4 with Finished as the only way out and skips the transparency setup below.
    ''' When the license file exists, its contents decide between trial page 1 and the "already
    ''' activated" page 4. Without it, page 1 shows zero days left.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim t1 As New EMngr.Manager()
        Dim fi As New FileInfo(System.Windows.Forms.Application.StartupPath & "\poly.dll")
        Dim compDate As Date
        Dim intDaysLeft As Integer
        Dim curSoftExp As String
        Dim lp As EMngr.LicProperty

        Init_frmMain()
        ' Kept so SaveRegInfoLocal can write the server address into the license file.
        TheServerAddr = getRemoteServerURL()
        ' "err" is the sentinel getRemoteServerURL returns after it has already shown its own
        ' message box.
        If TheServerAddr = "err" Then
            Button3.Enabled = False
            Button2.Enabled = False
            Button1.Text = "Finished"
            CurrentPage = 4
            Exit Sub
        End If
        TheProductName = getProductName()
        If TheProductName = "err" Then Application.Exit()

        Page1_ProgName.Text = TheProductName
        Page2_ProgName.Text = TheProductName
        Page3_ProgName.Text = TheProductName
        Page4_ProgName.Text = TheProductName

        lblCompName.Text = SystemInformation.ComputerName

        If fi.Exists Then
            lp = t1.Load(Application.StartupPath & "\poly.dll")
            ' SaveRegInfoLocal stores TheBigKey in S2, so an empty S2 takes the not-yet-activated
            ' branch and shows the days left on page 1.
            If lp.S2 = "" Then
                Label6.Visible = False
                Label27.Visible = False
                Label9.Visible = True

                ' A D1 of "|" counts as today, giving zero days. Otherwise D1 is parsed directly
                ' with CDate, unlike the temporary branch below, which decodes it first.
                If lp.D1 = "|" Then
                    compDate = Date.Today
                Else
                    compDate = CDate(lp.D1)
                End If
                ' DateDiff counts day boundaries from now to compDate. For example, now on the
                ' 10th and compDate on the 25th of the same month gives 15. A past date gives a
                ' negative count, which is shown as 0.
                intDaysLeft = DateDiff(DateInterval.Day, Now, compDate)
                If intDaysLeft < 0 Then
                    lblDaysLeft.Text = 0
                Else
                    lblDaysLeft.Text = DateDiff(DateInterval.Day, Now, compDate)
                End If

                CurrentPage = 1
            Else

                ' A stored key means this workstation was activated before. The form shows page 4
                ' with the stored purchase code, which is also copied into thePurchaseCode and the
                ' text box for the later server queries.
                Label2.Font = New Font("Arial", 14)
                Label2.ForeColor = Color.DarkBlue
                Label2.Text = "This workstation is already activated!"

                Label5.Visible = False
                lblDaysLeft.Visible = False
                LinkLabel1.Visible = False
                Label6.Visible = True
                Label6.Text = "Purchase Code:  " & lp.S3
                thePurchaseCode = lp.S3
                txtPurchaseCode.Text = lp.S3

                Label27.Visible = True
                ' getExpireDate reads txtPurchaseCode.Text, which is why the box was filled from
                ' S3 just above. "err" means the server call threw.
                curSoftExp = getExpireDate()
                If curSoftExp = "err" Then
                    Label27.Text = "Software Update Expiration: (no internet)"
                Else
                    Label27.Text = "Software Update Expiration: " & curSoftExp
                End If

                ' Only a stored key equal to this machine's recomputed temporary key offers the
                ' make-permanent button. In that case D1 holds the letter-encoded expiry from
                ' encryptDate, so it is decoded before CDate parses it.
                If DetectTemp(lp.S2) = "T" Then
                    btnMakePerma.Visible = True
                    Label28.Visible = True
                    Label5.Visible = True
                    Label5.Text = "Temp Days Left:"
                    compDate = CDate(DecryptDate(lp.D1))
                    lblDaysLeft.Visible = True
                    lblDaysLeft.Text = DateDiff(DateInterval.Day, Now, compDate)
                End If

                Button3.Enabled = False
                Button2.Enabled = False
                Button1.Text = "Finished"

                CurrentPage = 4
            End If
        Else
            Label6.Visible = False
            Label9.Visible = True

            lblDaysLeft.Text = 0

            CurrentPage = 1
        End If

        '### Start trasparency

        Dim bmp As New Bitmap(PictureBox1.Image)
        ' The pixel at (1,1) is taken as the background colour and made transparent in a copy,
        ' which then replaces the picture. The same is done for each of the four pictures.
        bmp.MakeTransparent(bmp.GetPixel(1, 1))
        PictureBox1.Image = bmp

        Dim bmp2 As New Bitmap(PictureBox2.Image)
        bmp2.MakeTransparent(bmp2.GetPixel(1, 1))
        PictureBox2.Image = bmp2

        Dim bmp3 As New Bitmap(PictureBox3.Image)
        bmp3.MakeTransparent(bmp3.GetPixel(1, 1))
        PictureBox3.Image = bmp3

        Dim bmp4 As New Bitmap(PictureBox4.Image)
        bmp4.MakeTransparent(bmp4.GetPixel(1, 1))
        PictureBox4.Image = bmp4
        '### End trasparency

        lp = Nothing
        t1 = Nothing

    End Sub

    ''' <summary>
    ''' Button1 acts as Next and Finished, branching on CurrentPage. Page 1 opens the purchase-code
    ''' entry. Page 2 checks the code on the server in a fixed order: customer lookup, then product
    ''' match, then licence counts. Page 3 activates and writes the local license. Page 4 exits.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim iResp, i As Integer
        Select Case CurrentPage
            Case 1
                Page1.Visible = False
                Page2.Visible = True
                Page3.Visible = False
                Page4.Visible = False

                Label9.Visible = False
                Button2.Text = "Back"
                Button3.Visible = True

                CurrentPage = 2
                ' Refresh repaints the new page before the entry controls on it are shown.
                Me.Refresh()
                Label10.Visible = True
                txtPurchaseCode.Visible = True
                Button4.Visible = True
                Label15.Visible = True
                Label14.Visible = True
                Label16.Visible = True
                txtPurchaseCode.Focus()
            Case 2

                ' Refresh paints "Searching..." before the blocking server calls, because the form
                ' cannot repaint while they run.
                Label16.Text = "Searching..."
                Me.Refresh()

                If txtPurchaseCode.Text = "" Then
                    Label16.Text = "Required!"
                Else


                    Me.Cursor = Cursors.WaitCursor
                    ' Both check methods catch their own connection errors, show a message and
                    ' return False. A connection failure therefore also ends with "Purchase Code
                    ' Not Found!".
                    If CheckForPurchaseCode() = False Then
                        Label16.Text = "Purchase Code Not Found!"
                        Me.Cursor = Cursors.Default
                    Else
                        If CheckForValidProduct() = False Then
                            Label16.Text = "Purchase Code not registered for this product!"
                            Me.Cursor = Cursors.Default
                        Else
                            Me.Cursor = Cursors.Default

                            Label16.Text = ""

                            ' Unlike the two checks above, these three calls have no Try of their
                            ' own.
                            lblCustomerName.Text = getCustomerName()
                            iResp = LicPurchased()
                            i = (LicRemain)

                            lblPurchased.Text = iResp
                            ' Used is derived from the two server counts. For example, 10
                            ' purchased with 3 remaining shows 7 used.
                            lblUsed.Text = iResp - i
                            lblRemain.Text = i

                            lblExpire.Text = getExpireDate()

                            Page1.Visible = False
                            Page2.Visible = False
                            Page3.Visible = True
                            Page4.Visible = False

                            ' With no licence remaining, Next stays disabled, so only Back or
                            ' Cancel can follow.
                            If i > 0 Then
                                lblActivateMessage.Text = "Click Next to Activate"
                            Else
                                lblActivateMessage.Text = "No License Remaining. Contact Vendor to Purchase."
                                Button1.Enabled = False
                            End If
                            CurrentPage = 3
                        End If
                    End If
                End If

            Case 3
                Page1.Visible = False
                Page2.Visible = False
                Page3.Visible = False
                Page4.Visible = True

                Dim sResp As String
                ' Page 4 keeps its designer text on success, and on "err" its labels are replaced
                ' with an error message. Any other result, including the empty string returned for
                ' an unrecognised status, goes on to SaveRegInfoLocal.
                sResp = ProcessActivation()
                If sResp = "err" Then
                    Label17.Text = "An error occured while activating."
                    Label35.Text = "Please contact the vendor or try again."
                Else
                    SaveRegInfoLocal()
                End If


                Button2.Enabled = False
                Button3.Enabled = False
                Button1.Text = "Finished"

                Label17.Visible = True
                Label35.Visible = True

                CurrentPage = 4

            Case 4
                Application.Exit()
        End Select
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Asks the web service whether the entered purchase code is registered for TheProductName. Any
    ''' exception shows a connection message and counts as not valid.
    ''' </summary>
    Private Function CheckForValidProduct() As Boolean
        Dim IsValidProduct As Boolean

        Dim WR As New WebRegister.WebRegister

        Try
            IsValidProduct = WR.IsProductValid(txtPurchaseCode.Text, TheProductName)
            Return IsValidProduct
        Catch ex As Exception
            MsgBox("Connection to the Seltanor Activation server can not be estibished.", MsgBoxStyle.Critical, "Activation Wizard")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Asks the web service whether the entered purchase code belongs to a customer. Any exception
    ''' shows a connection message and returns False.
    ''' </summary>
    Private Function CheckForPurchaseCode() As Boolean
        Dim CustomerFound As Boolean

        Dim WR As New WebRegister.WebRegister

        Try
            CustomerFound = WR.LocateCustomer(txtPurchaseCode.Text)
            Return CustomerFound
        Catch ex As Exception
            MsgBox("Connection to the Seltanor Activation server can not be estibished.", MsgBoxStyle.Critical, "Activation Wizard")
            Return False
        End Try

    End Function

    Private Function getCustomerName() As String
        Dim CusName As String
        Dim WR As New WebRegister.WebRegister
        CusName = WR.CustomerName(txtPurchaseCode.Text)
        Return CusName
    End Function

    ''' <summary>
    ''' Returns "err" when the call throws, and both callers of this method check for that sentinel.
    ''' </summary>
    Private Function getExpireDate() As String
        Dim CusExpiration As String
        Dim WR As New WebRegister.WebRegister
        Try
            CusExpiration = WR.GetExpiration(txtPurchaseCode.Text)
        Catch ex As Exception
            CusExpiration = "err"
        End Try
        Return CusExpiration
    End Function

    Private Function LicPurchased() As Integer
        Dim LicSold As Integer
        Dim WR As New WebRegister.WebRegister
        LicSold = WR.LicensePurchased(txtPurchaseCode.Text)
        Return LicSold
    End Function

    Private Function LicRemain() As Integer
        Dim SoldCount As Integer
        Dim WR As New WebRegister.WebRegister
        SoldCount = WR.LicenseRemaining(txtPurchaseCode.Text)
        Return SoldCount
    End Function

    ''' <summary>
    ''' The server's status for the purchase code chooses the temporary ("T") or permanent ("P")
    ''' path. Registration details are sent first, and only an "ok" reply leads to requesting and
    ''' normalising the key. The result is "ok" or "err", or the empty string for any other status.
    ''' </summary>
    Private Function ProcessActivation() As String
        Dim result, CompKey, TempKey, ss, strStatus, ReturnMessage As String
        Dim WR As New WebRegister.WebRegister
        Dim crypt As New EMngr.Crypto
        ReturnMessage = ""

        ' The machine identifier is the trimmed disk serial, or the OS serial from its 11th
        ' character on when the disk serial is empty. Every key check in this form repeats this
        ' fallback, so keys computed locally match only if each place derives the identifier the
        ' same way.
        result = Trim(crypt.getHDSerial())
        If result = "" Then result = Mid(crypt.getOSSerial(), 11)

        strStatus = WR.CheckStatus(txtPurchaseCode.Text)

        Select Case strStatus
            Case "T" 'tempory version
                ' The server's day count is kept here so SaveRegInfoLocal can turn it into an
                ' expiry date.
                TempDaysToUse = WR.HowManyTempDays(txtPurchaseCode.Text)

                ss = WR.SaveRegistationInfo(txtPurchaseCode.Text, SystemInformation.ComputerName, result, "T")
                If ss = "ok" Then
                    TempKey = WR.Register_T(result, TheProductName)
                    ' Normalisation keeps the first 16 characters, uppercases them and replaces
                    ' "/" with "Z", "\" with "A" and "+" with "P", so "ab/c+" becomes "ABZCP". A
                    ' reply shorter than 16 characters makes Substring throw.
                    TheBigKey = TempKey.Substring(0, 16)
                    TheBigKey = TheBigKey.ToUpper()
                    TheBigKey = TheBigKey.Replace("/", "Z")
                    TheBigKey = TheBigKey.Replace("\", "A")
                    TheBigKey = TheBigKey.Replace("+", "P")
                    ReturnMessage = "ok"
                Else
                    ReturnMessage = "err"
                End If

            Case "P"
                ' Zero makes SaveRegInfoLocal write empty dates, which marks the license as
                ' permanent.
                TempDaysToUse = 0
                ss = WR.SaveRegistationInfo(txtPurchaseCode.Text, SystemInformation.ComputerName, result, "P")
                If ss = "ok" Then
                    CompKey = WR.Register(result, TheProductName)
                    TheBigKey = CompKey.Substring(0, 16)
                    TheBigKey = TheBigKey.ToUpper()
                    TheBigKey = TheBigKey.Replace("/", "Z")
                    TheBigKey = TheBigKey.Replace("\", "A")
                    TheBigKey = TheBigKey.Replace("+", "P")
                    ReturnMessage = "ok"
                Else
                    ReturnMessage = "err"
                End If

            Case "X"
                ReturnMessage = "err"

            Case Else
        End Select
        Return ReturnMessage

    End Function

    ''' <summary>
    ''' Writes the license file in the startup folder. It stores the machine identifier, TheBigKey,
    ''' the purchase code taken from txtPurchaseCode, the dates and the server address. Callers must
    ''' set TheBigKey, TempDaysToUse and the text box before calling it.
    ''' </summary>
    Private Sub SaveRegInfoLocal()
        Dim thekey As String
        Dim t1 As New EMngr.Manager()
        Dim lp As New EMngr.LicProperty()
        Dim crypt As New EMngr.Crypto()
        Dim encDate As String

        thekey = Trim(crypt.getHDSerial())
        If thekey = "" Then thekey = Mid(crypt.getOSSerial(), 11)
        lp.ProductName = TheProductName
        lp.S1 = thekey
        lp.S2 = TheBigKey
        lp.S3 = txtPurchaseCode.Text

        ' Permanent licenses get empty dates. A temporary one gets D1 encoded with the expiry, for
        ' example today plus 120 days from the phone path, and D2 as today's short date.
        If TempDaysToUse = 0 Then
            lp.D1 = ""
            lp.D2 = ""
        Else
            ' The Date is passed to a String parameter, and encryptDate parses it back with CDate.
            encDate = encryptDate((Date.Today.AddDays(TempDaysToUse)))
            lp.D1 = encDate  'This is now the expiration date
            lp.D2 = Date.Today.ToShortDateString     'This is now the last date used
        End If

        lp.ServerAddr = TheServerAddr

        t1.Save(lp, Application.StartupPath & "\poly.dll")

        lp = Nothing
        t1 = Nothing

    End Sub

    ''' <summary>
    ''' Formats the date as MMddyyyy and replaces each digit d with the letter at index d, A for 0
    ''' through J for 9. For example, the digits 0, 3, 0, 7 become A, D, A, H. The result always has
    ''' eight letters.
    ''' </summary>
    Private Function encryptDate(ByVal Thedate As String) As String
        Dim strCode() As String
        Dim strDate As String


        Dim I As Integer
        encryptDate = ""
        ReDim strCode(9)
        strCode(0) = "A"
        strCode(1) = "B"
        strCode(2) = "C"
        strCode(3) = "D"
        strCode(4) = "E"
        strCode(5) = "F"
        strCode(6) = "G"
        strCode(7) = "H"
        strCode(8) = "I"
        strCode(9) = "J"

        strDate = CDate(Thedate).ToString("MMddyyyy")

        For I = 1 To Len(strDate)
            ' Mid returns a one-character string, which is converted to Integer to index strCode.
            encryptDate = encryptDate & strCode(Mid(strDate, I, 1))
        Next I

    End Function

    ''' <summary>
    ''' Maps the letters A to J back to digits 0 to 9 and drops any other character. Slashes are
    ''' then inserted by the digit count: 8 gives two/two/four, 7 gives one/two/four and 6 gives
    ''' one/one/four. Any other length is returned without slashes.
    ''' </summary>
    Private Function DecryptDate(ByVal Thedate As String) As String
        Dim strCode(9) As String
        Dim strNewDate As String
        Dim I As Integer
        Dim CurChar As String

        strNewDate = ""
        strCode(0) = "A"
        strCode(1) = "B"
        strCode(2) = "C"
        strCode(3) = "D"
        strCode(4) = "E"
        strCode(5) = "F"
        strCode(6) = "G"
        strCode(7) = "H"
        strCode(8) = "I"
        strCode(9) = "J"

        For I = 1 To Len(Thedate)

            CurChar = Mid(Thedate, I, 1)

            If CurChar = "A" Then
                strNewDate = strNewDate & "0"
            ElseIf CurChar = "B" Then
                strNewDate = strNewDate & "1"
            ElseIf CurChar = "C" Then
                strNewDate = strNewDate & "2"
            ElseIf CurChar = "D" Then
                strNewDate = strNewDate & "3"
            ElseIf CurChar = "E" Then
                strNewDate = strNewDate & "4"
            ElseIf CurChar = "F" Then
                strNewDate = strNewDate & "5"
            ElseIf CurChar = "G" Then
                strNewDate = strNewDate & "6"
            ElseIf CurChar = "H" Then
                strNewDate = strNewDate & "7"
            ElseIf CurChar = "I" Then
                strNewDate = strNewDate & "8"
            ElseIf CurChar = "J" Then
                strNewDate = strNewDate & "9"
            End If

        Next I

        ' Output from encryptDate always has eight letters and so takes case 8.
        Select Case Len(strNewDate)
            Case 6
                strNewDate = Mid(strNewDate, 1, 1) & "/" & Mid(strNewDate, 2, 1) & "/" & Mid(strNewDate, 3, 4)
            Case 7
                strNewDate = Mid(strNewDate, 1, 1) & "/" & Mid(strNewDate, 2, 2) & "/" & Mid(strNewDate, 4, 4)
            Case 8
                strNewDate = Mid(strNewDate, 1, 2) & "/" & Mid(strNewDate, 3, 2) & "/" & Mid(strNewDate, 5, 4)
        End Select

        Return strNewDate

    End Function

    ''' <summary>
    ''' Returns the first line of rs.ini in the startup folder. When the file cannot be opened or
    ''' read, it shows the error text and returns "err".
    ''' </summary>
    Private Function getRemoteServerURL() As String
        Try
            Dim objReader As New System.IO.StreamReader(Application.StartupPath & "\rs.ini")
            Dim sLine As String = objReader.ReadLine()
            objReader.Close()
            getRemoteServerURL = sLine
        Catch ex As Exception
            MsgBox("The required file rs.ini could not be read." & vbCr & vbCr & ex.Message, MsgBoxStyle.Critical, "Activation Wizard")
            Return "err"
        End Try

    End Function

    ''' <summary>
    ''' Returns the first line of pd.ini in the startup folder, or "err" after a message when it
    ''' cannot be read.
    ''' </summary>
    Private Function getProductName() As String
        Try
            Dim objReader As New System.IO.StreamReader(Application.StartupPath & "\pd.ini")
            Dim sLine As String = objReader.ReadLine()
            objReader.Close()
            getProductName = sLine
        Catch ex As Exception
            MsgBox("The required file pd.ini could not be read." & vbCr & vbCr & ex.Message, MsgBoxStyle.Critical, "Activation Wizard")
            Return "err"
        End Try
    End Function

    ''' <summary>
    ''' ShowDialog blocks until frmSetAddr closes, so the Activate call runs on the closed dialog.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim frmSetASF As New frmSetAddr
        frmSetASF.ShowDialog()
        frmSetASF.Activate()
    End Sub

    ''' <summary>
    ''' Switches page 2 to phone activation. It shows the machine identifier and PC name for the
    ''' user to pass on, hides the online entry controls and disables Next. Button5 then checks the
    ''' key the user types in.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim phone As New EMngr.Crypto()
        Dim pc As String

        Me.Cursor = Cursors.WaitCursor

        subPage2.Visible = True
        pc = Trim(phone.getHDSerial())
        If pc = "" Then pc = Mid(phone.getOSSerial(), 11)
        txtSystemCode.Text = "System Code:  " & pc
        lblPCName.Text = "PC Name:  " & SystemInformation.ComputerName
        phone = Nothing

        Label10.Visible = False
        txtPurchaseCode.Visible = False
        Button4.Visible = False
        Label15.Visible = False
        Label14.Visible = False
        Label16.Visible = False
        Button1.Enabled = False

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Derives both the temporary and the permanent key for this machine locally with two different
    ''' Encrypt keys, normalises both the same way, and compares them with the four typed sections.
    ''' A permanent match saves with zero days and a temporary match with 120. Both go to page 4.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim phone As New EMngr.Crypto
        Dim thePC As String
        Dim partialKey As String
        Dim manualKey As String
        Dim givenKey As String
        Dim tempKey As String
        Dim wipKey As String
        thePC = Trim(phone.getHDSerial())
        If thePC = "" Then thePC = Mid(phone.getOSSerial(), 11)

        tempKey = phone.Encrypt(thePC & TheProductName, "<temp-key-secret>")
        manualKey = tempKey.Substring(0, 16)
        manualKey = manualKey.ToUpper()
        manualKey = manualKey.Replace("/", "Z")
        manualKey = manualKey.Replace("\", "A")
        manualKey = manualKey.Replace("+", "P")

        wipKey = phone.Encrypt(thePC & TheProductName, "<perm-key-secret>")
        partialKey = wipKey.Substring(0, 16)
        partialKey = partialKey.ToUpper()
        partialKey = partialKey.Replace("/", "Z")
        partialKey = partialKey.Replace("\", "A")
        partialKey = partialKey.Replace("+", "P")

        givenKey = Section1.Text & Section2.Text & Section3.Text & Section4.Text

        ' The permanent key is compared first, so it wins if both derived keys were ever equal.
        Select Case givenKey

            Case partialKey

                TempDaysToUse = 0
                TheBigKey = partialKey
                ' SaveRegInfoLocal reads the purchase code from txtPurchaseCode, so the code typed
                ' on the phone panel is copied there first.
                txtPurchaseCode.Text = PurchaseCodeByPhone.Text
                subPage2.Visible = False
                Page1.Visible = False
                Page2.Visible = False
                Page3.Visible = False
                Page4.Visible = True
                SaveRegInfoLocal()
                Button2.Enabled = False
                Button3.Enabled = False
                Button1.Enabled = True
                Button1.Text = "Finished"
                Label17.Visible = True
                Label35.Visible = True
                CurrentPage = 4

            Case manualKey

                ' Phone temporary activation always grants 120 days from today.
                TempDaysToUse = 120
                TheBigKey = manualKey
                txtPurchaseCode.Text = PurchaseCodeByPhone.Text
                subPage2.Visible = False
                Page1.Visible = False
                Page2.Visible = False
                Page3.Visible = False
                Page4.Visible = True
                SaveRegInfoLocal()
                Button2.Enabled = False
                Button3.Enabled = False
                Button1.Enabled = True
                Button1.Text = "Finished"
                Label17.Visible = True
                Label35.Visible = True
                CurrentPage = 4

            Case Else
                MsgBox("Activation code error please repeat the process!", MsgBoxStyle.Critical, "Activation Wizard")

        End Select

    End Sub

    ''' <summary>
    ''' Rebuilds this machine's temporary key the same way Button5_Click does and returns "T" when
    ''' the stored key equals it. It returns "P" otherwise, including for a key that matches neither
    ''' derivation.
    ''' </summary>
    Private Function DetectTemp(ByVal CurLic As String) As String
        Dim crypt As New EMngr.Crypto()
        Dim thekey, TempKey As String

        thekey = Trim(crypt.getHDSerial())
        If thekey = "" Then thekey = Mid(crypt.getOSSerial(), 11)

        TempKey = crypt.Encrypt(thekey & TheProductName, "<temp-key-secret>")
        TempKey = Mid(TempKey, 1, 16)
        TempKey = TempKey.ToUpper()
        TempKey = TempKey.Replace("/", "Z")
        TempKey = TempKey.Replace("\", "A")
        TempKey = TempKey.Replace("+", "P")

        If CurLic = TempKey Then
            Return "T"
        Else
            Return "P"
        End If
    End Function

    ''' <summary>
    ''' Reveals pnl1 and pnl2, which Button7_Click and btnGO_Click hide again after a successful
    ''' conversion.
    ''' </summary>
    Private Sub btnMakePerma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMakePerma.Click
        pnl1.Visible = True
        pnl2.Visible = True
    End Sub

    ''' <summary>
    ''' Asks the server for the status of the purchase code read at load. On "T" it only shows a
    ''' message. On "P" it requests a permanent key for this machine, normalises it and reports the
    ''' update. Only an "ok" reply rewrites the local license with zero days and hides the
    ''' temporary-licence controls.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim t1 As New EMngr.Manager()
        Dim strStatus, strNewKey, strSS As String
        Dim WR As New WebRegister.WebRegister
        Dim crypt As New EMngr.Crypto
        Dim result As String

        Label29.Visible = True
        Me.Refresh()

        strStatus = WR.CheckStatus(thePurchaseCode)

        If strStatus = "T" Then
            MsgBox("Your account is still in a temporary status. Please contact your sales representative or Seltanor Technologies at 555-555-0100.", MsgBoxStyle.OkOnly, "Activation Wizard")
            Label29.Visible = False
        End If

        If strStatus = "P" Then
            result = Trim(crypt.getHDSerial())
            If result = "" Then result = Mid(crypt.getOSSerial(), 11)
            strNewKey = WR.Register(result, TheProductName)
            TheBigKey = strNewKey.Substring(0, 16)
            TheBigKey = TheBigKey.ToUpper()
            TheBigKey = TheBigKey.Replace("/", "Z")
            TheBigKey = TheBigKey.Replace("\", "A")
            TheBigKey = TheBigKey.Replace("+", "P")

            ' Load filled txtPurchaseCode.Text from the same stored code as thePurchaseCode.
            strSS = WR.UpdateStatusInfo(txtPurchaseCode.Text, result, "P")

            If strSS <> "ok" Then
                MsgBox("An error occured while trying to make your license permanent. Please contact your sales representative or Seltanor Technologies at 555-555-0100.", MsgBoxStyle.OkOnly, "Activation Wizard")
                Label29.Visible = False
            Else
                TempDaysToUse = 0
                SaveRegInfoLocal()
                MsgBox("The license for this workstation is now permanent!", MsgBoxStyle.OkOnly, "Activation Wizard")
                Label29.Visible = False
                btnMakePerma.Visible = False
                Label28.Visible = False
                Label5.Visible = False
                lblDaysLeft.Visible = False
                pnl1.Visible = False
                pnl2.Visible = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' Removes dashes and splits the clipboard text into four-character boxes, so
    ''' "ABCD-EFGH-IJKL-MNOP" fills all four. Text of four characters or fewer goes into Box1 alone.
    ''' Mid past the end of the text returns a shorter or empty string.
    ''' </summary>
    Private Sub LinkPaste_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkPaste.LinkClicked
        Dim strClip As String
        If Clipboard.GetDataObject.GetDataPresent(DataFormats.Text) Then
            strClip = Clipboard.GetDataObject.GetData(DataFormats.Text).ToString()
            strClip = strClip.Replace("-", "")
            If Len(strClip) > 4 Then
                Try
                    Box1.Text = Mid(strClip, 1, 4)
                    Box2.Text = Mid(strClip, 5, 4)
                    Box3.Text = Mid(strClip, 9, 4)
                    Box4.Text = Mid(strClip, 13, 4)
                    btnGO.Focus()
                Catch ex As Exception
                End Try
            Else
                Box1.Text = strClip
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dashes are kept here, so the text is cut at positions 1, 5, 9 and 13 as it stands. For
    ''' example, "ABCD-EFGH" gives "ABCD", "-EFG" and "H".
    ''' </summary>
    Private Sub LinkPaste2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkPaste2.LinkClicked
        Dim strClip As String
        If Clipboard.GetDataObject.GetDataPresent(DataFormats.Text) Then
            strClip = Clipboard.GetDataObject.GetData(DataFormats.Text).ToString()
            If Len(strClip) > 4 Then
                Try
                    Section1.Text = Mid(strClip, 1, 4)
                    Section2.Text = Mid(strClip, 5, 4)
                    Section3.Text = Mid(strClip, 9, 4)
                    Section4.Text = Mid(strClip, 13, 4)
                    Button5.Focus()
                Catch ex As Exception
                End Try
            Else
                Section1.Text = strClip
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks a manually entered permanent key. All four boxes must be filled, and their
    ''' concatenation is compared with this machine's locally derived permanent key. A match
    ''' rewrites the license with zero days. TheBigKey is assigned before the comparison, but the
    ''' license is saved only on a match.
    ''' </summary>
    Private Sub btnGO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGO.Click
        Dim crypt As New EMngr.Crypto()
        Dim result, tempKey, ManKey As String

        ' Check if Empty
        Label29.Visible = True
        Me.Refresh()

        If Box1.Text = "" Or Box2.Text = "" Or Box3.Text = "" Or Box4.Text = "" Then
            MsgBox("Please enter a valid licenase key!", MsgBoxStyle.Critical, "Activation Wizard")
            Label29.Visible = False
        Else
            TheBigKey = Box1.Text & Box2.Text & Box3.Text & Box4.Text
            ' Check for permanent version
            result = Trim(crypt.getHDSerial())
            If result = "" Then result = Mid(crypt.getOSSerial(), 11)
            tempKey = crypt.Encrypt(result & TheProductName, "<perm-key-secret>")
            ManKey = tempKey.Substring(0, 16)
            ManKey = ManKey.ToUpper()
            ManKey = ManKey.Replace("/", "Z")
            ManKey = ManKey.Replace("\", "A")
            ManKey = ManKey.Replace("+", "P")

            If TheBigKey = ManKey Then

                TempDaysToUse = 0
                SaveRegInfoLocal()
                MsgBox("The license for this workstation is now permanent!", MsgBoxStyle.OkOnly, "Activation Wizard")
                Label29.Visible = False
                btnMakePerma.Visible = False
                Label28.Visible = False
                Label5.Visible = False
                lblDaysLeft.Visible = False
                pnl1.Visible = False
                pnl2.Visible = False

            Else

                MsgBox("Activation code error please repeat the process!", MsgBoxStyle.Critical, "Activation Wizard")

            End If
        End If
    End Sub

    Private Sub Section1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Section1.TextChanged
        ' Focus moves on after four characters so a key can be typed straight through, and
        ' Section4 hands focus to Button5.
        If Section1.Text.Length = 4 Then
            Section2.Select()
        End If
    End Sub

    Private Sub Section2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Section2.TextChanged
        If Section2.Text.Length = 4 Then
            Section3.Select()
        End If
    End Sub

    Private Sub Section3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Section3.TextChanged
        If Section3.Text.Length = 4 Then
            Section4.Select()
        End If
    End Sub

    Private Sub Section4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Section4.TextChanged
        If Section4.Text.Length = 4 Then
            Button5.Select()
        End If
    End Sub

    ''' <summary>
    ''' Places all four page panels at the top-left so that visibility alone decides which page is
    ''' seen, and shows page 1. The client area is sized to the page width plus 2 and down to
    ''' Button1's bottom plus 7.
    ''' </summary>
    Private Sub Init_frmMain()
        Page1.Location = New Point(0, 0)
        Page2.Location = Page1.Location
        Page3.Location = Page1.Location
        Page4.Location = Page1.Location
        Page1.Visible = True
        Page2.Visible = False
        Page3.Visible = False
        Page4.Visible = False
        Me.ClientSize = New Size(Page1.Right + 2, Button1.Bottom + 7)
    End Sub

End Class
