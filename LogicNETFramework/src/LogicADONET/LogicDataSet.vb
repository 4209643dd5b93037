Imports System.Text.RegularExpressions

Namespace LogicADONET

    ''' <summary>How a recordset is opened. All of them load the whole result; every one can be edited.</summary>
    Public Enum LogicDataSetOpenType
        adOpenStatic
        adOpenDynamic
        OpenForwardOnly
        StaticForReadOnly
        LogicDataSetOpenTypeForwardOnly
        FilterOpen
        DataTable
    End Enum

    ''' <summary>
    ''' A recordset over one query: the rows are held in DTTable with a current position. Edit or
    ''' AddNew, then SetFieldValue and Update, write the current row back to the query's table
    ''' (the first table after FROM), whose first column is its key.
    ''' </summary>
    Public Class LogicDataSet
        Private Conn As LogicDataConnection
        Private TableName As String
        Private Position As Integer
        Private Adding As Boolean

        Public Property DTTable As DataTable

        Public Sub OpenRecordset(ByVal Sql As String, ByVal Conn As LogicDataConnection)
            OpenRecordset(Sql, LogicDataSetOpenType.adOpenStatic, Conn)
        End Sub

        Public Sub OpenRecordset(ByVal Sql As String, ByVal OpenType As LogicDataSetOpenType, ByVal Conn As LogicDataConnection)
            Me.Conn = Conn
            DTTable = Conn.ExecuteQuery(Sql)
            TableName = Regex.Match(Sql, "\bFROM\s+([\w\[\]]+)", RegexOptions.IgnoreCase).Groups(1).Value
            Position = 0
            Adding = False
        End Sub

        Public ReadOnly Property RecordCount As Integer
            Get
                Return If(DTTable Is Nothing, 0, DTTable.Rows.Count)
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return Position >= RecordCount
            End Get
        End Property

        Public Sub MoveFirst()
            Position = 0
        End Sub

        Public Sub MoveLast()
            Position = RecordCount - 1
        End Sub

        Public Sub MoveNext()
            Position += 1
        End Sub

        Public Function GetFieldValue(ByVal FieldName As String) As Object
            Return DTTable.Rows(Position)(FieldName)
        End Function

        Public Sub SetFieldValue(ByVal FieldName As String, ByVal Value As Object)
            DTTable.Rows(Position)(FieldName) = If(Value, DBNull.Value)
        End Sub

        Public Sub Edit()
            Adding = False
        End Sub

        Public Sub AddNew()
            DTTable.Rows.Add(DTTable.NewRow)
            Position = RecordCount - 1
            Adding = True
        End Sub

        ''' <summary>Writes the current row: an INSERT of its set fields after AddNew, else an UPDATE of its changed fields by key.</summary>
        Public Sub Update(Optional ByVal Refresh As Boolean = False)
            Dim Row As DataRow = DTTable.Rows(Position)
            Dim Names As New List(Of String)
            Dim Params As New List(Of DbParameterInfo)
            For Each Col As DataColumn In DTTable.Columns
                Dim Changed As Boolean = If(Adding, Not IsDBNull(Row(Col)), Not Row(Col).Equals(Row(Col, DataRowVersion.Original)))
                If Changed Then
                    Names.Add(Col.ColumnName)
                    Params.Add(New DbParameterInfo With {.Name = "@p" & Params.Count, .Type = LogicDataConnection.DbTypeOf(Row(Col)), .Value = Row(Col)})
                End If
            Next
            If Names.Count > 0 Then
                If Adding Then
                    Conn.RunNonQuery("INSERT INTO " & TableName & " (" & String.Join(", ", Names) & ") VALUES (" & String.Join(", ", Params.Select(Function(p) p.Name)) & ")", Params)
                Else
                    Dim Key As DataColumn = DTTable.Columns(0)
                    Params.Add(New DbParameterInfo With {.Name = "@key", .Type = LogicDataConnection.DbTypeOf(Row(Key, DataRowVersion.Original)), .Value = Row(Key, DataRowVersion.Original)})
                    Conn.RunNonQuery("UPDATE " & TableName & " SET " & String.Join(", ", Names.Select(Function(n, i) n & " = @p" & i)) & " WHERE " & Key.ColumnName & " = @key", Params)
                End If
            End If
            Row.AcceptChanges()
            Adding = False
        End Sub

        Public Sub CloseRecordset()
            DTTable = Nothing
            Conn = Nothing
        End Sub
    End Class

End Namespace
