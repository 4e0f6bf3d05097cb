''' <summary>
''' Keeps frmMain's property tree, property grid, status label and element toolbar in step with the
''' selection. A tree path has up to three levels: root, face ("Front", with any other name taken as
''' back) and element. SelectLayer acts on the tree's selected node, and SelectNode works the other
''' way, from a comma-separated tag to a tree node. Both finish by passing the path length to
''' StripMode, which enables toolbar buttons by level.
''' </summary>
Module modNavigator

    Sub SelectLayer()


        Try
            frmMain.tssLabelLocation.Text = frmMain.tvProperty.SelectedNode.FullPath
            Dim arrLayer As String() = Split(frmMain.tvProperty.SelectedNode.FullPath, "\")

            ' Depth is parts minus one, e.g. "Layout\Front\Text1" has three parts, so case 2
            ' refocuses element Text1 on the front form.
            Select Case arrLayer.Length - 1

                Case 0
                    frmMain.PropertyGrid1.SelectedObject = frmMain.lProperties

                Case 1
                    If arrLayer(1) = "Front" Then
                        gFormFront.FaceSelected()
                    Else
                        gFormBack.FaceSelected()
                    End If

                Case 2
                    If arrLayer(1) = "Front" Then
                        gFormFront.ReFocus(arrLayer(2))
                    Else
                        gFormBack.ReFocus(arrLayer(2))
                    End If

            End Select

            ' Passes the part count (1 to 3) rather than the depth.
            StripMode(arrLayer.Length)

        Catch ex As Exception
            ErrorLog("SelectLayer !" & ex.Message)
        End Try

    End Sub

    Sub SelectNode(ByVal strTag As String)
        Try
            ' Nodes are looked up by key under the root node; the tag's first part is unused, and
            ' a one-part tag leaves the selection unchanged.
            Dim arrLayer As String() = Split(strTag, ",")

            Select Case arrLayer.Length - 1

                Case 0
                Case 1
                    frmMain.tvProperty.SelectedNode = frmMain.tvProperty.Nodes(0).Nodes(arrLayer(1))

                Case 2
                    frmMain.tvProperty.SelectedNode = frmMain.tvProperty.Nodes(0).Nodes(arrLayer(1)).Nodes(arrLayer(2))

            End Select
            frmMain.tssLabelLocation.Text = frmMain.tvProperty.SelectedNode.FullPath
            StripMode(arrLayer.Length)

        Catch ex As Exception
            ErrorLog("SelectNode !" & ex.Message)
        End Try

    End Sub

    Sub StripMode(ByVal nMode As Int16)
        With frmMain.WeltevelMenu1

            ' Elements can be added once a face is selected (two or more parts).
            .btnTextElement.Enabled = (nMode > 1)
            .btnShapeElement.Enabled = (nMode > 1)
            .btnBarcodeElement.Enabled = (nMode > 1)
            .btnImageElement.Enabled = (nMode > 1)
            .btnCameraElement.Enabled = (nMode > 1)
            .btnRichText.Enabled = (nMode > 1)
            .btnSigElement.Enabled = (nMode > 1)
            .btnMAG.Enabled = (nMode > 1)

            ' Moving, rotating, deleting and conditions need an element selected (three parts).
            .btn2Front.Enabled = (nMode > 2)
            .btn2Back.Enabled = (nMode > 2)
            .btnRotateR.Enabled = (nMode > 2)
            .btnDeleteElement.Enabled = (nMode > 2)
            .btnCondition.Enabled = (nMode > 2)

        End With
    End Sub

End Module
