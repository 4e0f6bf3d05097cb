Imports System.Drawing.Imaging
Imports System.Drawing.Design
Imports System.Drawing
Imports System.ComponentModel

''' <summary>
''' Holds the card face settings. FaceImage keeps only a label, and the picked path is kept in
''' ImagePath.
''' </summary>
Public Class clsFaceProperties
  Event ValueChanged(ByVal PropChange As String)

#Region "Private Variables"
#Region "Layer Properties"
  '' Name of layer in layer manager
  Private _Type As String = "Face"
  Private _backImage As String = "(none)"
  Private _objCount As Integer
  '' Orientation of Card
  Private _Orientation As Orientation = Orientation.Portrait
#End Region
#End Region

#Region "Layer Properties"
  <ComponentModel.Category("(Type)"), ComponentModel.Description("Face Properties"), _
  ComponentModel.[ReadOnly](True)> _
  Public ReadOnly Property LayerType() As String
    Get
      Return _Type
    End Get
  End Property

  <ComponentModel.Editor(GetType(clsFileOpen), GetType(UITypeEditor)), _
  Description("Select background image."), Category("Design"), _
  FileDialogFilter("All Images|*.bmp;*.jpg;*jpeg;*.png;*.gif|Bitmap Images (*.bmp)|*.bmp|JPEG Images (*.jpg, *.jpeg)|*.jpg;*jpeg|PNG Images (*.png)|*.png|GIF Images (*.gif)|*.gif")> _
  Public Property FaceImage() As String
    Get
      Return _backImage
    End Get
    Set(ByVal value As String)
      ' The grid shows "(none)" or "Image" rather than the path. An empty string gives "(none)".
      If Len(value) = 0 Then _backImage = "(none)" Else _backImage = "Image"
      ' Only a drive path, a value containing a double backslash, such as a UNC share, or a rooted
      ' Unix path is kept. Any other text clears ImagePath, including the "(none)" label itself.
      If value.Contains(":\") Or value.Contains("\\") Or value.StartsWith("/") Then ImagePath = value Else ImagePath = ""
      RaiseEvent ValueChanged("FaceImage")
    End Set
  End Property

  ''' <summary>
  ''' This is hidden from the grid, and setting it raises no ValueChanged.
  ''' </summary>
  <ComponentModel.Browsable(False), Category("Design")> _
  Public Property objCount() As Integer
    Get
      Return _objCount
    End Get
    Set(ByVal value As Integer)
      _objCount = value
    End Set
  End Property

  <ComponentModel.Description("Orientation"), _
  Category("Design")> _
  Public Property FaceOrientation() As Orientation
    Get
      Return _Orientation
    End Get
    Set(ByVal value As Orientation)
      _Orientation = value
      RaiseEvent ValueChanged("Orientation")
    End Set
  End Property

  ''' <summary>
  ''' This is a field, so the property grid never lists it.
  ''' </summary>
  Friend ImagePath As String = ""
#End Region

End Class
