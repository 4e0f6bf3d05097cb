' Prints one ID card through a PrintDocument. printSingleCard picks the printer, from the saved
' setting or a dialog, and starts the job; PrintPage then draws the current face's layout form,
' its background and then every control, recursing into containers. The module fields carry state
' between these events: m_strFace starts at "Front", and when a back side is wanted the handler
' asks for another page and switches to "Back", which QueryPageSettings reads before that page. On
' the last page the magnetic stripe tracks are drawn as tiny text, so a run must begin in
' printSingleCard, which resets these fields.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Text
Imports System.Drawing.Text

Module modPrint
    ''' <summary>
    ''' WithEvents lets the Handles clauses bind; assigning a new PrintDocument moves those handlers
    ''' onto the new instance for each print run.
    ''' </summary>
    Friend WithEvents PrintDoc1 As PrintDocument
    Private bFaceOnly As Boolean = True
    Private bDuplexed As Boolean = False
    ''' <summary>
    ''' Face drawn by the next PrintPage call, "Front" or "Back"; QueryPageSettings also reads it to
    ''' choose that page's orientation.
    ''' </summary>
    Private m_strFace As String
    ''' <summary>
    ''' Set by PrinterInstalled; an empty string means no printer was found or chosen, and printing
    ''' is abandoned.
    ''' </summary>
    Private m_TargetPrinter As String
    Private m_MagCode As MagneticValues

    ''' <summary>
    ''' Print() is synchronous: QueryPageSettings and PrintPage fire for every page before it
    ''' returns, so logging happens only after the whole card printed without an exception.
    ''' </summary>
    Public Sub printSingleCard()
        Call PrinterInstalled()

        If m_TargetPrinter = "" Then
            MsgBox("No ID printer selected. Print Canceled")
            Exit Sub
        End If

        ' A back face is printed only when the layout properties say the card has one.
        bFaceOnly = Not frmMain.lProperties.Back

        'set-up PrintDocument object parameters
        PrintDoc1 = New PrintDocument
        PrintDoc1.DocumentName = "PrintCard"
        PrintDoc1.PrinterSettings.PrinterName = m_TargetPrinter

        ' IsValid is false when the name matches no usable printer, so the job is refused before
        ' any event fires.
        If Not PrintDoc1.PrinterSettings.IsValid Then
            MsgBox("Printer " & m_TargetPrinter & " is not valid. Print Canceled")
            Exit Sub
        End If

        Try
            ' Both fields must be set before Print(), because the page handlers read them from the
            ' first page on.
            bDuplexed = Not bFaceOnly
            m_strFace = "Front"

            'prints the report
            PrintDoc1.Print()

            If gbLog Then IssueLog()

        Catch ex As Exception
            MsgBox("Printer Error. Print Canceled")
        End Try

    End Sub

    Private Sub PrintDoc1_PrintPage(ByVal sender As Object, _
                                    ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
                                Handles PrintDoc1.PrintPage
        Dim frmLayout As Form
        ' The face flag selects which rendered layout form supplies the background and controls
        ' for this page.
        If m_strFace = "Back" Then frmLayout = gRenderBack Else frmLayout = gRenderFront
        ' Mono draws images and text on the page a point a unit, but rectangles and the clip of a
        ' text's layout rectangle 1/100 inch a unit; in points they all agree, and the scale of 0.72
        ' makes a unit 1/100 inch again. The transform is set, not multiplied, as Mono keeps it
        ' from one page to the next.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            e.Graphics.PageUnit = GraphicsUnit.Point
            e.Graphics.Transform = New Drawing2D.Matrix(0.72F, 0, 0, 0.72F, 0, 0)
        End If

        ' The whole image, in pixels, is stretched over the form's size in page units; a 1000×640
        ' pixel image on a 340×216 form is scaled down to fill that area.
        If Not frmLayout.BackgroundImage Is Nothing Then
            Dim rectDst As New RectangleF(0, 0, _
                frmLayout.Width, frmLayout.Height)
            Dim rectSrc As New RectangleF(0, 0, _
                frmLayout.BackgroundImage.Width, _
                frmLayout.BackgroundImage.Height)

            ' Draw the image to the page.
            e.Graphics.DrawImage(frmLayout.BackgroundImage, rectDst, _
                rectSrc, GraphicsUnit.Pixel)
        End If

        ' Index 0 of a WinForms control collection is the topmost control, so walking from the
        ' last index paints back to front and front controls overwrite the ones behind them.
        For intIdx As Integer = frmLayout.Controls.Count - 1 To 0 Step -1
            DrawControl(frmLayout.Controls(intIdx), e.Graphics, 0, 0, e)
        Next

        ' After the front page of a two-sided card, HasMorePages asks for one more page and the
        ' flag switch makes both QueryPageSettings and the next PrintPage work on the back.
        If bDuplexed And m_strFace = "Front" Then
            e.HasMorePages = True
            m_strFace = "Back"

        Else
            Try
                ' A 1-point font keeps the stripe text nearly invisible on the printed face.
                Dim myFont As New Font("Times New Roman", 1)

                Dim m_Val As String = ""
                Dim strTmp() As String

                ' A track is drawn only when splitting on line feed gives a non-empty second
                ' segment: "A" + vbLf + "B" splits into two parts, "B" is non-empty, so it prints;
                ' a track with no line feed is skipped.
                strTmp = gMagneticStripe.Track1.Split(vbLf)
                If strTmp.Length > 1 AndAlso strTmp(1).Length > 0 Then

                    ' Track 1 is sent with the flag that only upper-cases it; tracks 2 and 3 keep
                    ' just the digits of their second segment.
                    m_Val = CleanMagValue(gMagneticStripe.Track1, True)
                    e.Graphics.DrawString(m_Val, myFont, Brushes.Black, 5, 20)
                End If

                strTmp = gMagneticStripe.Track2.Split(vbLf)
                If strTmp.Length > 1 AndAlso strTmp(1).Length > 0 Then

                    m_Val = CleanMagValue(gMagneticStripe.Track2)
                    e.Graphics.DrawString(m_Val, myFont, Brushes.Black, 5, 20)
                End If

                strTmp = gMagneticStripe.Track3.Split(vbLf)
                If strTmp.Length > 1 AndAlso strTmp(1).Length > 0 Then

                    m_Val = CleanMagValue(gMagneticStripe.Track3)
                    e.Graphics.DrawString(m_Val, myFont, Brushes.Black, 5, 20)
                End If
                ' Any exception in this block is swallowed, and HasMorePages keeps its default of
                ' False, so the job still ends after this page.
                myFont.Dispose()

                e.HasMorePages = False

            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Fires before each page, after PrintPage has already switched the flag, so the back page
    ''' takes its orientation from the back form's properties.
    ''' </summary>
    Private Sub PrintDoc1_QueryPageSettings(ByVal sender As Object, _
                                            ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) _
                                        Handles PrintDoc1.QueryPageSettings
        If m_strFace = "Back" Then
            If gFormBack.uProperties.FaceOrientation = Orientation.Landscape Then
                e.PageSettings.Landscape = True
            Else
                e.PageSettings.Landscape = False
            End If
        Else
            If gFormFront.uProperties.FaceOrientation = Orientation.Landscape Then
                e.PageSettings.Landscape = True
            Else
                e.PageSettings.Landscape = False
            End If
        End If
    End Sub

    Private Sub PrintDoc1_EndPrint(ByVal sender As Object, _
                                    ByVal e As System.Drawing.Printing.PrintEventArgs) _
                                Handles PrintDoc1.EndPrint

    End Sub

    ''' <summary>
    ''' Draws one control offset by its parents' accumulated position, then recurses into its
    ''' children. An invisible control returns early, hiding its children too. Only three type names
    ''' draw anything; any other control draws nothing itself but its children are still visited.
    ''' </summary>
    Private Sub DrawControl(ByVal ctl As Control, ByVal gr As Graphics, ByVal x_off As Integer, ByVal y_off As Integer, ByVal e As PrintPageEventArgs)
        Dim ctl_left As Integer
        Dim ctl_top As Integer
        Dim ctl_width As Integer
        Dim ctl_height As Integer

        ' Skip invisible controls.
        If Not ctl.Visible Then Exit Sub

        ' Print the control.
        ctl_left = x_off + ctl.Left
        ctl_top = y_off + ctl.Top
        ctl_width = ctl.Width
        ctl_height = ctl.Height
        Dim ctlType As String
        ' TypeName gives the runtime class name alone, so a subclass of PictureBox does not match
        ' "PictureBox".
        ctlType = TypeName(ctl)
        If ctlType = "essiText" Then
            ' A scratch Label copies the text control's appearance; only its properties are read,
            ' and it is never placed on a form.
            Dim lblWork As New Label
            Dim ctlText As essiText

            ctlText = ctl
            lblWork.BackColor = ctlText.BackColor
            lblWork.BorderStyle = ctlText.BorderStyle
            lblWork.TextAlign = ctlText.TextAlign
            lblWork.ForeColor = ctlText.ForeColor
            lblWork.Font = ctlText.Font
            lblWork.Text = ctlText.Text
            lblWork.Location = ctlText.Location

            Dim bBackGround As New SolidBrush(lblWork.BackColor)

            ' A white background is not filled, so the card background shows through such a
            ' control.
            If lblWork.BackColor <> Color.White Then gr.FillRectangle(bBackGround, ctl_left, ctl_top, ctl_width, ctl_height)

            If lblWork.BorderStyle <> System.Windows.Forms.BorderStyle.None Then gr.DrawRectangle(Pens.Black, ctl_left, ctl_top, ctl_width, ctl_height)

            Dim rectF1 As RectangleF

            rectF1 = New RectangleF(ctl_left, ctl_top, ctl_width, ctl_height)
            Dim bForeGround As New SolidBrush(lblWork.ForeColor)
            Dim format1 As StringFormat = New StringFormat

            ' Any alignment other than Left is drawn centred.
            If ctlText.uProperties.TextAlign = essiText.idTextAlignment.Left Then
                format1.Alignment = StringAlignment.Near
            Else  'idCenter
                format1.Alignment = StringAlignment.Center
            End If

            format1.LineAlignment = StringAlignment.Center

            ' Unrotated text goes straight into the control's rectangle, vertically centred.
            ' Rotated text is rendered into a bitmap of the control's size and passed through
            ' DrawPictureBox in StretchImage mode, which maps that bitmap one to one onto the same
            ' rectangle.
            If ctlText.uProperties.Angle = 0 Then
                gr.DrawString(lblWork.Text, lblWork.Font, bForeGround, rectF1, format1)
            Else
                Dim picTmp As New PictureBox
                picTmp.Size = ctlText.Size
                picTmp.SizeMode = PictureBoxSizeMode.StretchImage
                picTmp.Location = ctlText.Location
                Dim bmpTmp As New Bitmap(picTmp.Width, picTmp.Height)
                Call DrawAngleText(bmpTmp, ctlText)
                picTmp.Image = bmpTmp
                DrawPictureBox(picTmp, gr, ctl_left, ctl_top, ctl_width, ctl_height)
                picTmp.Dispose()
                bmpTmp.Dispose()
            End If

            bForeGround.Dispose()
            bBackGround.Dispose()
        ElseIf ctlType = "PictureBox" Then
            ' The border is drawn before the image, so the image paints over the inner part of the
            ' outline.
            Dim picTmp As PictureBox = ctl

            If picTmp.BorderStyle <> Windows.Forms.BorderStyle.None Then gr.DrawRectangle(Pens.Black, ctl_left, ctl_top, ctl_width, ctl_height)

            DrawPictureBox(ctl, gr, ctl_left, ctl_top, ctl_width, ctl_height)
        ElseIf ctlType = "essiRTB" Then
            Dim rtbControl As essiRTB

            rtbControl = ctl
            ' Rich text drawing is handed to the control's own Print method for the full range 0
            ' to TextLength, with this page's event args.
            rtbControl.Print(0, rtbControl.TextLength, e)
        End If

        ' If this is a container (not control array), perform the operation
        ' for contained controls.
        If ctl.Controls.Count > 0 Then
            ' Offsets accumulate so nested children land at page positions: a panel at (10,20)
            ' holding a control at (5,5) draws it at (15,25).
            x_off = x_off + ctl.Left
            y_off = y_off + ctl.Top

            For intIdx As Integer = ctl.Controls.Count - 1 To 0 Step -1
                DrawControl(ctl.Controls(intIdx), gr, x_off, y_off, e)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Draws the control's text rotated by its angle into the bitmap. It translates first and then
    ''' rotates, so the translation decides where the rotated text's origin, its top-left corner,
    ''' lands inside the bitmap.
    ''' </summary>
    Private Sub DrawAngleText(ByVal ctl As Bitmap, ByVal angleTextBox As essiText)
        ' Get the graphics context.
        Dim gr As Graphics = Graphics.FromImage(ctl)

        Dim Angle As Integer
        Angle = angleTextBox.uProperties.Angle

        ' Measure the text so we can rotate its center to the origin.
        Dim wid As Double = gr.MeasureString(angleTextBox.Text, angleTextBox.Font).Width
        ' Width and height come from the same measurement of the same text and font, so they
        ' describe one unrotated text box.
        Dim hgt As Double = gr.MeasureString(angleTextBox.Text, angleTextBox.Font).Height

        ' Calculate the angle in radians.
        Dim theta As Double = (Angle Mod 360) / 180.0 * Math.PI

        ' Rotate around the center.
        Dim txtBrush As SolidBrush = New SolidBrush(angleTextBox.ForeColor)

        ' Left-aligned text picks one of four quadrant branches, each covering a positive range
        ' and its negative equivalent, such as 45 and -315 (And binds tighter than Or). For 30°
        ' with hgt 20, rotation pushes the text's bottom-left corner left by 20·sin 30° = 10, so
        ' translating x by 10 brings it back to the edge. The final Else takes every remaining
        ' angle; for 300° it moves y to Height − 20·cos 300° = Height − 10.
        If angleTextBox.TextAlign = ContentAlignment.MiddleLeft Then
            If Angle >= 0 And Angle < 90 Or Angle >= -360 And Angle < -270 Then
                gr.TranslateTransform(CInt(Math.Sin(theta) * hgt), 0)
            ElseIf Angle >= 90 And Angle < 180 Or Angle >= -270 And Angle < -180 Then
                gr.TranslateTransform(
                    angleTextBox.ClientRectangle.Width,
                    CInt(hgt - (Math.Sin(theta) * hgt)))
            ElseIf Angle >= 180 And Angle < 270 Or Angle >= -180 And Angle < -90 Then
                gr.TranslateTransform(
                    angleTextBox.ClientRectangle.Width + CInt(Math.Sin(theta) * hgt),
                    angleTextBox.ClientRectangle.Height)
            Else
                gr.TranslateTransform(0, angleTextBox.ClientRectangle.Height - CInt(Math.Cos(theta) * hgt))
            End If
        Else
            ' Centred text is translated so the centre of the rotated text box falls on the
            ' bitmap's centre. For 90° on a 50×200 box with text 100×20, the translation is
            ' (35,50); the rotated centre (−10,50) then lands at (25,100).
            gr.TranslateTransform(
                CInt((angleTextBox.ClientRectangle.Width + (hgt * Math.Sin(theta)) - (wid * Math.Cos(theta))) / 2),
                CInt((angleTextBox.ClientRectangle.Height - (hgt * Math.Cos(theta)) - (wid * Math.Sin(theta))) / 2))
        End If

        ' Rotate.
        gr.RotateTransform(Angle)

        ' Draw the text with a transparent background.
        gr.TextRenderingHint = TextRenderingHint.AntiAlias
        gr.DrawString(angleTextBox.Text, angleTextBox.Font, txtBrush, 0, 0)

        gr.ResetTransform()
        txtBrush.Dispose()
        gr.Dispose()
    End Sub

    ''' <summary>
    ''' Maps the picture's image into the rectangle l, t, w, h the way its SizeMode displays it;
    ''' source rectangles are in image pixels.
    ''' </summary>
    Private Sub DrawPictureBox(ByVal ctl As Control, _
                                   ByVal gr As Graphics, _
                                   ByVal l As Integer, ByVal t As Integer, _
                                   ByVal w As Integer, ByVal h As Integer)
        Dim pic As PictureBox = ctl
        Dim pic_rect_src As RectangleF
        Dim pic_rect_dest As RectangleF

        ' Skip if there is no picture.
        If pic.Image Is Nothing Then Exit Sub

        ' Get the rectangles.
        Select Case pic.SizeMode
            ' AutoSize is treated like StretchImage: the whole image is stretched to the box.
            Case PictureBoxSizeMode.AutoSize, PictureBoxSizeMode.StretchImage
                ' Grab the entire image and stretch it into the destination rectangle.
                pic_rect_dest = New RectangleF(l, t, w, h)
                pic_rect_src = New RectangleF(0, 0, _
                    pic.Image.Width, pic.Image.Height)

            Case PictureBoxSizeMode.CenterImage
                ' Grab part of the image. Leave it where it is.
                pic_rect_src = New RectangleF
                pic_rect_dest = New RectangleF

                ' Integer halves of the size difference: a 141-pixel-wide image in a 100-wide box
                ' gives −20, so the source starts 20 pixels in and 100 pixels are copied; a
                ' 60-wide image gives 20 and is drawn unscaled 20 pixels from the left.
                Dim pic_left As Integer = (w - pic.Image.Width) \ 2
                Dim pic_top As Integer = (h - pic.Image.Height) \ 2

                If pic_left < 0 Then
                    pic_rect_dest.X = l
                    pic_rect_dest.Width = w
                    pic_rect_src.X = -pic_left
                    pic_rect_src.Width = w
                Else
                    pic_rect_dest.X = l + pic_left
                    pic_rect_dest.Width = pic.Image.Width
                    pic_rect_src.X = 0
                    pic_rect_src.Width = pic.Image.Width
                End If

                If pic_top < 0 Then
                    pic_rect_dest.Y = t
                    pic_rect_dest.Height = h
                    pic_rect_src.Y = -pic_top
                    pic_rect_src.Height = h
                Else
                    pic_rect_dest.Y = t + pic_top
                    pic_rect_dest.Height = pic.Image.Height
                    pic_rect_src.Y = 0
                    pic_rect_src.Height = pic.Image.Height
                End If

            Case PictureBoxSizeMode.Normal
                ' Grab part of the image. Stretch it into the destination rectangle.
                pic_rect_dest = New RectangleF(l, t, w, h)
                ' The top-left w×h pixels of the image are copied at one to one scale, as the
                ' Normal mode shows them.
                pic_rect_src = New RectangleF(0, 0, w, h)

            Case PictureBoxSizeMode.Zoom
                ' The whole image, scaled to fit the box and centred, as the picture box shows it.
                Dim zoom As Single = Math.Min(w / pic.Image.Width, h / pic.Image.Height)
                pic_rect_src = New RectangleF(0, 0, pic.Image.Width, pic.Image.Height)
                ' A 400×400 image in a 200×100 box gives zoom = min(0.5, 0.25) = 0.25, so a
                ' 100×100 image is drawn 50 units in from the left and flush with the top.
                pic_rect_dest = New RectangleF(l + (w - pic.Image.Width * zoom) / 2, t + (h - pic.Image.Height * zoom) / 2, pic.Image.Width * zoom, pic.Image.Height * zoom)
        End Select

        ' Draw the image to the page.
        gr.DrawImage(pic.Image, pic_rect_dest, pic_rect_src, GraphicsUnit.Pixel)
    End Sub

    ''' <summary>
    ''' Loads the equipment list from "Printer.lst" beside the executable, then wraps each non-empty
    ''' track in prefix and suffix pieces taken from a backtick-split value. The "Custom" item
    ''' supplies the pieces unless a row's Key occurs within the saved printer name. Returns "None"
    ''' when every track is empty, otherwise "Normal".
    ''' </summary>
    Private Function MagValues() As String
        MagValues = "None"
        Dim XML As New clsXML
        Dim strTmp() As String
        Dim dt As DataTable
        Dim key As String

        XML.XMLPath = Path.Combine(Application.StartupPath, "Printer.lst")
        XML.LoadXML("Equipment", True)

        strTmp = XML.Item("Custom").Split("`")

        dt = XML.GetDataTable

        'Datacard Formats = [Key]None[`]5[`][`]7[`]5[`]
        'Fargo Formats = [Key]Fargo[`]Track1[`]Top Of Magnetic Stripe[`]10[~]1[`]Track2[`]Top Of Magnetic Stripe[`]10[~]1[`]Track3[`]Top Of Magnetic Stripe[`]10[~]1

        key = ""
        For intIdx As Integer = 0 To dt.Rows.Count - 1
            key = dt.Rows(intIdx).Item("Key")

            ' Matching is by substring, and the first matching row in table order wins; one
            ' particular key returns at once without filling any track.
            If frmMain.lProperties.IDPrinter.Contains(key) Then
                If key = "Datacard" Then
                    Return "Datacard"
                Else
                    strTmp = dt.Rows(intIdx).Item("Value").Split("`")
                    Exit For
                End If

            End If
        Next

        If gMagneticStripe.Track1.Length > 0 Then
            ' Pieces 0 and 2 wrap track 1, 3 and 5 wrap track 2, and 6 and 8 wrap track 3, so a
            ' value with a non-empty track 3 needs at least nine pieces.
            m_MagCode.Track1 = strTmp(0) & UCase(gMagneticStripe.Track1) & strTmp(2)
            MagValues = "Normal"
        End If
        If gMagneticStripe.Track2.Length > 0 Then
            m_MagCode.Track2 = strTmp(3) & gMagneticStripe.Track2 & strTmp(5)
            MagValues = "Normal"
        End If
        If gMagneticStripe.Track3.Length > 0 Then
            m_MagCode.Track3 = strTmp(6) & gMagneticStripe.Track3 & strTmp(8)
            MagValues = "Normal"
        End If

    End Function

    ''' <summary>
    ''' Looks for an installed printer whose name equals the saved ID printer exactly; if there is
    ''' none, it asks the user. Cancelling the dialog, or any exception, leaves the name empty or as
    ''' last set, and printSingleCard then cancels.
    ''' </summary>
    Private Sub PrinterInstalled()
        Dim n As String
        Dim dlgPrint As PrintDialog

        Try

            m_TargetPrinter = ""

            If frmMain.lProperties.IDPrinter <> "" Then
                For Each n In PrinterSettings.InstalledPrinters
                    If n = frmMain.lProperties.IDPrinter Then
                        m_TargetPrinter = n
                        Exit For
                    End If
                Next
            End If

            If m_TargetPrinter = "" Then
                dlgPrint = New PrintDialog

                ' New PrinterSettings start on the system default printer, so the dialog opens on
                ' that printer.
                dlgPrint.PrinterSettings = New PrinterSettings

                If dlgPrint.ShowDialog = Windows.Forms.DialogResult.OK Then
                    m_TargetPrinter = dlgPrint.PrinterSettings.PrinterName
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the value with every line feed removed. Track 1 is only upper-cased; other tracks
    ''' keep just the digits of their second line-feed segment, which the caller has already checked
    ''' exists. For "s" + vbLf + "12-34", the segment "12-34" becomes "1234" and the result is
    ''' "s1234".
    ''' </summary>
    Private Function CleanMagValue(ByVal sValue As String, Optional ByVal bTrack1 As Boolean = False)
        Dim sTmp As String = ""

        If bTrack1 Then
            sTmp = UCase(sValue)
        Else
            Dim find() As String
            Dim rgx As System.Text.RegularExpressions.Regex
            Dim rePlace As String

            find = sValue.Split(vbLf)

            rgx = New System.Text.RegularExpressions.Regex("[^0-9]")
            rePlace = rgx.Replace(find(1), String.Empty)

            ' String.Replace swaps every occurrence of the segment's text in the value, not only
            ' the second segment.
            sTmp = sValue.Replace(find(1), rePlace)

        End If

        Return sTmp.Replace(vbLf, "")
    End Function

End Module
