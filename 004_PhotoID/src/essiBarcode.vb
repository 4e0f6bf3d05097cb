''' <summary>
''' Barcode layer: a picture of ElementText in the chosen symbology, drawn by ZXing.Net and turned
''' in steps of 90 degrees. Text the symbology cannot hold shows as a grey frame with the text.
''' </summary>
Public Class essiBarcode
    Inherits PictureBox

    Public Enum BarcodeRotation
        None
        R_90
        R_180
        R_270
    End Enum

    ' The values are ZXing's, so a saved layout keeps its meaning.
    Public Enum BarcodeSymbology
        Code39 = ZXing.BarcodeFormat.CODE_39
        Code93 = ZXing.BarcodeFormat.CODE_93
        Code128 = ZXing.BarcodeFormat.CODE_128
        Codabar = ZXing.BarcodeFormat.CODABAR
        EAN8 = ZXing.BarcodeFormat.EAN_8
        EAN13 = ZXing.BarcodeFormat.EAN_13
        UPCA = ZXing.BarcodeFormat.UPC_A
        ITF = ZXing.BarcodeFormat.ITF
        PDF417 = ZXing.BarcodeFormat.PDF_417
        QRCode = ZXing.BarcodeFormat.QR_CODE
        DataMatrix = ZXing.BarcodeFormat.DATA_MATRIX
        Aztec = ZXing.BarcodeFormat.AZTEC
    End Enum

    Public WithEvents uProperties As New clsBarcodeProperties

    Public Sub New()
        MyBase.New()
        Me.SizeMode = PictureBoxSizeMode.StretchImage
        Me.BackColor = Color.White
        ApplyProperties()
    End Sub

    Private Sub ApplyProperties()
        Me.Location = uProperties.Location
        Me.Size = uProperties.ElementSize
        Dim szCode As Size = UnturnedSize(Me.Size, uProperties.Angle)
        Dim bmp As Bitmap
        Try
            Dim writer As New ZXing.BarcodeWriter
            writer.Format = CType(uProperties.Symbology, ZXing.BarcodeFormat)
            writer.Options = New ZXing.Common.EncodingOptions With {.Width = szCode.Width, .Height = szCode.Height, .Margin = 2}
            ' A 32-bit copy: libgdiplus hangs turning ZXing's 24-bit picture.
            Using bmpCode As Bitmap = writer.Write(uProperties.ElementText)
                bmp = New Bitmap(bmpCode)
            End Using
        Catch ex As Exception
            bmp = PlaceholderImage(szCode, uProperties.ElementText)
        End Try
        ShowTurned(Me, bmp, uProperties.Angle)
    End Sub

    Private Sub uProperties_ValueChanged(ByVal PropChange As String) Handles uProperties.ValueChanged
        ' A move changes nothing else, and must not put back a size that is being changed too.
        If PropChange = "Location" Then Me.Location = uProperties.Location Else ApplyProperties()
    End Sub
End Class

Public Class clsBarcodeProperties
    Inherits clsElementProperties

    Private _Angle As essiBarcode.BarcodeRotation = essiBarcode.BarcodeRotation.None
    Private _ElementText As String = "123456789"
    Private _Symbology As essiBarcode.BarcodeSymbology = essiBarcode.BarcodeSymbology.Code128

    Public Sub New()
        MyBase.New("Barcode", New Size(150, 50))
    End Sub

    <Category("Barcode"), Description("Rotation in steps of 90 degrees.")> _
    Public Property Angle() As essiBarcode.BarcodeRotation
        Get
            Return _Angle
        End Get
        Set(ByVal value As essiBarcode.BarcodeRotation)
            SetValue(_Angle, value, "Angle")
        End Set
    End Property

    <Category("Barcode"), Description("Text of the barcode; field tags such as [Custom.Name] are filled in when the card is issued.")> _
    Public Property ElementText() As String
        Get
            Return _ElementText
        End Get
        Set(ByVal value As String)
            SetValue(_ElementText, value, "ElementText")
        End Set
    End Property

    <Category("Barcode"), Description("Barcode type.")> _
    Public Property Symbology() As essiBarcode.BarcodeSymbology
        Get
            Return _Symbology
        End Get
        Set(ByVal value As essiBarcode.BarcodeSymbology)
            SetValue(_Symbology, value, "Symbology")
        End Set
    End Property
End Class
