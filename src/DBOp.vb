' Runs a single SQL string against a connection string that must be set through ConnString before
' the first call, opening a new connection for each call. When the statement's first word matches
' the write list, it runs as a non-query and returns Nothing. Any other statement is filled into a
' table named TEMP. On error it returns an empty DataTable whose name holds the exception text, so
' callers tell failure apart by the table name.
Imports System.Data
Imports System.Data.OleDb

Public Class DBOp
    Private Shared _conn As String
    Private Shared oleConn As OleDbConnection
    Private Shared oleCmd As OleDbCommand
    '声明DataAdapter成员
    Private Shared oleDap As OleDbDataAdapter
    '属性
    Public Shared Property ConnString() As String
        Get
            Return _conn
        End Get
        Set(ByVal value As String)
            _conn = value
        End Set
    End Property
    Public Shared Function DBOperate(ByVal SQLString As String) As DataTable
        ''创建数据连接对象
        oleConn = New OleDbConnection(ConnString)
        oleCmd = New OleDbCommand(SQLString, oleConn)
        Try
            oleCmd.CommandType = CommandType.Text
            ' Leading spaces are trimmed before the split, so arr(0) is the first space-separated
            ' word.
            Dim arr() As String = SQLString.Trim.Split(" ")

            ' InStr gives the match position, and any nonzero position counts as a write. Partial
            ' words such as "DEL" also match.
            If InStr("INSERT,DELETE,UPDATE", arr(0).ToUpper()) Then
                If oleConn.State <> ConnectionState.Open Then
                    oleConn.Open()
                End If
                oleCmd.ExecuteNonQuery()
                If oleConn.State <> ConnectionState.Closed Then
                    oleConn.Close()
                End If
                Return Nothing
            End If
            '实例化DataSet对象

            Dim dsRes As New DataSet()
            oleDap = New OleDbDataAdapter
            ' Mapping the default source name "Table" to "TEMP" is what lets the lookup after Fill
            ' find the result by that name.
            oleDap.TableMappings.Add("Table", "TEMP")
            oleDap.SelectCommand = oleCmd

            If oleConn.State <> ConnectionState.Open Then
                oleConn.Open()
            End If
            oleCmd.ExecuteNonQuery()

            If oleConn.State <> ConnectionState.Closed Then
                oleConn.Close()
            End If

            ' The connection was closed just before this, and Fill opens and closes it again on
            ' its own.
            oleDap.Fill(dsRes)
            Return dsRes.Tables("TEMP")
        Catch ex As Exception
            Return New DataTable(ex.ToString)
        Finally
            ' Runs on every path, including the early Return for writes and the error return.
            oleConn.Close()
            oleCmd = Nothing
        End Try
    End Function
End Class
