' Main MDI window that hosts the layout editor and a data panel bound either to an Access file
' through OLE DB ("Custom" mode) or to an ODBC data source named in configuration. Each load fills
' the grid through a data adapter whose command builder supplies the insert, update and delete
' commands. UpdateDBGrid writes edits back when a cell changes, the grid validates, the panel
' hides, a sub-form opens or the window closes. Filters go through SetGridFilter, which targets
' the DataTable view or the BindingSource depending on the mode. The shared gIsLoading flag stops
' saves and property reactions while data or a layout is loading.
Imports System.Data.OleDb
Imports System.Data.Odbc


Public Class frmMain
    ''' <summary>
    ''' Layout properties: ValueChanged drives back-face and orientation changes, and the DBMode
    ''' string ("None", "Custom", "ODBC") picks the path every data method takes.
    ''' </summary>
    Public WithEvents lProperties As New clsLayout
    ''' <summary>
    ''' Set by a mouse click on a node and cleared in AfterSelect, so SelectLayer runs only for
    ''' selections made by clicking, not for ones set from code.
    ''' </summary>
    Private m_NodeClicked As Boolean = False
    ''' <summary>
    ''' In ODBC mode the grid binds to this wrapper around tblODBC, so its Filter property does the
    ''' filtering.
    ''' </summary>
    Public bsODBC As New BindingSource
    ''' <summary>
    ''' Replaced on each fetch; pnlDB_VisibleChanged compares its SelectCommand text with the wanted
    ''' query to skip a refetch of the same table.
    ''' </summary>
    Public daODBC As New OdbcDataAdapter
    Dim tblODBC As New DataTable
    Public bsCustom As New BindingSource
    ''' <summary>
    ''' Declared WithEvents so daDBCustom_RowUpdated can copy new identity values into inserted
    ''' rows; it stays Nothing until the first Custom load, which is how the panel knows to fetch.
    ''' </summary>
    Public WithEvents daDBCustom As OleDbDataAdapter

#Region "MDI Form Events"
    Private Sub frmMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        ' While the panel is disabled and the picture form exists, a click on the main window
        ' brings that form to the front instead of re-enabling the controls.
        If pnlDB.Enabled = False And Not frmPic Is Nothing Then
            frmPic.TopMost = True
        Else
            EnableControls(True)
        End If
    End Sub

    Private Sub frmMain_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            ' A failure closing the picture form is swallowed so disposal still completes.
            If Not frmPic Is Nothing Then frmPic.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The grid is written only when the panel is showing, because hiding it has already saved.
        SaveXMLConfig()
        If pnlDB.Visible Then UpdateDBGrid()
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        OptionListClass.GetPrinterList()
        Try
            tssWorkspace.Text = gWorkspace

            pnlDB.Visible = False
            frmDB.MdiParent = Me
            ' The data form takes the panel's size minus the property splitter's size and docks at
            ' the right edge.
            frmDB.Size = pnlDB.Size - scProperty.Size
            frmDB.Dock = DockStyle.Right
            frmDB.Show()

            ' Load errors are logged, but the window is still shown and gIsOpened is still set.
            If gLayout2Open <> "" Then LoadLayout()
        Catch ex As Exception
            ErrorLog("frmMain_Load !" & ex.Message)
        End Try
        Me.Visible = True
        gIsOpened = True
    End Sub

    Private Sub lProperties_ValueChanged(ByVal PropChange As String) Handles lProperties.ValueChanged
        'called from Properties
        If gIsLoading Then Exit Sub
        ' PropChange names the changed property; only Back and Orientation cause work here.
        Select Case PropChange
            Case "Back"
                If lProperties.Back = True Then
                    CreateBackFace()
                Else
                    DeleteBackFace()
                End If
            Case "Orientation"
                gFormFront.SetOrientation()
                ' The back face exists only while Back is True, so only then is it reoriented.
                If lProperties.Back = True Then gFormBack.SetOrientation()
        End Select
    End Sub

    Private Sub tssLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tssLabel2.Click
        FolderBrowser.Description = "Select the directory for workspace."
        If FolderBrowser.ShowDialog() = DialogResult.OK Then
            tssWorkspace.Text = FolderBrowser.SelectedPath
            ' The trailing backslash matters because paths are built by plain concatenation, e.g.
            ' workspace & "Layout1.layout".
            If tssWorkspace.Text.EndsWith("\") = False Then tssWorkspace.Text = tssWorkspace.Text & "\"
            gWorkspace = tssWorkspace.Text
            Dim result As MsgBoxResult = MsgBox("Workspace location changed." & vbNewLine & _
                                                "Select OK to create new layout." & vbNewLine & _
                                                "Select Cancel to open existing.", MsgBoxStyle.OkCancel, _
                                                "Change Warning")
            If result = MsgBoxResult.Ok Then
                Dim sLayout As String = GetInput("Enter new layout name...", True, True)
                ' An empty name falls back to Layout1: it is opened if its file exists, otherwise
                ' created.
                If sLayout <> "" Then
                    CreateNewLayout(sLayout)
                Else
                    If My.Computer.FileSystem.FileExists(tssWorkspace.Text _
                                    & "Layout1.layout") Then
                        gLayout2Open = "Layout1"
                        LoadLayout()
                    Else
                        CreateNewLayout("Layout1")
                    End If
                End If
            Else
                gLayout2Open = ""
                ' gLayout2Open is cleared first, so a layout counts as chosen only if the dialog
                ' returns OK and also sets a name.
                result = frmOpen.ShowDialog()
                If result = MsgBoxResult.Ok And gLayout2Open <> "" Then
                    LoadLayout()
                Else
                    'no layout selected default to Layout1
                    If My.Computer.FileSystem.FileExists(tssWorkspace.Text _
                                    & "Layout1.layout") Then
                        gLayout2Open = "Layout1"
                        LoadLayout()
                    Else
                        CreateNewLayout("Layout1")
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub tvProperty_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvProperty.AfterSelect
        'a timing issue with property loading ? Need to let vals load first
        If m_NodeClicked Then
            m_NodeClicked = False
            SelectLayer()
        End If
    End Sub

    Private Sub tvProperty_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvProperty.NodeMouseClick
        m_NodeClicked = True
    End Sub

    Public Sub RemoveNode()
        ' The node removes itself: Mono's Nodes.Remove looks only among the root nodes.
        tvProperty.SelectedNode.Remove()
    End Sub

    Private Sub pnlDB_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlDB.VisibleChanged
        If pnlDB.Visible Then
            Dim cmdSelect As String
            Dim cmdStr As String
            cmdSelect = ""
            cmdStr = ""
            ' "None" disables batch printing and unbinds the grid; the other modes fetch data only
            ' when needed.
            If lProperties.DBMode = "None" Then
                WeltevelMenu1.btnBatch.Enabled = False
                gridDB1.DataSource = Nothing
            ElseIf lProperties.DBMode = "Custom" Then
                ' Custom data is fetched once; later showings reuse the loaded dataset.
                If IsNothing(daDBCustom) Then GetCustomData("Select * From tblESSI")
            ElseIf lProperties.DBMode = "ODBC" Then
                ' The current query text is read only when a select command exists; after a failed
                ' fetch the fresh adapter has none, so the fetch runs again.
                If Not (IsNothing(daODBC.SelectCommand) OrElse daODBC.SelectCommand.CommandText = "") Then cmdSelect = daODBC.SelectCommand.CommandText
                cmdStr = "Select * From " & ODBCHelper.DSNConfiguration.TableName
                ' A refetch happens only when the configured table name differs from the one last
                ' queried.
                If cmdSelect <> cmdStr Then GetODBCData(cmdStr)
            End If
            pnlDB.Enabled = If(lProperties.DBMode = "None", False, True)
            GroupBox1.Enabled = If(lProperties.DBMode = "None", False, True)
            gridDB1.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
            ReduceLargeColumns()
            doRecordCount()
        ElseIf gIsLoading = False Then
            UpdateDBGrid()
        End If

        ' The status strip shows the workspace labels or the record count, never both.
        tssLabel1.Visible = Not pnlDB.Visible
        tssLabel2.Visible = Not pnlDB.Visible
        tssLabelLocation.Visible = Not pnlDB.Visible
        tssWorkspace.Visible = Not pnlDB.Visible
        tssRecordCount.Visible = pnlDB.Visible

    End Sub

    Private Sub gridDB1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridDB1.CellDoubleClick
        ' Renders the selected record on the front face, and on the back face when one exists.
        gRenderFront.RenderDB()
        If Not gRenderBack Is Nothing Then gRenderBack.RenderDB()

    End Sub

    Private Sub txtFilter_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFilter.TextChanged
        ' Emptying the box leaves the last filter in place; only the refresh button clears it.
        If txtFilter.TextLength > 0 Then doFilter()
    End Sub

    Private Sub doFilter()

        ' Any exception, such as an invalid filter expression, is ignored and the previous filter
        ' stays.
        Try
            Dim sFieldName As String = cboFilterField.Text
            Dim sType As String = ""
            If sFieldName = "" Or txtFilter.TextLength = 0 Then Exit Sub
            If lProperties.DBMode = "Custom" Then
                ' The column's own type: CustomID is a number, the added fields are text.
                sType = dsICustom.Tables(0).Columns(sFieldName).DataType.ToString()
            ElseIf lProperties.DBMode = "ODBC" Then
                ' In ODBC mode the type comes from a name match in the bound table; with no match
                ' sType stays empty and the numeric branch is used.
                For Each column As DataColumn In CType(bsODBC.DataSource, DataTable).Columns
                    If column.ColumnName = sFieldName Then
                        sType = column.DataType.ToString()
                        Exit For
                    End If
                Next
            End If

            Dim sFilter As String
            If sType = "System.String" Then
                ' Text columns get a contains-match with quotes doubled, e.g. O'Neil becomes Like
                ' '%O''Neil%'.
                sFilter = "[" & sFieldName & "] Like '%" & txtFilter.Text.Replace("'", "''") & "%'"
            Else
                ' Numeric text is compared exactly; anything else filters on = 0, e.g. "abc" keeps
                ' only rows whose field is 0.
                If IsNumeric(txtFilter.Text) Then
                    sFilter = "[" & sFieldName & "] = " & txtFilter.Text
                Else
                    sFilter = "[" & sFieldName & "] = 0"
                End If
            End If

            ' DateTime columns are not offered in the field list, and no filter is set for them.
            If sType <> "System.DateTime" Then SetGridFilter(sFilter)
            doRecordCount()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub doRecordCount()
        ' When the grid shows its new-row line, Rows.Count includes it, so Count > 1 means at
        ' least one data row: one record gives 2 and enables batch, none gives 1.
        tssRecordCount.Text = "Record Count = " & gridDB1.Rows.Count
        WeltevelMenu1.btnBatch.Enabled = gridDB1.Rows.Count > 1
    End Sub

    ''' <summary>
    ''' Prints rows 0 to nRows - 1 in turn by scrolling to each, selecting it, rendering through the
    ''' double-click handler and printing; nRows must not exceed the grid's row count.
    ''' </summary>
    Public Sub BatchSelect(gridDB As DataGridView, nRows As Integer)
        For r As Integer = 0 To nRows - 1
            gridDB.FirstDisplayedScrollingRowIndex = gridDB.Rows(r).Index
            gridDB.Refresh()
            gridDB.Rows(r).Selected = True
            ' The handler does not use its arguments, so Nothing is passed.
            gridDB1_CellDoubleClick(Nothing, Nothing)
            printSingleCard()
            GC.Collect()
        Next
    End Sub

    Private Sub gridDB1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridDB1.CellValueChanged
        'update because name change of field
        If gIsLoading = False Then UpdateDBGrid()
    End Sub

    Private Sub gridDB1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridDB1.Validated
        If gIsLoading = False Then UpdateDBGrid()
    End Sub

    Private Sub gridDB1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gridDB1.KeyDown
        ' Multi-select is on only when Shift and Alt are held at a key press; any other key press
        ' turns it off.
        If e.Shift And e.Alt Then gridDB1.MultiSelect = True Else gridDB1.MultiSelect = False
    End Sub

    Private Sub tmrRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRefresh.Tick
        PropertyGrid1.Refresh()

    End Sub
#End Region

    Public Sub LoadSigForm()
        ' Pending grid edits are saved before the modal signature dialog opens.
        UpdateDBGrid()
        frmSig.ShowDialog()

    End Sub


    Public Sub LoadPicForm()
        UpdateDBGrid()
        If Not frmPic Is Nothing Then
            frmPic.Show()
        Else
            frmPic.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' False locks the data panel, menu and both render surfaces; a click on the main window calls
    ''' this with True.
    ''' </summary>
    Public Sub EnableControls(ByVal bMode As Boolean)
        pnlDB.Enabled = bMode
        WeltevelMenu1.Enabled = bMode
        If Not gRenderFront Is Nothing Then gRenderFront.Enabled = bMode
        If Not gRenderBack Is Nothing Then gRenderBack.Enabled = bMode
    End Sub

    Private Sub btnSearchRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnSearchRefresh.Click
        If txtFilter.Text.Length = 0 Then
            ClearFilters()
            doRecordCount()
        Else
            doFilter()
        End If
    End Sub

    ''' <summary>
    ''' Applies a caller-built filter expression; unlike doFilter, errors are shown to the user.
    ''' </summary>
    Public Sub doDataFilter(sFilter As String)
        Try
            SetGridFilter(sFilter)
            doRecordCount()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub GetODBCData(selectCommand As String)
        ' gIsLoading stays set while the grid is rebound so change handlers do not save, and is
        ' cleared after the Try whether or not the fetch succeeded.
        gIsLoading = True
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim ODBCConn As String = "Dsn=" & ODBCHelper.DSNConfiguration.DSNName
            daODBC = New OdbcDataAdapter(selectCommand, ODBCConn)
            ' The builder attaches to the adapter and supplies the commands daODBC.Update uses in
            ' UpdateODBC.
            Dim cbODBC As New OdbcCommandBuilder(daODBC)    'insert/update/delete sql operations

            tblODBC = New DataTable()
            ' An invariant culture makes the table's string comparisons and filter parsing
            ' independent of the user's locale.
            tblODBC.Locale = System.Globalization.CultureInfo.InvariantCulture
            daODBC.Fill(tblODBC)        ' > Get the contents of the table into the dataset, custDB
            bsODBC.DataSource = tblODBC
            gridDB1.DataSource = bsODBC
            ' ODBC rows cannot be deleted from the grid; the Custom path allows it.
            gridDB1.AllowUserToDeleteRows = False

            cboFilterField.Items.Clear()
            ' DateTime columns are left out of the filter field list.
            For i As Int16 = 0 To tblODBC.Columns.Count - 1
                If tblODBC.Columns(i).DataType.ToString() <> "System.DateTime" Then
                    cboFilterField.Items.Add(tblODBC.Columns(i).ColumnName())
                End If
            Next
        Catch ex As Exception
            ' An adapter as before any load, so the panel fetches again once the DSN is mended.
            daODBC = New OdbcDataAdapter
            MsgBox(ODBCHelper.DSNConfiguration.DSNName & " User DSN configuration is needed.")
        Finally
        End Try
        gIsLoading = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub GetCustomData(selectCommand As String)
        gIsLoading = True
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim nw As String
            nw = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gCustomDB & ";"
            ' The Jet connection points at the file named in gCustomDB.
            daDBCustom = New OleDbDataAdapter(selectCommand, nw)
            Dim cbCustom As New OleDbCommandBuilder(daDBCustom)

            ' Each load builds a fresh dataset; doFilter and SetGridFilter read its first table.
            dsICustom = New DataSet()
            daDBCustom.Fill(dsICustom)        ' > Get the contents of the table into the dataset, custDB
            gridDB1.DataSource = dsICustom.Tables(0)
            gridDB1.AllowUserToDeleteRows = True

            cboFilterField.Items.Clear()
            For i As Int16 = 0 To dsICustom.Tables(0).Columns.Count - 1
                If dsICustom.Tables(0).Columns(i).DataType.ToString() <> "System.DateTime" Then
                    cboFilterField.Items.Add(dsICustom.Tables(0).Columns(i).ColumnName())
                End If
            Next
            gridDB1.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader)
            ' Each column is hidden in its own Try, so a missing column does not stop the others.
            Try : gridDB1.Columns("CustomID").Visible = False : Catch ex As Exception : End Try
            Try : gridDB1.Columns("SignatureLink").Visible = False : Catch ex As Exception : End Try
            Try : gridDB1.Columns("PhotoLink").Visible = False : Catch ex As Exception : End Try
            If lProperties.DBMode = "Extended" Then gridDB1.Columns("LinkField").Visible = True
            ReduceLargeColumns()
        Catch ex As Exception
            MsgBox(ODBCHelper.DSNConfiguration.DSNName & " User DSN configuration is needed.")
        Finally
        End Try
        gIsLoading = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ClearFilters()
        SetGridFilter("")
    End Sub

    ''' <summary>
    ''' Filters the grid's rows. Under Mono a view that the filter leaves empty, with the new-row
    ''' line on, adds rows without end: the line is off while the filter is set.
    ''' </summary>
    Private Sub SetGridFilter(ByVal sFilter As String)
        gridDB1.AllowUserToAddRows = False
        If lProperties.DBMode = "Custom" Then
            dsICustom.Tables(0).DefaultView.RowFilter = sFilter
        ElseIf lProperties.DBMode = "ODBC" Then
            bsODBC.Filter = sFilter
        End If
        gridDB1.AllowUserToAddRows = True
    End Sub

#Region "DBGrid Update"
    Public Sub UpdateDBGrid()
        ' In "None" mode nothing is saved.
        If lProperties.DBMode = "Custom" Then
            saveCustomDB()
        ElseIf lProperties.DBMode = "ODBC" Then
            UpdateODBC()
        End If
    End Sub

    Public Sub UpdateODBC()
        Try
            ' Sends rows changed since the fill; failures are only logged.
            daODBC.Update(tblODBC)
        Catch ex As Exception
            ErrorLog("UpdateDB !" & ex.Message)
        Finally
        End Try
    End Sub

    ' Set while saveCustomDB runs: under Mono the grid raises CellValueChanged again from the
    ' EndEdit below, which would call it again without end.
    Private m_bSaving As Boolean = False

    Public Sub saveCustomDB()
        If m_bSaving Then Exit Sub
        m_bSaving = True
        Try
            ' EndEdit commits the cell still being edited so its value reaches the dataset before
            ' Update.
            gridDB1.EndEdit()
            Dim cbCustom As New OleDbCommandBuilder(daDBCustom)
            daDBCustom.Update(dsICustom)
        Catch ex As Exception
            ErrorLog("UpdateDB !" & ex.Message)
        Finally
            m_bSaving = False
        End Try
    End Sub

#End Region

    Private Sub daDBCustom_RowUpdated(ByVal sender As Object, ByVal e As OleDbRowUpdatedEventArgs) Handles daDBCustom.RowUpdated
        ' A row the database refused keeps its changes, so the next save tries it again.
        If e.Status = UpdateStatus.ErrorsOccurred Then Exit Sub
        ' After an insert, @@IDENTITY is read on the same connection, giving the key just
        ' generated, which is stored in the row's CustomID.
        If e.StatementType = StatementType.Insert Then
            Dim cmd As New OleDbCommand("SELECT @@IDENTITY", e.Command.Connection)
            e.Row("CustomID") = cmd.ExecuteScalar()
        End If
        ' Marking the row unchanged keeps the next Update from sending it again.
        e.Row.AcceptChanges()
    End Sub

    Private Sub ReduceLargeColumns()
        For Each col As DataGridViewColumn In gridDB1.Columns
            ' Only wide columns shrink, e.g. 350 pixels become 160 while 180 stay as they are.
            If col.Width > 200 Then
                col.Width = 160
            End If
        Next
    End Sub

End Class
