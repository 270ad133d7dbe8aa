''' <summary>报名表管理 (FormXjtable), 注册 (ZhuceForm), 关于 (Aboutform) and 帮助's file.</summary>
Public Class TableTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    ''' <summary>
    ''' Names come back in the row order of bmtb.
    ''' </summary>
    Private Function Tables() As String()
        Return ClassDB.GetDataSet("select [表名] from bmtb").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray()
    End Function

    <Fact>
    Public Sub MakesATableFromTheChosenFieldsAndTypes()
        NewDatabase()
        ' The number after each colon sets the field's type: 成绩:1 shows Number in row 2 column 3,
        ' and 出生年月:2 tags its type cell Date.
        Dim x As FormXjtable = MakeTable("二年级", "姓名:0", "成绩:1", "出生年月:2", "备注:3")
        Assert.Equal("Number", x.Grid1.Cell(2, 3).Text)
        Assert.Equal("Date", x.Grid1.Cell(3, 2).Tag)
        Assert.Equal({"二年级"}, x.ListBox1.Items.Cast(Of String))
        Assert.Equal("当前：二年级", x.Texdq.Text)
        ' The stored table gets ID before the chosen fields; tables are named bmb1 and bmb2 in the
        ' order made, while the list shows the newest first.
        Assert.Equal({"ID", "姓名", "成绩", "出生年月", "备注"}, ClassDB.GetDataSet("select * from bmb1").Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        MakeTable("三年级", "姓名:0")
        Assert.Equal({"三年级", "二年级"}, x.ListBox1.Items.Cast(Of String))
        Assert.Equal({"bmb1", "bmb2"}, Tables())
    End Sub

    <Fact>
    Public Sub RefusesATableWithoutNameFieldsOrWithADoubleField()
        NewDatabase()
        Dim x As FormXjtable = Manager()
        ' Four refusals in turn: no table name, Butdq with nothing selected, a name with no
        ' fields, and 姓名 entered again in row 2, which is emptied; no table is made.
        x.Grid1.Cell(1, 1).Text = "姓名"
        Pick(x.Grid1, 1, 2, 0)
        x.Butxj.PerformClick()
        x.Butdq.PerformClick()
        x.TextBox1.Text = "二年级"
        x.Grid1.Cell(1, 1).Text = ""
        x.Butxj.PerformClick()
        x.Grid1.Cell(1, 1).Text = "姓名"
        Pick(x.Grid1, 2, 1, 0)
        Assert.Equal({"请先输入报名表名！", "请先选择一个表！", "请设置报名表的字段，即列名！", "姓名录入重复！在第1行已经录入"}, Said)
        Assert.Equal("", x.Grid1.Cell(2, 1).Text)
        Assert.Empty(Tables())
    End Sub

    <Fact>
    Public Sub BrowsesATableAndGoesBack()
        Dim f As Form1 = Desk4()
        Enter(f, "张三", "2001-05-06", "75", "2A")
        Dim x As FormXjtable = Manager()
        x.ListBox1.SelectedIndex = 0
        ' Butll shows the stored records in the grid, and Buthf brings back the empty 20 by 4
        ' field grid with its three headings.
        x.Butll.PerformClick()
        Assert.Equal("张三", x.Grid1.Cell(1, 2).Text)
        x.Buthf.PerformClick()
        Assert.Equal({20, 4}, {x.Grid1.Rows, x.Grid1.Cols})
        Assert.Equal({"列名", "数据类型", "说明"}, {x.Grid1.Cell(0, 1).Text, x.Grid1.Cell(0, 2).Text, x.Grid1.Cell(0, 3).Text})
        Assert.Equal("", x.Grid1.Cell(1, 2).Text)
    End Sub

    <Fact>
    Public Sub DeletesATableWithItsPhotoSettings()
        Dim f As Form1 = Desk4()
        f.Texcjw.Text = "120"
        f.Texcjh.Text = "160"
        f.Butsize.PerformClick()
        Dim x As FormXjtable = Manager()
        x.ListBox1.SelectedIndex = 0
        ' Deleting the only table empties both the list and bmtb, and the photo settings row for
        ' it then holds the text "Null".
        x.Butde.PerformClick()
        Assert.Empty(x.ListBox1.Items)
        Assert.Empty(Tables())
        Assert.Equal("Null", ClassDB.GetScalar("select tam from setable"))
        Assert.Equal(-1, ClassDB.ExecuteNonQuery("select * from bmb1"))
    End Sub

    <Fact>
    Public Sub SetsTheCurrentTableAndReloadsTheMainWindow()
        Dim f As Form1 = Desk4()
        ' Making 三年级 makes it current and reloads the main window with its 学号 field; index 1 is
        ' 二年级 because the newest table is listed first, and Butdq moves the 当前 flag back to bmb1.
        Dim x As FormXjtable = MakeTable("三年级", "学号:0")
        Assert.Equal("当前表：三年级", f.StatusStrip1.Items(0).Text)
        Assert.Equal("学号", f.Grid1.Cell(0, 2).Text)
        x.ListBox1.SelectedIndex = 1
        x.Butdq.PerformClick()
        Assert.Equal("当前表：二年级", f.StatusStrip1.Items(0).Text)
        Assert.Equal("1", ClassDB.GetScalar("select [当前] from bmtb where [表名]='bmb1'"))
        Assert.Equal("0", ClassDB.GetScalar("select [当前] from bmtb where [表名]='bmb2'"))
    End Sub

    <Fact>
    Public Sub ExitClosesTheManagerAndMakesNoTable()
        NewDatabase()
        Dim x As FormXjtable = Manager()
        x.TextBox1.Text = "二年级"
        x.Grid1.Cell(1, 1).Text = "姓名"
        Pick(x.Grid1, 1, 2, 0)
        ' Buttc closes the manager even with a name and a field filled in, making no table and
        ' showing no message.
        x.Buttc.PerformClick()
        Assert.True(x.IsDisposed)
        Assert.Empty(Tables())
        Assert.Empty(Said)
    End Sub

    <Fact>
    Public Sub RegistrationShowsTheMachineCodeAndRefusesEveryCode()
        Dim f As Form1 = Desk4()
        f.ZcMenu.PerformClick()
        Dim z As ZhuceForm = WindowsApplication1.My.MyProject.Forms.ZhuceForm
        ' The machine code starts with BM and its length shows in Labcop; Labcop1 counts the typed
        ' code, 9 for ABCD-1234, and an empty code is asked for before a typed one is refused.
        Assert.StartsWith("BM", z.Texjq.Text)
        Assert.True(z.Texjq.Text.Length > 2)
        Assert.Equal("可复制(" & z.Texjq.Text.Length & ")", z.Labcop.Text)
        z.Butzc.PerformClick()
        z.Texzc.Text = "ABCD-1234"
        Assert.Equal("字符数(9)", z.Labcop1.Text)
        z.Butzc.PerformClick()
        Assert.Equal({"请输入注册！", "注册失败！"}, Said)
        z.Butex.PerformClick()
        Assert.True(z.IsDisposed)
    End Sub

    <Fact>
    Public Sub AboutShowsTitleAndVersion()
        Dim f As Form1 = Desk4()
        f.ATMenu.PerformClick()
        Dim a As Aboutform = WindowsApplication1.My.MyProject.Forms.Aboutform
        ' The title holds the assembly name and its version.
        Assert.Contains("WindowsApplication1", a.Labtitle.Text)
        Assert.Contains("版本 " & GetType(Form1).Assembly.GetName().Version.ToString(), a.Labtitle.Text)
        a.Butok.PerformClick()
        Assert.True(a.IsDisposed)
    End Sub

    <Fact>
    Public Sub ShipsTheHelpFileBesideTheProgram()
        Dim help As String = Path.Combine(Path.GetDirectoryName(New Uri(GetType(Form1).Assembly.CodeBase).LocalPath), "bmzxhelp.chm")
        ' The help file's first four bytes are ITSF, the signature of a compiled HTML Help file.
        Assert.Equal("ITSF", System.Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(help), 0, 4))
    End Sub
End Class
