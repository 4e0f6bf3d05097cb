' Lets the user pick, order and filter the columns of the Jet table tblESSI, and shows the rows in
' a ReportViewer whose layout is built at run time. On load, the table's schema fills the checked
' list. Get Data then queries the table, builds a report definition from all and checked columns,
' binds the rows to it, and enables the three filter rows. The filter button rebuilds a
' parameterised WHERE clause from those rows and reloads through the same path. So m_strFilter and
' m_filterParams persist between loads and must stay in step.
Imports System.Data.OleDb
Imports System.IO

Public Class rptMain

    ''' <summary>
    ''' Last successfully filled data set, with table "ESSI"; the viewer binds to it and
    ''' AddCondition reads its column types.
    ''' </summary>
    Dim m_dataSet As DataSet
    ''' <summary>
    ''' Generated report definition; it is replaced and the old one disposed on each load.
    ''' </summary>
    Dim m_rdl As MemoryStream
    ''' <summary>
    ''' Every column of tblESSI, taken once from the schema at load time.
    ''' </summary>
    Dim m_allFields As List(Of String)
    ''' <summary>
    ''' Checked columns in their list order at the last load; this order feeds the report generator
    ''' and the filter field boxes.
    ''' </summary>
    Dim m_selectedFields As List(Of String)
    ''' <summary>
    ''' Either empty or " WHERE ..." with one "?" per value in m_filterParams.
    ''' </summary>
    Dim m_strFilter As String = ""
    ''' <summary>
    ''' Values for the "?" placeholders, in the order they appear in m_strFilter, because OLE DB
    ''' parameters are positional.
    ''' </summary>
    Dim m_filterParams As New List(Of Object)

    Private Sub rptMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetGlobalVariables()
        GetFieldList()

        Label3.Text = Label3.Text & vbCrLf & vbCrLf & "* Check the box of the field name for including in the report."
    End Sub

    Private Sub GetFieldList()
        Try
            Using oleDbConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gCustomDB & ";")
                Try
                    oleDbConnection.Open()
                    ' The restriction array is catalog, schema and table, so only the columns of
                    ' tblESSI come back.
                    Dim schemaTable As DataTable = oleDbConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, "tblESSI"})
                    Dim schemaRow As DataRow
                    m_allFields = New List(Of String)
                    For Each schemaRow In schemaTable.Rows
                        flbFields.Items.Add(schemaRow("COLUMN_NAME").ToString())
                        m_allFields.Add(schemaRow("COLUMN_NAME").ToString())
                    Next
                    For i = 0 To flbFields.Items.Count - 1
                        ' Every column starts checked except these three.
                        If Not (flbFields.Items(i) = "PhotoLink" Or flbFields.Items(i) = "SignatureLink" Or flbFields.Items(i) = "CustomID") Then
                            flbFields.SetItemChecked(i, True)
                        End If
                    Next
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "General Error")
                End Try
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnGetData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetData.Click
        ' With nothing checked, nothing loads, and the filter panel stays disabled.
        If flbFields.CheckedItems.Count = 0 Then Exit Sub
        LoadRptData()
        UpdateFieldCBO()
        Panel1.Enabled = True
        btnDoFilter.Enabled = True
    End Sub

    Private Sub ShowReport()
        ' Reset clears the previous definition and data sources, so the Add below does not stack a
        ' second "ESSI" source.
        ReportViewer1.Reset()
        ReportViewer1.LocalReport.LoadReportDefinition(m_rdl)
        ReportViewer1.LocalReport.DataSources.Add(New Microsoft.Reporting.WinForms.ReportDataSource("ESSI", m_dataSet.Tables("ESSI").DefaultView))
        ReportViewer1.RefreshReport()
    End Sub

    Private Sub LoadRptData()
        ' Fill opens and closes the connection itself if it is closed; the Finally only makes sure
        ' it ends closed.
        Dim oleDbConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gCustomDB & ";")
        Try
            ' A failed Fill keeps the last loaded data set, whose column types AddCondition reads.
            Dim dataSet As New DataSet()
            ' Unfiltered when m_strFilter is empty; otherwise the WHERE text is appended and its
            ' values are bound below in the same order.
            Dim adapter As New OleDbDataAdapter("Select * from tblESSI" & m_strFilter, oleDbConnection)
            For Each filterParam As Object In m_filterParams
                adapter.SelectCommand.Parameters.AddWithValue("?", filterParam)
            Next
            adapter.Fill(dataSet, "ESSI")
            m_dataSet = dataSet

            m_selectedFields = New List(Of String)
            ' CheckedItems follows the current list order, which the Up/Down handling can
            ' rearrange.
            For i = 0 To flbFields.CheckedItems.Count - 1
                m_selectedFields.Add(flbFields.CheckedItems(i).ToString)
            Next

            If Not (m_rdl Is Nothing) Then m_rdl.Dispose()
            m_rdl = GenerateRdl(m_allFields, m_selectedFields)
            DumpRdl(m_rdl)

            ShowReport()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not (oleDbConnection Is Nothing) Then
                oleDbConnection.Close()
            End If
        End Try
    End Sub

    Private Function GenerateRdl(ByVal allFields As List(Of String), ByVal selectedFields As List(Of String)) As MemoryStream
        Dim stream As New MemoryStream()

        Dim generator As New RdlGenerator
        generator.AllFields = allFields
        generator.SelectedFields = selectedFields
        generator.WriteXml(stream)
        ' Rewound so LoadReportDefinition in ShowReport reads from the start.
        stream.Position = 0

        Return stream
    End Function

    Private Sub DumpRdl(ByVal rdl As MemoryStream)
        Return
    End Sub

    Private Sub flbFields_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flbFields.KeyDown
        Dim action As Int32 = 0
        If e.KeyCode = Keys.Down Then
            action = 1
        End If
        If e.KeyCode = Keys.Up Then
            action = -1
        End If
        If action <> 0 Then
            ' Moves stop at either end: Up at index 0 and Down at the last index do nothing.
            If (action = -1 And flbFields.SelectedIndex > 0) Or (action = 1 And flbFields.SelectedIndex < flbFields.Items.Count - 1) Then
                Dim selIndex As Int32 = flbFields.SelectedIndex
                Dim item As String = CStr(flbFields.Items(selIndex))
                Dim isChecked As Boolean = flbFields.GetItemChecked(selIndex)
                ' Removing an item drops its check state, so it is saved first and restored at the
                ' new position.
                flbFields.Items.RemoveAt(selIndex)
                flbFields.Items.Insert(selIndex + action, item)
                flbFields.SetItemChecked(selIndex + action, isChecked)
            End If
        End If
    End Sub

    Private Sub UpdateFieldCBO()
        ' Only fields in the last loaded report can be filtered on.
        cboField1.Items.Clear()
        cboField2.Items.Clear()
        cboField3.Items.Clear()

        Dim field As String

        For Each field In m_selectedFields
            cboField1.Items.Add(field)
            cboField2.Items.Add(field)
            cboField3.Items.Add(field)
        Next
    End Sub

    Private Sub btnDoFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDoFilter.Click
        ' Cleared before validation. If the first row is incomplete, nothing reloads, but the next
        ' Get Data runs unfiltered.
        m_strFilter = ""
        m_filterParams = New List(Of Object)

        ' A row is complete when field and condition are chosen and a value is typed, except for
        ' "Is blank" and "Is not blank", which need none.
        If cboField1.Text = "" Or cboCondition1.Text = "" Or (txtValue1.Text = "" And Not cboCondition1.Text.EndsWith("blank")) Then Exit Sub

        ' Row 1 is required; rows 2 and 3 are added only when complete, each joined by its AND/OR
        ' choice.
        AddCondition(txtValue1, cboCondition1, cboField1.Text)

        If Not (cboField2.Text = "" Or cboCondition2.Text = "" Or (txtValue2.Text = "" And Not cboCondition2.Text.EndsWith("blank"))) Then
            AddCondition(txtValue2, cboCondition2, cboField2.Text)
        End If

        If Not (cboField3.Text = "" Or cboCondition3.Text = "" Or (txtValue3.Text = "" And Not cboCondition3.Text.EndsWith("blank"))) Then
            AddCondition(txtValue3, cboCondition3, cboField3.Text)
        End If

        ' Conditions get no parentheses, so AND binds tighter than OR. For example, row1 Name
        ' Equals A, row2 OR City Contains X, row3 AND Age Greater than 30 gives "[Name] = ? OR
        ' [City] LIKE ? AND [Age] > ?", with values "A", "%X%" and 30.0.
        m_strFilter = " WHERE " & m_strFilter

        LoadRptData()
    End Sub

    Private Sub AddCondition(ByVal txtControl As TextBox, ByVal cboControl As ComboBox, ByVal strFieldName As String)
        Dim strCondition As String = ""
        Dim paramValue As Object = Nothing
        Select Case cboControl.Text
            Case "Equals"
                strCondition = "= ?"
                paramValue = txtControl.Text

            Case "Does not equal"
                strCondition = "<> ?"
                paramValue = txtControl.Text

            Case "Greater than"
                strCondition = "> ?"
                paramValue = txtControl.Text

            Case "Less than"
                strCondition = "< ?"
                paramValue = txtControl.Text

            Case "Contains"
                ' The pattern goes in the parameter value, and the typed text is never joined into
                ' the SQL.
                strCondition = "LIKE ?"
                paramValue = "%" & txtControl.Text & "%"

            Case "Does not contain"
                strCondition = "NOT LIKE ?"
                paramValue = "%" & txtControl.Text & "%"

            Case "Begins with"
                strCondition = "LIKE ?"
                paramValue = txtControl.Text & "%"

            Case "Ends with"
                strCondition = "LIKE ?"
                paramValue = "%" & txtControl.Text

            Case "Is blank"
                ' No value is set, so no parameter is added, keeping placeholders and values
                ' aligned.
                strCondition = "Is Null"

            Case "Is not blank"
                strCondition = "Is not Null"

        End Select

        ' The column type comes from the last loaded data set. It decides whether the typed text
        ' is sent as a date, a number or a string; a typed name that is no column leaves it as typed.
        Select Case m_dataSet.Tables(0).Columns(strFieldName)?.DataType.FullName
            Case "System.DateTime"
                If TypeOf paramValue Is String AndAlso IsDate(paramValue) Then paramValue = CDate(paramValue)

            Case "System.Integer", "System.Int32"
                ' Converting lets the comparison run on numbers; for example, "30" becomes 30.0
                ' instead of a string compared as text.
                If TypeOf paramValue Is String AndAlso IsNumeric(paramValue) Then paramValue = CDbl(paramValue)

        End Select

        ' The row is identified by the text box's name; that decides the AND/OR prefix and which
        ' combo's field name is bracketed into the SQL.
        If txtControl.Name = "txtValue1" Then
            strCondition = "[" & cboField1.Text & "] " & strCondition
        ElseIf txtControl.Name = "txtValue2" Then
            If rbAnd2.Checked Then
                strCondition = " AND [" & cboField2.Text & "] " & strCondition
            Else
                strCondition = " OR [" & cboField2.Text & "] " & strCondition
            End If
        ElseIf txtControl.Name = "txtValue3" Then
            If rbAnd3.Checked Then
                strCondition = " AND [" & cboField3.Text & "] " & strCondition
            Else
                strCondition = " OR [" & cboField3.Text & "] " & strCondition
            End If
        End If
        m_strFilter = m_strFilter & strCondition
        ' Skipped for the blank tests, which have no "?".
        If paramValue IsNot Nothing Then m_filterParams.Add(paramValue)
    End Sub

    Private Sub cboField1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboField1.SelectedIndexChanged

    End Sub

End Class
