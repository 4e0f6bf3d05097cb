' The layout elements on the design faces, their handles and the menu's element
' commands; then the rules they rest on (save/load of every kind, rotation, applied properties).
<Collection("PhotoID")>
Public Class ElementTests

    ''' <summary>
    ''' These are the menu button texts in the order AddOn presses them. A face numbers its layers
    ''' in this order, Text1 through Signature7.
    ''' </summary>
    Private Shared ReadOnly Kinds() As String = {"Text", "Shape", "Barcode", "Image", "Camera", "RichText", "Signature"}

    ' A new layout as the user makes it: New, then (bBack) Back on in the grid.
    Private Shared Function NewCard(Optional ByVal bBack As Boolean = False) As String
        ' Start's data folder is returned so callers can write files, such as pictures, beside the
        ' layout.
        Dim data As String = Start()
        UI(Sub()
               OnDialog(Typed("Card1"))
               MainForm.WeltevelMenu1.btnNew.PerformClick()
               If bBack Then SetProp(MainForm.lProperties, "Back", True)
           End Sub)
        Return data
    End Function

    ' What the property grid does with an edited value.
    Private Shared Sub SetProp(ByVal obj As Object, ByVal name As String, ByVal value As Object)
        ' GetProperties returns Nothing for an unknown name, so a misspelt name throws
        ' NullReferenceException here.
        TypeDescriptor.GetProperties(obj)(name).SetValue(obj, value)
    End Sub

    ' Selects the face, then presses the menu's add button of each kind.
    Private Shared Sub AddOn(ByVal frm As frmLayout, ByVal ParamArray kinds() As String)
        ' Selecting the face first sends each add to that face. The back gets its own Text1 and
        ' Shape2.
        frm.FaceSelected()
        For Each strKind As String In kinds
            Menu(strKind).PerformClick()
        Next
    End Sub

    Private Shared Function Menu(ByVal text As String) As Button
        ' Finds the first menu Button with this exact text. First throws if there is none.
        Return AllControls(MainForm.WeltevelMenu1).OfType(Of Button)().First(Function(b) b.Text = text)
    End Function

    Private Shared Function Layer(ByVal frm As frmLayout, ByVal name As String) As Object
        ' Returns Nothing when no control has the name, which the delete check relies on. Typed
        ' variables take the result by implicit narrowing, and other callers late-bind
        ' uProperties.
        Return frm.Controls(name)
    End Function

    ' Selects an element as a click on its tree node does.
    Private Shared Sub PickNode(ByVal face As String, ByVal name As String)
        ' The path is the layout root node, then the face node, then the element by key.
        ' SelectLayer then applies the tree's selection.
        MainForm.tvProperty.SelectedNode = MainForm.tvProperty.Nodes(0).Nodes(face).Nodes(name)
        SelectLayer()
    End Sub

    Private Shared Sub ClickOn(ByVal ctrl As Control)
        ' OnClick is protected, so reflection raises the Click handlers as a real click would.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctrl, {EventArgs.Empty})
    End Sub

    Private Shared Function Mouse(ByVal x As Integer, ByVal y As Integer) As MouseEventArgs
        ' This is a single left-button event at x, y in the receiving control's coordinates, with
        ' no wheel delta.
        Return New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
    End Function

    Private Shared Function Picture(ByVal data As String, ByVal c As Color) As String
        ' Writes a 4 by 2 PNG filled with c. Each call overwrites the same pic.png in the data
        ' folder.
        Dim strFile As String = Path.Combine(data, "pic.png")
        Using bmp As New Bitmap(4, 2)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(c)
            End Using
            bmp.Save(strFile, Imaging.ImageFormat.Png)
        End Using
        Return strFile
    End Function

    <Fact>
    Public Sub MenuAddsEachKindToFrontAndBack()
        NewCard(True)
        UI(Sub()
               AddOn(gFormFront, Kinds)
               AddOn(gFormBack, "Text", "Shape", "Camera")
               Dim nodes As TreeNodeCollection = MainForm.tvProperty.Nodes(0).Nodes("Front").Nodes
               Assert.Equal({"Text1", "Shape2", "Barcode3", "Image4", "Camera5", "RichText6", "Signature7"}, nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
               ' Image indices 3 to 9 follow the kind order of Kinds.
               Assert.Equal({3, 4, 5, 6, 7, 8, 9}, nodes.Cast(Of TreeNode).Select(Function(n) n.ImageIndex).ToArray())
               Assert.IsType(Of essiBarcode)(Layer(gFormFront, "Barcode3"))
               Assert.Equal("0,Front,RichText6", Layer(gFormFront, "RichText6").Tag)
               ' gCam and gSig take the form face.prefix.layer name.
               Assert.Equal("Front.Came.Camera5", gCam)
               Assert.Equal("Front.Sign.Signature7", gSig)
               ' The back numbers its own layers; a second camera in the layout is refused.
               Assert.Equal({"Text1", "Shape2"}, MainForm.tvProperty.Nodes(0).Nodes("Back").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
               ' A second camera produces this message, and the back gains only Text1 and Shape2.
               Assert.Contains("The layout has a camera element already.", Messages)
               ' The new layer is the selected one, on top of the face.
               Assert.Same(CType(Layer(gFormBack, "Shape2"), essiShape).uProperties, MainForm.PropertyGrid1.SelectedObject)
               ' In WinForms a lower child index is nearer the top. Shape2, added after Text1,
               ' sits above it.
               Assert.True(gFormBack.Controls.GetChildIndex(Layer(gFormBack, "Shape2")) < gFormBack.Controls.GetChildIndex(Layer(gFormBack, "Text1")))
           End Sub)
    End Sub

    <Fact>
    Public Sub SelectFromTreeAndByClick()
        NewCard()
        UI(Sub()
               AddOn(gFormFront, "Text", "Shape")
               PickNode("Front", "Text1")
               Assert.Same(CType(Layer(gFormFront, "Text1"), essiText).uProperties, MainForm.PropertyGrid1.SelectedObject)
               ' cCMS shows while an element is selected, and btnDeleteElement follows the
               ' selection.
               Assert.True(gFormFront.cCMS.IsVisible)
               Assert.True(MainForm.WeltevelMenu1.btnDeleteElement.Enabled)
               ' A click selects the layer too and moves the tree's selection to its node.
               ClickOn(Layer(gFormFront, "Shape2"))
               Assert.Same(CType(Layer(gFormFront, "Shape2"), essiShape).uProperties, MainForm.PropertyGrid1.SelectedObject)
               Assert.Equal("Card1\Front\Shape2", MainForm.tvProperty.SelectedNode.FullPath)
               ' A click on the face leaves the element.
               gFormFront.FaceSelected()
               Assert.False(gFormFront.cCMS.IsVisible)
               Assert.False(MainForm.WeltevelMenu1.btnDeleteElement.Enabled)
           End Sub)
    End Sub

    <Fact>
    Public Sub HandlesMoveAndResizeAndUpdateProperties()
        NewCard()
        UI(Sub()
               AddOn(gFormFront, "Barcode")
               Dim bc As essiBarcode = Layer(gFormFront, "Barcode1")
               PickNode("Front", "Barcode1")
               Dim cms As clsControlMoveSize = gFormFront.cCMS
               ' A drag of (20, 15) on the body ends at (32, 27), so the barcode started at (12,
               ' 12).
               cms.Control_MouseDown(bc, Mouse(10, 10))
               cms.Control_MouseMove(bc, Mouse(30, 25))
               cms.Control_MouseUp(bc, Mouse(30, 25))
               Assert.Equal(New Point(32, 27), bc.uProperties.Location)
               ' The handles are the face's unnamed Panels, eight of them. Tag 0 is top-left and
               ' Tag 4 is bottom-right.
               Dim hs = gFormFront.Controls.OfType(Of Panel)().Where(Function(p) p.Name = "").ToList()
               Assert.Equal(8, hs.Count)
               ' Bottom-right grows the size; top-left moves the corner and keeps the bottom-right.
               Dim hBR As Panel = hs.First(Function(p) CInt(p.Tag) = 4)
               ' Resizes take Handle_MouseMove between the Control_ down and up calls. A (10, 5)
               ' drag on bottom-right turns 150×50 into 160×55, and the handle moves to 3 px
               ' inside the new corner.
               cms.Control_MouseDown(hBR, Mouse(3, 3))
               cms.Handle_MouseMove(hBR, Mouse(13, 8))
               cms.Control_MouseUp(hBR, Mouse(13, 8))
               Assert.Equal(New Size(160, 55), bc.uProperties.ElementSize)
               Assert.Equal(New Point(bc.Right - 3, bc.Bottom - 3), hBR.Location)
               Dim hTL As Panel = hs.First(Function(p) CInt(p.Tag) = 0)
               ' Top-left dragged by (-5, 5) moves to (27, 32) and sizes to 165×50. The
               ' bottom-right corner stays at (192, 82).
               cms.Control_MouseDown(hTL, Mouse(3, 3))
               cms.Handle_MouseMove(hTL, Mouse(-2, 8))
               cms.Control_MouseUp(hTL, Mouse(-2, 8))
               Assert.Equal(New Rectangle(27, 32, 165, 50), New Rectangle(bc.uProperties.Location, bc.uProperties.ElementSize))
           End Sub)
    End Sub

    <Fact>
    Public Sub MenuRotatesOrdersAndDeletes()
        NewCard()
        UI(Sub()
               AddOn(gFormFront, "Text", "Camera", "Shape")
               Dim txt As essiText = Layer(gFormFront, "Text1")
               PickNode("Front", "Text1")
               Menu("Rotate").PerformClick()
               ' One Rotate press turns text by 15 degrees.
               Assert.Equal(15, txt.uProperties.Angle)
               Menu("To Front").PerformClick()
               ' To Front gives index 0. To Back leaves the layer second-last in the child order.
               Assert.Equal(0, gFormFront.Controls.GetChildIndex(txt))
               Menu("To Back").PerformClick()
               Assert.Equal(gFormFront.Controls.Count - 2, gFormFront.Controls.GetChildIndex(txt))
               PickNode("Front", "Camera2")
               ' Deleting the camera removes its control and node, clears gCam, selects the face
               ' node and disables Delete.
               Menu("Delete").PerformClick()
               Assert.Null(Layer(gFormFront, "Camera2"))
               Assert.False(MainForm.tvProperty.Nodes(0).Nodes("Front").Nodes.ContainsKey("Camera2"))
               Assert.Equal("", gCam)
               Assert.Equal("Card1\Front", MainForm.tvProperty.SelectedNode.FullPath)
               Assert.False(Menu("Delete").Enabled)
           End Sub)
    End Sub

    <Fact>
    Public Sub FaceOrientationBackFaceAndPrinter()
        Dim data As String = NewCard()
        UI(Sub()
               SetProp(gFormFront.uProperties, "FaceOrientation", Orientation.Landscape)
               ' Landscape makes the face 337×213.
               Assert.Equal(New Size(337, 213), gFormFront.Size)
               ' A background image picked from a file (a rooted Unix path here).
               Dim picked As String = IO.Path.Combine(data, "back.png")
               Using bmp As New Bitmap(4, 3)
                   bmp.Save(picked, Imaging.ImageFormat.Png)
               End Using
               SetProp(gFormFront.uProperties, "FaceImage", picked)
               Assert.Equal(New Size(4, 3), gFormFront.BackgroundImage.Size)
               ' Back on adds the Back node and shows gFormBack. Off removes the node and disposes
               ' the form.
               SetProp(MainForm.lProperties, "Back", True)
               Assert.True(gFormBack.Visible)
               Assert.Equal("Back", MainForm.tvProperty.Nodes(0).Nodes(1).Text)
               SetProp(MainForm.lProperties, "Back", False)
               Assert.Equal(1, MainForm.tvProperty.Nodes(0).Nodes.Count)
               Assert.True(gFormBack.IsDisposed)
               ' The printer list as the grid offers it, from its row for IDPrinter.
               MainForm.PropertyGrid1.SelectedObject = MainForm.lProperties
               Dim item As GridItem = MainForm.PropertyGrid1.SelectedGridItem
               ' Walks up to the root grid item, then flattens the item tree. rows starts as
               ' Nothing so its lambda can call itself.
               Do While item.Parent IsNot Nothing : item = item.Parent : Loop
               Dim rows As Func(Of GridItem, IEnumerable(Of GridItem)) = Nothing
               rows = Function(g) g.GridItems.Cast(Of GridItem).SelectMany(Function(c) {c}.Concat(rows(c)))
               item = rows(item).First(Function(g) g.Label = "IDPrinter")
               ' Takes the first printer the converter offers, so this needs at least one printer,
               ' or First throws.
               Dim printer As String = item.PropertyDescriptor.Converter.GetStandardValues(CType(item, ITypeDescriptorContext)).Cast(Of Object).First()
               item.PropertyDescriptor.SetValue(MainForm.lProperties, printer)
               ' A save and reload must bring back the printer, the orientation and the background
               ' image.
               SaveLayout()
               gLayout2Open = "Card1"
               LoadLayout()
               Assert.Equal(printer, MainForm.lProperties.IDPrinter)
               Assert.Equal(Orientation.Landscape, gFormFront.uProperties.FaceOrientation)
               Assert.Equal(New Size(4, 3), gFormFront.BackgroundImage.Size)
           End Sub)
    End Sub

    <Fact>
    Public Sub TextRichTextAndImageEditsFromTheirMenus()
        Dim data As String = NewCard()
        UI(Sub()
               AddOn(gFormFront, "Text", "RichText", "Image")
               PickNode("Front", "Text1")
               ' Typed answers the text-edit dialog with "Name:", which becomes the layer's text.
               OnDialog(Typed("Name:"))
               gFormFront.tsmiTextEdit.PerformClick()
               Assert.Equal("Name:", CType(Layer(gFormFront, "Text1"), essiText).Text)

               Dim rtb As essiRTB = Layer(gFormFront, "RichText2")
               Dim align As HorizontalAlignment, size As Single
               PickNode("Front", "RichText2")
               OnDialog(Sub(f)
                            Dim te As frmTextEdit = f
                            ' A size of 0 is not taken; one typed on a selection of mixed fonts is.
                            Dim enter = Sub() GetType(ToolStripControlHost).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(te.C_SizeBox, {New KeyEventArgs(Keys.Enter)})
                            ' Only the first character is made bold, so the full selection below
                            ' mixes fonts.
                            te.RichTextBox1.Select(0, 1)
                            te.C_Bold.PerformClick()
                            te.RichTextBox1.Select(0, te.RichTextBox1.TextLength)
                            ' A size of 0 is entered and then 14. SelectionFont reading 14
                            ' afterwards shows the 0 was ignored.
                            te.C_SizeBox.Text = "0"
                            enter()
                            te.C_SizeBox.Text = "14"
                            enter()
                            size = te.RichTextBox1.SelectionFont.Size
                            ' Bold on the mixed selection ends bold across all the text, together
                            ' with italic and underline.
                            te.C_Bold.PerformClick()
                            te.C_Italic.PerformClick()
                            te.C_Underline.PerformClick()
                            te.C_AlignCenter.PerformClick()
                            align = te.RichTextBox1.SelectionAlignment
                            ' Button1 closes the dialog and writes the text back to the layer.
                            te.Button1.PerformClick()
                        End Sub)
               gFormFront.tsmiTextEdit.PerformClick()
               ' (Mono's RTF drops paragraph alignment, so it is read in the dialog)
               Assert.Equal(HorizontalAlignment.Center, align)
               Assert.Equal(14, size)
               rtb.Select(0, rtb.TextLength)
               Assert.Equal(FontStyle.Bold Or FontStyle.Italic Or FontStyle.Underline, rtb.SelectionFont.Style)
               ' Opened again, the dialog shows the formats; Text Color colours the selection.
               Dim bold As Boolean
               OnDialog(Sub(f)
                            Dim te As frmTextEdit = f
                            te.RichTextBox1.Select(0, 2)
                            bold = te.RichTextBox1.SelectionFont.Bold
                            ' The nested handler answers the colour dialog with red.
                            OnDialog(Sub(c)
                                         te.ColorDialog1.Color = Color.Red
                                         Press("OK")(c)
                                     End Sub)
                            ' The clicks are queued with BeginInvoke, so they run on the dialog's
                            ' message loop after this handler returns.
                            f.BeginInvoke(Sub()
                                              te.C_Color.PerformClick()
                                              te.Button1.PerformClick()
                                          End Sub)
                        End Sub)
               gFormFront.tsmiTextEdit.PerformClick()
               Assert.True(bold)
               rtb.Select(0, 2)
               Assert.Equal(Color.Red.ToArgb, rtb.SelectionColor.ToArgb)
               Assert.True(rtb.SelectionFont.Bold)

               Dim strFile As String = Picture(data, Color.Green)
               PickNode("Front", "Image3")
               OnDialog(Sub(f)
                            ' The path goes into the first visible DropDown-style combo of the
                            ' open dialog.
                            AllControls(f).OfType(Of ComboBox)().First(Function(c) c.Visible AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = strFile
                            Press("Open")(f)
                        End Sub)
               gFormFront.tmsiImageLoad.PerformClick()
               ' A green pixel shows the picture file was loaded into the layer.
               Assert.Equal(Color.Green.ToArgb, CType(CType(Layer(gFormFront, "Image3"), essiImage).Image, Bitmap).GetPixel(1, 1).ToArgb)
           End Sub)
    End Sub

    <Fact>
    Public Sub MagneticTracksAndConditionEditor()
        NewCard()
        UI(Sub()
               AddOn(gFormFront, "Text")
               OnDialog(Sub(f)
                            ' Track text is entered and applied. MagTrack1 stores it between "%"
                            ' and "?", each on its own line.
                            CType(f, frmMagProp).txtTrack1.Text = "[Custom.ID]"
                            Press("Apply")(f)
                        End Sub)
               Menu("Magnetic").PerformClick()
               Assert.Equal("%" & vbLf & "[Custom.ID]" & vbLf & "?", MainForm.lProperties.MagTrack1)

               Dim txt As essiText = Layer(gFormFront, "Text1")
               txt.uProperties.TextAlign = essiText.idTextAlignment.Center
               txt.uProperties.TextAllCaps = True
               PickNode("Front", "Text1")
               Dim copy As clsTextProperties = Nothing, strElement As String = Nothing
               OnDialog(Sub(f)
                            ' The Condition dialog's grid holds a copy of the layer's properties,
                            ' not the same object, carrying its alignment, caps and font.
                            copy = CType(f, frmCondition).PropertyGrid1.SelectedObject
                            strElement = CType(f, frmCondition).lblElement.Text
                            f.Close()
                        End Sub)
               Menu("Condition").PerformClick()
               ' lblElement shows the layer's tree path.
               Assert.Equal("Card1\Front\Text1", strElement)
               Assert.NotSame(txt.uProperties, copy)
               Assert.Equal(essiText.idTextAlignment.Center, copy.TextAlign)
               Assert.True(copy.TextAllCaps)
               Assert.Equal(txt.uProperties.ElementFont, copy.ElementFont)
           End Sub)
    End Sub

    ' Each save and reopen adds an empty paragraph to a rich text under Mono: it still reopens at
    ' its start, its first line in view.
    <Fact>
    Public Sub SavedRichTextReopensShowingItsFirstLine()
        NewCard()
        UI(Sub()
               AddOn(gFormFront, "RichText")
               CType(Layer(gFormFront, "RichText1"), essiRTB).Text = "First line"
               For i As Integer = 1 To 5
                   SaveLayout()
                   gLayout2Open = "Card1"
                   LoadLayout()
               Next
               Application.DoEvents()
               ' Index 0 at point (2, 2) means the first line is in view after five round trips.
               Assert.Equal(0, CType(Layer(gFormFront, "RichText1"), essiRTB).GetCharIndexFromPosition(New Point(2, 2)))
           End Sub)
    End Sub

    ' The grid of a Text layer offers its text properties, and a text set there shows on the face.
    <Fact>
    Public Sub TextLayerGridOffersItsTextAndSetsIt()
        NewCard()
        UI(Sub()
               AddOn(gFormFront, "Text")
               PickNode("Front", "Text1")
               Dim root As GridItem = MainForm.PropertyGrid1.SelectedGridItem
               Do Until root.Parent Is Nothing
                   root = root.Parent
               Loop
               ' Properties sit one level below the category items, so the children of each root
               ' child are taken.
               Dim items = root.GridItems.Cast(Of GridItem).SelectMany(Function(c) c.GridItems.Cast(Of GridItem))
               Assert.Subset(items.Select(Function(i) i.Label).ToHashSet(), New HashSet(Of String) From {"Text", "ElementFont", "FontColor", "TextAlign", "Angle", "TextAllCaps"})
               ' Setting Text on the grid's selected object shows at once on the layer.
               items.First(Function(i) i.Label = "Text").PropertyDescriptor.SetValue(MainForm.PropertyGrid1.SelectedObject, "Ann Lee")
               Assert.Equal("Ann Lee", Layer(gFormFront, "Text1").Text)
           End Sub)
    End Sub

    ' Every kind with values other than its defaults, saved and reopened: LoadLayout walks the rows
    ' by the counts the Save… routines write, so one wrong count loses or garbles what follows.
    <Fact>
    Public Sub SaveAndReopenKeepsEveryKind()
        Dim data As String = NewCard(True)
        Dim strPic As String = Picture(data, Color.Green)
        Dim before As String = Nothing
        UI(Sub()
               AddOn(gFormFront, Kinds)
               AddOn(gFormBack, "Text", "Shape", "Barcode", "Image", "RichText")
               For Each frm As frmLayout In {gFormFront, gFormBack}
                   For Each ctrl As Control In frm.Controls
                       ' Unnamed handles and "pnl" controls are skipped, so only layers get new
                       ' values.
                       If ctrl.Name = "" OrElse ctrl.Name.StartsWith("pnl") Then Continue For
                       ' uProperties is late-bound, and each Case sets only that kind's own
                       ' properties.
                       Dim u As Object = CType(ctrl, Object).uProperties
                       u.Location = New Point(ctrl.Left + 5, ctrl.Top + 7)
                       u.ElementSize = New Size(ctrl.Width + 3, ctrl.Height + 1)
                       Select Case ctrl.GetType().Name
                           Case "essiText"
                               u.Text = "Name" : u.Border = BorderStyle.FixedSingle : u.BackColor = Color.Yellow
                               u.ElementFont = New Font(FontFamily.GenericSansSerif, 12, FontStyle.Bold) : u.FontColor = Color.Blue
                               u.TextAlign = essiText.idTextAlignment.Center : u.Angle = -30 : u.TextAllCaps = True
                           Case "essiShape"
                               u.BackColor = Color.Gray : u.BorderColor = Color.Red : u.BorderStyle = DashStyle.Dot : u.BorderWidth = 3
                               u.Curvature = 9 : u.CurveCorners = CurveCorners.TopLeft_BottomLeft : u.FillColor = Color.Navy : u.FillStyle = essiShape.ShapeFillStyle.Cross
                           Case "essiBarcode"
                               u.Angle = essiBarcode.BarcodeRotation.R_270 : u.ElementText = "4006381333931" : u.Symbology = essiBarcode.BarcodeSymbology.EAN13
                           Case "essiImage"
                               u.Angle = essiImage.ImgRotation.R_90 : u.ElementBorder = BorderStyle.Fixed3D : u.ImageFile = strPic
                           Case "essiCam", "essiSig"
                               u.Angle = 5 : u.ElementBorder = BorderStyle.FixedSingle : u.NamingLink = "[Custom.ID]"
                           Case "essiRTB"
                               CType(ctrl, essiRTB).Text = "Rich " & frm.Text
                       End Select
                   Next
               Next
               ' Selecting both faces leaves no layer selected, so both descriptions are taken in
               ' the same state.
               gFormBack.FaceSelected()
               gFormFront.FaceSelected()
               before = Describe()
               SaveLayout()
               gLayout2Open = "Card1"
               LoadLayout()
               Assert.Equal(before, Describe())
               Assert.Equal("Front.Came.Camera5", gCam)
               Assert.Equal("Front.Sign.Signature7", gSig)
               ' The back holds five layers, and objCount comes back as 5.
               Assert.Equal(5, gFormBack.uProperties.objCount)
           End Sub)
        Assert.Contains("Rich Back", before)
        ' Shows that an enum Angle is written by its name, not its number.
        Assert.Contains("Angle=FlipX_R90", before)
    End Sub

    ' Every browsable property of every layer, with its z-order and its picture's first pixel.
    Private Shared Function Describe() As String
        Dim lines As New List(Of String)
        For Each faceNode As TreeNode In MainForm.tvProperty.Nodes(0).Nodes
            ' A face node's text picks its form. Every node other than Front is read from
            ' gFormBack.
            Dim frm As frmLayout = If(faceNode.Text = "Front", gFormFront, gFormBack)
            For Each node As TreeNode In faceNode.Nodes
                Dim ctrl As Control = frm.Controls(node.Text)
                ' Each line starts with face.layer:type and the z-order index, so a changed order
                ' also fails the compare.
                Dim sb As New Text.StringBuilder(faceNode.Text & "." & node.Text & ":" & ctrl.GetType().Name & " z" & frm.Controls.GetChildIndex(ctrl))
                For Each prop As PropertyDescriptor In TypeDescriptor.GetProperties(CType(ctrl, Object).uProperties)
                    Dim value As Object = prop.GetValue(CType(ctrl, Object).uProperties)
                    ' Colours become ARGB, and ConvertToInvariantString keeps every value
                    ' culture-independent.
                    If TypeOf value Is Color Then value = CType(value, Color).ToArgb
                    sb.Append(" " & prop.Name & "=" & prop.Converter.ConvertToInvariantString(value))
                Next
                ' (Mono's RTF adds a paragraph to the text each time it is read)
                If TypeOf ctrl Is essiRTB Then sb.Append(" " & ctrl.Text.TrimEnd())
                ' Picture layers add their first pixel, so the image content is compared as well.
                If TypeOf ctrl Is PictureBox Then sb.Append(" " & CType(CType(ctrl, PictureBox).Image, Bitmap).GetPixel(0, 0).ToArgb)
                lines.Add(sb.ToString())
            Next
        Next
        ' Sorting removes any dependence on the order of the tree nodes.
        lines.Sort()
        Return String.Join(vbLf, lines)
    End Function

    ' frmLayout.RotateLayer: text turns by 15 degrees keeping the sign (VB Mod), barcode and image
    ' by quarter turns over 4 values, camera and signature over the 8 rotate/flip values.
    <Fact>
    Public Sub RotateLayerWrapsAroundForEachKind()
        NewCard()
        UI(Sub()
               AddOn(gFormFront, "Text", "Barcode", "Image", "Camera", "Signature")
               Dim txt As essiText = Layer(gFormFront, "Text1")
               ' Left from 0 gives -15: the sign is kept.
               gFormFront.RotateLayer("Text1", "Left")
               Assert.Equal(-15, txt.uProperties.Angle)
               ' 350 plus 15 is 365, and 365 Mod 360 leaves 5.
               txt.uProperties.Angle = 350
               gFormFront.RotateLayer("Text1", "Right")
               Assert.Equal(5, txt.uProperties.Angle)
               Dim bc As essiBarcode = Layer(gFormFront, "Barcode2")
               ' A barcode at None turned Left wraps to R_270, and Right brings it back to None.
               gFormFront.RotateLayer("Barcode2", "Left")
               Assert.Equal(essiBarcode.BarcodeRotation.R_270, bc.uProperties.Angle)
               gFormFront.RotateLayer("Barcode2", "Right")
               Assert.Equal(essiBarcode.BarcodeRotation.None, bc.uProperties.Angle)
               Dim img As essiImage = Layer(gFormFront, "Image3")
               img.uProperties.Angle = essiImage.ImgRotation.R_270
               gFormFront.RotateLayer("Image3", "Right")
               Assert.Equal(essiImage.ImgRotation.None, img.uProperties.Angle)
               Dim cam As essiCam = Layer(gFormFront, "Camera4")
               ' The camera wraps over its eight values, so None turned Left is FlipX_R270.
               gFormFront.RotateLayer("Camera4", "Left")
               Assert.Equal(essiCam.ImgRotation.FlipX_R270, cam.uProperties.Angle)
               Dim sig As essiSig = Layer(gFormFront, "Signature5")
               sig.uProperties.Angle = essiSig.ImgRotation.FlipX_R270
               gFormFront.RotateLayer("Signature5", "Right")
               Assert.Equal(essiSig.ImgRotation.None, sig.uProperties.Angle)
           End Sub)
    End Sub

    ' What each kind shows of the values set in the grid.
    <Fact>
    Public Sub GridValuesShowOnTheFace()
        Dim data As String = NewCard()
        UI(Sub()
               AddOn(gFormFront, "Text", "Shape", "Barcode", "Image", "Camera")
               Dim txt As essiText = Layer(gFormFront, "Text1")
               SetProp(txt.uProperties, "Text", "Ann Lee")
               SetProp(txt.uProperties, "TextAllCaps", True)
               SetProp(txt.uProperties, "TextAlign", essiText.idTextAlignment.Center)
               SetProp(txt.uProperties, "Border", BorderStyle.FixedSingle)
               SetProp(txt.uProperties, "FontColor", Color.Red)
               SetProp(txt.uProperties, "ElementSize", New Size(90, 30))
               ' TextAllCaps changes only what the label shows. The stored text keeps its case.
               Assert.Equal("ANN LEE", txt.Text)
               Assert.Equal("Ann Lee", txt.uProperties.Text)
               ' Center alignment maps to MiddleCenter.
               Assert.Equal(ContentAlignment.MiddleCenter, txt.TextAlign)
               Assert.Equal(BorderStyle.FixedSingle, txt.BorderStyle)
               Assert.Equal(Color.Red, txt.ForeColor)
               Assert.Equal(New Size(90, 30), txt.Size)

               Dim shp As essiShape = Layer(gFormFront, "Shape2")
               SetProp(shp.uProperties, "FillStyle", essiShape.ShapeFillStyle.Solid)
               SetProp(shp.uProperties, "FillColor", Color.Red)
               SetProp(shp.uProperties, "BorderWidth", 0)
               SetProp(shp.uProperties, "Curvature", 20)
               SetProp(shp.uProperties, "CurveCorners", CurveCorners.TopLeft)
               ' The fill is red in the middle and at the square top-right corner. With only
               ' TopLeft curved at 20, pixel (1, 1) lies outside the shape.
               Using bmp As New Bitmap(shp.Width, shp.Height)
                   shp.DrawToBitmap(bmp, New Rectangle(Point.Empty, shp.Size))
                   Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(shp.Width \ 2, shp.Height \ 2).ToArgb)
                   Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(shp.Width - 2, 1).ToArgb)
                   Assert.NotEqual(Color.Red.ToArgb, bmp.GetPixel(1, 1).ToArgb)
               End Using

               Dim bc As essiBarcode = Layer(gFormFront, "Barcode3")
               ' The old image is kept to show that a new bitmap is made when the symbology
               ' changes.
               Dim imgCode As Image = bc.Image
               SetProp(bc.uProperties, "Symbology", essiBarcode.BarcodeSymbology.QRCode)
               Assert.NotSame(imgCode, bc.Image)
               Dim reader As New ZXing.BarcodeReader
               ' ZXing reads "123456789" back as a QR code.
               Assert.Equal("123456789", reader.Decode(CType(bc.Image, Bitmap)).Text)
               Assert.Equal(ZXing.BarcodeFormat.QR_CODE, reader.Decode(CType(bc.Image, Bitmap)).BarcodeFormat)
               ' A quarter turn keeps the layer's size and turns the code in it.
               SetProp(bc.uProperties, "Symbology", essiBarcode.BarcodeSymbology.Code128)
               SetProp(bc.uProperties, "Angle", essiBarcode.BarcodeRotation.R_90)
               Using bmp As New Bitmap(bc.Image)
                   ' Turning the image back by 270 degrees lets ZXing read the code as Code128.
                   bmp.RotateFlip(RotateFlipType.Rotate270FlipNone)
                   Assert.Equal(ZXing.BarcodeFormat.CODE_128, reader.Decode(bmp).BarcodeFormat)
               End Using

               Dim img As essiImage = Layer(gFormFront, "Image4")
               SetProp(img.uProperties, "ImageFile", Picture(data, Color.Green))
               ' After a file is set, ImageFile reads back as "Image" while the picture is 4×2.
               Assert.Equal("Image", img.uProperties.ImageFile)
               Assert.Equal(New Size(4, 2), img.Image.Size)
               ' R_90 leaves Image at 4×2. RotatedImage gives 2×4.
               SetProp(img.uProperties, "Angle", essiImage.ImgRotation.R_90)
               Assert.Equal(New Size(4, 2), img.Image.Size)
               Assert.Equal(New Size(2, 4), img.RotatedImage().Size)
               ' An empty ImageFile clears the picture.
               SetProp(img.uProperties, "ImageFile", "")
               Assert.Null(img.Image)

               Dim cam As essiCam = Layer(gFormFront, "Camera5")
               SetProp(cam.uProperties, "Angle", essiCam.ImgRotation.R_90)
               SetProp(cam.uProperties, "ElementBorder", BorderStyle.FixedSingle)
               ' At R_90 the camera picture's width and height are the layer's swapped.
               Assert.Equal(New Size(cam.Height, cam.Width), New Size(cam.Image.Height, cam.Image.Width))
               Assert.Equal(BorderStyle.FixedSingle, cam.BorderStyle)
           End Sub)
    End Sub
End Class
