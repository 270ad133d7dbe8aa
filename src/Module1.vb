' Reverses two character scramblings and holds the keys they use, as strings and string-producing
' functions. GetStringFromArray XORs every byte with &H81 and decodes the bytes as text, and
' gedueflr fills the module's public key strings. dfrtggdeg shifts printable characters by a
' repeatable pseudo-random sequence. zc counts the rows of the table named in Module2's actable
' and shows a registration prompt once there are more than 30. The My namespace parts lazily
' create the resource manager and register a one-time handler that saves settings on shutdown.
Imports System.Text
Imports System.IO.Path
Imports System.Runtime.InteropServices

Module Module1
    ''' <summary>
    ''' These stay Nothing until gedueflr assigns them.
    ''' </summary>
    Public bmhstr, dielddw, bercad, zhdyeir, ueypeir, ieu3gje As String
    Public bbyiwsf, urpmvyw As String
    Public zcyn As Boolean = False

    '传送字节数组（组成字符串）
    <DllImport("KERNEL32", EntryPoint:="RtlMoveMemory", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)>
    Private Sub CopyMemory(ByVal pDst As Integer, ByVal pSrc As Integer, ByVal ByteLen As Long)
    End Sub
    '测试字符串长度
    <DllImport("KERNEL32", EntryPoint:="lstrlenA", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)>
    Private Function lstrlen(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpString As String) As Long
    End Function

    ''' <summary>
    ''' XOR with &amp;H81 undoes itself, so applying it to an already scrambled byte restores it:
    ''' &amp;H41 becomes &amp;HC0 and &amp;HC0 becomes &amp;H41. bt is sized from UBound(arr) but
    ''' indexed by arr's own bounds, so arr must start at index 0. Encoding.Default is the system
    ''' ANSI code page, so the same bytes can give different text on machines with different code
    ''' pages.
    ''' </summary>
    Public Function GetStringFromArray(ByVal arr) As String '把字节数组转化为字符串
        Dim bt(UBound(arr)) As Byte
        Dim i As Integer
        For i = LBound(arr) To UBound(arr)
            bt(i) = arr(i)
            '解密
            bt(i) = bt(i) Xor &H81
        Next i

        Dim s As String '返回解密字符串
        s = Space(UBound(arr) + 1)
        '传送字节数组（组成字符串）
        s = Encoding.Default.GetString(bt)
        GetStringFromArray = s
    End Function

    ''' <summary>
    ''' Fills the public key strings with fixed literals. Call it before any code reads those
    ''' fields.
    ''' </summary>
    Public Sub gedueflr()
        '密文组
        bmhstr = "bmzxrj"
        dielddw = "fjrujghwuf"
        bercad = "hd%$g>r"
        zhdyeir = "gte*hr?"
        ueypeir = "feurtmge"
        ieu3gje = "uru&gd%"

        bbyiwsf = "rut!@fjt^"
        urpmvyw = "furubncur"
    End Sub

    ''' <summary>
    ''' Module2's actable must already hold a table name, because it is concatenated directly into
    ''' the SQL. ClassDB.disp is called right after the scalar read, before any message box is
    ''' shown.
    ''' </summary>
    Private Sub zc()
        Dim mcount As Integer
        Dim sql As String
        sql = "select count(*) from " + actable
        Dim ustr As New ClassDB
        mcount = ClassDB.GetScalar(sql)
        ClassDB.disp()
        ' A table with 30 rows shows the count, and a table with 31 rows shows the prompt. hcf
        ' inserts a tab and line feed between the parts of the prompt.
        If mcount > 30 Then
            MsgBox("请您注册！" + hcf + "QQ 123456789" + hcf + "www.photo-vendor.example")
        Else
            MsgBox(mcount)
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing rather than an empty string when stext has no character in the range 32 to
    ''' 126, because result is never assigned in that case.
    ''' </summary>
    Public Function dfrtggdeg(ByVal stext As String)
        Dim result As String
        Dim code, i As Integer
        Dim shift As Long = 223
        ' Rnd(-1) followed by Randomize with a fixed seed restarts the same sequence on every
        ' call. The same input therefore always gives the same output, and character position n
        ' always gets the same shift.
        Rnd(-1)
        Randomize(shift)
        For i = 1 To Len(stext)
            code = Asc(Mid(stext, i, 1))
            ' Characters outside 32 to 126 are dropped, so the output can be shorter than the
            ' input.
            If code >= 32 And code <= 126 Then
                code = code - 32
                ' The shift ranges from 0 to 95. For example, with "A" (65 becomes 33) and a shift
                ' of 70, (33 + 70) Mod 95 = 8, and adding 32 gives 40, which is "(". A shift of 95
                ' leaves the character unchanged.
                shift = Int(96 * Rnd())
                code = (code + shift) Mod 95
                code = code + 32
                result &= Chr(code)
            End If
        Next
        Return result
    End Function
End Module

Namespace My.Resources

    '''<summary>
    '''  一个强类型的资源类，用于查找本地化的字符串等。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  返回此类使用的缓存的 ResourceManager 实例。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                ' Creates the manager on first use and returns the cached instance after that.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("WindowsApplication1.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  使用此强类型资源类，为所有资源查找
        '''  重写当前线程的 CurrentUICulture 属性。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

    End Module
End Namespace

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' The Synchronized wrapper serializes access to this shared instance when it is used from
        ''' several threads.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

#Region "My.Settings 自动保存功能"
#If _MyType = "WindowsForms" Then
        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            ' Saves only when the application's SaveMySettingsOnExit option is on.
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub
#End If
#End Region

        Public Shared ReadOnly Property [Default]() As MySettings
            Get

#If _MyType = "WindowsForms" Then
                ' The outer test skips the lock once the handler is registered. The inner test
                ' stops a thread that waited on the lock from registering a second handler, which
                ' would save twice on shutdown.
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As My.MySettings
            Get
                ' Returns the same Default instance, so the first read of My.Settings also
                ' registers the shutdown save handler.
                Return My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
