''' <summary>ClassDB over the database stand-in, the way the forms call it.</summary>
Public Class DatabaseTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for every test and disposes it afterwards, so each test ends with
    ''' the answering timer stopped and every form it left open closed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub FailuresGiveMinusOneNullAndRollBack()
        NewDatabase()
        ' A failing statement is expected back as -1 rather than as an exception.
        Assert.Equal(-1, ClassDB.ExecuteNonQuery("INSERT INTO nothere (a) VALUES (1)"))
        Assert.Equal("Null", ClassDB.GetScalar("select [表名] from bmtb where [当前]=1"))
        ' The CREATE text has an empty column entry (",,") and fails, and the count of 0 asserted
        ' next shows that the INSERT run before it in the same call was undone with it.
        Assert.Equal(-1, ClassDB.ExecuteNonQuery1("INSERT INTO bmtb (表名,报名表名) VALUES ('bmb1','a')", "Create TABLE bmb1 (ID autoincrement,姓名 Text,,)"))
        Assert.Equal("0", ClassDB.GetScalar("select count(*) from bmtb"))
    End Sub

    <Fact>
    Public Sub KeepsJetTypesAndNumbersNewRows()
        NewDatabase()
        ' The OleDb stub returns 0 for CREATE statements, so the expected 1 is the row of the
        ' INSERT.
        Assert.Equal(1, ClassDB.ExecuteNonQuery1("INSERT INTO bmtb (表名,报名表名) VALUES ('bmb1','a')", "Create TABLE bmb1 (ID autoincrement,出生年月 Date,成绩 Number,备注 Memo)"))
        ClassDB.ExecuteNonQuery("INSERT INTO bmb1(出生年月,成绩,备注) VALUES (#2001-05-06 00:00:00#,75,'x')")
        ClassDB.ExecuteNonQuery("INSERT INTO bmb1(出生年月,成绩,备注) VALUES (#2002-01-02 00:00:00#,3.5,'y')")
        Dim t As DataTable = ClassDB.GetDataSet("select * from bmb1 where [出生年月]>#2001-01-01 00:00:00#")
        ' ID autoincrement becomes INTEGER PRIMARY KEY and reads as Int64, the #...# dates are
        ' stored as text and read back as DateTime, and the Number column is forced to Double by
        ' the stub reader.
        Assert.Equal({"Int64", "DateTime", "Double", "String"}, t.Columns.Cast(Of DataColumn).Select(Function(c) c.DataType.Name))
        Assert.Equal({1L, 2L}, t.Rows.Cast(Of DataRow).Select(Function(r) r(0)))
        ' Without the Number-to-Double rule the column would be typed from its first value 75 as
        ' Int64, and 3.5 would come back as 4.
        Assert.Equal(3.5, t.Rows(1)(2))
    End Sub

    <Fact>
    Public Sub ReadsOnWhileAStatementRunsAndTheConnectionCloses()
        NewDatabase()
        ClassDB.ExecuteNonQuery("INSERT INTO bmtb (表名,报名表名) VALUES ('bmb1','a')")
        ClassDB.ExecuteNonQuery("INSERT INTO bmtb (表名,报名表名) VALUES ('bmb2','b')")
        Dim dr = ClassDB.GetReader("select [表名] from bmtb")
        Assert.True(dr.Read())
        ' This UPDATE runs while dr is still open, which works because the stub reader holds every
        ' row in memory.
        Assert.Equal(1, ClassDB.ExecuteNonQuery("UPDATE bmtb SET 当前=1 where 表名='bmb2'"))
        ClassDB.disp()
        ' The second row is still readable after disp closes the connection, for the same reason.
        Assert.True(dr.Read())
        Assert.Equal("bmb2", dr(0))
    End Sub

    <Fact>
    Public Sub TakesOleDbParametersInTheParameterisedCalls()
        NewDatabase()
        ClassDB.ExecuteNonQuery("INSERT INTO bmtb (表名,报名表名) VALUES ('bmb1','a')")
        ClassDB.ExecuteNonQuery("INSERT INTO bmtb (表名,报名表名) VALUES ('bmb2','b')")
        ' The program's OleDb stand-in has System.Data's full names, so its type is taken from the program.
        Dim t As Type = GetType(ClassDB).Assembly.GetType("System.Data.OleDb.OleDbParameter")
        ' Each call builds a fresh one-element OleDbParameter array naming @t, the placeholder in
        ' the statements below.
        Dim para = Function() As Object
                       Dim a As Array = Array.CreateInstance(t, 1)
                       a.SetValue(Activator.CreateInstance(t, "@t", "bmb2"), 0)
                       Return a
                   End Function
        Assert.Equal(1, ClassDB.GetScalar("select count(*) from bmtb where [表名]=@t", para()))
        Dim dr = ClassDB.GetReader("select [报名表名] from bmtb where [表名]=@t", para())
        Assert.True(dr.Read())
        Assert.Equal("b", dr(0))
        Dim table As DataTable = ClassDB.GetDataSet("select [报名表名] from bmtb where [表名]=@t", para())
        Assert.Equal("b", table.Rows(0)(0))
        ClassDB.disp()
    End Sub
End Class
