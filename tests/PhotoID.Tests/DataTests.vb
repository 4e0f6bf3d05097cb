' The data sources (None, Custom, ODBC) in frmDB and issue mode's data grid; then the
' rules those jobs rest on. The ODBC test needs the PostgreSQL DSN "PhotoID" that .ci defines.
<Collection("PhotoID")>
Public Class DataTests

    ''' <summary>
    ''' Sets the dialog answer before pressing New, so it is already in place when New asks for the
    ''' layout name; everything runs on the UI thread through UI.
    ''' </summary>
    Private Shared Sub NewLayout(ByVal name As String)
        UI(Sub()
               OnDialog(Typed(name))
               MainForm.WeltevelMenu1.btnNew.PerformClick()
           End Sub)
    End Sub

    ''' <summary>Rows of the layout's custom database, read past PhotoID's code (an SQLite file).</summary>
    Private Shared Function CustomRows(ByVal sql As String) As DataTable
        ' Reads the custom SQLite file directly with Microsoft.Data.Sqlite rather than through the
        ' form, so the asserts see what was really stored. Backslashes in gCustomDB become forward
        ' slashes in the connection string. Callers also pass CREATE and DROP TRIGGER statements
        ' here; Fill then runs them and leaves the table empty.
        Dim dt As New DataTable
        Using da As New SqliteDataAdapter(sql, "Data Source=" & gCustomDB.Replace("\", "/"))
            da.Fill(dt)
        End Using
        Return dt
    End Function

    Private Shared Function Csv(ByVal ParamArray lines() As String) As String
        ' Each call writes rows.csv in a new folder from NewFolder, one argument per line. The
        ' first line is the header, and an import turns its names into fields (see the Name and
        ' Dept fields asserted after btnImport).
        Dim strFile As String = Path.Combine(NewFolder(), "rows.csv")
        File.WriteAllLines(strFile, lines)
        Return strFile
    End Function

    Private Shared Sub Filter(ByVal field As String, ByVal value As String)
        ' Sets the field and the value, then presses Search/Refresh as a user would. An empty
        ' value brings back every row, as the record counts after the empty filters show.
        MainForm.cboFilterField.SelectedItem = field
        MainForm.txtFilter.Text = value
        MainForm.btnSearchRefresh.PerformClick()
    End Sub

    Private Shared Sub LostFocus(ByVal box As TextBox)
        ' Control.OnLostFocus is protected, so it is invoked through reflection. This raises the
        ' box's LostFocus handlers without moving real focus, and frmFilterData builds its
        ' condition text on that event.
        GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub ModeIsChosenSavedAndRestored()
        ' The layout is saved while in Custom mode. The ODBC and None choices that follow are
        ' never saved, so the reload must bring back Custom.
        Start()
        NewLayout("Card1")
        UI(Sub()
               Assert.True(DataPane.pnlDBConfig.Enabled)
               Assert.True(DataPane.rbtnNone.Checked)
               DataPane.rbtnCustom.Checked = True
               Assert.Equal("Custom", MainForm.lProperties.DBMode)
               Assert.Equal("Custom", DataPane.tvData.Nodes(0).Text)
               ' Under Custom, the second child of the data tree carries the tag
               ' [Custom.PhotoLink] and image index 1.
               Assert.Equal("[Custom.PhotoLink]", DataPane.tvData.Nodes(0).Nodes(1).Tag)
               Assert.Equal(1, DataPane.tvData.Nodes(0).Nodes(1).ImageIndex)
               MainForm.WeltevelMenu1.btnSave.PerformClick()
               DataPane.rbtnExternal.Checked = True
               Assert.Equal("ODBC", MainForm.lProperties.DBMode)
               ' The DSN list always offers "None" as its first entry.
               Assert.Equal("None", CType(DataPane.cboDSN.Items(0), DSNItem).DisplayName)
               DataPane.rbtnNone.Checked = True
               Assert.Equal("None", MainForm.lProperties.DBMode)
               ' Going back to None empties the data tree completely.
               Assert.Equal(0, DataPane.tvData.Nodes.Count)
               ' LoadLayout opens the layout named in gLayout2Open, so the name is set first.
               gLayout2Open = "Card1"
               LoadLayout()
               Assert.True(DataPane.rbtnCustom.Checked)
               Assert.Equal("Custom", MainForm.lProperties.DBMode)
               ' These are the three base fields, CustomID, PhotoLink and SignatureLink, listed in
               ' the next test.
               Assert.Equal(3, DataPane.lvFields.Items.Count)
           End Sub)
    End Sub

    <Fact>
    Public Sub CustomFieldsAreAddedDeletedAndImported()
        Start()
        NewLayout("Card1")
        Dim strCsv As String = Csv("Name,Dept", "Ann,Sales", "Bob,IT", "Cy,IT")
        UI(Sub()
               DataPane.rbtnCustom.Checked = True
               DataPane.txtFieldName.Text = "Badge"
               DataPane.txtFieldLength.Text = "10"
               ' A field made from a name and a length is appended after the three base fields.
               DataPane.btnAddField.PerformClick()
               Assert.Equal({"CustomID", "PhotoLink", "SignatureLink", "Badge"}, DataPane.lvFields.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))

               DataPane.lvFields.Items(3).Selected = True
               ' The delete asks for confirmation. "No" leaves four fields, and "Yes" on the same
               ' row removes the new field.
               Reply("No")
               DataPane.btnDeleteField.PerformClick()
               Assert.Equal(4, DataPane.lvFields.Items.Count)
               DataPane.lvFields.Items(3).Selected = True
               Reply("Yes")
               DataPane.btnDeleteField.PerformClick()
               Assert.Equal(3, DataPane.lvFields.Items.Count)

               ' Presetting FileName and answering Open makes Import read strCsv. Its header
               ' columns then follow the base fields.
               DataPane.OpenFileDialog1.FileName = strCsv
               OnDialog(Press("Open"))
               DataPane.btnImport.PerformClick()
               Assert.Equal({"Name", "Dept"}, DataPane.lvFields.Items.Cast(Of ListViewItem).Skip(3).Select(Function(i) i.Text))
           End Sub)
        ' Runs outside UI, reading straight from SQLite: the three CSV rows are stored in CustomID
        ' order.
        Assert.Equal({"Ann|Sales", "Bob|IT", "Cy|IT"}, CustomRows("SELECT * FROM tblESSI ORDER BY CustomID").Rows.Cast(Of DataRow).Select(Function(r) r("Name") & "|" & r("Dept")))
    End Sub

    <Fact>
    Public Sub IssueModeShowsCustomRecords_FiltersCountsAndWritesEditsBack()
        Start()
        NewLayout("Card1")
        Dim strCsv As String = Csv("Name,Age", "Ann,34", "Bob,41", "Cy,29")
        UI(Sub()
               DataPane.rbtnCustom.Checked = True
               ' Imports into tblESSI directly rather than through the file dialog.
               ImportTextFileEX(strCsv, "tblESSI")
               ' Checking chkMain enters issue mode: gOpenMode becomes "issue", pnlDB shows, the
               ' design pane hides, and the CustomID column is hidden.
               MainForm.WeltevelMenu1.chkMain.Checked = True
               Assert.Equal("issue", gOpenMode)
               Assert.True(MainForm.pnlDB.Visible)
               Assert.False(DataPane.Visible)
               Assert.False(MainForm.gridDB1.Columns("CustomID").Visible)
               ' In every check here the count is one more than the matching data rows. Three rows
               ' give 4, one match gives 2, and two give 3.
               Assert.Equal("Record Count = 4", MainForm.tssRecordCount.Text)

               ' Only one name contains "o", so the count drops to 2.
               Filter("Name", "o")
               Assert.Equal("Record Count = 2", MainForm.tssRecordCount.Text)
               Filter("Name", "")
               Assert.Equal("Record Count = 4", MainForm.tssRecordCount.Text)

               ' Row 1 is the age-41 row. Its rename is checked in the database at the end.
               MainForm.gridDB1.CurrentCell = MainForm.gridDB1.Rows(1).Cells("Name")
               MainForm.gridDB1.BeginEdit(True)
               MainForm.gridDB1.EditingControl.Text = "Bobby"
               MainForm.gridDB1.EndEdit()
               ' An edit the database refuses stays in the grid and goes at the next save.
               CustomRows("CREATE TRIGGER refuse BEFORE UPDATE ON tblESSI WHEN NEW.Name = 'Zed' BEGIN SELECT RAISE(ABORT, 'refused'); END")
               ' Row 2 (age 29) is renamed while the trigger refuses the update. The trigger is
               ' then dropped, and UpdateDBGrid saves again; the final query finds "Zed" stored.
               MainForm.gridDB1.CurrentCell = MainForm.gridDB1.Rows(2).Cells("Name")
               MainForm.gridDB1.BeginEdit(True)
               MainForm.gridDB1.EditingControl.Text = "Zed"
               MainForm.gridDB1.EndEdit()
               CustomRows("DROP TRIGGER refuse")
               MainForm.UpdateDBGrid()

               ' The handler picks Age and "Greater than", types 30, and raises LostFocus so the
               ' condition enters the dialog's text before OK. The grid's RowFilter then carries
               ' the value quoted as text.
               OnDialog(Sub(f)
                            Dim dlg As frmFilterData = CType(f, frmFilterData)
                            dlg.lstExternal.SelectedItem = "Age"
                            dlg.cboCondition1.SelectedItem = "Greater than"
                            dlg.txtValue1.Text = "30"
                            LostFocus(dlg.txtValue1)
                            Press("OK")(f)
                        End Sub)
               MainForm.WeltevelMenu1.btnFilter.PerformClick()
               Assert.Equal("[Age] > '30'", MainForm.dsICustom.Tables(0).DefaultView.RowFilter)
               ' Two rows are over 30, so the count is 3.
               Assert.Equal("Record Count = 3", MainForm.tssRecordCount.Text)

               ' Leaving issue mode shows the design pane again. The database reads below run
               ' after the UI work has ended.
               MainForm.WeltevelMenu1.chkMain.Checked = False
               Assert.True(DataPane.Visible)
           End Sub)
        Assert.Equal("Bobby", CustomRows("SELECT Name FROM tblESSI WHERE Age = '41'").Rows(0)(0))
        Assert.Equal("Zed", CustomRows("SELECT Name FROM tblESSI WHERE Age = '29'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub OdbcPicksDsnTableAndLinks_IssueGridFiltersAndWritesBack()
        ' Rebuilds the people table on the PhotoID DSN with three rows and empty photo and
        ' signature columns, so every run starts from the same data.
        Using cn As New OdbcConnection("Dsn=PhotoID")
            cn.Open()
            Using cmd As New OdbcCommand("DROP TABLE IF EXISTS people; CREATE TABLE people (id serial PRIMARY KEY, name varchar(50), dept varchar(50), age integer, photo varchar(255), signature varchar(255)); INSERT INTO people (name, dept, age) VALUES ('Ann Lee','Sales',34), ('Bob Stone','IT',41), ('Cy O''Hara','IT',29)", cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Start()
        NewLayout("Card1")
        UI(Sub()
               DataPane.rbtnExternal.Checked = True
               ' The DSN entry is found by its DisplayName. First throws if the DSN is not
               ' defined.
               DataPane.cboDSN.SelectedItem = DataPane.cboDSN.Items.Cast(Of DSNItem).First(Function(i) i.DisplayName = "PhotoID")
               DataPane.cboTable.SelectedItem = "public.people"
               DataPane.cboPhotoLink.SelectedItem = "photo"
               DataPane.cboSigLink.SelectedItem = "signature"
               ' Merge2String joins DSN, table, photo link and signature link with "|".
               Assert.Equal("PhotoID|public.people|photo|signature", DSNConfiguration.Merge2String)
               ' The data tree's root is DSN.table, and each column node is tagged
               ' [DSN.table.column].
               Assert.Equal("PhotoID.public.people", DataPane.tvData.Nodes(0).Text)
               Assert.Contains("[PhotoID.public.people.name]", DataPane.tvData.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) CStr(n.Tag)))
               MainForm.WeltevelMenu1.btnSave.PerformClick()
               ' Clearing DSNConfiguration before the reload means the restored value can only
               ' come from the saved layout.
               DSNConfiguration = New DSNConfig("")
               gLayout2Open = "Card1"
               LoadLayout()
               Assert.Equal("PhotoID|public.people|photo|signature", DSNConfiguration.Merge2String)
               Assert.Equal("public.people", DataPane.cboTable.SelectedItem)

               ' A first load that fails (the DSN gone) is fetched again once the DSN is back.
               DSNConfiguration = New DSNConfig("Gone|public.people|photo|signature")
               ' Entering issue mode while the DSN is unreachable, then leaving, is the failed
               ' first load. After the real DSN is restored, entering again must fetch the rows.
               MainForm.WeltevelMenu1.chkMain.Checked = True
               MainForm.WeltevelMenu1.chkMain.Checked = False
               DSNConfiguration = New DSNConfig("PhotoID|public.people|photo|signature")
               MainForm.WeltevelMenu1.chkMain.Checked = True
               Assert.Equal("Record Count = 4", MainForm.tssRecordCount.Text)
               ' Only one row has age 41, so the count is 2.
               Filter("age", "41")
               Assert.Equal("Record Count = 2", MainForm.tssRecordCount.Text)
               Filter("age", "")
               ' After the filter is cleared, row 0 is the first inserted row. Its dept edit
               ' reaches the database by the time issue mode is left, as the scalar query below
               ' shows.
               MainForm.gridDB1.CurrentCell = MainForm.gridDB1.Rows(0).Cells("dept")
               MainForm.gridDB1.BeginEdit(True)
               MainForm.gridDB1.EditingControl.Text = "HR"
               MainForm.gridDB1.EndEdit()
               MainForm.WeltevelMenu1.chkMain.Checked = False
           End Sub)
        Using cn As New OdbcConnection("Dsn=PhotoID")
            cn.Open()
            Assert.Equal("HR", New OdbcCommand("SELECT dept FROM people WHERE name = 'Ann Lee'", cn).ExecuteScalar())
        End Using
    End Sub

    ' A quick filter or a Filter-dialog condition that matches nothing, then one that matches, then
    ' none: the grid shows each, and the database gains no row (Custom, then ODBC).
    <Fact>
    Public Sub NoMatchFilterThenMatchThenClear_AddsNoRecord()
        Using cn As New OdbcConnection("Dsn=PhotoID")
            cn.Open()
            ' This people table has only name, photo and signature columns. Its names match those
            ' in the CSV used for Custom mode.
            Call New OdbcCommand("DROP TABLE IF EXISTS people; CREATE TABLE people (id serial PRIMARY KEY, name varchar(50), photo varchar(255), signature varchar(255)); INSERT INTO people (name) VALUES ('Ann Lee'), ('Bob Stone'), ('Joanna')", cn).ExecuteNonQuery()
        End Using
        Dim strCsv As String = Csv("name", "Ann Lee", "Bob Stone", "Joanna")
        ' Each mode gets a fresh Start and a new layout, so the Custom pass leaves no state for
        ' the ODBC pass.
        For Each mode As String In {"Custom", "ODBC"}
            Start()
            NewLayout("Card1")
            UI(Sub()
                   If mode = "Custom" Then
                       DataPane.rbtnCustom.Checked = True
                       ImportTextFileEX(strCsv, "tblESSI")
                   Else
                       DataPane.rbtnExternal.Checked = True
                       DataPane.cboDSN.SelectedItem = DataPane.cboDSN.Items.Cast(Of DSNItem).First(Function(i) i.DisplayName = "PhotoID")
                       DataPane.cboTable.SelectedItem = "public.people"
                   End If
                   MainForm.WeltevelMenu1.chkMain.Checked = True
                   ' Entries starting with "[" go to doDataFilter as a dialog-style expression,
                   ' and the rest go to the quick filter on name. "Ann" also matches the third
                   ' name, which holds "ann", so the match ignores case.
                   For Each strFilter As String In {"Nobody", "Ann", "", "[name] = 'Nobody'", "Ann", ""}
                       If strFilter.StartsWith("[") Then MainForm.doDataFilter(strFilter) Else Filter("name", strFilter)
                       ' DoEvents lets the grid redraw from the new filter before its rows are
                       ' read.
                       Application.DoEvents()
                       ' The grid's new-row placeholder is skipped, so only data rows are
                       ' compared.
                       Dim names = MainForm.gridDB1.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells("name").Value)
                       ' "Ann" expects two names, "" expects all three, and every other entry
                       ' expects none.
                       Assert.Equal(If(strFilter = "Ann", {"Ann Lee", "Joanna"}, If(strFilter = "", {"Ann Lee", "Bob Stone", "Joanna"}, {})), names)
                   Next
                   MainForm.WeltevelMenu1.chkMain.Checked = False
               End Sub)
        Next
        ' Both stores still hold exactly three rows: no filter pass wrote a blank record.
        Assert.Equal(3, CustomRows("SELECT * FROM tblESSI").Rows.Count)
        Using cn As New OdbcConnection("Dsn=PhotoID")
            cn.Open()
            Assert.Equal(3L, New OdbcCommand("SELECT count(*) FROM people", cn).ExecuteScalar())
        End Using
    End Sub

    <Fact>
    Public Sub UserWhoseRoleIsNot1StaysInIssueMode()
        ' Start returns the data folder, so the program can be restarted on the same files after
        ' the role file is written.
        Dim data As String = Start()
        NewLayout("Card1")
        CloseMain()
        ' Writes a line of the current user name and role 2 into Layouts\WELTEVEL531 before the
        ' restart reads it.
        File.WriteAllLines(Path.Combine(data, "Layouts", "WELTEVEL531"), {Environment.UserName & "|2"})
        Try
            Start(data)
            UI(Sub()
                   ' Under role 2, issue mode is on at start, and its checkbox is disabled so it
                   ' cannot be left.
                   Assert.True(MainForm.WeltevelMenu1.chkMain.Checked)
                   Assert.False(MainForm.WeltevelMenu1.chkMain.Enabled)
                   Assert.True(MainForm.pnlDB.Visible)
                   ' Reloading the layout keeps issue mode: the design face stays hidden and the
                   ' render face shows.
                   LoadLayout()
                   Assert.True(MainForm.WeltevelMenu1.chkMain.Checked)
                   Assert.Equal("issue", gOpenMode)
                   Assert.False(gFormFront.Visible)
                   Assert.True(gRenderFront.Visible)
               End Sub)
        Finally
            ' gUserRoll is global, so it is reset to 1 even if an assert fails. The tests after
            ' this one in the shared collection then do not start in role 2.
            gUserRoll = 1
        End Try
    End Sub

    ' doFilter: text columns match anywhere, number columns take a number, and any other text on a
    ' number column is "= 0".
    <Fact>
    Public Sub QuickFilterTextNumberAndNonNumberBranches()
        Start()
        Dim dt As New DataTable
        dt.Columns.Add("name", GetType(String))
        dt.Columns.Add("age", GetType(Integer))
        ' Age 0 makes this the one row that the "= 0" branch keeps.
        dt.Rows.Add("O'Neil", 0)
        dt.Rows.Add("Bob", 41)
        dt.Rows.Add("Cy", 29)
        UI(Sub()
               ' Setting DBMode and the binding source directly exercises doFilter without any
               ' database.
               MainForm.lProperties.DBMode = "ODBC"
               MainForm.bsODBC.DataSource = dt
               MainForm.cboFilterField.Items.AddRange({"name", "age"})
               ' The quote in "'N" is doubled inside the Like pattern. Only the row holding "'N"
               ' matches.
               Filter("name", "'N")
               Assert.Equal("[name] Like '%''N%'", MainForm.bsODBC.Filter)
               Assert.Equal(1, MainForm.bsODBC.Count)
               Filter("age", "41")
               Assert.Equal("[age] = 41", MainForm.bsODBC.Filter)
               ' "x" is no number, so the filter becomes "[age] = 0" and keeps the age-0 row.
               Filter("age", "x")
               Assert.Equal("[age] = 0", MainForm.bsODBC.Filter)
               Assert.Equal("O'Neil", MainForm.bsODBC(0)("name"))
               ' DBMode goes back to None so nothing here affects the tests that follow.
               MainForm.lProperties.DBMode = "None"
           End Sub)
    End Sub

    ' frmFilterData: each condition's text, blank tests at once, values on leaving the box, the
    ' row's And/Or before every filter but the first, no filter twice.
    <Fact>
    Public Sub AdvancedFilterConditionsAndJoins()
        Start()
        UI(Sub()
               ' The dialog is shown modelessly so its controls can be driven directly, and it is
               ' disposed at the end.
               Dim dlg As New frmFilterData
               dlg.Show()
               dlg.lstExternal.Items.Add("Last Name")
               dlg.lstExternal.SelectedIndex = 0
               ' Each pair is a condition and the text it should add after [Last Name]. The
               ' apostrophe in the value is always doubled.
               Dim expect = {({"Equals", "= 'O''Hara'"}), ({"Does not equal", "<> 'O''Hara'"}), ({"Greater than", "> 'O''Hara'"}),
                             ({"Less than", "< 'O''Hara'"}), ({"Contains", "LIKE '%O''Hara%'"}), ({"Does not contain", "NOT LIKE '%O''Hara%'"}),
                             ({"Begins with", "LIKE 'O''Hara%'"}), ({"Ends with", "LIKE '%O''Hara'"})}
               ' A value left before a condition is chosen adds nothing.
               dlg.txtValue2.Text = "O'Hara"
               LostFocus(dlg.txtValue2)
               Assert.Equal("", dlg.txtResult.Text)
               For Each pair In expect
                   ' The result is cleared on each pass so every assert sees one condition alone.
                   dlg.txtResult.Text = ""
                   dlg.cboCondition2.SelectedItem = pair(0)
                   dlg.txtValue2.Text = "O'Hara"
                   LostFocus(dlg.txtValue2)
                   Assert.Equal("[Last Name] " & pair(1), dlg.txtResult.Text)
               Next

               dlg.txtResult.Text = ""
               ' "Is blank" disables its value box and adds its condition at once, without any
               ' LostFocus.
               dlg.cboCondition1.SelectedItem = "Is blank"
               Assert.False(dlg.txtValue1.Enabled)
               ' rbOr2 joins row 2 to the filter before it with OR. Row 2 still holds the last
               ' "Ends with" value, and raising LostFocus twice adds it only once.
               dlg.rbOr2.Checked = True
               LostFocus(dlg.txtValue2)
               LostFocus(dlg.txtValue2)
               ' Row 3's "Is not blank" is added at once and joined with AND.
               dlg.cboCondition3.SelectedItem = "Is not blank"
               Assert.Equal(String.Join(vbCrLf, "([Last Name] IS NULL OR [Last Name] = '')", "OR", "[Last Name] LIKE '%O''Hara'",
                                        "AND", "([Last Name] IS NOT NULL AND Convert([Last Name], 'System.String') > '')"), dlg.txtResult.Text)
               ' Clear empties the whole result text.
               dlg.btnClear.PerformClick()
               Assert.Equal("", dlg.txtResult.Text)
               dlg.Dispose()
           End Sub)
    End Sub

    ' createNewField: "name|length"; "]" is dropped from the name; a length that is no number, or
    ' none, adds nothing.
    <Fact>
    Public Sub NewFieldNameAndLength()
        Start()
        NewLayout("Card1")
        UI(Sub()
               DataPane.rbtnCustom.Checked = True
               ' "]" is removed, so "Dept]X|20" creates DeptX and returns True. A length of "ten"
               ' or no length returns False and creates nothing.
               Assert.True(createNewField("Dept]X|20"))
               Assert.False(createNewField("Age|ten"))
               Assert.False(createNewField("Badge"))
           End Sub)
        ' The table holds the base fields plus DeptX only.
        Assert.Equal({"CustomID", "PhotoLink", "SignatureLink", "DeptX"}, CustomRows("SELECT * FROM tblESSI").Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
    End Sub

    ' ImportTextFileEX: spaces, "-", "." and "#" leave the column names; a name taken gets a number
    ' added, the next one after it; the values fill the new columns.
    <Fact>
    Public Sub ImportColumnNamesAndSuffixes()
        Start()
        NewLayout("Card1")
        Dim strCsv As String = Csv("First Name,No.#,Dept-2,Dept 2", "Ann,7,A,a", "Bob,8,B,b")
        UI(Sub()
               DataPane.rbtnCustom.Checked = True
               ' These two fields are made first so "First Name" finds both of its first choices
               ' taken. loadCustomFields then refreshes the field list the import checks against.
               createNewField("FirstName|50")
               createNewField("FirstName1|50")
               loadCustomFields()
               ' "First Name" loses its space, but FirstName and FirstName1 are taken, so
               ' FirstName12 is used. "No.#" becomes No. "Dept-2" becomes Dept2, so "Dept 2"
               ' becomes Dept21.
               Assert.True(ImportTextFileEX(strCsv, "tblESSI"))
               ' A file that does not exist makes the import return False.
               Assert.False(ImportTextFileEX(Path.Combine(NewFolder(), "none.csv"), "tblESSI"))
           End Sub)
        Dim dt As DataTable = CustomRows("SELECT * FROM tblESSI ORDER BY CustomID")
        ' Skip(5) passes the three base fields and the two made above.
        Assert.Equal({"FirstName12", "No", "Dept2", "Dept21"}, dt.Columns.Cast(Of DataColumn).Skip(5).Select(Function(c) c.ColumnName))
        Assert.Equal("Bob|8|B|b", dt.Rows(1)("FirstName12") & "|" & dt.Rows(1)("No") & "|" & dt.Rows(1)("Dept2") & "|" & dt.Rows(1)("Dept21"))
        ' The imported values go only to the new columns, so the older FirstName column stays
        ' null.
        Assert.True(IsDBNull(dt.Rows(1)("FirstName")))
    End Sub

    ' DSNConfig: "DSN|Table|PhotoLink|SignatureLink"; fewer parts give all empty, more are ignored.
    <Fact>
    Public Sub DsnConfigParsing()
        ' Five parts fill the four properties in order, and Merge2String drops the extra part.
        Dim cfg As New DSNConfig("D|public.t|p|s|extra")
        Assert.Equal({"D", "public.t", "p", "s"}, {cfg.DSNName, cfg.TableName, cfg.PhotoLink, cfg.SignatureLink})
        Assert.Equal("D|public.t|p|s", cfg.Merge2String)
        ' With only three parts, every property is empty and Merge2String gives "|||".
        cfg = New DSNConfig("D|public.t|p")
        Assert.Equal("|||", cfg.Merge2String)
    End Sub

End Class
