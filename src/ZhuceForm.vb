Imports System.Management
Imports System.Runtime.InteropServices
''' <summary>
''' Registration form. On load it reads the first physical disk's serial number and encodes it into
''' a "BM…" machine code shown in Texjq. It also holds three character-shifting encoders, a keyed
''' XOR codec that turns bytes into two-letter pairs, and two nested helper classes for the disk
''' query and Triple DES.
''' </summary>
Public Class ZhuceForm
    ''' <summary>
    ''' Constructing the searcher does not run the query; the query runs only when Get is called on
    ''' it.
    ''' </summary>
    Private Wmi As New Management.ManagementObjectSearcher("SELECT * FROM Win32_NetworkAdapterConfiguration")
    ''' <summary>
    ''' XOR key shared by PassEncode and PassUnCode. It stays empty until TheKey fills it, so both
    ''' methods call TheKey before indexing it.
    ''' </summary>
    Private key() As Byte
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://www.photo-register.example")
    End Sub

    ''' <summary>
    ''' Builds the machine code in three steps: read disk 0's serial, fall back to a fixed string if
    ''' the read fails, then encode with toapin2 and prefix "BM".
    ''' </summary>
    Private Sub ZhuceForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim str As String = ""
        Dim qu As String

        Try
            ' GetSerialNumber throws NotSupportedException on non-NT or pre-version-5 systems, and
            ' only that exception is caught here. Read itself returns "" rather than throwing when
            ' the device cannot be opened or queried.
            qu = ZhuceForm.PhysicalDrive.GetSerialNumber(0)
        Catch ex As NotSupportedException
        End Try
        ' A failed or unsupported read leaves qu empty, so the fixed fallback keeps the code
        ' non-empty and toapin2 always gets input.
        If qu = "" Then qu = "AGT2KUY6JGVB8R"

        ' Each character is shifted by class and position. Traced for "A1": 'A' (65) at position 1
        ' becomes 65+3+1=69 'E', and '1' (49) becomes 49+19=68 'D'. The result is "ED", so Texjq
        ' shows "BMED".
        str = toapin2(qu)

        Texjq.Text = "BM" & str
        ' The label shows the full length including the "BM" prefix, so a 14-character serial
        ' yields 16.
        Labcop.Text = "可复制(" & Len(Texjq.Text) & ")"
    End Sub
    ''' <summary>
    ''' Opens the Internet Explorer "Main" key under HKCU for writing, reads its "Window Title"
    ''' value, then deletes it. OpenSubKey returns Nothing if the key is absent, and DeleteValue
    ''' throws if the value does not exist.
    ''' </summary>
    Private Sub regedit()
        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Microsoft.Win32.Registry.CurrentUser
        regKey = regKey.OpenSubKey("Software\Microsoft\Internet Explorer\Main", True)
        Dim IE As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
        IE = IE.OpenSubKey("Software\Microsoft\Internet Explorer\Main", True)
        ' IET is read before the delete, so it holds the title as it was.
        Dim IET As String = IE.GetValue("Window Title")

        Dim fax As Microsoft.Win32.RegistryKey
        fax = Microsoft.Win32.Registry.CurrentUser
        fax = fax.OpenSubKey("Software\Microsoft\Internet Explorer\Main", True)
        fax.DeleteValue("Window Title")
    End Sub
    ''' <summary>
    ''' Position-dependent character shift. Digits move up one, and past '9' they wrap: '9' (57)
    ''' becomes 58-57+48=49 '1'.
    ''' </summary>
    Private Function toapin(ByVal s As String) As String
        Dim aa As Integer
        Dim f0 As Integer = 48
        Dim f9 As Integer = 57
        Dim ff As Integer = 65
        Dim ff1 As Integer = 90
        Dim ff2 As Integer = 97
        Dim ff3 As Integer = 122
        Dim ss As Integer
        Dim G As Integer
        Dim P As String
        Dim H As Integer
        ss = Len(s)
        For G = 1 To ss
            aa = Asc(Mid(s, G, 1))
            If aa >= f0 And aa <= f9 Then           '数字
                H = aa + 1
                If H > f9 Then H = H - f9 + f0
            ElseIf aa >= ff And aa <= ff1 Then    '大写字母
                ' Uppercase letters move down by their 1-based position. Below 'A' the value is
                ' reflected into lowercase: 'B' at position 5 gives 61, then 65-61+97=101 'e'.
                H = aa - G
                If H < ff Then H = ff - H + ff2
            ElseIf aa >= ff2 And aa <= ff3 Then  '小写
                H = aa + 3
                ' Lowercase letters move up three with wrap. 'z' (122) gives 125, then
                ' 125-122+97=100 'd'.
                If H > ff3 Then H = H - ff3 + ff2
            ElseIf aa < f0 Then
                ' Characters below '0' move up by their position, so a space at position 2 becomes
                ' 34 '"'.
                H = aa + G
            ElseIf s > ff3 Then
                H = aa - G
            End If
            P = P & Chr(H)
        Next G
        Return P
    End Function
    ''' <summary>
    ''' Encoder used for the machine code. Digits map to 'C'..'L' (48+19=67 to 57+19=76),
    ''' independent of position. Letters shift by a position-dependent amount with no wraparound, so
    ''' late positions can go past 'z'.
    ''' </summary>
    Private Function toapin2(ByVal s As String) As String
        Dim aa As Integer
        Dim f0 As Integer = 48
        Dim f9 As Integer = 57
        Dim ff As Integer = 65
        Dim ff1 As Integer = 90
        Dim ff2 As Integer = 97
        Dim ff3 As Integer = 122
        Dim ss As Integer
        Dim G As Integer
        Dim P As String
        Dim H As Integer
        ss = Len(s)
        For G = 1 To ss
            aa = Asc(Mid(s, G, 1))
            If aa >= f0 And aa <= f9 Then           '数字
                H = aa + 19
            ElseIf aa >= ff And aa <= ff1 Then    '大写字母
                ' Uppercase letters shift by 3 plus position. Results that land in the gap between
                ' 'Z' and 'a' are pushed up 11: 'Z' at position 1 gives 94, then 105 'i'.
                H = aa + 3 + G
                If H < 97 And H > 90 Then H = H + 11
            ElseIf aa >= ff2 And aa <= ff3 Then  '小写
                ' Lowercase letters shift by position plus 6. Since they start at 97 or above, the
                ' result is always at least 104.
                H = aa + G + 6
                If H < 97 And H > 90 Then H = H - 9
            ElseIf aa < f0 Then
                H = aa + G
            ElseIf s > ff3 Then
                H = aa - G
            End If
            P = P & Chr(H)
        Next G
        Return P
    End Function
    ''' <summary>
    ''' Same scheme as toapin2, except digits also depend on position ('0' at position 1 gives
    ''' 48+20+1=69 'E') and the gap adjustments are 10 instead of 11 and 9.
    ''' </summary>
    Private Function toapin1(ByVal s As String) As String
        Dim aa As Integer
        Dim f0 As Integer = 48
        Dim f9 As Integer = 57
        Dim ff As Integer = 65
        Dim ff1 As Integer = 90
        Dim ff2 As Integer = 97
        Dim ff3 As Integer = 122
        Dim ss As Integer
        Dim G As Integer
        Dim P As String
        Dim H As Integer
        ss = Len(s)
        For G = 1 To ss
            aa = Asc(Mid(s, G, 1))
            If aa >= f0 And aa <= f9 Then           '数字
                H = aa + 20 + G
            ElseIf aa >= ff And aa <= ff1 Then    '大写字母
                H = aa + 3 + G
                ' An uppercase result between 'Z' and 'a' moves up 10. 'Z' at position 2 gives 95,
                ' then 105 'i'.
                If H < 97 And H > 90 Then H = H + 10
            ElseIf aa >= ff2 And aa <= ff3 Then  '小写
                H = aa + G + 6
                If H < 97 And H > 90 Then H = H - 10
            ElseIf aa < f0 Then
                H = aa + G
            ElseIf s > ff3 Then
                H = aa - G
            End If
            P = P & Chr(H)
        Next G
        Return P
    End Function
    ''' <summary>
    ''' Resizes key to ten bytes (indices 0–9) and assigns each one. Callers then index it with i
    ''' Mod 10.
    ''' </summary>
    Public Sub TheKey()
        ReDim key(9)
        ' 在此填入实际密钥
        key(0) = &H0
        key(1) = &H0
        key(2) = &H0
        key(3) = &H0
        key(4) = &H0
        key(5) = &H0
        key(6) = &H0
        key(7) = &H0
        key(8) = &H0
        key(9) = &H0
    End Sub
    ''' <summary>
    ''' Decodes s from Base64, XORs the leading bytes with the repeating key, then writes every byte
    ''' as two characters from a 62-symbol alphabet. Any error, such as invalid Base64, jumps to l1
    ''' and returns "".
    ''' </summary>
    Public Function PassEncode(ByVal s As String) As String
        On Error GoTo l1
        TheKey()
        Dim b() As Byte, s2 As String
        Dim i As Long, m As Long, n As Long
        Dim kk As String, ff As String
        Dim trimChars(0) As Char
        trimChars(0) = vbNullChar
        b = System.Convert.FromBase64String(s)
        n = UBound(key) + 1
        ' UBound(b)/2 is a fractional division rounded to a whole Long. Only indices from 0 to
        ' about half the last index are XORed; the rest pass through unchanged.
        For i = 0 To UBound(b) / 2
            m = i Mod n
            b(i) = b(i) Xor key(m)
        Next
        s2 = System.Text.Encoding.Unicode.GetString(b).TrimEnd(trimChars)
        ff = "abcdefghijklmnopqrstuvwxyz0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        For i = 0 To UBound(b)
            ' A byte is split into base-62 digits, low digit first. Byte 200 gives n=3 and m=14,
            ' so the pair is ff(15) & ff(4) = "od".
            n = b(i) \ Len(ff)
            m = b(i) Mod Len(ff)
            kk = Mid(ff, m + 1, 1) & Mid(ff, n + 1, 1)
            PassEncode = PassEncode & kk
        Next
        Exit Function
l1:
        PassEncode = ""
    End Function
   ''' <summary>
   ''' Reverses PassEncode's pair encoding back into bytes, XORs the same leading span with the key,
   ''' and decodes the bytes as UTF-16 with trailing NULs trimmed. The result is text, not Base64.
   ''' </summary>
   Public Function PassUnCode(ByVal s As String) As String
        On Error GoTo l1
        TheKey()
        Dim i As Long, m As Long, n As Long
        Dim kk As Long
        Dim b() As Byte
        Dim trimChars(0) As Char
        Dim j As Long
        Dim s1 As String, s2 As String
        Dim ff As String
        ff = "abcdefghijklmnopqrstuvwxyz0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

        ' Every byte takes two characters, so odd-length input cannot be paired and returns ""
        ' immediately.
        If Len(s) Mod 2 = 1 Then PassUnCode = "": Exit Function
        n = 0
        For i = 1 To Len(s) Step 2
            s1 = Mid(s, i, 1)
            s2 = Mid(s, i + 1, 1)
            m = InStr(1, ff, s1)
            j = InStr(1, ff, s2)
            ' Inverse of the pair split. "od" gives m=15 and j=4, so 14+3*62=200. A character
            ' missing from ff (InStr 0), or a pair above 255, makes kk fall outside byte range.
            ' The store into b then errors and lands in l1, returning "".
            kk = m - 1 + (j - 1) * Len(ff)
            ' The array grows by one per pair while preserving earlier bytes, so b ends with
            ' Len(s)/2 entries.
            ReDim Preserve b(n)
            b(n) = kk
            n = n + 1
        Next
        n = UBound(key) + 1
        ' Applies the same span and key offsets as PassEncode, so the XOR is undone byte for byte.
        For i = 0 To UBound(b) / 2
            m = i Mod n
            b(i) = b(i) Xor key(m)
        Next
        trimChars(0) = vbNullChar
        ' Unicode decoding reads byte pairs; the TrimEnd drops trailing NUL characters.
        s1 = System.Text.Encoding.Unicode.GetString(b).TrimEnd(trimChars)
        PassUnCode = s1
        Exit Function
l1:
        PassUnCode = ""
    End Function
    ''' <summary>
    ''' An empty box prompts for input; any non-empty text shows the failure message, and the
    ''' entered value is not compared with anything.
    ''' </summary>
    Private Sub Butzc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butzc.Click
        If Texzc.Text = "" Then
            MsgBox("请输入注册！")
        Else
            MsgBox("注册失败！")
        End If

    End Sub

    Private Sub Texzc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Texzc.TextChanged
        ' Live character count of the registration text, updated on every edit.
        Labcop1.Text = "字符数(" & Len(Texzc.Text) & ")"
    End Sub

    Private Sub Butex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butex.Click
        Me.Close()
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Reads an ATA/ATAPI drive's serial number through the kernel32 device API: open the physical
    ''' drive, query the IDE driver version, send an IDENTIFY command, then unpack the serial bytes.
    ''' </summary>
    Public Class PhysicalDrive
        Private Const GENERIC_READ = &H80000000
        Private Const GENERIC_WRITE = &H40000000
        Private Const FILE_SHARE_READ = &H1
        Private Const FILE_SHARE_WRITE = &H2
        Private Const OPEN_EXISTING = 3
        ''' <summary>
        ''' CreateFile's failure value. Handles are declared as Integer here, so -1 is compared
        ''' directly.
        ''' </summary>
        Private Const INVALID_HANDLE_VALUE = -1
        ' Win32 API 函数
        <DllImport("kernel32.dll", EntryPoint:="CloseHandle", SetLastError:=True)> _
        Private Shared Function CloseHandle(ByVal hObject As Integer) As Integer
        End Function

        <DllImport("kernel32.dll", EntryPoint:="DeviceIoControl")> _
        Private Shared Function DeviceIoControl(ByVal hDevice As Integer, ByVal dwIoControlCode As Integer, ByRef lpInBuffer As SENDCMDINPARAMS, ByVal nInBufferSize As Integer, ByRef lpOutBuffer As SENDCMDOUTPARAMS, ByVal nOutBufferSize As Integer, ByRef lpbytesReturned As Integer, ByVal lpOverlapped As Integer) As Integer
        End Function

        <DllImport("kernel32.dll", EntryPoint:="DeviceIoControl")> _
        Private Shared Function DeviceIoControl(ByVal hDevice As Integer, ByVal dwIoControlCode As Integer, ByVal lpInBuffer As Integer, ByVal nInBufferSize As Integer, ByRef lpOutBuffer As GETVERSIONOUTPARAMS, ByVal nOutBufferSize As Integer, ByRef lpbytesReturned As Integer, ByVal lpOverlapped As Integer) As Integer
        End Function

        <DllImport("kernel32.dll", EntryPoint:="CreateFile")> _
        Private Shared Function CreateFile(ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByVal lpSecurityAttributes As Integer, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer
        End Function

        ''' <summary>
        ''' Control codes and IDENTIFY opcodes used by Read. IDENTIFY_BUFFER_SIZE is the 512-byte
        ''' identify block.
        ''' </summary>
        Const DFP_GET_VERSION = &H74080
        Const IDE_ATAPI_IDENTIFY = &HA1
        Const IDE_ATA_IDENTIFY = &HEC
        Const IDENTIFY_BUFFER_SIZE = 512
        Const DFP_RECEIVE_DRIVE_DATA = &H7C088

        <StructLayout(LayoutKind.Sequential)> _
        Friend Structure DRIVERSTATUS
            Public bDriverError As Byte
            Public bIDEStatus As Byte
            <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> _
            Public bReserved() As Byte
            <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> _
            Public dwReserved() As Integer
        End Structure
        <StructLayout(LayoutKind.Sequential)> _
        Friend Structure GETVERSIONOUTPARAMS
            Public bVersion As Byte
            Public bRevision As Byte
            Public bReserved As Byte
            Public bIDEDeviceMap As Byte
            Public fCapabilities As Integer
            <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4)> _
            Public dwReserved() As Integer
        End Structure

        <StructLayout(LayoutKind.Sequential)> _
        Friend Structure SENDCMDOUTPARAMS
            Public cBufferSize As Integer
            Public DriverStatus As DRIVERSTATUS
            ''' <summary>
            ''' One byte larger than the identify block; Read indexes identify offsets directly into
            ''' this array.
            ''' </summary>
            <MarshalAs(UnmanagedType.ByValArray, SizeConst:=IDENTIFY_BUFFER_SIZE + 1)> _
            Public bBuffer() As Byte
        End Structure

        <StructLayout(LayoutKind.Sequential)> _
        Friend Structure IDEREGS
            Public bFeaturesReg As Byte
            Public bSectorCountReg As Byte
            Public bSectorNumberReg As Byte
            Public bCylLowReg As Byte
            Public bCylHighReg As Byte
            Public bDriveHeadReg As Byte
            Public bCommandReg As Byte
            Public bReserved As Byte
        End Structure

        <StructLayout(LayoutKind.Sequential)> _
        Friend Structure SENDCMDINPARAMS
            Public cBufferSize As Integer ' 缓冲区大小
            Public irDriveRegs As IDEREGS ' IDE寄存器 
            Public bDriveNumber As Byte
            <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3)> _
            Public bReserved() As Byte
            <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4)> _
            Public dwReserved() As Integer
            Public bBuffer As Byte
        End Structure

        <StructLayout(LayoutKind.Sequential)> _
        Friend Structure IDSECTOR
            ''' <summary>
            ''' Layout of the identify block. Seven shorts (14 bytes) plus three more (6 bytes)
            ''' place sSerialNumber at byte 20, the same offset Read copies from.
            ''' </summary>
            Public wGenConfig As Short
            Public wNumCyls As Short
            Public wReserved As Short
            Public wNumHeads As Short
            Public wBytesPerTrack As Short
            Public wBytesPerSector As Short
            Public wSectorsPerTrack As Short
            <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3)> _
            Public wVendorUnique() As Short
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=20)> _
             Public sSerialNumber As String
            Public wBufferType As Short
            Public wBufferSize As Short
            Public wECCSize As Short

            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=8)> _
            Public sFirmwareRev As String
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=40)> _
            Public sModelNumber As String
            Public wMoreVendorUnique As Short
            Public wDoubleWordIO As Short
            Public wCapabilities As Short
            Public wReserved1 As Short
            Public wPIOTiming As Short
            Public wDMATiming As Short
            Public wBS As Short
            Public wNumCurrentCyls As Short
            Public wNumCurrentHeads As Short
            Public wNumCurrentSectorsPerTrack As Short
            Public ulCurrentSectorCapacity As Integer
            Public wMultSectorStuff As Short
            Public ulTotalAddressableSectors As Integer
            Public wSingleWordDMA As Short
            Public wMultiWordDMA As Short
            <MarshalAs(UnmanagedType.ByValArray, SizeConst:=128)> _
            Public bReserved() As Byte
        End Structure

        <StructLayout(LayoutKind.Sequential)> _
        Friend Structure SRB_IO_CONTROL ' 缓冲区传输控制
            Public HeaderLength As Integer
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=8)> _
            Public Signature As String
            Public Timeout As Integer
            Public ControlCode As Integer
            Public ReturnCode As Integer
            Public Length As Integer
        End Structure


        ''' <summary>
        ''' Rejects non-NT platforms and NT versions below 5 with NotSupportedException, then
        ''' delegates to Read. id selects \\.\PhysicalDrive&lt;id&gt;.
        ''' </summary>
        Public Shared Function GetSerialNumber(ByVal id As Byte) As String

            Dim myos As OperatingSystem = Environment.OSVersion

            If myos.Platform <> PlatformID.Win32NT Then
                Throw New NotSupportedException("仅支持2000/XP/2003")
            End If
            If myos.Version.Major < 5 Then ' 98/Me
                Throw New NotSupportedException("仅支持2000/XP/2003")
            End If

            Return Read(id)

        End Function

        ''' <summary>
        ''' Returns the trimmed 20-character serial, or "" if the device cannot be opened, the
        ''' version query returns no bytes, no IDE devices are mapped, or the IDENTIFY call fails.
        ''' </summary>
        Private Shared Function Read(ByVal drive As Byte) As String
            Dim SN As String
            Dim fHnd, Returned As Integer
            SN = "\\.\PhysicalDrive" & drive.ToString()
            '创建文件句柄，该句柄可用于访问磁盘、调制解调器、控制台、串行口或并行口等设备
            fHnd = CreateFile(SN, GENERIC_READ Or GENERIC_WRITE, FILE_SHARE_READ Or FILE_SHARE_WRITE, 0, OPEN_EXISTING, 0, 0)
            ' 文件句柄创建失败
            If fHnd = INVALID_HANDLE_VALUE Then
                ' Nothing was opened on this path, so there is no handle to close.
                Return ""
            End If
            Dim vi As New GETVERSIONOUTPARAMS
            Dim bRet As Integer
            Dim cmd As Byte
            Dim oInParams As New SENDCMDINPARAMS, oOutParams As New SENDCMDOUTPARAMS

            ' bRet is passed as the bytes-returned argument here, so the next If tests whether any
            ' bytes came back, not the call's return value.
            DeviceIoControl(fHnd, DFP_GET_VERSION, 0, 0, vi, Marshal.SizeOf(vi), bRet, 0)
            ' 获版本信息success 
            If bRet Then
                If vi.bIDEDeviceMap > 0 Then
                    ' Shift binds tighter than And, so this tests bit 4 of (map >> drive). With
                    ' drive 0, bit 4 selects ATAPI identify (&HA1); otherwise it is ATA identify
                    ' (&HEC).
                    cmd = IIf((vi.bIDEDeviceMap >> drive And &H10) = 0, IDE_ATA_IDENTIFY, IDE_ATAPI_IDENTIFY)
                    oInParams.cBufferSize = IDENTIFY_BUFFER_SIZE
                    oInParams.bDriveNumber = drive
                    oInParams.irDriveRegs.bFeaturesReg = 0
                    oInParams.irDriveRegs.bSectorCountReg = 1
                    oInParams.irDriveRegs.bCylLowReg = 0
                    oInParams.irDriveRegs.bCylHighReg = 0

                    ' &HA0 is the base drive/head value. Odd drive numbers add &H10, so drive 1
                    ' sends &HB0.
                    oInParams.irDriveRegs.bDriveHeadReg = &HA0 Or IIf(((drive And 1) = 1), &H10, 0)
                    oInParams.irDriveRegs.bCommandReg = cmd
                    ' 接收到SN码
                    bRet = DeviceIoControl(fHnd, DFP_RECEIVE_DRIVE_DATA, oInParams, Marshal.SizeOf(oInParams), oOutParams, Marshal.SizeOf(oOutParams), Returned, 0)
                    If bRet Then
                        Dim ase As New System.Text.StringBuilder
                        ' 提取SN码
                        For i As Integer = 20 To 38 Step 2
                            ase.Append(ChrW(oOutParams.bBuffer(i + 1)))
                            ase.Append(ChrW(oOutParams.bBuffer(i)))
                        Next
                        ' The handle is closed on both the success return and the fall-through
                        ' below.
                        CloseHandle(fHnd)
                        Return (ase.ToString.Trim)
                    End If
                End If
            End If
            CloseHandle(fHnd)
            Return ""
        End Function
    End Class
    ''' <summary>
    ''' Triple DES wrapper whose key and IV are derived by SHA-1 hashing. EncryptData and
    ''' DecryptData both use Unicode text and Base64 ciphertext, so a round trip with the same key
    ''' string returns the input.
    ''' </summary>
    Public NotInheritable Class Simple3Des
        Private TripleDes As New System.Security.Cryptography.TripleDESCryptoServiceProvider

        ''' <summary>
        ''' Hashes the Unicode bytes of key with SHA-1 (20 bytes), then resizes the hash to length.
        ''' The 24-byte key size adds four zero bytes; the 8-byte block size keeps the first eight.
        ''' </summary>
        Private Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()

            Dim sha1 As New System.Security.Cryptography.SHA1CryptoServiceProvider

            ' Hash the key 
            Dim keyBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(key)
            Dim hash() As Byte = sha1.ComputeHash(keyBytes)

            ' Truncate or pad the hash 
            ReDim Preserve hash(length - 1)
            Return hash
        End Function

        Sub New(ByVal key As String)
            ' Initialize the crypto provider.
            TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
            ' The IV comes from hashing a constant, so it is the same for every instance and key.
            ' Equal plaintexts under the same key therefore produce equal ciphertexts.
            TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
        End Sub

        Public Function EncryptData( _
            ByVal plaintext As String) As String

            ' Convert the plaintext string to a byte array. 
            Dim plaintextBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(plaintext)

            ' Create the stream.
            Dim ms As New System.IO.MemoryStream
            ' Create the encoder to write to the stream.
            Dim encStream As New System.Security.Cryptography.CryptoStream(ms, _
                TripleDes.CreateEncryptor(), _
                System.Security.Cryptography.CryptoStreamMode.Write)

            ' Use the crypto stream to write the byte array to the stream.
            encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
            ' Writes the final padded block. Without it, ms would miss the last block.
            encStream.FlushFinalBlock()

            ' Convert the encrypted stream to a printable string. 
            Return Convert.ToBase64String(ms.ToArray)
        End Function

        Public Function DecryptData( _
            ByVal encryptedtext As String) As String

            ' Convert the encrypted text string to a byte array. 
            Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)

            ' Create the stream.
            Dim ms As New System.IO.MemoryStream
            ' Create the decoder to write to the stream.
            Dim decStream As New System.Security.Cryptography.CryptoStream(ms, _
                TripleDes.CreateDecryptor(), _
                System.Security.Cryptography.CryptoStreamMode.Write)

            ' Use the crypto stream to write the byte array to the stream.
            decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
            ' Padding is checked here. A wrong key usually surfaces as a CryptographicException
            ' from this call, and text that is not Base64 throws FormatException earlier.
            decStream.FlushFinalBlock()

            ' Convert the plaintext stream to a string. 
            Return System.Text.Encoding.Unicode.GetString(ms.ToArray)
        End Function
        Public Sub TestEncoding(ByVal p As String, ByVal k As String)
            Dim plaintext As String = p
            Dim tes As String = k
            Dim ciphertext As String

            ' Encrypts p with key k, shows the result, and overwrites cipherText.txt in My
            ' Documents (append is False).
            Dim des As New Simple3Des(tes)
            ciphertext = des.EncryptData(plaintext)

            MsgBox("The cipher text is: " & ciphertext)
            My.Computer.FileSystem.WriteAllText( _
                My.Computer.FileSystem.SpecialDirectories.MyDocuments _
                & "\cipherText.txt", ciphertext, False)

        End Sub
        ''' <summary>
        ''' Reads the file written by TestEncoding, prompts for the key, and decrypts. A wrong key
        ''' is caught and reported instead of thrown.
        ''' </summary>
        Public Sub TestDecoding()
            Dim ciphertext As String
            ciphertext = My.Computer.FileSystem.ReadAllText( _
            My.Computer.FileSystem.SpecialDirectories.MyDocuments _
            & "\cipherText.txt")

            Dim tes As String = InputBox("Enter the password:")
            Dim des As New Simple3Des(tes)
            Try
                Dim plaintext As String = des.DecryptData(ciphertext)
                MsgBox("The plain text is: " & plaintext)
            Catch e As System.Security.Cryptography.CryptographicException
                MsgBox("The data could not be decrypted with the password.")
            End Try
        End Sub
        ''' <summary>
        ''' Follows the same file-and-prompt path as TestDecoding but returns the plaintext. On a
        ''' decryption error it shows the message and ends without a Return, so the result is
        ''' Nothing.
        ''' </summary>
        Public Function TestDecoding1(ByVal p As String, ByVal k As String) As String
            Dim ciphertext As String
            ciphertext = My.Computer.FileSystem.ReadAllText( _
            My.Computer.FileSystem.SpecialDirectories.MyDocuments _
            & "\cipherText.txt")

            Dim tes As String = InputBox("Enter the password:")
            Dim des As New Simple3Des(tes)
            Try
                Dim plaintext As String = des.DecryptData(ciphertext)
                Return plaintext
            Catch e As System.Security.Cryptography.CryptographicException
                MsgBox("The data could not be decrypted with the password.")
            End Try
        End Function

    End Class

End Class
