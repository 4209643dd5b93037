' STAND-IN for Microsoft SQL Server, which can't be had here: an ADO.NET provider that keeps the
' data in a SQLite file (Debian's Mono.Data.Sqlite) and takes the T-SQL the program sends. Each
' command's text is rewritten before it runs: WITH (NOLOCK|READPAST) hints dropped, TOP n made a
' LIMIT of its own SELECT, CONVERT(DATETIME|SmallDateTime, x, 103) of dd/MM/yyyy text made the
' stored date form, True/False made 1/0, "int IDENTITY(1,1)" made SQLite's INTEGER key. Dates are
' stored as "yyyy-MM-dd HH:mm:ss", so they compare as dates; nvarchar/ntext columns compare
' without case, as SQL Server's default collation does. A database file that doesn't exist
' is created from the SQL script named by the connection string's "Schema" key.
' Registered in App.config under <system.data><DbProviderFactories> as "Logic.SqlStandIn".
Imports System.Data.Common
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Logic.SqlStandIn

    Public NotInheritable Class SqlStandInFactory
        Inherits DbProviderFactory

        Public Shared ReadOnly Instance As New SqlStandInFactory

        Public Overrides Function CreateConnection() As DbConnection
            Return New SqlStandInConnection
        End Function

        Public Overrides Function CreateCommand() As DbCommand
            Return New SqlStandInCommand
        End Function

        Public Overrides Function CreateParameter() As DbParameter
            Return New SqliteParameter
        End Function
    End Class

    Public Class SqlStandInConnection
        Inherits DbConnection

        Friend ReadOnly Inner As New SqliteConnection
        Private _ConnectionString As String
        Private Schema As String
        Private FileName As String

        ''' <summary>"Data Source=file;Schema=script"; relative paths are taken from the program's folder.</summary>
        Public Overrides Property ConnectionString As String
            Get
                Return _ConnectionString
            End Get
            Set(value As String)
                _ConnectionString = value
                Dim Builder As New DbConnectionStringBuilder With {.ConnectionString = value}
                FileName = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, CStr(Builder("Data Source")))
                Schema = If(Builder.ContainsKey("Schema"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, CStr(Builder("Schema"))), Nothing)
                Inner.ConnectionString = "Data Source=" & FileName
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return Inner.Database
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                ' Returns the database file's full path, while SqlConnection.DataSource gives the
                ' server name.
                Return FileName
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return Inner.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(databaseName As String)
            ' Always throws in this stub, while SqlConnection.ChangeDatabase switches the open
            ' connection to the named database.
            Throw New NotSupportedException("One database per connection")
        End Sub

        Public Overrides Sub Close()
            Inner.Close()
        End Sub

        Public Overrides Sub Open()
            Dim IsNew As Boolean = Not File.Exists(FileName)
            If IsNew Then Directory.CreateDirectory(Path.GetDirectoryName(FileName))
            Inner.Open()
            If IsNew AndAlso Schema IsNot Nothing Then
                Using Cmd As DbCommand = CreateDbCommand()
                    Cmd.CommandText = File.ReadAllText(Schema)
                    Cmd.ExecuteNonQuery()
                End Using
            End If
        End Sub

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            ' The isolation level is ignored here, while SqlConnection.BeginTransaction starts the
            ' transaction at the level asked for.
            Return Inner.BeginTransaction()
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New SqlStandInCommand With {.Connection = Me}
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Inner.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class SqlStandInCommand
        Inherits DbCommand

        Private ReadOnly Inner As New SqliteCommand
        Private _Connection As SqlStandInConnection

        Public Overrides Property CommandText As String

        Public Overrides Property CommandTimeout As Integer
            Get
                Return Inner.CommandTimeout
            End Get
            Set(value As Integer)
                Inner.CommandTimeout = value
            End Set
        End Property

        Public Overrides Property CommandType As CommandType
            Get
                Return Inner.CommandType
            End Get
            Set(value As CommandType)
                Inner.CommandType = value
            End Set
        End Property

        Public Overrides Property DesignTimeVisible As Boolean

        Public Overrides Property UpdatedRowSource As UpdateRowSource
            Get
                Return Inner.UpdatedRowSource
            End Get
            Set(value As UpdateRowSource)
                Inner.UpdatedRowSource = value
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return _Connection
            End Get
            Set(value As DbConnection)
                _Connection = CType(value, SqlStandInConnection)
                Inner.Connection = If(_Connection Is Nothing, Nothing, _Connection.Inner)
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return Inner.Parameters
            End Get
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return Inner.Transaction
            End Get
            Set(value As DbTransaction)
                Inner.Transaction = CType(value, SqliteTransaction)
            End Set
        End Property

        Public Overrides Sub Cancel()
            Inner.Cancel()
        End Sub

        Public Overrides Sub Prepare()
            ' SqlCommand.Prepare prepares the statement on the server; this one only rewrites the
            ' text and turns Date parameters into "yyyy-MM-dd HH:mm:ss" strings, and every Execute
            ' method calls it first.
            Inner.CommandText = Translate(CommandText)
            For Each P As SqliteParameter In Inner.Parameters
                If TypeOf P.Value Is Date Then
                    P.Value = CDate(P.Value).ToString("yyyy-MM-dd HH:mm:ss")
                    P.DbType = DbType.String
                End If
            Next
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return Inner.CreateParameter
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Prepare()
            Return Inner.ExecuteReader(behavior)
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Prepare()
            Return Inner.ExecuteNonQuery
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Prepare()
            Return Inner.ExecuteScalar
        End Function

        ''' <summary>The T-SQL text in the form SQLite runs.</summary>
        Public Shared Function Translate(ByVal Sql As String) As String
            Sql = Regex.Replace(Sql, "CONVERT\s*\(\s*(?:SmallDateTime|DATETIME)\s*,\s*('[^']*'|@\w+|[\w.]+)\s*,\s*103\s*\)",
                                "(substr($1,7,4)||'-'||substr($1,4,2)||'-'||substr($1,1,2)||' 00:00:00')", RegexOptions.IgnoreCase)
            Sql = ReplaceOutsideQuotes(Sql, "\s*\bWITH\s*\(\s*(NOLOCK|READPAST)\s*\)", " ")
            Sql = ReplaceOutsideQuotes(Sql, "\bTrue\b", "1")
            Sql = ReplaceOutsideQuotes(Sql, "\bFalse\b", "0")
            Sql = ReplaceOutsideQuotes(Sql, "\bint\s+IDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)", "INTEGER")
            Sql = ReplaceOutsideQuotes(Sql, "\b(nvarchar\s*\(\s*\d+\s*\)|ntext)", "$1 COLLATE NOCASE")
            Return MoveTopToLimit(Sql)
        End Function

        Private Shared Function ReplaceOutsideQuotes(ByVal Sql As String, ByVal Pattern As String, ByVal Replacement As String) As String
            Dim Parts As String() = Sql.Split("'"c)
            For i As Integer = 0 To Parts.Length - 1 Step 2
                Parts(i) = Regex.Replace(Parts(i), Pattern, Replacement, RegexOptions.IgnoreCase)
            Next
            Return String.Join("'", Parts)
        End Function

        ''' <summary>"SELECT TOP n ..." becomes "SELECT ... LIMIT n", the LIMIT closing that SELECT (at its ")", UNION, ";" or the end).</summary>
        Private Shared Function MoveTopToLimit(ByVal Sql As String) As String
            Do
                Dim Masked As String = Regex.Replace(Sql, "'[^']*'", Function(q) New String("_"c, q.Length))
                ' Only TOP followed by plain digits is matched, so TOP (n), TOP @n and TOP n
                ' PERCENT, which SQL Server accepts, reach SQLite unchanged.
                Dim M As Match = Regex.Match(Masked, "\bSELECT\s+(DISTINCT\s+)?(TOP\s+(\d+)\s+)", RegexOptions.IgnoreCase)
                If Not M.Success Then Return Sql
                Dim Depth As Integer = 0
                Dim EndAt As Integer = Masked.Length
                For i As Integer = M.Index + M.Length To Masked.Length - 1
                    Dim C As Char = Masked(i)
                    If C = "("c Then Depth += 1
                    If C = ")"c Then
                        If Depth = 0 Then EndAt = i : Exit For
                        Depth -= 1
                    End If
                    If Depth = 0 AndAlso (C = ";"c OrElse Regex.IsMatch(Masked.Substring(i), "^\bUNION\b", RegexOptions.IgnoreCase)) Then EndAt = i : Exit For
                Next
                Dim Top As Group = M.Groups(2)
                Sql = Sql.Substring(0, EndAt) & " LIMIT " & M.Groups(3).Value & " " & Sql.Substring(EndAt)
                Sql = Sql.Remove(Top.Index, Top.Length)
            Loop
        End Function
    End Class

End Namespace
