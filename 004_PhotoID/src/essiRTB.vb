''' <summary>
''' Rich text layer: a read-only RichTextBox edited through frmTextEdit (its context menu). Its
''' Print method is in essiRTB.Print.vb.
''' </summary>
Partial Public Class essiRTB
    Inherits RichTextBox

    Public WithEvents uProperties As New clsRTBProperties

    Public Sub New()
        MyBase.New()
        Me.ReadOnly = True
        Me.BorderStyle = BorderStyle.None
        Me.ScrollBars = RichTextBoxScrollBars.None
        Me.BackColor = Color.White
        Me.Cursor = Cursors.Default
        Me.Text = "RichText"
        ApplyProperties()
    End Sub

    Private Sub ApplyProperties()
        Me.Location = uProperties.Location
        Me.Size = uProperties.ElementSize
    End Sub

    Private Sub uProperties_ValueChanged(ByVal PropChange As String) Handles uProperties.ValueChanged
        ' A move changes nothing else, and must not put back a size that is being changed too.
        If PropChange = "Location" Then Me.Location = uProperties.Location Else ApplyProperties()
    End Sub
End Class

Public Class clsRTBProperties
    Inherits clsElementProperties

    Public Sub New()
        MyBase.New("RichText", New Size(150, 60))
    End Sub
End Class
