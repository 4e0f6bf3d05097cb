Imports System.ComponentModel
Imports System.Data

' Issue 8: the selected record rendered onto the card in issue mode, and the element conditions
' written in frmCondition; then the rules they rest on.
<Collection("PhotoID")>
Public Class RenderTests

    ' A layout with a back face and a Custom database holding the rows given ("Name,Dept" first).
    Private Shared Sub NewCustomCard(ByVal ParamArray lines() As String)
        Start()
        Dim strCsv As String = Path.Combine(NewFolder(), "rows.csv")
        File.WriteAllLines(strCsv, lines)
        UI(Sub()
               OnDialog(Typed("Card1"))
               MainForm.WeltevelMenu1.btnNew.PerformClick()
               TypeDescriptor.GetProperties(MainForm.lProperties)("Back").SetValue(MainForm.lProperties, True)
               DataPane.rbtnCustom.Checked = True
               ImportTextFileEX(strCsv, "tblESSI")
           End Sub)
    End Sub

    Private Shared Function AddLayer(ByVal frm As frmLayout, ByVal kind As String) As Object
        frm.FaceSelected()
        AllControls(MainForm.WeltevelMenu1).OfType(Of Button)().First(Function(b) b.Text = kind).PerformClick()
        Return frm.Controls(MainForm.tvProperty.SelectedNode.Text)
    End Function

    ' A double click on the row's Name cell, as the user gives it.
    Private Shared Sub DoubleClickRow(ByVal row As Integer)
        Dim grid As DataGridView = MainForm.gridDB1
        grid.CurrentCell = grid.Rows(row).Cells("Name")
        GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(grid.CurrentCell.ColumnIndex, row)})
    End Sub

    Private Shared Function Decode(ByVal pic As PictureBox) As String
        Return New ZXing.BarcodeReader().Decode(CType(pic.Image, Bitmap))?.Text
    End Function

    <Fact>
    Public Sub DoubleClickPutsEachRecordOnFrontBackBarcodeAndTracks()
        NewCustomCard("Name,Dept", "Ann,HR", "Bob,IT")
        UI(Sub()
               AddLayer(gFormFront, "Text").uProperties.Text = "Name: [Custom.Name]"
               AddLayer(gFormFront, "Barcode").uProperties.ElementText = "[Custom.Name]"
               AddLayer(gFormBack, "Text").uProperties.Text = "[Custom.Dept]"
               MainForm.lProperties.MagTrack1 = "%" & vbLf & "[Custom.Name]" & vbLf & "?"
               MainForm.WeltevelMenu1.chkMain.Checked = True
               Assert.False(gFormFront.Visible)
               Assert.True(gRenderFront.Visible And gRenderBack.Visible)
               For Each pair In {({"0", "Ann", "HR"}), ({"1", "Bob", "IT"})}
                   DoubleClickRow(CInt(pair(0)))
                   Assert.IsType(Of essiText)(gRenderFront.Controls("Text1"))
                   Assert.Equal("Name: " & pair(1), gRenderFront.Controls("Text1").Text)
                   Assert.Equal(pair(1), Decode(gRenderFront.Controls("Barcode2")))
                   Assert.Equal(pair(2), gRenderBack.Controls("Text1").Text)
                   Assert.Equal("%" & vbLf & pair(1) & vbLf & "?", gMagneticStripe.Track1)
               Next
               MainForm.WeltevelMenu1.chkMain.Checked = False
               Assert.True(gFormFront.Visible)
               Assert.Null(gRenderFront)
           End Sub)
    End Sub

End Class
