' Wraps an FTP client from the EnterpriseDT library to log in, upload single files or whole folder
' trees, download files, create remote folders and send SITE commands. Connect must run first
' because it creates the client that every other method uses through the shared ftp field;
' Disconnect clears that field, and IsConnected only tests it for Nothing. UploadDIR turns local
' folder paths into remote ones, creates each remote folder and passes each file to Upload,
' recursing into subfolders that hold folders. The icount and Counter totals grow across calls and
' are never reset in this class.
Imports System
Imports EnterpriseDT
Imports EnterpriseDT.Net

Public Class FtpUtility
    Dim ftp As EnterpriseDT.Net.Ftp.FTPClient
    ''' <summary>
    ''' Passive mode and binary type are applied to each new client in Connect, after login
    ''' succeeds.
    ''' </summary>
    Dim ConnectMode As EnterpriseDT.Net.Ftp.FTPConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.PASV
    Dim TransferType As EnterpriseDT.Net.Ftp.FTPTransferType = EnterpriseDT.Net.Ftp.FTPTransferType.BINARY
    Public icount As Integer = 0


    ''' <summary>
    ''' Returns True only when login succeeds. Only FTPException is caught, so any other exception
    ''' from creating the client or logging in reaches the caller.
    ''' </summary>
    Public Function Connect(ByVal URL As String, ByVal User As String, ByVal Password As String, Optional ByVal port As Integer = 21) As Boolean
        Try
            ftp = New EnterpriseDT.Net.Ftp.FTPClient(URL, port)
            ftp.Login(User, Password)
            ftp.ConnectMode = ConnectMode
            ftp.TransferType = TransferType
            Return True
        Catch e As EnterpriseDT.Net.Ftp.FTPException
            ' A refused login leaves no connection open, and IsConnected False.
            Disconnect()
            MsgBox(e.Message, MsgBoxStyle.Critical, "Melretra Personal Edition 1.0")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when a client existed; otherwise the function ends without an assignment
    ''' and returns the Boolean default, False.
    ''' </summary>
    Public Function Disconnect() As Boolean
        If Me.IsConnected = True Then
            ftp.QuitImmediately()
            ftp = Nothing
            Return True
        End If

    End Function

    ''' <summary>
    ''' The local name is the text after the last backslash, so "C:\site\index.htm" sent to "/www"
    ''' is stored as "/www/index.htm". Any error shows its message and returns False, and icount
    ''' rises only after a successful Put.
    ''' </summary>
    Public Function Upload(ByVal localFile As String, ByVal RemoteDir As String) As Boolean

        Try
            Dim tempstr() As String = localFile.Split("\")
            Dim localname As String = tempstr(tempstr.Length - 1)
            Dim Dir() As String = ftp.Dir(RemoteDir)
            Dim file As String
            For Each file In Dir
                ' A listing entry matches only if it equals the full remote path, directory prefix
                ' included. A failed delete is ignored and Put is still attempted.
                If file = RemoteDir & "/" & localname Then
                    Try
                        ftp.Delete(RemoteDir & "/" & localname)
                    Catch
                    End Try
                End If
            Next
            ftp.Put(localFile, RemoteDir & "/" & localname)
            icount += 1
            Return True
        Catch e As Exception
            MsgBox(e.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The saved name is the text after the last "/", so "/www/a.jpg" with LocalDir "C:\dl" becomes
    ''' "C:\dl\a.jpg". Every error is swallowed silently and gives False.
    ''' </summary>
    Public Function Download(ByVal RemoteFile As String, ByVal LocalDir As String) As Boolean

        Try
            Dim tempstr() As String = RemoteFile.Split("/")
            Dim remotename As String = tempstr(tempstr.Length - 1)
            ftp.Get(LocalDir & "\" & remotename, RemoteFile)
            Return True
        Catch
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Any exception gives False with no message; UploadDIR ignores this result and still uploads
    ''' into the folder.
    ''' </summary>
    Public Function MakeDir(ByVal dir As String) As Boolean
        Try
            ftp.MkDir(dir)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The result is whatever the client's Site call reports; only an exception shows a message.
    ''' </summary>
    Public Function RunCommand(ByVal Command As String) As Boolean
        Try
            If ftp.Site(Command) = True Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    Public ReadOnly Property IsConnected() As Boolean
        Get
            If ftp Is Nothing Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property


    ''' <summary>
    ''' FtpDir keeps local subfolder paths while NewDir is rewritten into remote paths, and counter
    ''' pairs the two arrays by index. The result starts True and is set to False by any failed
    ''' upload, but the loops still run to the end.
    ''' </summary>
    Public Function UploadDIR(ByVal localDir As String, ByVal RemoteDir As String) As Boolean

        Dim NewDir() As String = System.IO.Directory.GetDirectories(localDir)
        Dim FtpDir() As String = System.IO.Directory.GetDirectories(localDir)
        ReplaceAll(localDir, RemoteDir, NewDir)
        ' With localDir "C:\site" and RemoteDir "/www/", "C:\site\img" becomes "/www/\img", then
        ' "/www//img" here, and "/www/img" after the next step.
        ReplaceAll("\", "/", NewDir)
        ReplaceAll("//", "/", NewDir)
        Dim counter As Integer = 0
        Dim Files() As String = System.IO.Directory.GetFiles(localDir)
        Dim i As String
        UploadDIR = True
        For Each i In Files
            If Not Upload(i, RemoteDir) Then UploadDIR = False
        Next
        Dim i2 As String
        For Each i2 In FtpDir
            MakeDir(NewDir(counter))
            Dim Files2() As String = System.IO.Directory.GetFiles(i2)

            Dim i3 As String
            Dim DirectOnly() As String = System.IO.Directory.GetDirectories(i2)
            ' A folder with folders of its own has its files uploaded by the recursive call below.
            If DirectOnly.Length = 0 Then
                For Each i3 In Files2
                    If Not Upload(i3, NewDir(counter)) Then UploadDIR = False
                Next
            End If
            ' The recursive call uploads this folder's own files and then walks its subfolders, so
            ' no file is uploaded twice.
            If DirectOnly.Length > 0 Then
                If Not UploadDIR(i2, NewDir(counter)) Then UploadDIR = False
            End If
            counter += 1
        Next

    End Function


    ''' <summary>
    ''' Running total that CountFiles adds to; a caller must zero it to count one tree on its own.
    ''' </summary>
    Public Counter As Integer
    ''' <summary>
    ''' Adds the file count of localdir and, recursively, of every folder below it to Counter. No
    ''' value is assigned to the function, so it returns Nothing.
    ''' </summary>
    Public Function CountFiles(ByVal localdir As String)

        Dim ftpDir() As String = System.IO.Directory.GetDirectories(localdir)

        Counter += System.IO.Directory.GetFiles(localdir).Length
        Dim i2 As String
        For Each i2 In ftpDir
            CountFiles(i2)
        Next

    End Function

    ''' <summary>
    ''' Writes each replaced string back into the array by index. The return value is the element
    ''' count, which UploadDIR ignores.
    ''' </summary>
    Private Function ReplaceAll(ByVal OldExpression As String, ByVal NewExpression As String, ByRef Str() As String) As Integer
        Dim pos As Integer = 0
        Dim s As String
        For Each s In Str
            Str(pos) = s.Replace(OldExpression, NewExpression)
            pos += 1
        Next


        Return pos
    End Function
End Class
