''' <summary>
''' Builds and edits conditional formatting rules for one element of the front or back layout, where
''' each rule pairs a data-field test with a property change. On load it clones the selected element
''' into a detached copy, shows that copy's properties in PropertyGrid1, copies the database field
''' tree into tvFields and lists the element's saved rules in ListView1. Picking a field, an
''' operator and a value makes BuildIF compose the "IF" text in lblIf. Each later property edit then
''' appends that text plus the changed property and its value as a new rule. Saving joins every rule
''' with "|" and stores them under the element's tree path through UpdateConditions.
''' </summary>
Public Class frmCondition
    ''' <summary>
    ''' Stays True until frmCondition_Load finishes, so selection and text events raised while the
    ''' form is being filled do not call BuildIF.
    ''' </summary>
    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' Detached copy of the chosen element, declared as Object so its members are late-bound; grid
    ''' edits change only this copy and never the element on the layout form.
    ''' </summary>
    Private objElement As Object

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' This button is also the form's AcceptButton, so pressing Enter saves the rules; Esc goes to
    ''' btnClose, which closes without saving.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Save conditions for current element name
        Dim sConditions As String = ""
        ' Each rule gets a trailing "|", so rules "A" and "B" are saved as "A|B|"; an empty list
        ' saves an empty string.
        For Each item As ListViewItem In ListView1.Items
            sConditions &= item.Text & "|"
        Next

        ' The key is the tree path, the same key frmCondition_Load passes to GetConditions.
        UpdateConditions(lblElement.Text, sConditions)
        Me.Close()
    End Sub
    Private Sub frmCondition_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Setup elements
        lblElement.Text = frmMain.tvProperty.SelectedNode.FullPath

        ' Verify we have a front or back selected
        Dim aResults As String() = Split(lblElement.Text, "\")
        ' Only a path with exactly three parts (root, side, element name) points at an element; a
        ' side or root node alone closes the form.
        If aResults.Length <> 3 Then
            Me.Close()
            Exit Sub
        End If

        ' Store element(s) - base style
        Dim frm As Form
        ' Any side name other than "Front" is taken from the back form.
        If aResults(1) = "Front" Then
            frm = gFormFront
        Else
            frm = gFormBack
        End If


        ' The element's type is chosen from the first four characters of its control name, for
        ' example "Text1" gives "Text".
        Dim sType As String = Strings.Left(aResults(2), 4)

        If sType = "Text" Then
            ' Text elements copy their control-level appearance directly, plus the text-specific
            ' settings held in uProperties.
            objElement = New essiText
            Dim uText As essiText = frm.Controls.Item(aResults(2))
            objElement.Size = uText.Size
            objElement.Location = uText.Location
            objElement.BorderStyle = uText.BorderStyle
            objElement.BackColor = uText.BackColor
            objElement.ForeColor = uText.ForeColor
            objElement.Font = uText.Font
            ' Set element specific properties
            objElement.uProperties.TextAlign = uText.uProperties.TextAlign
            objElement.uProperties.TextAllCaps = uText.uProperties.TextAllCaps
            objElement.uProperties.Angle = uText.uProperties.Angle
        ElseIf sType = "Shap" Then
            objElement = New essiShape
            Dim uShape As essiShape = frm.Controls.Item(aResults(2))
            objElement.uProperties.Location = uShape.uProperties.Location
            objElement.uProperties.ElementSize = uShape.uProperties.ElementSize
            objElement.uProperties.BackColor = uShape.uProperties.BackColor
            objElement.uProperties.BorderColor = uShape.uProperties.BorderColor
            objElement.uProperties.BorderStyle = uShape.uProperties.BorderStyle
            objElement.uProperties.BorderWidth = uShape.uProperties.BorderWidth
            objElement.uProperties.Curvature = uShape.uProperties.Curvature
            objElement.uProperties.CurveCorners = uShape.uProperties.CurveCorners
            objElement.uProperties.FillColor = uShape.uProperties.FillColor
            objElement.uProperties.FillStyle = uShape.uProperties.FillStyle
        ElseIf sType = "Barc" Then
            objElement = New essiBarcode
            Dim uBarn As essiBarcode = frm.Controls.Item(aResults(2))
            objElement.uProperties.Location = uBarn.uProperties.Location
            objElement.uProperties.ElementSize = uBarn.uProperties.ElementSize
            objElement.uProperties.Angle = uBarn.uProperties.Angle
            objElement.uProperties.ElementText = uBarn.uProperties.ElementText
            objElement.uProperties.Symbology = uBarn.uProperties.Symbology
        ElseIf sType = "Imag" Then
            objElement = New essiImage
            Dim uImag As essiImage = frm.Controls.Item(aResults(2))
            objElement.uProperties.Location = uImag.uProperties.Location
            objElement.uProperties.ElementSize = uImag.uProperties.ElementSize
            objElement.uProperties.Angle = uImag.uProperties.Angle
            objElement.uProperties.ElementBorder = uImag.uProperties.ElementBorder
        ElseIf sType = "Came" Or sType = "Sign" Then
            ' Camera and signature elements both read from an essiPlaceholder control but get
            ' their own copy type.
            If sType = "Came" Then objElement = New essiCam Else objElement = New essiSig
            Dim uPlaceholder As essiPlaceholder = frm.Controls.Item(aResults(2))
            objElement.uProperties.Location = uPlaceholder.uProperties.Location
            objElement.uProperties.ElementSize = uPlaceholder.uProperties.ElementSize
            objElement.uProperties.Angle = uPlaceholder.uProperties.Angle
            objElement.uProperties.ElementBorder = uPlaceholder.uProperties.ElementBorder
            objElement.uProperties.NamingLink = uPlaceholder.uProperties.NamingLink
        ElseIf sType = "Rich" Then
            objElement = New essiRTB
            Dim uRTB As essiRTB = frm.Controls.Item(aResults(2))
            objElement.uProperties.Location = uRTB.uProperties.Location
            objElement.uProperties.ElementSize = uRTB.uProperties.ElementSize
            ' Rich text copies only position, size and its RTF content.
            objElement.Rtf = uRTB.Rtf
        End If

        ' Bind local copy, not actual live copy
        PropertyGrid1.SelectedObject = objElement.uProperties

        ' Setup TreeView for fields and clear list
        ListView1.Items.Clear()
        ' Both lists are cleared before filling, so every load starts with only the saved rules
        ' and a fresh field tree.
        tvFields.Nodes.Clear()

        ' Load the Database Field Selector
        CopyFieldTree()

        ' Load Conditions for current Symbol (if any)
        Dim sCond As String = GetConditions(lblElement.Text)
        ' Saved rules are split on "|" and empty pieces are skipped, which drops the trailing
        ' separator that btnSave_Click writes.
        If sCond.Length > 1 Then
            For Each item As String In sCond.Split("|"c)
                If item.Length > 0 Then
                    Dim lvItem As New ListViewItem
                    lvItem.Text = item
                    ' Image index 2 matches the icon used for rules added in
                    ' PropertyGrid1_PropertyValueChanged.
                    lvItem.ImageIndex = 2
                    ListView1.Items.Add(lvItem)
                End If
            Next
        End If

        ' From here on, field, operator and value changes rebuild the IF text.
        bIsLoading = False
    End Sub

    ''' <summary>
    ''' Copies each child of originalNode under rootNode, keeping its Tag and both image indexes,
    ''' then recurses so the whole subtree is reproduced.
    ''' </summary>
    Private Sub IterateFieldNodes(originalNode As TreeNode, rootNode As TreeNode)
        ' Recursively add nodes to TreeView
        For Each Node As TreeNode In originalNode.Nodes
            Dim newNode As New TreeNode(Node.Text)
            newNode.Tag = Node.Tag
            newNode.ImageIndex = Node.ImageIndex
            newNode.SelectedImageIndex = Node.SelectedImageIndex

            ' Add node to list
            tvFields.SelectedNode = rootNode
            ' The parent is reached by selecting it, which raises tvFields_AfterSelect; during
            ' load bIsLoading makes that a no-op.
            tvFields.SelectedNode.Nodes.Add(newNode)

            ' Iterate down through node children
            IterateFieldNodes(Node, newNode)
        Next
    End Sub

    ''' <summary>
    ''' Top-level nodes keep only their text and Tag, while deeper levels also keep their icons
    ''' through IterateFieldNodes.
    ''' </summary>
    Private Sub CopyFieldTree()
        For Each Node As TreeNode In frmDB.tvData.Nodes
            Dim newNode As New TreeNode(Node.Text)
            newNode.Tag = Node.Tag

            ' Add node to list
            tvFields.Nodes.Add(newNode)

            ' Call recursive iterator on children
            IterateFieldNodes(Node, newNode)
        Next
    End Sub

    Private Sub tvFields_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvFields.AfterSelect
        If bIsLoading Then Exit Sub
        BuildIF()
    End Sub

    ''' <summary>
    ''' Composes the condition from the selected field's Tag, the checked operator and the typed
    ''' value, for example "IF LastName = [Smith]".
    ''' </summary>
    Private Sub BuildIF()
        If bIsLoading = True Then Exit Sub

        ' A node with an empty Tag is not a field, so the condition is cleared, which blocks new
        ' rules until a field is picked.
        If Len(tvFields.SelectedNode.Tag) = 0 Then
            lblIf.Text = ""
        Else
            lblIf.Text = "IF " & tvFields.SelectedNode.Tag
            ' If no operator button is checked, the text has no operator between the field and the
            ' value.
            If rbEqual.Checked Then
                lblIf.Text &= " = "
            ElseIf rbNotEqual.Checked Then
                lblIf.Text &= " ≠ "
            ElseIf rbLess.Checked Then
                lblIf.Text &= " < "
            ElseIf rbGreater.Checked Then
                lblIf.Text &= " > "
            End If
            lblIf.Text &= "[" & txtDataValue.Text & "]"
        End If
    End Sub

    Private Sub rbEqual_CheckedChanged(sender As Object, e As EventArgs) Handles rbEqual.CheckedChanged
        BuildIF()
    End Sub

    Private Sub rbGreater_CheckedChanged(sender As Object, e As EventArgs) Handles rbGreater.CheckedChanged
        BuildIF()
    End Sub

    Private Sub rbLess_CheckedChanged(sender As Object, e As EventArgs) Handles rbLess.CheckedChanged
        BuildIF()
    End Sub

    Private Sub rbNotEqual_CheckedChanged(sender As Object, e As EventArgs) Handles rbNotEqual.CheckedChanged
        BuildIF()
    End Sub

    Private Sub txtDataValue_TextChanged(sender As Object, e As EventArgs) Handles txtDataValue.TextChanged
        BuildIF()
    End Sub

    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As Object, _
     ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) _
     Handles PropertyGrid1.PropertyValueChanged

        ' A property change is recorded as a rule only after a condition exists; otherwise the
        ' copy is still changed but no rule is added.
        If lblIf.Text.Length = 0 Then
            MsgBox("Must set data condition first.")
            Exit Sub
        End If

        Dim lvItem As New ListViewItem
        Dim sMsg As String = ""

        Select Case e.ChangedItem.Label

            Case "ElementFont"
                ' Font2String reduces the font to text for the rule entry.
                sMsg = Font2String(CType(e.ChangedItem.Value, Font))
            Case "ElementSize"
                sMsg = e.ChangedItem.Value.ToString
                ' Size text like "{Width=100, Height=50}" becomes "100, 50".
                sMsg = sMsg.Replace("{Width=", "")
                sMsg = sMsg.Replace("Height=", "")
                sMsg = sMsg.Replace("}", "")
            Case "Location"
                sMsg = e.ChangedItem.Value.ToString
                ' Point text like "{X=10,Y=20}" becomes "10,20".
                sMsg = sMsg.Replace("{X=", "")
                sMsg = sMsg.Replace("Y=", "")
                sMsg = sMsg.Replace("}", "")
            Case "BackColor", "FontColor", "BorderColor", "FillColor"
                Dim c As Color = CType(e.ChangedItem.Value, Color)
                ' Colors are stored as their ARGB integer, converted implicitly to text.
                sMsg = c.ToArgb
            Case "ImageFile"
                If objElement.Image Is Nothing Then
                    sMsg = "(none)"
                Else
                    ' The copy's image is written as a JPEG at ConditionImageName's path, and only
                    ' the file name goes into the rule; a failed save is ignored and the name is
                    ' still recorded.
                    Dim sFullName As String = ConditionImageName(lblElement.Text)
                    Try
                        objElement.Image.Save(sFullName, Imaging.ImageFormat.Jpeg)
                    Catch exE As Exception
                    End Try
                    sMsg = System.IO.Path.GetFileName(sFullName)
                End If
            Case "Angle", "CurveCorners"
                sMsg = CStr(e.ChangedItem.Value)
            Case Else
                sMsg = e.ChangedItem.Value.ToString
        End Select

        ' A rule reads like "IF LastName = [Smith] Change (Angle->90)"; loading and saving keep
        ' this text as it is.
        lvItem.Text = lblIf.Text & " Change (" & e.ChangedItem.Label & "->" & sMsg & ")"
        lvItem.ImageIndex = 2
        ListView1.Items.Add(lvItem)

    End Sub

    Private Sub ListView1_KeyDown(sender As Object, e As KeyEventArgs) Handles ListView1.KeyDown
        ' The Delete key removes the selected rules from the list only; they stay stored until
        ' btnSave_Click writes the list.
        If e.KeyCode = Keys.Delete Then
            If ListView1.SelectedItems.Count > 0 Then
                For Each lvItem As ListViewItem In ListView1.SelectedItems
                    ListView1.Items.Remove(lvItem)
                Next
            End If
        End If
    End Sub
End Class
