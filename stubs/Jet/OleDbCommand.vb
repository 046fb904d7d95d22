' Stands in for System.Data.OleDb.OleDbCommand with the Jet OLE DB provider: runs the command on the
' connection's SQLite database, rewriting the Jet idioms the program's SQL uses and binding the ?
' parameters by position.
Imports System.Data.Common
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbCommand
        Inherits DbCommand

        Private Shared ReadOnly selecttop As New Regex("^\s*SELECT\s+TOP\s+(\d+)\s+(.*?)[\s;]*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Private Shared ReadOnly deletestar As New Regex("\bDELETE\s+\*\s+FROM\b", RegexOptions.IgnoreCase)
        Private Shared ReadOnly identity As New Regex("@@IDENTITY\b", RegexOptions.IgnoreCase)
        Private Shared ReadOnly settable As New Regex("\bSET\s+\w+\.(\w+\s*=)", RegexOptions.IgnoreCase)
        Private Shared ReadOnly jetdate As New Regex("\bDate\(\)", RegexOptions.IgnoreCase)

        Private _connection As OleDbConnection
        Private ReadOnly _parameters As New OleDbParameterCollection()

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            _connection = connection
        End Sub

        Public Overrides Property CommandText() As String = ""
        Public Overrides Property CommandTimeout() As Integer = 30
        Public Overrides Property CommandType() As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible() As Boolean = True
        Public Overrides Property UpdatedRowSource() As UpdateRowSource = UpdateRowSource.Both
        Protected Overrides Property DbTransaction() As DbTransaction

        Public Shadows Property Connection() As OleDbConnection
            Get
                Return _connection
            End Get
            Set(ByVal value As OleDbConnection)
                _connection = value
            End Set
        End Property

        Protected Overrides Property DbConnection() As DbConnection
            Get
                Return _connection
            End Get
            Set(ByVal value As DbConnection)
                _connection = CType(value, OleDbConnection)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters() As OleDbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection() As DbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Using c As SqliteCommand = sqlitecommand("ExecuteNonQuery")
                Return c.ExecuteNonQuery()
            End Using
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using c As SqliteCommand = sqlitecommand("ExecuteScalar")
                Return c.ExecuteScalar()
            End Using
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Return sqlitecommand("ExecuteReader").ExecuteReader(behavior)
        End Function

        Public Overrides Sub Prepare()
        End Sub

        Public Overrides Sub Cancel()
            Throw New NotSupportedException()
        End Sub

        Private Function sqlitecommand(ByVal method As String) As SqliteCommand
            If _connection Is Nothing OrElse _connection.db Is Nothing Then
                Throw New InvalidOperationException(method & " requires an open and available Connection. The connection's current state is Closed.")
            End If
            Dim c As SqliteCommand = _connection.db.CreateCommand()
            c.CommandText = jet(CommandText)
            c.CommandTimeout = CommandTimeout
            ' Unnamed SQLite parameters bind to the ? marks in order, as OLE DB binds them.
            For Each p As OleDbParameter In _parameters
                Dim sp As New SqliteParameter()
                sp.Value = sqlitevalue(p.Value)
                c.Parameters.Add(sp)
            Next
            Return c
        End Function

        ''' <summary>
        ''' The Jet SQL the program uses, in SQLite's dialect.
        ''' </summary>
        Private Shared Function jet(ByVal sql As String) As String
            sql = selecttop.Replace(sql, "SELECT $2 LIMIT $1")
            sql = deletestar.Replace(sql, "DELETE FROM")
            sql = identity.Replace(sql, "last_insert_rowid()")
            sql = settable.Replace(sql, "SET $1")
            ' A literal, so that it also serves as a column default in ALTER TABLE.
            Return jetdate.Replace(sql, "'" & Date.Today.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'")
        End Function

        ''' <summary>
        ''' SQLite keeps no Boolean or date type: Booleans are stored as 1/0 (what the SQL's True and
        ''' False mean to SQLite), dates as sortable text that the column types of the DataSet read back.
        ''' </summary>
        Private Shared Function sqlitevalue(ByVal value As Object) As Object
            If TypeOf value Is Boolean Then Return If(CBool(value), 1L, 0L)
            If TypeOf value Is Date Then Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            Return value
        End Function

    End Class

End Namespace
