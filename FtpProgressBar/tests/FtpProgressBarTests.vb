''' <summary>
''' Tests FtpProgressBar against a real FTP server. xUnit shares one FtpServer across the whole
''' class through the class fixture, but builds a new test object, and so a new unconnected bar, for
''' each test. Because the server and its root are shared, each test works in a remote folder of its
''' own ("info", "list", "tpl", "files", ...). Local trees come from MakeTree. Results are checked
''' through the bar's return values, the files on both sides, the inner progress control and the
''' server's log. Calls that make the control show a message box go through
''' FtpServer.ClosingDialogs.
''' </summary>
Public Class FtpProgressBarTests
    Implements IClassFixture(Of FtpServer)

    Private ReadOnly server As FtpServer
    Private ReadOnly bar As New Global.FtpProgressBar.FtpProgressBar()

    Public Sub New(ByVal server As FtpServer)
        Me.server = server
    End Sub

    Private Function Connected() As Global.FtpProgressBar.FtpProgressBar
        ' The credentials match the server's -u user -P pass. The assert stops a failed login from
        ' showing up later as an unrelated failure.
        Assert.True(bar.Connect("127.0.0.1", "user", "pass", server.Port))
        Return bar
    End Function

    Private ReadOnly Property Progress() As GotXtraCC.XtraProgressBar
        Get
            ' Reads the bar's first child control. The cast throws if that child is not an
            ' XtraProgressBar.
            Return CType(bar.Controls(0), GotXtraCC.XtraProgressBar)
        End Get
    End Property

    Private Function MakeTree(ByVal ParamArray files() As String) As String
        ' A new GUID-named folder per call keeps the tests' local files apart. With no files, the
        ' folder is not created (see DownloadDirFetchesTheFilesOfAFolder).
        Dim dir As String = Path.Combine(Path.GetTempPath(), "local" & Guid.NewGuid().ToString("N"))
        For Each f As String In files
            ' Creates every missing parent level, e.g. inc and inc/lang for "inc/lang/en.xml".
            ' Each file's text is its own relative path, which later asserts compare against.
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(dir, f)))
            File.WriteAllText(Path.Combine(dir, f), f)
        Next
        Return dir
    End Function

    <Fact>
    Public Sub ConnectAndDisconnect()
        Assert.True(Connected().IsConnected)
        bar.Disconnect()
        Assert.False(bar.IsConnected)
    End Sub

    <Fact>
    Public Sub BadLoginReturnsFalseAfterTheMessage()
        ' The control shows a message before returning False, so ClosingDialogs closes it.
        Assert.False(FtpServer.ClosingDialogs(Function() bar.Connect("127.0.0.1", "user", "wrong", server.Port)))
        Assert.False(bar.IsConnected)
    End Sub

    <Fact>
    Public Sub ServerInformationAndDirectoryChange()
        Directory.CreateDirectory(Path.Combine(server.Root, "info"))
        Connected()
        ' The server's system reply contains UNIX. Right after login, GetHomeDir returns "/";
        ' after ChangeDirectory it returns "/info".
        Assert.Contains("UNIX", bar.GetServerOS())
        Assert.Equal("/", bar.GetHomeDir())
        bar.ChangeDirectory("/info")
        Assert.Equal("/info", bar.GetHomeDir())
    End Sub

    <Fact>
    Public Sub ListingsSplitFilesAndFolders()
        Dim root As String = Path.Combine(server.Root, "list")
        Directory.CreateDirectory(Path.Combine(root, "sub"))
        File.WriteAllText(Path.Combine(root, "a.txt"), "a")
        Connected()
        ' /list holds a.txt and the folder sub. The complete listing counts both, while the other
        ' calls split them into folders and files.
        Assert.Equal(2, bar.GetDirCompleteInfo("/list").Count)
        Assert.Equal("sub", bar.GetDirDetails("/list")(0).Name)
        Assert.Equal("a.txt", bar.GetFtpServerFiles("/list")(0).Name)
        Assert.Equal(New String() {"a.txt"}, bar.GetFilesInDir("/list"))
        Assert.Equal(New String() {"sub"}, bar.GetSubFoldersInDir("/list"))
        Assert.Empty(bar.GetFilesInDir("/list/sub"))
    End Sub

    <Fact>
    Public Sub DirectoryFilesCountStartsAtOneOverTheTemplateLayout()
        Dim tpl As String = Path.Combine(server.Root, "tpl")
        For Each f As String In {"Template/index.htm", "Template/Images/a.gif", "Template/Includes/Language/en.xml", "Data/XML/MemberImages.xml", "Data/MemberImages/home.jpg", "Data/MemberImages/logo.jpg"}
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(tpl, f)))
            File.WriteAllText(Path.Combine(tpl, f), "x")
        Next
        Directory.CreateDirectory(Path.Combine(tpl, "Template/Includes"))
        ' Six files plus one gives 7.
        Assert.Equal(7, Connected().GetDirectoryFilesCount("/tpl"))
        ' A template without one of the folders is counted without it (after the server's message).
        Directory.Delete(Path.Combine(tpl, "Data", "MemberImages"), True)
        ' Deleting Data/MemberImages removes its two jpgs: four files plus one gives 5, after the
        ' server's message is closed.
        Assert.Equal(5, FtpServer.ClosingDialogs(Function() bar.GetDirectoryFilesCount("/tpl")))
    End Sub

    <Fact>
    Public Sub UploadAndDownloadOneFileStepTheBar()
        Dim local As String = MakeTree("up.txt")
        Directory.CreateDirectory(Path.Combine(server.Root, "files"))
        ' The bar's maximum is 10. The upload and the download each step it once, so the value
        ' ends at 2.
        Connected().InitializeDownloadBar(10)
        Assert.True(bar.Upload(Path.Combine(local, "up.txt"), "/files"))
        Assert.Equal("up.txt", File.ReadAllText(Path.Combine(server.Root, "files", "up.txt")))
        ' local\sub does not exist beforehand, and the file is still found there afterwards.
        Assert.True(bar.Download("/files/up.txt", Path.Combine(local, "sub")))
        Assert.Equal("up.txt", File.ReadAllText(Path.Combine(local, "sub", "up.txt")))
        Assert.Equal(2, Progress.BarValue)
    End Sub

    <Fact>
    Public Sub UploadOfAMissingFileShowsTheErrorAndReturnsFalse()
        Connected()
        ' The missing local file shows an error message, then Upload returns False.
        Assert.False(FtpServer.ClosingDialogs(Function() bar.Upload("/nonexistent/file.txt", "/")))
    End Sub

    <Fact>
    Public Sub UploaDirectoryRecreatesTheTreeAndFillsTheBar()
        Dim local As String = MakeTree("index.htm", "img/a.gif", "img/b.gif", "inc/inc.css", "inc/lang/en.xml")
        Directory.CreateDirectory(Path.Combine(server.Root, "site"))
        Assert.True(Connected().UploaDirectory(local, "/site", True))
        ' With True, the tree lands under /site/<name of the local folder>.
        Dim remote As String = Path.Combine(server.Root, "site", Path.GetFileName(local))
        For Each f As String In {"index.htm", "img/a.gif", "img/b.gif", "inc/inc.css", "inc/lang/en.xml"}
            Assert.Equal(f, File.ReadAllText(Path.Combine(remote, f)))
        Next
        ' Maximum and value both equal the five files, across three folder levels.
        Assert.Equal(5, Progress.BarMax)
        Assert.Equal(5, Progress.BarValue)
        ' Each file once, a folder with folders of its own included.
        Assert.Equal(5, server.Stored(remote))

        ' Again, into the folder the first upload made: the files are replaced.
        File.WriteAllText(Path.Combine(local, "inc", "inc.css"), "changed")
        ' Uploading into the same place again overwrites the existing files.
        Assert.True(bar.UploaDirectory(local, "/site", True))
        Assert.Equal("changed", File.ReadAllText(Path.Combine(remote, "inc", "inc.css")))
    End Sub

    <Fact>
    Public Sub DownloadDirFetchesTheFilesOfAFolder()
        Dim remote As String = Path.Combine(server.Root, "down")
        Directory.CreateDirectory(Path.Combine(remote, "sub"))
        File.WriteAllText(Path.Combine(remote, "one.txt"), "1")
        File.WriteAllText(Path.Combine(remote, "two.txt"), "2")
        Dim local As String = MakeTree()
        ' MakeTree() with no files only returns a path, so the folder is made here.
        Directory.CreateDirectory(local)
        Connected().DownloadDIR(local, "/down/")
        ' Names are sorted because the listing order is not fixed.
        Assert.Equal(New String() {"one.txt", "two.txt"}, Directory.GetFiles(local).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
    End Sub

    <Fact>
    Public Sub MakeAndDeleteDirectoriesAndFiles()
        Connected()
        Assert.True(bar.MakeDir("/made"))
        ' Making a folder that already exists returns False.
        Assert.False(bar.MakeDir("/made"))
        File.WriteAllText(Path.Combine(server.Root, "made", "f.txt"), "f")
        ' The file written straight into the server root makes the folder non-empty, so deleting
        ' it fails until the file is gone.
        Assert.False(bar.DeleteDirectory("/made"))
        Assert.True(bar.DeleteFile("/made/f.txt"))
        Assert.False(bar.DeleteFile("/made/f.txt"))
        Assert.True(bar.DeleteDirectory("/made"))
        Assert.False(Directory.Exists(Path.Combine(server.Root, "made")))
    End Sub

    <Fact>
    Public Sub RunCommandSendsSite()
        File.WriteAllText(Path.Combine(server.Root, "site.txt"), "s")
        Connected()
        ' An existing file accepts CHMOD; an unknown command gives False.
        Assert.True(bar.RunCommand("CHMOD 600 /site.txt"))
        Assert.False(bar.RunCommand("NOSUCHCOMMAND"))
    End Sub
End Class
