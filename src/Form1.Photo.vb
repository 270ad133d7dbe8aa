' Builds the folder and file name that a camera photo for each row of Grid1 is saved under, and
' the text that can be drawn onto the photo, from the columns and options picked on the form. Most
' option handlers call getfilepath or getzptext with rac, the current row, so the status bar path
' and the Texsl preview follow each change. getzptext's mode 0 reuses finame, so getfilepath must
' run first for a row. Button3 grabs a frame from cam, crops it where Rec2 sits and may draw the
' text on it. Button4 writes that crop to mypathfile and starts Timer1 to show the saved file.
' savezpset and readzpset keep the path settings and crop size per table in setable.
Imports System.Data.OleDb

Imports DirectShowLib
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports System.IO
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets mypath (the folder, with a trailing backslash), mypathfile (folder, file name and
    ''' extension) and finame (the file name without extension) for grid row r. It does nothing when
    ''' dw is false, r is below 1 or Texml is blank. Combo indexes map to grid columns with an
    ''' offset of 2, so item 0 reads column 2. Example: Texml "D:\pics", Cheml1 on a column holding
    ''' "A1", Comf1 on a column holding "X001" and Comzpgs ".jpg" give mypath "D:\pics\A1\", finame
    ''' "X001" and mypathfile "D:\pics\A1\X001.jpg".
    ''' </summary>
    Private Sub getfilepath(ByVal r)
        If Not dw Then Exit Sub
        If r < 1 Then Exit Sub
        Dim cp1 As Integer
        Dim cp2 As Integer
        Dim cp3 As Integer
        Dim path1 As String
        Dim path2 As String
        Dim path3 As String
        Dim path4 As String

        path1 = Me.Texml.Text.Trim

        path2 = ""
        path3 = ""
        path4 = ""
        If path1 = "" Then
            Exit Sub
        End If
        ' Ensures a single separator before the subfolder or file name; a folder that already ends
        ' in a backslash is kept as it is.
        If path1.Substring(path1.Length - 1, 1) <> "\" Then
            path1 = path1 & "\"
        End If
        mypath = path1
        ' Subfolders come from grid columns only in Rad1 mode. The second level is added only when
        ' the first is in use, so Cheml2 alone adds nothing.
        If Me.Rad1.Checked = True Then
            If Me.Cheml1.Checked = True And Me.Comml1.Enabled = True Then
                cp1 = Me.Comml1.SelectedIndex
                path2 = Me.Grid1.Cell(r, cp1 + 2).Text.Trim & "\"
                mypath = mypath & path2
                If Me.Cheml2.Checked = True And Me.Comml2.Enabled = True Then
                    cp2 = Me.Comml2.SelectedIndex
                    path3 = Me.Grid1.Cell(r, cp2 + 2).Text.Trim & "\"
                    mypath = mypath & path3
                End If
            End If
        End If
        ' Rad1 takes the file name from one or two grid columns plus optional Texqbm text;
        ' otherwise the typed Texfile name is used for every row. finame is captured before the
        ' extension is appended.
        If Me.Rad1.Checked = True Then
            cp3 = Me.Comf1.SelectedIndex
            path4 = Me.Grid1.Cell(r, cp3 + 2).Text.Trim
            If Me.Cheand1.Checked = True And Me.Comf2.Enabled = True Then
                path4 = path4 & Me.Grid1.Cell(r, Me.Comf2.SelectedIndex + 2).Text.Trim
            End If
            If Me.Cheand2.Checked = True And Me.Texqbm.Visible = True Then
                path4 = path4 & Me.Texqbm.Text
            End If
            finame = path4
            If Me.Comzpgs.Text <> "" Then path4 = path4 & Me.Comzpgs.Text.Trim
        Else
            path4 = Me.Texfile.Text.Trim
            If Me.Cheand2.Checked = True And Me.Texqbm.Visible = True Then
                path4 = path4 & Me.Texqbm.Text
            End If
            finame = path4
            If Me.Comzpgs.Text <> "" Then path4 = path4 & Me.Comzpgs.Text.Trim

        End If
        mypathfile = mypath & path4
        Me.StatusStrip1.Items(1).Text = "照片保存路径：" & mypathfile & Space(10)
    End Sub
    ''' <summary>
    ''' Sets zptext, the text printed on the photo, for row r according to the Comsel mode. Mode 0
    ''' copies finame from the last getfilepath call, mode 1 joins one or two grid columns (with the
    ''' same +2 column offset), and mode 2 uses the typed Texsr text; any other index leaves zptext
    ''' unchanged. The result is previewed in Texsl in Butf's font and colour, which are the ones
    ''' Button3 draws with.
    ''' </summary>
    Private Sub getzptext(ByVal r As Integer)
        If Me.Comsel.SelectedIndex = 0 Then zptext = finame
        If Me.Comsel.SelectedIndex = 1 Then
            zptext = Me.Grid1.Cell(r, Me.Comzp1.SelectedIndex + 2).Text.Trim
            If Me.Chezpa.Checked = True Then
                zptext = zptext & Me.Grid1.Cell(r, Me.Comzp2.SelectedIndex + 2).Text.Trim
            End If
        End If
        If Me.Comsel.SelectedIndex = 2 Then zptext = Me.Texsr.Text
        Me.Texsl.Text = zptext
        Me.Texsl.ForeColor = Me.Butf.ForeColor
        Me.Texsl.Font = Me.Butf.Font
    End Sub

    Private Sub Texml_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Texml.TextChanged
        getfilepath(rac)
    End Sub

    Private Sub Comml1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Comml1.SelectedIndexChanged
        getfilepath(rac)
    End Sub

    Private Sub Comml2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Comml2.SelectedIndexChanged
        getfilepath(rac)
    End Sub

    Private Sub Comf1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Comf1.SelectedIndexChanged
        getfilepath(rac)
    End Sub

    Private Sub Comf2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Comf2.SelectedIndexChanged
        getfilepath(rac)
    End Sub

    Private Sub Texqbm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Texqbm.TextChanged
        getfilepath(rac)
    End Sub

    Private Sub Comzpgs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Comzpgs.SelectedIndexChanged
        getfilepath(rac)
    End Sub

    Private Sub Texfile_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Texfile.TextChanged
        getfilepath(rac)
    End Sub

    ''' <summary>
    ''' Releases the capture objects before the form closes. Without wcap, the cam object is
    ''' disposed and the unmanaged frame buffer from GetFrame is freed; otherwise cccap is stopped.
    ''' Errors are swallowed, so closing goes ahead regardless.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not wcap Then
                cam.Dispose()
                If m_ip <> IntPtr.Zero Then
                    Marshal.FreeCoTaskMem(m_ip)
                    m_ip = IntPtr.Zero
                End If

            Else
                cccap.Stop()
            End If
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Accepts a start row from 1 to lrow; Val gives 0 for non-numeric text, so that is rejected
    ''' too. Resetting the text to 1 raises this event again, which then takes the valid path and
    ''' moves rac to row 1.
    ''' </summary>
    Private Sub Texsrow_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Texsrow.TextChanged
        If Not dw Then Exit Sub
        If Val(Me.Texsrow.Text) > lrow Or Val(Me.Texsrow.Text) = 0 Then
            MsgBox("开始行数不能为0 或超过总行数：" & lrow)
            Me.Texsrow.Text = 1
            Exit Sub
        End If
        rac = Val(Me.Texsrow.Text)
        getfilepath(rac)
    End Sub

    Private Sub Radfs2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radfs2.CheckedChanged
        If Me.Radfs2.Checked = True Then
            ' The text is converted implicitly to the row number; unlike Texsrow_TextChanged,
            ' there is no range check here.
            rac = Me.Texsrow.Text
            getfilepath(rac)
        End If
    End Sub

    ''' <summary>
    ''' Radfs1 locks the manual start-row controls and points rac at lrow.
    ''' </summary>
    Private Sub Radfs1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radfs1.CheckedChanged
        Me.Labsh1.Enabled = Not Me.Radfs1.Checked
        Me.Labsh2.Enabled = Not Me.Radfs1.Checked
        Me.Texsrow.Enabled = Not Me.Radfs1.Checked
        If Me.Radfs1.Checked = True Then
            rac = lrow
            getfilepath(rac)
        End If
    End Sub

    Private Sub TositeMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TositeMenu.Click
        System.Diagnostics.Process.Start("http://www.photo-site.example")
    End Sub

    Private Sub ZcMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZcMenu.Click
        ZhuceForm.Show()
    End Sub

    Private Sub HelpMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpMenu.Click
        Dim ccd As String
        ccd = Application.StartupPath

        ' The help file is looked up in the program folder and opened with whatever the shell
        ' associates with .chm files.
        If ccd.Last <> "\" Then ccd = ccd & "\"
        Process.Start(ccd & "bmzxhelp.chm")
    End Sub

    Private Sub ATMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ATMenu.Click
        Aboutform.Show()
    End Sub

    Private Sub Label12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dr As Windows.Forms.DialogResult
        dr = Me.Fd.ShowDialog
        Exit Sub
    End Sub

    ''' <summary>
    ''' Butf keeps the chosen font and colour as its own Font and ForeColor. getzptext and Button3
    ''' read them back from there, so a cancelled dialog keeps the previous style.
    ''' </summary>
    Private Sub Butf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butf.Click
        If Me.Fd.ShowDialog = DialogResult.OK Then
            Me.Butf.Font = Me.Fd.Font
            Me.Butf.ForeColor = Me.Fd.Color
        Else
            Exit Sub
        End If

    End Sub

    Private Sub Chetex_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chetex.CheckedChanged
        Me.GroupBox7.Enabled = Me.Chetex.Checked
        Me.Texsl.Enabled = Me.Chetex.Checked
    End Sub

    Private Sub Comzp2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Comzp2.SelectedIndexChanged
        getzptext(rac)
    End Sub

    Private Sub Chezpa_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chezpa.CheckedChanged
        Me.Comzp2.Enabled = Me.Chezpa.Checked
        getzptext(rac)
    End Sub

    Private Sub Comsel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Comsel.SelectedIndexChanged
        ' Shows only the inputs the chosen text mode uses (the column combos for mode 1, the
        ' free-text box for mode 2, none for mode 0), then refreshes the text.
        Select Case Me.Comsel.SelectedIndex
            Case Is = 0
                Me.Comzp1.Visible = False
                Me.Comzp2.Visible = False
                Me.Chezpa.Visible = False
                Me.Texsr.Visible = False
            Case Is = 1
                Me.Comzp1.Visible = True
                Me.Comzp2.Visible = True
                Me.Chezpa.Visible = True
                Me.Texsr.Visible = False
            Case Is = 2
                Me.Comzp1.Visible = False
                Me.Comzp2.Visible = False
                Me.Chezpa.Visible = False
                Me.Texsr.Visible = True
        End Select
        getzptext(rac)
    End Sub

    Private Sub Comzp1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Comzp1.SelectedIndexChanged
        getzptext(rac)
    End Sub

    Private Sub Texsr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Texsr.TextChanged
        getzptext(rac)
    End Sub

    ''' <summary>
    ''' Saves the settings for table actable into setable, updating its row if one exists and
    ''' inserting one otherwise. b = 0 stores the path and name options; b = 1 stores only the crop
    ''' size, sw and sh. Single quotes in text are doubled, so a value such as a'b stays inside the
    ''' SQL literal.
    ''' </summary>
    Private Sub savezpset(ByVal b As Integer)
        Dim cmds As String
        Dim tables As String
        Dim tabvalue As String
        Dim retar As Integer
        Dim zpsetsql As String
        Dim selecttable As String
        Dim zpsetf As String
        ' Counts matching rows to choose between UPDATE and INSERT. The first value of
        ' zpsetsql is always replaced below.
        selecttable = "select [tam] from  setable where tam='" & Replace(actable, "'", "''") & "'"
        zpsetf = "tam,mr,mra,mrb,mrac,mrbc,zpma,zpmb,zpmc,zpmqc,zpmq,zpgs"
        Dim dar As OleDbDataReader
        Dim daret As Integer
        zpsetsql = "UPDATE [tam] SET 当前=0 where tam='" & Replace(actable, "'", "''") & "'"
        dar = ClassDB.GetReader(selecttable)
        daret = 0
        While dar.Read
            daret = daret + 1
        End While

        If daret > 0 Then
            ' Booleans are concatenated as True or False and combo indexes as numbers, so -1 is
            ' written when nothing is selected.
            tables = "[mr]='" & Replace(Me.Texml.Text.Trim, "'", "''") & "',[mra]=" & Me.Comml1.SelectedIndex & ",[mrb]=" & Me.Comml2.SelectedIndex & ",[mrac]=" & Me.Cheml1.Checked & ",[mrbc]=" & Me.Cheml2.Checked
            tables = tables & ",[zpma]=" & Me.Comf1.SelectedIndex & ",[zpmb]=" & Me.Comf2.SelectedIndex & ",[zpmc]=" & Me.Cheand1.Checked & ",[zpmqc]=" & Me.Cheand2.Checked & ",[zpmq]='" & Replace(Me.Texqbm.Text.Trim, "'", "''") & "',[zpgs]=" & Me.Comzpgs.SelectedIndex
            ' With b = 1 the SET list is replaced, so a size save leaves the path columns of an
            ' existing row untouched.
            If b = 1 Then tables = "[sw]=" & Val(Me.Texcjw.Text) & ",[sh]=" & Val(Me.Texcjh.Text)
            tabvalue = "UPDATE [setable] SET " & tables & " where tam='" & Replace(actable, "'", "''") & "'"
            zpsetsql = tabvalue

        Else
            ' Values are listed in the same order as the column list in zpsetf, with tam first.
            tables = "'" & Replace(Me.Texml.Text.Trim, "'", "''") & "'," & Me.Comml1.SelectedIndex & "," & Me.Comml2.SelectedIndex & "," & Me.Cheml1.Checked & "," & Me.Cheml2.Checked & ","
            tabvalue = tables & Me.Comf1.SelectedIndex & "," & Me.Comf2.SelectedIndex & "," & Me.Cheand1.Checked & "," & Me.Cheand2.Checked & ",'" & Replace(Me.Texqbm.Text.Trim, "'", "''") & "'," & Me.Comzpgs.SelectedIndex
            tabvalue = "'" & Replace(actable, "'", "''") & "'," & tabvalue
            If b = 1 Then
                ' A first save of the size creates a row holding only tam, sw and sh.
                zpsetf = "tam,sw,sh"
                tabvalue = "'" & Replace(actable, "'", "''") & "'," & Val(Me.Texcjw.Text) & "," & Val(Me.Texcjh.Text)
            End If
            tabvalue = "INSERT INTO setable (" & zpsetf & ") VALUES (" & tabvalue & ")"
            zpsetsql = tabvalue
        End If
        ' The affected-row count from ExecuteNonQuery is the success test; zero rows reports a
        ' failed save.
        retar = ClassDB.ExecuteNonQuery(zpsetsql)
        If retar > 0 Then
        Else
            MsgBox("保存失败！")
        End If
        ClassDB.disp()
    End Sub
    ''' <summary>
    ''' Loads the saved settings for table actable back into the controls. b = 0 restores all
    ''' options and also the crop size when sw is above 10; b = 1 restores only the size. Items are
    ''' read by their position in the select list, so the list and the Item indexes must change
    ''' together.
    ''' </summary>
    Private Sub readzpset(ByVal b As Integer)
        Dim cmds As String
        If b = 0 Then
            cmds = "select [tam],[mr],[mra],[mrb],[mrac],[mrbc],[zpma],[zpmb],[zpmc],[zpmqc],[zpmq],[zpgs],[sw],[sh] from setable where tam='" & Replace(actable, "'", "''") & "'"
            Dim dr As System.Data.DataTable
            dr = ClassDB.GetDataSet(cmds)
            If dr.Rows.Count > 0 Then
                Me.Texml.Text = dr.Rows(0).Item(1)
                Me.Comml1.SelectedIndex = dr.Rows(0).Item(2)
                Me.Comml2.SelectedIndex = dr.Rows(0).Item(3)
                Me.Cheml1.Checked = dr.Rows(0).Item(4)
                Me.Cheml2.Checked = dr.Rows(0).Item(5)
                Me.Comf1.SelectedIndex = dr.Rows(0).Item(6)
                Me.Comf2.SelectedIndex = dr.Rows(0).Item(7)
                Me.Cheand1.Checked = dr.Rows(0).Item(8)
                Me.Cheand2.Checked = dr.Rows(0).Item(9)
                Me.Texqbm.Text = dr.Rows(0).Item(10)
                Me.Comzpgs.SelectedIndex = dr.Rows(0).Item(11)
                ' Only a width above 10, the same floor that Butsize and Button3 enforce, is
                ' copied into the size boxes.
                If dr.Rows(0).Item(12) > 10 Then
                    Me.Texcjw.Text = dr.Rows(0).Item(12)
                    Me.Texcjh.Text = dr.Rows(0).Item(13)
                End If
            End If
            ClassDB.disp()
        End If

        If b = 1 Then
            cmds = "select [tam],[sw],[sh] from setable where tam='" & Replace(actable, "'", "''") & "'"
            Dim dr As System.Data.DataTable
            dr = ClassDB.GetDataSet(cmds)
            If dr.Rows.Count > 0 Then
                Me.Texcjw.Text = dr.Rows(0).Item(1)
                Me.Texcjh.Text = dr.Rows(0).Item(2)
            End If
        End If
        ClassDB.disp()
    End Sub

    Private Sub Butpzsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butpzsv.Click


        savezpset(0)

    End Sub

    ''' <summary>
    ''' Both sides must exceed 10 pixels before the size is stored.
    ''' </summary>
    Private Sub Butsize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butsize.Click
        If Val(Me.Texcjh.Text) > 10 And Val(Me.Texcjw.Text) > 10 Then
            savezpset(1)
        Else
            MsgBox("尺寸太少！请重新设置")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the capture object with the new NumD1 value as its last argument, after disposing
    ''' the old object and freeing the last frame buffer. Any exception is ignored.
    ''' </summary>
    Private Sub NumD1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumD1.ValueChanged
        Try
            cam.Dispose()

            If m_ip <> IntPtr.Zero Then
                Marshal.FreeCoTaskMem(m_ip)
                m_ip = IntPtr.Zero
            End If

            cam = New Capture(VIDEODEVICE, VIDEOWIDTH, VIDEOHEIGHT, VIDEOBITSPERPIXEL, picView, Me.NumD1.Value)
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' After the user confirms, marks column 2 blue and bold for each grid row whose photo file
    ''' exists. Each row's path is rebuilt with getfilepath, so the check follows the current path
    ''' settings; in Texfile mode, the same name is tested for every row.
    ''' </summary>
    Private Sub Butjczp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butjczp.Click
        Dim s As String
        Dim xr As Integer


        s = "照片检测：" & hcf & hcf & "1、将从报名表中第一记录开始到最后一条记录检测。"
        s = s & hcf & hcf & "2、检测到照片的行，将第一列单元格内容显示为蓝色。"
        s = s & hcf & hcf & "3、只有从数据表自动获取保存路径保存的照片方可检测，手工输入方式保存的不能检测。"
        s = s & hcf & hcf & "4、本检测将按照当前的照片保存路径设置（从数据表自动获取）检测。检测路径见下方状态栏。"
        s = s & hcf & hcf & "5、当前行的照片检查路径：" & mypathfile & " "
        If MsgBox(s, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            With Me.Grid1
                ' Loops over rows 1 to Rows - 2. Each getfilepath call overwrites mypath,
                ' mypathfile, finame and the status bar, so after the loop they hold the last row
                ' checked rather than row rac.
                For xr = 1 To .Rows - 2
                    Call getfilepath(xr)
                    If File.Exists(mypathfile) Then
                        .Cell(xr, 2).ForeColor = Color.Blue
                        .Cell(xr, 2).FontBold = True
                    End If
                Next
            End With
            TabControl1.SelectedIndex = 0
        End If


    End Sub

    ''' <summary>
    ''' Polls for the photo saved by Button4. Until oldfphat exists, Picold shows nopho.jpg from the
    ''' program folder; once it exists, the photo is loaded and the timer stops.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim sxs As String
        Dim shown As Image = Me.Picold.Image
        If File.Exists(Me.oldfphat) Then
            If Me.oldfphat <> "" Then
                ' Read into memory, which the image keeps as its source, rather than Image.FromFile,
                ' which keeps the file locked.
                Me.Picold.Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(Me.oldfphat)))
            End If
            ' Stopping here means a saved photo is loaded only once.
            Me.Timer1.Enabled = False
        Else
            sxs = Application.StartupPath
            If sxs.Last <> "\" Then sxs = sxs & "\"
            Me.Picold.Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(sxs.Trim & "nopho.jpg")))

        End If
        ' The replaced image is disposed to free its memory; when no new image was assigned, the
        ' old one is still shown and is kept.
        If shown IsNot Nothing AndAlso shown IsNot Me.Picold.Image Then shown.Dispose()
    End Sub

    ''' <summary>
    ''' Entering a row enables saving and passes the row number to zdvalues.
    ''' </summary>
    Private Sub Grid2_EnterRow(ByVal Sender As Object, ByVal e As FlexCell.Grid.EnterRowEventArgs) Handles Grid2.EnterRow
        Me.Butsav.Enabled = True
        zdvalues(e.Row)
    End Sub

    Private Sub Butsav_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butsav.Enter
        Me.Butsav.ForeColor = Color.Blue
    End Sub

    Private Sub Butsav_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butsav.Leave
        Me.Butsav.ForeColor = Color.Black

    End Sub

    ''' <summary>
    ''' On the last row, in column 2, Enter or Down moves focus to Butsav so the row can be saved
    ''' from the keyboard.
    ''' </summary>
    Private Sub Grid2_KeyUp(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid2.KeyUp

        Dim ctr As Integer
        Dim ctc As Integer
        ctr = Me.Grid2.ActiveCell.Row
        ctc = Me.Grid2.ActiveCell.Col
        If ctr = Me.Grid2.Rows - 1 And ctc = 2 Then
            If e.KeyData = Windows.Forms.Keys.Enter Or e.KeyData = Keys.Down Then
                Me.Butsav.Focus()

            End If


        End If
    End Sub
    ''' <summary>
    ''' Copies bmzxdb.MDB from the program folder to mybmdb.MDB in a folder the user picks, then
    ''' opens the copy through the Jet 4.0 OLE DB provider and drops setable and bmtb from it. Any
    ''' error ends in the empty Catch. This includes no folder being picked, which leaves the target
    ''' path empty, and mybmdb.MDB already existing, since File.Copy here does not overwrite.
    ''' </summary>
    Private Sub dbcopy()
        Dim daowenjian As String
        Dim ccf As String
        Dim ccpath As String
        Dim ccsql As String
        Dim myConnstis As OleDbConnection
        Dim myCommandtis As OleDbCommand
        Dim myconnstrs As String
        Dim aff As Integer
        daowenjian = ""
        ccpath = ""
        ccsql = ""
        ccf = Application.StartupPath
        If ccf.Last <> "\" Then ccf = ccf & "\"
        daowenjian = ccf & "bmzxdb.MDB"
        Me.dailog.ShowDialog()
        If Me.dailog.SelectedPath <> "" Then
            ccpath = Me.dailog.SelectedPath
            If ccpath.Last <> "\" Then ccpath = ccpath & "\"
            ccpath = ccpath & "mybmdb.MDB"
        End If
        Try
            System.IO.File.Copy(daowenjian, ccpath)
            myconnstrs = ""
            myconnstrs = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ccpath
            myConnstis = New OleDbConnection(myconnstrs)
            myConnstis.Open()
            ccsql = "Drop table setable"
            myCommandtis = New OleDbCommand(ccsql, myConnstis)
            aff = myCommandtis.ExecuteNonQuery()
            ccsql = "Drop table bmtb"
            myCommandtis = New OleDbCommand(ccsql, myConnstis)
            aff = myCommandtis.ExecuteNonQuery()
            myConnstis.Close()
            myCommandtis.Dispose()

        Catch ex As Exception
        Finally
            ' Closes and disposes whatever was left open when an exception skipped the normal
            ' close.
            If myConnstis IsNot Nothing AndAlso myConnstis.State = ConnectionState.Open Then myConnstis.Close()
            If myCommandtis IsNot Nothing Then myCommandtis.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' 拍照: a frame from the camera, cut to the set size where Rec2 stands, with the photo text
    ''' drawn on it when Chetex is set, shown in Piccut.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The crop width and height come from the size boxes and must both exceed 10, as in
        ' Butsize.
        Dim w As Integer = Val(Me.Texcjw.Text)
        Dim h As Integer = Val(Me.Texcjh.Text)
        If w <= 10 Or h <= 10 Then
            MsgBox("尺寸太少！请重新设置")
            Exit Sub
        End If
        ' The previous GetFrame buffer is freed before a new one is taken. The latest buffer stays
        ' in m_ip until the next photo, a NumD1 change or the form closing.
        If m_ip <> IntPtr.Zero Then
            Marshal.FreeCoTaskMem(m_ip)
            m_ip = IntPtr.Zero
        End If
        m_ip = cam.GetFrame()
        ' The frame's rows need no padding at this width, so it is copied in one piece.
        Dim frame As New Bitmap(VIDEOWIDTH, VIDEOHEIGHT, PixelFormat.Format24bppRgb)
        Dim bits As BitmapData = frame.LockBits(New Rectangle(0, 0, VIDEOWIDTH, VIDEOHEIGHT), ImageLockMode.WriteOnly, PixelFormat.Format24bppRgb)
        ' The byte count is width times height times bytes per pixel, for example 921,600 bytes at
        ' 640 by 480 and 24 bits. The data is copied first into managed memory and then into the
        ' locked bitmap.
        Dim buf(VIDEOWIDTH * VIDEOHEIGHT * VIDEOBITSPERPIXEL / 8 - 1) As Byte
        Marshal.Copy(m_ip, buf, 0, buf.Length)
        Marshal.Copy(buf, 0, bits.Scan0, buf.Length)
        frame.UnlockBits(bits)
        ' Rec2 shows on picView the part of the frame that is cut.
        Me.Rec2.Size = New Size(w / wl, h / hl)
        ' Rec2's offset from picView's left edge, taken from its position inside ShapeContainer1,
        ' is scaled back to frame pixels with wl, and the top offset with hl. Example: a container
        ' left of 10, Rec2 at 30 and a picView left of 12 give an offset of 28 before scaling.
        Dim x As Integer = (Me.ShapeContainer1.Left + Me.Rec2.Location.X - Me.picView.Left) * wl
        Dim y As Integer = (Me.ShapeContainer1.Top + Me.Rec2.Location.Y - Me.picView.Top) * hl
        Dim cut As New Bitmap(w, h)
        Using g As Graphics = Graphics.FromImage(cut)
            ' The source and target rectangles have the same size, so the crop is copied pixel for
            ' pixel without scaling.
            g.DrawImage(frame, New Rectangle(0, 0, w, h), New Rectangle(x, y, w, h), GraphicsUnit.Pixel)
            If Me.Chetex.Checked Then
                ' zptext is refreshed for row rac so the drawn text matches the current row;
                ' Texleft and Textop give its position in crop pixels.
                getzptext(rac)
                Using b As New SolidBrush(Me.Butf.ForeColor)
                    g.DrawString(zptext, Me.Butf.Font, b, Val(Me.Texleft.Text), Val(Me.Textop.Text))
                End Using
            End If
        End Using
        ' Only the full frame is released; the crop lives on as Piccut's image until it is
        ' replaced.
        frame.Dispose()
        Me.Piccut.Image = cut
    End Sub

    ''' <summary>
    ''' 保存照片: the photo in Piccut as mypathfile, its folders made, in the Comzpgs format.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Both a photo and a save path are required before anything is written.
        If Me.Piccut.Image Is Nothing Or mypathfile = "" Then
            MsgBox("请先拍照，并设置照片保存路径！")
            Exit Sub
        End If
        ' Creates every missing folder in mypath; folders that already exist cause no error.
        Directory.CreateDirectory(mypath)
        ' FileMode.Create replaces a file of the same name, so retaking a photo for a row
        ' overwrites the earlier one.
        Using fs As New FileStream(mypathfile, FileMode.Create)
            ' Only the text ".bmp" selects BMP; every other extension, including none, gets JPEG
            ' data.
            Me.Piccut.Image.Save(fs, If(Me.Comzpgs.Text.Trim = ".bmp", ImageFormat.Bmp, ImageFormat.Jpeg))
        End Using
        ' Timer1 then shows the saved file in Picold once it can be found.
        Me.oldfphat = mypathfile
        Me.Timer1.Enabled = True
        If Me.Chetolr.Checked Then TabControl1.SelectedIndex = 0
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        zpstep(-1)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        zpstep(1)
    End Sub

    ''' <summary>
    ''' Steps d rows from rac, the table reloaded first when Cheref is set, and readies that row's
    ''' path and photo text.
    ''' </summary>
    Private Sub zpstep(ByVal d As Integer)
        ' With Cheref set, the grid is reloaded from actable before moving, so the step works on
        ' freshly loaded rows.
        If Me.Cheref.Checked Then getable("select * from " & actable)
        ' Rows run from 1 to lrow. From row 1, a step of -1 would give 0 and is refused; from row
        ' 5, the same step moves to row 4.
        If rac + d < 1 Or rac + d > lrow Then
            MsgBox("没有这一行了！共 " & lrow & " 行")
            Exit Sub
        End If
        rac = rac + d
        ' Writing Texsrow also raises Texsrow_TextChanged, which checks the row and recomputes the
        ' path as well.
        Me.Texsrow.Text = rac
        getfilepath(rac)
        getzptext(rac)
        ' Clears the previous crop so Button4 cannot save the last row's photo under the new row's
        ' name.
        Me.Piccut.Image = Nothing
    End Sub

    Private Sub mdbMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mdbMenuItem.Click

        MsgBox("注册后方可导出为Excel。", MsgBoxStyle.Exclamation)
    End Sub

End Class
