' Holds the program's shared settings in module-level globals and prepares them at startup.
' MainInit fixes the data folder, checks the licence and builds the log and temporary image paths.
' SetGlobalVariables must run after it, because it reads the configuration file from that folder,
' settles the workspace and checks the user list. SaveXMLConfig writes the same globals back
' through myConfig. The remaining routines are helpers shared across forms: error and issue
' logging, a modal text prompt, and conversions between fonts, points, images and strings, with
' Base64 used for image text and for the Cifer/Decifer pair.
Imports System.IO

Module modMain
    Public myConfig As New clsXML
    Public gAppExePath As String
    Public gAppDataPath As String
    Public gErrLogPath As String
    Public gIssueLogPath As String
    Public gbLog As Boolean = False
    Public gCamera As String = ""
    Public gCameraZoom As String = ""
    Public gIsLoading As Boolean = False
    Public gConditions As String = ""
    Public gArchiveModeDelete As Boolean = False
    Public gLicMode As String = ""
    Public gOpenMode As String = ""
    Public gIsOpened As Boolean = False
    Public gWorkspace As String
    Public gTempImg1 As String
    Public gTempImg2 As String
    Public gTempImg3 As String
    ''' <summary>
    ''' Holds three track strings; SetGlobalVariables resets all three to empty.
    ''' </summary>
    Public gMagneticStripe As MagneticValues
    Public gSecPath As String = ""
    Public gUserName As String = ""
    ''' <summary>
    ''' Stays 1 unless SecurityChecked finds the user in the workspace's user list.
    ''' </summary>
    Public gUserRoll As Integer = 1

    Structure MagneticValues
        Dim Track1 As String
        Dim Track2 As String
        Dim Track3 As String
    End Structure

    Public Sub MainInit()
        ' Any exception in this block ends the program at once, as a failed licence check does.
        Try
            gAppExePath = Application.StartupPath
            gAppDataPath = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData
            ' Only the first 30 characters of the path are kept, so a longer path names a shorter
            ' folder, which the next step creates when it is missing.
            If gAppDataPath.Length > 30 Then gAppDataPath = gAppDataPath.Substring(0, 30)

            If Directory.Exists(gAppDataPath) = False Then
                Directory.CreateDirectory(gAppDataPath)
            End If

            Dim vLic As New EMngr.Verifier
            If vLic.VerifyLic(gAppDataPath) Then
                gLicMode = vLic.LicMode
            Else
                End
            End If


            ' The error log, issue log and the three temporary image files all live in the data
            ' folder.
            gErrLogPath = Path.Combine(gAppDataPath, "ers.log")
            gIssueLogPath = Path.Combine(gAppDataPath, "Issue.log")

            gTempImg1 = Path.Combine(gAppDataPath, "im1.log")
            gTempImg2 = Path.Combine(gAppDataPath, "im2.log")
            gTempImg3 = Path.Combine(gAppDataPath, "im3.log")
        Catch ex As Exception
            End
        End Try
    End Sub

    Sub SetGlobalVariables()
        Try

            ' Must come first so the Item reads below see the loaded values; it relies on
            ' gAppDataPath from MainInit.
            LoadXMLConfig()

            gCamera = myConfig.Item("Camera")
            gWorkspace = myConfig.Item("Workspace")
            gCameraZoom = myConfig.Item("CameraZoom")

            If gWorkspace.Length = 0 Then
                gWorkspace = Path.Combine(gAppDataPath, "Layouts")
            End If

            ' A configured workspace that no longer exists is replaced by the default Layouts
            ' folder, which is created when needed.
            If Directory.Exists(gWorkspace) = False Then
                MsgBox("Access to " & gWorkspace & " failed. Workspace changed to default location.")
                gWorkspace = Path.Combine(gAppDataPath, "Layouts")
                Dim dInfo As New DirectoryInfo(gWorkspace)
                If dInfo.Exists = False Then
                    MkDir(gWorkspace)
                End If
            End If

            ' The trailing backslash lets later code build paths by plain concatenation, e.g.
            ' "C:\W" becomes "C:\W\" and then "C:\W\card.layout".
            If gWorkspace.EndsWith("\") = False Then gWorkspace += "\"


            ' A remembered layout whose file is gone is cleared, so nothing is opened for it.
            gLayout2Open = myConfig.Item("Layout")
            If gLayout2Open <> "" Then
                If File.Exists(gWorkspace & gLayout2Open & ".layout") = False Then
                    gLayout2Open = ""
                End If
            End If

            ' The user list sits in the settled workspace, so this must follow the workspace
            ' checks; a failed check ends the program.
            gSecPath = Path.Combine(gWorkspace, "WELTEVEL531")
            If Not SecurityChecked() Then End

            gOpenMode = myConfig.Item("OpenMode")
            ' The stored text is converted implicitly to Boolean; text that is not Boolean throws
            ' and is logged by the Catch.
            gbLog = myConfig.Item("Log")

        Catch ex As Exception
            ErrorLog("SetGlobalVariables !" & ex.Message)
        End Try

        ' These run outside the Try, so the tracks are cleared even when loading the configuration
        ' failed.
        gMagneticStripe.Track1 = ""
        gMagneticStripe.Track2 = ""
        gMagneticStripe.Track3 = ""

    End Sub

    ''' <summary>
    ''' The workspace's user list gSecPath is a text file with one "name|role" a line. The signed-in
    ''' user gets the listed role; without the file every user has role 1 (design). A file that
    ''' does not list the user fails the check.
    ''' </summary>
    Function SecurityChecked() As Boolean
        gUserName = Environment.UserName
        If File.Exists(gSecPath) = False Then
            gUserRoll = 1
            Return True
        End If
        For Each strLine As String In File.ReadAllLines(gSecPath)
            Dim strUser() As String = strLine.Split("|"c)
            ' The listed name is trimmed and compared ignoring case, and lines without exactly one
            ' bar are skipped. The first match wins, e.g. "Operator | 3" gives role 3 to user
            ' operator.
            If strUser.Length = 2 AndAlso String.Compare(strUser(0).Trim, gUserName, True) = 0 Then
                ' A role that is not a number gives 0, which only issues.
                gUserRoll = CInt(Val(strUser(1)))
                Return True
            End If
        Next
        Return False
    End Function

    Sub LoadXMLConfig()
        Try
            ' Dir on the assembly's full path gives just its file name.
            Dim strFileName As String = Dir(Reflection.Assembly.GetExecutingAssembly.Location)

            ' Drops the last four characters, the extension, so "App.exe" leads to "App.cfg" in
            ' the data folder.
            strFileName = Left$(strFileName, Len(strFileName) - 4)
            Dim strFile As String = Path.Combine(gAppDataPath, strFileName & ".cfg")
            myConfig.XMLPath = strFile

            ' Tells LoadXML whether the file already exists.
            If File.Exists(strFile) Then
                myConfig.LoadXML(strFileName, True)
            Else
                myConfig.LoadXML(strFileName, False)
            End If
        Catch ex As Exception
            ErrorLog("LoadXMLConfig !" & ex.Message)
        End Try
    End Sub

    Sub SaveXMLConfig()
        Try

            myConfig.Item("Workspace") = gWorkspace
            myConfig.Item("Camera") = gCamera
            myConfig.Item("CameraZoom") = gCameraZoom
            ' Stores the current layout under the key that SetGlobalVariables reads back as
            ' gLayout2Open at the next start.
            myConfig.Item("Layout") = gCurrLayout
            myConfig.Item("OpenMode") = gOpenMode
            ' CStr gives "True" or "False", which SetGlobalVariables converts back to Boolean.
            myConfig.Item("Log") = CStr(gbLog)
            myConfig.SaveXML()
        Catch ex As Exception
            ErrorLog("SaveXMLConfig !" & ex.Message)
        End Try
    End Sub


    Sub ErrorLog(ByVal strError As String)
        Try
            ' Appends one line prefixed with the short date and time; if writing fails, the
            ' message is shown in a box instead.
            Dim stwr As New StreamWriter(gErrLogPath, True)
            stwr.WriteLine(Date.Now.ToShortDateString & " " & Date.Now.ToShortTimeString & ": " & strError)
            stwr.Flush()
            stwr.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Sub IssueLog()
        ' Writes only when logging is switched on; write failures are ignored.
        If gbLog = False Then Exit Sub
        Try
            Dim stwr As New StreamWriter(gIssueLogPath, True)
            ' Each entry holds the date and time, the current layout and the user name, separated
            ' by backslashes.
            stwr.WriteLine(Date.Now.ToShortDateString & " " & Date.Now.ToShortTimeString & "\" & gCurrLayout & "\" & gUserName)
            stwr.Flush()
            stwr.Close()
        Catch ex As Exception
        End Try
    End Sub

    Public Function GetInput(ByVal strCaption As String, Optional ByVal bAllowSpecialChar As Boolean = True, Optional ByVal bAllowFirstNum As Boolean = True) As String
        ' The options are set before ShowDialog, and the typed value is read once the modal form
        ' closes.
        Dim frmInput As New frmInput
        frmInput.AllowSpecialChars = bAllowSpecialChar
        frmInput.AllowFirstToBeNumber = bAllowFirstNum
        frmInput.strCaption = strCaption
        frmInput.ShowDialog()
        Return frmInput.ResponseValue
    End Function

    Public Function Font2String(ByVal Input As Font) As String
        ' The size is written with a point whatever the culture, so its comma cannot split it.
        Font2String = Input.FontFamily.Name & "," & Input.Size.ToString(Globalization.CultureInfo.InvariantCulture) & "," & CType(Input.Style, Int32)
    End Function

    Public Function FontFromString(ByVal Input As String) As Font

        ' get the parts of a string
        Dim s() As String = Input.Split(CChar(","))

        ' Expects the three parts that Font2String writes, e.g. "Arial,12.5,1" gives Arial at 12.5
        ' points in Bold.
        FontFromString = New Font(s(0), Single.Parse(s(1), Globalization.CultureInfo.InvariantCulture), _
            CType(Int32.Parse(s(2)), FontStyle))

    End Function

    Public Function PointFromString(ByVal Input As String) As Point
        ' Parses text in the form Point's type converter writes, such as "10, 20".
        Dim converter As System.ComponentModel.TypeConverter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(Point))
        Return CType(converter.ConvertFromString(Input), Point)
    End Function

    Public Function Text2Image(ByVal strText As String) As Image
        Try
            Dim rtnImg As Image
            ' Reverses Image2Text: Base64 to bytes, then bytes to an image. Invalid input is
            ' logged and Nothing is returned.
            Dim bInput = Convert.FromBase64String(strText)
            ' The stream stays open, since an image loaded with Image.FromStream needs its stream
            ' for as long as the image is used.
            Dim stm = New IO.MemoryStream(bInput)

            rtnImg = Image.FromStream(stm)
            Return rtnImg

        Catch ex As Exception
            ErrorLog("Text2Image !" & ex.Message)
        End Try
        Return Nothing
    End Function


    Public Function Image2Text(ByVal imgInput As Image) As String
        Try
            Dim buf As New MemoryStream()
            imgInput.Save(buf, System.Drawing.Imaging.ImageFormat.Png) ' choose another format if PNG is not suitable
            ' The PNG bytes become Base64 text, which Text2Image turns back into an image; on
            ' failure Nothing is returned.
            Dim imageBytes As Byte() = buf.ToArray()
            Dim encoded As String = Convert.ToBase64String(imageBytes)
            Return encoded
        Catch ex As Exception
            ErrorLog("Text2Image !" & ex.Message)
        End Try
        Return Nothing

    End Function


    Public Function Decifer(ByVal strText As String) As String
        Try
            Dim ae As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding
            ' Text that is not valid Base64 is logged and gives an empty string.
            Dim aData As Byte() = System.Convert.FromBase64String(strText)
            Decifer = ae.GetString(aData)
        Catch ex As Exception
            ErrorLog("Decifer !" & ex.Message)
            Decifer = ""
        End Try
    End Function

    Public Function Cifer(ByVal strInput As String) As String
        Try
            Dim ae As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding
            ' ASCII encoding turns each non-ASCII character into "?", so only ASCII text survives
            ' a Cifer/Decifer round trip.
            Dim aData As Byte() = ae.GetBytes(strInput)
            Cifer = System.Convert.ToBase64String(aData)
        Catch ex As Exception
            ErrorLog("Cifer !" & ex.Message)
            Cifer = ""
        End Try
    End Function

End Module
