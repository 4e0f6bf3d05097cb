Partial Class essiRTB

    ''' <summary>
    ''' Prints the rich text into the page at the control's place. EM_FORMATRANGE is a Windows
    ''' message, so the control draws itself into a bitmap of its size, which goes onto the page.
    ''' Returns the index after the last character printed.
    ''' </summary>
    Public Function Print(ByVal charFrom As Integer, ByVal charTo As Integer, ByVal e As PrintPageEventArgs) As Integer
        Using bmp As New Bitmap(Me.Width, Me.Height)
            Me.DrawToBitmap(bmp, New Rectangle(0, 0, Me.Width, Me.Height))
            ' Drawn as modPrint draws the pictures, so it keeps its place among them.
            e.Graphics.DrawImage(bmp, New RectangleF(Me.Left, Me.Top, Me.Width, Me.Height), _
                New RectangleF(0, 0, Me.Width, Me.Height), GraphicsUnit.Pixel)
        End Using
        Return charTo
    End Function

    ''' <summary>
    ''' Mono's RichTextBox drops the fonts and colours of rich text set before its handle exists
    ''' (a layer loaded or rendered before it is on the face); they are set again here, which
    ''' scrolls the box to its end, past the text, so it is brought back to its start.
    ''' </summary>
    Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
        Dim strRtf As String = Me.Rtf
        MyBase.OnHandleCreated(e)
        Me.Rtf = strRtf
        Me.Select(0, 0)
    End Sub

End Class
