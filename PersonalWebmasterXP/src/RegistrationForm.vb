' Registers the user with a server and lets them first test that server's connection. The register
' handler passes the server, email, address, name, country and serial fields to the controller's
' RegistrationRequest. On True it reports success and closes the form. On False it shows
' ClientConnection.vAlreadyRegistered and keeps the form open. The test handler stores the server
' text in TestConnectionForm.ftpStr before creating that dialog, shows it modally, then disposes
' it. The public iLoginStatus starts at vbLoginFailed, and nothing here changes it.
Partial Public Class RegistrationForm

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public iLoginStatus As Integer = ClientConnection.vbLoginFailed
    Dim clientController As New ClientMessageController

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub RegistrationForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Register User: sends the registration request; the server's key is then saved to User.dat.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If clientController.clientReq.RegistrationRequest(servertxt.Text, Emailtxt.Text, AddressTxt.Text, nametxt.Text, countrytxt.Text, serialtxt.Text) Then
            MsgBox("The registration succeeded.", MsgBoxStyle.Information, "Melretra Personal Edition 1.0")
            Me.Close()
        Else
            MsgBox(ClientConnection.vAlreadyRegistered, MsgBoxStyle.Exclamation, "Melretra Personal Edition 1.0")
        End If
    End Sub

    ''' <summary>
    ''' Test Connection: tests the FTP server of the server box.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        TestConnectionForm.ftpStr = servertxt.Text
        Dim frm As New TestConnectionForm(Me)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

End Class
