''' <summary>
''' Builds a row-filter expression from the user's choices and passes it to frmMain.doDataFilter. On
''' load the list shows frmMain.gridDB1's column names; picking one puts its name in GroupBox1.Text,
''' which every handler reads as the current column and which must be set before any clause is
''' added. Each of three condition rows (combo, value box, And radio) appends a clause to txtResult
''' through AddFilters. Blank and not-blank clauses are added when the combo changes, and
''' value-based clauses are added through AddCondition when the value box loses focus. OK flattens
''' the text onto one line and hands it on.
''' </summary>
Public Class frmFilterData

    Private Sub frmFilterData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        addColumnName(lstExternal, frmMain.gridDB1)
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        ' Closed, not disposed, inside its modal loop: under Mono a dialog disposed there leaves the
        ' main window disabled. Its opener (weltevelMenu.btnFilter) disposes it.
        Me.Close()
    End Sub

    Private Sub addColumnName(ByVal lstControl As ListBox, ByVal grdControl As DataGridView)
        ' Columns are listed in grid order by their Name, not their header text.
        For i As Short = 0 To grdControl.ColumnCount - 1
            lstControl.Items.Add(grdControl.Columns.Item(i).Name)
        Next
    End Sub


    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        txtResult.Text = ""
    End Sub

    Private Sub lstExternal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstExternal.SelectedIndexChanged
        ' GroupBox1's caption is the only record of the chosen column; the clause builders below
        ' read it back from here.
        GroupBox1.Text = lstExternal.Text
    End Sub


    Private Sub cboCondition1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCondition1.SelectedIndexChanged
        If GroupBox1.Text = "" Then Exit Sub
        If cboCondition1.Text = "Is blank" Then
            txtValue1.Enabled = False
            ' Blank matches both NULL and an empty string. No value is needed, so the filter is
            ' added at once, in parentheses so an AND before it holds, and the value box is disabled.
            ' Not blank compares the value as text, so a number column filters too.
            AddFilters(rbAnd1.Checked, "([" & GroupBox1.Text & "] IS NULL OR [" & GroupBox1.Text & "] = '')")
        ElseIf cboCondition1.Text = "Is not blank" Then
            txtValue1.Enabled = False
            AddFilters(rbAnd1.Checked, "([" & GroupBox1.Text & "] IS NOT NULL AND Convert([" & GroupBox1.Text & "], 'System.String') > '')")
        Else
            ' Every other condition needs a value, so its clause is added later, from the value
            ' box's LostFocus handler.
            txtValue1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same as row 1, using row 2's controls and its rbAnd2 join choice.
    ''' </summary>
    Private Sub cboCondition2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCondition2.SelectedIndexChanged
        If GroupBox1.Text = "" Then Exit Sub
        If cboCondition2.Text = "Is blank" Then
            txtValue2.Enabled = False
            AddFilters(rbAnd2.Checked, "([" & GroupBox1.Text & "] IS NULL OR [" & GroupBox1.Text & "] = '')")
        ElseIf cboCondition2.Text = "Is not blank" Then
            txtValue2.Enabled = False
            AddFilters(rbAnd2.Checked, "([" & GroupBox1.Text & "] IS NOT NULL AND Convert([" & GroupBox1.Text & "], 'System.String') > '')")
        Else
            txtValue2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same as row 1, using row 3's controls and its rbAnd3 join choice.
    ''' </summary>
    Private Sub cboCondition3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCondition3.SelectedIndexChanged
        If GroupBox1.Text = "" Then Exit Sub
        If cboCondition3.Text = "Is blank" Then
            txtValue3.Enabled = False
            AddFilters(rbAnd3.Checked, "([" & GroupBox1.Text & "] IS NULL OR [" & GroupBox1.Text & "] = '')")
        ElseIf cboCondition3.Text = "Is not blank" Then
            txtValue3.Enabled = False
            AddFilters(rbAnd3.Checked, "([" & GroupBox1.Text & "] IS NOT NULL AND Convert([" & GroupBox1.Text & "], 'System.String') > '')")
        Else
            txtValue3.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The joiner goes between the existing text and the new clause, so the first clause's And/Or
    ''' choice is never used. For example, "[Name] = 'A'" plus "[Age] &gt; '5'" with And unchecked
    ''' gives "[Name] = 'A'", "OR" and "[Age] &gt; '5'" on separate lines.
    ''' </summary>
    Private Sub AddFilters(ByVal sJoin As Boolean, ByVal sFilter As String)
        If txtResult.Text = "" Then
            txtResult.Text = sFilter
        Else
            ' The duplicate test is a substring match, so a clause found anywhere in the text,
            ' even inside a longer clause, is not added again.
            If Not txtResult.Text.Contains(sFilter) Then
                txtResult.Text &= vbCrLf
                If sJoin = True Then
                    txtResult.Text &= "AND" & vbCrLf
                Else
                    txtResult.Text &= "OR" & vbCrLf
                End If
                txtResult.Text &= sFilter
            End If
        End If
    End Sub

    Private Sub txtValue1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValue1.LostFocus
        ' Nothing is added until both a column and a value exist. Refocusing an unchanged box is
        ' harmless because AddFilters drops repeats.
        If txtValue1.Text = "" Or GroupBox1.Text = "" Then Exit Sub
        AddCondition(txtValue1, cboCondition1)
    End Sub

    Private Sub txtValue2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValue2.LostFocus
        If txtValue2.Text = "" Or GroupBox1.Text = "" Then Exit Sub
        AddCondition(txtValue2, cboCondition2)
    End Sub

    Private Sub txtValue3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValue3.LostFocus
        If txtValue3.Text = "" Or GroupBox1.Text = "" Then Exit Sub
        AddCondition(txtValue3, cboCondition3)
    End Sub

    Private Sub AddCondition(ByVal txtControl As TextBox, ByVal cboControl As ComboBox)
        Dim sBuildCondition As String = ""
        ' Single quotes are doubled so the value stays inside its quoted literal; O'Brien becomes
        ' 'O''Brien'.
        Dim sValue As String = txtControl.Text.Replace("'", "''")
        Select Case cboControl.Text
            Case "Equals" 'Option="Equals" then
                sBuildCondition = "= '" & sValue & "'"
            Case "Does not equal" 'Option="Does not equal" then
                sBuildCondition = "<> '" & sValue & "'"
            Case "Greater than" 'Option="Greater than" then
                sBuildCondition = "> '" & sValue & "'"
            Case "Less than" 'Option="Less than" then
                sBuildCondition = "< '" & sValue & "'"
            Case "Contains" 'Option="Contains" then
                ' % is the LIKE wildcard; Contains "ab" gives LIKE '%ab%', Begins with gives LIKE
                ' 'ab%'.
                sBuildCondition = "LIKE '%" & sValue & "%'"
            Case "Does not contain" 'Option="Does not contain" then
                sBuildCondition = "NOT LIKE '%" & sValue & "%'"
            Case "Begins with" 'Option="Begins with" then
                sBuildCondition = "LIKE '" & sValue & "%'"
            Case "Ends with" 'Option="Ends with" then
                sBuildCondition = "LIKE '%" & sValue & "'"
        End Select
        ' With no condition chosen yet there is nothing to add.
        If sBuildCondition = "" Then Exit Sub
        ' The value box's identity picks the And radio of the same row; any box that is not row 2
        ' or row 3 falls back to row 1.
        Dim rbJoin As RadioButton = rbAnd1
        If txtControl Is txtValue2 Then
            rbJoin = rbAnd2
        ElseIf txtControl Is txtValue3 Then
            rbJoin = rbAnd3
        End If
        AddFilters(rbJoin.Checked, "[" & GroupBox1.Text & "] " & sBuildCondition)

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Not txtResult.Text = "" Then
            ' Line breaks become spaces, so "A", "AND" and "B" on three lines become "A AND B".
            Call frmMain.doDataFilter(txtResult.Text.Replace(vbCrLf, " "))
        End If
        ' The dialog closes whether or not a filter was sent.
        Me.Close()
    End Sub

End Class
