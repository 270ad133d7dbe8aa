Imports System.Data.OleDb

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' The bmtb row flagged 当前=1 names the current table. 表名 goes into actable, which every
        ' query below reads and writes. 报名表名 goes into acbm, the name shown in the status bar.
        actable = ClassDB.GetScalar("select [表名] from bmtb where [当前]=1")
        acbm = ClassDB.GetScalar("select [报名表名] from bmtb where [当前]=1")
        ClassDB.disp()
        ' A new database has no current table yet: File > 新建 makes one.
        If actable = "Null" Then actable = "" : acbm = ""
        StatusStrip1.Items(0).Text = "当前表：" + acbm
        With Grid2
            .Cols = 3
            .Cell(0, 1).Text = "字段"
            .Cell(0, 2).Text = "内容"
            .Column(2).CellType = 1
        End With
        ' getable fills Grid1. sxset and zpbcadd then build their field lists from Grid1's header
        ' row, from column 2 on, so this load has to come before them.
        If actable <> "" Then getable("select * from " & actable)
        sxset()
        zpbcadd()
        Comsel.Items.AddRange(New String() {"文件名", "表中字段", "自定义文字"})
        Comsel.SelectedIndex = 0
        ' picView shows the whole frame; these scale its points to the frame's.
        wl = VIDEOWIDTH / picView.Width
        hl = VIDEOHEIGHT / picView.Height
        cam = New Capture(VIDEODEVICE, VIDEOWIDTH, VIDEOHEIGHT, VIDEOBITSPERPIXEL, picView, Me.NumD1.Value)
        dw = True
        ' Rad1_CheckedChanged runs only if this changes the value. When it runs, it resets the
        ' naming checkboxes and calls readzpset(0) and getfilepath(rac), so it comes after zpbcadd
        ' has filled their combos.
        Rad1.Checked = True
        Radfs1.Checked = True
    End Sub

    Private Sub Butsav_Click(sender As System.Object, e As System.EventArgs) Handles Butsav.Click
        ' Tag "E" is set by Butedt_Click and cleared only by Butlr_Click. Edit mode therefore
        ' stays on after a save until 录入 is clicked.
        If Butsav.Tag = "E" Then
            ' Column 1 of Grid1's active row holds the record ID. Text that is not numeric (the
            ' header, or an empty row) stops the update with a prompt instead.
            If IsNumeric(Grid1.Cell(Grid1.ActiveCell.Row, 1).Text) Then editdate(Grid1.Cell(Grid1.ActiveCell.Row, 1).Text) Else MsgBox("请先在右表中选择行再编辑！")
            Exit Sub
        End If
        ' savedate reloads Grid1 through getable only when the insert succeeds. A larger lrow
        ' afterwards is taken as a saved record, and only then do the follow-up steps below run.
        Dim n As Integer = lrow
        savedate()
        If lrow > n Then
            If Checl.Checked Then
                ' Clearing starts at row 1, so the ID row is emptied too, although the save
                ' routines never read it.
                For i As Integer = 1 To Grid2.Rows - 1
                    Grid2.Cell(i, 2).Text = ""
                Next
            End If
            If Chetozx.Checked Then
                Radfs1.Checked = True
                ' The photo tab is pointed at the record just added: rac takes the new lrow before
                ' getfilepath and getzptext use it.
                rac = lrow
                getfilepath(rac)
                getzptext(rac)
                TabControl1.SelectedIndex = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Grid2's value list for row r offers the values already stored for that row's field.
    ''' </summary>
    Private Sub zdvalues(ByVal r As Integer)
        ' The list is cleared before the checks, so a click on the ID row or a table-less session
        ' leaves an empty list rather than the previous field's values.
        Grid2.ComboBox(2).Items.Clear()
        If r < 2 Or actable = "" Then Exit Sub
        ' The field name comes from column 1 of row r and is wrapped in brackets. Names with
        ' spaces or Chinese characters still work as identifiers.
        Dim dr As OleDbDataReader = ClassDB.GetReader("SELECT DISTINCT [" & Grid2.Cell(r, 1).Text & "] from " & actable)
        While dr.Read
            Grid2.ComboBox(2).Items.Add(dr(0).ToString)
        End While
        ClassDB.disp()
    End Sub

    Private Sub Grid2_ComboClick(ByVal Sender As Object, ByVal e As FlexCell.Grid.ComboClickEventArgs) Handles Grid2.ComboClick
        ' Only column 2 has a value list. Choosing an item copies its text into the active row's
        ' content cell.
        If e.Index = 2 Then Grid2.Cell(Grid2.ActiveCell.Row, 2).Text = Grid2.ComboBox(2).Text
    End Sub

    Private Sub savedate()  '报名录入
        Dim zd, ar As String
        zd = "" : ar = ""
        Dim sql As String = ""
        Dim ok As Boolean = True
        ' Grid2 row i matches Grid1 column i and coltype(i - 1). Row 1, the ID, is skipped, so the
        ' database assigns it.
        For i As Integer = 2 To Grid2.Rows - 1
            Select Case coltype(i - 1)
                Case "String"
                    ' Single quotes are doubled, so O'Neil is written as 'O''Neil'.
                    ar = ar & "'" & Grid2.Cell(i, 2).Text.Replace("'", "''") & "',"
                Case "DateTime", "Double"
                    ' A value that fails to parse clears ok but does not stop the loop. Every
                    ' field is still checked and prompted before the save is abandoned.
                    Dim v As String = sqllit(coltype(i - 1), Grid2.Cell(i, 2).Text)
                    If v Is Nothing Then
                        ok = False
                    Else
                        ar = ar & v & ","
                    End If
            End Select
            ' An empty cell only warns. An empty text field is still saved as ''. An empty number
            ' or date fails to parse, so it gets both this prompt and 保存失败.
            If Grid2.Cell(i, 2).Text = "" Then
                MsgBox(Grid2.Cell(i, 1).Text & "没有输入，请输入！")
            End If
            zd = zd & Grid2.Cell(i, 1).Text & ","
        Next
        If Not ok Then
            MsgBox("保存失败！")
            Exit Sub
        End If
        ' Each item in both lists ends in a comma. delast is applied to each list before it is
        ' wrapped. For example, zd gathers 姓名,年龄, and ar gathers '张三',18, with the fields taken in
        ' row order.
        zd = "(" & delast(zd, ",") & ")"
        ar = " VALUES (" & delast(ar, ",") & ")"
        sql = "INSERT INTO " & actable & zd & ar
        Dim f As Integer
        f = ClassDB.ExecuteNonQuery(sql)
        ' A negative count from ClassDB.ExecuteNonQuery is read as failure. Otherwise Grid1 is
        ' reloaded from the whole table, which drops any filter that Butsx set.
        If f < 0 Then
            MsgBox("保存失败！")
        Else
            getable("select * from " & actable)
        End If
        ClassDB.disp()
    End Sub
    Private Sub editdate(ByVal id As Integer) '编辑 
        Dim zd, ar As String
        zd = "" : ar = ""
        Dim sql As String = ""
        Dim ok As Boolean = True
        For i As Integer = 2 To Grid2.Rows - 1
            Select Case coltype(i - 1)
                Case "String"
                    ' Each field becomes a [field]=value pair, such as [姓名]='张三', so fields are
                    ' matched by name rather than by position.
                    ar = ar & "[" & Grid2.Cell(i, 1).Text & "]='" & Grid2.Cell(i, 2).Text.Replace("'", "''") & "',"
                Case "DateTime", "Double"
                    Dim v As String = sqllit(coltype(i - 1), Grid2.Cell(i, 2).Text)
                    If v Is Nothing Then
                        ok = False
                    Else
                        ar = ar & "[" & Grid2.Cell(i, 1).Text & "]=" & v & ","
                    End If
            End Select
            If Grid2.Cell(i, 2).Text = "" Then
                MsgBox(Grid2.Cell(i, 1).Text & "没有输入，请输入！")
            End If
        Next
        If Not ok Then
            MsgBox("保存失败！")
            Exit Sub
        End If
        ar = delast(ar, ",")
        ' The WHERE clause uses the ID that Butsav_Click read from Grid1's active row.
        sql = "UPDATE " & actable & " SET " & ar & " where ID=" & id
        Dim f As Integer
        f = ClassDB.ExecuteNonQuery(sql)
        If f < 0 Then
            MsgBox("保存失败！")
        Else
            getable("select * from " & actable)
        End If
        ClassDB.disp()
    End Sub
    ''' <summary>
    ''' Turns cell text into an Access SQL literal for a column of type tp. It returns Nothing when
    ''' DateTime or Double text does not parse, or for any other type; callers treat Nothing as
    ''' invalid input.
    ''' </summary>
    Private Function sqllit(ByVal tp As String, ByVal text As String) As String
        Select Case tp
            Case "String"
                Return "'" & text.Replace("'", "''") & "'"
            Case "DateTime"
                Dim d As DateTime
                If DateTime.TryParse(text, d) Then
                    ' Parsing follows the current culture, but the output pattern is fixed.
                    ' Backslashes keep - and : literal, so the # literal reads yyyy-MM-dd HH:mm:ss
                    ' under any locale.
                    Return "#" & d.ToString("yyyy\-MM\-dd HH\:mm\:ss", System.Globalization.CultureInfo.InvariantCulture) & "#"
                End If
            Case "Double"
                Dim v As Double
                If Double.TryParse(text, v) Then
                    ' The "R" format with the invariant culture always writes a dot as the decimal
                    ' point. For example, 3.50 becomes 3.5.
                    Return v.ToString("R", System.Globalization.CultureInfo.InvariantCulture)
                End If
        End Select
        Return Nothing
    End Function
    Private Sub deldate()
        ' Column 1 of Grid1 holds the record ID, and it is converted from the cell text to
        ' Integer; the header ("ID") or the empty last row, when no data row is selected, gives -1.
        Dim hg As Integer = Grid1.ActiveCell.Row
        Dim id As Integer = If(IsNumeric(Grid1.Cell(hg, 1).Text), Grid1.Cell(hg, 1).Text, -1)
        If id < 0 Then
            MsgBox("请先在右表中选择行再编辑！")
        Else
            Dim msg As String = "确定要删除吗："
            ' The prompt joins columns 2 through Cols-2 with /. It leaves out the ID and the last
            ' column.
            For i = 2 To Grid1.Cols - 2
                msg = msg & Grid1.Cell(hg, i).Text & "/"
            Next
            Dim c As Integer
            If MsgBox(msg, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim dsl As String
                dsl = "DELETE FROM " & actable & " where ID=" & id
                c = ClassDB.ExecuteNonQuery(dsl)
                If c < 0 Then
                    MsgBox("删除失败！")
                Else
                    getable("select * from " & actable)
                End If
                ' This runs only inside the Yes branch, which is the only branch that queries the
                ' database.
                ClassDB.disp()
            End If
        End If
    End Sub
    Private Sub Butexi_Click(sender As System.Object, e As System.EventArgs) Handles Butexi.Click
        For k As Integer = 1 To coltype.GetUpperBound(0)

        Next
        ' Shows one message box per Grid2 row, from row 1, with the field name and that cell's Tag
        ' joined by /.
        For i As Integer = 1 To Grid2.Rows - 1
            MsgBox(Grid2.Cell(i, 1).Text & "/" & Grid2.Cell(i, 1).Tag)
        Next

    End Sub
    Private Sub Grid2_CellChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles Grid2.CellChange
    End Sub
    Private Sub Butedt_Click(sender As System.Object, e As System.EventArgs) Handles Butedt.Click
        Dim s As String = "帮助：1、先在报名浏览表（左）选择要修改的行。2、在录入处（右表）修改数据。3、点击保存按钮保存。"
        Dim hg As Integer = Grid1.ActiveCell.Row
        If hg > 0 Then
            ' Grid1 column i is copied into Grid2 row i, the same mapping the save routines read
            ' back through coltype(i - 1).
            For i As Integer = 2 To Grid1.Cols - 1
                Grid2.Cell(i, 2).Text = Grid1.Cell(hg, i).Text
                Butsav.Tag = "E" '改变为编辑状态
                GroupBox1.Text = "编辑状态"
            Next
        Else
            MsgBox(s)
        End If
    End Sub


    Private Sub Butlr_Click(sender As System.Object, e As System.EventArgs) Handles Butlr.Click
        Dim s As String = "帮助：1、、在录入处（右表）录入数据。2、点击保存按钮保存。"
        MsgBox(s)
        Butsav.Tag = ""
        GroupBox1.Text = "录入状态"
    End Sub

    Private Sub Butdel_Click(sender As System.Object, e As System.EventArgs) Handles Butdel.Click
        deldate()
    End Sub

    Private Sub Grosx_Enter(sender As System.Object, e As System.EventArgs) Handles Grosx.Enter

    End Sub

    Private Sub Grid1_Load(sender As System.Object, e As System.EventArgs) Handles Grid1.Load

    End Sub

    Private Sub Che1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Che1.CheckedChanged
        ' Condition 2 is usable only while condition 1 is on.
        Che2.Enabled = Che1.Checked
        Comxm1.Enabled = Che1.Checked
        Comgx1.Enabled = Che1.Checked
        Comvu1.Enabled = Che1.Checked
        If Che1.Checked = False Then
            Che3.Enabled = False
            ' Unchecking Che2 here fires its handler, which clears and disables condition 3 as
            ' well. The three conditions can only be on in order.
            Che3.Checked = False
            Che2.Checked = False
        End If
    End Sub

    Private Sub Che2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Che2.CheckedChanged
        Che3.Enabled = Che2.Checked
        Comxm2.Enabled = Che2.Checked
        Comgx2.Enabled = Che2.Checked
        Comvu2.Enabled = Che2.Checked
        If Che2.Checked = False Then
            Che3.Checked = False
        End If
    End Sub
    Private Sub sxset()
        ' These are the comparison operators offered for each filter condition. They are pasted as
        ' typed between the field and the value.
        Dim gxar As Array = New String() {">", "<", "=", ">=", "<=", "<>"}
        '设置筛选组控件
        Comxm1.Items.Clear()
        Comxm2.Items.Clear()
        Comxm3.Items.Clear()
        Comtj.Items.Clear()
        For i As Integer = 2 To Grid1.Cols - 1
            Comxm1.Items.Add(Grid1.Cell(0, i).Text)
            Comxm2.Items.Add(Grid1.Cell(0, i).Text)
            Comxm3.Items.Add(Grid1.Cell(0, i).Text)
            ' Comtj lists the same fields and serves as the grouping field for Buttj_Click.
            Comtj.Items.Add(Grid1.Cell(0, i).Text)   '设置统计分组
        Next
        Comgx1.Items.Clear()
        Comgx2.Items.Clear()
        Comgx3.Items.Clear()
        For k As Integer = 0 To gxar.GetUpperBound(0)
            Comgx1.Items.Add(gxar(k))
            Comgx2.Items.Add(gxar(k))
            Comgx3.Items.Add(gxar(k))
        Next
        ' Checking Radand fires Radand_CheckedChanged if the value changes, which sets the joiner
        ' that Butsx_Click puts between conditions.
        Radand.Checked = True
        Comxm1.Enabled = False
        Comxm2.Enabled = False
        Comxm3.Enabled = False
        Comgx1.Enabled = False
        Comgx2.Enabled = False
        Comgx3.Enabled = False
        Comvu1.Enabled = False
        Comvu2.Enabled = False
        Comvu3.Enabled = False
    End Sub
    Private Sub Comxm1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles Comxm1.SelectedIndexChanged
        If Comxm1.Text <> "" Then
            Comvu1.Items.Clear()
            Dim sql As String = ""
            ' Fills the value list with every distinct stored value of the chosen field, so a
            ' filter can pick an existing value.
            sql = "SELECT DISTINCT [" & Comxm1.Text.Trim & "] from " & actable
            Dim dr As OleDbDataReader = ClassDB.GetReader(sql)
            While dr.Read
                Comvu1.Items.Add(dr(0).ToString)
            End While
            ClassDB.disp()
        End If

    End Sub

    Private Sub Comxm2_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles Comxm2.SelectedIndexChanged
        If Comxm2.Text <> "" Then

            Comvu2.Items.Clear()
            Dim sql As String = ""
            sql = "SELECT DISTINCT [" & Comxm2.Text.Trim & "] from " & actable
            Dim dr As OleDbDataReader = ClassDB.GetReader(sql)
            While dr.Read
                Comvu2.Items.Add(dr(0).ToString)
            End While
            ClassDB.disp()
        End If
    End Sub

    Private Sub Comxm3_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles Comxm3.SelectedIndexChanged
        If Comxm3.Text <> "" Then
            Comvu3.Items.Clear()
            Dim sql As String = ""
            sql = "SELECT DISTINCT [" & Comxm3.Text.Trim & "] from " & actable
            Dim dr As OleDbDataReader = ClassDB.GetReader(sql)
            While dr.Read
                Comvu3.Items.Add(dr(0).ToString)
            End While
            ClassDB.disp()
        End If
    End Sub


    Private Sub Butsx_Click(sender As System.Object, e As System.EventArgs) Handles Butsx.Click
        Dim s, s1, s2, sx As String
        s = "" : s1 = "" : s2 = ""
        Dim ut1, ut2, ut3 As Integer
        ' Combo item 0 is Grid1 column 2, which is coltype(1). Adding 1 to the index maps each
        ' selection to its coltype entry.
        ut1 = Comxm1.SelectedIndex + 1 : ut2 = Comxm2.SelectedIndex + 1 : ut3 = Comxm3.SelectedIndex + 1
        Dim v As String
        If Che1.Checked = True Then
            ' The value is converted by the field's type, so text is quoted and dates get #
            ' delimiters. A number typed into a non-numeric value list fails here and gives the
            ' prompt.
            v = sqllit(coltype(ut1), Comvu1.Text)
            If Comxm1.Text = "" Or Comgx1.Text = "" Or Comvu1.Text = "" Or v Is Nothing Then
                MsgBox("筛选条件1 末设置好，请重新设置")
                Exit Sub
            Else
                s = "[" & Comxm1.Text & "]" & Comgx1.Text & v
            End If
        End If
        If Che2.Checked = True Then
            v = sqllit(coltype(ut2), Comvu2.Text)
            If Comxm2.Text = "" Or Comgx2.Text = "" Or Comvu2.Text = "" Or v Is Nothing Then
                MsgBox("筛选条件1 末设置好，请重新设置")
                Exit Sub
            Else
                ' Conditions 2 and 3 start with the joiner. Because Che2 can only be on when Che1
                ' is, the joiner always follows an earlier condition. For example, [年龄]>=18 and
                ' [性别]='男'.
                s1 = Radand.Tag & "[" & Comxm2.Text & "]" & Comgx2.Text & v
            End If
        End If
        If Che3.Checked = True Then
            v = sqllit(coltype(ut3), Comvu3.Text)
            If Comxm3.Text = "" Or Comgx3.Text = "" Or Comvu3.Text = "" Or v Is Nothing Then
                MsgBox("筛选条件1 末设置好，请重新设置")
                Exit Sub
            Else
                s2 = Radand.Tag & "[" & Comxm3.Text & "]" & Comgx3.Text & v
            End If
        End If
        sx = s & s1 & s2
        ' With no condition checked, sx is empty and the whole table is shown.
        getable("select * from " & actable & If(sx = "", "", " where " & sx))
    End Sub

    Private Sub Rador_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Rador.CheckedChanged

    End Sub

    Private Sub Radand_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Radand.CheckedChanged
        If Radand.Checked = True Then
            ' The spaces around the keyword let it be pasted directly between two bracketed
            ' conditions.
            Radand.Tag = " and "
        Else
            Radand.Tag = " or "
        End If
    End Sub

    Private Sub Che3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Che3.CheckedChanged
        Comxm3.Enabled = Che3.Checked
        Comgx3.Enabled = Che3.Checked
        Comvu3.Enabled = Che3.Checked
    End Sub

    Private Sub Texbt_TextChanged(sender As System.Object, e As System.EventArgs) Handles Texbt.TextChanged

    End Sub

    Private Sub Butall_Click(sender As System.Object, e As System.EventArgs) Handles Butall.Click
        getable("select * from " & actable)
    End Sub

    Private Sub Comtj_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles Comtj.SelectedIndexChanged

    End Sub

    Private Sub Buttj_Click(sender As System.Object, e As System.EventArgs) Handles Buttj.Click
        If Comtj.Text = "" Then
            MsgBox("请先设置统计分组，再统计！")
        Else
            ' Counts records per distinct value of the chosen field. For example, grouping by 性别
            ' gives one row per value with its count under 数目.
            getable1("select [" & Comtj.Text & "],count([" & Comtj.Text & "]) as 数目 from " & actable & " GROUP BY [" & Comtj.Text & "]")
            fatgrid(60)
        End If
    End Sub
    Private Sub fatgrid(ByVal ws As Integer)
        With Grid1
            ' Column 1 is set to width ws, and every column from 1 on is centered.
            .Column(1).Width = ws
            For i As Integer = 1 To .Cols - 1
                .Column(i).Alignment = FlexCell.AlignmentEnum.CenterCenter
            Next
        End With
    End Sub
    Private Sub CtMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CtMenuItem.Click
        Grid1.Selection.CopyData()
    End Sub

    Private Sub PrMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PrMenuItem.Click
        Try
            ' Print errors are shown as a message rather than thrown out of the click handler.
            Grid1.Print()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub


    Private Sub PrvMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PrvMenuItem.Click
        Try
            Grid1.PrintPreview()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub ExMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExMenuItem.Click
        MsgBox("注册后方可导出为Excel。", MsgBoxStyle.Exclamation)
    End Sub
    Private Sub 退出XToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 退出XToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub xjMenu_Click(sender As System.Object, e As System.EventArgs) Handles xjMenu.Click
        ' ShowDialog is modal, so the lists below are rebuilt only after the table dialog closes.
        FormXjtable.ShowDialog()
        ' The lists follow the table that 报名表管理 left current, as at start.
        sxset()
        zpbcadd()
        readzpset(0)
    End Sub


    Private Sub StMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles StMenuItem1.Click
        Try
            Grid1.ShowPageSetupDialog()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub TtMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TtMenuItem.Click
        Grid1.Selection.CutData()
    End Sub

    Private Sub PtMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PtMenuItem.Click
        Grid1.Selection.PasteData()
    End Sub

    Private Sub GroupBox2_Enter(sender As System.Object, e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs)
        Piccut.Visible = False
        picView.Visible = True
    End Sub


    Private Sub Picsave_Click(sender As System.Object, e As System.EventArgs) Handles Picsave.Click
        ' Picsave hides the live view and shows Piccut. Button7_Click switches them back.
        Piccut.Visible = True
        picView.Visible = False
    End Sub

    Public Sub rec(ByVal w As Integer, ByVal h As Integer, ByVal ce As Boolean)
        If ce = True Then

        End If


    End Sub


    Private Sub Panel1_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)


    End Sub
    Private Sub picView_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub picView_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub Rec2_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Rec2.MouseMove
        Rec2.Cursor = Cursors.Hand
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' MousePosition is in screen coordinates. Adding the offset saved before the press
            ' keeps the grab point fixed. For example, Rec2 at (50,40) with the mouse at (300,200)
            ' gives an offset of (-250,-160), and a move to (310,205) places Rec2 at (60,45).
            Dim p As Point = MousePosition
            p.Offset(mouseoffset.X, mouseoffset.Y)
            ' Moves that would push the frame past picView's right or bottom edge, or more than 10
            ' pixels past 0 on the left or top, are ignored. Rec2 stays at its last allowed place.
            If p.X <= maxx And p.Y <= maxy And p.X > -10 And p.Y > -10 Then
                Rec2.Location = p
            End If
        Else
            ' Before a drag, where the mouse holds the frame, and how far the frame may go.
            mouseoffset = New Point(Rec2.Location.X - MousePosition.X, Rec2.Location.Y - MousePosition.Y)
            maxx = picView.Right - Rec2.Size.Width
            maxy = picView.Bottom - Rec2.Size.Height
        End If
    End Sub


    Private Sub Rec2_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Rec2.MouseUp

    End Sub

    Private Sub Butll_Click(sender As System.Object, e As System.EventArgs) Handles Butll.Click
        dailog.ShowDialog()
        If dailog.SelectedPath <> "" Then
            Texml.Text = dailog.SelectedPath
        End If
    End Sub


    Private Sub Rad1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Rad1.CheckedChanged
        ' Rad1 shows the field-based naming controls and hides Texfile. Clearing Rad1 does the
        ' reverse.
        Cheml1.Visible = Rad1.Checked
        Cheml2.Visible = Rad1.Checked
        Comf1.Visible = Rad1.Checked
        Comf2.Visible = Rad1.Checked
        Cheml1.Visible = Rad1.Checked
        Cheml2.Visible = Rad1.Checked
        Cheand1.Visible = Rad1.Checked
        Comml1.Visible = Rad1.Checked
        Comml2.Visible = Rad1.Checked
        Texfile.Visible = Not Rad1.Checked
        ' Each checkbox is set True and then False, so its handler runs at least once whatever its
        ' prior state. This resets the dependent combos' Enabled state and ends with the box
        ' unchecked.
        Cheml1.Checked = True
        Cheml1.Checked = False
        Cheand1.Checked = True
        Cheand1.Checked = False
        Cheand2.Checked = True
        Cheand2.Checked = False
        ' Each handler above has already called getfilepath. This final call uses the reset
        ' settings once readzpset(0) has run.
        readzpset(0)
        getfilepath(rac)
    End Sub

    Private Sub Cheml1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Cheml1.CheckedChanged
        Comml1.Enabled = Cheml1.Checked
        Cheml2.Enabled = Cheml1.Checked
        If Cheml1.Checked = False Then
            ' Toggling Cheml2 forces its handler to run, which disables Comml2. The second folder
            ' level is usable only under the first.
            Cheml2.Checked = True
            Cheml2.Checked = False
        End If
        getfilepath(rac)
    End Sub

    Private Sub Cheml2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Cheml2.CheckedChanged
        Comml2.Enabled = Cheml2.Checked
        getfilepath(rac)
    End Sub

    Private Sub Cheand1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Cheand1.CheckedChanged
        Comf2.Enabled = Cheand1.Checked
        getfilepath(rac)
    End Sub

    Private Sub Cheand2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Cheand2.CheckedChanged
        Texqbm.Visible = Cheand2.Checked
        getfilepath(rac)
    End Sub
    Private Sub zpbcadd()
        Comml1.Items.Clear()
        Comml2.Items.Clear()
        Comf1.Items.Clear()
        Comf2.Items.Clear()
        Comzpgs.Items.Clear()
        Comzp1.Items.Clear()
        Comzp2.Items.Clear()
        ' The naming and photo field lists use the same Grid1 header columns, from 2 on, as the
        ' filter lists.
        For i As Integer = 2 To Grid1.Cols - 1
            Comml1.Items.Add(Grid1.Cell(0, i).Text)
            Comml2.Items.Add(Grid1.Cell(0, i).Text)
            Comf1.Items.Add(Grid1.Cell(0, i).Text)
            Comf2.Items.Add(Grid1.Cell(0, i).Text)
            Comzp1.Items.Add(Grid1.Cell(0, i).Text)
            Comzp2.Items.Add(Grid1.Cell(0, i).Text)
        Next
        ' Only these two image extensions are offered as save formats.
        Comzpgs.Items.Add(".jpg")
        Comzpgs.Items.Add(".bmp")
    End Sub
End Class
