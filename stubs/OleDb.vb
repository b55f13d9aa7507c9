' Stand-in for the OLE DB classes of System.Data.OleDb, which Mono does not implement and whose
' providers (Jet, ACE, SQL Server, Oracle, MySQL, DB2) are Windows components. Declared in the
' same namespace inside the program, so the program's own code binds to these classes. Every
' database is a SQLite file reached through Mono.Data.Sqlite: the connection string's
' Data Source names the file. Only the members the program calls are here.
Imports System.Data.Common
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' Database, DataSource and ServerVersion give an empty string in this stub, while the real
    ''' OleDbConnection reports the database, the data source and the provider's server version.
    ''' </summary>
    Public Class OleDbConnection : Inherits DbConnection
        Private Text As String = ""
        Friend Inner As SqliteConnection

        Public Overrides Property ConnectionString As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        ' Opens the file that Data Source names. A file that does not exist fails as it would
        ' under Jet, and so does a string that names a server rather than a file.
        Public Overrides Sub Open()
            Dim Builder As New DbConnectionStringBuilder()
            Builder.ConnectionString = Text
            Dim Provider As String = "", File As String = ""
            If Builder.ContainsKey("Provider") Then Provider = Builder("Provider")
            If Builder.ContainsKey("Data Source") Then File = Replace(Builder("Data Source"), "\", Path.DirectorySeparatorChar)
            If File = "" OrElse Not IO.File.Exists(File) Then
                Throw New InvalidOperationException("Provider '" & Provider & "' could not open '" & File & "': only an existing database file can be opened here.")
            End If
            Inner = New SqliteConnection("Data Source=" & Path.GetFullPath(File) & ";FailIfMissing=True")
            Inner.Open()
        End Sub

        Public Overrides Sub Close()
            If Inner IsNot Nothing Then Inner.Close()
        End Sub

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                If Inner Is Nothing Then Return ConnectionState.Closed
                Return Inner.State
            End Get
        End Property

        ' "Columns" gives DATA_TYPE as the OleDbType number of the declared type, and a
        ' CHARACTER_MAXIMUM_LENGTH only for character columns that declare one.
        Public Overrides Function GetSchema(ByVal collectionName As String, ByVal restrictionValues() As String) As DataTable
            If collectionName <> "Columns" Then Return Inner.GetSchema(collectionName, restrictionValues)
            ' Only five columns are built here, and the table name is read from the third
            ' restriction value without a check. The real OleDb "Columns" collection also carries
            ' TABLE_NAME, COLUMN_DEFAULT and other columns, and it treats its restrictions as
            ' optional filters.
            Dim Columns As New DataTable("Columns")
            Columns.Columns.Add("COLUMN_NAME", GetType(String))
            Columns.Columns.Add("ORDINAL_POSITION", GetType(Long))
            Columns.Columns.Add("IS_NULLABLE", GetType(Boolean))
            Columns.Columns.Add("CHARACTER_MAXIMUM_LENGTH", GetType(Long))
            Columns.Columns.Add("DATA_TYPE", GetType(Integer))
            Using Command As New SqliteCommand("select cid, name, type, [notnull] from pragma_table_info(?)", Inner)
                Command.Parameters.Add(New SqliteParameter With {.Value = restrictionValues(2)})
                Using Reader As SqliteDataReader = Command.ExecuteReader()
                    While Reader.Read()
                        Dim DeclaredType As String = UCase(Reader.GetString(2))
                        Dim DataType As OleDbType = ColumnType(DeclaredType)
                        Dim Length As Object = DBNull.Value
                        Dim Declared As Match = Regex.Match(DeclaredType, "\((\d+)\)")
                        If DataType = OleDbType.WChar AndAlso Declared.Success Then Length = CLng(Declared.Groups(1).Value)
                        Columns.Rows.Add(Reader.GetString(1), Reader.GetInt64(0) + 1, Reader.GetInt64(3) = 0, Length, DataType)
                    End While
                End Using
            End Using
            Return Columns
        End Function

        Public Overrides Function GetSchema(ByVal collectionName As String) As DataTable
            Return GetSchema(collectionName, New String() {})
        End Function

        Private Shared Function ColumnType(ByVal DeclaredType As String) As OleDbType
            If DeclaredType.Contains("INT") Then Return OleDbType.Integer
            If DeclaredType.Contains("CHAR") OrElse DeclaredType.Contains("TEXT") OrElse DeclaredType.Contains("CLOB") Then Return OleDbType.WChar
            If DeclaredType.Contains("BLOB") OrElse DeclaredType.Contains("BINARY") Then Return OleDbType.Binary
            If DeclaredType.Contains("DATE") OrElse DeclaredType.Contains("TIME") Then Return OleDbType.Date
            If DeclaredType.Contains("BIT") OrElse DeclaredType.Contains("BOOL") Then Return OleDbType.Boolean
            If DeclaredType.Contains("DEC") OrElse DeclaredType.Contains("NUM") OrElse DeclaredType.Contains("MONEY") Then Return OleDbType.Numeric
            Return OleDbType.Double
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand("", Me)
        End Function

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' ChangeDatabase and BeginDbTransaction throw NotSupportedException in this stub, so no
        ''' transaction can be opened. The real OleDbConnection can begin transactions through its
        ''' provider.
        ''' </summary>
        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Throw New NotSupportedException()
        End Sub

        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            Throw New NotSupportedException()
        End Function
    End Class

    Public Class OleDbCommand : Inherits DbCommand
        Private ReadOnly Holder As New SqliteCommand()
        Public Shadows Property Connection As OleDbConnection
        Public Overrides Property CommandText As String = ""
        Public Overrides Property CommandTimeout As Integer
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.None

        Public Sub New()
        End Sub

        Public Sub New(ByVal CommandText As String, ByVal Connection As OleDbConnection)
            Me.CommandText = CommandText
            Me.Connection = Connection
        End Sub

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return Connection
            End Get
            Set(ByVal value As DbConnection)
                Connection = value
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return Holder.Parameters
            End Get
        End Property

        ''' <summary>
        ''' CreateParameter gives a SqliteParameter here, whereas the real OleDbCommand creates an
        ''' OleDbParameter.
        ''' </summary>
        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New SqliteParameter()
        End Function

        Protected Overrides Property DbTransaction As DbTransaction

        ''' <summary>
        ''' Cancel and Prepare do nothing in this stub; the real OleDbCommand passes both requests
        ''' to the provider.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Public Overrides Function ExecuteNonQuery() As Integer
            Using Command As SqliteCommand = Prepared()
                Return Command.ExecuteNonQuery()
            End Using
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using Command As SqliteCommand = Prepared()
                Return Command.ExecuteScalar()
            End Using
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Prepared().ExecuteReader())
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Return Prepared().ExecuteReader(behavior)
        End Function

        ' Jet's "select top N ..." becomes SQLite's "select ... limit N". The "?" marks take the
        ' parameters' values by position, as OLE DB binds them.
        Private Function Prepared() As SqliteCommand
            Dim Command As New SqliteCommand(Regex.Replace(CommandText, "^\s*select\s+top\s+(\d+)\s+(.*)$", "select $2 limit $1", RegexOptions.IgnoreCase Or RegexOptions.Singleline), Connection.Inner)
            For Each Parameter As DbParameter In Holder.Parameters
                Command.Parameters.Add(New SqliteParameter With {.Value = Parameter.Value})
            Next
            Return Command
        End Function
    End Class

    ''' <summary>
    ''' This reader does not derive from DbDataReader and offers only the few members below, while
    ''' the real OleDbDataReader is a full DbDataReader.
    ''' </summary>
    Public Class OleDbDataReader
        Private ReadOnly Inner As SqliteDataReader

        Friend Sub New(ByVal Inner As SqliteDataReader)
            Me.Inner = Inner
        End Sub

        Default Public ReadOnly Property Item(ByVal i As Integer) As Object
            Get
                Return Inner.GetValue(i)
            End Get
        End Property

        Public Function Read() As Boolean
            Return Inner.Read()
        End Function

        Public Function GetValue(ByVal i As Integer) As Object
            Return Inner.GetValue(i)
        End Function

        Public ReadOnly Property FieldCount As Integer
            Get
                Return Inner.FieldCount
            End Get
        End Property

        Public ReadOnly Property IsClosed As Boolean
            Get
                Return Inner.IsClosed
            End Get
        End Property

        Public Sub Close()
            Inner.Close()
        End Sub

        Public Function GetSchemaTable() As DataTable
            Return Inner.GetSchemaTable()
        End Function
    End Class

    Public Class OleDbDataAdapter : Inherits DbDataAdapter
        Public Event RowUpdated(ByVal sender As Object, ByVal e As OleDbRowUpdatedEventArgs)

        Protected Overrides Function CreateRowUpdatedEvent(ByVal dataRow As DataRow, ByVal command As IDbCommand, ByVal statementType As StatementType, ByVal tableMapping As DataTableMapping) As RowUpdatedEventArgs
            Return New OleDbRowUpdatedEventArgs(dataRow, command, statementType, tableMapping)
        End Function

        Protected Overrides Sub OnRowUpdated(ByVal value As RowUpdatedEventArgs)
            RaiseEvent RowUpdated(Me, value)
        End Sub
    End Class

    Public Class OleDbRowUpdatedEventArgs : Inherits RowUpdatedEventArgs
        Public Sub New(ByVal dataRow As DataRow, ByVal command As IDbCommand, ByVal statementType As StatementType, ByVal tableMapping As DataTableMapping)
            MyBase.New(dataRow, command, statementType, tableMapping)
        End Sub
    End Class

End Namespace
