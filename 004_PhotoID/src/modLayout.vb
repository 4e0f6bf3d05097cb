' Saves, loads and copies card layouts kept as .layout files in the workspace folder shown in
' frmMain.tssWorkspace, each with a sibling "<name>_images" folder. Module-level globals hold the
' open layout: g_xmlLayout is the key/value store, gCurrLayout its name, and gFormFront/gFormBack
' are the MDI design forms. Each form's child controls become keys such as
' "Front.Text.Text1.Location". SaveLayout flattens the forms into keys in a fixed order, and
' LoadLayout walks those rows back by index, jumping over each control's block by its known key
' count. To open a layout, set gLayout2Open and then call LoadLayout.
Imports System.IO

Module modLayout
    Public gbChanged As Boolean = False
    Public g_xmlLayout As New clsXML
    ''' <summary>
    ''' Name of the open layout without extension. Every path here is the workspace text, then this
    ''' name, then ".layout" or "_images", so the workspace text must end with a path separator.
    ''' </summary>
    Public gCurrLayout As String
    ''' <summary>
    ''' Name that LoadLayout will open. LoadLayout copies it into gCurrLayout, so it must be set
    ''' before each call.
    ''' </summary>
    Public gLayout2Open As String

    ''' <summary>
    ''' Design forms for the two card faces. SaveLayout reads their controls and LoadLayout disposes
    ''' and replaces them.
    ''' </summary>
    Public gFormFront As frmLayout
    Public gFormBack As frmLayout
    Public gRenderFront As frmRender
    Public gRenderBack As frmRender


    ''' <summary>
    ''' Writes the file with default keys first, so LoadLayout finds a complete header and front
    ''' face to read. Errors are only logged.
    ''' </summary>
    Public Sub CreateNewLayout(ByVal LayoutName As String)
        Try
            SaveNewLayout(LayoutName)
            gLayout2Open = LayoutName
            LoadLayout()
        Catch ex As Exception
            ErrorLog("CreateNewLayout !" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces any front form with a new MDI child and adds its "Front" node under the root tree
    ''' node, which must already exist. LoadLayout adds that root before calling here.
    ''' </summary>
    Public Sub CreateFrontFace()
        If Not gFormFront Is Nothing Then
            gFormFront.Dispose()
            gFormFront = Nothing
        End If
        frmMain.tvProperty.Nodes(0).Nodes.Add("Front", "Front", 2)
        gFormFront = New frmLayout
        gFormFront.MdiParent = frmMain
        gFormFront.Tag = "0,Front"
        gFormFront.Text = "Front"
        gFormFront.Show()
    End Sub
    ''' <summary>
    ''' Disposes any existing back form, then adds the back face only when the root node has exactly
    ''' one child (Front alone), so a repeated call adds no second "Back" node.
    ''' </summary>
    Public Sub CreateBackFace()
        If Not gFormBack Is Nothing Then
            gFormBack.Dispose()
            gFormBack = Nothing
        End If
        If frmMain.tvProperty.Nodes(0).Nodes.Count = 1 Then
            frmMain.tvProperty.Nodes(0).Nodes.Add("Back", "Back", 2)
            gFormBack = New frmLayout
            gFormBack.MdiParent = frmMain
            gFormBack.Tag = "0,Back"
            gFormBack.Text = "Back"
            gFormBack.Show()
        End If
    End Sub
    ''' <summary>
    ''' Expects the Back node at index 1, after Front. Nodes(1) needs the root to have a second
    ''' child node.
    ''' </summary>
    Public Sub DeleteBackFace()
        If frmMain.tvProperty.Nodes(0).Nodes(1).Text = "Back" Then
            frmMain.tvProperty.Nodes(0).Nodes(1).Remove()
            gFormBack.Dispose()
        End If
    End Sub


    ''' <summary>
    ''' Copies the open layout's file and images folder to LayoutName, then switches to the copy and
    ''' saves the open forms into it. The replace question is asked only when the target file
    ''' exists, and answering No leaves everything unchanged.
    ''' </summary>
    Public Sub SaveAsLayout(ByVal LayoutName As String)
        Try
            If My.Computer.FileSystem.FileExists(frmMain.tssWorkspace.Text & LayoutName & ".layout") = True Then

                Dim result As System.Windows.Forms.DialogResult = MessageBox.Show("File: " & LayoutName & vbCrLf & "Do you want to replace?", "Warning", MessageBoxButtons.YesNo)

                If result = System.Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If

            Dim sourceFile As String = frmMain.tssWorkspace.Text & gCurrLayout & ".layout"
            Dim targetFile As String = frmMain.tssWorkspace.Text & LayoutName & ".layout"
            ' A layout not yet saved has no file to copy. SaveLayout below writes one in either
            ' case.
            If File.Exists(sourceFile) Then
                File.Copy(sourceFile, targetFile, True)
            End If

            ' CopyDirectory overwrites matching files and throws if the source folder is missing,
            ' which ends in the Catch. SaveLayout and SaveNewLayout both create that folder.
            My.Computer.FileSystem.CopyDirectory(frmMain.tssWorkspace.Text & gCurrLayout & "_images", frmMain.tssWorkspace.Text & LayoutName & "_images", True)
            ' The images folder holds the custom database named after the layout (loadCustomFields),
            ' and it is renamed to match, in place of the replaced layout's own; a layout without one
            ' has nothing to rename.
            If File.Exists(frmMain.tssWorkspace.Text & LayoutName & "_images\" & gCurrLayout) Then
                ' Removes any file already named after the target so the rename cannot collide.
                ' File.Delete does nothing when the file is absent.
                File.Delete(frmMain.tssWorkspace.Text & LayoutName & "_images\" & LayoutName)
                My.Computer.FileSystem.RenameFile(frmMain.tssWorkspace.Text & LayoutName & "_images\" & gCurrLayout, LayoutName)
            End If


            ' The open forms, with their unsaved edits, are written to the new files first; the
            ' original files stay as they were last saved.
            gCurrLayout = LayoutName
            ' SaveLayout rebuilds g_xmlLayout from the forms and writes it to the new path,
            ' because gCurrLayout already names the copy.
            SaveLayout()
            gLayout2Open = LayoutName
            ' Reloading replaces the forms from the new file, and the second save rewrites it from
            ' those reloaded forms. Each SaveLayout call shows its own success message.
            LoadLayout()
            SaveLayout()
        Catch ex As Exception
            ErrorLog("SaveAsLayout !" & ex.Message)
            MsgBox("Rename layout failed!")
        End Try
    End Sub

    ''' <summary>
    ''' Writes a blank layout in the order LoadLayout steps through: header keys, then the
    ''' front-face keys with zero objects and no image, then Conditions. No Back keys are written
    ''' because Back is False.
    ''' </summary>
    Public Sub SaveNewLayout(ByVal LayoutName As String)
        Try
            ' A fresh store, so keys from the previously open layout are not carried into this
            ' file.
            g_xmlLayout = New clsXML

            Dim sWorkspace As String = frmMain.tssWorkspace.Text
            Dim strXMLPath As String = sWorkspace & LayoutName & ".layout"

            If Not Directory.Exists(sWorkspace & LayoutName & "_images\") Then
                Directory.CreateDirectory(sWorkspace & LayoutName & "_images\")
            End If

            ' An existing file of the same name is removed, so a new layout overwrites it without
            ' asking.
            If File.Exists(strXMLPath) Then
                File.Delete(strXMLPath)
            End If

            g_xmlLayout.XMLPath = strXMLPath
            g_xmlLayout.LoadXML(LayoutName, False)
            ' Nine header keys, from Back to PSOrientation. LoadLayout reads them all at row 0 and
            ' then skips ahead by nine.
            g_xmlLayout("Back") = "False"
            g_xmlLayout("IDPrinter") = ""
            g_xmlLayout("MagTrack1") = ""
            g_xmlLayout("MagTrack2") = ""
            g_xmlLayout("MagTrack3") = ""
            g_xmlLayout("DBConnection") = ""
            g_xmlLayout("DBMode") = "None"
            g_xmlLayout("DBRelation") = ""
            g_xmlLayout("PSOrientation") = "False"
            ' Three face keys. LoadLayout skips them with i += 3 after creating the front form.
            g_xmlLayout("Front.FaceOrientation") = "1"
            g_xmlLayout("Front.objCount") = "0"
            g_xmlLayout("Front.Image") = ""
            g_xmlLayout("Conditions") = ""
            g_xmlLayout.SaveXML()
        Catch ex As Exception
            ErrorLog("SaveNewLayout !" & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the whole .layout file from the open forms. The old file is replaced and every key
    ''' is written again in the order LoadLayout reads them: header first, then Front, then Back,
    ''' with Conditions last.
    ''' </summary>
    Public Sub SaveLayout()
        Try
            ' A fresh store, so controls removed from the forms since the last save leave no stale
            ' keys behind.
            g_xmlLayout = New clsXML

            Dim sWorkspace As String = frmMain.tssWorkspace.Text
            Dim strXMLPath As String = sWorkspace & gCurrLayout & ".layout"

            ' The images folder must exist before GetFormImage writes me.bmp into it below.
            If Not Directory.Exists(sWorkspace & gCurrLayout & "_images\") Then
                Directory.CreateDirectory(sWorkspace & gCurrLayout & "_images\")
            End If

            g_xmlLayout.XMLPath = strXMLPath
            g_xmlLayout.LoadXML(gCurrLayout, False)
            ' Header keys go in the same order as in SaveNewLayout, because LoadLayout counts them
            ' as nine rows.
            g_xmlLayout("Back") = CStr(frmMain.lProperties.Back)
            g_xmlLayout("IDPrinter") = frmMain.lProperties.IDPrinter
            g_xmlLayout("MagTrack1") = frmMain.lProperties.MagTrack1
            g_xmlLayout("MagTrack2") = frmMain.lProperties.MagTrack2
            g_xmlLayout("MagTrack3") = frmMain.lProperties.MagTrack3
            ' The connection string goes through Cifer here and Decifer in LoadLayout, so the two
            ' must stay paired.
            g_xmlLayout("DBConnection") = Cifer(DSNConfiguration.Merge2String)
            g_xmlLayout("DBMode") = frmMain.lProperties.DBMode
            g_xmlLayout("DBRelation") = frmMain.lProperties.DBRelation
            g_xmlLayout("PSOrientation") = CStr(frmMain.lProperties.PSOrientation)
            ' gFormFront is used without a Nothing check, so a front form must exist, as
            ' LoadLayout or CreateFrontFace leaves it.
            g_xmlLayout("Front.FaceOrientation") = CInt(gFormFront.uProperties.FaceOrientation)
            g_xmlLayout("Front.objCount") = CStr(gFormFront.uProperties.objCount)
            ' An empty string means no background. LoadLayout sets an image only when the value is
            ' non-empty.
            If gFormFront.BackgroundImage Is Nothing Then
                g_xmlLayout("Front.Image") = ""
            Else
                g_xmlLayout("Front.Image") = Image2Text(gFormFront.BackgroundImage)
            End If
            ' Each named control is saved according to the first four characters of its name,
            ' which must match its class; otherwise CType throws and the whole save fails.
            ' Controls with no name or another prefix are not saved.
            For Each ctrlChild As Control In gFormFront.Controls
                If ctrlChild.Name <> "" Then
                    Dim strType As String = Left(ctrlChild.Name, 4)
                    If strType = "Text" Then
                        Dim ctrlText As New essiText
                        ctrlText = CType(ctrlChild, essiText)
                        ' For a control named Text1 this writes keys such as
                        ' "Front.Text.Text1.Location". LoadLayout splits keys on dots, so control
                        ' names must not contain a dot.
                        SaveTextControl("Front.Text.", ctrlText)
                    ElseIf strType = "Shap" Then
                        Dim ctrlShape As New essiShape
                        ctrlShape = CType(ctrlChild, essiShape)
                        SaveShapeControl("Front.Shap.", ctrlShape)
                    ElseIf strType = "Barc" Then
                        Dim ctrlBarcode As New essiBarcode
                        ctrlBarcode = CType(ctrlChild, essiBarcode)
                        SaveBarcodeControl("Front.Barc.", ctrlBarcode)
                    ElseIf strType = "Imag" Then
                        Dim ctrlImage As New essiImage
                        ctrlImage = CType(ctrlChild, essiImage)
                        SaveImageControl("Front.Imag.", ctrlImage)
                    ElseIf strType = "Came" Then
                        Dim ctrlCam As New essiCam
                        ctrlCam = CType(ctrlChild, essiCam)
                        SaveCamControl("Front.Came.", ctrlCam)
                    ElseIf strType = "Rich" Then
                        Dim ctrlRTB As New essiRTB
                        ctrlRTB = CType(ctrlChild, essiRTB)
                        SaveRTBControl("Front.Rich.", ctrlRTB)
                    ElseIf strType = "Sign" Then
                        Dim ctrlSig As New essiSig
                        ctrlSig = CType(ctrlChild, essiSig)
                        SaveSigControl("Front.Sign.", ctrlSig)
                    End If
                End If
            Next


            ' Back keys are written only when the layout has a back face. With Back False there
            ' are no Back rows for LoadLayout to read, and gFormBack is not touched.
            If frmMain.lProperties.Back = True Then
                g_xmlLayout("Back.FaceOrientation") = CInt(gFormBack.uProperties.FaceOrientation)
                g_xmlLayout("Back.objCount") = CStr(gFormBack.uProperties.objCount)
                If gFormBack.BackgroundImage Is Nothing Then
                    g_xmlLayout("Back.Image") = ""
                Else
                    g_xmlLayout("Back.Image") = Image2Text(gFormBack.BackgroundImage)
                End If
                For Each ctrlChild As Control In gFormBack.Controls
                    If ctrlChild.Name <> "" Then
                        Dim strType As String = Left(ctrlChild.Name, 4)
                        If strType = "Text" Then
                            Dim ctrlText As New essiText
                            ctrlText = CType(ctrlChild, essiText)
                            SaveTextControl("Back.Text.", ctrlText)
                        ElseIf strType = "Shap" Then
                            Dim ctrlShape As New essiShape
                            ctrlShape = CType(ctrlChild, essiShape)
                            SaveShapeControl("Back.Shap.", ctrlShape)
                        ElseIf strType = "Barc" Then
                            Dim ctrlBarcode As New essiBarcode
                            ctrlBarcode = CType(ctrlChild, essiBarcode)
                            SaveBarcodeControl("Back.Barc.", ctrlBarcode)
                        ElseIf strType = "Imag" Then
                            Dim ctrlImage As New essiImage
                            ctrlImage = CType(ctrlChild, essiImage)
                            SaveImageControl("Back.Imag.", ctrlImage)
                        ElseIf strType = "Came" Then
                            Dim ctrlCam As New essiCam
                            ctrlCam = CType(ctrlChild, essiCam)
                            SaveCamControl("Back.Came.", ctrlCam)
                        ElseIf strType = "Rich" Then
                            Dim ctrlRTB As New essiRTB
                            ctrlRTB = CType(ctrlChild, essiRTB)
                            SaveRTBControl("Back.Rich.", ctrlRTB)
                        ElseIf strType = "Sign" Then
                            Dim ctrlSig As New essiSig
                            ctrlSig = CType(ctrlChild, essiSig)
                            SaveSigControl("Back.Sign.", ctrlSig)
                        End If
                    End If
                Next
            End If
            ' Conditions is written after all face rows. There its row index is past LoadLayout's
            ' header test (i < 10).
            g_xmlLayout("Conditions") = gConditions

            ' Saves a picture of the front form as me.bmp in the layout's images folder.
            gFormFront.GetFormImage(sWorkspace & gCurrLayout & "_images\me.bmp")

            ' The old file goes only once the new one is complete, so a failure above keeps it.
            If File.Exists(strXMLPath) Then
                File.Delete(strXMLPath)
            End If
            g_xmlLayout.SaveXML()

            ' The DB configuration panel is enabled after a save, as it is after a load.
            If frmDB.pnlDBConfig.Enabled = False Then frmDB.pnlDBConfig.Enabled = True
            MsgBox(gCurrLayout & " successfully saved.")
        Catch ex As Exception
            ErrorLog("SaveLayout !" & ex.Message)
            MsgBox("Save layout failed!")
        End Try
    End Sub
    ''' <summary>
    ''' Writes ten keys per text control, and LoadLayout's i += 10 for "Text" depends on that count,
    ''' so adding or removing a key here means changing that step. Location and size are stored as
    ''' "X,Y" and "W,H", colours as ARGB integers and enums as integers.
    ''' </summary>
    Private Sub SaveTextControl(ByVal strFace As String, ByVal ctrlText As essiText)
        g_xmlLayout(strFace & ctrlText.Name & ".Location") = CStr(ctrlText.Location.X) & "," & CStr(ctrlText.Location.Y)
        g_xmlLayout(strFace & ctrlText.Name & ".ElementSize") = CStr(ctrlText.Size.Width) & "," & CStr(ctrlText.Size.Height)
        g_xmlLayout(strFace & ctrlText.Name & ".Text") = ctrlText.uProperties.Text
        g_xmlLayout(strFace & ctrlText.Name & ".Border") = CInt(ctrlText.uProperties.Border)
        g_xmlLayout(strFace & ctrlText.Name & ".BackColor") = CStr(ctrlText.uProperties.BackColor.ToArgb)
        g_xmlLayout(strFace & ctrlText.Name & ".ElementFont") = Font2String(ctrlText.uProperties.ElementFont)
        g_xmlLayout(strFace & ctrlText.Name & ".ForeColor") = CStr(ctrlText.uProperties.FontColor.ToArgb)
        g_xmlLayout(strFace & ctrlText.Name & ".TextAlign") = CInt(ctrlText.uProperties.TextAlign)
        g_xmlLayout(strFace & ctrlText.Name & ".Angle") = CStr(ctrlText.uProperties.Angle)
        g_xmlLayout(strFace & ctrlText.Name & ".TextAllCaps") = CStr(ctrlText.uProperties.TextAllCaps)
    End Sub
    ''' <summary>
    ''' Ten keys, matched by i += 10 for "Shap" in LoadLayout.
    ''' </summary>
    Private Sub SaveShapeControl(ByVal strFace As String, ByVal ctrlShape As essiShape)
        g_xmlLayout(strFace & ctrlShape.Name & ".Location") = CStr(ctrlShape.Location.X) & "," & CStr(ctrlShape.Location.Y)
        g_xmlLayout(strFace & ctrlShape.Name & ".ElementSize") = CStr(ctrlShape.Size.Width) & "," & CStr(ctrlShape.Size.Height)
        g_xmlLayout(strFace & ctrlShape.Name & ".BackColor") = CStr(ctrlShape.uProperties.BackColor.ToArgb)
        g_xmlLayout(strFace & ctrlShape.Name & ".BorderColor") = CStr(ctrlShape.uProperties.BorderColor.ToArgb)
        g_xmlLayout(strFace & ctrlShape.Name & ".BorderStyle") = CInt(ctrlShape.uProperties.BorderStyle)
        g_xmlLayout(strFace & ctrlShape.Name & ".BorderWidth") = CStr(ctrlShape.uProperties.BorderWidth)
        g_xmlLayout(strFace & ctrlShape.Name & ".Curvature") = CStr(ctrlShape.uProperties.Curvature)
        g_xmlLayout(strFace & ctrlShape.Name & ".CurveCorners") = CInt(ctrlShape.uProperties.CurveCorners)
        g_xmlLayout(strFace & ctrlShape.Name & ".FillColor") = CStr(ctrlShape.uProperties.FillColor.ToArgb)
        g_xmlLayout(strFace & ctrlShape.Name & ".FillStyle") = CInt(ctrlShape.uProperties.FillStyle)
    End Sub
    ''' <summary>
    ''' Five keys, matched by i += 5 for "Barc" in LoadLayout.
    ''' </summary>
    Private Sub SaveBarcodeControl(ByVal strFace As String, ByVal ctrlBarcode As essiBarcode)
        g_xmlLayout(strFace & ctrlBarcode.Name & ".Location") = CStr(ctrlBarcode.Location.X) & "," & CStr(ctrlBarcode.Location.Y)
        g_xmlLayout(strFace & ctrlBarcode.Name & ".ElementSize") = CStr(ctrlBarcode.Size.Width) & "," & CStr(ctrlBarcode.Size.Height)
        g_xmlLayout(strFace & ctrlBarcode.Name & ".Angle") = CInt(ctrlBarcode.uProperties.Angle)
        g_xmlLayout(strFace & ctrlBarcode.Name & ".ElementText") = ctrlBarcode.uProperties.ElementText
        g_xmlLayout(strFace & ctrlBarcode.Name & ".Symbology") = CInt(ctrlBarcode.uProperties.Symbology)
    End Sub
    ''' <summary>
    ''' Five keys, matched by i += 5 for "Imag". The picture is stored in the file as text by
    ''' Image2Text, or as an empty string when there is none.
    ''' </summary>
    Private Sub SaveImageControl(ByVal strFace As String, ByVal ctrlImage As essiImage)
        g_xmlLayout(strFace & ctrlImage.Name & ".Location") = CStr(ctrlImage.Location.X) & "," & CStr(ctrlImage.Location.Y)
        g_xmlLayout(strFace & ctrlImage.Name & ".ElementSize") = CStr(ctrlImage.Size.Width) & "," & CStr(ctrlImage.Size.Height)
        g_xmlLayout(strFace & ctrlImage.Name & ".Angle") = CInt(ctrlImage.uProperties.Angle)
        g_xmlLayout(strFace & ctrlImage.Name & ".ElementBorder") = CInt(ctrlImage.uProperties.ElementBorder)
        If ctrlImage.Image Is Nothing Then
            g_xmlLayout(strFace & ctrlImage.Name & ".ImageFile") = ""
        Else
            g_xmlLayout(strFace & ctrlImage.Name & ".ImageFile") = Image2Text(ctrlImage.Image)
        End If
    End Sub
    ''' <summary>
    ''' Five keys, matched by i += 5 for "Came" in LoadLayout.
    ''' </summary>
    Private Sub SaveCamControl(ByVal strFace As String, ByVal ctrlCam As essiCam)
        g_xmlLayout(strFace & ctrlCam.Name & ".Location") = CStr(ctrlCam.Location.X) & "," & CStr(ctrlCam.Location.Y)
        g_xmlLayout(strFace & ctrlCam.Name & ".ElementSize") = CStr(ctrlCam.Size.Width) & "," & CStr(ctrlCam.Size.Height)
        g_xmlLayout(strFace & ctrlCam.Name & ".Angle") = CInt(ctrlCam.uProperties.Angle)
        g_xmlLayout(strFace & ctrlCam.Name & ".ElementBorder") = CInt(ctrlCam.uProperties.ElementBorder)
        g_xmlLayout(strFace & ctrlCam.Name & ".NamingLink") = ctrlCam.uProperties.NamingLink
    End Sub
    ''' <summary>
    ''' Three keys, matched by i += 3 for "Rich". The content is kept as the control's RTF.
    ''' </summary>
    Private Sub SaveRTBControl(ByVal strFace As String, ByVal ctrlRTB As essiRTB)
        g_xmlLayout(strFace & ctrlRTB.Name & ".Location") = CStr(ctrlRTB.Location.X) & "," & CStr(ctrlRTB.Location.Y)
        g_xmlLayout(strFace & ctrlRTB.Name & ".ElementSize") = CStr(ctrlRTB.Size.Width) & "," & CStr(ctrlRTB.Size.Height)
        g_xmlLayout(strFace & ctrlRTB.Name & ".ElementValue") = ctrlRTB.Rtf
    End Sub
    ''' <summary>
    ''' Five keys, matched by i += 5 for "Sign" in LoadLayout.
    ''' </summary>
    Private Sub SaveSigControl(ByVal strFace As String, ByVal ctrlSig As essiSig)
        g_xmlLayout(strFace & ctrlSig.Name & ".Location") = CStr(ctrlSig.Location.X) & "," & CStr(ctrlSig.Location.Y)
        g_xmlLayout(strFace & ctrlSig.Name & ".ElementSize") = CStr(ctrlSig.Size.Width) & "," & CStr(ctrlSig.Size.Height)
        g_xmlLayout(strFace & ctrlSig.Name & ".Angle") = CInt(ctrlSig.uProperties.Angle)
        g_xmlLayout(strFace & ctrlSig.Name & ".ElementBorder") = CInt(ctrlSig.uProperties.ElementBorder)
        g_xmlLayout(strFace & ctrlSig.Name & ".NamingLink") = ctrlSig.uProperties.NamingLink
    End Sub


    ''' <summary>
    ''' Opens gLayout2Open: it reads the file into g_xmlLayout, rebuilds the property tree and face
    ''' forms, and walks the key rows by index. This relies on GetDataTable returning rows in the
    ''' order SaveLayout wrote them.
    ''' </summary>
    Public Sub LoadLayout()
        ' A layout opened in issue mode leaves it first (grid edits are written back, the rendered
        ' faces closed) and comes back to it once loaded.
        Dim bIssue As Boolean = frmMain.WeltevelMenu1.chkMain.Checked
        frmMain.WeltevelMenu1.chkMain.Checked = False
        ' gIsLoading is cleared after the Try block, so a failed load still resets it.
        gIsLoading = True
        Try
            g_xmlLayout = New clsXML

            Dim sWorkspace As String = frmMain.tssWorkspace.Text
            gCurrLayout = gLayout2Open
            ' Camera, signature and custom-database state from the previous layout is cleared
            ' before the new one is read.
            gCam = ""
            gSig = ""
            frmMain.daDBCustom = Nothing

            Dim strXMLPath As String = sWorkspace & gCurrLayout & ".layout"
            g_xmlLayout.XMLPath = strXMLPath

            g_xmlLayout.LoadXML(gCurrLayout, True)

            ' The old forms and tree go before new ones are built. The tree gets a root node named
            ' after the layout, and CreateFrontFace and CreateBackFace add their nodes under it.
            If Not gFormBack Is Nothing Then gFormBack.Dispose()
            If Not gFormFront Is Nothing Then gFormFront.Dispose()
            frmMain.tvProperty.Nodes.Clear()
            frmMain.tvProperty.Nodes.Add(gCurrLayout, gCurrLayout, 1)

            Dim dt As DataTable
            dt = g_xmlLayout.GetDataTable()
            Dim i As Integer = 0
            Dim CurrentNode As String = ""
            ' Each pass handles one block of rows and moves i past it. For a new layout, rows 0–8
            ' are the header (i becomes 9) and rows 9–11 are the front face (i becomes 12). Row 12
            ' is Conditions, which falls to i += 1.
            Do While i < dt.Rows.Count
                Dim strRowTitle As String = CStr(dt.Rows(i)(0))
                Dim nameTokens() As String = strRowTitle.Split("."c)
                Dim parentNode As String
                Dim childNode As String
                ' A one-part key near the top is the header, and every header value is read by
                ' key, not by row. The i < 10 test keeps Conditions, which comes after at least
                ' twelve rows, out of this branch.
                If nameTokens.Length = 1 And i < 10 Then
                    frmMain.lProperties.Back = CBool(g_xmlLayout("Back"))
                    frmMain.lProperties.IDPrinter = g_xmlLayout("IDPrinter")
                    DSNConfiguration = New DSNConfig(Decifer(g_xmlLayout("DBConnection")))
                    frmMain.lProperties.DBMode = g_xmlLayout("DBMode")
                    frmMain.lProperties.DBRelation = g_xmlLayout("DBRelation")
                    loadDBInfo()
                    frmMain.lProperties.MagTrack1 = g_xmlLayout("MagTrack1")
                    frmMain.lProperties.MagTrack2 = g_xmlLayout("MagTrack2")
                    frmMain.lProperties.MagTrack3 = g_xmlLayout("MagTrack3")
                    ' If PSOrientation cannot be converted to Boolean, the header is taken as
                    ' eight rows rather than nine.
                    Try
                        frmMain.lProperties.PSOrientation = CBool(g_xmlLayout("PSOrientation"))
                        i += 9
                    Catch ex As Exception
                        i += 8
                    End Try
                Else
                    parentNode = nameTokens(0)
                    If parentNode = "Front" Then
                        ' The first Front row creates the form and reads its three face keys.
                        ' Later Front rows are controls.
                        If CurrentNode = "" Then
                            CreateFrontFace()
                            gFormFront.uProperties.FaceOrientation = CInt(g_xmlLayout("Front.FaceOrientation"))
                            gFormFront.uProperties.objCount = CInt(g_xmlLayout("Front.objCount"))
                            If g_xmlLayout("Front.Image") <> "" Then
                                gFormFront.uProperties.FaceImage = "Image"
                                gFormFront.BackgroundImage = Text2Image(g_xmlLayout("Front.Image"))
                            End If
                            i += 3
                            CurrentNode = "Front"
                            ' Lets the new front form process pending window messages before its
                            ' controls are added.
                            Application.DoEvents()
                        Else
                            ' Key "Front.Text.Text1.Location" gives childNode "Front.Text.Text1".
                            ' The second token picks the Add routine, and the step skips that
                            ' control's whole block of keys, as counted in SaveTextControl and its
                            ' siblings.
                            childNode = nameTokens(0) & "." & nameTokens(1) & "." & nameTokens(2)
                            Select Case nameTokens(1)
                                Case "Text"
                                    AddText("Front", childNode)
                                    i += 10
                                Case "Shap"
                                    AddShape("Front", childNode)
                                    i += 10
                                Case "Barc"
                                    AddBarcode("Front", childNode)
                                    i += 5
                                Case "Imag"
                                    i += 5
                                    AddImage("Front", childNode)
                                Case "Came"
                                    AddCam("Front", childNode)
                                    i += 5
                                Case "Rich"
                                    AddRichText("Front", childNode)
                                    i += 3
                                Case "Sign"
                                    AddSig("Front", childNode)
                                    i += 5
                            End Select
                        End If
                    ElseIf parentNode = "Back" Then
                        ' The back face is created at the first Back row after Front. Back rows
                        ' exist only when the layout's Back property was True at save time.
                        If CurrentNode = "Front" Then
                            CreateBackFace()
                            gFormBack.uProperties.FaceOrientation = CInt(g_xmlLayout("Back.FaceOrientation"))
                            gFormBack.uProperties.objCount = CInt(g_xmlLayout("Back.objCount"))
                            If g_xmlLayout("Back.Image") <> "" Then
                                gFormBack.uProperties.FaceImage = "Image"
                                gFormBack.BackgroundImage = Text2Image(g_xmlLayout("Back.Image"))
                            End If
                            i += 3
                            CurrentNode = "Back"
                        Else
                            childNode = nameTokens(0) & "." & nameTokens(1) & "." & nameTokens(2)
                            Select Case nameTokens(1)
                                Case "Text"
                                    AddText("Back", childNode)
                                    i += 10
                                Case "Shap"
                                    AddShape("Back", childNode)
                                    i += 10
                                Case "Barc"
                                    AddBarcode("Back", childNode)
                                    i += 5
                                Case "Imag"
                                    i += 5
                                    AddImage("Back", childNode)
                                Case "Came"
                                    AddCam("Back", childNode)
                                    i += 5
                                Case "Rich"
                                    AddRichText("Back", childNode)
                                    i += 3
                                Case "Sign"
                                    AddSig("Back", childNode)
                                    i += 5
                            End Select
                        End If
                    Else
                        ' Any other row, such as Conditions, is read by key after the loop, so
                        ' here it is only stepped over.
                        i += 1
                    End If
                End If



            Loop

            gConditions = g_xmlLayout("Conditions")
            frmMain.tvProperty.ExpandAll()
            frmDB.pnlDBConfig.Enabled = True
            ' The window title shows the assembly's product version and the open layout's name.
            frmMain.Text = "WELTEVEL-PhotoID v" & FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly.Location).ProductVersion & "(" & gCurrLayout & ")"
        Catch ex As Exception
            ErrorLog("LoadLayout !" & ex.Message)
        End Try

        gIsLoading = False
        ' Any role other than 1 is put in issue mode every time and cannot untick the issue
        ' checkbox.
        If gUserRoll <> 1 Then
            gOpenMode = "issue"
        End If
        ' And binds tighter than Or here. Issue mode is turned on when opening in issue mode with
        ' gIsOpened False, or when it was on before loading.
        If gOpenMode = "issue" And gIsOpened = False Or bIssue Then
            frmMain.WeltevelMenu1.chkMain.Checked = True
        End If
        If gUserRoll <> 1 Then
            frmMain.WeltevelMenu1.chkMain.Enabled = False
        Else
            frmMain.WeltevelMenu1.chkMain.Enabled = True
        End If
    End Sub

End Module
