' Keeps a per-layout Jet database of custom fields in table tblESSI, copying it from a template
' file the first time. loadCustomFields sets the database path and fills the field tree, the field
' list and the shared gFieldList string, so it must run before the other methods that read
' gCustomDB or gFieldList. createNewField and DeleteCustomField alter tblESSI, while
' CheckFieldName tests names against gFieldList. ImportTextFileEX reads a text file through the
' Jet text driver, adds one column per source column, then appends every source row to tblESSI.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO

Module modDB
    ''' <summary>
    ''' Full path of the current layout's database; it stays empty until loadCustomFields runs.
    ''' </summary>
    Public gCustomDB As String = ""
    ''' <summary>
    ''' Each field token ends in a pipe, so columns A and B give "[Custom.A]|[Custom.B]|". It is
    ''' searched with Contains, so matching is case-sensitive.
    ''' </summary>
    Public gFieldList As String = ""
    Public gFieldTypeSync As String = ""
    Public gReservedFields As String = "[Custom.CustomID]"

    Public Sub loadCustomFields()
        ' V.6.7 method to load custom fields from custom db
        gCustomDB = System.IO.Path.Combine(frmMain.tssWorkspace.Text, modLayout.gCurrLayout & "_images\" & modLayout.gCurrLayout)
        ' Dir returns an empty string when the file is absent, and only then is the template
        ' copied over.
        If Dir(gCustomDB) = "" Then
            Try
                File.Copy(System.IO.Path.Combine(gAppExePath, "Custom"), gCustomDB, True)
            Catch ex As DirectoryNotFoundException
                ' If the images folder does not exist yet, it is created and the copy is tried
                ' again, this time from Application.StartupPath.
                IO.Directory.CreateDirectory(System.IO.Path.Combine(frmMain.tssWorkspace.Text, modLayout.gCurrLayout & "_images"))
                File.Copy(Application.StartupPath + "\Custom", gCustomDB, True)
            End Try
        End If

        Using dbconn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gCustomDB & ";")

            Try
                'connect database
                dbconn.Open()

                'Get table's schema
                Dim dt As DataTable = dbconn.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, "tblESSI"}) 'Get database schema

                'add fields to treeview
                frmDB.tvData.Nodes.Clear()
                frmDB.tvData.Nodes.Add("Custom")

                ' The list is cleared here so that it holds only the columns read below.
                gFieldList = ""
                frmDB.lvFields.Clear()

                For Each Row As DataRow In dt.Rows
                    Dim newnode As New TreeNode

                    newnode.Text = Row("COLUMN_NAME").ToString
                    newnode.Tag = "[Custom." & Row("COLUMN_NAME").ToString & "]"
                    newnode.ImageIndex = 1
                    newnode.SelectedImageIndex = 1
                    ' The node tag doubles as the token that CheckFieldName and DeleteCustomField
                    ' later search for.
                    gFieldList &= newnode.Tag & "|"
                    frmDB.tvData.Nodes(0).Nodes.Add(newnode)

                    frmDB.lvFields.Items.Add(Row("COLUMN_NAME").ToString)
                Next
            Catch ex As Exception
                ' On error the message is shown, and the tree still expands with whatever nodes
                ' were added before the failure.
                MsgBox(ex.Message, MsgBoxStyle.Critical, "General Error")
            End Try

            frmDB.tvData.ExpandAll()
        End Using


    End Sub

    Public Function createNewField(ByVal sName As String) As Boolean
        createNewField = False
        ' sName must be "Name|Length". For example "Phone|20" runs ALTER TABLE tblESSI ADD [Phone]
        ' varchar(20). A missing or non-numeric length throws inside Try, so the function returns
        ' False.
        Dim sAr() As String = sName.Split("|")

        Dim dbconn As OleDbConnection
        Dim cmd As OleDbCommand
        Try
            dbconn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gCustomDB & ";")
            ' Removing any "]" keeps the name from closing the bracket early.
            cmd = New OleDbCommand("ALTER TABLE tblESSI ADD [" & sAr(0).Replace("]", "") & "] varchar(" & CInt(sAr(1)) & ")", dbconn)
            dbconn.Open()
            cmd.ExecuteNonQuery()
            dbconn.Close()
            createNewField = True
        Catch ex As Exception
            createNewField = False
            ErrorLog("createNewField !" & ex.Message)
        Finally
            If dbconn IsNot Nothing Then dbconn.Dispose()
        End Try


    End Function

    Public Function DeleteCustomField(ByVal sFieldname As String) As Boolean
        DeleteCustomField = False

        'Confirm deleting this field.
        Dim sAr() As String = gFieldTypeSync.Split(",")
        ' A column is dropped only if it is listed in gFieldList. An unlisted name still returns
        ' True after the user says Yes.
        Dim bCustField As Boolean = gFieldList.Contains("Custom." & sFieldname & "]")
        Dim dbconn As OleDbConnection = Nothing
        Try
            ' Answering No returns False without opening the database.
            Dim lResp As MsgBoxResult = MsgBox("Delete field will remove data.", MsgBoxStyle.YesNo, "Warning")
            If lResp = MsgBoxResult.Yes Then
                dbconn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gCustomDB & ";")
                Dim cmd As OleDbCommand
                dbconn.Open()
                If bCustField = True Then
                    cmd = New OleDbCommand("ALTER TABLE tblESSI DROP COLUMN [" & sFieldname.Replace("]", "") & "]", dbconn)
                    cmd.ExecuteNonQuery()
                End If
                dbconn.Close()
                DeleteCustomField = True
            Else
                DeleteCustomField = False
            End If
        Catch ex As Exception
            DeleteCustomField = False
            ErrorLog("DeleteCustomField !" & ex.Message)
        Finally
            If dbconn IsNot Nothing Then dbconn.Dispose()
        End Try

    End Function

    Public Sub loadDBInfo()
        ' Setting Checked to a value it already has raises no CheckedChanged event, so the handler
        ' is invoked explicitly in that case.
        Select Case frmMain.lProperties.DBMode
            Case "Custom"
                If frmDB.rbtnCustom.Checked Then frmDB.InvokeCheckChanged("rbtnCustom")
                frmDB.rbtnCustom.Checked = True
            Case "ODBC"
                If frmDB.rbtnExternal.Checked Then frmDB.InvokeCheckChanged("rbtnExternal")
                frmDB.rbtnExternal.Checked = True
            Case Else
                frmDB.rbtnNone.Checked = True
        End Select
    End Sub

    Public Function CheckFieldName(ByVal FieldName As String) As Boolean
        CheckFieldName = False
        CheckFieldName = gFieldList.Contains("Custom." & FieldName & "]")
    End Function


    Public Function ImportTextFileEX(ByVal TextFile As String, ByVal DestTableName As String) As Boolean
        frmMain.Cursor = Cursors.WaitCursor

        ImportTextFileEX = False
        Dim connection As OleDbConnection = Nothing
        Dim connDest As OleDbConnection = Nothing

        Try
            ' Path split example: "C:\data\people.csv" gives iPos 8, sFilename "people.csv" (18-8
            ' chars) and sFolder "C:\data" (18-10-1 chars).
            TextFile = TextFile.Replace(IO.Path.DirectorySeparatorChar, "\"c)
            Dim iPos = InStrRev(TextFile, "\", , CompareMethod.Binary)
            Dim sFilename = Right(TextFile, Len(TextFile) - iPos)
            Dim sFolder = Left(TextFile, Len(TextFile) - Len(sFilename) - 1)
            ' The text driver treats the folder as the database and each file in it as a table.
            Dim sConnection = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sFolder & ";Extended Properties=Text;"

            connection = New OleDbConnection(sConnection)

            'Open connection
            connection.Open()

            Dim sSQL As String = "SELECT * FROM [" & sFilename & "]"
            Dim cmd As OleDbCommand
            cmd = New OleDbCommand(sSQL, connection)

            Dim da As OleDbDataAdapter
            da = New OleDbDataAdapter
            da.SelectCommand = cmd

            Dim ds As DataSet
            ds = New DataSet

            da.Fill(ds, "Table1")

            Dim dc As DataColumn
            Dim iSuf As Integer
            Dim sCN As String
            For Each dc In ds.Tables("Table1").Columns
                iSuf = 1
                sCN = dc.ColumnName
                sCN = sCN.Replace(" ", "")
                sCN = sCN.Replace("-", "")
                sCN = sCN.Replace(".", "")
                sCN = sCN.Replace("#", "")

                ' Cleaned names that already exist get digits appended cumulatively. "First Name"
                ' becomes "FirstName", then "FirstName1", then "FirstName12".
                While CheckFieldName(sCN)
                    sCN = sCN & iSuf
                    iSuf += 1
                End While

                ' Every imported field is created as varchar(255), and listed so that a later
                ' column cleaned to the same name gets a suffix.
                If createNewField(sCN & "|255") Then gFieldList &= "[Custom." & sCN & "]|"
            Next

            connDest = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gCustomDB & ";")
            connDest.Open()

            Dim cmdDest As OleDbCommand
            cmdDest = New OleDbCommand("SELECT * FROM [tblESSI]", connDest)

            Dim daDest As OleDbDataAdapter
            daDest = New OleDbDataAdapter

            daDest.SelectCommand = cmdDest

            Dim dsDest As DataSet
            dsDest = New DataSet
            ' Fill also loads the existing rows, but only rows added below are written back as
            ' inserts.
            daDest.Fill(dsDest, "tblESSI")

            '#####importing

            Dim iNumOfEmptyCols = dsDest.Tables("tblESSI").Columns.Count - ds.Tables("Table1").Columns.Count


            ' Source column k goes to destination column k plus the offset, which assumes the new
            ' columns are the last ones in tblESSI. For example, with 3 destination columns and 2
            ' source columns the offset is 1.
            For i = 0 To ds.Tables("Table1").Rows.Count - 1
                Dim newRow As DataRow = dsDest.Tables("tblESSI").NewRow
                For k = 0 To ds.Tables("Table1").Columns.Count - 1
                    newRow.Item(k + iNumOfEmptyCols) = ds.Tables("Table1").Rows(i).Item(k)
                Next

                dsDest.Tables("tblESSI").Rows.Add(newRow)

            Next

            ' The command builder supplies the INSERT command that Update needs, so it must be
            ' created before Update is called.
            Dim cbrSource As OleDbCommandBuilder = New OleDbCommandBuilder(daDest)
            daDest.Update(dsDest, "tblESSI")

            'Close connection
            connection.Close()
            connDest.Close()

            ImportTextFileEX = True
        Catch ex As Exception
            ' Columns already added before the failure stay in tblESSI, and the function returns
            ' False.
            MsgBox("Import data failed!")
        Finally
            If connection IsNot Nothing Then connection.Dispose()
            If connDest IsNot Nothing Then connDest.Dispose()
        End Try
        ' The cursor is reset after Finally, on both the success path and the failure path.
        frmMain.Cursor = Cursors.Default
    End Function

End Module
