''' <summary>
''' Splash screen at start (My.Application) and About box (mnuSobre): the splash picture and the
''' program's version.
''' </summary>
Public Class frmIntro
    Inherits System.Windows.Forms.Form

    Friend WithEvents picSplash As New PictureBox
    Friend WithEvents lblVersion As New Label

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ShowInTaskbar = False
        picSplash.Image = My.Resources.SplashScreen
        picSplash.SizeMode = PictureBoxSizeMode.StretchImage
        picSplash.Dock = DockStyle.Fill
        lblVersion.Dock = DockStyle.Bottom
        lblVersion.TextAlign = ContentAlignment.MiddleCenter
        lblVersion.Text = My.Application.Info.ProductName & " " & My.Application.Info.Version.ToString(3)
        Me.ClientSize = New Size(400, 250)
        Me.Controls.Add(picSplash)
        Me.Controls.Add(lblVersion)
    End Sub

    ''' <summary>
    ''' As an About box (ShowDialog) a click closes it.
    ''' </summary>
    Private Sub Cerrar(ByVal sender As Object, ByVal e As EventArgs) Handles picSplash.Click, lblVersion.Click
        If Me.Modal Then Me.Close()
    End Sub
End Class
