''' <summary>Page 2 (照相): the camera, paths, photos and stepping, through Form1.</summary>
Public Class PhotoTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh folder name for each test object, so every test writes its picture and photos apart
    ''' from the others; Dispose removes it with all its contents.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "photos" & Guid.NewGuid().ToString("N"))

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The forms are closed before the folder is deleted, so no open window is still showing a
        ' picture taken from it when Directory.Delete runs.
        CloseAll()
        ' Clearing the variable keeps a later test from being handed this test's picture.
        Environment.SetEnvironmentVariable("CAMERA_PICTURE", Nothing)
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' A table of three rows, the camera fed a picture red on its left half and blue on its
    ''' right, and the photo page set: folder by 班级, file by 学号, .jpg, 120 x 160, text 姓名.
    ''' </summary>
    Private Function PhotoDesk() As Form1
        NewDatabase()
        Directory.CreateDirectory(folder)
        ' The source is 640 by 480: columns 0 to 319 are red and 320 to 639 blue, so a pixel near
        ' the left edge reads red and one near the right edge reads blue.
        Using b As New Bitmap(640, 480), g As Graphics = Graphics.FromImage(b)
            g.Clear(Color.Blue)
            g.FillRectangle(Brushes.Red, 0, 0, 320, 480)
            b.Save(Path.Combine(folder, "face.png"))
        End Using
        Environment.SetEnvironmentVariable("CAMERA_PICTURE", Path.Combine(folder, "face.png"))
        ' The fields are 学号, 班级, 姓名 in that order, which matches Comml1 index 1 for the 班级 folder,
        ' Comf1 index 0 for the 学号 file name and Comzp1 index 2 for the 姓名 text below.
        MakeTable("照相", "学号:0", "班级:0", "姓名:0").Close()
        Dim f As Form1 = Program()
        Enter(f, "1001", "2A", "张三")
        Enter(f, "1002", "2B", "李四")
        Enter(f, "1003", "2B", "王五")
        f.TabControl1.SelectedIndex = 1
        f.Texml.Text = folder
        f.Cheml1.Checked = True
        f.Comml1.SelectedIndex = 1
        f.Comf1.SelectedIndex = 0
        f.Comzpgs.SelectedIndex = 0
        f.Texcjw.Text = "120"
        f.Texcjh.Text = "160"
        f.Chetex.Checked = True
        f.Comsel.SelectedIndex = 1
        f.Comzp1.SelectedIndex = 2
        f.Radfs2.Checked = True
        Return f
    End Function

    ''' <summary>
    ''' Polls up to 100 times with 20 ms sleeps, pumping messages between tries, and gives up after
    ''' about two seconds without failing; the assertion that follows is what reports a timeout.
    ''' </summary>
    Private Sub WaitFor(ByVal done As Func(Of Boolean))
        For i As Integer = 1 To 100
            If done() Then Exit Sub
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
    End Sub

    <Fact>
    Public Sub TakesCutsAndSavesPhotosRowByRow()
        Dim f As Form1 = PhotoDesk()
        ' The first row gives folder\班级\学号.jpg, here 2A\1001.jpg, and the label text ends in ten
        ' spaces.
        Assert.Equal("照片保存路径：" & folder & "\2A\1001.jpg" & Space(10), f.labpath.Text)
        f.Button3.PerformClick()
        Dim cut As Bitmap = f.Piccut.Image
        ' The cut has the set size of 120 by 160, and x = 5 reading red while x = 115 reads blue
        ' shows the cut keeps the source's left half on its left.
        Assert.Equal(New Size(120, 160), cut.Size)
        Assert.Equal(Color.Red.ToArgb(), cut.GetPixel(5, 150).ToArgb())
        Assert.Equal(Color.Blue.ToArgb(), cut.GetPixel(115, 150).ToArgb())
        Assert.Equal("张三", f.Texsl.Text)
        ' Button4 saves the cut for the current row and Button6 steps to the next row, whose 姓名
        ' then shows in Texsl.
        f.Button4.PerformClick()
        f.Button6.PerformClick()
        Assert.Equal("李四", f.Texsl.Text)
        f.Button3.PerformClick()
        f.Button4.PerformClick()
        ' Each photo lands in its own 班级 folder, 2A for 1001 and 2B for 1002, at the cut size.
        For Each photo As String In {"2A/1001.jpg", "2B/1002.jpg"}
            Using b As New Bitmap(Path.Combine(folder, photo))
                Assert.Equal(New Size(120, 160), b.Size)
            End Using
        Next
        ' Picold is filled some time after the clicks, so the test waits for it before reading its
        ' size.
        WaitFor(Function() f.Picold.Image IsNot Nothing)
        Assert.Equal(New Size(120, 160), f.Picold.Image.Size)
        f.Butjczp.PerformClick()
        ' After Butjczp, rows 1 and 2, which now have photos, show column 2 in blue, row 3 without
        ' a photo keeps Color.Empty, and the window is back on the first page.
        Assert.Equal({Color.Blue, Color.Blue, Color.Empty}, {1, 2, 3}.Select(Function(r) f.Grid1.Cell(r, 2).ForeColor))
        Assert.Equal(0, f.TabControl1.SelectedIndex)
    End Sub

    <Fact>
    Public Sub StepsWithinTheRows()
        Dim f As Form1 = PhotoDesk()
        f.Button5.PerformClick()
        ' Button5 sets rac to 1; three presses of Button6 from there reach only 3, the last of the
        ' three rows, and the path follows row 3 to 2B\1003.jpg.
        Assert.Equal(1, rac)
        f.Button6.PerformClick()
        f.Button6.PerformClick()
        f.Button6.PerformClick()
        Assert.Equal(3, rac)
        Assert.Equal("3", f.Texsrow.Text)
        Assert.Equal("照片保存路径：" & folder & "\2B\1003.jpg" & Space(10), f.labpath.Text)
        Assert.Equal(2, Said.Count)
        ' Switching to Radfs1 leaves rac where it was.
        f.Radfs1.Checked = True
        Assert.Equal(3, rac)
    End Sub

    <Fact>
    Public Sub RefusesASmallCutSizeAndASaveWithoutAPhoto()
        Dim f As Form1 = PhotoDesk()
        ' Saving before any photo is taken gets the first message; a width of 8 is then refused
        ' both when cutting and when storing the size.
        f.Button4.PerformClick()
        f.Texcjw.Text = "8"
        f.Button3.PerformClick()
        f.Butsize.PerformClick()
        Assert.Equal({"请先拍照，并设置照片保存路径！", "尺寸太少！请重新设置", "尺寸太少！请重新设置"}, Said)
        ' No 2A folder exists afterwards, so none of the refused steps wrote a photo.
        Assert.False(Directory.Exists(Path.Combine(folder, "2A")))
    End Sub

    <Fact>
    Public Sub KeepsThePhotoSettingsOfTheTable()
        Dim f As Form1 = PhotoDesk()
        ' Butsize stores the cut size and Butpzsv the path settings; pressing Butsize again after
        ' the width becomes 200 overwrites the stored width, and a fresh Program reloads every one
        ' of these for the table.
        f.Butsize.PerformClick()
        f.Butpzsv.PerformClick()
        f.Texcjw.Text = "200"
        f.Butsize.PerformClick()
        CloseAll()
        f = Program()
        Assert.Equal(folder, f.Texml.Text)
        Assert.Equal(1, f.Comml1.SelectedIndex)
        Assert.True(f.Cheml1.Checked)
        Assert.Equal("200", f.Texcjw.Text)
        Assert.Equal("160", f.Texcjh.Text)
    End Sub

    <Fact>
    Public Sub GivesTheSameFileNameByHand()
        Dim f As Form1 = PhotoDesk()
        ' With a hand-given name the file is Texfile plus the Texqbm suffix, photo_a.jpg, placed
        ' directly in the folder with no 班级 folder between.
        f.Rad2.Checked = True
        f.Texfile.Text = "photo"
        f.Cheand2.Checked = True
        f.Texqbm.Text = "_a"
        Assert.Equal("照片保存路径：" & folder & "\photo_a.jpg" & Space(10), f.labpath.Text)
        ' Comsel index 0 makes Texsl show that file name rather than a field value.
        f.Comsel.SelectedIndex = 0
        Assert.Equal("photo_a", f.Texsl.Text)
    End Sub

    <Fact>
    Public Sub RestartsAndReleasesTheCamera()
        Dim f As Form1 = PhotoDesk()
        Dim first As Image = f.picView.BackgroundImage
        ' Pixel (10, 10) of the first frame lies in the red half of the fed picture.
        Assert.Equal(Color.Red.ToArgb(), CType(first, Bitmap).GetPixel(10, 10).ToArgb())
        ' Changing NumD1 gives picView a new image object instead of keeping the old one, and
        ' closing the form leaves it Nothing.
        f.NumD1.Value = 1
        Assert.NotNull(f.picView.BackgroundImage)
        Assert.NotSame(first, f.picView.BackgroundImage)
        f.Close()
        Assert.Null(f.picView.BackgroundImage)
    End Sub
End Class
