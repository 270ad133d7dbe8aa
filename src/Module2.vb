' Holds shared state and helpers for Form1's grids and the data layer. getable runs a query
' through ClassDB and binds the result to Grid1. It then fills Grid2 with each column's header and
' type name and records the type names in coltype and a row index in lrow. The remaining functions
' trim characters from strings and build a machine identifier from a network adapter's MAC
' address.
Imports System.Data.OleDb
Imports System.Management
Imports System.Security.Cryptography
Imports System.IO.Path
Module Module2
    ''' <summary>
    ''' Tab plus line feed, used by Module1's zc to separate the parts of its message.
    ''' </summary>
    Public hcf As String = vbTab & vbLf
    Public actable As String = ""
    Public acbm As String = ""
    Public rac As Integer = 1
    Public coltype() As String
    Public lrow As Integer
    ''' <summary>
    ''' Trims the string and then removes one trailing f: " a,b, " with "," gives "a,b". f only
    ''' matches when it is a single character.
    ''' </summary>
    Public Function delast(ByVal st As String, ByRef f As String) As String
        Dim str As String = ""
        st = st.Trim
        If Len(st) > 0 AndAlso Mid(st, Len(st), 1) = f Then
            str = Mid(st, 1, Len(st) - 1)
            delast = str
        Else
            delast = st
        End If
    End Function

    ''' <summary>
    ''' Trims the string and then removes one leading f: ",x" with "," gives "x".
    ''' </summary>
    Public Function delfirst(ByVal st As String, ByRef f As String) As String
        Dim str As String = ""
        st = st.Trim
        If Mid(st, 1, 1) = f Then
            str = Mid(st, 2, Len(st) - 1)
            delfirst = str
        Else
            delfirst = st
        End If
    End Function

    ''' <summary>
    ''' Keeps only the characters of s that do not occur anywhere in d: delx("a-b_c", "-_") gives
    ''' "abc".
    ''' </summary>
    Public Function delx(ByVal s As String, ByVal d As String) As String
        Dim temp As String = ""
        For i As Integer = 1 To s.Length
            Dim y As String = Mid(s, i, 1)
            If d.Contains(y) Then
                Continue For
            Else
                temp = temp & y
            End If
        Next
        Return temp
    End Function
    '加载表
    Public Sub getable(ByRef s As String)
        Try
            Dim dt As DataTable
            dt = ClassDB.GetDataSet(s)
            Form1.Grid1.SetDataBinding(dt)
            Form1.Texbt.Text = acbm
            ' Grid2 row i describes Grid1 column i, with the header text in cell 1 and the type
            ' name of DataTable column i-1 in its Tag.
            Form1.Grid2.Rows = Form1.Grid1.Cols
            For i As Integer = 1 To Form1.Grid1.Cols - 1
                Form1.Grid2.Cell(i, 1).Text = Form1.Grid1.Cell(0, i).Text

                Form1.Grid2.Cell(i, 1).Tag = dt.Columns(i - 1).DataType.Name

            Next
            ' Zero-based and parallel to the DataTable columns, so coltype(0) matches Grid2 row 1.
            ReDim coltype(0 To dt.Columns.Count - 1)
            For i As Integer = 0 To dt.Columns.Count - 1
                coltype(i) = dt.Columns(i).DataType.Name

            Next


            ' Set to two less than Grid1's row count.
            lrow = Form1.Grid1.Rows - 2
        Catch ex As Exception
            ' Errors are discarded, so coltype and lrow keep their values from the last successful
            ' load.
            Exit Sub
        Finally
            ' Runs on failure too, so the connection is released and Grid1 column 1 is hidden
            ' either way.
            ClassDB.disp()
            Form1.Grid1.Column(1).Width = 0
        End Try
    End Sub
    ''' <summary>
    ''' Rebinds Grid1 only; Grid2, coltype and lrow are left unchanged.
    ''' </summary>
    Public Sub getable1(ByRef s As String)
        Try
            Dim dt As DataTable

            dt = ClassDB.GetDataSet(s)
            Form1.Grid1.SetDataBinding(dt)
        Catch ex As Exception
            Exit Sub
        Finally
            ClassDB.disp()
            Form1.Grid1.Column(1).Width = 0
        End Try
    End Sub

    Public Function wkdz() As String
        Dim wk As String
        '使用Wmi获得网卡信息
        '读系统硬件信息  
        Dim oMs As New ManagementObjectSearcher("SELECT * FROM Win32_NetworkAdapterConfiguration")
        Dim mstr As String = ""
        Dim ch As String
        Dim i As Integer
        For Each mo As ManagementObject In oMs.Get()
            ' Each IP-enabled adapter overwrites wk, so the last one enumerated wins.
            If CBool(mo("IPEnabled")) Then wk = CStr(mo("MACAddress"))
        Next
        If wk = "" Then
            mstr = "A6D3F8E9G5V4"
        Else
            ' Strips the colons, so "00:1A:2B:3C:4D:5E" becomes "001A2B3C4D5E". The fixed fallback
            ' string has the same 12-character length.
            For i = 1 To Len(wk)
                ch = Mid(wk, i, 1)
                If ch <> ":" Then mstr &= ch
            Next
        End If
        Return mstr
    End Function
End Module
