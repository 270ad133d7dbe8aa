' Gives the program shared helpers that run SQL against one OleDb connection to bmzxdb.MDB in the
' application's startup folder, returning affected-row counts, single values, readers or
' DataTables. Every helper gets the connection through NewConn, which creates it once and reopens
' it when closed, so all calls share one connection object and the shared command field. Helpers
' with a Finally block close the connection when they finish. The parameterized and
' stored-procedure variants and GetReader leave it open, and disp closes it and disposes the last
' command.
Imports System.Data.OleDb


Public Class ClassDB ''''''''数据库操作方法类' '''''''''''''''''''''
    Private Shared com As OleDbCommand
    Private Shared reader As OleDbDataReader
    Private Shared adapter As OleDbDataAdapter
    Private Shared conn As OleDbConnection ''创建连接
    ''' <summary>
    ''' The connection string is rebuilt on each access but is used only when the shared connection
    ''' is first created; after that the same object is returned, opened if needed. For example, a
    ''' startup path of C:\App gives a data source of C:\App\bmzxdb.MDB.
    ''' </summary>
    Public Shared ReadOnly Property NewConn() As OleDbConnection
        Get
            Dim connString As String
            Dim dbUrl As String = Application.StartupPath
            '' 如果路径最后没有斜杠加上斜杠''
            If Not (dbUrl.Last.ToString = "\") Then
                dbUrl = dbUrl + "\"
            End If
            connString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + dbUrl + "bmzxdb.MDB"
            If (ClassDB.conn Is Nothing) Then
                ClassDB.conn = New OleDbConnection(connString)
            End If
            ' Reopening here lets other helpers close the connection in their Finally blocks and
            ' still get a working connection on the next call.
            If (ClassDB.conn.State <> ConnectionState.Open) Then
                ClassDB.conn.Open()
            End If
            Return ClassDB.conn
        End Get
    End Property

    Public Shared Function ExecuteNonQuery(ByVal sql As String) As Integer ''''增删改 sqlcommand''''''''''''''
        Dim i As Integer = -1  '''受影响的行数，-1表示执行失败
        Try
            com = New OleDbCommand(sql, NewConn)
            i = com.ExecuteNonQuery()
        Catch ex As Exception
            ' Returning from Catch still runs Finally, so the connection is closed and the command
            ' disposed even when the statement fails.
            Return i
        Finally
            If (Not (ClassDB.conn Is Nothing)) AndAlso (conn.State = ConnectionState.Open) Then
                conn.Close()
            End If
            If Not (com Is Nothing) Then com.Dispose()
        End Try
        Return i
    End Function
    ''' <summary>
    ''' Runs two statements in one transaction and returns their combined row count; for example, 2
    ''' and 3 affected rows give 5. Any failure rolls back both statements and returns -1.
    ''' </summary>
    Public Shared Function ExecuteNonQuery1(ByVal sql As String, ByVal sql1 As String) As Integer ''''增删改执行2条语句 sqlcommand''''''''''''''
        Dim i As Integer = -1  '''受影响的行数，-1表示执行失败
        Dim j As Integer = -1
        Dim k As Integer = -1
        Dim tran As OleDbTransaction = Nothing   'SqlTransaction
        Try
            com = New OleDbCommand(sql, NewConn)
            ' BeginTransaction needs an open connection, and the NewConn call on the line above
            ' has already opened it.
            tran = conn.BeginTransaction
            com.Transaction = tran
            i = com.ExecuteNonQuery()
            ' NewConn returns the same open connection here, so the second command joins the
            ' transaction begun for the first.
            com = New OleDbCommand(sql1, NewConn)
            com.Transaction = tran
            j = com.ExecuteNonQuery()
            tran.Commit()
            ' k is set only after Commit succeeds, so a failure in either statement or in the
            ' commit leaves it at -1.
            k = i + j
        Catch ex As Exception
            If Not (tran Is Nothing) Then tran.Rollback()
        Finally
            If (Not (ClassDB.conn Is Nothing)) AndAlso (conn.State = ConnectionState.Open) Then
                conn.Close()
            End If
            If Not (com Is Nothing) Then com.Dispose()
            If Not (tran Is Nothing) Then tran.Dispose()
        End Try
        Return k
    End Function
    ''' <summary>
    ''' Exceptions are not caught here and the shared connection stays open afterwards; disp can
    ''' close it.
    ''' </summary>
    Public Shared Function ExecuteNonQuery(ByVal sql As String, ByVal para() As OleDbParameter) As Integer
        com = New OleDbCommand(sql, NewConn)
        com.Parameters.AddRange(para)
        Return com.ExecuteNonQuery
    End Function
    Public Shared Function ExecuteNonQuery(ByVal para() As OleDbParameter, ByVal ProcedureName As String) As Integer
        Dim odrcmd As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand
        odrcmd.Connection = ClassDB.NewConn
        odrcmd.CommandText = ProcedureName
        odrcmd.CommandType = CommandType.StoredProcedure
        odrcmd.Parameters.AddRange(para)
        Return odrcmd.ExecuteNonQuery
    End Function

    ''' <summary>
    ''' Returns the first column of the first row as text. No rows or any exception gives the
    ''' literal string "Null", and a DBNull cell gives an empty string.
    ''' </summary>
    Public Shared Function GetScalar(ByVal sql As String) As String ''''获取单个值''''''''''''
        Try
            Dim d As New DataSet
            com = New OleDbCommand(sql, NewConn)
            adapter = New OleDbDataAdapter(com)
            adapter.Fill(d)
            If d.Tables.Count > 0 And d.Tables(0).Rows.Count > 0 Then
                Return d.Tables(0).Rows(0)(0).ToString
            End If
            Return "Null"
        Catch ex As Exception
            Return "Null"
        Finally
            If (Not (ClassDB.conn Is Nothing)) AndAlso (conn.State = ConnectionState.Open) Then
                conn.Close()
            End If
            If Not (com Is Nothing) Then com.Dispose()

        End Try

    End Function
    ''' <summary>
    ''' Cleans up after the helpers that leave the connection open, or after the caller has finished
    ''' with a reader.
    ''' </summary>
    Public Shared Sub disp()
        If (Not (ClassDB.conn Is Nothing)) AndAlso (conn.State = ConnectionState.Open) Then
            conn.Close()
        End If
        If Not (com Is Nothing) Then com.Dispose()
    End Sub

    ''' <summary>
    ''' Convert.ToInt32 turns an empty result (Nothing) into 0.
    ''' </summary>
    Public Shared Function GetScalar(ByVal sql As String, ByVal para() As OleDbParameter) As Integer ''''带参数获取单个值''''''''''
        com = New OleDbCommand(sql, NewConn)
        com.Parameters.AddRange(para)
        Return Convert.ToInt32(com.ExecuteScalar)
    End Function ''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' <summary>
    ''' 执行查询返回一个DataReader 将DataReader返回给调用者时，需要调用者手动关闭该DataReader
    ''' </summary>
    Public Shared Function GetReader(ByVal sql As String) As OleDbDataReader
        Try
            com = New OleDbCommand(sql, NewConn)
            '在用完DataReader后,需要手动关闭 否则连接将一直处于打开状态
            reader = com.ExecuteReader()
            Return reader
        Catch ex As Exception
            ' Callers must check for Nothing before they read.
            Return Nothing
        Finally

        End Try
    End Function
    Public Shared Function GetReader(ByVal sql As String, ByVal para() As OleDbParameter) As OleDbDataReader
        com = New OleDbCommand(sql, NewConn)
        com.Parameters.AddRange(para)
        reader = com.ExecuteReader()
        Return reader
    End Function ''''''''''''返回dataset''''''''''''
    ''' <summary>
    ''' Returns only the first table Fill produces. Any error gives Nothing.
    ''' </summary>
    Public Shared Function GetDataSet(ByVal sql As String) As DataTable
        Try
            Dim ds As New DataSet
            com = New OleDbCommand(sql, NewConn)
            adapter = New OleDbDataAdapter(com)
            adapter.Fill(ds)
            Return ds.Tables(0)
        Catch ex As Exception
            Return Nothing
        Finally
            If (Not (ClassDB.conn Is Nothing)) AndAlso (conn.State = ConnectionState.Open) Then
                conn.Close()
            End If
            If Not (com Is Nothing) Then com.Dispose()
        End Try
    End Function
    Public Shared Function GetDataSet(ByVal sql As String, ByVal para() As OleDbParameter) As DataTable '''''带参数 GetDataSet''''
        Dim ds As New DataSet
        com = New OleDbCommand(sql, NewConn)
        com.Parameters.AddRange(para)
        adapter = New OleDbDataAdapter(com)
        adapter.Fill(ds)
        Return ds.Tables(0)
    End Function
End Class
