''' <summary>
''' The member image of a page (picking a new image comes with the page editors).
''' </summary>
Public Class ctlPageImage
    Inherits UserControl

    Public Page As String
    Friend WithEvents PictureBox1 As New PictureBox()

    Public Sub UpdateThemeColors()
    End Sub
End Class
