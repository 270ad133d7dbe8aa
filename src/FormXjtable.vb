''' <summary>
''' Lets the user design a new table by choosing column names and data types in a grid, create it in
''' the database and record it in bmtb, and then list, browse, delete or make current the tables
''' recorded there. On load, xjfel lays out the grid as a column editor and aditem fills two list
''' boxes from bmtb. ListBox1 holds display names and ListBox2 holds the real table names at the
''' same indexes, so the delete, browse and make-current handlers read the selected index from one
''' list and the table name from the other. Browsing binds table data into the grid and sets
''' Butxj.Tag to "L"; Buthf checks that tag before rebuilding the editor.
''' </summary>
Public Class FormXjtable
    ''' <summary>
    ''' sjlx holds the labels shown in the type picker, and sjlx1 holds the SQL type keywords in the
    ''' same order. A picker index therefore maps straight into sjlx1; for example, index 2 gives
    ''' "Date".
    ''' </summary>
    Public sjlx As Array = {"文本型", "数字型", "日期型", "备注型"}
    Public sjlx1 As Array = {"Text", "Number", "Date", "Memo"}
    Public colname As Array = {"姓名", "性别", "出生年月", "学号", "员工号", "身份证号", "单位", "部门", "职称", "年级", "班级", "学校", "学院", "系别"}
    Private Sub FormXjtable_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        xjfel()
        aditem()
        Texdq.Text = "当前：" + acbm
    End Sub
    ''' <summary>
    ''' Rebuilds the grid as a column editor. Column 1 takes a column name, column 2 takes a type
    ''' and column 3 shows the chosen keyword. Drawing is switched off while the layout is set, and
    ''' it is restored at the end.
    ''' </summary>
    Sub xjfel()
        With Grid1
            .AutoRedraw = False
            .Rows = 20
            .Cols = 4
            .DisplayFocusRect = False
            .BoldFixedCell = False
            .Cell(0, 1).Text = "列名"
            .Cell(0, 2).Text = "数据类型"
            .Cell(0, 3).Text = "说明"

            ' Columns 1 and 2 are the ones whose combo lists are filled below, and each entry
            ' there is limited to 16 characters.
            .Column(1).CellType = 1
            .Column(2).CellType = 1
            .Column(1).Mask = 3
            .Column(2).Mask = 3
            .Column(1).MaxLength = 16
            .Column(2).MaxLength = 16
            .Column(0).Width = 20
            .Column(1).Width = 100
            .Column(2).Width = 100
            .Column(3).Width = 80
        End With
        ' The type combo lists the sjlx labels, and the name combo offers the preset colname
        ' choices.
        Grid1.ComboBox(2).AutoComplete = True
        With Grid1.ComboBox(2).Items
            .Clear()
            For i As Integer = 0 To sjlx.GetUpperBound(0)
                .Add(sjlx(i))
            Next
        End With
        With Grid1.ComboBox(1).Items
            .Clear()
            For i As Integer = 0 To colname.GetUpperBound(0)
                .Add(colname(i))
            Next
        End With
        Grid1.Refresh()
        Grid1.AutoRedraw = True
    End Sub
    ''' <summary>
    ''' Index 2 is a type pick, and index 1 is a name pick. Any exception in either branch is caught
    ''' and ignored.
    ''' </summary>
    Private Sub Grid1_ComboClick(ByVal Sender As Object, ByVal e As FlexCell.Grid.ComboClickEventArgs) Handles Grid1.ComboClick
        Dim ITemp As Integer
        Dim ROW As Integer
        Dim COL As Integer
        Try
            If e.Index = 2 Then
                COL = Grid1.ActiveCell.Col
                ROW = Grid1.ActiveCell.Row
                ' Writes the SQL keyword into the next column for display. The same keyword goes
                ' into the cell Tag, which is the value Butxj_Click reads when it builds the
                ' column list.
                Grid1.Cell(ROW, COL + 1).Text = sjlx1(Grid1.ComboBox(2).SelectedIndex)
                Grid1.Cell(ROW, COL).Tag = sjlx1(Grid1.ComboBox(2).SelectedIndex)
            End If
            If e.Index = 1 Then
                With Grid1
                    ' Compares the trimmed text in column 1 of every other row. At the first match
                    ' it reports that row, clears the active cell and stops scanning.
                    For ITemp = 1 To .Rows - 1
                        If .Cell(ITemp, 1).Text.Trim = .ActiveCell.Text.Trim And Not ITemp = .ActiveCell.Row Then
                            MsgBox(.Cell(ITemp, 1).Text + "录入重复！在第" & ITemp & "行已经录入")
                            .ActiveCell.Text = ""
                            Exit For
                        End If
                    Next
                End With
            End If
        Catch enr As Exception
        End Try

    End Sub
    Private Sub GroupBox3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox3.Enter

    End Sub
    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub
    ''' <summary>
    ''' Builds the new table name as "bmb" plus (max ID + 1), so a max ID of 7 gives "bmb8". If that
    ''' name is already listed, the same number is appended again, giving "bmb88".
    ''' </summary>
    Private Sub Butxj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butxj.Click
        Dim crtable As String
        Dim dmltable As String
        Dim maxitem As String
        Dim indbm As String
        Dim mytable As String
        If TextBox1.Text = "" Then
            MsgBox("请先输入报名表名！")
            Return
        End If
        indbm = "select max(ID) from bmtb"
        mytable = "bmb" + (Val(ClassDB.GetScalar(indbm)) + 1).ToString
        maxitem = ""
        If ListBox2.Items.Contains(mytable) Then
            mytable = mytable + (Val(ClassDB.GetScalar(indbm)) + 1).ToString
        End If
        With Grid1
            ' Reads rows from the top and stops at the first row with an empty name. Each row adds
            ' "name type,", where the type is taken from the cell Tag.
            For ix As Integer = 1 To .Rows - 1
                If Not .Cell(ix, 1).Text = "" Then
                    maxitem = maxitem & .Cell(ix, 1).Text & " " & .Cell(ix, 2).Tag & ","
                Else
                    Exit For
                End If
            Next
        End With
        ' A field list shorter than 4 characters means no usable column was entered.
        If maxitem.Length < 4 Then
            MsgBox("请设置报名表的字段，即列名！")
            Return
        End If
        maxitem = "ID autoincrement," & delast(maxitem, ",")
        crtable = "Create TABLE " & mytable & " (" & maxitem & ")"
        ' Doubles any single quotes in the display name so it stays a valid SQL string literal.
        ' The INSERT statement is passed to ExecuteNonQuery1 before the CREATE statement.
        dmltable = "INSERT INTO bmtb (表名,报名表名) VALUES ('" & mytable & "','" & TextBox1.Text.Trim.Replace("'", "''") & "')"
        Dim hr As Integer = ClassDB.ExecuteNonQuery1(dmltable, crtable)

        ClassDB.disp()
        aditem()
    End Sub
    ''' <summary>
    ''' Returns bmtb rows newest first. It returns Nothing on an exception, which aditem checks for.
    ''' </summary>
    Public Function getbm() As OleDb.OleDbDataReader
        Dim sqlstring As String
        sqlstring = "select " & "[ID],[报名表名],[表名] from bmtb" & " ORDER BY [ID] DESC"
        Try
            Dim reader As OleDb.OleDbDataReader
            reader = ClassDB.GetReader(sqlstring)
            getbm = reader
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Fills both lists from the same reader row, which keeps their indexes aligned for the other
    ''' handlers.
    ''' </summary>
    Private Sub aditem()
        Dim myb As OleDb.OleDbDataReader
        myb = getbm()
        If myb Is Nothing Then
            Exit Sub
        End If
        ListBox1.Items.Clear()
        ListBox2.Items.Clear()
        While myb.Read()
            ListBox1.Items.Add(myb(1))
            ListBox2.Items.Add(myb(2))
        End While
        myb.Close()
        ClassDB.disp()
    End Sub
    Private Sub Buttc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buttc.Click
        Me.Close()
    End Sub
    Private Sub Butde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butde.Click
        Dim crtable As String
        Dim dmltable As String
        Dim hr As Integer
        Dim htable As String
        Dim nrw As Integer = -1
        nrw = ListBox1.SelectedIndex
        If nrw = -1 Then
            MsgBox("请先选择一个表再删除！")
            Return
        End If
        ' Takes the physical table name from ListBox2. The text shown in the confirmation prompt
        ' comes from ListBox1.
        htable = ListBox2.Items(nrw).ToString()
        crtable = "Drop table " & htable
        dmltable = "DELETE FROM [bmtb] where 表名='" & htable & "'"

        If MsgBox("确定要删除表 " + ListBox1.SelectedItem.ToString + " 吗？ 包含表中的数据也会被删除。" & hcf & "删除后不可恢复！", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Return
        End If

        Try
            ' The photo settings go only once the table and its bmtb row are gone; a failure
            ' (-1, rolled back) is reported. The list is reloaded either way.
            hr = ClassDB.ExecuteNonQuery1(crtable, dmltable)
            If hr < 0 Then MsgBox("删除失败！") : Exit Try
            Dim tjj As String
            tjj = "DELETE FROM [setable] where tam='" & htable & "'"
            Dim hhr As Integer
            hhr = ClassDB.ExecuteNonQuery(tjj)
        Catch ex As Exception
        End Try

        aditem()

    End Sub

    ''' <summary>
    ''' Loads the selected table's rows into the grid in place of the editor layout. The "L" tag
    ''' marks browse mode so that Buthf can restore the editor.
    ''' </summary>
    Private Sub Butll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butll.Click
        Dim htable As String
        Dim nrw As Integer = -1
        MsgBox("浏览报名表后，想返回到新建表的状态，请点击[恢复]按钮。")
        nrw = ListBox1.SelectedIndex
        If nrw = -1 Then
            MsgBox("请先选择一个表！")
            Return
        Else
            htable = ListBox2.Items(nrw).ToString()
            Dim tjj As String
            tjj = "select * from [" + htable + "] "
            Try
                Dim table As DataTable
                table = ClassDB.GetDataSet(tjj)
                Grid1.SetDataBinding(table)
                Butxj.Tag = "L"
                Buthf.Enabled = True
            Catch ex As Exception

            Finally
                ClassDB.disp()
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Acts only in browse mode. It unbinds the data, rebuilds the editor with xjfel and marks the
    ''' form as back in create mode.
    ''' </summary>
    Private Sub Buthf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buthf.Click
        If Butxj.Tag = "L" Then
            Grid1.DataSource = Nothing
            xjfel()
            Butxj.Tag = "X"
            MsgBox("新建报名表：先输入表名，再设置字段名（也就是列名），最后点击新建按钮。")
            Buthf.Enabled = False
        End If
    End Sub

    Private Sub Butdq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butdq.Click
        Dim htable As String
        Dim crtable As String
        Dim dmltable As String
        Dim dtable As String
        Dim hr As Integer

        Dim nrw As Integer = -1
        nrw = ListBox1.SelectedIndex
        If nrw = -1 Then
            MsgBox("请先选择一个表！")
            Return
        Else
            htable = ListBox2.Items(nrw).ToString()
            ' The first update clears 当前 on every other row and the second sets it on the chosen
            ' row, leaving exactly one current row.
            crtable = "UPDATE [bmtb] SET " + "当前" + "=0 where 表名<>'" & htable & "'"
            dmltable = "UPDATE [bmtb] SET " + "当前" + "=1 where 表名='" & htable & "'"
            hr = ClassDB.ExecuteNonQuery1(crtable, dmltable)
            ' Reads the current table name and display name back through the 当前 flag. These values
            ' then drive the main form's status bar, the getable load and the Texdq label.
            actable = ClassDB.GetScalar("select [表名] from bmtb where [当前]=1")
            acbm = ClassDB.GetScalar("select [报名表名] from bmtb where [当前]=1")
            ClassDB.disp()
            Form1.StatusStrip1.Items(0).Text = "当前表：" + acbm
            dtable = "select * from " & actable
            getable(dtable)
            Texdq.Text = "当前：" + acbm
        End If
    End Sub
End Class
