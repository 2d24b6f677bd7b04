''' <summary>
''' Servers on this machine for the upload: pyftpdlib with a temporary root (user "user", password
''' "pass") and a plain HTTP server on 127.0.0.1:8080, App.config's TestDomain.
''' </summary>
Public Class Servers
    Implements IDisposable

    ''' <summary>
    ''' A new GUID-named folder per instance keeps files from earlier runs out of the FTP tests.
    ''' </summary>
    Public ReadOnly FtpRoot As String = Path.Combine(Path.GetTempPath(), "ftproot" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Next(600) gives 0 to 599, so the port lies between 2900 and 3499.
    ''' </summary>
    Public ReadOnly FtpPort As Integer = 2900 + New Random().Next(600)
    Private ReadOnly ftp As Process
    Private http As Process

    Public Sub New()
        Me.New(True)
    End Sub

    Friend Sub New(ByVal withHttp As Boolean)
        Directory.CreateDirectory(FtpRoot)
        ' -w lets the login write, so uploads can create files and folders under FtpRoot.
        ftp = Launch("-m pyftpdlib -i 127.0.0.1 -p " & FtpPort & " -w -u user -P pass -d " & FtpRoot, FtpPort)
        If withHttp Then StartHttp()
    End Sub

    Friend Shared Function Launch(ByVal arguments As String, ByVal port As Integer) As Process
        Dim server As Process = Process.Start(New ProcessStartInfo("/usr/bin/python3", arguments) With {.UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True})
        WaitFor(port)
        Return server
    End Function

    ''' <summary>Waits until something listens on the loopback port.</summary>
    Friend Shared Sub WaitFor(ByVal port As Integer)
        ' Up to 100 tries 100 ms apart, about ten seconds. It returns on the first connection; if
        ' none succeeds it returns anyway and the caller carries on.
        For i As Integer = 1 To 100
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
                    Return
                End Using
            Catch
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    Public Sub StartHttp()
        ' Serves the FTP root on the fixed port 8080 that TestDomain names, so a test can stop and
        ' restart it.
        http = Launch("-m http.server 8080 --bind 127.0.0.1 --protocol HTTP/1.1 -d " & FtpRoot, 8080)
    End Sub

    Public Sub StopHttp()
        If http Is Nothing Then Return
        Try
            ' Exceptions from Kill or the wait are swallowed, so Dispose still goes on to stop the
            ' FTP server.
            http.Kill()
            http.WaitForExit()
        Catch
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        StopHttp()
        Try
            ftp.Kill()
        Catch
        End Try
    End Sub
End Class
