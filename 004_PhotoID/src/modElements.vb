''' <summary>
''' Puts layers on a face, from two callers: LoadLayout passes the saved key of the layer
''' ("Front.Text.Text1", read as the Save… routines of modLayout wrote it); the menu passes "" for
''' a new layer with its defaults, named after the face's next objCount.
''' </summary>
Module modElements
    ''' <summary>
    ''' Key ("Front.Came.Camera1") of the layout's one camera layer and one signature layer, "" for
    ''' none.
    ''' </summary>
    Public gCam As String = ""
    Public gSig As String = ""
    ''' <summary>
    ''' File names for the next photo and signature: the current record's NamingLink field value,
    ''' else "".
    ''' </summary>
    Public gCamLinkName As String = ""
    Public gSigLinkName As String = ""

    Public Sub AddText(ByVal strFace As String, ByVal strKey As String)
        Dim ctrl As New essiText
        If strKey <> "" Then
            LoadPlace(ctrl.uProperties, strKey)
            With ctrl.uProperties
                .Text = g_xmlLayout(strKey & ".Text")
                .Border = CInt(g_xmlLayout(strKey & ".Border"))
                .BackColor = Color.FromArgb(CInt(g_xmlLayout(strKey & ".BackColor")))
                .ElementFont = FontFromString(g_xmlLayout(strKey & ".ElementFont"))
                .FontColor = Color.FromArgb(CInt(g_xmlLayout(strKey & ".ForeColor")))
                .TextAlign = CInt(g_xmlLayout(strKey & ".TextAlign"))
                .Angle = CInt(g_xmlLayout(strKey & ".Angle"))
                .TextAllCaps = CBool(g_xmlLayout(strKey & ".TextAllCaps"))
            End With
        End If
        PlaceElement(strFace, strKey, ctrl, "Text", 3)
    End Sub

    Public Sub AddShape(ByVal strFace As String, ByVal strKey As String)
        Dim ctrl As New essiShape
        If strKey <> "" Then
            LoadPlace(ctrl.uProperties, strKey)
            With ctrl.uProperties
                .BackColor = Color.FromArgb(CInt(g_xmlLayout(strKey & ".BackColor")))
                .BorderColor = Color.FromArgb(CInt(g_xmlLayout(strKey & ".BorderColor")))
                .BorderStyle = CInt(g_xmlLayout(strKey & ".BorderStyle"))
                .BorderWidth = CInt(g_xmlLayout(strKey & ".BorderWidth"))
                .Curvature = CInt(g_xmlLayout(strKey & ".Curvature"))
                .CurveCorners = CInt(g_xmlLayout(strKey & ".CurveCorners"))
                .FillColor = Color.FromArgb(CInt(g_xmlLayout(strKey & ".FillColor")))
                .FillStyle = CInt(g_xmlLayout(strKey & ".FillStyle"))
            End With
        End If
        PlaceElement(strFace, strKey, ctrl, "Shape", 4)
    End Sub

    Public Sub AddBarcode(ByVal strFace As String, ByVal strKey As String)
        Dim ctrl As New essiBarcode
        If strKey <> "" Then
            LoadPlace(ctrl.uProperties, strKey)
            With ctrl.uProperties
                .Angle = CInt(g_xmlLayout(strKey & ".Angle"))
                .ElementText = g_xmlLayout(strKey & ".ElementText")
                .Symbology = CInt(g_xmlLayout(strKey & ".Symbology"))
            End With
        End If
        PlaceElement(strFace, strKey, ctrl, "Barcode", 5)
    End Sub

    Public Sub AddImage(ByVal strFace As String, ByVal strKey As String)
        Dim ctrl As New essiImage
        If strKey <> "" Then
            LoadPlace(ctrl.uProperties, strKey)
            With ctrl.uProperties
                .Angle = CInt(g_xmlLayout(strKey & ".Angle"))
                .ElementBorder = CInt(g_xmlLayout(strKey & ".ElementBorder"))
                If g_xmlLayout(strKey & ".ImageFile") <> "" Then
                    ctrl.Image = Text2Image(g_xmlLayout(strKey & ".ImageFile"))
                    .ImageFile = "Image"
                End If
            End With
        End If
        PlaceElement(strFace, strKey, ctrl, "Image", 6)
    End Sub

    Public Sub AddCam(ByVal strFace As String, ByVal strKey As String)
        If strKey = "" And gCam <> "" Then
            MsgBox("The layout has a camera element already.")
        Else
            gCam = strFace & ".Came." & AddPlaceholder(strFace, strKey, New essiCam, "Camera", 7)
        End If
    End Sub

    Public Sub AddRichText(ByVal strFace As String, ByVal strKey As String)
        Dim ctrl As New essiRTB
        If strKey <> "" Then
            LoadPlace(ctrl.uProperties, strKey)
            ctrl.Rtf = g_xmlLayout(strKey & ".ElementValue")
        End If
        PlaceElement(strFace, strKey, ctrl, "RichText", 8)
    End Sub

    Public Sub AddSig(ByVal strFace As String, ByVal strKey As String)
        If strKey = "" And gSig <> "" Then
            MsgBox("The layout has a signature element already.")
        Else
            gSig = strFace & ".Sign." & AddPlaceholder(strFace, strKey, New essiSig, "Signature", 9)
        End If
    End Sub

    ''' <summary>
    ''' What AddCam and AddSig share: reads and places the layer, and returns its name.
    ''' </summary>
    Private Function AddPlaceholder(ByVal strFace As String, ByVal strKey As String, ByVal ctrl As essiPlaceholder, ByVal strType As String, ByVal nImage As Integer) As String
        If strKey <> "" Then
            LoadPlace(ctrl.uProperties, strKey)
            With ctrl.uProperties
                .Angle = CInt(g_xmlLayout(strKey & ".Angle"))
                .ElementBorder = CInt(g_xmlLayout(strKey & ".ElementBorder"))
                .NamingLink = g_xmlLayout(strKey & ".NamingLink")
            End With
        End If
        PlaceElement(strFace, strKey, ctrl, strType, nImage)
        Return ctrl.Name
    End Function

    ''' <summary>
    ''' Names the layer (its saved name, or the type and the face's next number), tags it
    ''' "0,Face,Name" for SelectNode, adds its tree node under the face and puts it on the face. A
    ''' loaded layer goes below those before it, as SaveLayout listed them; a new one goes on top
    ''' and is selected.
    ''' </summary>
    Private Sub PlaceElement(ByVal strFace As String, ByVal strKey As String, ByVal ctrl As Control, ByVal strType As String, ByVal nImage As Integer)
        Dim frm As frmLayout = If(strFace = "Front", gFormFront, gFormBack)
        If strKey = "" Then
            frm.uProperties.objCount += 1
            ctrl.Name = strType & frm.uProperties.objCount
        Else
            ctrl.Name = strKey.Split("."c)(2)
        End If
        ctrl.Tag = "0," & strFace & "," & ctrl.Name
        frmMain.tvProperty.Nodes(0).Nodes(strFace).Nodes.Add(ctrl.Name, ctrl.Name, nImage, nImage)
        frm.Controls.Add(ctrl)
        AddHandler ctrl.Click, AddressOf frm.cCMS.SelectControl
        If strKey = "" Then
            ctrl.BringToFront()
            frm.ReFocus(ctrl.Name)
        End If
    End Sub

    ''' <summary>
    ''' Location ("X,Y") and ElementSize ("W,H") of a saved layer, as the Save… routines write them.
    ''' </summary>
    Private Sub LoadPlace(ByVal uProps As clsElementProperties, ByVal strKey As String)
        Dim ptSize As Point = PointFromString(g_xmlLayout(strKey & ".ElementSize"))
        uProps.Location = PointFromString(g_xmlLayout(strKey & ".Location"))
        uProps.ElementSize = New Size(ptSize.X, ptSize.Y)
    End Sub
End Module
