' The selected record rendered onto the card in issue mode, and the element conditions
' written in frmCondition; then the rules they rest on.
<Collection("PhotoID")>
Public Class RenderTests

    ' A layout with a back face and its records: Custom (imported from a text file) or ODBC (the
    ' DSN "PhotoID" that .ci defines, table public.cards). The first line names the fields.
    Private Shared Sub NewCard(ByVal mode As String, ByVal ParamArray lines() As String)
        ' In ODBC mode the records are written to the database before Start runs, so the table can
        ' be chosen in the data pane later on; Custom mode goes straight to the text file.
        If mode = "ODBC" Then
            Using cn As New Odbc.OdbcConnection("Dsn=PhotoID")
                cn.Open()
                ' The header line becomes the column list by turning each comma into a column
                ' type, so "name,dept" gives "name varchar(50), dept varchar(50)". The photo and
                ' signature columns are then added for the link selections made below. Dropping
                ' the table first means each run starts with only these rows.
                Dim sql As String = "DROP TABLE IF EXISTS cards; CREATE TABLE cards (id serial PRIMARY KEY, " & lines(0).Replace(",", " varchar(50), ") & " varchar(50), photo varchar(255), signature varchar(255));"
                For Each line As String In lines.Skip(1)
                    ' Each data row becomes one INSERT whose values are the row's fields, quoted:
                    ' "Ann,HR" gives VALUES ('Ann','HR') under the column list "name,dept". The
                    ' serial id column fills itself.
                    sql &= "INSERT INTO cards (" & lines(0) & ") VALUES ('" & line.Replace(",", "','") & "');"
                Next
                ' The drop, create and inserts all run as one batch on the open connection.
                Call New Odbc.OdbcCommand(sql, cn).ExecuteNonQuery()
            End Using
        End If
        Start()
        ' The text file is written in both modes, but only the Custom branch imports it.
        Dim strCsv As String = Path.Combine(NewFolder(), "rows.csv")
        File.WriteAllLines(strCsv, lines)
        UI(Sub()
               ' The handler for the name prompt is queued before New is clicked, so the prompt
               ' that New opens receives "Card1".
               OnDialog(Typed("Card1"))
               MainForm.WeltevelMenu1.btnNew.PerformClick()
               ' Setting Back gives the layout the back face that the first test renders to
               ' gRenderBack.
               TypeDescriptor.GetProperties(MainForm.lProperties)("Back").SetValue(MainForm.lProperties, True)
               If mode = "ODBC" Then
                   DataPane.rbtnExternal.Checked = True
                   ' The DSN entry is matched by its DisplayName. First throws if no item is named
                   ' PhotoID.
                   DataPane.cboDSN.SelectedItem = DataPane.cboDSN.Items.Cast(Of DSNItem).First(Function(i) i.DisplayName = "PhotoID")
                   DataPane.cboTable.SelectedItem = "public.cards"
                   ' The link columns chosen here are the photo and signature columns that the
                   ' CREATE TABLE above added.
                   DataPane.cboPhotoLink.SelectedItem = "photo"
                   DataPane.cboSigLink.SelectedItem = "signature"
               Else
                   DataPane.rbtnCustom.Checked = True
                   ' The file name is set on the dialog and the Open press is queued before Import
                   ' is clicked, so the import reads rows.csv with no user input.
                   DataPane.OpenFileDialog1.FileName = strCsv
                   OnDialog(Press("Open"))
                   DataPane.btnImport.PerformClick()
               End If
           End Sub)
    End Sub

    Private Shared Function AddLayer(ByVal frm As frmLayout, ByVal kind As String) As Object
        ' The face is selected before the toolbar button is clicked, and the new layer is then
        ' looked up on this same form.
        frm.FaceSelected()
        ' The button is found by its caption among every control of the menu, for example "Text",
        ' "Barcode" or "Camera". First throws if no caption matches.
        AllControls(MainForm.WeltevelMenu1).OfType(Of Button)().First(Function(b) b.Text = kind).PerformClick()
        ' The new layer is fetched by the text of the node that tvProperty selects after the
        ' click. Numbers run across kinds, so a Text layer and then a Barcode layer give "Text1"
        ' and "Barcode2". The result is Object, so callers reach uProperties late-bound.
        Return frm.Controls(MainForm.tvProperty.SelectedNode.Text)
    End Function

    ' A double click on a cell of the row, as the user gives it.
    Private Shared Sub DoubleClickRow(ByVal row As Integer)
        Dim grid As DataGridView = MainForm.gridDB1
        ' The current cell is put on the row's last column, so the ColumnIndex in the event args
        ' matches the selected cell.
        grid.CurrentCell = grid.Rows(row).Cells(grid.Columns.Count - 1)
        ' OnCellDoubleClick is protected, so it is called by reflection. This runs the grid's
        ' double-click handling as a real double click on that row would.
        Raise(grid, "OnCellDoubleClick", New DataGridViewCellEventArgs(grid.CurrentCell.ColumnIndex, row))
    End Sub

    ' What the property grid hands to PropertyValueChanged for an edited property.
    Private Class EditedItem
        Inherits GridItem
        Private ReadOnly m_Label As String, m_Value As Object
        Public Sub New(ByVal label As String, ByVal value As Object)
            m_Label = label
            m_Value = value
        End Sub
        ''' <summary>
        ''' GridItem is abstract, so each member is overridden. Only Label and Value carry the edit;
        ''' the others return Nothing or fixed values.
        ''' </summary>
        Public Overrides ReadOnly Property GridItems As GridItemCollection
            Get
                Return Nothing
            End Get
        End Property
        Public Overrides ReadOnly Property GridItemType As GridItemType
            Get
                Return GridItemType.Property
            End Get
        End Property
        Public Overrides ReadOnly Property Label As String
            Get
                Return m_Label
            End Get
        End Property
        Public Overrides ReadOnly Property Parent As GridItem
            Get
                Return Nothing
            End Get
        End Property
        Public Overrides ReadOnly Property PropertyDescriptor As PropertyDescriptor
            Get
                Return Nothing
            End Get
        End Property
        Public Overrides ReadOnly Property Value As Object
            Get
                Return m_Value
            End Get
        End Property
        ''' <summary>
        ''' This reports success without changing any selection.
        ''' </summary>
        Public Overrides Function [Select]() As Boolean
            Return True
        End Function
    End Class

    Private Shared Sub Raise(ByVal target As Object, ByVal method As String, ByVal args As Object)
        ' This looks up a non-public instance method by name and invokes it with the single
        ' argument. An unknown name makes GetMethod return Nothing, so the Invoke fails with a
        ' NullReferenceException.
        target.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {args})
    End Sub

    ' A rule as the user writes it in frmCondition: the field, the test and value, then a property
    ' edited in the grid. Returns the rule's text.
    Private Shared Function WriteRule(ByVal dlg As frmCondition, ByVal field As String, ByVal op As String, ByVal value As String, ByVal prop As String, ByVal newValue As Object) As String
        ' The field node is looked up among the children of the first root node, so field must be
        ' a bare field name such as "dept".
        dlg.tvFields.SelectedNode = dlg.tvFields.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = field)
        ' The test operator is picked by caption, so op must equal the Text of one of these four
        ' buttons, for example "=".
        Dim tests As RadioButton() = {dlg.rbEqual, dlg.rbNotEqual, dlg.rbLess, dlg.rbGreater}
        tests.First(Function(rb) rb.Text = op).Checked = True
        dlg.txtDataValue.Text = value
        ' The selected object is edited directly, and the change event is then raised by hand,
        ' because PropertyGrid raises PropertyValueChanged only for edits made in its own UI.
        Dim uProps As Object = dlg.PropertyGrid1.SelectedObject
        TypeDescriptor.GetProperties(uProps)(prop).SetValue(uProps, newValue)
        ' PropertyValueChangedEventArgs needs a GridItem, which is why EditedItem exists. The old
        ' value is passed as Nothing.
        Raise(dlg.PropertyGrid1, "OnPropertyValueChanged", New PropertyValueChangedEventArgs(New EditedItem(prop, newValue), Nothing))
        ' The last item in the list is taken to be the rule this edit added, for example "IF
        ' [Custom.dept] = [HR] Change (BackColor->" followed by the ARGB value and ")".
        Return dlg.ListView1.Items(dlg.ListView1.Items.Count - 1).Text
    End Function

    Private Shared Function Images() As String
        ' The layout's image folder is the workspace text followed by the layout name and
        ' "_images\". The workspace text ends in a backslash, so Card1 gives
        ' "…Layouts\Card1_images\".
        Return MainForm.tssWorkspace.Text & gCurrLayout & "_images\"
    End Function

    ' A picture in one colour, or two (left and right halves) so a turn shows.
    Private Shared Function Picture(ByVal strFile As String, ByVal c As Color, Optional ByVal c2 As Color = Nothing) As String
        Using bmp As New Bitmap(40, 40), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(c)
            ' When c2 is left out it is Nothing, which is Color.Empty, so only c is painted.
            ' Otherwise columns 20 to 39 become c2.
            If Not c2.IsEmpty Then g.FillRectangle(New SolidBrush(c2), 20, 0, 20, 40)
            ' Backslashes are turned into the platform separator only for the save. The path is
            ' returned unchanged, in the same backslash form the app's own paths use.
            bmp.Save(strFile.Replace("\"c, Path.DirectorySeparatorChar))
        End Using
        Return strFile
    End Function

    Private Shared Function Centre(ByVal ctl As Control) As Color
        Dim img As Bitmap = CType(CType(ctl, PictureBox).Image, Bitmap)
        ' Integer division picks the middle pixel, (20,20) for a 40 by 40 image. The casts fail if
        ' the control is not a PictureBox or its image is not a Bitmap.
        Return img.GetPixel(img.Width \ 2, img.Height \ 2)
    End Function

    ' What the card shows of a rendered layer.
    Private Shared Function Look(ByVal ctl As Control) As String
        ' The type name and bounds start the string, so a move or a resize alone already changes
        ' it. The values that follow are joined without separators, which is enough for the
        ' inequality checks that use this string.
        Dim s As String = ctl.GetType().Name & ctl.Bounds.ToString()
        If TypeOf ctl Is essiText Then
            Dim t As essiText = CType(ctl, essiText)
            s &= t.Text & t.BorderStyle & t.BackColor.ToArgb & t.Font.ToString & t.ForeColor.ToArgb & t.TextAlign & t.uProperties.Angle
        ElseIf TypeOf ctl Is PictureBox Then
            ' The image goes in through Image2Text, so a different picture or a turned one changes
            ' the string.
            s &= CType(ctl, PictureBox).BorderStyle & Image2Text(CType(ctl, PictureBox).Image)
        End If
        Return s
    End Function

    Private Shared Function Decode(ByVal pic As PictureBox) As String
        ' The ?. operator gives Nothing when ZXing finds no barcode, so a failed read shows up as
        ' an unequal assertion and not as an exception.
        Return New ZXing.BarcodeReader().Decode(CType(pic.Image, Bitmap))?.Text
    End Function

    ''' <summary>
    ''' Tags name their source as "Custom" in Custom mode, and as the DSN followed by the table,
    ''' "PhotoID.public.cards", in ODBC mode.
    ''' </summary>
    <Theory, InlineData("Custom", "Custom"), InlineData("ODBC", "PhotoID.public.cards")>
    Public Sub DoubleClickPutsEachRecordOnFrontBackBarcodeAndTracks(ByVal mode As String, ByVal source As String)
        NewCard(mode, "name,dept", "Ann,HR", "Bob,IT")
        UI(Sub()
               AddLayer(gFormFront, "Text").uProperties.Text = "Name: [" & source & ".name]"
               AddLayer(gFormFront, "Barcode").uProperties.ElementText = "[" & source & ".name]"
               AddLayer(gFormBack, "Text").uProperties.Text = "[" & source & ".dept]"
               ' The tag sits between fixed lines of track text, so the later check shows that
               ' only the tag is replaced.
               MainForm.lProperties.MagTrack1 = "%" & vbLf & "[" & source & ".name]" & vbLf & "?"
               ' Checking chkMain enters issue mode: the design face hides and both render faces
               ' show.
               MainForm.WeltevelMenu1.chkMain.Checked = True
               Assert.False(gFormFront.Visible)
               Assert.True(gRenderFront.Visible And gRenderBack.Visible)
               ' Each entry holds the grid row index, the name and the dept, in the order the rows
               ' were written.
               For Each rec In {({"0", "Ann", "HR"}), ({"1", "Bob", "IT"})}
                   DoubleClickRow(CInt(rec(0)))
                   Assert.IsType(Of essiText)(gRenderFront.Controls("Text1"))
                   Assert.Equal("Name: " & rec(1), gRenderFront.Controls("Text1").Text)
                   ' The barcode is decoded from its rendered image, so this shows that the
                   ' picture itself encodes the record and not just a stored text.
                   Assert.Equal(rec(1), Decode(gRenderFront.Controls("Barcode2")))
                   Assert.Equal(rec(2), gRenderBack.Controls("Text1").Text)
                   Assert.Equal("%" & vbLf & rec(1) & vbLf & "?", gMagneticStripe.Track1)
               Next
               ' Leaving issue mode is expected to show the design face again and leave
               ' gRenderFront as Nothing.
               MainForm.WeltevelMenu1.chkMain.Checked = False
               Assert.True(gFormFront.Visible)
               Assert.Null(gRenderFront)
           End Sub)
    End Sub

    <Fact>
    Public Sub RuleWrittenInFrmConditionIsSavedReopenedAndChangesTheMatchingRecordOnly()
        NewCard("Custom", "name,dept", "Ann,HR", "Bob,IT")
        ' The rules are captured inside the dialog handler and checked once UI has returned.
        Dim rules As String() = Nothing
        UI(Sub()
               AddLayer(gFormFront, "Text")
               OnDialog(Sub(f)
                            Dim dlg As frmCondition = CType(f, frmCondition)
                            ' The first rule's text is checked exactly; it carries the colour as
                            ' its ARGB integer.
                            Assert.Equal("IF [Custom.dept] = [HR] Change (BackColor->" & Color.Red.ToArgb & ")", WriteRule(dlg, "dept", "=", "HR", "BackColor", Color.Red))
                            WriteRule(dlg, "dept", "=", "HR", "FontColor", Color.Blue)
                            ' The second rule, the FontColor one, is selected and deleted with the
                            ' Delete key, so only the BackColor rule remains to be saved.
                            dlg.ListView1.Items(1).Selected = True
                            Raise(dlg.ListView1, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                            rules = dlg.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
                            ' Press returns a handler, which is run here on the same dialog to
                            ' click Save Condition.
                            Press("Save Condition")(f)
                        End Sub)
               MainForm.WeltevelMenu1.btnCondition.PerformClick()
               MainForm.WeltevelMenu1.btnSave.PerformClick()
               ' Saved as another layout, then reopened from its file.
               OnDialog(Typed("Card2"))
               MainForm.WeltevelMenu1.btnSaveAs.PerformClick()
               Assert.Equal("Card2", gCurrLayout)
               ' gConditions is cleared before LoadLayout, so the rendering below can use only the
               ' rules read back from Card2's file.
               gConditions = ""
               LoadLayout()
               MainForm.WeltevelMenu1.chkMain.Checked = True
               DoubleClickRow(0)
               Assert.Equal(Color.Red.ToArgb, gRenderFront.Controls("Text1").BackColor.ToArgb)
               ' ForeColor stays black because the FontColor rule was deleted before saving.
               Assert.Equal(Color.Black.ToArgb, gRenderFront.Controls("Text1").ForeColor.ToArgb)
               DoubleClickRow(1)
               ' Bob's dept is IT, so the HR rule does not apply to row 1.
               Assert.NotEqual(Color.Red.ToArgb, gRenderFront.Controls("Text1").BackColor.ToArgb)
               MainForm.WeltevelMenu1.chkMain.Checked = False
           End Sub)
        Assert.Single(rules)
    End Sub

    <Fact>
    Public Sub RuleOnACameraLayerIsSavedAndChangesThePhotoOfTheMatchingRecordOnly()
        NewCard("Custom", "name,dept", "Ann,HR", "Bob,IT")
        UI(Sub()
               AddLayer(gFormFront, "Camera")
               OnDialog(Sub(f)
                            ' ElementSize is the property this rule changes.
                            WriteRule(CType(f, frmCondition), "dept", "=", "HR", "ElementSize", New Size(60, 70))
                            CType(f, frmCondition).txtDataValue.Focus()
                            ' Enter is sent through the form's protected ProcessDialogKey while
                            ' the value box has focus; the comment below the click states what
                            ' this does.
                            Raise(f, "ProcessDialogKey", Keys.Enter)
                        End Sub)
               MainForm.WeltevelMenu1.btnCondition.PerformClick()
               ' Enter saved the rule; Esc closes without saving.
               OnDialog(Sub(f)
                            WriteRule(CType(f, frmCondition), "dept", "=", "IT", "ElementSize", New Size(20, 20))
                            Raise(f, "ProcessDialogKey", Keys.Escape)
                        End Sub)
               MainForm.WeltevelMenu1.btnCondition.PerformClick()
               MainForm.WeltevelMenu1.btnSave.PerformClick()
               gConditions = ""
               LoadLayout()
               MainForm.WeltevelMenu1.chkMain.Checked = True
               DoubleClickRow(0)
               Assert.Equal(New Size(60, 70), gRenderFront.Controls("Camera1").Size)
               DoubleClickRow(1)
               ' Bob's record matches no saved rule, because the IT rule was dropped with Esc, so
               ' the layer keeps its size without rules, 90 by 110.
               Assert.Equal(New Size(90, 110), gRenderFront.Controls("Camera1").Size)
           End Sub)
    End Sub

    <Fact>
    Public Sub PhotoAndSignatureComeFromTheRecordsLinks_AClickTakesThemForTheRecord()
        NewCard("Custom", "name,dept", "Ann,HR", "Bob,IT")
        Dim sigLink As String = Nothing
        UI(Sub()
               ' The Camera link is written as a full tag and the Signature link as a bare field
               ' name. For row 1 both are expected to resolve to "Bob".
               AddLayer(gFormFront, "Camera").uProperties.NamingLink = "[Custom.name]"
               AddLayer(gFormFront, "Signature").uProperties.NamingLink = "name"
               MainForm.WeltevelMenu1.chkMain.Checked = True
               DoubleClickRow(1)
               ' A click on the signature opens a dialog. Its handler records gSigLinkName while
               ' the dialog is open and then closes it.
               OnDialog(Sub(f)
                            sigLink = gSigLinkName
                            f.Close()
                        End Sub)
               Raise(gRenderFront.Controls("Signature2"), "OnClick", EventArgs.Empty)
               ' A click on the camera is expected to set gCamLinkName and show frmPic, which is
               ' checked and then closed.
               Raise(gRenderFront.Controls("Camera1"), "OnClick", EventArgs.Empty)
               Assert.Equal("Bob", gCamLinkName)
               Assert.True(Global.PhotoID.My.MyProject.Forms.frmPic.Visible)
               Global.PhotoID.My.MyProject.Forms.frmPic.Close()

               ' The pictures are written into the layout's image folder under Bob's name and then
               ' passed straight to the render methods.
               gRenderFront.RenderCamPic(Picture(Images() & "Bob.jpg", Color.Red))
               gRenderFront.RenderSigPic(Picture(Images() & "Bob.gif", Color.Blue))
               Assert.Equal(Color.Red.ToArgb, Centre(gRenderFront.Controls("Camera1")).ToArgb)
               Dim rec As DataRowView = MainForm.gridDB1.Rows(1).DataBoundItem
               ' The record's PhotoLink and SignatureLink columns are expected to now hold the
               ' bare file names.
               Assert.Equal({"Bob.jpg", "Bob.gif"}, {rec("PhotoLink"), rec("SignatureLink")})
               DoubleClickRow(0)
               ' Ann's record has no photo, so her camera centre is not red. Going back to Bob
               ' brings the red picture back, which shows the photo follows the record.
               Assert.NotEqual(Color.Red.ToArgb, Centre(gRenderFront.Controls("Camera1")).ToArgb)
               DoubleClickRow(1)
               Assert.Equal(Color.Red.ToArgb, Centre(gRenderFront.Controls("Camera1")).ToArgb)
               Assert.Equal(Color.Blue.ToArgb, Centre(gRenderFront.Controls("Signature2")).ToArgb)
           End Sub)
        Assert.Equal("Bob", sigLink)
    End Sub

    ' Custom tags in Custom mode, DSN.table tags in ODBC mode, in texts and rich texts; other tags
    ' stay as written.
    <Fact>
    Public Sub TagsOfTheLayoutsSourceAreFilled()
        NewCard("Custom", "name,dept", "Ann,HR")
        UI(Sub()
               ' Only [Custom.name] names a field of this source. [D.public.t.name] is a DSN.table
               ' tag and [Custom.age] names no field, so both should stay as written.
               AddLayer(gFormFront, "Text").uProperties.Text = "[Custom.name] [D.public.t.name] [Custom.age]"
               Dim rich As essiRTB = AddLayer(gFormFront, "RichText")
               rich.Text = "Dear [Custom.name] of [Custom.dept]"
               ' Select(5, 13) covers exactly "[Custom.name]", the 13 characters after "Dear ".
               rich.Select(5, 13)
               rich.SelectionFont = New Font(rich.Font, FontStyle.Bold)
               rich.SelectionColor = Color.Blue
               MainForm.WeltevelMenu1.chkMain.Checked = True
               DoubleClickRow(0)
               Assert.Equal("Ann [D.public.t.name] [Custom.age]", gRenderFront.Controls("Text1").Text)
               rich = gRenderFront.Controls("RichText2")
               Assert.Equal("Dear Ann of HR", rich.Text.TrimEnd())
               ' The value has the tag's style and colour; the text around it keeps its own.
               For Each part In {({0, 4, 0}), ({5, 3, 1}), ({8, 4, 0})}
                   rich.Select(part(0), part(1))
                   Assert.Equal(part(2) = 1, rich.SelectionFont.Bold)
                   Assert.Equal(part(2) = 1, rich.SelectionColor.ToArgb = Color.Blue.ToArgb)
               Next
               MainForm.lProperties.DBMode = "ODBC"
               ' In ODBC mode, with a configuration for D and public.t, RenderDB fills
               ' [D.public.t.name] from the same row and leaves the Custom tags as written.
               DSNConfiguration = New DSNConfig("D|public.t||")
               gRenderFront.RenderDB()
               Assert.Equal("[Custom.name] Ann [Custom.age]", gRenderFront.Controls("Text1").Text)
               ' The mode is set back so the layout is left in Custom mode.
               MainForm.lProperties.DBMode = "Custom"
           End Sub)
    End Sub

    ' Numbers compare as numbers when both sides are numeric, else as text; a rule on a field the
    ' record lacks never holds.
    <Fact>
    Public Sub EachOperatorHoldsOrNot()
        NewCard("Custom", "name,v", "Ann,1")
        UI(Sub()
               AddLayer(gFormFront, "Text").uProperties.Text = "no"
               MainForm.WeltevelMenu1.chkMain.Checked = True
               ' Each case is the value put in v, the operator, the rule's value and the expected
               ' text. "10" = "10.0" holds because both sides are numeric. "abc" > "5" holds
               ' because "abc" is not numeric, so the two compare as text. "" = "" holds.
               Dim cases = {({"9", "<", "10", "yes"}), ({"9", ">", "10", "no"}), ({"10", "=", "10.0", "yes"}),
                            ({"abc", ">", "5", "yes"}), ({"abc", "<", "5", "no"}), ({"HR", "=", "IT", "no"}),
                            ({"HR", "≠", "IT", "yes"}), ({"HR", "≠", "HR", "no"}), ({"", "=", "", "yes"})}
               For Each c In cases
                   ' The value is written into the data table behind the grid, so the next double
                   ' click renders with it.
                   MainForm.dsICustom.Tables(0).Rows(0)("v") = c(0)
                   ' Each call replaces the layer's rules with one rule, addressed by layout, face
                   ' and layer, and ended with "|".
                   UpdateConditions("Card1\Front\Text1", "IF [Custom.v] " & c(1) & " [" & c(2) & "] Change (Text->yes)|")
                   DoubleClickRow(0)
                   ' The joined case is the failure message, so a failing case names itself.
                   Assert.True(c(3) = gRenderFront.Controls("Text1").Text, String.Join(" ", c))
               Next
               ' Both rules use a field the record lacks, so neither holds, not even ≠, and the
               ' text stays "no".
               UpdateConditions("Card1\Front\Text1", "IF [Custom.nofield] = [] Change (Text->yes)|IF [Custom.nofield] ≠ [x] Change (Text->yes)|")
               DoubleClickRow(0)
               Assert.Equal("no", gRenderFront.Controls("Text1").Text)
           End Sub)
    End Sub

    ' Every property frmCondition offers for a layer, as it writes the rule, changes the card.
    <Fact>
    Public Sub EachPropertyARuleSetsChangesTheCard()
        NewCard("Custom", "name,v", "Ann,1")
        ' The two-colour picture makes a turn show up in the pixels.
        Dim strImage As String = Picture(Path.Combine(NewFolder(), "a.png"), Color.Red, Color.Blue)
        ' Each layer kind maps to a flat list of property names, each followed by the value that
        ' its rule sets.
        Dim edits As New Dictionary(Of String, Object()) From {
            {"Text", {"Text", "Other", "Border", BorderStyle.FixedSingle, "BackColor", Color.Red, "ElementFont", New Font("Arial", 14, FontStyle.Bold),
                      "FontColor", Color.Blue, "TextAlign", essiText.idTextAlignment.Center, "Angle", 15, "TextAllCaps", True,
                      "Location", New Point(5, 7), "ElementSize", New Size(50, 20)}},
            {"Shape", {"BackColor", Color.Red, "BorderColor", Color.Red, "BorderStyle", Drawing2D.DashStyle.Dash, "BorderWidth", 5, "Curvature", 20,
                       "CurveCorners", CurveCorners.TopLeft, "FillColor", Color.Red, "FillStyle", essiShape.ShapeFillStyle.Cross}},
            {"Barcode", {"ElementText", "XYZ", "Symbology", essiBarcode.BarcodeSymbology.QRCode, "Angle", essiBarcode.BarcodeRotation.R_90}},
            {"Image", {"ImageFile", strImage, "Angle", essiImage.ImgRotation.R_90, "ElementBorder", BorderStyle.FixedSingle, "Location", New Point(5, 7)}},
            {"RichText", {"ElementSize", New Size(50, 20)}}}
        UI(Sub()
               For Each kind As String In edits.Keys
                   AddLayer(gFormFront, kind)
                   Dim layer As Object = gFormFront.Controls(MainForm.tvProperty.SelectedNode.Text)
                   If kind = "Shape" Then
                       ' The shape starts with a curvature and fill style that differ from the
                       ' rule values 20 and Cross, so each of those rules has something to change.
                       layer.uProperties.Curvature = 8
                       layer.uProperties.FillStyle = essiShape.ShapeFillStyle.Solid
                   End If
                   ' The image layer starts as green and yellow, so the red and blue ImageFile
                   ' rule visibly differs.
                   If kind = "Image" Then layer.Image = New Bitmap(Picture(Path.Combine(NewFolder(), "b.png"), Color.Green, Color.Yellow))
                   Dim rules As New List(Of String)
                   ' A frmCondition is shown directly and disposed after use; only the rule texts
                   ' it produces are kept.
                   Using dlg As New frmCondition
                       dlg.Show()
                       ' Stepping by 2 walks the name and value pairs, for example ("Text",
                       ' "Other") and then ("Border", FixedSingle).
                       For i As Integer = 0 To edits(kind).Length - 1 Step 2
                           rules.Add(WriteRule(dlg, "v", "=", "1", edits(kind)(i), edits(kind)(i + 1)))
                       Next
                   End Using
                   Dim strPath As String = "Card1\Front\" & layer.Name
                   MainForm.WeltevelMenu1.chkMain.Checked = True
                   DoubleClickRow(0)
                   ' This records how the layer looks with no rule, as the baseline for each
                   ' comparison.
                   Dim plain As String = Look(gRenderFront.Controls(layer.Name))
                   For Each rule As String In rules
                       ' Each rule is set alone, replacing the one before, so every assertion
                       ' tests a single property.
                       UpdateConditions(strPath, rule & "|")
                       DoubleClickRow(0)
                       Assert.True(plain <> Look(gRenderFront.Controls(layer.Name)), rule)
                       ' Pixel (2,20) lies in the red left half of the rule's picture, so a red
                       ' value above 200 shows the rule's file was drawn and not the green layer
                       ' image.
                       If rule.Contains("ImageFile") Then Assert.True(CType(CType(gRenderFront.Controls(layer.Name), PictureBox).Image, Bitmap).GetPixel(2, 20).R > 200)
                   Next
                   ' The rules are cleared and issue mode is left before the next kind gets its
                   ' layer.
                   UpdateConditions(strPath, "")
                   MainForm.WeltevelMenu1.chkMain.Checked = False
               Next
           End Sub)
    End Sub

End Class

