''' <summary>
''' The Application Parameters page with the site logo (picking a logo comes with the page editors).
''' </summary>
Public Class logo
    Inherits UserControl

    Friend WithEvents picLogo As New PictureBox()
End Class
