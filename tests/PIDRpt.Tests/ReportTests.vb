''' <summary>
''' Drives rptMain as the program starts it: PhotoID's settings file names a layout whose custom
''' database, made from the template "Custom", has a few added columns and rows.
''' </summary>
Public Class ReportTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds the class anew for each test, so each test gets a fresh folder; the trailing
    ''' slash lets paths be formed by plain concatenation, as in m_ws &amp; "Staff_images/Staff".
    ''' </summary>
    Private ReadOnly m_ws As String = Path.Combine(Path.GetTempPath(), "pidrpt" & Guid.NewGuid().ToString("N")) & "/"
    Private ReadOnly m_cfg As String
    ''' <summary>
    ''' Bytes of a PhotoID.cfg that existed before the test; Nothing means there was none, and
    ''' Dispose then deletes the file instead of restoring it.
    ''' </summary>
    Private ReadOnly m_saved As Byte()
    ''' <summary>
    ''' Titles of the forms the timer closed, in order; tests expect it empty or holding exactly the
    ''' box they provoke.
    ''' </summary>
    Private ReadOnly m_messages As New List(Of String)
    ''' <summary>
    ''' A Windows Forms timer ticks through the message loop, so it still fires while a modal
    ''' message box runs its own loop.
    ''' </summary>
    Private WithEvents m_closer As New Timer With {.Interval = 300}

    ''' <summary>
    ''' The database is built from the template copied beside the test assembly; Bob Stone's Dept
    ''' and Carl Dunn's Hired stay null, so the blank conditions have something to match.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(m_ws & "Staff_images")
        File.Copy(Path.Combine(AppContext.BaseDirectory, "Custom"), m_ws & "Staff_images/Staff")
        Using conn As New SqliteConnection("Data Source=" & m_ws & "Staff_images/Staff")
            conn.Open()
            ' SQLite LIKE ignores ASCII case, so Contains "ann" later matches both Ann Lee and
            ' Joanna Park; the ages 34, 51, 28 and 45 split around 30.
            Using cmd As New SqliteCommand("ALTER TABLE tblESSI ADD Name varchar(50); ALTER TABLE tblESSI ADD Dept varchar(50);" &
                    "ALTER TABLE tblESSI ADD Age INT; ALTER TABLE tblESSI ADD Hired DATETIME;" &
                    "INSERT INTO tblESSI (Name, Dept, Age, Hired) VALUES ('Ann Lee','Sales',34,'2019-03-01 00:00:00')," &
                    "('Bob Stone',NULL,51,'2015-07-15 00:00:00'),('Joanna Park','IT',28,'2022-01-10 00:00:00'),('Carl Dunn','Sales',45,NULL)", conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' PhotoID.cfg where SetGlobalVariables looks for it; a file already there comes back after.
        Dim appData As String = FileIO.SpecialDirectories.AllUsersApplicationData
        ' The path is cut to its first 30 characters, and the folder is made if that shortened
        ' path is missing.
        If appData.Length > 30 Then appData = appData.Substring(0, 30)
        Directory.CreateDirectory(appData)
        m_cfg = Path.Combine(appData, "PhotoID.cfg")
        If File.Exists(m_cfg) Then m_saved = File.ReadAllBytes(m_cfg)
        Dim config As New clsXML With {.XMLPath = m_cfg}
        config.LoadXML("PhotoID", False)
        ' The tests expect Workspace plus Layout to lead the report to m_ws &
        ' "Staff_images/Staff"; a Layout with no such file makes the open fail.
        config("Workspace") = m_ws
        config("Layout") = "Staff"
        config.SaveXML()
        m_closer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stopped first, so no sweep runs while the settings file is put back and the workspace is
        ' deleted recursively.
        m_closer.Stop()
        If m_saved Is Nothing Then File.Delete(m_cfg) Else File.WriteAllBytes(m_cfg, m_saved)
        Directory.Delete(m_ws, True)
    End Sub

    ' A message box would block: it is recorded and closed.
    Private Sub m_closer_Tick(sender As Object, e As EventArgs) Handles m_closer.Tick
        ' ToList takes a snapshot because Close removes the form from OpenForms, which would break
        ' enumerating the live collection; the title is kept before the form goes.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If TypeOf f IsNot rptMain Then m_messages.Add(f.Text) : f.Close()
        Next
    End Sub

    Private Function Start() As rptMain
        Dim f As New rptMain
        ' Show raises Load, which reads the settings file and the database; DoEvents then lets
        ' queued messages run before the test touches the form.
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Shared Sub Check(f As rptMain, ParamArray names() As String)
        ' Each item's check is set to whether its text is among names, so the checked order is the
        ' list's order: Check(f, "Hired", "Name", "CustomID") gives CustomID, Name, Hired. With no
        ' names, every item is cleared.
        For i As Integer = 0 To f.flbFields.Items.Count - 1
            f.flbFields.SetItemChecked(i, names.Contains(CStr(f.flbFields.Items(i))))
        Next
    End Sub

    Private Shared Function Grid(f As rptMain) As DataGridView
        ' Pending messages run first so the viewer holds its grid; Single fails if there is none
        ' or more than one.
        Application.DoEvents()
        Return f.ReportViewer1.Controls.OfType(Of DataGridView)().Single()
    End Function

    Private Shared Function Shown(f As rptMain, Optional column As String = "Name") As String
        Return String.Join(",", Grid(f).Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(column).Value)))
    End Function

    Private Shared Function Field(f As rptMain, name As String) As Object
        Return GetType(rptMain).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    Private Shared Sub SetRow(f As rptMain, row As Integer, field As String, condition As String, value As String, Optional useAnd As Boolean = True)
        ' Controls are found by name with the row number appended, searching nested containers;
        ' rows 2 and 3 also pick their And or Or button, and row 1 has none.
        DirectCast(f.Panel1.Controls.Find("cboField" & row, True)(0), ComboBox).Text = field
        DirectCast(f.Panel1.Controls.Find("cboCondition" & row, True)(0), ComboBox).Text = condition
        DirectCast(f.Panel1.Controls.Find("txtValue" & row, True)(0), TextBox).Text = value
        If row > 1 Then DirectCast(f.Panel1.Controls.Find(If(useAnd, "rbAnd", "rbOr") & row, True)(0), RadioButton).Checked = True
    End Sub

    <Fact>
    Public Sub OpenListsTheColumnsWithTheLinksUnchecked()
        Using f = Start()
            ' The key and link columns are listed but unchecked, so only the four added columns
            ' start checked.
            Assert.Equal({"CustomID", "PhotoLink", "SignatureLink", "Name", "Dept", "Age", "Hired"}, f.flbFields.Items.Cast(Of String)())
            Assert.Equal({"Name", "Dept", "Age", "Hired"}, f.flbFields.CheckedItems.Cast(Of String)())
            Assert.Empty(m_messages)
        End Using
    End Sub

    <Fact>
    Public Sub OpenWithoutTheDatabaseSaysSoAndListsNothing()
        Dim config As New clsXML With {.XMLPath = m_cfg}
        config.LoadXML("PhotoID", True)
        config("Layout") = "Gone"
        config.SaveXML()
        Using f = Start()
            Assert.Equal({"General Error"}, m_messages)
            Assert.Empty(f.flbFields.Items)
        End Using
    End Sub

    <Fact>
    Public Sub LoadDataShowsTheCheckedColumnsOrNothing()
        Using f = Start()
            ' With nothing checked, the load leaves Panel1 disabled and the grid without columns.
            Check(f)
            f.btnGetData.PerformClick()
            Assert.False(f.Panel1.Enabled)
            Assert.Empty(Grid(f).Columns)
            Check(f, "Hired", "Name", "CustomID")
            f.btnGetData.PerformClick()
            Assert.True(f.Panel1.Enabled)
            Assert.Equal({"CustomID", "Name", "Hired"}, Grid(f).Columns.Cast(Of DataGridViewColumn)().OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.HeaderText))
            Assert.Equal("Ann Lee,Bob Stone,Joanna Park,Carl Dunn", Shown(f))
            Assert.Equal({"CustomID", "Name", "Hired"}, f.cboField1.Items.Cast(Of String)())
            Assert.Empty(m_messages)
        End Using
    End Sub

    <Fact>
    Public Sub UpDownReordersTheReportColumns()
        Using f = Start()
            ' OnKeyDown is protected, so it is invoked by reflection to run the list's key
            ' handling as a real key press would.
            Dim press = Sub(key As Keys) GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.flbFields, {New KeyEventArgs(key)})
            ' Index 6 is the last item, Hired: Down there changes nothing, Up moves it above Age,
            ' and Up at index 0 changes nothing, giving the order asserted below.
            f.flbFields.SelectedIndex = 6
            press(Keys.Down)
            Assert.Equal("Hired", f.flbFields.Items(6))
            press(Keys.Up)
            f.flbFields.SelectedIndex = 0
            press(Keys.Up)
            Assert.Equal({"CustomID", "PhotoLink", "SignatureLink", "Name", "Dept", "Hired", "Age"}, f.flbFields.Items.Cast(Of String)())
            f.btnGetData.PerformClick()
            Assert.Equal({"Name", "Dept", "Hired", "Age"}, Grid(f).Columns.Cast(Of DataGridViewColumn)().OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.HeaderText))
        End Using
    End Sub

    <Fact>
    Public Sub FilterTakesOneTwoOrThreeRows()
        Using f = Start()
            f.btnGetData.PerformClick()
            SetRow(f, 1, "Name", "Contains", "ann")
            f.btnDoFilter.PerformClick()
            Assert.Equal("Ann Lee,Joanna Park", Shown(f))
            ' With And Age > 30, Ann Lee (34) stays and Joanna Park (28) goes.
            SetRow(f, 2, "Age", "Greater than", "30")
            f.btnDoFilter.PerformClick()
            Assert.Equal("Ann Lee", Shown(f))
            SetRow(f, 2, "Hired", "Less than", "2020-01-01", useAnd:=False)
            SetRow(f, 3, "Dept", "Is blank", "")
            f.btnDoFilter.PerformClick()
            ' No grouping: Name LIKE OR (Hired < AND Dept Is Null).
            Assert.Equal(" WHERE [Name] LIKE ? OR [Hired] < ? AND [Dept] Is Null", Field(f, "m_strFilter"))
            ' Traced: Ann Lee and Joanna Park match the LIKE, Bob Stone was hired in 2015 with a
            ' null Dept, and Carl Dunn's null Hired fails the comparison.
            Assert.Equal("Ann Lee,Bob Stone,Joanna Park", Shown(f))
            ' An empty value in row 1 drops the whole filter, although rows 2 and 3 are still set.
            SetRow(f, 1, "Name", "Contains", "")
            f.btnDoFilter.PerformClick()
            Assert.Equal("", Field(f, "m_strFilter"))
            f.btnGetData.PerformClick()
            Assert.Equal(4, Grid(f).Rows.Count)
            Assert.Empty(m_messages)
            ' A filter whose load fails (the database is away) leaves the next filter working.
            SetRow(f, 1, "Name", "Contains", "ann")
            File.Move(m_ws & "Staff_images/Staff", m_ws & "Staff")
            f.btnDoFilter.PerformClick()
            Assert.Equal({"Error"}, m_messages)
            File.Move(m_ws & "Staff", m_ws & "Staff_images/Staff")
            ' Rows 2 and 3 are still set, so the retried filter gives the same three rows as
            ' before.
            f.btnDoFilter.PerformClick()
            Assert.Equal("Ann Lee,Bob Stone,Joanna Park", Shown(f))
        End Using
    End Sub

    <Theory>
    <InlineData("Equals", "Ann Lee", "= ?", "Ann Lee", "Ann Lee")>
    <InlineData("Does not equal", "Ann Lee", "<> ?", "Ann Lee", "Bob Stone,Joanna Park,Carl Dunn")>
    <InlineData("Greater than", "C", "> ?", "C", "Joanna Park,Carl Dunn")>
    <InlineData("Less than", "B", "< ?", "B", "Ann Lee")>
    <InlineData("Contains", "o", "LIKE ?", "%o%", "Bob Stone,Joanna Park")>
    <InlineData("Does not contain", "o", "NOT LIKE ?", "%o%", "Ann Lee,Carl Dunn")>
    <InlineData("Begins with", "jo", "LIKE ?", "jo%", "Joanna Park")>
    <InlineData("Ends with", "e", "LIKE ?", "%e", "Ann Lee,Bob Stone")>
    <InlineData("Is blank", "", "Is Null", Nothing, "Bob Stone")>
    <InlineData("Is not blank", "", "Is not Null", Nothing, "Ann Lee,Joanna Park,Carl Dunn")>
    Public Sub EachConditionHasItsSqlAndParameter(condition As String, value As String, sql As String, param As String, rows As String)
        Using f = Start()
            f.btnGetData.PerformClick()
            ' The two blank conditions run on Dept, where only Bob Stone is null, and carry no
            ' parameter; the others run on Name.
            SetRow(f, 1, If(param Is Nothing, "Dept", "Name"), condition, value)
            f.btnDoFilter.PerformClick()
            Assert.Equal(" WHERE [" & If(param Is Nothing, "Dept", "Name") & "] " & sql, Field(f, "m_strFilter"))
            Assert.Equal(If(param Is Nothing, {}, {param}), DirectCast(Field(f, "m_filterParams"), List(Of Object)).ToArray())
            ' String order explains the comparisons: "Carl Dunn" and "Joanna Park" sort after "C",
            ' and only "Ann Lee" sorts before "B".
            Assert.Equal(rows, Shown(f))
        End Using
    End Sub

    ' The typed text goes as a Double to an integer column, as a date to a date column, as text
    ' to a text column or when it is no number or date.
    <Fact>
    Public Sub ValuesFollowTheColumnType()
        Using f = Start()
            f.btnGetData.PerformClick()
            SetRow(f, 1, "Age", "Equals", "45")
            SetRow(f, 2, "Hired", "Greater than", "2019-01-01", useAnd:=False)
            SetRow(f, 3, "Name", "Does not equal", "42")
            f.btnDoFilter.PerformClick()
            Dim params = DirectCast(Field(f, "m_filterParams"), List(Of Object))
            Assert.Equal(45.0, params(0))
            Assert.Equal(New DateTime(2019, 1, 1), params(1))
            Assert.Equal("42", params(2))
            ' With no grouping this is Age = 45 OR (Hired > 2019-01-01 AND Name <> '42'): Carl
            ' Dunn by age, Ann Lee and Joanna Park by hire date, shown in table order.
            Assert.Equal("Ann Lee,Joanna Park,Carl Dunn", Shown(f))
            SetRow(f, 1, "Age", "Equals", "many")
            SetRow(f, 2, "Hired", "Equals", "soon")
            f.btnDoFilter.PerformClick()
            ' Row 3 was not touched, so its "42" keeps its place at the end of the list.
            Assert.Equal({"many", "soon", "42"}, DirectCast(Field(f, "m_filterParams"), List(Of Object)).ToArray())
            ' A field name typed that is no column: the load says so.
            SetRow(f, 1, "Nme", "Equals", "x")
            f.btnDoFilter.PerformClick()
            ' Only this load's message is recorded, since every earlier filter in the test
            ' succeeded.
            Assert.Equal({"Error"}, m_messages)
        End Using
    End Sub

    <Fact>
    Public Sub DefinitionHoldsAllFieldsAndATableOfTheSelected()
        Dim stream As New MemoryStream()
        Dim generator As New RdlGenerator With {.AllFields = New List(Of String) From {"CustomID", "First Name", "Age"}, .SelectedFields = New List(Of String) From {"Age", "First Name"}}
        generator.WriteXml(stream)
        stream.Position = 0
        Dim rdl = XDocument.Load(stream)
        Dim ns As XNamespace = "http://schemas.microsoft.com/sqlserver/reporting/2005/01/reportdefinition"
        Dim dataSet = rdl.Descendants(ns + "DataSet").Single()
        Assert.Equal("ESSI", dataSet.@Name)
        ' Field names swap the space for an underscore while DataField keeps the real column name,
        ' so "First Name" is read from the column and referenced as First_Name.
        Assert.Equal({"CustomID", "First_Name", "Age"}, dataSet.Descendants(ns + "Field").Select(Function(e) e.@Name))
        Assert.Equal({"CustomID", "First Name", "Age"}, dataSet.Descendants(ns + "DataField").Select(Function(e) e.Value))
        Dim table = rdl.Descendants(ns + "Table").Single()
        Assert.Equal("ESSI", table.Element(ns + "DataSetName").Value)
        ' The table follows SelectedFields order: headers show the real names, and detail cells
        ' refer to the underscored field names.
        Assert.Equal({"Age", "First Name"}, table.Element(ns + "Header").Descendants(ns + "Value").Select(Function(e) e.Value))
        Assert.Equal({"=Fields!Age.Value", "=Fields!First_Name.Value"}, table.Element(ns + "Details").Descendants(ns + "Value").Select(Function(e) e.Value))
        Assert.Equal(2, table.Descendants(ns + "TableColumn").Count())
    End Sub
End Class
