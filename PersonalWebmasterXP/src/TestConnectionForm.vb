' Tests an FTP login from a small dialog without freezing it. The Test button shows a loading
' picture, disables itself and starts a background thread that runs CheckConnection. That thread
' reads the four boxes, tries to connect through FtpProgressBar, disconnects at once on success
' and reports each stage in the activity label. Every control change from that thread goes through
' OnUi, and the label texts come from UpdateActivityStatus. The shared ftpStr must be set before
' the form loads if the server box is to be prefilled.
Imports FtpProgressBar
Imports System.Threading
Imports Microsoft.VisualBasic
Imports System.Globalization

Public Class TestConnectionForm

    Private threadReadMsgs As Thread
    Private bThreadRunning As Boolean = False
    ''' <summary>
    ''' The captions are read from the resource set of RegistrationForm's type, in whatever UI
    ''' culture the calling thread has at lookup time.
    ''' </summary>
    Private resources As New System.Resources.ResourceManager(GetType(RegistrationForm))
    ''' <summary>
    ''' Shared by all instances of the form; Load copies it into the server box, so setting it after
    ''' Load does not change an open form.
    ''' </summary>
    Public Shared ftpStr As String = ""

    Public Sub New(ByVal frm As RegistrationForm)
        MyBase.New()

        'Das ruft die Designer-Methode auf.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs on the form's thread in that thread's UI culture; the test thread picks its own culture
    ''' instead.
    ''' </summary>
    Private Sub UpdateCaptions()
        Me.Text = resources.GetString("TestConTitle")
        Call UpdateActivityStatus("InitialMsg")
        XpLblFtpServer.Text = resources.GetString("ftpServer")
        XpLblFtpUser.Text = resources.GetString("ftpUser")
        XpLblFtpPassword.Text = resources.GetString("ftpPassword")
        XpLblFtpPort.Text = resources.GetString("ftpPort")

        btnTest.Text = resources.GetString("btnTest")
        btnCancel.Text = resources.GetString("btnCancel")

    End Sub

    Private Sub TestConnectionForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call UpdateCaptions()
        txtServer.Text = ftpStr
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click

        ' Clears a success or failure text left by an earlier test before the new one starts.
        Call UpdateActivityStatus("InitialMsg")
        LoadingPicture.Visible = True
        ' Repaints the picture at once rather than waiting for the next paint message.
        LoadingPicture.Refresh()
        ' Disabled before the test's thread starts, so a second click starts no second test.
        btnTest.Enabled = False
        Call StartThread()
    End Sub
    Public Sub StartThread()
        threadReadMsgs = New Thread(AddressOf CheckConnection)
        threadReadMsgs.Name = "ThreadRead"
        ' A test still running when the form closes does not keep the program open.
        threadReadMsgs.IsBackground = True
        bThreadRunning = True
        threadReadMsgs.Start()
    End Sub

    Private Sub CheckConnection()
        Try
            Dim strCulture As String
            ' Only the language prefix matters: "de-AT" or "de-CH" gives German texts, while
            ' "fr-FR" or any other culture gives English.
            strCulture = CultureInfo.CurrentCulture.ToString()
            If strCulture.StartsWith("de") Then
                Thread.CurrentThread.CurrentUICulture = New CultureInfo("de")
            Else
                Thread.CurrentThread.CurrentUICulture = New CultureInfo("en")
            End If
            Call UpdateActivityStatus("PreparingConnection")


            Dim ftpCon As New FtpProgressBar.FtpProgressBar
            Call UpdateActivityStatus("Connecting")
            ' The boxes are read on the form's own thread, like every control of the form here.
            Dim server As String = Nothing, user As String = Nothing, password As String = Nothing, port As String = Nothing
            ' Invoke waits until the block has run, so all four values are filled in before
            ' Connect uses them.
            OnUi(Sub()
                     server = txtServer.Text
                     user = txtUser.Text
                     password = txtPassword.Text
                     port = txtPort.Text
                 End Sub)
            ' A port box that is empty or not a number makes CInt throw, and the Catch below
            ' reports that as Failure; a refused login returns False and reports the same. On
            ' success Disconnect closes the test connection straight away.
            If ftpCon.Connect(server, user, password, CInt(port)) Then
                ftpCon.Disconnect()
                Call UpdateActivityStatus("Success")
                ' Looked up on this thread so the text follows the culture chosen above; only the
                ' assignment runs on the form's thread.
                Dim done As String = resources.GetString("TestDone")
                ' The Cancel button keeps this text for later tests, including failed ones.
                OnUi(Sub() btnCancel.Text = done)
            Else
                Call UpdateActivityStatus("Failure")
            End If

            OnUi(Sub()
                     btnTest.Enabled = True
                     LoadingPicture.Visible = False
                 End Sub)
        Catch ex As Exception
            Call UpdateActivityStatus("Failure")
            OnUi(Sub()
                     LoadingPicture.Visible = False
                     btnTest.Enabled = True
                 End Sub)
        End Try

    End Sub

    ''' <summary>
    ''' An unknown key leaves the label text unchanged but still repaints it. The text is looked up
    ''' in the calling thread's language and shown on the form's own thread.
    ''' </summary>
    Private Function UpdateActivityStatus(ByRef str As String)
        Dim text As String = Nothing
        Select Case str
            Case "InitialMsg"
                text = resources.GetString("conLabel")
            Case "PreparingConnection"
                text = resources.GetString("conLabelPreparing")
            Case "Connecting"
                text = resources.GetString("conLabelConnecting")
            Case "Success"
                text = resources.GetString("conLabelSuccess")
            Case "Failure"
                text = resources.GetString("conLabelFailed")
        End Select
        OnUi(Sub()
                 If text IsNot Nothing Then lblActivity.Text = text
                 lblActivity.Refresh()
             End Sub)
    End Function

    ''' <summary>
    ''' Changes the form's controls on the form's own thread: the test's thread calls it too, and
    ''' the form may have been closed while the test ran (then nothing is changed).
    ''' </summary>
    Private Sub OnUi(ByVal change As MethodInvoker)
        Try
            ' From the test thread InvokeRequired is True, and Invoke runs the change on the
            ' form's thread. Once the form is gone, that call throws an InvalidOperationException,
            ' which is ignored below.
            If InvokeRequired Then
                Invoke(change)
            ElseIf Not IsDisposed Then
                change()
            End If
        Catch ex As InvalidOperationException
        End Try
    End Sub

    ''' <summary>
    ''' Closing neither stops nor waits for a running test; the background flag and OnUi cover a
    ''' test that outlives the form.
    ''' </summary>
    Private Sub TestConnectionForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
    End Sub

    ''' <summary>
    ''' This and the following Load and Paint handlers have empty bodies and change nothing.
    ''' </summary>
    Private Sub XpLblFtpPassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XpLblFtpPassword.Load

    End Sub

    Private Sub lblActivity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblActivity.Load

    End Sub

    Private Sub XpLblFtpServer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XpLblFtpServer.Load

    End Sub

    Private Sub XpLblFtpUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XpLblFtpUser.Load

    End Sub

    Private Sub XpLblFtpPort_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XpLblFtpPort.Load

    End Sub

    Private Sub txtPort_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPort.Load

    End Sub

    Private Sub txtServer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtServer.Load

    End Sub

    Private Sub txtUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUser.Load

    End Sub

    Private Sub txtPassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.Load

    End Sub

    Private Sub XpTaskPanel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles XpTaskPanel1.Paint
 
    End Sub
End Class
