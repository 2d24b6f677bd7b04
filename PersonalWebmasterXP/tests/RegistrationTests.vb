''' <summary>The registration server's stand-in and the FTP servers around it.</summary>
Public Class RegistrationServers
    Implements IDisposable

    ''' <summary>
    ''' Not ReadOnly: StartRegistration assigns it again each time it is called.
    ''' </summary>
    Private registration As Process
    Private ReadOnly downloads As Process
    Public ReadOnly Ftp As New Servers(False)

    Public Sub New()
        Dim stubs As String = Path.GetFullPath(Path.Combine(Application.StartupPath, "..", "..", "..", "..", "stubs", "RegistrationServer"))
        ' Serves the ftproot folder on loopback port 2122 as user "download". The protocol test
        ' expects the download server reply to carry this same port.
        downloads = Servers.Launch("-m pyftpdlib -i 127.0.0.1 -p 2122 -u download -P download -d " & Path.Combine(stubs, "ftproot"), 2122)
        StartRegistration()
    End Sub

    ''' <summary>
    ''' Public so a test can start the registration server again. Output is redirected, which needs
    ''' UseShellExecute off. WaitFor gets 8000 in the way Launch above gets its port 2122.
    ''' </summary>
    Public Sub StartRegistration()
        Dim stubs As String = Path.GetFullPath(Path.Combine(Application.StartupPath, "..", "..", "..", "..", "stubs", "RegistrationServer"))
        registration = Process.Start(New ProcessStartInfo("mono", Path.Combine(stubs, "bin", "Debug", "RegistrationServer.exe")) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Servers.WaitFor(8000)
    End Sub

    ''' <summary>
    ''' Each Kill has its own Try so that a process which has already exited does not keep the other
    ''' one, or the FTP servers, from being stopped.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            registration.Kill()
        Catch
        End Try
        Try
            downloads.Kill()
        Catch
        End Try
        Ftp.Dispose()
    End Sub
End Class

''' <summary>
''' As an xUnit class fixture, one RegistrationServers is created for all tests here and disposed
''' after the last of them.
''' </summary>
Public Class RegistrationTests
    Implements IClassFixture(Of RegistrationServers)

    Private ReadOnly servers As RegistrationServers

    Public Sub New(ByVal servers As RegistrationServers)
        Me.servers = servers
    End Sub

    <Fact>
    Public Sub AnUnregisteredStartShowsRegistrationWhichTheServerRefuses()
        OnOwnThread(Sub()
                        ' Deleting User.dat makes Start open the registration form.
                        Reset(registered:=False)
                        Dim messages As New List(Of String)
                        Dim main As MainForm = Nothing
                        ' Start runs inside WithDialogs because the registration form opens while
                        ' the main form starts. The main form itself is also handed over, and it
                        ' is skipped below.
                        WithDialogs(Sub() main = Start(), Sub(dialog)
                                                              If TypeOf dialog Is RegistrationForm Then
                                                                  Dim form As RegistrationForm = CType(dialog, RegistrationForm)
                                                                  form.servertxt.Text = "ftp.example.org"
                                                                  form.Emailtxt.Text = "me@example.org"
                                                                  form.serialtxt.Text = "1234"
                                                                  ClickButton(form, "Register User")
                                                                  form.Close()
                                                              ElseIf Not TypeOf dialog Is MainForm Then
                                                                  messages.Add(MessageText(dialog))
                                                                  ClickButton(dialog, "OK")
                                                              End If
                                                          End Sub)
                        ' Exactly one message box is expected, and its text is the server's
                        ' refusal.
                        Assert.Equal(New String() {"NOTVALIDKEY"}, messages.ToArray())
                        ' A refused registration must not create User.dat.
                        Assert.False(File.Exists(Path.Combine(Application.StartupPath, "User.dat")))
                        Assert.True(main.Visible)
                        main.Close()
                    End Sub)
    End Sub

    <Fact>
    Public Sub TestConnectionTriesTheFtpServerOfTheRegistrationForm()
        ' The Finally puts the process-wide cross-thread check back even when the test fails.
        Try
        OnOwnThread(Sub()
                        Reset()
                        Dim registration As New RegistrationForm()
                        registration.Show()
                        ' The test connection form must take this server name; it is the first
                        ' value recorded.
                        registration.servertxt.Text = "127.0.0.1"
                        Dim results As New List(Of String)
                        Dim tested As TestConnectionForm = Nothing
                        WithDialogs(Sub() registration.Button1.PerformClick(), Sub(dialog)
                                                                                   If TypeOf dialog Is TestConnectionForm Then
                                                                                       Dim test As TestConnectionForm = CType(dialog, TestConnectionForm)
                                                                                       tested = test
                                                                                       results.Add(test.txtServer.Text)
                                                                                       ' Three attempts follow: the right password and
                                                                                       ' port, a wrong password, and a port that is not a
                                                                                       ' number.
                                                                                       For Each attempt As String() In {New String() {"pass", CStr(servers.Ftp.FtpPort)}, New String() {"wrong", CStr(servers.Ftp.FtpPort)}, New String() {"pass", "port"}}
                                                                                           test.txtUser.Text = "user"
                                                                                           test.txtPassword.Text = attempt(0)
                                                                                           test.txtPort.Text = attempt(1)
                                                                                           ' The test's thread must leave the form's controls to the form's thread (but for
                                                                                           ' Mono's own message box on a refused login, which disables the other windows).
                                                                                           Control.CheckForIllegalCrossThreadCalls = attempt(0) = "pass"
                                                                                           ' Clearing the field lets the thread started by the
                                                                                           ' first click be caught. A second click while that
                                                                                           ' test runs must leave the field unchanged, or the
                                                                                           ' extra result breaks the final assert.
                                                                                           SetField(test, "threadReadMsgs", Nothing)
                                                                                           ClickButton(test, "Test")
                                                                                           Dim started As Object = Field(test, "threadReadMsgs")
                                                                                           ClickButton(test, "Test")
                                                                                           If Field(test, "threadReadMsgs") IsNot started Then results.Add("a second test started")
                                                                                           ' Waits up to 15 seconds until the test thread
                                                                                           ' exists and has finished.
                                                                                           Pump(Function() Field(test, "threadReadMsgs") IsNot Nothing AndAlso Not CType(Field(test, "threadReadMsgs"), Threading.Thread).IsAlive, 15000)
                                                                                           results.Add(test.lblActivity.Text & " / " & test.btnCancel.Text)
                                                                                       Next
                                                                                       test.Close()
                                                                                   Else
                                                                                       ClickButton(dialog, "OK")
                                                                                   End If
                                                                               End Sub)
                        ' Forms are disposed here: Mono's finalizer would dispose them on its own thread.
                        tested.Dispose()
                        registration.Close()
                        registration.Dispose()
                        ' The first entry is the server name. The rest pair each attempt's
                        ' activity text with the cancel button's caption; only the right password
                        ' on the right port succeeds.
                        Assert.Equal(New String() {"127.0.0.1", "The connection succeeded. / Done", "The connection failed. / Done", "The connection failed. / Done"}, results.ToArray())
                    End Sub)
        Finally
            Control.CheckForIllegalCrossThreadCalls = False
        End Try
    End Sub

    <Fact>
    Public Sub ChangePasswordShowsItsStringsAndChecksTheFields()
        OnOwnThread(Sub()
                        Reset()
                        Dim main As MainForm = Start()
                        ' mnuChangePswd stays hidden in the main menu, yet the form is tested when
                        ' opened directly.
                        Assert.False(main.mnuChangePswd.Visible)
                        Dim form As New ChangePasswordForm()
                        form.Show()
                        Assert.Equal("Change Password", form.Text)
                        Assert.Equal("Retype new password", form.lblRetypePass.Text)
                        form.txtOldPass.Text = "old"
                        ' With only the old password filled in, the form reports empty fields.
                        form.btnChange.PerformClick()
                        Assert.Equal("Fields have been left empty", form.lblActivity.Text)
                        form.txtNewPass.Text = "new1"
                        form.txtRetypePass.Text = "new2"
                        ' Different new and retyped passwords give the mismatch text.
                        form.btnChange.PerformClick()
                        Assert.Equal("Typed and retyped passwords are not similar", form.lblActivity.Text)
                        form.Close()
                        form.Dispose()
                        main.Close()
                    End Sub)
    End Sub

    <Fact>
    Public Sub DownloadMoreTemplatesFetchesATemplateThatTemplateSelectionThenOffers()
        ' The Finally deletes both downloaded folders, so a failed run leaves only the shipped
        ' templates behind.
        Dim downloaded As String = Path.Combine(Application.StartupPath, "templates", "Travel")
        Dim thumbnail As String = Path.Combine(Application.StartupPath, "images", "templates", "Travel")
        Try
            OnOwnThread(Sub()
                            Reset()
                            ' Emptied before Start, so the download form works from whatever this
                            ' start provides, not from a value an earlier test left.
                            MainForm.downloadServer = ""
                            Dim main As MainForm = Start()
                            Dim lists As New List(Of String)
                            WithDialogs(Sub() main.MenuItem1.PerformClick(), Sub(dialog)
                                                                                 Dim form As DownloadTemplatesForm = CType(dialog, DownloadTemplatesForm)
                                                                                 lists.Add(String.Join(",", form.lstCategories.Items.Cast(Of String)()))
                                                                                 form.lstCategories.SelectedItem = "Travel"
                                                                                 lists.Add(String.Join(",", form.lstTemplates.Items.Cast(Of String)()))
                                                                                 form.lstTemplates.SelectedItem = "Journey"
                                                                                 form.btnDownload.PerformClick()
                                                                                 ' The progress bar sits somewhere inside ftpBar, and
                                                                                 ' Single checks there is just one. "10/10" means it
                                                                                 ' finished.
                                                                                 Dim bar As GotXtraCC.XtraProgressBar = All(form.ftpBar).OfType(Of GotXtraCC.XtraProgressBar)().Single()
                                                                                 lists.Add(bar.BarValue & "/" & bar.BarMax)
                                                                                 form.Close()
                                                                             End Sub)
                            Assert.Equal(New String() {"Travel", "Journey", "10/10"}, lists.ToArray())
                            Assert.True(File.Exists(Path.Combine(downloaded, "Journey", "Template", "index.htm")))
                            Assert.True(File.Exists(Path.Combine(downloaded, "Journey", "Data", "XML", "MemberImages.xml")))
                            Assert.True(File.Exists(Path.Combine(thumbnail, "Journey.jpg")))
                            Dim categories As String() = Nothing
                            ' The template selection's list must now include the downloaded
                            ' category.
                            WithDialogs(Sub() main.mnuTemplate.PerformClick(), Sub(dialog)
                                                                                   categories = CType(dialog, frmTemplateSelection).XpListViewPanel1.XpListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
                                                                                   dialog.Close()
                                                                               End Sub)
                            Assert.Contains("Travel", categories)

                            ' Without the download server's information (the registration server was not reached) the form says so.
                            MainForm.downloadServer = ""
                            Dim unreachable As New DownloadTemplatesForm()
                            unreachable.Show()
                            ' A form created while downloadServer is empty shows this text as soon
                            ' as it is shown.
                            Assert.Equal("The download server can't be reached.", unreachable.lblActivity.Text)
                            unreachable.Dispose()
                            main.Close()
                        End Sub)
        Finally
            If Directory.Exists(downloaded) Then Directory.Delete(downloaded, True)
            If Directory.Exists(thumbnail) Then Directory.Delete(thumbnail, True)
        End Try
    End Sub
    <Fact>
    Public Sub TheProtocolCiphersFramesAndParsesEachReply()
        Dim cipher As New Security()
        ' SymDecrypt is given the ciphertext's length; the round trip must return the plain text
        ' unchanged.
        Dim sent As Byte() = cipher.SymEncrypt(Text.Encoding.ASCII.GetBytes("FTPREQUEST,K1$DUMMY"))
        Assert.Equal("FTPREQUEST,K1$DUMMY", cipher.SymDecrypt(sent, sent.Length))
        ' The parser takes the type from before the comma and splits the rest on "$". The final
        ' DUMMY field is dropped, leaving six values.
        Dim parsed As ClientMessage = New TCPLinkParser().GetMessage(Text.Encoding.ASCII.GetBytes("DownloadServerResponse,a$b$c$21$e$f$DUMMY"))
        Assert.Equal("DownloadServerResponse", parsed.MessageType)
        Assert.Equal(New Object() {"a", "b", "c", "21", "e", "f"}, parsed.MessageData.ToArray())

        Reset(registered:=False)
        ' These requests reach the registration server started by the fixture, and each records
        ' its answer in ClientConnection's shared fields.
        Dim request As New ClientRequest(New ClientConnection())
        Assert.False(request.RegistrationRequest("ftp", "mail", "address", "name", "country", "serial"))
        Assert.Equal("NOTVALIDKEY", ClientConnection.vAlreadyRegistered)
        Assert.False(request.AlreadyRegistrationRequest("ftp", "serial"))
        ' The expected text ends in a space, and the comparison is exact.
        Assert.Equal("Serial and FtpServer Mismatch ", ClientConnection.vAlreadyRegistered)
        Assert.True(request.FtpServerRequest("K1"))
        Assert.Equal("", ClientConnection.objUpload.FTPServerName)
        Assert.True(request.DownloadServerRequest())
        ' The reported download port matches the FTP server the fixture launched on 2122.
        Assert.Equal("2122", CStr(ClientConnection.objDownload.DownloadPort))
        Assert.Equal("/templates", ClientConnection.objDownload.DownloadTemplateDir)

        ' Replies read from a connection: a key is saved; a short or bad length prefix is refused.
        Dim fake As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        ' Port 0 lets the system pick a free port, which is read back from LocalEndpoint.
        fake.Start()
        ' The replies are a framed encrypted RegistrationResponse, "12" (shorter than the
        ' four-digit prefix) and "abcd0000" (a prefix that is not a number).
        For Each reply As Byte() In {Frame(cipher.SymEncrypt(Text.Encoding.ASCII.GetBytes("RegistrationResponse,KEY1$DUMMY"))), Text.Encoding.ASCII.GetBytes("12"), Text.Encoding.ASCII.GetBytes("abcd0000")}
            Dim connection As New ClientConnection()
            Dim client As New Net.Sockets.TcpClient("127.0.0.1", CType(fake.LocalEndpoint, Net.IPEndPoint).Port)
            Using server As Net.Sockets.TcpClient = fake.AcceptTcpClient()
                server.GetStream().Write(reply, 0, reply.Length)
                ' Shutting down the send side gives the client end-of-stream after the reply
                ' instead of leaving it waiting for more.
                server.Client.Shutdown(Net.Sockets.SocketShutdown.Send)
                ' The private fields are set so that ReadSrvFirstResponse reads from this socket.
                SetField(connection, "tcpClient", client)
                SetField(connection, "networkStream", client.GetStream())
                ' Only the framed reply is longer than 8 bytes (four prefix digits plus the
                ' ciphertext). "12" has 2 bytes and "abcd0000" has 8, so both are expected to
                ' fail.
                Assert.Equal(reply.Length > 8, connection.ReadSrvFirstResponse())
            End Using
            client.Close()
        Next
        fake.Stop()
        ' Reset deleted User.dat, so this file was written from the accepted KEY1 reply.
        Assert.True(File.Exists(Path.Combine(Application.StartupPath, "User.dat")))
    End Sub

    ''' <summary>
    ''' Prefixes the data with its length as four zero-padded ASCII digits. For example, 32 bytes
    ''' become "0032" followed by the data.
    ''' </summary>
    Private Shared Function Frame(ByVal data As Byte()) As Byte()
        Return Text.Encoding.ASCII.GetBytes(data.Length.ToString("D4")).Concat(data).ToArray()
    End Function
End Class
