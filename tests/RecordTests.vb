''' <summary>Page 1 (报名) and the main window's start, through Form1 as the program joins it.</summary>
Public Class RecordTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub StartsOnTheCurrentTable()
        ' Desk4's table is 二年级 with the fields 姓名, 出生年月, 成绩 and 班级; saving a record and starting
        ' Program again shows that both the record and the current table survive a restart.
        Dim f As Form1 = Desk4()
        Enter(f, "张三", "2001-05-06", "75", "2A")
        CloseAll()
        f = Program()
        Assert.Equal("当前表：二年级", f.StatusStrip1.Items(0).Text)
        Assert.Equal("二年级", f.Texbt.Text)
        Assert.Equal({"张三"}, Column(f, 2))
        ' Comxm1 lists the four fields without ID, and Comzp2 carries the same list.
        Assert.Equal({"姓名", "出生年月", "成绩", "班级"}, f.Comxm1.Items.Cast(Of String))
        Assert.Equal(f.Comxm1.Items.Cast(Of String), f.Comzp2.Items.Cast(Of String))
        Assert.Equal(3, f.Comsel.Items.Count)
        ' The entry grid Grid2 gives each field one row, ID included, so 姓名 is row 2, 出生年月 row 3,
        ' 成绩 row 4 and 班级 row 5, with the values in column 2.
        Assert.Equal("ID", f.Grid2.Cell(1, 1).Text)
        Assert.Equal("班级", f.Grid2.Cell(5, 1).Text)
        Assert.NotNull(f.picView.BackgroundImage)
    End Sub

    <Fact>
    Public Sub StartsOnANewDatabase()
        ' With no table the window still opens without any message, and saving then fails with a
        ' single one.
        NewDatabase()
        Dim f As Form1 = Program()
        Assert.True(f.Visible)
        Assert.Equal("当前表：", f.StatusStrip1.Items(0).Text)
        Assert.Empty(Said)
        f.Butsav.PerformClick()
        Assert.Equal({"保存失败！"}, Said)
    End Sub

    <Fact>
    Public Sub SavesARecord()
        Dim f As Form1 = Desk4()
        Enter(f, "张三", "2001-05-06", "75", "2A")
        Assert.Equal({"张三"}, Column(f, 2))
        ' The date typed as 2001-05-06 comes back from bmb1 as a DateTime, not as text.
        Assert.Equal(New DateTime(2001, 5, 6), ClassDB.GetDataSet("select * from bmb1").Rows(0)("出生年月"))
        Assert.Empty(Said)
    End Sub

    <Fact>
    Public Sub WarnsOnEmptyFieldsAndRefusesABadDate()
        Dim f As Form1 = Desk4()
        ' An empty field is named in its own message before the failure message.
        Enter(f, "张三", "", "75", "2A")
        Assert.Equal({"出生年月没有输入，请输入！", "保存失败！"}, Said)
        Said.Clear()
        ' The impossible date 2001-13-45 gets no message of its own; only the empty 班级 is named,
        ' and neither record reaches the grid.
        Enter(f, "李四", "2001-13-45", "80", "")
        Assert.Equal({"班级没有输入，请输入！", "保存失败！"}, Said)
        Assert.Empty(Column(f, 2))
    End Sub

    <Fact>
    Public Sub EditsTheSelectedRecord()
        Dim f As Form1 = Desk4()
        Enter(f, "张三", "2001-05-06", "75", "2A")
        Enter(f, "李四", "2002-01-02", "60", "2B")
        ' Selecting the second record and pressing Butedt loads 李四 into Grid2 column 2, after
        ' which 成绩 is changed to 99.5.
        f.Grid1.View.CurrentCell = f.Grid1.View(2, 1)
        f.Butedt.PerformClick()
        Assert.Equal("李四", f.Grid2.Cell(2, 2).Text)
        f.Grid2.Cell(4, 2).Text = "99.5"
        ' Saving while the current cell sits on row 2, past the two records, is refused; back on
        ' row 1 the save updates only 李四, so 张三 keeps 75.
        f.Grid1.View.CurrentCell = f.Grid1.View(2, 2)
        f.Butsav.PerformClick()
        Assert.Equal({"请先在右表中选择行再编辑！"}, Said)
        f.Grid1.View.CurrentCell = f.Grid1.View(2, 1)
        f.Butsav.PerformClick()
        Assert.Equal({"75", "99.5"}, Column(f, 4))
    End Sub

    <Fact>
    Public Sub DeletesTheSelectedRecordWhenConfirmed()
        Dim f As Form1 = Desk4()
        Enter(f, "张三", "2001-05-06", "75", "2A")
        Enter(f, "李四", "2002-01-02", "60", "2B")
        ' Delete is refused the same way on row 2; on row 0 a No reply leaves both records, a Yes
        ' removes 张三, and the last message is the question naming him.
        f.Grid1.View.CurrentCell = f.Grid1.View(2, 2)
        f.Butdel.PerformClick()
        Assert.Equal({"请先在右表中选择行再编辑！"}, Said)
        f.Grid1.View.CurrentCell = f.Grid1.View(2, 0)
        Reply = DialogResult.No
        f.Butdel.PerformClick()
        Assert.Equal(2, Column(f, 2).Length)
        Reply = DialogResult.Yes
        f.Butdel.PerformClick()
        Assert.Equal({"李四"}, Column(f, 2))
        Assert.StartsWith("确定要删除吗：张三/", Said.Last())
    End Sub

    ''' <summary>
    ''' Adds three records, then sets condition 1 on field index 2 as 成绩 &gt; 60 and condition 2 on
    ''' index 3 as 班级 = 2A.
    ''' </summary>
    Private Function Filtered(ByVal f As Form1) As Form1
        Enter(f, "张三", "2001-05-06", "75", "2A")
        Enter(f, "李四", "2002-01-02", "59", "2A")
        Enter(f, "王五", "2000-03-04", "88", "2B")
        f.Che1.Checked = True
        f.Comxm1.SelectedIndex = 2
        f.Comgx1.Text = ">"
        f.Comvu1.Text = "60"
        f.Che2.Checked = True
        f.Comxm2.SelectedIndex = 3
        f.Comgx2.Text = "="
        f.Comvu2.Text = "2A"
        Return f
    End Function

    <Fact>
    Public Sub FiltersWithAndOrOnANumberAndADate()
        Dim f As Form1 = Filtered(Desk4())
        ' With AND only 张三 (75, 2A) passes, since 李四 has 59 and 王五 is in 2B; with OR all three
        ' pass, 李四 by class and 王五 by score.
        f.Butsx.PerformClick()
        Assert.Equal({"张三"}, Column(f, 2))
        f.Rador.Checked = True
        f.Butsx.PerformClick()
        Assert.Equal({"张三", "李四", "王五"}, Column(f, 2))
        f.Che2.Checked = False
        ' The single condition 出生年月 < 2001-01-01 keeps only 王五, born 2000-03-04, so dates are
        ' compared as dates.
        f.Comxm1.SelectedIndex = 1
        f.Comgx1.Text = "<"
        f.Comvu1.Text = "2001-01-01"
        f.Butsx.PerformClick()
        Assert.Equal({"王五"}, Column(f, 2))
        f.Butall.PerformClick()
        Assert.Equal(3, Column(f, 2).Length)
    End Sub

    <Fact>
    Public Sub RefusesAFilterValueOfTheWrongType()
        Dim f As Form1 = Filtered(Desk4())
        ' "sixty" is not a number for 成绩, so condition 1 is refused and the grid keeps all three
        ' rows.
        f.Comvu1.Text = "sixty"
        f.Butsx.PerformClick()
        Assert.Equal({"筛选条件1 末设置好，请重新设置"}, Said)
        Assert.Equal(3, Column(f, 2).Length)
    End Sub

    <Fact>
    Public Sub CountsPerValue()
        Dim f As Form1 = Filtered(Desk4())
        ' Index 3 counts per 班级 over all three records, since no filter was applied first: 2A
        ' twice and 2B once, with 数目 heading the count column.
        f.Comtj.SelectedIndex = 3
        f.Buttj.PerformClick()
        Assert.Equal({"2A", "2B"}, Column(f, 1))
        Assert.Equal({"2", "1"}, Column(f, 2))
        Assert.Equal("数目", f.Grid1.Cell(0, 2).Text)
    End Sub

    <Fact>
    Public Sub ListsTheFields()
        Dim f As Form1 = Desk4()
        f.Butexi.PerformClick()
        ' Each field is given as name/type, with ID first as Int64.
        Assert.Equal({"ID/Int64", "姓名/String", "出生年月/DateTime", "成绩/Double", "班级/String"}, Said)
    End Sub

    <Fact>
    Public Sub OffersStoredValuesInTheEntryGrid()
        Dim f As Form1 = Desk4()
        Enter(f, "张三", "2001-05-06", "75", "2A")
        Enter(f, "李四", "2002-01-02", "59", "2B")
        ' The 班级 cell's list holds each stored value once, 2A then 2B, and picking item 1 puts 2B
        ' in the cell.
        Pick(f.Grid2, 5, 2, 1)
        Assert.Equal({"2A", "2B"}, f.Grid2.ComboBox(2).Items.Cast(Of String))
        Assert.Equal("2B", f.Grid2.Cell(5, 2).Text)
    End Sub

    <Fact>
    Public Sub ClearsTheEntryAndGoesOnToThePhotoPage()
        Dim f As Form1 = Desk4()
        ' With Checl the entry is emptied after saving, and with Chetozx the window moves to the
        ' photo page with rac at 1.
        f.Checl.Checked = True
        f.Chetozx.Checked = True
        Enter(f, "张三", "2001-05-06", "75", "2A")
        Assert.Equal("", f.Grid2.Cell(2, 2).Text)
        Assert.Equal(1, f.TabControl1.SelectedIndex)
        Assert.Equal(1, rac)
    End Sub

    <Fact>
    Public Sub CutsCopiesAndPastesGridText()
        Dim f As Form1 = Desk4()
        Enter(f, "张三", "2001-05-06", "75", "2A")
        Enter(f, "李四", "2002-01-02", "59", "2B")
        ' Copying column 4 of row 0 and pasting into row 1 puts 2A in both, and cutting row 1 then
        ' empties only that cell; Column(f, 5) reads the column that View index 4 points at.
        f.Grid1.View.CurrentCell = f.Grid1.View(4, 0)
        f.CtMenuItem.PerformClick()
        f.Grid1.View.CurrentCell = f.Grid1.View(4, 1)
        f.PtMenuItem.PerformClick()
        Assert.Equal({"2A", "2A"}, Column(f, 5))
        f.TtMenuItem.PerformClick()
        Assert.Equal({"2A", ""}, Column(f, 5))
    End Sub

    <Fact>
    Public Sub MenusAskForRegistrationPrintingAndExit()
        Dim f As Form1 = Desk4()
        ' Both export items refuse with the same registration message, and printing, preview and
        ' StMenuItem1 record one message each.
        f.ExMenuItem.PerformClick()
        f.mdbMenuItem.PerformClick()
        Assert.Equal({"注册后方可导出为Excel。", "注册后方可导出为Excel。"}, Said)
        Said.Clear()
        f.PrMenuItem.PerformClick()
        f.PrvMenuItem.PerformClick()
        f.StMenuItem1.PerformClick()
        Assert.Equal(3, Said.Count)
        f.退出XToolStripMenuItem.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub TakesUpTheTableMadeFromTheNewMenu()
        NewDatabase()
        Dim f As Form1 = Program()
        ' The handler builds table 一年级 while the manager is shown, and once the menu click returns
        ' both field lists already hold its fields.
        AddHandler WindowsApplication1.My.MyProject.Forms.FormXjtable.Shown, Sub() MakeTable("一年级", "姓名:0", "学号:1")
        f.xjMenu.PerformClick()
        Assert.Contains("报名表管理", Said)
        Assert.Equal({"姓名", "学号"}, f.Comxm1.Items.Cast(Of String)())
        Assert.Equal({"姓名", "学号"}, f.Comml1.Items.Cast(Of String)())
    End Sub
End Class
