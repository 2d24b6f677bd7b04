' Uploads a folder to an FTP server with the FtpProgressBar showing progress in a small window.
' Usage: FtpProgressBarExample.exe host port user password localFolder remoteFolder
Module Example
    Sub Main(ByVal args() As String)
        Dim form As New Form With {.Text = "FtpProgressBar example", .ClientSize = New Size(300, 80)}
        Dim bar As New FtpProgressBar.FtpProgressBar With {.Dock = DockStyle.Top}
        Dim status As New Label With {.Dock = DockStyle.Bottom, .Text = "Connecting to " & args(0) & ":" & args(1)}
        form.Controls.Add(bar)
        form.Controls.Add(status)
        ' The upload runs on a thread of its own, so the window repaints the bar as it steps; closing
        ' the window lets a running upload finish before the program ends.
        Dim report = Sub(text As String)
                         Try
                             form.BeginInvoke(Sub() status.Text = text)
                         Catch ex As InvalidOperationException ' the window was closed
                         End Try
                     End Sub
        Dim upload = Sub()
                         Try
                             If bar.Connect(args(0), args(2), args(3), CInt(args(1))) Then
                                 report("Uploading " & args(4))
                                 If bar.UploaDirectory(args(4), args(5), True) Then
                                     report("Uploaded to " & args(5) & " (server " & bar.GetServerOS() & ")")
                                 Else
                                     report("Upload failed")
                                 End If
                                 bar.Disconnect()
                             Else
                                 report("Login failed")
                             End If
                         Catch ex As Exception
                             report("Upload failed: " & ex.Message)
                         End Try
                     End Sub
        AddHandler form.Shown, Sub() Call New Threading.Thread(upload).Start()
        Application.Run(form)
    End Sub
End Module
