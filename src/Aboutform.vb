''' <summary>
''' Shows a fixed-size dialog with the application's title and version, and closes it when OK is
''' clicked or Enter is pressed. The constructor creates and places the controls. The Load handler
''' fills the text from the assembly info, so the label stays empty until the form is first shown.
''' </summary>
Public Class Aboutform
    Inherits System.Windows.Forms.Form

    Friend WithEvents Labtitle As System.Windows.Forms.Label
    Friend WithEvents Butok As System.Windows.Forms.Button

    Public Sub New()
        Me.Labtitle = New System.Windows.Forms.Label
        Me.Butok = New System.Windows.Forms.Button
        Me.Labtitle.Location = New System.Drawing.Point(20, 20)
        Me.Labtitle.Size = New System.Drawing.Size(260, 60)
        Me.Butok.Location = New System.Drawing.Point(110, 95)
        Me.Butok.Size = New System.Drawing.Size(75, 23)
        Me.Butok.Text = "确定"
        Me.ClientSize = New System.Drawing.Size(300, 135)
        Me.Controls.Add(Me.Labtitle)
        Me.Controls.Add(Me.Butok)
        ' Enter raises Butok's Click, whose handler closes the form.
        Me.AcceptButton = Me.Butok
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    End Sub

    Private Sub Aboutform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "关于 " & My.Application.Info.Title
        ' The title and the version sit on two lines, split by vbCrLf.
        Me.Labtitle.Text = My.Application.Info.Title & vbCrLf & "版本 " & My.Application.Info.Version.ToString
    End Sub

    Private Sub Butok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butok.Click
        Me.Close()
    End Sub
End Class
