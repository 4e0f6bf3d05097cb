' Stand-in for the OLE DB provider with the Jet engine (System.Data.OleDb), which Mono lacks. It is
' compiled into PIDRpt and PhotoID when not built on Windows. A Jet database ("Provider=...;Data
' Source=file;") is here an SQLite file, worked through Mono's Mono.Data.Sqlite; the template
' database "Custom" beside this file is in that format. Jet's text driver ("Extended
' Properties=Text", Data Source a folder) reads a CSV file with a header row as a table. Only the
' members that PIDRpt and PhotoID call.
Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Columns As New Guid("c8b52214-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Public NotInheritable Class OleDbConnection
        Inherits Common.DbConnection

        Private m_connectionString As String = ""
        Private m_dataSource As String = ""
        Private m_state As ConnectionState = ConnectionState.Closed
        Friend IsText As Boolean
        Friend Sqlite As Mono.Data.Sqlite.SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return m_connectionString
            End Get
            Set(ByVal value As String)
                m_connectionString = value
                Dim builder As New Common.DbConnectionStringBuilder With {.ConnectionString = value}
                ' Paths are joined with "\" by the programs.
                m_dataSource = If(builder.ContainsKey("Data Source"), CStr(builder("Data Source")), "").Replace("\"c, IO.Path.DirectorySeparatorChar)
                IsText = builder.ContainsKey("Extended Properties") AndAlso CStr(builder("Extended Properties")).StartsWith("Text", StringComparison.OrdinalIgnoreCase)
            End Set
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return m_dataSource
            End Get
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                ' A closed connection gives "" here, unlike OleDbConnection, whose ServerVersion
                ' throws InvalidOperationException while the connection is closed.
                Return If(Sqlite Is Nothing, "", Sqlite.ServerVersion)
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return m_state
            End Get
        End Property

        Public Overrides Sub Open()
            If IsText Then
                If Not IO.Directory.Exists(m_dataSource) Then Throw New IO.DirectoryNotFoundException("'" & m_dataSource & "' is not a valid path.")
            Else
                ' Like Jet, a missing database is an error, not a new file.
                Sqlite = New Mono.Data.Sqlite.SqliteConnection("Data Source=" & m_dataSource & ";FailIfMissing=True")
                Sqlite.Open()
            End If
            m_state = ConnectionState.Open
        End Sub

        Public Overrides Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Dispose()
            Sqlite = Nothing
            m_state = ConnectionState.Closed
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' Switching databases always throws in this stub, unlike OleDbConnection, which asks the
        ''' provider to change its current database.
        ''' </summary>
        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Throw New NotSupportedException()
        End Sub

        ''' <summary>
        ''' Transactions are refused here, unlike OleDbConnection, whose BeginTransaction starts a
        ''' provider transaction on Jet.
        ''' </summary>
        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As Common.DbTransaction
            Throw New NotSupportedException()
        End Function

        Protected Overrides Function CreateDbCommand() As Common.DbCommand
            Return New OleDbCommand("", Me)
        End Function

        ''' <summary>Columns only: the rows of the table restrictions(2), in column order.</summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            ' Only the Columns schema is served, with three columns, and only restrictions(2)
            ' filters; OleDbConnection returns the provider's full schema row set and applies
            ' every restriction given.
            If schema <> OleDbSchemaGuid.Columns Then Throw New NotSupportedException()
            Dim table As New DataTable("Columns")
            table.Columns.Add("TABLE_NAME", GetType(String))
            table.Columns.Add("COLUMN_NAME", GetType(String))
            table.Columns.Add("ORDINAL_POSITION", GetType(Long))
            Using cmd As New Mono.Data.Sqlite.SqliteCommand("SELECT name FROM pragma_table_info(@table) ORDER BY cid", Sqlite)
                cmd.Parameters.AddWithValue("@table", restrictions(2))
                Using reader = cmd.ExecuteReader()
                    While reader.Read()
                        table.Rows.Add(restrictions(2), reader.GetString(0), table.Rows.Count + 1)
                    End While
                End Using
            End Using
            Return table
        End Function
    End Class

    Public NotInheritable Class OleDbCommand
        Inherits Common.DbCommand

        Private ReadOnly m_command As New Mono.Data.Sqlite.SqliteCommand()
        Private m_commandText As String = ""
        Private m_connection As OleDbConnection
        Private m_transaction As Common.DbTransaction
        Private m_designTimeVisible As Boolean = True
        Private m_updatedRowSource As UpdateRowSource = UpdateRowSource.Both

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String)
            m_commandText = cmdText
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            m_commandText = cmdText
            m_connection = connection
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return m_commandText
            End Get
            Set(ByVal value As String)
                m_commandText = value
            End Set
        End Property

        Public Overrides Property CommandTimeout As Integer
            Get
                Return m_command.CommandTimeout
            End Get
            Set(ByVal value As Integer)
                m_command.CommandTimeout = value
            End Set
        End Property

        Public Overrides Property CommandType As CommandType
            Get
                ' CommandType is fixed at Text, and setting any other value throws, unlike
                ' OleDbCommand, which also accepts StoredProcedure and TableDirect.
                Return CommandType.Text
            End Get
            Set(ByVal value As CommandType)
                If value <> CommandType.Text Then Throw New NotSupportedException()
            End Set
        End Property

        Public Shadows Property Connection As OleDbConnection
            Get
                Return m_connection
            End Get
            Set(ByVal value As OleDbConnection)
                m_connection = value
            End Set
        End Property

        Protected Overrides Property DbConnection As Common.DbConnection
            Get
                Return m_connection
            End Get
            Set(ByVal value As Common.DbConnection)
                m_connection = DirectCast(value, OleDbConnection)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return New OleDbParameterCollection(m_command.Parameters)
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As Common.DbParameterCollection
            Get
                Return m_command.Parameters
            End Get
        End Property

        Protected Overrides Property DbTransaction As Common.DbTransaction
            Get
                Return m_transaction
            End Get
            Set(ByVal value As Common.DbTransaction)
                m_transaction = value
            End Set
        End Property

        Public Overrides Property DesignTimeVisible As Boolean
            Get
                Return m_designTimeVisible
            End Get
            Set(ByVal value As Boolean)
                m_designTimeVisible = value
            End Set
        End Property

        Public Overrides Property UpdatedRowSource As UpdateRowSource
            Get
                Return m_updatedRowSource
            End Get
            Set(ByVal value As UpdateRowSource)
                m_updatedRowSource = value
            End Set
        End Property

        Public Overrides Sub Cancel()
            m_command.Cancel()
        End Sub

        ''' <summary>
        ''' Prepare does nothing here, unlike OleDbCommand, which prepares the command on the
        ''' provider.
        ''' </summary>
        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As Common.DbParameter
            Return m_command.CreateParameter()
        End Function

        ''' <summary>The SQLite command for this Jet command, on the open connection.</summary>
        Private Function Bound() As Mono.Data.Sqlite.SqliteCommand
            ' Jet binds "?" markers by position: the n-th marker (outside quotes and brackets)
            ' becomes @_n, the name of the n-th parameter added.
            Dim index As Integer = 0
            Dim sql As String = Text.RegularExpressions.Regex.Replace(m_commandText, "'[^']*'|\[[^\]]*\]|\?",
                Function(m)
                    If m.Value <> "?" Then Return m.Value
                    index += 1
                    Return "@_" & index
                End Function)
            m_command.CommandText = Text.RegularExpressions.Regex.Replace(sql, "@@IDENTITY", "last_insert_rowid()", Text.RegularExpressions.RegexOptions.IgnoreCase)
            m_command.Connection = m_connection.Sqlite
            ' A SQLite parameter keeps the type of the first value it was given, and the command
            ' builder hands the same parameters other columns' values: each run types its own.
            For Each parameter As Mono.Data.Sqlite.SqliteParameter In m_command.Parameters
                parameter.ResetDbType()
            Next
            Return m_command
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return Bound().ExecuteNonQuery()
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Return Bound().ExecuteScalar()
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As Common.DbDataReader
            If m_connection.IsText Then Return ReadTextTable().CreateDataReader()
            Return Bound().ExecuteReader(behavior)
        End Function

        ''' <summary>Text driver: "SELECT * FROM [file]" reads the CSV file, header row first, empty fields Null.</summary>
        Private Function ReadTextTable() As DataTable
            ' Only the table name after FROM is read: the rest of the statement, including any
            ' column list or WHERE, is ignored, and every column comes back as a string where
            ' Jet's text driver infers types.
            Dim name As String = Text.RegularExpressions.Regex.Match(m_commandText, "FROM\s+\[?([^\]]+)\]?", Text.RegularExpressions.RegexOptions.IgnoreCase).Groups(1).Value.Trim()
            Dim table As New DataTable(name)
            Using parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(IO.Path.Combine(m_connection.DataSource, name))
                parser.SetDelimiters(",")
                parser.HasFieldsEnclosedInQuotes = True
                For Each header As String In parser.ReadFields()
                    table.Columns.Add(header)
                Next
                Do Until parser.EndOfData
                    Dim fields() As String = parser.ReadFields()
                    Dim row As DataRow = table.NewRow()
                    For i As Integer = 0 To Math.Min(fields.Length, table.Columns.Count) - 1
                        If fields(i) <> "" Then row(i) = fields(i)
                    Next
                    table.Rows.Add(row)
                Loop
            End Using
            Return table
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then m_command.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public NotInheritable Class OleDbParameterCollection
        Private ReadOnly m_parameters As Mono.Data.Sqlite.SqliteParameterCollection

        Friend Sub New(ByVal parameters As Mono.Data.Sqlite.SqliteParameterCollection)
            m_parameters = parameters
        End Sub

        ''' <summary>Jet ignores the name: the n-th parameter binds to the n-th "?", named @_n.</summary>
        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As Mono.Data.Sqlite.SqliteParameter
            ' The given name is dropped for @_n, unlike OleDbParameterCollection, which keeps the
            ' name while still binding by position.
            Return m_parameters.AddWithValue("@_" & (m_parameters.Count + 1), value)
        End Function
    End Class

    Public Delegate Sub OleDbRowUpdatedEventHandler(ByVal sender As Object, ByVal e As OleDbRowUpdatedEventArgs)

    Public NotInheritable Class OleDbRowUpdatedEventArgs
        Inherits Common.RowUpdatedEventArgs

        Public Sub New(ByVal dataRow As DataRow, ByVal command As IDbCommand, ByVal statementType As StatementType, ByVal tableMapping As Common.DataTableMapping)
            MyBase.New(dataRow, command, statementType, tableMapping)
        End Sub

        Public Shadows ReadOnly Property Command As OleDbCommand
            Get
                Return DirectCast(MyBase.Command, OleDbCommand)
            End Get
        End Property
    End Class

    Public NotInheritable Class OleDbDataAdapter
        Inherits Common.DbDataAdapter

        Public Event RowUpdated As OleDbRowUpdatedEventHandler
        ''' <summary>
        ''' RowUpdating is not public here and carries plain RowUpdatingEventArgs, unlike
        ''' OleDbDataAdapter's public RowUpdating event with OleDbRowUpdatingEventArgs.
        ''' </summary>
        Friend Event RowUpdating As EventHandler(Of Common.RowUpdatingEventArgs)

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
            Me.New(selectCommandText, New OleDbConnection(selectConnectionString))
        End Sub

        Public Shadows Property SelectCommand As OleDbCommand
            Get
                Return DirectCast(MyBase.SelectCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.SelectCommand = value
            End Set
        End Property

        Protected Overrides Function CreateRowUpdatedEvent(ByVal dataRow As DataRow, ByVal command As IDbCommand, ByVal statementType As StatementType, ByVal tableMapping As Common.DataTableMapping) As Common.RowUpdatedEventArgs
            Return New OleDbRowUpdatedEventArgs(dataRow, command, statementType, tableMapping)
        End Function

        Protected Overrides Function CreateRowUpdatingEvent(ByVal dataRow As DataRow, ByVal command As IDbCommand, ByVal statementType As StatementType, ByVal tableMapping As Common.DataTableMapping) As Common.RowUpdatingEventArgs
            Return New Common.RowUpdatingEventArgs(dataRow, command, statementType, tableMapping)
        End Function

        Protected Overrides Sub OnRowUpdated(ByVal value As Common.RowUpdatedEventArgs)
            RaiseEvent RowUpdated(Me, DirectCast(value, OleDbRowUpdatedEventArgs))
        End Sub

        Protected Overrides Sub OnRowUpdating(ByVal value As Common.RowUpdatingEventArgs)
            RaiseEvent RowUpdating(Me, value)
        End Sub
    End Class

    ''' <summary>Builds the INSERT, UPDATE and DELETE commands of an adapter from its SELECT.</summary>
    Public NotInheritable Class OleDbCommandBuilder
        Inherits Common.DbCommandBuilder

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            QuotePrefix = "["
            QuoteSuffix = "]"
            DataAdapter = adapter
        End Sub

        ''' <summary>
        ''' The parameter is left as it is, unlike OleDbCommandBuilder, which sets its OleDbType,
        ''' precision and scale from the schema.
        ''' </summary>
        Protected Overrides Sub ApplyParameterInfo(ByVal parameter As Common.DbParameter, ByVal datarow As DataRow, ByVal statementType As StatementType, ByVal whereClause As Boolean)
        End Sub

        Protected Overrides Function GetParameterName(ByVal parameterOrdinal As Integer) As String
            Return "@p" & parameterOrdinal
        End Function

        Protected Overrides Function GetParameterName(ByVal parameterName As String) As String
            Return "@" & parameterName
        End Function

        Protected Overrides Function GetParameterPlaceholder(ByVal parameterOrdinal As Integer) As String
            Return "@p" & parameterOrdinal
        End Function

        Protected Overrides Sub SetRowUpdatingHandler(ByVal adapter As Common.DbDataAdapter)
            ' Called with the adapter being set before DataAdapter holds it, and with the one
            ' being dropped while DataAdapter still holds it.
            If adapter Is DataAdapter Then
                RemoveHandler DirectCast(adapter, OleDbDataAdapter).RowUpdating, AddressOf OnRowUpdating
            Else
                AddHandler DirectCast(adapter, OleDbDataAdapter).RowUpdating, AddressOf OnRowUpdating
            End If
        End Sub

        Private Sub OnRowUpdating(ByVal sender As Object, ByVal e As Common.RowUpdatingEventArgs)
            RowUpdatingHandler(e)
        End Sub
    End Class

End Namespace
