' Builds one ClientConnection and a ClientRequest wrapping it, and exposes both as public fields
' so callers send requests through the same connection object.
Imports System.Threading
Public Class ClientMessageController
  Private readDABThread As Thread
  Private bDABThreadRunning As Boolean = False
  Public clientConnect As ClientConnection
  Public clientReq As ClientRequest

  Public Sub New()
    clientConnect = New ClientConnection
    clientReq = New ClientRequest(clientConnect)
  End Sub

  Private Sub ReadByteMessageThread()
  End Sub

  Public Sub ShutdownMessageController()
  End Sub

  Public Function StartMessageController()
  End Function

End Class
