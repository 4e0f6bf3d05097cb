''' <summary>
''' Image layer: a PictureBox holding the picture as loaded (that is what the layout saves); Angle
''' turns it only where it is drawn.
''' </summary>
Public Class essiImage
    Inherits PictureBox

    Public Enum ImgRotation
        None
        R_90
        R_180
        R_270
    End Enum

    Public WithEvents uProperties As New clsImageProperties

    Public Sub New()
        MyBase.New()
        Me.SizeMode = PictureBoxSizeMode.StretchImage
        ApplyProperties()
    End Sub

    Private Sub ApplyProperties()
        Me.Location = uProperties.Location
        Me.Size = uProperties.ElementSize
        Me.BorderStyle = uProperties.ElementBorder
        Invalidate()
    End Sub

    Private Sub uProperties_ValueChanged(ByVal PropChange As String) Handles uProperties.ValueChanged
        If PropChange = "ImageFile" Then
            If Len(uProperties.ImagePath) > 0 Then
                ' Read through a copy so the file is not held open.
                Using img As Image = Image.FromFile(uProperties.ImagePath)
                    Me.Image = New Bitmap(img)
                End Using
            ElseIf uProperties.ImageFile = "(none)" Then
                Me.Image = Nothing
            End If
        End If
        If PropChange = "Location" Then Me.Location = uProperties.Location Else ApplyProperties()
    End Sub

    ''' <summary>
    ''' The picture turned by Angle, as the card shows it.
    ''' </summary>
    Public Function RotatedImage() As Image
        If Me.Image Is Nothing Then Return Nothing
        Dim bmp As New Bitmap(Me.Image)
        bmp.RotateFlip(CType(uProperties.Angle, RotateFlipType))
        Return bmp
    End Function

    Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
        If Me.Image Is Nothing Then
            ' An empty layer shows its frame, so it can be found and picked.
            ControlPaint.DrawBorder(pe.Graphics, Me.ClientRectangle, Color.Gray, ButtonBorderStyle.Dashed)
            MyBase.OnPaint(pe)
        ElseIf uProperties.Angle = ImgRotation.None Then
            MyBase.OnPaint(pe)
        Else
            Using bmp As Image = RotatedImage()
                pe.Graphics.DrawImage(bmp, Me.ClientRectangle)
            End Using
        End If
    End Sub
End Class

Public Class clsImageProperties
    Inherits clsElementProperties

    Private _Angle As essiImage.ImgRotation = essiImage.ImgRotation.None
    Private _ElementBorder As BorderStyle = BorderStyle.None
    Private _ImageFile As String = "(none)"

    Public Sub New()
        MyBase.New("Image", New Size(80, 80))
    End Sub

    <Category("Image"), Description("Rotation in steps of 90 degrees.")> _
    Public Property Angle() As essiImage.ImgRotation
        Get
            Return _Angle
        End Get
        Set(ByVal value As essiImage.ImgRotation)
            SetValue(_Angle, value, "Angle")
        End Set
    End Property

    <Category("Appearance"), Description("Border around the image.")> _
    Public Property ElementBorder() As BorderStyle
        Get
            Return _ElementBorder
        End Get
        Set(ByVal value As BorderStyle)
            SetValue(_ElementBorder, value, "ElementBorder")
        End Set
    End Property

    ''' <summary>
    ''' As the face image: the grid shows "(none)" or "Image", a picked path is kept in ImagePath.
    ''' </summary>
    <Editor(GetType(clsFileOpen), GetType(UITypeEditor)), _
    Description("Select image."), Category("Image"), _
    FileDialogFilter("All Images|*.bmp;*.jpg;*jpeg;*.png;*.gif|Bitmap Images (*.bmp)|*.bmp|JPEG Images (*.jpg, *.jpeg)|*.jpg;*jpeg|PNG Images (*.png)|*.png|GIF Images (*.gif)|*.gif")> _
    Public Property ImageFile() As String
        Get
            Return _ImageFile
        End Get
        Set(ByVal value As String)
            If Len(value) = 0 Or value = "(none)" Then _ImageFile = "(none)" Else _ImageFile = "Image"
            ' A picked file is kept in ImagePath; any other text (the labels themselves) clears it.
            If IO.File.Exists(value) Then ImagePath = value Else ImagePath = ""
            OnValueChanged("ImageFile")
        End Set
    End Property

    Friend ImagePath As String = ""
End Class
