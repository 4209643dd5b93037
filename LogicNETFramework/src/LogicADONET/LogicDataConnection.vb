Imports System.Data.Common

Namespace LogicADONET

    ''' <summary>
    ''' One open ADO.NET connection, made through DbProviderFactories from a provider name and a
    ''' connection string. Commands run inside the transaction that BeginTransaction opened, until
    ''' it is committed or rolled back.
    ''' </summary>
    Public Class LogicDataConnection
        Implements IDisposable

        Private ReadOnly Factory As DbProviderFactory
        Private ReadOnly Connection As DbConnection
        ''' <summary>
        ''' Nothing while no transaction is open; CreateCommand attaches whatever it holds.
        ''' </summary>
        Private Transaction As DbTransaction

        ''' <summary>
        ''' The connection is opened here, so a bad provider name or connection string throws from
        ''' the constructor.
        ''' </summary>
        Public Sub New(ByVal ProviderName As String, ByVal ConnectionString As String)
            Factory = DbProviderFactories.GetFactory(ProviderName)
            Connection = Factory.CreateConnection
            Connection.ConnectionString = ConnectionString
            Connection.Open()
            ' Access/Jet goes through OLE DB; any other provider is taken as SQL Server.
            IsSqlDatabase = ProviderName <> "System.Data.OleDb"
        End Sub

        ''' <summary>True for SQL Server (T-SQL text), False for Access/Jet.</summary>
        Public ReadOnly Property IsSqlDatabase As Boolean

        ''' <summary>True when the queries are sent to SQL Server, so T-SQL forms are used.</summary>
        Public ReadOnly Property IsADODBConnection As Boolean
            Get
                Return IsSqlDatabase
            End Get
        End Property

        ''' <summary>
        ''' One LogicParse per connection, built with Me so it can read IsSqlDatabase.
        ''' </summary>
        Public ReadOnly Property Parse As New LogicParse(Me)

        Friend Function CreateCommand(ByVal Sql As String, Optional ByVal Parameters As IEnumerable(Of DbParameterInfo) = Nothing) As DbCommand
            Dim Cmd As DbCommand = Connection.CreateCommand
            Cmd.CommandText = Sql
            ' Commands made between BeginTransaction and CommitTransaction or RollBackTransaction
            ' run inside that transaction; outside it the field is Nothing and the command has
            ' none.
            Cmd.Transaction = Transaction
            If Parameters IsNot Nothing Then
                ' Parameters are added in list order; OLE DB binds them by position rather than
                ' name, so that order must match the placeholders in Sql.
                For Each Info In Parameters
                    Dim P As DbParameter = Cmd.CreateParameter
                    P.ParameterName = Info.Name
                    P.DbType = Info.Type
                    P.Value = If(Info.Value, DBNull.Value)
                    Cmd.Parameters.Add(P)
                Next
            End If
            Return Cmd
        End Function

        Private Shared Function ToParameters(ByVal Values As Object()) As List(Of DbParameterInfo)
            ' Named by position: ExecuteQuery(sql, 5, "x") binds @p0 as Int32 5 and @p1 as String
            ' "x".
            Return Values.Select(Function(v, i) New DbParameterInfo With {.Name = "@p" & i, .Type = DbTypeOf(v), .Value = v}).ToList
        End Function

        Friend Shared Function DbTypeOf(ByVal Value As Object) As DbType
            ' Nothing and DBNull get DbType.Object; Int16 widens to Int32 and Single to Double,
            ' and every other type code, Byte and Char included, falls to String.
            If Value Is Nothing OrElse IsDBNull(Value) Then Return DbType.Object
            Select Case Type.GetTypeCode(Value.GetType)
                Case TypeCode.Boolean : Return DbType.Boolean
                Case TypeCode.DateTime : Return DbType.DateTime
                Case TypeCode.Int16, TypeCode.Int32 : Return DbType.Int32
                Case TypeCode.Int64 : Return DbType.Int64
                Case TypeCode.Decimal : Return DbType.Decimal
                Case TypeCode.Double, TypeCode.Single : Return DbType.Double
                Case Else : Return DbType.String
            End Select
        End Function

        Public Function CreateParameter(ByVal Name As String, ByVal Value As Object) As DbParameter
            ' Made by the factory and not added to any command; its DbType stays the provider's
            ' default.
            Dim P As DbParameter = Factory.CreateParameter
            P.ParameterName = Name
            P.Value = If(Value, DBNull.Value)
            Return P
        End Function

        ''' <summary>The rows of Sql; Values are its parameters @p0, @p1, ...</summary>
        Public Function ExecuteQuery(ByVal Sql As String, ParamArray Values As Object()) As DataTable
            Return RunQuery(Sql, ToParameters(Values))
        End Function

        ''' <summary>
        ''' Columns come from the reader's schema before any row is read, then each row's values are
        ''' copied in.
        ''' </summary>
        Friend Function RunQuery(ByVal Sql As String, ByVal Parameters As IEnumerable(Of DbParameterInfo)) As DataTable
            Dim Dt As New DataTable
            Using Cmd As DbCommand = CreateCommand(Sql, Parameters), Reader As DbDataReader = Cmd.ExecuteReader
                For i As Integer = 0 To Reader.FieldCount - 1
                    Dim Name As String = Reader.GetName(i)
                    ' A name that repeats (SELECT * over a join) gets a numbered copy.
                    If Dt.Columns.Contains(Name) Then Name = Name & "_" & i
                    Dt.Columns.Add(Name, Reader.GetFieldType(i))
                Next
                ' One buffer reused for every row; Rows.Add copies the values into the new row.
                Dim Values(Reader.FieldCount - 1) As Object
                While Reader.Read
                    Reader.GetValues(Values)
                    For i As Integer = 0 To Values.Length - 1
                        ' Expression columns can change type from row to row; such a column then holds Object.
                        If Not IsDBNull(Values(i)) AndAlso Dt.Columns(i).DataType IsNot Values(i).GetType AndAlso Dt.Columns(i).DataType IsNot GetType(Object) Then
                            ' Before the first row the column just takes the value's type; an
                            ' Int32 column whose first value is a Decimal becomes Decimal.
                            If Dt.Rows.Count = 0 Then Dt.Columns(i).DataType = Values(i).GetType Else Dt.Columns(i).DataType = GetType(Object)
                        End If
                    Next
                    Dt.Rows.Add(Values)
                End While
            End Using
            ' Marks every loaded row Unchanged, so GetChanges on the result finds nothing.
            Dt.AcceptChanges()
            Return Dt
        End Function

        Public Function ExecuteScaler(ByVal Sql As String, ParamArray Values As Object()) As Object
            Using Cmd As DbCommand = CreateCommand(Sql, ToParameters(Values))
                Return Cmd.ExecuteScalar
            End Using
        End Function

        Public Function ExecuteNonQuery(ByVal Sql As String, ParamArray Values As Object()) As Integer
            ' Returns the provider's count of affected rows.
            Return RunNonQuery(Sql, ToParameters(Values))
        End Function

        Friend Function RunNonQuery(ByVal Sql As String, ByVal Parameters As IEnumerable(Of DbParameterInfo)) As Integer
            Using Cmd As DbCommand = CreateCommand(Sql, Parameters)
                Return Cmd.ExecuteNonQuery
            End Using
        End Function

        Public Sub Execute(ByVal Sql As String)
            ' Runs Sql with no parameters and drops the row count.
            ExecuteNonQuery(Sql)
        End Sub

        Public Sub BeginTransaction()
            ' Later commands from this connection carry the new transaction until it is committed
            ' or rolled back.
            Transaction = Connection.BeginTransaction
        End Sub

        Public Sub CommitTransaction()
            ' Needs an open transaction from BeginTransaction; clearing the field afterwards lets
            ' later commands run without one.
            Transaction.Commit()
            Transaction = Nothing
        End Sub

        Public Sub RollBackTransaction()
            ' With no transaction open this does nothing, which lets Dispose call it
            ' unconditionally.
            If Transaction Is Nothing Then Exit Sub
            Transaction.Rollback()
            Transaction = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Work not committed is rolled back before the connection is disposed.
            RollBackTransaction()
            Connection.Dispose()
        End Sub
    End Class

    ''' <summary>Writes dialect-specific SQL fragments.</summary>
    Public Class LogicParse
        Private ReadOnly Conn As LogicDataConnection

        Friend Sub New(ByVal Conn As LogicDataConnection)
            Me.Conn = Conn
        End Sub

        ''' <summary>The predicate "Field = value" for a Boolean column: 1/0 on SQL Server, True/False on Access.</summary>
        Public Function ToBoolean(ByVal Field As String, ByVal Value As Object) As String
            ' Value goes through CBool: ToBoolean("Active", 1) gives Active = 1 on SQL Server and
            ' Active = True on Access; Field is inserted as given, without brackets.
            If Conn.IsSqlDatabase Then Return Field & " = " & If(CBool(Value), "1", "0")
            Return Field & " = " & If(CBool(Value), "True", "False")
        End Function
    End Class

End Namespace
