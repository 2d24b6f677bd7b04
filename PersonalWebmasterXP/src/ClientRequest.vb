''' <summary>
''' Builds text commands and sends each one through ClientConnection.Handshake, returning its
''' success. A command is its name, a comma, and $-separated fields ending in a literal DUMMY, so
''' FtpServerRequest("K1") sends "FTPREQUEST,K1$DUMMY". Fields are concatenated unchecked, so a
''' value containing "$" or "," shifts the positions the server sees. Reply details are read
''' afterwards from ClientConnection's shared fields.
''' </summary>
Public Class ClientRequest
  Private clientCon As ClientConnection
  Public Sub New(ByVal cc As ClientConnection)
    clientCon = cc
  End Sub

  Public Function RegistrationRequest(ByVal vftpserver, ByVal email, ByVal address, ByVal name, ByVal country, ByVal serial) As Boolean
    Dim strRequest As String
    strRequest = "Registration," & vftpserver & "$" & email & "$" & address & "$" & name & "$" & country & "$" & serial & "$DUMMY"
    Return clientCon.Handshake(strRequest)
  End Function

  Public Function FtpServerRequest(ByVal CDkey) As Boolean
    Dim strRequest As String
    strRequest = "FTPREQUEST" & "," & CDkey & "$" & "DUMMY"
    Return clientCon.Handshake(strRequest)
  End Function
  Public Function DownloadServerRequest() As Boolean
    Dim strRequest As String
    strRequest = "DOWNLOADREQUEST" & "," & "DUMMY"
    Return clientCon.Handshake(strRequest)
  End Function
  Public Function AlreadyRegistrationRequest(ByVal vftpserver, ByVal vserial) As Boolean
    Dim strRequest As String
    strRequest = "ALREADYREGISTERATION" & "," & vftpserver & "$" & vserial & "$" & "DUMMY"
    Return clientCon.Handshake(strRequest)
  End Function

End Class
