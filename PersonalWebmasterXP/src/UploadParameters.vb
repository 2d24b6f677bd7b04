''' <summary>
''' Holds one FTP server name, stored and returned unchanged through the FTPServerName property.
''' </summary>
Public Class UploadParameters
    Private attFTPServerName As String

    Public Property FTPServerName() As String
        Get
            Return Me.attFTPServerName
        End Get
        Set(ByVal Value As String)
            Me.attFTPServerName = Value
        End Set
    End Property
End Class
