Option Explicit On

Imports System.Drawing.Drawing2D
''' <summary>
''' One card face. Its Text decides the role: "Front" is placed at the top left, and any other face
''' is positioned relative to gFormFront.
''' </summary>
Public Class frmLayout
    Inherits System.Windows.Forms.Form

    Public WithEvents uProperties As New clsFaceProperties
    Public cCMS As New clsControlMoveSize

    ''' <summary>
    ''' Grid bitmap owned by this form. PaintGrid disposes and rebuilds it on every orientation
    ''' change.
    ''' </summary>
    Private bmpBGND As Bitmap
    Private m_essiRTB As essiRTB
    Private m_essiText As essiText
    Private m_essiImage As essiImage


    Private Sub frmLayout_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        ' Panels and unnamed controls get no click handler. VB And does not short-circuit, so both
        ' tests always run.
        If Not e.Control.Name.StartsWith("pnl") And e.Control.Name <> "" Then
            'add a click event to the new object on the surface
            AddHandler e.Control.Click, AddressOf Object_Selected
            If e.Control.Name.StartsWith("RichText") Then
                'assign a different context menu strip based on the control selected
                CType(e.Control, essiRTB).ContextMenuStrip = Me.cmsTextEdit
            ElseIf e.Control.Name.StartsWith("Text") Then
                e.Control.ContextMenuStrip = Me.cmsTextEdit
            Else
                If e.Control.Name.StartsWith("Image") Then
                    e.Control.ContextMenuStrip = Me.cmsImageLoad
                End If
            End If
            ' pnlFace is docked to fill the form, so it must stay at the bottom or it would cover
            ' every layer added.
            pnlFace.SendToBack()
        End If
    End Sub

    Private Sub frmLayout_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.BackColor = frmMain.BackColor
        SetOrientation()
    End Sub

    Private Sub frmLayout_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        ' remove forces update of selection arrays but also hides
        ' selecton arrows when form loses focus
        If cCMS.IsVisible Then
            cCMS.Remove(True)
        End If
    End Sub
    Private Sub pnlFace_Click(sender As Object, e As EventArgs) Handles pnlFace.Click
        FaceSelected()
    End Sub
    Public Sub FaceSelected()
        If cCMS.IsVisible Then
            cCMS.Remove(True)
        End If
        ' give the PropertyGrid focus of the form
        frmMain.tmrRefresh.Enabled = False
        frmMain.PropertyGrid1.SelectedObject = uProperties

        SelectNode(Me.Tag)

    End Sub
    Private Sub uProperties_ValueChanged(ByVal PropChange As String) Handles uProperties.ValueChanged
        Select Case PropChange
            Case "FaceImage"
                ' The image replaced is disposed, freeing its file, unless an issue-mode face still shows it.
                Dim imgOld As Image = Me.BackgroundImage
                If Len(uProperties.ImagePath) > 0 Then
                    ' Image.FromFile holds the file open while the image lives and throws if the
                    ' path is missing or not an image.
                    Me.BackgroundImage = Image.FromFile(uProperties.ImagePath)
                Else
                    If Me.BackgroundImage IsNot Nothing Then Me.BackgroundImage = Nothing
                End If
                If imgOld IsNot Nothing And gRenderFront Is Nothing Then imgOld.Dispose()
            Case "Orientation"
                SetOrientation()
        End Select
    End Sub
    Public Sub SetOrientation()
        If Me.Text = "Front" Then
            Me.Location = New Point(5, 5)
        Else
            ' The back sits beside the front only when both faces are portrait; otherwise it goes
            ' below the front.
            If gFormFront.uProperties.FaceOrientation = Orientation.Portrait And uProperties.FaceOrientation = Orientation.Portrait Then
                Me.Location = New Point(gFormFront.Width + 8, 5)
            Else
                Me.Location = New Point(5, gFormFront.Height + 10)
            End If
        End If

        If uProperties.FaceOrientation = Orientation.Portrait Then
            Me.Width = 213
            Me.Height = 337
        Else
            Me.Width = 337
            Me.Height = 213
        End If
        ' Sizes are set first because the back reads gFormFront.Width and Height. The back does
        ' not recurse, since its Text is not "Front".
        If Me.Text = "Front" And gFormBack IsNot Nothing Then gFormBack.SetOrientation()
        ' The grid bitmap is sized from Width and Height, so it must be redrawn after every
        ' resize.
        PaintGrid()

    End Sub
    Public Sub ReFocus(strName As String)
        ' select the new control for refocus
        ' and the right click menu
        For Each ctrl As Control In Me.Controls
            If ctrl.Name = strName Then
                ' Both handlers run, so the PropertyGrid and the move-size handles follow the same
                ' control. Only the first name match is used.
                Object_Selected(ctrl, EventArgs.Empty)
                cCMS.SelectControl(ctrl, EventArgs.Empty)
                Exit For
            End If
        Next

    End Sub

    Public Sub DeleteLayer(strName As String)
        For Each ctrl As Control In Me.Controls
            If ctrl.Name = strName Then
                ' Exit For right after Remove stops the loop from iterating a collection it has
                ' just changed.
                Me.Controls.Remove(ctrl)
                If cCMS.IsVisible Then
                    cCMS.Remove(True)
                End If
                ctrl.Dispose()
                Exit For
            End If
        Next
        ' These globals are cleared whenever the name contains the text, even if no control
        ' matched.
        If strName.Contains("Cam") Then gCam = ""
        If strName.Contains("Sig") Then gSig = ""
    End Sub
    Public Sub Bring2Front(strName As String)
        For Each ctrl As Control In Me.Controls
            If ctrl.Name = strName Then
                ctrl.BringToFront()
                Exit For
            End If
        Next
    End Sub
    Public Sub Send2Back(strName As String)
        For Each ctrl As Control In Me.Controls
            If ctrl.Name = strName Then
                ctrl.SendToBack()
                ' The layer goes behind the other layers but must stay above the grid panel.
                pnlFace.SendToBack()
                Exit For
            End If
        Next
    End Sub
    Public Sub RotateLayer(strName As String, strDir As String)
        Dim iCtrl As Control
        Dim essiText1 As essiText
        Dim essiBC1 As essiBarcode
        Dim intBC As Integer
        Dim essiImage1 As essiImage
        Dim essiCam1 As essiCam
        Dim essiSig1 As essiSig

        For Each iCtrl In Me.Controls
            If iCtrl.Name = strName Then
                ' Dispatch is on the first four characters of the name. A name shorter than four
                ' characters throws, and unknown prefixes change nothing.
                Select Case strName.Substring(0, 4)
                    Case "Text"
                        essiText1 = New essiText
                        essiText1 = CType(iCtrl, essiText)
                        If strDir = "Left" Then
                            ' VB Mod keeps the sign of the dividend, so the angle stays within
                            ' -345..345. For example, 0 turned left gives -15, and 350 turned
                            ' right gives 5.
                            essiText1.uProperties.Angle = (essiText1.uProperties.Angle - 15) Mod 360 ' decrease angle value by 15 degrees
                        Else
                            essiText1.uProperties.Angle = (essiText1.uProperties.Angle + 15) Mod 360 ' increase angle value by 15 degrees
                        End If
                        iCtrl = essiText1
                    Case "Barc"
                        essiBC1 = New essiBarcode
                        essiBC1 = CType(iCtrl, essiBarcode)
                        If strDir = "Left" Then
                            ' Adding 4 keeps the value non-negative over the four rotation steps.
                            ' For example, 0 turned left gives (4+0-1) Mod 4 = 3.
                            intBC = (4 + CInt(essiBC1.uProperties.Angle) - 1) Mod 4 ' decrease angle value by 90 degrees
                        Else
                            intBC = (4 + CInt(essiBC1.uProperties.Angle) + 1) Mod 4 ' increase angle value by 90 degrees
                        End If
                        ' need to cast integer here as an enum applied by uProperties
                        essiBC1.uProperties.Angle = CType(intBC, essiBarcode.BarcodeRotation)
                        iCtrl = essiBC1
                    Case "Imag"
                        essiImage1 = New essiImage
                        essiImage1 = CType(iCtrl, essiImage)
                        If strDir = "Left" Then
                            essiImage1.uProperties.Angle = CType((4 + CInt(essiImage1.uProperties.Angle) - 1) Mod 4, essiImage.ImgRotation) ' decrease angle value by 90 degrees
                        Else
                            essiImage1.uProperties.Angle = CType((4 + CInt(essiImage1.uProperties.Angle) + 1) Mod 4, essiImage.ImgRotation) ' increase angle value by 90 degrees
                        End If

                        iCtrl = essiImage1
                    Case "Came"
                        essiCam1 = New essiCam
                        essiCam1 = CType(iCtrl, essiCam)
                        If strDir = "Left" Then
                            ' Eight steps wrap here: 0 turned left gives 7, and 7 turned right
                            ' gives 0.
                            essiCam1.uProperties.Angle = CType((8 + CInt(essiCam1.uProperties.Angle) - 1) Mod 8, essiCam.ImgRotation) ' step back to the previous rotation value
                        Else
                            essiCam1.uProperties.Angle = CType((8 + CInt(essiCam1.uProperties.Angle) + 1) Mod 8, essiCam.ImgRotation) ' step on to the next rotation value
                        End If
                        iCtrl = essiCam1
                    Case "Sign"
                        essiSig1 = New essiSig
                        essiSig1 = CType(iCtrl, essiSig)
                        If strDir = "Left" Then
                            essiSig1.uProperties.Angle = CType((8 + CInt(essiSig1.uProperties.Angle) - 1) Mod 8, essiSig.ImgRotation) ' step back to the previous rotation value
                        Else
                            essiSig1.uProperties.Angle = CType((8 + CInt(essiSig1.uProperties.Angle) + 1) Mod 8, essiSig.ImgRotation) ' step on to the next rotation value
                        End If
                        iCtrl = essiSig1
                End Select
                Exit For
            End If
        Next

    End Sub

    Private Sub PaintGrid()
        ' the grid alignment is 12
        If bmpBGND IsNot Nothing Then bmpBGND.Dispose()
        bmpBGND = New Bitmap(Width, Height)
        Dim g As Graphics = Graphics.FromImage(bmpBGND)
        Dim pBLinesDot As New Pen(Color.White, 1)
        Dim i As Integer
        Dim iMaxW As Integer
        Dim iMaxH As Integer

        'First draw the vertical grid lines.
        pBLinesDot.DashStyle = DashStyle.Dot

        ' CInt rounds to the nearest value. For a width of 213, 213/12 = 17.75 gives 18 lines
        ' after the edge, the last at x = 216.
        iMaxW = CInt(Width / 12)
        For i = 0 To iMaxW
            If i = 0 Then
                ' The first line starts 10 pixels down to leave room for the rounded top-left
                ' corner arc, whose radius is 10.
                g.DrawLine(Pens.White, 0, 10, 0, Height)
            ElseIf i = CInt(Width / 12) Then
                ' The last line is shortened by 3 pixels so it stops short of the bottom-right
                ' arc.
                g.DrawLine(pBLinesDot, i * 12, 0, i * 12, Height - 3)
            Else
                g.DrawLine(pBLinesDot, i * 12, 0, i * 12, Height)
            End If
        Next i

        ' Draw horizontal lines for gridlines
        iMaxH = CInt(Height / 12)
        For i = 0 To iMaxH
            If i = 0 Then
                g.DrawLine(Pens.White, 10, 0, Width, 0)
            ElseIf i = CInt(Height / 12) Then
                g.DrawLine(pBLinesDot, 0, i * 12, Width - 3, i * 12)
            Else
                g.DrawLine(pBLinesDot, 0, i * 12, Width, i * 12)
            End If
        Next i

        'draw border around page
        g.DrawArc(Pens.White, 0, 0, 20, 20, 180, 90)
        g.DrawArc(Pens.White, Width - 21, Height - 21, 20, 20, 0, 90)
        ' The bottom and right edges stop about 10 pixels short so they meet the bottom-right arc
        ' instead of crossing it.
        g.DrawLine(Pens.White, 0, Height - 1, Width - 10, Height - 1)
        g.DrawLine(Pens.White, Width - 1, 0, Width - 1, Height - 11)

        pBLinesDot.Dispose()
        g.Dispose()
        Me.pnlFace.BackgroundImage = bmpBGND
    End Sub
    Sub Object_Selected(source As System.Object, e As System.EventArgs)

        Dim essiObject As Object
        frmMain.tmrRefresh.Enabled = False
        ' Late-bound Tag access; the tree node is selected before the type check, even for types
        ' that fall to Case Else.
        SelectNode(source.Tag)
        Select Case source.GetType.Name
            Case "essiBarcode"
                essiObject = New essiBarcode
                essiObject = source
                frmMain.PropertyGrid1.SelectedObject = essiObject.uproperties
            Case "essiCam"
                essiObject = New essiCam
                essiObject = source
                frmMain.PropertyGrid1.SelectedObject = essiObject.uProperties
                frmMain.tmrRefresh.Enabled = True
            Case "essiImage"
                essiObject = New essiImage
                essiObject = source
                frmMain.PropertyGrid1.SelectedObject = essiObject.uProperties
                m_essiImage = CType(source, essiImage)
                ' Only the image, text and RTB cases reset the tracked fields. They leave exactly
                ' one set so the context menu handlers know which layer to edit.
                m_essiText = Nothing
                m_essiRTB = Nothing
            Case "essiShape"
                essiObject = New essiShape
                essiObject = source
                frmMain.PropertyGrid1.SelectedObject = essiObject.uProperties
            Case "essiText"
                essiObject = New essiText
                essiObject = source
                frmMain.PropertyGrid1.SelectedObject = essiObject.uProperties
                m_essiText = CType(essiObject, essiText)
                m_essiRTB = Nothing
                m_essiImage = Nothing
            Case "essiRTB"
                m_essiRTB = CType(source, essiRTB)
                frmMain.PropertyGrid1.SelectedObject = m_essiRTB.uProperties
                m_essiText = Nothing
                m_essiImage = Nothing
            Case "essiSig"
                essiObject = New essiSig
                essiObject = source
                frmMain.PropertyGrid1.SelectedObject = essiObject.uProperties
                frmMain.tmrRefresh.Enabled = True
            Case Else
                Exit Sub
        End Select

    End Sub
    Public Sub GetTextEdit(ctlRTB As essiRTB)
        ' the text edit dialog may have already been loaded by the controls menustrip
        ' therefore check
        If My.Forms.m_frmTextEdit IsNot Nothing Then Exit Sub
        ' update essiRTB based on text in dialog
        Dim frmTE As New frmTextEdit
        ' The dialog edits a copy; the layer changes only when the dialog reports a positive
        ' response. Its handle is made first: Mono's RichTextBox drops fonts and colours set before.
        Dim h As IntPtr = frmTE.RichTextBox1.Handle
        frmTE.RichTextBox1.Rtf = ctlRTB.Rtf

        frmTE.ShowDialog()
        If frmTE.ResponseValue Then
            ctlRTB.Rtf = frmTE.RichTextBox1.Rtf
        End If
        frmTE.Dispose()
    End Sub
    Private Sub tsmiTextEdit_Click(sender As Object, e As EventArgs) Handles tsmiTextEdit.Click
        ' if rtb is not nothing then text edit has already been loaded from it's rtb menu
        ' do not load an additional form here
        If m_essiRTB IsNot Nothing Then
            GetTextEdit(m_essiRTB)
        Else
            ' assume is m_essiText
            Dim strPrompt As String
            Dim response As Object
            Dim strTitle As String
            Dim strDfltVal As String
            If m_essiText IsNot Nothing Then
                strPrompt = "Enter a text for " & m_essiText.Name & vbNewLine & "Cancel button returns an empty response."
                strTitle = "InputBox"
                strDfltVal = m_essiText.Text
                ' InputBox returns an empty string on Cancel, and that empty string is written to
                ' the layer, clearing its text.
                response = InputBox(strPrompt, strTitle, strDfltVal)
                m_essiText.uProperties.Text = response
                frmMain.PropertyGrid1.Refresh()
            End If

        End If
    End Sub

    Private Sub tmsiImageLoad_Click(sender As Object, e As EventArgs) Handles tmsiImageLoad.Click
        If m_essiImage IsNot Nothing Then
            Dim OpenFileDialog As New OpenFileDialog
            ' Initialize the OpenFileDialog to look for image files.
            OpenFileDialog.Filter = "Image Files|*.jpg;*.gif;*.bmp;*.png;*.jpeg|All Files|*.*"
            OpenFileDialog.FilterIndex = 1
            OpenFileDialog.Title = "Open File"

            ' Determine whether the user selected a file from the OpenFileDialog.
            If OpenFileDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                m_essiImage.uProperties.ImageFile = OpenFileDialog.FileName
            End If
        End If
    End Sub
    ''' <summary>
    ''' Saves a picture of the face and its elements, drawn into a bitmap of the form's client
    ''' area (the layout's preview).
    ''' </summary>
    Public Sub GetFormImage(strSavePath As String)
        Dim g As Graphics = Me.CreateGraphics

        '' Create a bitmap whose dimensions are those
        '' of the form's client area
        Dim bitmap1 As New Bitmap(Me.ClientSize.Width, Me.ClientSize.Height, g)
        g.Dispose()
        '' The face and its elements paint themselves into the bitmap (no copy from the screen).
        '' Mono's DrawToBitmap leaves out child controls, so the grid panel and each element are
        '' drawn in their places, the backmost first.
        Me.DrawToBitmap(bitmap1, New Rectangle(0, 0, bitmap1.Width, bitmap1.Height))
        For i As Integer = Me.Controls.Count - 1 To 0 Step -1
            If Me.Controls(i).Visible Then Me.Controls(i).DrawToBitmap(bitmap1, Me.Controls(i).Bounds)
        Next
        '' Save the Bitmap to a file (GDI+ opens the path itself, so "\" is made the system's separator)
        Try
            bitmap1.Save(strSavePath.Replace("\"c, IO.Path.DirectorySeparatorChar))
        Finally
            bitmap1.Dispose()
        End Try
    End Sub

End Class
