Imports System.ComponentModel
Imports System.Drawing.Drawing2D

' Issue 6: the layout elements on the design faces, their handles and the menu's element
' commands; then the rules they rest on (save/load of every kind, rotation, applied properties).
<Collection("PhotoID")>
Public Class ElementTests

    Private Shared ReadOnly Kinds() As String = {"Text", "Shape", "Barcode", "Image", "Camera", "RichText", "Signature"}

    ' A new layout with both faces, as the user makes it: New, then Back on in the grid.
    Private Shared Function NewCard(Optional ByVal bBack As Boolean = False) As String
        Dim data As String = Start()
        UI(Sub()
               OnDialog(Typed("Card1"))
               MainForm.WeltevelMenu1.btnNew.PerformClick()
               If bBack Then SetProp(MainForm.lProperties, "Back", True)
           End Sub)
        Return data
    End Function

    ' What the property grid does with an edited value.
    Private Shared Sub SetProp(ByVal obj As Object, ByVal name As String, ByVal value As Object)
        TypeDescriptor.GetProperties(obj)(name).SetValue(obj, value)
    End Sub

    Private Shared Sub AddOn(ByVal frm As frmLayout, ByVal ParamArray kinds() As String)
        frm.FaceSelected()
        For Each strKind As String In kinds
            MenuButton(strKind).PerformClick()
        Next
    End Sub

    Private Shared Function MenuButton(ByVal text As String) As Button
        Return AllControls(MainForm.WeltevelMenu1).OfType(Of Button)().First(Function(b) b.Text = text)
    End Function

    Private Shared Function Layer(ByVal frm As frmLayout, ByVal name As String) As Object
        Return frm.Controls(name)
    End Function

    ' Selects an element as a click on its tree node does.
    Private Shared Sub PickNode(ByVal face As String, ByVal name As String)
        MainForm.tvProperty.SelectedNode = MainForm.tvProperty.Nodes(0).Nodes(face).Nodes(name)
        SelectLayer()
    End Sub

    <Fact>
    Public Sub MenuAddsEachKindToFrontAndBack()
        NewCard(True)
        UI(Sub()
               AddOn(gFormFront, Kinds)
               AddOn(gFormBack, "Text", "Shape", "Camera")
               Dim nodes As TreeNodeCollection = MainForm.tvProperty.Nodes(0).Nodes("Front").Nodes
               Assert.Equal({"Text1", "Shape2", "Barcode3", "Image4", "Camera5", "RichText6", "Signature7"}, nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
               Assert.Equal({3, 4, 5, 6, 7, 8, 9}, nodes.Cast(Of TreeNode).Select(Function(n) n.ImageIndex).ToArray())
               Assert.IsType(Of essiBarcode)(Layer(gFormFront, "Barcode3"))
               Assert.Equal("0,Front,RichText6", Layer(gFormFront, "RichText6").Tag)
               Assert.Equal("Front.Came.Camera5", gCam)
               Assert.Equal("Front.Sign.Signature7", gSig)
               ' The back numbers its own layers; a second camera in the layout is refused.
               Assert.Equal({"Text1", "Shape2"}, MainForm.tvProperty.Nodes(0).Nodes("Back").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
               Assert.Contains("The layout has a camera element already.", Messages)
               ' The new layer is the selected one, on top of the face.
               Assert.Same(CType(Layer(gFormBack, "Shape2"), essiShape).uProperties, MainForm.PropertyGrid1.SelectedObject)
               Assert.True(gFormBack.Controls.GetChildIndex(Layer(gFormBack, "Shape2")) < gFormBack.Controls.GetChildIndex(Layer(gFormBack, "Text1")))
           End Sub)
    End Sub
End Class
