' Captures a signature image from one of three sources (a signature tablet, an opened image file
' or a scanned page), stores it in the current layout's images folder and passes its path to the
' front or back renderer. The tablet is set up on load and switched off on close. At accept time,
' picSig.Visible chooses the source. When it is visible, the file or scan whose path is in
' m_OldImage is copied unchanged. When it is hidden, the tablet image is fetched and re-encoded as
' a 16-level grayscale GIF.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic

Public Class frmSig

    '   Variable Declaration
    Dim m_ResultImage As String = ""
    ''' <summary>
    ''' Path of the last opened or scanned image; btnAccept_Click copies it to the result path.
    ''' </summary>
    Dim m_OldImage As String = ""
    ''' <summary>
    ''' Last temp scan path handed out, which getTempFileName uses to pick the next one.
    ''' </summary>
    Dim m_TempImg As String = ""

    Private Sub frmSig_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Setting state 0 releases the tablet; errors are swallowed so a closing form is never
            ' blocked.
            SigPlusNET1.SetTabletState(0)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmSig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Built by plain concatenation, so the workspace text must already end with a path
        ' separator.
        ofdImage.InitialDirectory = frmMain.tssWorkspace.Text + gCurrLayout + "_images"

        '   Connect To Signature Device
        SigPlusNET1.SetImagePenWidth(1)
        SigPlusNET1.SetDisplayPenWidth(1)
        SigPlusNET1.SetTabletType(6)
        ' The communication test is on only while connecting; both branches below turn it off
        ' again.
        SigPlusNET1.SetTabletComTest(1)
        SigPlusNET1.SetTabletState(1)

        '    Check if tablet is connected and ready
        If SigPlusNET1.GetTabletState = 0 Then
            MsgBox("Tablet is not connected. Please check connection before continuing")
            SigPlusNET1.SetTabletComTest(0)
        Else
            SigPlusNET1.SetTabletComTest(0)
            SigPlusNET1.SetJustifyMode(0)
            SigPlusNET1.SetTabletState(1)
        End If


    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        picSig.Visible = False
        Me.Close()
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            SigPlusNET1.ClearTablet()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        Dim sigImage As Image
        Dim sigName As String
        Dim result As DialogResult

        Try
            If picSig.Visible Then
                ' The backup is made before any delete, because the result path may be the very
                ' file that was opened; one left by a declined replace is overwritten.
                FileIO.FileSystem.CopyFile(m_OldImage, m_OldImage + "old", True)
                sigImage = picSig.Image
            Else
                ' Export settings are applied just before GetSigImage, giving a 500 by 150 image
                ' drawn with a wider pen than the one set on load.
                SigPlusNET1.SetImageXSize(500)
                SigPlusNET1.SetImageYSize(150)
                SigPlusNET1.SetJustifyMode(5)
                SigPlusNET1.SetImagePenWidth(7)
                SigPlusNET1.SetJustifyX(10)
                SigPlusNET1.SetJustifyY(10)
                SigPlusNET1.SetImageFileFormat(7)
                sigImage = SigPlusNET1.GetSigImage()
            End If

            '   Build Result File Name
            If gSigLinkName.Length > 0 Then
                sigName = gSigLinkName
            Else
                ' Hex form of the hash of the current time text; a clash with an existing file is
                ' caught by the check below.
                sigName = Now.ToString().GetHashCode().ToString("x")
            End If
            m_ResultImage = frmMain.tssWorkspace.Text + gCurrLayout + "_images\" + sigName + ".gif"

            If FileIO.FileSystem.FileExists(m_ResultImage) Then
                result = MessageBox.Show("File: " + m_ResultImage + vbCrLf + "Do you want to replace?", "Warning", MessageBoxButtons.YesNo)
                If result = DialogResult.Yes Then
                    FileIO.FileSystem.DeleteFile(m_ResultImage)
                Else
                    Return
                End If
            End If

            If picSig.Visible Then
                ' Copies from the backup because the delete above may have removed the original
                ' when it is the result path itself.
                FileIO.FileSystem.CopyFile(m_OldImage + "old", m_ResultImage)
                FileIO.FileSystem.DeleteFile(m_OldImage + "old")
            Else
                SaveGIFWithNewColorTable(sigImage, m_ResultImage)
            End If

            ' Any value of gSig without "Front" goes to the back renderer.
            If gSig.Contains("Front") Then
                gRenderFront.RenderSigPic(m_ResultImage)
            Else
                gRenderBack.RenderSigPic(m_ResultImage)
            End If
        Catch ex As Exception
            ' Nothing was saved: the form stays open to try again or cancel.
            MsgBox("Save signature failed!" & vbCrLf & ex.Message)
            Return
        End Try

        '   Close This Form
        picSig.Visible = False
        Me.Close()

    End Sub

    ''' <summary>
    ''' Obtains a palette object from a throwaway 1x1 indexed bitmap: 2 or fewer colors gives 1bpp,
    ''' 3 to 16 gives 4bpp, and more gives 8bpp, so the 16 used here yields a 4bpp palette.
    ''' </summary>
    Private Function GetColorPalette(ByVal nColors As Integer) As ColorPalette
        Dim bmp As Bitmap
        Dim bitsPerPixel As PixelFormat = PixelFormat.Format1bppIndexed
        Dim palette As ColorPalette

        If nColors > 2 Then bitsPerPixel = PixelFormat.Format4bppIndexed
        If nColors > 16 Then bitsPerPixel = PixelFormat.Format8bppIndexed

        bmp = New Bitmap(1, 1, bitsPerPixel)
        palette = bmp.Palette
        bmp.Dispose()

        Return palette
    End Function

    Private Sub SaveGIFWithNewColorTable(ByVal sourceImage As Image, ByVal filename As String)
        Dim nColors As Integer = 16
        Dim imgWidth As Integer = sourceImage.Width
        Dim imgHeight As Integer = sourceImage.Height
        Dim bmp As New Bitmap(imgWidth, imgHeight, PixelFormat.Format8bppIndexed)
        Dim pal As ColorPalette = GetColorPalette(nColors)
        Dim i As Integer

        '   Build Grayscale Palette, Last Entry Transparent
        For i = 0 To nColors - 1
            Dim alpha As Integer = 255
            ' With 16 colors, entry i has intensity i*17: 0, 17, up to 255. The last entry, white,
            ' is fully transparent, so a white background saves as transparent.
            Dim intensity As Double = i * 255.0 / (nColors - 1)
            If i = nColors - 1 Then alpha = 0
            pal.Entries(i) = Color.FromArgb(alpha, CInt(intensity), CInt(intensity), CInt(intensity))
        Next
        bmp.Palette = pal

        ' Drawing into a 32bpp ARGB copy lets GetPixel read any source pixel format the same way.
        Dim bmpCopy As New Bitmap(imgWidth, imgHeight, PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(bmpCopy)
        g.PageUnit = GraphicsUnit.Pixel
        g.DrawImage(sourceImage, 0, 0, imgWidth, imgHeight)
        g.Dispose()

        Dim rect As New Rectangle(0, 0, imgWidth, imgHeight)
        Dim bmpData As BitmapData = bmp.LockBits(rect, ImageLockMode.WriteOnly, PixelFormat.Format8bppIndexed)
        Dim pixels As IntPtr = bmpData.Scan0
        Dim pBits As IntPtr
        ' pBits is the lowest address of the locked block, so a single Marshal.Copy covers every
        ' row.
        If bmpData.Stride > 0 Then
            pBits = pixels
        Else
            pBits = IntPtr.Add(pixels, bmpData.Stride * (imgHeight - 1))
        End If

        Dim stride As Integer = Math.Abs(bmpData.Stride)
        ' Only indices 0 to 15 are written; padding bytes past the width in each row stay 0.
        Dim bits(imgHeight * stride) As Byte
        Dim row As Integer
        Dim col As Integer

        For row = 0 To imgHeight - 1
            For col = 0 To imgWidth - 1
                Dim i8BppPixel As Integer = row * stride + col
                Dim pixel As Color = bmpCopy.GetPixel(col, row)
                Dim luminance As Double = pixel.R * 0.299 + pixel.G * 0.587 + pixel.B * 0.114
                ' Worked example: white (luminance 255) maps to index 15, black maps to 0, and
                ' gray 128 gives round(7.53) = 8.
                Dim colorIndex As Double = Math.Round(luminance * (nColors - 1) / 255.0)
                bits(i8BppPixel) = CByte(colorIndex)
            Next
        Next

        Marshal.Copy(bits, 0, pBits, imgHeight * stride)
        bmp.UnlockBits(bmpData)

        ' Backslashes in the path become the platform separator before saving.
        bmp.Save(filename.Replace("\"c, IO.Path.DirectorySeparatorChar), ImageFormat.Gif)

        bmpCopy.Dispose()
        bmp.Dispose()
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        If ofdImage.ShowDialog() = DialogResult.OK Then
            Dim bmp As New Bitmap(ofdImage.FileName)
            bmp.MakeTransparent(Color.White)
            picSig.Visible = True
            ' Showing a copy lets the file-backed bitmap be disposed, releasing the file so
            ' btnAccept_Click can copy and delete it.
            picSig.Image = New Bitmap(bmp)
            bmp.Dispose()
            m_OldImage = ofdImage.FileName
        Else
            picSig.Visible = False
        End If
    End Sub

    Private Sub btnScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScan.Click
        ' Each scan goes to the next of the three rotating temp paths, cleared beforehand.
        Dim tempFile As String = getTempFileName()
        If ScanAcquireImage(tempFile) Then
            Dim bmp As New Bitmap(tempFile)
            bmp.MakeTransparent(Color.White)
            picSig.Visible = True
            picSig.Image = New Bitmap(bmp)
            bmp.Dispose()
            m_OldImage = tempFile
        Else
            picSig.Visible = False
        End If
    End Sub

    Private Function getTempFileName() As String
        ' Rotates through three temp paths by whether the current file name contains "1" or "2". When
        ' empty, it starts at gTempImg1.
        If IO.Path.GetFileName(m_TempImg).Contains("1") Then
            m_TempImg = gTempImg2
        ElseIf IO.Path.GetFileName(m_TempImg).Contains("2") Then
            m_TempImg = gTempImg3
        Else
            m_TempImg = gTempImg1
        End If

        Try
            ' Removes a stale file at the chosen path before scanning; any failure to delete is
            ' ignored.
            If Dir(m_TempImg, FileAttribute.Normal) <> "" Then Kill(m_TempImg)
        Catch ex As Exception

        End Try

        Return m_TempImg
    End Function

End Class
