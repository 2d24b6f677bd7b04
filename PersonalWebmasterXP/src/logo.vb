''' <summary>
''' The Application Parameters page: the site logo, replaced with a picked image file fitted to the
''' template's logo size.
''' </summary>
Public Class logo
    Inherits UserControl

    Friend WithEvents picLogo As New PictureBox With {.Location = New Point(16, 64), .Size = New Size(240, 120), .SizeMode = PictureBoxSizeMode.CenterImage, .BorderStyle = BorderStyle.FixedSingle}
    Friend WithEvents btnPick As New Button With {.Location = New Point(16, 196), .Size = New Size(140, 26), .Text = "Change Logo..."}
    Friend WithEvents lblLogo As New Label With {.Location = New Point(16, 36), .Size = New Size(240, 20), .Text = "Logo", .Font = New Font("Verdana", 8.25!, FontStyle.Bold)}
    Friend WithEvents dlgLogo As New OpenFileDialog With {.Filter = "Images|*.jpg;*.jpeg;*.gif;*.png;*.bmp"}

    Public Sub New()
        MyBase.New()
        BackColor = SystemColors.Window
        Controls.AddRange(New Control() {lblLogo, picLogo, btnPick})
    End Sub

    ''' <summary>
    ''' This handles both Load and each visibility change, so the logo is reloaded whenever the page
    ''' is shown. That way it also picks up a logo replaced elsewhere.
    ''' </summary>
    Private Sub logo_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load, Me.VisibleChanged
        If Visible Then picLogo.Image = MemberImage.Load("LOGO")
    End Sub

    Private Sub btnPick_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPick.Click
        ' Cancelling the dialog leaves the logo untouched.
        If dlgLogo.ShowDialog() <> DialogResult.OK Then Return
        Try
            MemberImage.Replace("LOGO", dlgLogo.FileName)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' This reloads even after a failed replace, so the box shows the logo that is stored now.
        picLogo.Image = MemberImage.Load("LOGO")
    End Sub
End Class
