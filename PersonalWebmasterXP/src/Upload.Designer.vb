Partial Public Class Upload
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents lblRemoteDir As System.Windows.Forms.Label
    Friend WithEvents txtRemoteDir As System.Windows.Forms.TextBox
    Friend WithEvents btnUpload As System.Windows.Forms.Button
    Friend WithEvents ftpBar As FtpProgressBar.FtpProgressBar
    Friend WithEvents lblActivity As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblServer = New System.Windows.Forms.Label
        Me.txtServer = New System.Windows.Forms.TextBox
        Me.lblUser = New System.Windows.Forms.Label
        Me.txtUser = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.lblPort = New System.Windows.Forms.Label
        Me.txtPort = New System.Windows.Forms.TextBox
        Me.lblRemoteDir = New System.Windows.Forms.Label
        Me.txtRemoteDir = New System.Windows.Forms.TextBox
        Me.btnUpload = New System.Windows.Forms.Button
        Me.ftpBar = New FtpProgressBar.FtpProgressBar
        Me.lblActivity = New System.Windows.Forms.Label
        Me.SuspendLayout()
        Dim y As Integer = 80
        For Each row As Object() In New Object()() {New Object() {Me.lblServer, Me.txtServer, "FTP Server"}, New Object() {Me.lblUser, Me.txtUser, "User"}, New Object() {Me.lblPassword, Me.txtPassword, "Password"}, New Object() {Me.lblPort, Me.txtPort, "Port"}, New Object() {Me.lblRemoteDir, Me.txtRemoteDir, "Remote Folder"}}
            CType(row(0), Label).Text = CStr(row(2))
            CType(row(0), Label).SetBounds(50, y + 3, 110, 20)
            CType(row(1), TextBox).SetBounds(170, y, 220, 20)
            y += 30
        Next
        Me.txtPassword.PasswordChar = "*"c
        Me.txtPort.Text = "21"
        Me.txtRemoteDir.Text = "/"
        '
        'btnUpload
        '
        Me.btnUpload.SetBounds(170, y + 5, 120, 26)
        Me.btnUpload.Text = "Upload"
        '
        'ftpBar
        '
        Me.ftpBar.SetBounds(50, y + 45, 340, 48)
        '
        'lblActivity
        '
        Me.lblActivity.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblActivity.Location = New System.Drawing.Point(50, 40)
        Me.lblActivity.Size = New System.Drawing.Size(400, 32)
        '
        'Upload
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblActivity, Me.lblServer, Me.txtServer, Me.lblUser, Me.txtUser, Me.lblPassword, Me.txtPassword, Me.lblPort, Me.txtPort, Me.lblRemoteDir, Me.txtRemoteDir, Me.btnUpload, Me.ftpBar})
        Me.Name = "Upload"
        Me.Size = New System.Drawing.Size(480, 360)
        Me.ResumeLayout(False)
    End Sub
End Class
