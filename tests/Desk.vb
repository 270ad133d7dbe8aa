
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helpers: a new database beside the test host, the program's own forms as it joins them,
''' and answers to the modal windows (MsgBox and dialogs) that would block a test.
''' </summary>
Public Module Desk
    ''' <summary>The texts of the modal windows answered since NewDatabase.</summary>
    Public ReadOnly Said As New List(Of String)
    Public Reply As DialogResult = DialogResult.Yes
    Private closer As Timer

    ''' <summary>Where the program keeps its database: beside the test host.</summary>
    Public ReadOnly Property Here As String
        Get
            Return Application.StartupPath
        End Get
    End Property

    ''' <summary>An empty database made from the shipped schema, and modal windows answered.</summary>
    Public Sub NewDatabase()
        CloseAll()
        ClassDB.disp()
        Dim file As String = Path.Combine(Here, "bmzxdb.MDB")
        IO.File.Delete(file)
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & file)
            c.Open()
            Using cmd As Mono.Data.Sqlite.SqliteCommand = c.CreateCommand()
                cmd.CommandText = IO.File.ReadAllText(Path.Combine(Path.GetDirectoryName(New Uri(GetType(Desk).Assembly.CodeBase).LocalPath), "bmzxdb.sql"))
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Said.Clear()
        Reply = DialogResult.Yes
        closer = New Timer With {.Interval = 30}
        AddHandler closer.Tick, AddressOf Answer
        closer.Start()
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.Modal Then
                Dim text As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Said.Add(If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
                f.DialogResult = Reply
            End If
        Next
    End Sub

    Public Sub CloseAll()
        If closer IsNot Nothing Then closer.Dispose()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
            f.Dispose()
        Next
    End Sub

    ''' <summary>The main window as the program starts it (its default instance), shown.</summary>
    Public Function Program() As Form1
        Dim f As Form1 = WindowsApplication1.My.MyProject.Forms.Form1
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>The user picks item i from the list of cell (r, c).</summary>
    Public Sub Pick(ByVal grid As FlexCell.Grid, ByVal r As Integer, ByVal c As Integer, ByVal i As Integer)
        grid.View.CurrentCell = grid.View(c - 1, r - 1)
        grid.ComboBox(c).SelectedIndex = i
    End Sub

    ''' <summary>报名表管理 as the program opens it (its default instance), shown.</summary>
    Public Function Manager() As FormXjtable
        Dim x As FormXjtable = WindowsApplication1.My.MyProject.Forms.FormXjtable
        x.Show()
        Return x
    End Function

    ''' <summary>
    ''' Makes a table in 报名表管理 as the user does and sets it current. Fields are "name:type",
    ''' the type an index of 文本型, 数字型, 日期型, 备注型.
    ''' </summary>
    Public Function MakeTable(ByVal name As String, ByVal ParamArray fields() As String) As FormXjtable
        Dim x As FormXjtable = Manager()
        x.TextBox1.Text = name
        For r As Integer = 1 To fields.Length
            x.Grid1.Cell(r, 1).Text = fields(r - 1).Split(":"c)(0)
            Pick(x.Grid1, r, 2, CInt(fields(r - 1).Split(":"c)(1)))
        Next
        x.Butxj.PerformClick()
        x.ListBox1.SelectedIndex = 0
        x.Butdq.PerformClick()
        Return x
    End Function

    ''' <summary>The table of the record tests, current, and the main window started on it.</summary>
    Public Function Desk4() As Form1
        NewDatabase()
        MakeTable("二年级", "姓名:0", "出生年月:2", "成绩:1", "班级:0").Close()
        Return Program()
    End Function

    ''' <summary>A record typed into the entry grid and saved.</summary>
    Public Sub Enter(ByVal f As Form1, ByVal ParamArray values() As String)
        For i As Integer = 0 To values.Length - 1
            f.Grid2.Cell(i + 2, 2).Text = values(i)
        Next
        f.Butsav.PerformClick()
    End Sub

    ''' <summary>Column c of Grid1's data rows.</summary>
    Public Function Column(ByVal f As Form1, ByVal c As Integer) As String()
        Return Enumerable.Range(1, f.Grid1.Rows - 2).Select(Function(r) f.Grid1.Cell(r, c).Text).ToArray()
    End Function
End Module
