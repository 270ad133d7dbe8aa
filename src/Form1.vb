' Declares part of the main window: its controls as WithEvents fields, disposal of its component
' container, and shared state for camera capture, mouse dragging, scaling, and the current file
' and directory. The constructor only calls InitializeComponent.
Imports DirectShowLib
Imports System.Data.Odbc
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the container throws, and
        ' when disposing is False the managed components are left alone.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a control to one attaches any methods
    ''' declared with Handles on it, and replacing it detaches them from the old control.
    ''' </summary>
    Friend WithEvents Texleft As System.Windows.Forms.TextBox
    Friend WithEvents Textop As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Chezpa As System.Windows.Forms.CheckBox
    Friend WithEvents Comzp2 As System.Windows.Forms.ComboBox
    Friend WithEvents Comzp1 As System.Windows.Forms.ComboBox
    Friend WithEvents Comsel As System.Windows.Forms.ComboBox
    Friend WithEvents Texsr As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Fd As System.Windows.Forms.FontDialog
    Friend WithEvents Butf As System.Windows.Forms.Button
    Friend WithEvents Chetolr As System.Windows.Forms.CheckBox
    Friend WithEvents Butpzsv As System.Windows.Forms.Button
    Friend WithEvents Butsize As System.Windows.Forms.Button
    Friend WithEvents Cheref As System.Windows.Forms.CheckBox
    Friend WithEvents Butjczp As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Picold As System.Windows.Forms.PictureBox
    Friend WithEvents LineShape5 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents mdbMenuItem As System.Windows.Forms.ToolStripMenuItem

    Dim cccap As CamClass
    Dim EnableDrag As Boolean = False
    Dim oldpoint, newpiont As Point
    Dim wl As Single = 1
    Dim hl As Single = 1
    Dim rew, reh As Integer
    Dim mouseoffset As Point
    Public maxy As Integer
    Public maxx As Integer
    Dim mypath As String '路径
    Dim mypathfile As String '路径下的文件所在目录
    Dim finame As String '当前文件名称
    Dim wcap As Boolean = False '没有连接摄像头,用于抓片自动拼版时
    Dim cam As Capture
    Dim m_ip As IntPtr = IntPtr.Zero ' 内存位图指针，用于抓片
    'Caminfo
    Private Const VIDEODEVICE As Integer = 0 ' zero based index of video capture device to use
    Private Const VIDEOWIDTH As Integer = 640 ' Depends on video device caps
    Private Const VIDEOHEIGHT As Integer = 480 ' Depends on video device caps
    ''' <summary>
    ''' At 640 by 480 and 24 bits per pixel, one raw frame is 640 × 480 × 3 = 921,600 bytes; each
    ''' row is 1,920 bytes, already a multiple of 4, so rows need no padding.
    ''' </summary>
    Private Const VIDEOBITSPERPIXEL As Integer = 24 ' BitsPerPixel values determine size of video frames
    'Caminfo
    Dim zptext As String = ""
    Dim dw As Boolean = False '分纵向或横向
    Dim oldfphat As String '记录上一下目录,便于切换文件目录时已不一致则弹出

    ''' <summary>
    ''' InitializeComponent runs first so the control fields are set before any other code uses
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
