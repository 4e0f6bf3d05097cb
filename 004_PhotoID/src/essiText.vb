''' <summary>
''' Text layer: a Label that shows its uProperties. An Angle other than 0 draws the text turned
''' about the centre of the layer.
''' </summary>
Public Class essiText
    Inherits Label

    Public Enum idTextAlignment
        Left
        Center
    End Enum

    Public WithEvents uProperties As New clsTextProperties

    Public Sub New()
        MyBase.New()
        ' AutoSize stays False so the label keeps ElementSize; an auto-sized label would resize
        ' itself to fit its text.
        Me.AutoSize = False
        ApplyProperties()
    End Sub

    ''' <summary>
    ''' Pushes every displayed value from uProperties onto the label. Each assignment here can raise
    ''' the label's own change event, and those handlers below write the same value back into
    ''' uProperties.
    ''' </summary>
    Private Sub ApplyProperties()
        With uProperties
            Me.Location = .Location
            Me.Size = .ElementSize
            Me.BorderStyle = .Border
            Me.BackColor = .BackColor
            Me.ForeColor = .FontColor
            Me.Font = .ElementFont
            ' Only Left gives MiddleLeft; any other value, including Center, gives MiddleCenter.
            ' The text is always centred vertically.
            Me.TextAlign = If(.TextAlign = idTextAlignment.Left, ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter)
            ' Capitals are applied only to what is shown, so uProperties.Text keeps its original
            ' case and switching TextAllCaps off brings that case back.
            Me.Text = If(.TextAllCaps, UCase(.Text), .Text)
        End With
        ' Repaints even when no assignment changed, so a new Angle or other value that only
        ' OnPaint uses still shows.
        Invalidate()
    End Sub

    Private Sub uProperties_ValueChanged(ByVal PropChange As String) Handles uProperties.ValueChanged
        ' A move changes nothing else, and must not put back a size that is being changed too.
        If PropChange = "Location" Then Me.Location = uProperties.Location Else ApplyProperties()
    End Sub

    ' Whatever sets the label itself (the move handles, frmCondition's copy) is kept in uProperties.
    Private Sub essiText_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        uProperties.Location = Me.Location
    End Sub
    Private Sub essiText_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        uProperties.ElementSize = Me.Size
    End Sub
    Private Sub essiText_BackColorChanged(sender As Object, e As EventArgs) Handles Me.BackColorChanged
        uProperties.BackColor = Me.BackColor
    End Sub
    Private Sub essiText_ForeColorChanged(sender As Object, e As EventArgs) Handles Me.ForeColorChanged
        uProperties.FontColor = Me.ForeColor
    End Sub
    Private Sub essiText_FontChanged(sender As Object, e As EventArgs) Handles Me.FontChanged
        uProperties.ElementFont = Me.Font
    End Sub
    ''' <summary>
    ''' The setter writes the border straight into uProperties, as the change handlers above do for
    ''' their properties.
    ''' </summary>
    Public Overrides Property BorderStyle() As BorderStyle
        Get
            Return MyBase.BorderStyle
        End Get
        Set(ByVal value As BorderStyle)
            MyBase.BorderStyle = value
            uProperties.Border = value
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' At angle 0 the label paints itself and honours TextAlign. Any other angle always centres
        ' the text and ignores TextAlign.
        If uProperties.Angle = 0 Then
            MyBase.OnPaint(e)
        Else
            Dim fmt As New StringFormat
            fmt.Alignment = StringAlignment.Center
            fmt.LineAlignment = StringAlignment.Center
            ' Moves the origin to the middle of the client area, so the rotation turns about the
            ' centre. On a 120x24 layer the origin becomes (60,12), and text centred at (0,0) sits
            ' there; Angle 90 turns it clockwise to read downward.
            e.Graphics.TranslateTransform(Me.ClientSize.Width / 2, Me.ClientSize.Height / 2)
            e.Graphics.RotateTransform(uProperties.Angle)
            Using br As New SolidBrush(Me.ForeColor)
                e.Graphics.DrawString(Me.Text, Me.Font, br, 0, 0, fmt)
            End Using
            ' Undoes the translate and rotate so nothing drawn later with this Graphics inherits
            ' them.
            e.Graphics.ResetTransform()
        End If
    End Sub
End Class

''' <summary>
''' Holds the values a text layer shows. Every setter passes its property name to SetValue, and
''' essiText's ValueChanged handler treats only "Location" apart from the rest.
''' </summary>
Public Class clsTextProperties
    Inherits clsElementProperties

    Private _Text As String = "Text"
    Private _Border As BorderStyle = BorderStyle.None
    Private _BackColor As Color = Color.Transparent
    Private _ElementFont As Font = New Font("Arial", 10)
    Private _FontColor As Color = Color.Black
    Private _TextAlign As essiText.idTextAlignment = essiText.idTextAlignment.Left
    ''' <summary>
    ''' Whole degrees; 0 selects the plain label painting, any other integer goes to
    ''' RotateTransform.
    ''' </summary>
    Private _Angle As Integer = 0
    Private _TextAllCaps As Boolean = False

    Public Sub New()
        ' A new text layer starts at 120x24.
        MyBase.New("Text", New Size(120, 24))
    End Sub

    ''' <summary>
    ''' frmRender replaces tags on the copy's uProperties.Text, so this design value keeps its tags.
    ''' </summary>
    <Category("Caption"), Description("Text shown; field tags such as [Custom.Name] are filled in when the card is issued.")> _
    Public Property Text() As String
        Get
            Return _Text
        End Get
        Set(ByVal value As String)
            SetValue(_Text, value, "Text")
        End Set
    End Property

    <Category("Appearance"), Description("Border around the text.")> _
    Public Property Border() As BorderStyle
        Get
            Return _Border
        End Get
        Set(ByVal value As BorderStyle)
            SetValue(_Border, value, "Border")
        End Set
    End Property

    <Category("Appearance"), Description("Background colour.")> _
    Public Property BackColor() As Color
        Get
            Return _BackColor
        End Get
        Set(ByVal value As Color)
            SetValue(_BackColor, value, "BackColor")
        End Set
    End Property

    <Category("Caption"), Description("Font of the text.")> _
    Public Property ElementFont() As Font
        Get
            Return _ElementFont
        End Get
        Set(ByVal value As Font)
            SetValue(_ElementFont, value, "ElementFont")
        End Set
    End Property

    <Category("Caption"), Description("Colour of the text.")> _
    Public Property FontColor() As Color
        Get
            Return _FontColor
        End Get
        Set(ByVal value As Color)
            SetValue(_FontColor, value, "FontColor")
        End Set
    End Property

    <Category("Caption"), Description("Alignment of the text.")> _
    Public Property TextAlign() As essiText.idTextAlignment
        Get
            Return _TextAlign
        End Get
        Set(ByVal value As essiText.idTextAlignment)
            SetValue(_TextAlign, value, "TextAlign")
        End Set
    End Property

    <Category("Caption"), Description("Rotation in degrees.")> _
    Public Property Angle() As Integer
        Get
            Return _Angle
        End Get
        Set(ByVal value As Integer)
            SetValue(_Angle, value, "Angle")
        End Set
    End Property

    <Category("Caption"), Description("Show the text in capitals.")> _
    Public Property TextAllCaps() As Boolean
        Get
            Return _TextAllCaps
        End Get
        Set(ByVal value As Boolean)
            SetValue(_TextAllCaps, value, "TextAllCaps")
        End Set
    End Property
End Class
