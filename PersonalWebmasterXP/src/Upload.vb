Imports System.Threading
Imports SteepValley.Windows.Forms.ThemedControls

''' <summary>
''' The upload page: uploads the site, the chosen template's folder and the program's Data folder,
''' into a folder of an FTP server on a background thread, with the FtpProgressBar showing progress.
''' </summary>
Partial Public Class Upload
    Private uploadThread As Thread

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        UpdateUploadBarColors()
    End Sub

    Private Sub Upload_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load, Me.VisibleChanged
        If Visible AndAlso MainForm.UserRegFTPServer <> "" AndAlso txtServer.Text = "" Then
            txtServer.Text = MainForm.UserRegFTPServer
        End If
        If Visible AndAlso Not MainForm.IsConnectedToInternet Then
            lblActivity.Text = "There is no connection to the Internet."
        End If
    End Sub

    ''' <summary>
    ''' Tells what happens; the Upload button is enabled again once the upload has finished.
    ''' </summary>
    Private Sub Report(ByVal text As String, Optional ByVal finished As Boolean = False)
        ' Nothing is told once the page is gone (the window was closed).
        If IsDisposed OrElse Not IsHandleCreated Then Return
        If InvokeRequired Then
            BeginInvoke(New Action(Of String, Boolean)(AddressOf Report), text, finished)
        Else
            lblActivity.Text = text
            btnUpload.Enabled = finished
        End If
    End Sub

    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        If Not MainForm.IsConnectedToInternet Then
            lblActivity.Text = "There is no connection to the Internet."
            Return
        End If
        If uploadThread IsNot Nothing AndAlso uploadThread.IsAlive Then Return
        btnUpload.Enabled = False
        uploadThread = New Thread(AddressOf UploadSite)
        uploadThread.IsBackground = True
        uploadThread.Start(New String() {txtServer.Text, txtUser.Text, txtPassword.Text, txtPort.Text, txtRemoteDir.Text})
    End Sub

    ''' <summary>
    ''' Uploads templates\category\template into the remote folder and Data into its Data folder.
    ''' </summary>
    Private Sub UploadSite(ByVal settings As Object)
        Dim values() As String = CType(settings, String())
        Dim remote As String = values(4).TrimEnd("/"c)
        Dim myds As MyXmlClass = MyXmlClass.CreateInstance()
        Try
            Report("Connecting to " & values(0) & " ...")
            If Not IsNumeric(values(3)) OrElse Not ftpBar.Connect(values(0), values(1), values(2), CInt(values(3))) Then
                Report("The upload failed: could not log in to " & values(0) & ".", True)
                Return
            End If
            Dim template As String = IO.Path.Combine(Application.StartupPath, "templates", myds.GetUserTemplateCategory(), myds.GetUserTemplateName())
            Report("Uploading the template ...")
            ftpBar.MakeDir(remote & "/")
            ftpBar.UploaDirectory(template, remote & "/")
            Report("Uploading the data ...")
            ftpBar.MakeDir(remote & "/Data")
            ftpBar.UploaDirectory(IO.Path.Combine(Application.StartupPath, "Data"), remote & "/Data")
            ftpBar.Disconnect()
            Report("The site was uploaded.", True)
        Catch ex As Exception
            Report("The upload failed: " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Lets a running upload end before the program does. It is not aborted: FtpProgressBar's Upload
    ''' would report the abort, and under Mono go on with the next file, in a message box each.
    ''' </summary>
    Public Sub StopThread()
        If uploadThread IsNot Nothing AndAlso uploadThread.IsAlive Then
            uploadThread.Join()
        End If
    End Sub

    ''' <summary>
    ''' The page and its bar take the colours of MainForm.AppTheme.
    ''' </summary>
    Public Sub UpdateUploadBarColors()
        Select Case MainForm.AppTheme
            Case ThemeStyle.HomeStead
                ftpBar.ForeColor = Color.FromArgb(120, 140, 70)
            Case ThemeStyle.Metallic
                ftpBar.ForeColor = Color.FromArgb(130, 135, 155)
            Case ThemeStyle.Unthemed
                ftpBar.ForeColor = SystemColors.Highlight
            Case Else
                ftpBar.ForeColor = Color.FromArgb(40, 91, 197)
        End Select
        lblActivity.ForeColor = ftpBar.ForeColor
    End Sub
End Class
