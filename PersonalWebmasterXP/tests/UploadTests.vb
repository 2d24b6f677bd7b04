Imports SteepValley.Windows.Forms.ThemedControls

''' <summary>
''' As an xUnit class fixture, one Servers instance is shared by every test here, so a test that
''' stops HTTP must start it again.
''' </summary>
Public Class UploadTests
    Implements IClassFixture(Of Servers)

    Private ReadOnly servers As Servers

    Public Sub New(ByVal servers As Servers)
        Me.servers = servers
    End Sub

    Private Shared Function Page(ByVal main As MainForm) As Upload
        ' Expanding the Upload task box shows the page. Single with Visible picks the one shown
        ' and fails if there is not exactly one.
        main.XpTaskBoxUpload.Expand()
        Return main.XpOutlookPane2.Controls.OfType(Of Upload)().Single(Function(u) u.Visible)
    End Function

    Private Sub Fill(ByVal upload As Upload, ByVal password As String, ByVal remote As String)
        upload.txtServer.Text = "127.0.0.1"
        upload.txtUser.Text = "user"
        upload.txtPassword.Text = password
        ' The port comes from the fixture, which picks it at random for each run.
        upload.txtPort.Text = CStr(servers.FtpPort)
        upload.txtRemoteDir.Text = remote
    End Sub

    <Fact>
    Public Sub TheUploadPageUploadsTheTemplateAndTheData()
        OnOwnThread(Sub()
                        Reset()
                        Dim main As MainForm = Start()
                        Dim upload As Upload = Page(main)
                        Assert.Equal("Upload", upload.Tag)
                        Assert.True(MainForm.IsConnectedToInternet)
                        ' The remote folder /site is created on the server side first, because the
                        ' upload writes into it.
                        Directory.CreateDirectory(Path.Combine(servers.FtpRoot, "site"))
                        Fill(upload, "pass", "/site")
                        upload.btnUpload.PerformClick()
                        ' Waits up to 20000 ms, and on failure the last activity text becomes the
                        ' message.
                        Assert.True(Pump(Function() upload.lblActivity.Text = "The site was uploaded.", 20000), upload.lblActivity.Text)
                        Dim site As String = Path.Combine(servers.FtpRoot, "site")
                        Assert.True(File.Exists(Path.Combine(site, "Template", "index.htm")))
                        Assert.True(File.Exists(Path.Combine(site, "Data", "XML", "MemberImages.xml")))
                        ' The uploaded file.xml must match the local data file byte for byte as
                        ' text.
                        Assert.Equal(File.ReadAllText(DataFile), File.ReadAllText(Path.Combine(site, "Data", "XML", "file.xml")))
                        Dim bar As GotXtraCC.XtraProgressBar = All(upload.ftpBar).OfType(Of GotXtraCC.XtraProgressBar)().Single()
                        ' A finished upload leaves the progress bar full.
                        Assert.Equal(bar.BarMax, bar.BarValue)
                        main.Close()
                    End Sub)
    End Sub

    <Fact>
    Public Sub FtpUtilityLeavesNoConnectionAfterARefusedLogin()
        OnOwnThread(Sub()
                        Dim utility As New FtpUtility()
                        ' A refused login shows a dialog, answered OK. Afterwards Connect has
                        ' returned False and IsConnected must be False as well.
                        WithDialogs(Sub() Assert.False(utility.Connect("127.0.0.1", "user", "wrong", servers.FtpPort)), Sub(dialog) ClickButton(dialog, "OK"))
                        Assert.False(utility.IsConnected)
                    End Sub)
    End Sub

    <Fact>
    Public Sub AWrongPasswordFailsAndWithoutTheTestDomainThereIsNoConnection()
        OnOwnThread(Sub()
                        Reset()
                        Dim main As MainForm = Start()
                        Dim upload As Upload = Page(main)
                        Fill(upload, "wrong", "/")
                        WithDialogs(Sub()
                                        upload.btnUpload.PerformClick()
                                        Pump(Function() upload.lblActivity.Text.StartsWith("The upload failed"), 20000)
                                    End Sub, Sub(dialog) ClickButton(dialog, "OK"))
                        Assert.StartsWith("The upload failed", upload.lblActivity.Text)

                        ' With the HTTP server down, IsConnectedToInternet turns False. Reopening
                        ' the page refreshes its label, and Finally restarts HTTP for the other
                        ' tests sharing the fixture.
                        servers.StopHttp()
                        Try
                            main.XpTaskBoxHome.Expand()
                            upload = Page(main)
                            Assert.False(MainForm.IsConnectedToInternet)
                            Assert.Equal("There is no connection to the Internet.", upload.lblActivity.Text)
                        Finally
                            servers.StartHttp()
                        End Try
                        main.Close()
                    End Sub)
    End Sub

    <Fact>
    Public Sub ClosingTheWindowLetsTheUploadEndAndAThemeRecoloursThePage()
        OnOwnThread(Sub()
                        Reset()
                        Dim main As MainForm = Start()
                        Dim upload As Upload = Page(main)
                        ' Choosing Metallic raises a question answered No, and the page's bar is
                        ' recoloured to 130, 135, 155.
                        WithDialogs(Sub() main.mnuMetallic.PerformClick(), Sub(dialog) ClickButton(dialog, "No"))
                        Assert.Equal(Color.FromArgb(130, 135, 155), upload.ftpBar.ForeColor)
                        Fill(upload, "pass", "/")
                        upload.btnUpload.PerformClick()
                        ' uploadThread is private, so Field reads it by reflection.
                        Dim worker As Threading.Thread = CType(Field(upload, "uploadThread"), Threading.Thread)
                        main.Close()
                        ' Close must end the upload thread before it returns, and the window must
                        ' be disposed.
                        Assert.False(worker.IsAlive)
                        Assert.True(main.IsDisposed)
                    End Sub)
    End Sub
End Class
