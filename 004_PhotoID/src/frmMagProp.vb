''' <summary>
''' Edits the three MagTrack strings kept on frmMain.lProperties. On load, each string is split on
''' line feeds into start, body and end text boxes, and the field combo boxes are filled from the
''' tree on frmDB. The Add buttons insert the chosen field name into a track box at the caret. Save
''' joins each track's three boxes back together with line feeds, writes them to the properties and
''' closes the form. Close exits without writing anything, so edits are discarded.
''' </summary>
Public Class frmMagProp

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmMagProp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sSplit As String()

        ' Three parts fill start, body and end, so "%" LF "ABC" LF "?" shows as "%", "ABC" and
        ' "?". An empty string gives one part, which goes into the body. Two parts, or more than
        ' three, leave all three boxes blank.
        sSplit = frmMain.lProperties.MagTrack1.Split(ControlChars.Lf)

        If sSplit.Length = 3 Then
            txtT1Start.Text = sSplit(0)
            txtTrack1.Text = sSplit(1)
            txtT1End.Text = sSplit(2)
        ElseIf sSplit.Length = 1 Then
            txtTrack1.Text = sSplit(0)
        End If

        sSplit = frmMain.lProperties.MagTrack2.Split(ControlChars.Lf)

        If sSplit.Length = 3 Then
            txtT2Start.Text = sSplit(0)
            txtTrack2.Text = sSplit(1)
            txtT2End.Text = sSplit(2)
        ElseIf sSplit.Length = 1 Then
            txtTrack2.Text = sSplit(0)
        End If

        sSplit = frmMain.lProperties.MagTrack3.Split(ControlChars.Lf)

        If sSplit.Length = 3 Then
            txtT3Start.Text = sSplit(0)
            txtTrack3.Text = sSplit(1)
            txtT3End.Text = sSplit(2)
        ElseIf sSplit.Length = 1 Then
            txtTrack3.Text = sSplit(0)
        End If

        ' Runs after the track boxes are filled, so a failure while building the field lists
        ' cannot stop the tracks from loading.
        Call GetFieldListEX()
    End Sub

    Private Sub btnAddFT1_Click(sender As Object, e As EventArgs) Handles btnAddFT1.Click
        Dim sTmp As String
        ' A blank or whitespace-only choice inserts nothing, but other text is inserted untrimmed.
        If Trim(cboFields1.Text) = "" Then Exit Sub
        sTmp = txtTrack1.Text
        ' Inserts at SelectionStart, so selected text stays and the field goes in front of it.
        sTmp = sTmp.Insert(txtTrack1.SelectionStart, cboFields1.Text)
        txtTrack1.Text = sTmp
    End Sub

    Private Sub btnAddFT2_Click(sender As Object, e As EventArgs) Handles btnAddFT2.Click
        Dim sTmp As String
        If Trim(cboFields2.Text) = "" Then Exit Sub
        sTmp = txtTrack2.Text
        sTmp = sTmp.Insert(txtTrack2.SelectionStart, cboFields2.Text)
        txtTrack2.Text = sTmp
    End Sub

    Private Sub btnAddFT3_Click(sender As Object, e As EventArgs) Handles btnAddFT3.Click
        Dim sTmp As String
        If Trim(cboFields3.Text) = "" Then Exit Sub
        sTmp = txtTrack3.Text
        sTmp = sTmp.Insert(txtTrack3.SelectionStart, cboFields3.Text)
        txtTrack3.Text = sTmp
    End Sub

    Private Sub btnSC_Click(sender As Object, e As EventArgs) Handles btnSC.Click
        ' Always writes all three parts, even empty ones. An empty start and end give LF "ABC" LF,
        ' which reloads through the three-part branch.
        frmMain.lProperties.MagTrack1 = txtT1Start.Text & vbLf & txtTrack1.Text & vbLf & txtT1End.Text
        frmMain.lProperties.MagTrack2 = txtT2Start.Text & vbLf & txtTrack2.Text & vbLf & txtT2End.Text
        frmMain.lProperties.MagTrack3 = txtT3Start.Text & vbLf & txtTrack3.Text & vbLf & txtT3End.Text
        Me.Close()
    End Sub

    Private Sub GetFieldListEX()
        Dim tnNR As TreeNode, tv As TreeView
        Try
            tv = frmDB.tvData
            cboFields1.Items.Clear()
            cboFields2.Items.Clear()
            cboFields3.Items.Clear()
            ' Lists only the direct children of the first root node. If the tree has no root, the
            ' exception is caught and the combos stay empty.
            For Each tnNR In tv.Nodes(0).Nodes
                cboFields1.Items.Add(tnNR.Tag)
                cboFields2.Items.Add(tnNR.Tag)
                cboFields3.Items.Add(tnNR.Tag)
            Next tnNR
        Catch ex As Exception
        End Try
    End Sub

End Class
