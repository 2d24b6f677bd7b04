''' <summary>
''' The upload page (the FTP upload comes with the upload page).
''' </summary>
Public Class Upload
    Inherits UserControl

    Friend WithEvents lblActivity As New Label()

    Public Sub UpdateUploadBarColors()
    End Sub

    Public Sub StopThread()
    End Sub
End Class
