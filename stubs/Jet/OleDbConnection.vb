' Stands in for System.Data.OleDb.OleDbConnection with the Jet OLE DB provider: the database named by
' "Data Source=" is an SQLite file (Mono.Data.Sqlite); a missing file is created from the schema script
' of the same base name beside it (belvodex.mdb from belvodex.sql).
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbConnection
        Inherits DbConnection

        Private _connectionString As String = ""
        Friend db As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            _connectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString() As String
            Get
                Return _connectionString
            End Get
            Set(ByVal value As String)
                _connectionString = value
            End Set
        End Property

        Public Overrides ReadOnly Property DataSource() As String
            Get
                Dim b As New DbConnectionStringBuilder()
                b.ConnectionString = _connectionString
                If Not b.ContainsKey("Data Source") Then Return ""
                ' Jet paths are Windows paths (Application.StartupPath & "\belvodex.mdb"); SQLite opens
                ' the file natively, without Mono's IO path mapping.
                Return CStr(b("Data Source")).Replace("\"c, Path.DirectorySeparatorChar)
            End Get
        End Property

        Public Overrides ReadOnly Property Database() As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion() As String
            Get
                Return SqliteConnection.SQLiteVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State() As ConnectionState
            Get
                If db Is Nothing Then Return ConnectionState.Closed
                Return db.State
            End Get
        End Property

        Public Overrides Sub Open()
            If db IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            Dim file As String = DataSource
            Dim schema As String = Nothing
            ' The script is read before SQLite creates the empty file, so a missing script leaves no
            ' empty database behind.
            If Not System.IO.File.Exists(file) Then schema = System.IO.File.ReadAllText(Path.ChangeExtension(file, ".sql"))
            Dim b As New SqliteConnectionStringBuilder()
            b.DataSource = file
            Dim c As New SqliteConnection(b.ConnectionString)
            c.Open()
            If schema IsNot Nothing Then
                Using cmd As SqliteCommand = c.CreateCommand()
                    cmd.CommandText = schema
                    cmd.ExecuteNonQuery()
                End Using
            End If
            db = c
        End Sub

        Public Overrides Sub Close()
            If db IsNot Nothing Then
                db.Dispose()
                db = Nothing
            End If
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Throw New NotSupportedException()
        End Sub

        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            Throw New NotSupportedException()
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Dim c As New OleDbCommand()
            c.Connection = Me
            Return c
        End Function

    End Class

End Namespace
