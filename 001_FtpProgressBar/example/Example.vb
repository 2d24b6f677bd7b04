' Uploads a folder to an FTP server with the FtpProgressBar showing progress in a small window.
' Usage: FtpProgressBarExample.exe host port user password localFolder remoteFolder
Module Example
    Sub Main(ByVal args() As String)
        Dim form As New Form With {.Text = "FtpProgressBar example", .ClientSize = New Size(300, 80)}
        Dim bar As New FtpProgressBar.FtpProgressBar With {.Dock = DockStyle.Top}
        Dim status As New Label With {.Dock = DockStyle.Bottom, .Text = "Connecting to " & args(0) & ":" & args(1)}
        form.Controls.Add(bar)
        form.Controls.Add(status)
        AddHandler form.Shown, Sub()
                                   Application.DoEvents()
                                   If bar.Connect(args(0), args(2), args(3), CInt(args(1))) Then
                                       status.Text = "Uploading " & args(4)
                                       Application.DoEvents()
                                       bar.UploaDirectory(args(4), args(5), True)
                                       status.Text = "Uploaded to " & args(5) & " (server " & bar.GetServerOS() & ")"
                                       bar.Disconnect()
                                   Else
                                       status.Text = "Login failed"
                                   End If
                               End Sub
        Application.Run(form)
    End Sub
End Module
