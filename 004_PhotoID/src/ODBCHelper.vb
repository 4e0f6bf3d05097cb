Imports Microsoft.Win32
Imports System.Data.Odbc

Module ODBCHelper

    ''' <summary>
    ''' Holds DSNItem objects. After GetUserDataSources the first entry is always "None".
    ''' </summary>
    Public DSNItems As New ArrayList
    ''' <summary>
    ''' Starts with all four fields empty until a configuration is assigned.
    ''' </summary>
    Public DSNConfiguration As New DSNConfig("")
    ''' <summary>
    ''' Iterate through registry and look for listed ODBC sources excluding systems ones.
    ''' </summary>
    Public Sub GetUserDataSources()
        ' Clearing first keeps repeated calls from duplicating entries.
        DSNItems.Clear()
        DSNItems.Add(New DSNItem("None", "None"))

        Dim strDisplay As String
        ' Only the current user's data sources are read. Machine-wide sources under
        ' HKEY_LOCAL_MACHINE are not listed.
        Dim objRegSoftware As RegistryKey = Registry.CurrentUser.OpenSubKey("Software")
        Dim objRegParent As RegistryKey
        If Not objRegSoftware Is Nothing Then
            objRegParent = objRegSoftware
            objRegSoftware = objRegParent.OpenSubKey("ODBC")
            objRegParent.Close()
            If Not objRegSoftware Is Nothing Then
                objRegParent = objRegSoftware
                objRegSoftware = objRegParent.OpenSubKey("ODBC.INI")
                objRegParent.Close()
                If Not objRegSoftware Is Nothing Then
                    objRegParent = objRegSoftware
                    objRegSoftware = objRegParent.OpenSubKey("ODBC Data Sources")
                    objRegParent.Close()
                    If Not objRegSoftware Is Nothing Then
                        For i As Integer = 0 To objRegSoftware.ValueCount - 1
                            strDisplay = objRegSoftware.GetValueNames(i) & vbLf & objRegSoftware.GetValue(objRegSoftware.GetValueNames(i))
                            ' Each value name is the DSN name, and its data is the driver name.
                            DSNItems.Add(New DSNItem(objRegSoftware.GetValueNames(i), CStr(objRegSoftware.GetValue(objRegSoftware.GetValueNames(i)))))

                        Next i
                    End If
                    Try
                        objRegSoftware.Close()
                    Catch
                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' List the tables and views in a ODBC source. The user must be the owner of the source or have the proper
    ''' GRANT privileges for the table to be listed.
    ''' </summary>
    ''' <param name="strDSNName">Will list tables and views for this name as shown in the ODBC manager</param>
    ''' <returns>string array of tables and views sorted ascending</returns>
    Public Function GetTableList(ByVal strDSNName As String) As List(Of String)

        ' Array to hold names of tables
        Dim lstTables As New List(Of String)
        ' DataTable to hold tables (schema)
        Dim tblTables As DataTable = Nothing
        ' Create an ODBC connection
        Dim cnODBC As New OdbcConnection
        ' Any failure, including a connection error, yields an empty list with no message.
        Try
            ' Set the connection string for the ODBC connection
            cnODBC.ConnectionString = "Dsn=" & strDSNName
            'to retrieve all tables and views
            Dim sqlQueryString As String = "select * from INFORMATION_SCHEMA.tables"
            Dim myCommand As New OdbcDataAdapter(sqlQueryString, cnODBC)
            Dim dstDBLoad As New DataSet()
            ' Fill opens the closed connection and closes it again afterwards.
            myCommand.Fill(dstDBLoad)

            For Each row As DataRow In dstDBLoad.Tables(0).Rows
                ' Columns 1 and 2 of INFORMATION_SCHEMA.TABLES are TABLE_SCHEMA and TABLE_NAME,
                ' which gives "schema.table".
                lstTables.Add(row(1).ToString() & "." & row(2).ToString())
            Next

        Catch ex As Exception
        End Try

        ' Sort the list of table names
        lstTables.Sort()
        ' Return the list
        Return lstTables
    End Function

    ''' <summary>
    ''' Reads the ODBC catalog through GetSchema and shows connection errors in a message box.
    ''' Tables and views are returned sorted together.
    ''' </summary>
    Public Function GetTableListEX(ByVal strDSNName As String, ByVal strDriver As String) As List(Of String)
        ' Array to hold names of tables
        Dim lstTables As New List(Of String)

        Dim CnODBCStr As New OdbcConnectionStringBuilder
        With CnODBCStr
            .Dsn = strDSNName
            .Driver = strDriver
        End With

        Dim Cn As OdbcConnection = Nothing
        Try
            Cn = New OdbcConnection(CnODBCStr.ConnectionString)
            Cn.Open()
            Dim tbl As DataTable = Cn.GetSchema("Tables")
            For lp As Integer = 0 To tbl.Rows.Count - 1
                ' "TABLE" or "VIEW"
                If tbl.Rows(lp).Item("TABLE_TYPE").ToString = "TABLE" Then
                    Dim tmp_name As String = ""
                    ' Drivers without schemas return DBNull here, so the name stays unqualified,
                    ' e.g. "Customers" rather than "dbo.Customers".
                    If Not IsDBNull(tbl.Rows(lp).Item("TABLE_SCHEM")) Then
                        tmp_name = tbl.Rows(lp).Item("TABLE_SCHEM").ToString & "."
                    End If
                    tmp_name &= tbl.Rows(lp).Item("TABLE_NAME").ToString
                    lstTables.Add(tmp_name)
                End If
            Next

            ' If a driver has no Views collection, only the views are lost and the tables already
            ' found are kept.
            Try
                tbl = Cn.GetSchema("Views")
                For lp As Integer = 0 To tbl.Rows.Count - 1
                    ' "TABLE" or "VIEW"
                    If tbl.Rows(lp).Item("TABLE_TYPE").ToString = "VIEW" Then
                        Dim tmp_name As String = ""
                        If Not IsDBNull(tbl.Rows(lp).Item("TABLE_SCHEM")) Then
                            tmp_name = tbl.Rows(lp).Item("TABLE_SCHEM").ToString & "."
                        End If
                        tmp_name &= tbl.Rows(lp).Item("TABLE_NAME").ToString
                        lstTables.Add(tmp_name)
                    End If
                Next
            Catch ex As Exception
            End Try

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Data Load Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If Cn IsNot Nothing Then Cn.Dispose()
        End Try
        lstTables.Sort()
        Return lstTables
    End Function

    ''' <summary>
    ''' List the fields in a table or view.
    ''' </summary>
    ''' <param name="strDSNName">DSN Source to locate the table or view to list</param>
    ''' <param name="strDSNTable">Name of the table or view to list</param>
    ''' <returns>string array of fields sorted ascending</returns>
    Public Function GetFieldList(ByVal strDSNName As String, ByVal strDSNTable As String) As List(Of String)
        ' Create an empty array to store fields into
        Dim lstFields As New List(Of String)

        ' Any error, including an unknown table, gives an empty list.
        Try

            ' Database connection
            Dim odbcDAFields As OdbcDataAdapter
            Dim dbConnField As OdbcConnection
            Dim dsFields As DataTable
            Dim objField As DataColumn

            ' The table name goes into the SQL exactly as given, so it must be valid as written,
            ' e.g. "dbo.Customers".
            dbConnField = New OdbcConnection("Dsn=" + strDSNName)
            ' Use a false criteria so that we return no data
            odbcDAFields = New OdbcDataAdapter("SELECT * FROM " + strDSNTable + " Where 1=0", dbConnField)
            dsFields = New DataTable()
            ' Fill still builds the columns even though the query returns no rows.
            odbcDAFields.Fill(dsFields)

            For Each objField In dsFields.Columns       ' Loop through fields
                lstFields.Add(objField.ColumnName)  ' Add to the list of fields
            Next
        Catch ex As Exception
            ErrorLog("GetFieldList !" & ex.Message)
        End Try

        ' Sort the list of fields
        lstFields.Sort()
        ' Return the list
        Return lstFields

    End Function

    ''' <summary>
    ''' Will load the table tree with tables and fields for the selected DSN
    ''' </summary>
    Public Sub loadDSNFields()

        Dim strrDSNFields As List(Of String)
        Dim NewNode As TreeNode

        Try
            ' GetFieldList catches its own errors, so a failed connection shows a tree with no
            ' fields rather than the message below.
            strrDSNFields = GetFieldList(DSNConfiguration.DSNName, DSNConfiguration.TableName)
            frmDB.tvData.Nodes.Clear()
            Dim pNode As String = DSNConfiguration.DSNName & "." & DSNConfiguration.TableName
            ' The single root node is "DSN.Table". Fields are added under Nodes(0), so this must
            ' be the first node.
            frmDB.tvData.Nodes.Add(pNode)
            For Each strDSNField As String In strrDSNFields
                NewNode = New TreeNode
                NewNode.Text = strDSNField
                ' The tag holds the full bracketed reference, e.g. "[MyDSN.dbo.Customers.Name]".
                NewNode.Tag = "[" & pNode & "." & strDSNField & "]"
                ' Image 1 of the tree's image list marks a field node.
                NewNode.ImageIndex = 1
                NewNode.SelectedImageIndex = 1
                frmDB.tvData.Nodes(0).Nodes.Add(NewNode)
            Next


        Catch ex As Exception
            MsgBox("Connect to database failed.", vbCritical, "General Error")
            ErrorLog("loadEDSNlFields !" & ex.Message)

        End Try
        ' This runs even after an error, so the tree is always left expanded.
        frmDB.tvData.ExpandAll()
    End Sub


    Private Sub MainTables()

        Dim CnODBCStr As New OdbcConnectionStringBuilder
        With CnODBCStr
            .Dsn = ""
            .Driver = ""
        End With
        Dim Cn As New OdbcConnection(CnODBCStr.ConnectionString)
        Try
            Cn.ConnectionString = CnODBCStr.ConnectionString
            Cn.Open()
        Catch ex As Exception
            MessageBox.Show("Connection Failed")
        End Try


    End Sub

End Module
