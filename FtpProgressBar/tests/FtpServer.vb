''' <summary>
''' A real FTP server for the tests: pyftpdlib on 127.0.0.1 with a temporary root, and a helper
''' that closes the message boxes the control shows.
''' </summary>
Public Class FtpServer
    Implements IDisposable

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "ftproot" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Port As Integer = 2300 + New Random().Next(600)
    Private ReadOnly server As Process
    ''' <summary>The server's log lines, one per command (e.g. "... STOR /path completed=1 ...").</summary>
    Public ReadOnly Log As New Collections.Generic.List(Of String)

    Public Sub New()
        Directory.CreateDirectory(Root)
        server = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p " & Port & " -w -u user -P pass -d " & Root) With {.UseShellExecute = False, .RedirectStandardError = True})
        AddHandler server.ErrorDataReceived, Sub(sender, e)
                                                 SyncLock Log
                                                     If e.Data IsNot Nothing Then Log.Add(e.Data)
                                                 End SyncLock
                                             End Sub
        server.BeginErrorReadLine()
        For i As Integer = 1 To 100
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", Port)
                    Exit For
                End Using
            Catch
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    ''' <summary>How many files the server has stored under the path (once the count stops growing).</summary>
    Public Function Stored(ByVal path As String) As Integer
        Dim count As Integer = -1
        Do
            Dim seen As Integer = count
            Threading.Thread.Sleep(300)
            SyncLock Log
                count = Log.Where(Function(l) l.Contains(" STOR " & path)).Count()
            End SyncLock
            If count = seen Then Return count
        Loop
    End Function

    ''' <summary>Closes every open form (message boxes) until the action has returned.</summary>
    Public Shared Function ClosingDialogs(Of T)(ByVal action As Func(Of T)) As T
        Dim done As Boolean = False
        Dim closer As New Threading.Thread(Sub()
                                               While Not done
                                                   Threading.Thread.Sleep(300)
                                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                                       Try
                                                           f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                                                       Catch
                                                       End Try
                                                   Next
                                               End While
                                           End Sub)
        closer.IsBackground = True
        closer.Start()
        Try
            Return action()
        Finally
            done = True
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            server.Kill()
        Catch
        End Try
        Directory.Delete(Root, True)
    End Sub
End Class
