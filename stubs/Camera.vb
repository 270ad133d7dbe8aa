' Stand-in for the DirectShow capture of a video camera (Capture, CamClass): a camera is a device
' that is not to be had here. Its picture is the image file named by the environment variable
' CAMERA_PICTURE, drawn to the frame size; with none set, a plain grey frame. It shows the picture
' in the control it is given and hands out frames as the camera would.
Public Class Capture
    Implements IDisposable
    Private ReadOnly frame As Bitmap
    Private ReadOnly view As Control

    Public Sub New(ByVal iDeviceNum As Integer, ByVal iWidth As Integer, ByVal iHeight As Integer, ByVal iBPP As Integer, ByVal hControl As Control, ByVal iCamera As Integer)
        frame = New Bitmap(iWidth, iHeight, Imaging.PixelFormat.Format24bppRgb)
        Dim file As String = Environment.GetEnvironmentVariable("CAMERA_PICTURE")
        Using g As Graphics = Graphics.FromImage(frame)
            If file <> "" AndAlso IO.File.Exists(file) Then
                Using picture As Image = Image.FromFile(file)
                    g.DrawImage(picture, 0, 0, iWidth, iHeight)
                End Using
            Else
                g.Clear(Color.Gray)
            End If
        End Using
        view = hControl
        view.BackgroundImageLayout = ImageLayout.Stretch
        view.BackgroundImage = frame
    End Sub

    ''' <summary>
    ''' One frame: 24 bits a pixel, top row first, rows of width * 3 bytes, in memory from
    ''' AllocCoTaskMem that the caller frees with FreeCoTaskMem.
    ''' </summary>
    Public Function GetFrame() As IntPtr
        Dim row As Integer = frame.Width * 3
        Dim ip As IntPtr = Runtime.InteropServices.Marshal.AllocCoTaskMem(row * frame.Height)
        Dim bits As Imaging.BitmapData = frame.LockBits(New Rectangle(0, 0, frame.Width, frame.Height), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format24bppRgb)
        Dim line(row - 1) As Byte
        For y As Integer = 0 To frame.Height - 1
            Runtime.InteropServices.Marshal.Copy(IntPtr.Add(bits.Scan0, y * bits.Stride), line, 0, row)
            Runtime.InteropServices.Marshal.Copy(line, 0, IntPtr.Add(ip, y * row), row)
        Next
        frame.UnlockBits(bits)
        Return ip
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        view.BackgroundImage = Nothing
        frame.Dispose()
    End Sub
End Class

' The second capture path (wcap) that the stand-in never starts.
Public Class CamClass
    Public Sub [Stop]()
    End Sub
End Class
