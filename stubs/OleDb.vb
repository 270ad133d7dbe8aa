' Stand-in for System.Data.OleDb with the Jet provider (Microsoft.Jet.OLEDB.4.0), whose classes
' throw "not implemented" under Mono. It hands every statement on to SQLite through
' Mono.Data.Sqlite. Being in the program's own source, these types win over the ones in
' System.Data.dll, so ClassDB, DBOp and the forms stay as they are. It holds only the classes and
' members those files call.

' Global: else the project's RootNamespace would be put in front.
Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' Opens the file named by "Data Source" in a Jet connection string as an SQLite database.
    ''' </summary>
    Public Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly Inner As Mono.Data.Sqlite.SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim jet As New System.Data.Common.DbConnectionStringBuilder()
            jet.ConnectionString = connectionString
            Dim sqlite As New Mono.Data.Sqlite.SqliteConnectionStringBuilder()
            ' SQLite is native code and gets no MONO_IOMAP mapping, so the Windows path that
            ' ClassDB builds ("<dir>\bmzxdb.MDB") is turned into one it can open.
            sqlite.DataSource = CStr(jet("Data Source")).Replace("\"c, "/"c)
            ' Jet fails to open a missing file; SQLite would create an empty one instead.
            sqlite.FailIfMissing = True
            Inner = New Mono.Data.Sqlite.SqliteConnection(sqlite.ConnectionString)
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Sub Open()
            Inner.Open()
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Inner.BeginTransaction())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class OleDbTransaction
        Implements IDisposable

        Friend ReadOnly Inner As Mono.Data.Sqlite.SqliteTransaction

        Friend Sub New(ByVal inner As Mono.Data.Sqlite.SqliteTransaction)
            Me.Inner = inner
        End Sub

        Public Sub Commit()
            Inner.Commit()
        End Sub

        Public Sub Rollback()
            Inner.Rollback()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub
    End Class

    ''' <summary>
    ''' Keeps name and value of each parameter; they are copied to the SQLite command when it runs.
    ''' </summary>
    Public Class OleDbParameterCollection
        Friend ReadOnly Items As New List(Of KeyValuePair(Of String, Object))

        Public Sub AddRange(ByVal values As OleDbParameter())
            For Each p As OleDbParameter In values
                Items.Add(New KeyValuePair(Of String, Object)(p.ParameterName, p.Value))
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Holds the statement; each Execute call makes an SQLite command from it, runs it and
    ''' disposes it again.
    ''' </summary>
    Public Class OleDbCommand
        Implements IDisposable

        Public Property Connection As OleDbConnection
        Public Property CommandText As String
        Public Property CommandType As CommandType = CommandType.Text
        Public Property Transaction As OleDbTransaction
        Public ReadOnly Property Parameters As New OleDbParameterCollection()

        Public Sub New()
        End Sub

        Public Sub New(ByVal sql As String, ByVal conn As OleDbConnection)
            CommandText = sql
            Connection = conn
        End Sub

        Private Function MakeCommand() As Mono.Data.Sqlite.SqliteCommand
            If Connection Is Nothing Then
                Throw New InvalidOperationException("The Connection property has not been set.")
            End If
            Dim c As New Mono.Data.Sqlite.SqliteCommand(JetSql.ToSqlite(CommandText), Connection.Inner)
            ' Mono.Data.Sqlite supports only Text and throws NotSupportedException otherwise.
            c.CommandType = CommandType
            If Transaction IsNot Nothing Then c.Transaction = Transaction.Inner
            For Each p As KeyValuePair(Of String, Object) In Parameters.Items
                c.Parameters.AddWithValue(p.Key, p.Value)
            Next
            Return c
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using c As Mono.Data.Sqlite.SqliteCommand = MakeCommand()
                Dim n As Integer = c.ExecuteNonQuery()
                ' SQLite does not reset its change count for CREATE/DROP/ALTER, so it would hand
                ' back the count of the previous INSERT/UPDATE/DELETE; such statements change no
                ' rows.
                If System.Text.RegularExpressions.Regex.IsMatch(c.CommandText, "^\s*(CREATE|DROP|ALTER)\b",
                        System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                    Return 0
                End If
                Return n
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Using c As Mono.Data.Sqlite.SqliteCommand = MakeCommand()
                Using r As Mono.Data.Sqlite.SqliteDataReader = c.ExecuteReader()
                    Return New OleDbDataReader(r)
                End Using
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Dim r As OleDbDataReader = ExecuteReader()
            If r.Read() AndAlso r.FieldCount > 0 Then Return r(0)
            Return Nothing
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>
    ''' Reads all rows into memory when it is made, so the SQLite statement is finished at once. The
    ''' program runs other statements on the shared connection and closes it while such a reader is
    ''' still open, which Jet allowed.
    ''' </summary>
    Public Class OleDbDataReader
        Friend ReadOnly Names As New List(Of String)
        Friend ReadOnly Types As New List(Of Type)
        Friend ReadOnly Rows As New List(Of Object())
        Private position As Integer = -1
        Private closed As Boolean

        Friend Sub New(ByVal r As Mono.Data.Sqlite.SqliteDataReader)
            Dim n As Integer = r.FieldCount
            Dim isNumber(n - 1) As Boolean
            For i As Integer = 0 To n - 1
                Names.Add(r.GetName(i))
                Dim declared As String = r.GetDataTypeName(i)
                ' Mono.Data.Sqlite does not know Jet's type name Number, and then types the column
                ' by what the first row holds (Int64 for 75, so 3.5 would come back as 4). Jet's
                ' Number is a Double.
                isNumber(i) = String.Equals(declared, "Number", StringComparison.OrdinalIgnoreCase)
                If isNumber(i) Then
                    Types.Add(GetType(Double))
                ElseIf String.IsNullOrEmpty(declared) OrElse r.GetFieldType(i) Is GetType(Object) Then
                    ' An expression such as count(...) or max(ID): typed from its values below.
                    Types.Add(Nothing)
                Else
                    Types.Add(r.GetFieldType(i))
                End If
            Next
            While r.Read()
                Dim values(n - 1) As Object
                For i As Integer = 0 To n - 1
                    values(i) = r.GetValue(i)
                    If isNumber(i) AndAlso Not TypeOf values(i) Is DBNull Then
                        values(i) = Convert.ToDouble(values(i), System.Globalization.CultureInfo.InvariantCulture)
                    End If
                Next
                Rows.Add(values)
            End While
            For i As Integer = 0 To n - 1
                If Types(i) Is Nothing Then Types(i) = TypeOfValues(i)
            Next
        End Sub

        ''' <summary>
        ''' The type of the non-null values of column i: Double if integers and reals are mixed,
        ''' Object if nothing else fits.
        ''' </summary>
        Private Function TypeOfValues(ByVal i As Integer) As Type
            Dim t As Type = Nothing
            For Each values As Object() In Rows
                If TypeOf values(i) Is DBNull Then Continue For
                Dim vt As Type = values(i).GetType()
                If t Is Nothing OrElse t Is vt Then
                    t = vt
                ElseIf (t Is GetType(Long) OrElse t Is GetType(Double)) AndAlso (vt Is GetType(Long) OrElse vt Is GetType(Double)) Then
                    t = GetType(Double)
                Else
                    Return GetType(Object)
                End If
            Next
            Return If(t, GetType(Object))
        End Function

        Friend ReadOnly Property FieldCount As Integer
            Get
                Return Names.Count
            End Get
        End Property

        Public Function Read() As Boolean
            If closed Then Throw New InvalidOperationException("The reader is closed.")
            If position < Rows.Count Then position += 1
            Return position < Rows.Count
        End Function

        Default Public ReadOnly Property Item(ByVal i As Integer) As Object
            Get
                If closed OrElse position < 0 OrElse position >= Rows.Count Then
                    Throw New InvalidOperationException("No data exists for the row/column.")
                End If
                Return Rows(position)(i)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Dim i As Integer = Names.FindIndex(Function(x) String.Equals(x, name, StringComparison.OrdinalIgnoreCase))
                If i < 0 Then Throw New IndexOutOfRangeException(name)
                Return Item(i)
            End Get
        End Property

        Public Sub Close()
            closed = True
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand
        Public ReadOnly Property TableMappings As New System.Data.Common.DataTableMappingCollection()

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmd As OleDbCommand)
            SelectCommand = cmd
        End Sub

        ''' <summary>
        ''' Adds the result as a new table named "Table", or as mapped in TableMappings. Like
        ''' DbDataAdapter, it opens a closed connection itself and closes it again afterwards.
        ''' </summary>
        Public Function Fill(ByVal ds As DataSet) As Integer
            Dim conn As OleDbConnection = SelectCommand.Connection
            Dim wasClosed As Boolean = conn.State <> ConnectionState.Open
            If wasClosed Then conn.Open()
            Try
                Dim r As OleDbDataReader = SelectCommand.ExecuteReader()
                Dim name As String = "Table"
                If TableMappings.Contains(name) Then name = TableMappings(name).DataSetTable
                Dim t As DataTable = ds.Tables.Add(name)
                For i As Integer = 0 To r.FieldCount - 1
                    Dim colName As String = r.Names(i)
                    Dim k As Integer = 1
                    While t.Columns.Contains(colName)
                        colName = r.Names(i) & k
                        k += 1
                    End While
                    t.Columns.Add(colName, r.Types(i))
                Next
                For Each values As Object() In r.Rows
                    t.Rows.Add(values)
                Next
                Return r.Rows.Count
            Finally
                If wasClosed Then conn.Close()
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Turns the Jet SQL the program sends into SQLite SQL. Text inside '...' literals is left
    ''' alone.
    ''' </summary>
    Friend NotInheritable Class JetSql
        Private Shared ReadOnly StringLiteral As New System.Text.RegularExpressions.Regex("('[^']*')")
        ' #2000-01-01 00:00:00# -> '2000-01-01 00:00:00', the text that SQLite compares in order
        ' and that Mono.Data.Sqlite reads back as a DateTime.
        Private Shared ReadOnly DateLiteral As New System.Text.RegularExpressions.Regex(
            "#(\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2})#")
        ' "ID autoincrement" in CREATE TABLE -> a counter that numbers new rows.
        Private Shared ReadOnly Counter As New System.Text.RegularExpressions.Regex(
            "([(,]\s*(?:\[[^\]]*\]|[^\s,()\[\]']+))\s+autoincrement(?=\s*[,)])",
            System.Text.RegularExpressions.RegexOptions.IgnoreCase)

        Public Shared Function ToSqlite(ByVal sql As String) As String
            ' With the capturing group, Split keeps the literals: odd parts are literals.
            Dim parts As String() = StringLiteral.Split(sql)
            For i As Integer = 0 To parts.Length - 1 Step 2
                parts(i) = DateLiteral.Replace(parts(i), "'$1'")
                parts(i) = Counter.Replace(parts(i), "$1 INTEGER PRIMARY KEY AUTOINCREMENT")
            Next
            Return String.Concat(parts)
        End Function
    End Class

End Namespace
