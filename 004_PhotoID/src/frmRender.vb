''' <summary>
''' One card face as it will print, shown in issue mode in place of its design face (gFormFront or
''' gFormBack) and built from it: Text layers stay essiText, RichText layers essiRTB and every other
''' layer becomes a plain PictureBox holding its picture, the three types modPrint draws. RenderDB
''' builds it again for the selected grid record: field tags are replaced by the record's values,
''' the photo and signature come from the record's link fields and the element conditions apply.
''' </summary>
Public Class frmRender
    Private m_Face As frmLayout
    ''' <summary>The record the face shows; Nothing until RenderDB finds a selected row.</summary>
    Private m_Record As DataRowView
    ''' <summary>The photo and signature just taken for the record (RenderCamPic, RenderSigPic).</summary>
    Private m_CamPic As String = ""
    Private m_SigPic As String = ""

    Public Sub LoadFace(ByVal face As frmLayout)
        m_Face = face
        Me.MdiParent = frmMain
        Me.Text = face.Text
        Me.Tag = face.Tag
        Me.Location = face.Location
        Me.Size = face.Size
        Me.BackgroundImage = face.BackgroundImage
        BuildFace()
        Me.Show()
    End Sub

    ''' <summary>Puts the selected record of frmMain.gridDB1 onto the face.</summary>
    Public Sub RenderDB()
        m_Record = Nothing
        m_CamPic = ""
        m_SigPic = ""
        Dim gridRow As DataGridViewRow = Nothing
        If frmMain.gridDB1.SelectedRows.Count > 0 Then
            gridRow = frmMain.gridDB1.SelectedRows(0)
        Else
            gridRow = frmMain.gridDB1.CurrentRow
        End If
        If Not gridRow Is Nothing Then m_Record = TryCast(gridRow.DataBoundItem, DataRowView)

        ' The magnetic tracks are printed from gMagneticStripe.
        gMagneticStripe.Track1 = FillTags(frmMain.lProperties.MagTrack1)
        gMagneticStripe.Track2 = FillTags(frmMain.lProperties.MagTrack2)
        gMagneticStripe.Track3 = FillTags(frmMain.lProperties.MagTrack3)
        BuildFace()
    End Sub

    ''' <summary>Shows the new photo and keeps its file name in the record's photo link field.</summary>
    Public Sub RenderCamPic(ByVal strFile As String)
        m_CamPic = strFile
        SetLink(PhotoLinkField(), strFile)
    End Sub

    ''' <summary>Shows the new signature and keeps its file name in the record's signature link field.</summary>
    Public Sub RenderSigPic(ByVal strFile As String)
        m_SigPic = strFile
        SetLink(SignatureLinkField(), strFile)
    End Sub

    Private Sub SetLink(ByVal strField As String, ByVal strFile As String)
        If Not m_Record Is Nothing And strField <> "" Then
            Try
                m_Record.Row(strField) = IO.Path.GetFileName(strFile)
            Catch ex As Exception
                ErrorLog("SetLink !" & ex.Message)
            End Try
            frmMain.UpdateDBGrid()
        End If
        BuildFace()
    End Sub

    Private Function PhotoLinkField() As String
        If frmMain.lProperties.DBMode = "ODBC" Then Return DSNConfiguration.PhotoLink
        Return "PhotoLink"
    End Function

    Private Function SignatureLinkField() As String
        If frmMain.lProperties.DBMode = "ODBC" Then Return DSNConfiguration.SignatureLink
        Return "SignatureLink"
    End Function

    ''' <summary>"[Custom." or "[DSN.table." : the start of this layout's field tags.</summary>
    Private Function TagPrefix() As String
        If frmMain.lProperties.DBMode = "ODBC" Then
            Return "[" & DSNConfiguration.DSNName & "." & DSNConfiguration.TableName & "."
        End If
        Return "[Custom."
    End Function

    ''' <summary>The record's value of a field tag or a field name; found is False when it has none.</summary>
    Private Function FieldValue(ByVal strField As String, ByRef found As Boolean) As String
        found = False
        If m_Record Is Nothing Then Return ""
        For Each col As DataColumn In m_Record.Row.Table.Columns
            If strField = TagPrefix() & col.ColumnName & "]" Or strField = col.ColumnName Then
                found = True
                Return If(IsDBNull(m_Record(col.ColumnName)), "", CStr(m_Record(col.ColumnName)))
            End If
        Next
        Return ""
    End Function

    ''' <summary>Replaces every field tag of the record in strText by the record's value.</summary>
    Private Function FillTags(ByVal strText As String) As String
        If m_Record Is Nothing Or strText Is Nothing Then Return strText
        Dim found As Boolean
        For Each col As DataColumn In m_Record.Row.Table.Columns
            Dim sTag As String = TagPrefix() & col.ColumnName & "]"
            If strText.Contains(sTag) Then strText = strText.Replace(sTag, FieldValue(sTag, found))
        Next
        Return strText
    End Function

    ''' <summary>A picture from a file, read into memory so the file stays free to replace.</summary>
    Private Function LoadPicture(ByVal strFile As String) As Image
        Try
            If strFile <> "" AndAlso IO.File.Exists(strFile) Then
                Return Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(strFile)))
            End If
        Catch ex As Exception
            ErrorLog("LoadPicture !" & ex.Message)
        End Try
        Return Nothing
    End Function

    Private Function ImagesFolder() As String
        Return frmMain.tssWorkspace.Text & gCurrLayout & "_images\"
    End Function

    ''' <summary>Builds the face again from the design face, in its z-order.</summary>
    Private Sub BuildFace()
        Me.SuspendLayout()
        For i As Integer = Me.Controls.Count - 1 To 0 Step -1
            Me.Controls(i).Dispose()
        Next
        For Each ctl As Control In m_Face.Controls
            Dim sType As String = Strings.Left(ctl.Name, 4)
            Dim copy As Object
            Select Case sType
                Case "Text", "Shap", "Barc", "Imag", "Came", "Rich", "Sign"
                    copy = Activator.CreateInstance(ctl.GetType)
                Case Else
                    Continue For
            End Select
            copy.Name = ctl.Name
            CopyProperties(ctl, copy)
            If sType = "Rich" Then copy.Rtf = CType(ctl, essiRTB).Rtf
            If sType = "Imag" Then copy.Image = CObj(ctl).Image

            ApplyConditions(gCurrLayout & "\" & m_Face.Text & "\" & ctl.Name, copy)
            If sType = "Text" Then copy.uProperties.Text = FillTags(copy.uProperties.Text)
            If sType = "Barc" Then copy.uProperties.ElementText = FillTags(copy.uProperties.ElementText)
            If sType = "Rich" Then FillRichTags(copy)
            If sType = "Came" Or sType = "Sign" Then
                ' The record's photo or signature, turned as the layer shows its frame.
                Dim sPic As String = If(sType = "Came", m_CamPic, m_SigPic)
                If sPic = "" Then
                    Dim found As Boolean
                    sPic = FieldValue(If(sType = "Came", PhotoLinkField(), SignatureLinkField()), found)
                    If sPic <> "" Then sPic = ImagesFolder() & sPic
                End If
                Dim img As Image = LoadPicture(sPic)
                If Not img Is Nothing Then
                    img.RotateFlip(CType(CInt(copy.uProperties.Angle), RotateFlipType))
                    copy.Image = img
                End If
            End If

            If sType = "Text" Or sType = "Rich" Then
                Me.Controls.Add(copy)
            Else
                Me.Controls.Add(ToPicture(copy))
                copy.Dispose()
            End If
        Next
        Me.ResumeLayout()
    End Sub

    ''' <summary>Copies the layer's properties (its uProperties) to the new copy.</summary>
    Private Sub CopyProperties(ByVal ctl As Object, ByVal copy As Object)
        For Each prop As Reflection.PropertyInfo In ctl.uProperties.GetType.GetProperties()
            If prop.CanWrite And prop.CanRead Then
                Try
                    prop.SetValue(copy.uProperties, prop.GetValue(ctl.uProperties, Nothing), Nothing)
                Catch ex As Exception
                End Try
            End If
        Next
        copy.Location = ctl.Location
        copy.Size = ctl.Size
    End Sub

    Private Sub FillRichTags(ByVal rtb As essiRTB)
        If m_Record Is Nothing Then Exit Sub
        Dim found As Boolean
        rtb.ReadOnly = False
        For Each col As DataColumn In m_Record.Row.Table.Columns
            Dim sTag As String = TagPrefix() & col.ColumnName & "]"
            Dim iPos As Integer = rtb.Find(sTag, 0, RichTextBoxFinds.MatchCase)
            Do While iPos >= 0
                Dim sValue As String = FieldValue(sTag, found)
                rtb.Select(iPos, sTag.Length)
                ' The value keeps the tag's format (Mono gives it that of the text before).
                Dim fnt As Font = rtb.SelectionFont, clr As Color = rtb.SelectionColor
                rtb.SelectedText = sValue
                rtb.Select(iPos, sValue.Length)
                rtb.SelectionFont = fnt
                rtb.SelectionColor = clr
                iPos = rtb.Find(sTag, iPos + sValue.Length, RichTextBoxFinds.MatchCase)
            Loop
        Next
        rtb.ReadOnly = True
    End Sub

    ''' <summary>A plain PictureBox showing the layer as drawn.</summary>
    Private Function ToPicture(ByVal copy As Control) As PictureBox
        Dim pic As New PictureBox
        pic.Name = copy.Name
        pic.Location = copy.Location
        pic.Size = copy.Size
        If TypeOf copy Is essiImage Then
            pic.Image = CType(copy, essiImage).RotatedImage()
            pic.SizeMode = PictureBoxSizeMode.StretchImage
            pic.BorderStyle = CType(copy, PictureBox).BorderStyle
        ElseIf TypeOf copy Is PictureBox Then
            pic.Image = CType(copy, PictureBox).Image
            pic.SizeMode = CType(copy, PictureBox).SizeMode
            pic.BorderStyle = CType(copy, PictureBox).BorderStyle
        Else
            Dim bmp As New Bitmap(Math.Max(copy.Width, 1), Math.Max(copy.Height, 1))
            ' Drawn at the origin: Mono clips DrawToBitmap to the control's bounds on its parent.
            copy.Location = Point.Empty
            copy.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
            pic.Image = bmp
            pic.SizeMode = PictureBoxSizeMode.StretchImage
            pic.BackColor = Color.Transparent
        End If
        AddHandler pic.Click, AddressOf Picture_Click
        Return pic
    End Function

    ''' <summary>
    ''' A click on the camera or signature picture takes a new one for the record, named after the
    ''' record's value of the element's naming link.
    ''' </summary>
    Private Sub Picture_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim sName As String = CType(sender, Control).Name
        Dim sType As String = Strings.Left(sName, 4)
        If sType <> "Came" And sType <> "Sign" Then Exit Sub
        Dim found As Boolean
        Dim elem As Object = m_Face.Controls(sName)
        Dim sLink As String = FieldValue(elem.uProperties.NamingLink, found)
        If sType = "Came" Then
            gCamLinkName = sLink
            frmMain.LoadPicForm()
        Else
            gSigLinkName = sLink
            frmMain.LoadSigForm()
        End If
    End Sub

    ''' <summary>Applies each rule of the element whose test holds for the record.</summary>
    Private Sub ApplyConditions(ByVal elementPath As String, ByVal copy As Object)
        Dim rgx As New System.Text.RegularExpressions.Regex("^IF (\[[^\]]*\]) (=|≠|<|>) \[(.*)\] Change \((\w+)->(.*)\)$", System.Text.RegularExpressions.RegexOptions.Singleline)
        For Each sRule As String In GetConditions(elementPath).Split("|"c)
            Dim m As System.Text.RegularExpressions.Match = rgx.Match(sRule)
            If Not m.Success Then Continue For
            Dim found As Boolean
            Dim sValue As String = FieldValue(m.Groups(1).Value, found)
            If found AndAlso RuleHolds(sValue, m.Groups(2).Value, m.Groups(3).Value) Then
                SetProperty(copy, m.Groups(4).Value, m.Groups(5).Value)
            End If
        Next
    End Sub

    ''' <summary>Numbers compare as numbers when both sides are numeric, else as text.</summary>
    Private Function RuleHolds(ByVal sValue As String, ByVal sOp As String, ByVal sTest As String) As Boolean
        Dim iCmp As Integer
        If IsNumeric(sValue) And IsNumeric(sTest) Then
            iCmp = CDbl(sValue).CompareTo(CDbl(sTest))
        Else
            iCmp = StrComp(sValue, sTest, CompareMethod.Text)
        End If
        Select Case sOp
            Case "="
                Return iCmp = 0
            Case "≠"
                Return iCmp <> 0
            Case "<"
                Return iCmp < 0
            Case Else
                Return iCmp > 0
        End Select
    End Function

    ''' <summary>Sets a property of the copy from the value as frmCondition wrote it.</summary>
    Private Sub SetProperty(ByVal copy As Object, ByVal sProp As String, ByVal sValue As String)
        Try
            Dim prop As Reflection.PropertyInfo = copy.uProperties.GetType.GetProperty(sProp)
            If prop Is Nothing Then Exit Sub
            Dim objValue As Object
            If prop.PropertyType Is GetType(Color) Then
                objValue = Color.FromArgb(CInt(sValue))
            ElseIf prop.PropertyType Is GetType(Font) Then
                objValue = FontFromString(sValue)
            ElseIf sProp = "ImageFile" Then
                ' The rule names a picture in the layout's _images folder.
                Dim img As Image = Nothing
                If sValue <> "(none)" Then img = LoadPicture(ImagesFolder() & sValue)
                copy.Image = img
                Exit Sub
            Else
                objValue = ComponentModel.TypeDescriptor.GetConverter(prop.PropertyType).ConvertFromInvariantString(sValue)
            End If
            prop.SetValue(copy.uProperties, objValue, Nothing)
        Catch ex As Exception
            ErrorLog("SetProperty !" & ex.Message)
        End Try
    End Sub

End Class
