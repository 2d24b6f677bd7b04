' Runs short request/reply exchanges with a registration server over TCP. Each exchange opens a
' new connection with Connect, sends one encrypted message through SendRegMessage and
' WriteMessage, reads one reply with ReadSrvFirstResponse, then closes with Disconnect, so Connect
' must come before any send or read. Messages travel as a four-character ASCII length followed by
' encrypted bytes, and results come back through shared fields and a User.dat file.
Imports System
Imports System.Net.Sockets
Imports System.Text
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Threading
Imports System.Configuration

Public Class ClientConnection
  Private objSecurity As New Security()
  Private tcpClient As Net.Sockets.TcpClient
  Private networkStream As Net.Sockets.NetworkStream
  Private threadReadMsgs As System.Threading.Thread
  Private parser As TCPLinkParser = New TCPLinkParser()
  Private bThreadRunning As Boolean = False

  ''' <summary>
  ''' Status codes checked in FTPServerRequest and DownloadServerRequest; because they are shared,
  ''' every instance sees the same values.
  ''' </summary>
  Public Shared vbLoggedIn As Integer = 1
  Public Shared vbLoginFailed As Integer = -1
  Public Shared vbAlreadyloggedIn As Integer = 0
  ''' <summary>
  ''' Set by ReadSrvFirstResponse when a registration is rejected, for callers to read after a False
  ''' result; it is shared, so a later reply overwrites it.
  ''' </summary>
  Public Shared vAlreadyRegistered As String = ""
  ''' <summary>
  ''' Filled from FTP and download server replies; shared, so the most recent reply wins for every
  ''' instance.
  ''' </summary>
  Public Shared objUpload As New UploadParameters()
  Public Shared objDownload As New DownloadParameters()

  ''' <summary>
  ''' Returns True only when connect, send and a reply that ReadSrvFirstResponse accepts all
  ''' succeed; after a failed connect it returns without calling Disconnect.
  ''' </summary>
  Public Function Handshake(ByVal message As String) As Boolean
    Try
      Dim bSuccess As Boolean = Connect()
      If bSuccess = True Then
        bSuccess = SendRegMessage(message)
      Else
        Return bSuccess
      End If
      If bSuccess Then
        ' The connection is closed after a reply has been read, or a failed send.
        bSuccess = ReadSrvFirstResponse()
        Disconnect()
        Return bSuccess
      Else
        Disconnect()
        Return bSuccess
      End If
    Catch e As Exception
      Return False
    End Try
  End Function
  Public Function Registration(ByVal message As String) As Boolean
    Try
      Dim bSuccess As Boolean = Connect()
      If bSuccess = True Then
        bSuccess = SendRegMessage(message)
      Else
        Return bSuccess
      End If
      If bSuccess Then
        bSuccess = ReadSrvFirstResponse()
        Disconnect()
        Return bSuccess
      Else
        Disconnect()
        Return bSuccess
      End If
    Catch e As Exception
      Return False
    End Try
  End Function
  ''' <summary>
  ''' Only the TCP connect is mapped to vbLoggedIn here; no separate login exchange takes place.
  ''' </summary>
  Public Function FTPServerRequest(ByVal message As String) As Boolean
    Dim bSuccess As Boolean
    Dim iIsLoggedIn As Integer = vbLoginFailed
    If Connect() Then
      iIsLoggedIn = vbLoggedIn
    End If
    If iIsLoggedIn = vbLoggedIn Then
      bSuccess = SendRegMessage(message)
    End If
    ' If connect or send fails, execution falls off the end, closing what was opened, and the
    ' Boolean function returns False.
    If bSuccess Then
      bSuccess = ReadSrvFirstResponse()
      Disconnect()
      Return bSuccess
    End If
    Disconnect()
  End Function
  Public Function DownloadServerRequest(ByVal message As String) As Boolean
    Dim bSuccess As Boolean
    Dim iIsLoggedIn As Integer = vbLoginFailed
    If Connect() Then
      iIsLoggedIn = vbLoggedIn
    End If
    If iIsLoggedIn = vbLoggedIn Then
      bSuccess = SendRegMessage(message)
    End If
    If bSuccess Then
      bSuccess = ReadSrvFirstResponse()
      Disconnect()
      Return bSuccess
    End If
    Disconnect()
  End Function
  ''' <summary>
  ''' The host comes from the RegHostName app setting and the port is fixed at 8000. Each call
  ''' replaces the stored client and stream, and any exception, such as a missing setting or a
  ''' refused connection, yields False.
  ''' </summary>
  Public Function Connect() As Boolean
    Dim strServerName As String
    Try
      strServerName = ConfigurationSettings.AppSettings("RegHostName")
      tcpClient = New Net.Sockets.TcpClient()
      tcpClient.Connect(strServerName, 8000)
      networkStream = tcpClient.GetStream
      Return True
    Catch e As Exception
      Return False
    End Try
  End Function


  ''' <summary>
  ''' Exceptions are swallowed, so calling this twice, or after a failed Connect left the stream
  ''' unset, returns quietly.
  ''' </summary>
  Public Sub Disconnect()
    Try
      bThreadRunning = False
      tcpClient.Close()
      networkStream.Close()
      networkStream = Nothing
      tcpClient = Nothing
    Catch e As Exception
    End Try
  End Sub

  ''' <summary>
  ''' The text is ASCII-encoded, which replaces non-ASCII characters, then encrypted by
  ''' Security.SymEncrypt and framed by WriteMessage; any exception becomes False.
  ''' </summary>
  Public Function SendRegMessage(ByVal msg As String) As Boolean
    Try
      Dim dataSet As Byte()
      dataSet = objSecurity.SymEncrypt(System.Text.Encoding.ASCII.GetBytes(msg))
      Return WriteMessage(dataSet)
    Catch e As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Puts the reply's first data item in a CDKeyModal and binary-serializes it to User.dat in the
  ''' startup folder, overwriting any existing file. Errors propagate to ReadSrvFirstResponse, which
  ''' then returns False.
  ''' </summary>
  Private Sub PrepareCDKeyMsg(ByVal Message As ClientMessage)
    Dim UserDetails As New CDKeyModal()
    Dim bFormatter As BinaryFormatter
    UserDetails.CDKey = Message.MessageData(0)
    Dim ostream2 As New FileStream(Application.StartupPath + "\User.dat", FileMode.Create, FileAccess.Write)
    bFormatter = New BinaryFormatter
    bFormatter.Serialize(ostream2, UserDetails)
    ostream2.Close()
  End Sub

  ' reads the first response sent by the server
  Public Function ReadSrvFirstResponse() As Boolean
    Dim inMsg As New ClientMessage()
    Dim bSuccess As Boolean = False
    Dim dataStream() As Byte = New Byte(tcpClient.ReceiveBufferSize) {}

    Try
      Dim nBytesRead As Integer = ReadMessage(dataStream)
      If nBytesRead > 0 Then
        ' Only the nBytesRead bytes actually received are decrypted, and the plaintext is
        ' re-encoded as ASCII for the parser.
        Dim parsed As String = objSecurity.SymDecrypt(dataStream, nBytesRead)
        Dim messageStream() As Byte = System.Text.Encoding.ASCII.GetBytes(parsed)
        inMsg = parser.GetMessage(messageStream)
        ' A type that matches no branch leaves bSuccess False. NOTVALIDKEY and FAILURE record a
        ' status and fail, and any other first item is saved as the CD key.
        If inMsg.MessageType = "RegistrationResponse" Then
          If inMsg.MessageData(0) = "NOTVALIDKEY" Then
            bSuccess = False
            ClientConnection.vAlreadyRegistered = "NOTVALIDKEY"
          ElseIf inMsg.MessageData(0) = "FAILURE" Then
            bSuccess = False
            ClientConnection.vAlreadyRegistered = "ALREADYREGISTERED"
          Else
            PrepareCDKeyMsg(inMsg)
            bSuccess = True
          End If
        End If

        If inMsg.MessageType = "FTPServerResponse" Then
          ClientConnection.objUpload.FTPServerName = inMsg.MessageData.Item(0)
          bSuccess = True
        End If

        ' Needs at least six items, in the order server, user, password, port, template folder and
        ' image folder; with fewer items objDownload is left unchanged and the result is False.
        If inMsg.MessageType = "DownloadServerResponse" AndAlso inMsg.MessageData IsNot Nothing AndAlso inMsg.MessageData.Count >= 6 Then
          ClientConnection.objDownload.DownloadServerName = inMsg.MessageData.Item(0)
          ClientConnection.objDownload.DownloadUserName = inMsg.MessageData.Item(1)
          ClientConnection.objDownload.DownloadPassword = inMsg.MessageData.Item(2)
          ClientConnection.objDownload.DownloadPort = inMsg.MessageData.Item(3)
          ClientConnection.objDownload.DownloadTemplateDir = inMsg.MessageData.Item(4)
          ClientConnection.objDownload.DownloadImageDir = inMsg.MessageData.Item(5)
          bSuccess = True
        End If
        If inMsg.MessageType = "AlreadyRegisterResponse" Then
          ' The key is saved only when User.dat does not yet exist and the first item is
          ' non-empty; otherwise the mismatch text is stored and the call fails.
          If (Not File.Exists(Application.StartupPath + "\User.dat")) And (Not inMsg.MessageData.Item(0) = "") Then
            PrepareCDKeyMsg(inMsg)
            bSuccess = True
          Else
            ClientConnection.vAlreadyRegistered = "Serial and FtpServer Mismatch "
            bSuccess = False
          End If
        End If
      End If
      Return bSuccess
    Catch e As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Reads a four-byte ASCII decimal length, then that many bytes. NumberStyles.None rejects signs
  ''' and spaces, so a short or non-digit header returns -1. For example, a header of "0042" reads
  ''' 42 bytes.
  ''' </summary>
  Private Function ReadMessage(ByRef dataStream() As Byte) As Integer
    Try
      Dim msgBuff(3) As Byte
      Dim nBytesRead As Integer = ReadFully(msgBuff, 4)
      Dim msglen As Integer
      If nBytesRead < 4 OrElse Not Integer.TryParse(System.Text.Encoding.ASCII.GetString(msgBuff, 0, 4), System.Globalization.NumberStyles.None, System.Globalization.CultureInfo.InvariantCulture, msglen) Then
        Return -1
      End If
      ' ReDim creates msglen+1 elements, so the caller must rely on the returned count, which can
      ' fall below msglen if the stream ends early.
      ReDim dataStream(msglen)
      nBytesRead = ReadFully(dataStream, msglen)
      Return nBytesRead
    Catch e As IOException
      Return -1
    End Try
  End Function

  ''' <summary>
  ''' A single Read can return fewer bytes than requested, so this loops until count bytes arrive or
  ''' Read returns 0 because the peer closed.
  ''' </summary>
  Private Function ReadFully(ByVal buffer() As Byte, ByVal count As Integer) As Integer
    Dim total As Integer = 0
    While total < count
      Dim n As Integer = networkStream.Read(buffer, total, count - total)
      If n <= 0 Then Exit While
      total += n
    End While
    Return total
  End Function

  ''' <summary>
  ''' Returns False if the stream is not writable or if either write throws.
  ''' </summary>
  Public Function WriteMessage(ByVal msg() As Byte) As Boolean
    Dim msgLen As Integer = msg.Length
    If networkStream.CanWrite Then
      Dim MsgBuff(3) As Byte
      Dim strMsgLen As String = CStr(msgLen)
      ' The length becomes a zero-padded header, for example 37 bytes gives "0037", which
      ' ReadMessage then parses.
      strMsgLen = strMsgLen.PadLeft(4, "0"c)
      MsgBuff = System.Text.Encoding.ASCII.GetBytes(strMsgLen)

      Try
        networkStream.Write(System.Text.Encoding.ASCII.GetBytes(strMsgLen), 0, 4)
        networkStream.Flush()
        networkStream.Write(msg, 0, msg.Length)
      Catch e As Exception
        Return False
      End Try
      Return True
    End If
    Return False
  End Function

End Class
