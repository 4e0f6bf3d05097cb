' Lets a property grid edit a path through a modal OpenFileDialog. The grid calls GetEditStyle
' first and offers the button only when a context with an instance exists. EditValue then builds
' the dialog, takes its filter from the property's FileDialogFilterAttribute and returns the
' chosen path.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms

Public Class clsFileOpen
  Inherits UITypeEditor

  Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
    If Not context Is Nothing AndAlso Not context.Instance Is Nothing Then
      Return UITypeEditorEditStyle.Modal
    End If
    Return UITypeEditorEditStyle.None
  End Function

  <RefreshProperties(RefreshProperties.All)> _
  Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object

    Dim IsProvider As Boolean = True
    If context Is Nothing OrElse provider Is Nothing Then
      IsProvider = False
    End If

    If IsProvider Then
      Dim bOK As Boolean = context.Instance Is Nothing
      If Not bOK Then
        ' Create a new instance of the OpenFileDialog to use to edit the property.
        Dim pathSelect As System.Windows.Forms.FileDialog
        pathSelect = New OpenFileDialog
        pathSelect.Title = "Select " & context.PropertyDescriptor.DisplayName
        pathSelect.FileName = ""

        ' Make the show filter from the Filter attribute of this property.
        Dim ds As FileDialogFilterAttribute = CType(context.PropertyDescriptor.Attributes(GetType(FileDialogFilterAttribute)), FileDialogFilterAttribute)
        If Not ds Is Nothing Then pathSelect.Filter = ds.Filter

        ' Display the Open Dialog as a modal dialog.
        If pathSelect.ShowDialog() = DialogResult.OK Then
          value = pathSelect.FileName
        Else
          ' Cancelling returns an empty string, not the old value, so it clears the property;
          ' FaceImage then shows (none) and empties ImagePath.
          value = ""
        End If

        ' Dispose the dialog when done.
        pathSelect.Dispose()
        Return value

      Else
        Return MyBase.EditValue(provider, value)
      End If

    Else    ' If Not IsProvider
      Return MyBase.EditValue(provider, value)
    End If
  End Function

End Class

''' <summary>
''' One filter per property, written as the description|pattern pairs FileDialog.Filter expects.
''' </summary>
<AttributeUsage(AttributeTargets.Property, AllowMultiple:=False, Inherited:=True)> _
Public Class FileDialogFilterAttribute
  Inherits Attribute
  Public m_sFilter As String
  Public Sub New(ByVal filter As String)
    m_sFilter = filter
  End Sub

  Public ReadOnly Property Filter() As String
    Get
      Return m_sFilter
    End Get
  End Property
End Class
