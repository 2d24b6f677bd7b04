Imports SteepValley.Windows.Forms.ThemedControls

''' <summary>
''' The member image of a page ("Home", "SERVICES", "ABOUT"): shows it and replaces it with a picked
''' image file, fitted to the template's size for it.
''' </summary>
Public Class ctlPageImage
    Inherits UserControl

    ''' <summary>
    ''' Holds the page name last assigned through Page. It stays Nothing until then, and
    ''' btnPick_Click does nothing while it is Nothing.
    ''' </summary>
    Private pageName As String
    ''' <summary>
    ''' CenterImage shows the loaded image at its own size, centred and clipped. It is not scaled to
    ''' the 320 by 240 box.
    ''' </summary>
    Friend WithEvents PictureBox1 As New PictureBox With {.Location = New Point(16, 64), .Size = New Size(320, 240), .SizeMode = PictureBoxSizeMode.CenterImage, .BorderStyle = BorderStyle.FixedSingle}
    Friend WithEvents btnPick As New Button With {.Location = New Point(16, 316), .Size = New Size(140, 26), .Text = "Change Image..."}
    Friend WithEvents lblPage As New Label With {.Location = New Point(16, 36), .Size = New Size(320, 20), .Font = New Font("Verdana", 8.25!, FontStyle.Bold)}
    Friend WithEvents dlgImage As New OpenFileDialog With {.Filter = "Images|*.jpg;*.jpeg;*.gif;*.png;*.bmp"}

    Public Sub New()
        MyBase.New()
        ' Field initializers have already run after MyBase.New, so the controls exist when they
        ' are added here. The file dialog is not a child control.
        Controls.AddRange(New Control() {lblPage, PictureBox1, btnPick})
        ' The colour is taken once here. A later theme change needs another call to
        ' UpdateThemeColors.
        UpdateThemeColors()
    End Sub

    Public Property Page() As String
        Get
            Return pageName
        End Get
        Set(ByVal value As String)
            pageName = value
            lblPage.Text = value
            ' Setting the page reloads its image from MemberImage, so assigning the same name
            ' again refreshes the box.
            PictureBox1.Image = MemberImage.Load(value)
        End Set
    End Property

    Private Sub btnPick_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPick.Click
        ' Without a page, or when the dialog is cancelled, nothing is replaced and the box is left
        ' as it is.
        If pageName Is Nothing OrElse dlgImage.ShowDialog() <> DialogResult.OK Then Return
        Try
            MemberImage.Replace(pageName, dlgImage.FileName)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' This runs even after a failed replace, so the box shows whatever image is now stored for
        ' the page.
        Page = pageName
    End Sub

    ''' <summary>
    ''' The page takes the colours of MainForm.AppTheme.
    ''' </summary>
    Public Sub UpdateThemeColors()
        Select Case MainForm.AppTheme
            Case ThemeStyle.HomeStead
                BackColor = Color.FromArgb(236, 240, 222)
            Case ThemeStyle.Metallic
                BackColor = Color.FromArgb(234, 235, 240)
            Case ThemeStyle.Unthemed
                BackColor = SystemColors.Control
            ' Any theme not named above gets the light blue background.
            Case Else
                BackColor = Color.FromArgb(223, 232, 250)
        End Select
    End Sub
End Class
