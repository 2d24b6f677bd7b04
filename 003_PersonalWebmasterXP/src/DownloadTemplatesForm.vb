''' <summary>
''' Downloads more templates (the download comes with the registration server's information).
''' </summary>
Public Class DownloadTemplatesForm
    Inherits Form
End Class
