' A Windows Forms user control that holds one FTPClient connection and moves an FtpStatusBar child
' control as files transfer. Connect creates the client, logs it in and stores it in the ftp
' field. The listing, transfer and folder calls all use that field, so Connect must succeed before
' any of them runs. Listing helpers read DirDetails and split the entries into files or folders by
' their Dir flag. A folder upload first counts the local files into the shared Counter to size the
' bar, then walks the folder tree recursively, and each successful Upload or Download advances the
' bar by one step.
Imports EnterpriseDT.Net.Ftp

Partial Public Class FtpProgressBar
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Nothing until Connect succeeds and again after Disconnect; IsConnected tests only this
    ''' field.
    ''' </summary>
    Dim ftp As FTPClient
    ''' <summary>
    ''' Copied onto the client right after login, so changing these fields later does not affect a
    ''' connection that is already open.
    ''' </summary>
    Dim ConnectMode As FTPConnectMode = FTPConnectMode.PASV
    Dim TransferType As FTPTransferType = FTPTransferType.BINARY

    ''' <summary>
    ''' Builds a new client for the host and port (21 unless given), logs in, then applies the
    ''' stored mode and type. Only FTPException is caught: it is shown in a message box and returns
    ''' False, while any other exception reaches the caller.
    ''' </summary>
    Function Connect(ByVal URL As String, ByVal User As String, ByVal Password As String, Optional ByVal port As Integer = 21) As Boolean
        Try
            ftp = New FTPClient(URL, port)
            ftp.Login(User, Password)
            ftp.ConnectMode = Me.ConnectMode
            ftp.TransferType = Me.TransferType

            Connect = True
        Catch FtpError As FTPException
            ' A refused login leaves no connection open, and IsConnected False.
            Disconnect()
            MsgBox(FtpError.Message, MsgBoxStyle.Critical)
            Connect = False
        End Try
    End Function
    ''' <summary>
    ''' Quits without waiting for the server's reply and drops the client. When there is no client
    ''' it returns the default False.
    ''' </summary>
    Function Disconnect() As Boolean
        If IsConnected = True Then
            ftp.QuitImmediately()
            ftp = Nothing
            Disconnect = True
        End If

    End Function

    ''' <summary>
    ''' Copies every DirDetails entry, files and folders alike, into an ArrayList. Listing errors
    ''' are not caught here and reach the caller.
    ''' </summary>
    Function GetDirCompleteInfo(ByRef curDir As String) As ArrayList
        Dim dir As Array = ftp.DirDetails(curDir)
        Dim list As New ArrayList()
        Dim j As Integer

        For j = 0 To dir.Length - 1
            list.Add(dir(j))
        Next

        Return list

    End Function
    ''' <summary>
    ''' Keeps only entries whose Dir flag is set, so the result holds subfolders and no files. The
    ''' elements are read late-bound from an untyped Array.
    ''' </summary>
    Function GetDirDetails(ByRef curDir As String) As ArrayList
        Dim dir As Array = ftp.DirDetails(curDir)
        Dim list As New ArrayList()
        Dim j As Integer

        For j = 0 To dir.Length - 1
            If dir(j).Dir = True Then
                list.Add(dir(j))
            End If
        Next

        Return list

    End Function
    'Ftp Server Files
    Function GetFtpServerFiles(ByRef curDir As String) As ArrayList
        ' The listing call sits outside the Try, so a failed listing reaches the caller. Only the
        ' filtering loop is guarded, and if it fails the function shows the message and returns
        ' Nothing.
        Dim ftpFiles As Array = ftp.DirDetails(curDir)
        Dim j As Integer
        Dim ServerFiles As New ArrayList
        Try
            For j = 0 To ftpFiles.Length - 1
                If ftpFiles(j).Dir = False Then
                    ServerFiles.Add(ftpFiles(j))
                End If
            Next

            Return ServerFiles

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Function
    'This Gets Files of the Passed Directory
    Function GetFilesInDir(ByRef curDir As String) As String()
        Try
            Dim dir As Array = ftp.DirDetails(curDir)
            Dim j As Integer
            Dim i As Integer = 0
            ' The first pass counts the files so the result array can be sized exactly, and the
            ' second pass fills it in the same order.
            For j = 0 To dir.Length - 1
                If dir(j).Dir = False Then
                    i = i + 1
                End If
            Next

            ' With no matching entries this declares list(-1), which is an empty array, so callers
            ' get a zero-length result. If listing fails (a folder that is not there), the function
            ' returns an empty array too, after the message.
            Dim list(i - 1) As String

            i = 0
            For j = 0 To dir.Length - 1
                If dir(j).Dir = False Then
                    list(i) = dir(j).Name()
                    i = i + 1
                End If
            Next
            Return list

        Catch ex As Exception
            MsgBox(ex.Message)
            Return New String() {}
        End Try

    End Function
    ''' <summary>
    ''' Totals the files across six fixed subpaths of dirPath, starting from 1 rather than 0. A
    ''' missing subpath adds 0, after a message box, because GetFilesInDir returns an empty array
    ''' for it. Example: 3 files in Template, 2 in Images and every other path missing gives 1 + 3 +
    ''' 2 = 6.
    ''' </summary>
    Function GetDirectoryFilesCount(ByRef dirPath As String) As Integer
        Dim totalFilesCount As Integer = 1
        Dim FilesArray() As String
        FilesArray = GetFilesInDir(dirPath & "/Template")
        totalFilesCount = totalFilesCount + FilesArray.Length
        FilesArray = GetFilesInDir(dirPath & "/Template/Images/")
        totalFilesCount = totalFilesCount + FilesArray.Length
        FilesArray = GetFilesInDir(dirPath & "/Template/Includes/")
        totalFilesCount = totalFilesCount + FilesArray.Length
        FilesArray = GetFilesInDir(dirPath & "/Template/Includes/Language")
        totalFilesCount = totalFilesCount + FilesArray.Length
        FilesArray = GetFilesInDir(dirPath & "/Data/XML")
        totalFilesCount = totalFilesCount + FilesArray.Length
        FilesArray = GetFilesInDir(dirPath & "/Data/MemberImages/")
        totalFilesCount = totalFilesCount + FilesArray.Length

        Return totalFilesCount

    End Function
    ''' <summary>
    ''' Uses the same two-pass scheme as GetFilesInDir but keeps folder names, so a folder with no
    ''' subfolders gives a zero-length array.
    ''' </summary>
    Function GetSubFoldersInDir(ByRef curDir As String) As String()
        Try
            Dim dir As Array = ftp.DirDetails(curDir)
            Dim j As Integer
            Dim i As Integer = 0
            For j = 0 To dir.Length - 1
                If dir(j).Dir = True Then
                    i = i + 1
                End If
            Next


            Dim list(i - 1) As String

            i = 0
            For j = 0 To dir.Length - 1
                If dir(j).Dir = True Then
                    list(i) = dir(j).Name()
                    i = i + 1
                End If
            Next
            Return list

        Catch ex As Exception
            MsgBox(ex.Message)
            Return New String() {}
        End Try


    End Function

    ''' <summary>
    ''' Thin pass-throughs to the client; each one needs a connected client from Connect.
    ''' </summary>
    Function ChangeDirectory(ByRef newDir As String)
        ftp.ChDir(newDir)
    End Function
    Function GetHomeDir() As String
        GetHomeDir = ftp.Pwd()
    End Function
    Function GetServerOS() As String
        GetServerOS = ftp.GetSystem()
    End Function
    Function Upload(ByVal localFile As String, ByVal RemoteDir As String) As Boolean
        Try
            ' The remote file keeps the local file name, taken after the last backslash or slash.
            Dim EndResult() As String = localFile.Split("\"c, "/"c)

            Dim UploadedFile As String = EndResult(EndResult.Length - 1)
            ' An existing remote copy is deleted first, but only when a listed name equals the
            ' full remote path. A failed delete is ignored so that Put still runs.
            Dim CurdirFolder As String() = ftp.Dir(RemoteDir)

            Dim ftpServerfile As String
            For Each ftpServerfile In CurdirFolder
                If ftpServerfile = RemoteDir & "/" & UploadedFile Then
                    Try
                        ftp.Delete(RemoteDir & "/" & UploadedFile)
                    Catch
                    End Try
                End If
            Next
            ftp.Put(localFile, RemoteDir & "/" & UploadedFile)
            ' Advances the bar one step per uploaded file; UploaDirectory sets BarMax to the
            ' counted files, so the bar fills as the last one arrives.
            Me.FtpStatusBar.BarPerformStep(False)
            Return True

        Catch ex As Exception

            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The percentage of the bar that one file represents, set by InitializeDownloadBar; for
    ''' example, 4 files give 25.
    ''' </summary>
    Dim downloadStep As Double
    ''' <summary>
    ''' Saves the remote file under LocalDir with the name after its last slash, so "/www/a.txt"
    ''' with "C:\tmp" writes "C:\tmp\a.txt". Errors return False with no message, unlike Upload.
    ''' </summary>
    Function Download(ByVal RemoteFile As String, ByVal LocalDir As String) As Boolean
        Try
            Dim EndResult() As String = RemoteFile.Split("/")
            Dim FTPFileName As String = EndResult(EndResult.Length - 1)

            ftp.Get(LocalDir & "\" & FTPFileName, RemoteFile)
            Me.FtpStatusBar.BarPerformStep(False)
            Return True
        Catch

            Return False

        End Try
    End Function
    ''' <summary>
    ''' Any error becomes False. UploaDirectory relies on this to decide whether to check that the
    ''' folder exists.
    ''' </summary>
    Function MakeDir(ByVal dir As String) As Boolean
        Try
            ftp.MkDir(dir)
            Return True
        Catch e As Exception
            Return False
        End Try
    End Function
    Function DeleteDirectory(ByRef dirPath As String)
        Try
            ftp.RmDir(dirPath)
            Return True
        Catch ex As Exception

            Return False
        End Try
    End Function
    Function DeleteFile(ByRef filePath As String)
        Try
            ftp.Delete(filePath)
            Return True
        Catch ex As Exception

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends a SITE command and returns the client's result; exceptions are shown in a message box
    ''' and give False.
    ''' </summary>
    Function RunCommand(ByVal Command As String) As Boolean
        Try
            If ftp.Site(Command) = True Then
                Return True
            Else
                Return False
            End If
        Catch Ex As Exception
            MsgBox(Ex.Message)
            Return False
        End Try

    End Function
    ReadOnly Property IsConnected() As Boolean
        Get
            If ftp Is Nothing Then
                Return False
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Running file total filled by CountFiles; UploaDirectory resets it to 0 before each count.
    ''' </summary>
    Dim Counter As Integer = 0
    Private Function UploadDIR(ByVal localDir As String, ByVal RemoteDir As String) As Boolean
        Dim remoteSubdirs() As String = IO.Directory.GetDirectories(localDir)
        Dim localSubdirs() As String = IO.Directory.GetDirectories(localDir)
        ' remoteSubdirs holds the remote path of each local subfolder, at the same index as localSubdirs.
        ' Example: localDir "C:\site" and RemoteDir "/www" turn "C:\site\img" into "/www\img",
        ' then "/www/img".
        ReplaceAll(localDir, RemoteDir, remoteSubdirs)

        ReplaceAll("\", "/", remoteSubdirs)
        ReplaceAll("//", "/", remoteSubdirs)
        ' icount must advance exactly once per subfolder to keep both arrays aligned.
        Dim icount As Integer = 0

        Dim myFile() As String

        'Upload Files in root directory
        UploadDIR = True
        ' The result starts True and is only ever lowered, so one failed file makes the whole
        ' result False while the walk continues over the rest.
        myFile = IO.Directory.GetFiles(localDir)
        For Each ui As String In myFile
            If Not Upload(ui, RemoteDir) Then UploadDIR = False

        Next
        Dim subdirFiles As String()
        Dim ul As String

        'Loop Through Dirs, Create Them and Upload the Files to Them
        For Each s As String In localSubdirs

            ' The result of MakeDir is ignored, so a remote folder that already exists is reused.
            MakeDir(remoteSubdirs(icount))

            subdirFiles = IO.Directory.GetFiles(s)
            Dim sublocalSubDirs() As String = IO.Directory.GetDirectories(s)
            ' A folder with folders of its own has its files uploaded by the recursive call below.
            If sublocalSubDirs.Length = 0 Then
                For Each ul In subdirFiles
                    If Not Upload(ul, remoteSubdirs(icount)) Then UploadDIR = False
                Next
            End If

            'Recursive Way
            If sublocalSubDirs.Length > 0 Then
                ' The recursive call uploads the files of s as its own root files, then handles
                ' its subfolders.
                If Not UploadDIR(s, remoteSubdirs(icount)) Then UploadDIR = False
            End If
            icount = icount + 1
        Next

    End Function

    ''' <summary>
    ''' Downloads only the files directly inside RemoteDir, building each remote path as RemoteDir
    ''' followed by the file name and skipping empty names.
    ''' </summary>
    Function DownloadDIR(ByVal localDir As String, ByVal RemoteDir As String) As Boolean
        Dim myDirs() As String = Me.GetSubFoldersInDir(RemoteDir)
        Dim localSubdirs() As String = GetSubFoldersInDir(RemoteDir)

        Dim myFiles() As String

        myFiles = GetFilesInDir(RemoteDir)
        For Each fi As String In myFiles
            If Not fi = "" Then
                Download(RemoteDir & fi, localDir)
            End If
        Next

    End Function
    ''' <summary>
    ''' Sizes the bar for totalFiles steps of 1 and sets it back to zero.
    ''' </summary>
    Function InitializeDownloadBar(ByVal totalFiles As Integer)
        Me.FtpStatusBar.BarMax = totalFiles
        Me.FtpStatusBar.BarMin = 0
        Me.FtpStatusBar.BarStep = 1
        downloadStep = 100 / totalFiles
        Me.FtpStatusBar.BarValue = 0
    End Function

    ''' <summary>
    ''' Resets the value and step but leaves BarMax as it was, so the caller must set the maximum.
    ''' </summary>
    Function InitializeBar()
        Me.FtpStatusBar.BarMin = 0
        Me.FtpStatusBar.BarValue = 0
        Me.FtpStatusBar.BarStep = 1
    End Function
    Function UploaDirectory(ByVal localDir As String, ByVal RemoteDir As String, Optional ByVal WithCover As Boolean = False) As Boolean
        ' Converts slashes to backslashes and drops one trailing backslash, so the last Split part
        ' is the folder name. Example: "C:/site/" becomes "C:\site", and with WithCover and
        ' RemoteDir "/www" the upload goes to "/www/site".
        localDir = localDir.Replace("/", "\")

        If localDir.LastIndexOf("\") = localDir.Length - 1 Then
            localDir = localDir.Substring(0, localDir.Length - 1)
        End If
        RemoteDir = RemoteDir.Replace("\", "/")
        Counter = 0
        ' Counting runs before any transfer so that BarMax is known up front.
        CountFiles(localDir)

        Me.FtpStatusBar.BarMax = Counter
        Me.FtpStatusBar.BarMin = 0
        Me.FtpStatusBar.BarStep = 1
        Me.FtpStatusBar.BarValue = 0
        If WithCover = True Then
            Dim EndResult() As String = localDir.Split("\")
            RemoteDir = RemoteDir & "/" & EndResult(EndResult.Length - 1)
            ' The folder may be there from an earlier upload: its files are then replaced. Else
            ' listing it throws the server's error, as making it did.
            If Not MakeDir(RemoteDir) Then ftp.DirDetails(RemoteDir)
            UploaDirectory = UploadDIR(localDir, RemoteDir)
        Else
            UploaDirectory = UploadDIR(localDir, RemoteDir)

        End If
    End Function
    ''' <summary>
    ''' Adds the files of localdir, and recursively of every folder below it, to Counter. Example: 2
    ''' files plus a subfolder holding 3 files adds 5.
    ''' </summary>
    Function CountFiles(ByVal localdir As String)
        Dim myDirs() As String = IO.Directory.GetDirectories(localdir)
        Dim ListCount As Integer = IO.Directory.GetFiles(localdir).Length

        Counter = Counter + ListCount
        For Each s As String In myDirs
            CountFiles(s)

        Next
    End Function
    ''' <summary>
    ''' Replaces OldExpression with NewExpression in each element in place and returns the number of
    ''' elements.
    ''' </summary>
    Private Function ReplaceAll(ByVal OldExpression As String, ByVal NewExpression As String, ByRef Str() As String) As Integer
        Dim index As Integer = 0
        Dim ui As String
        For Each ui In Str
            Str(index) = ui.Replace(OldExpression, NewExpression)
            index = index + 1
        Next
        Return index
    End Function

End Class
