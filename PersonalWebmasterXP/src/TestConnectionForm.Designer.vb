Option Explicit On 

Partial Class TestConnectionForm
    Inherits System.Windows.Forms.Form

        Friend WithEvents XpTaskPanel1 As SteepValley.Windows.Forms.ThemedControls.XPTaskPanel
        Friend WithEvents lblActivity As SteepValley.Windows.Forms.XPLabel
        Friend WithEvents btnCancel As System.Windows.Forms.Button
        Friend WithEvents btnTest As System.Windows.Forms.Button
        Friend WithEvents LtButtonExtender1 As SmartLibrary.LTButtonExtender
        Friend WithEvents XpLblFtpUser As SteepValley.Windows.Forms.XPLabel
        Friend WithEvents XpLblFtpPort As SteepValley.Windows.Forms.XPLabel
        Friend WithEvents XpLblFtpPassword As SteepValley.Windows.Forms.XPLabel
        Friend WithEvents XpLblFtpServer As SteepValley.Windows.Forms.XPLabel
        Friend WithEvents txtPort As SteepValley.Windows.Forms.XPTextBox
        Friend WithEvents txtPassword As SteepValley.Windows.Forms.XPTextBox
        Friend WithEvents txtUser As SteepValley.Windows.Forms.XPTextBox
        Friend WithEvents txtServer As SteepValley.Windows.Forms.XPTextBox
        Friend WithEvents LoadingPicture As System.Windows.Forms.PictureBox

    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TestConnectionForm))
        Me.XpTaskPanel1 = New SteepValley.Windows.Forms.ThemedControls.XPTaskPanel
        Me.LoadingPicture = New System.Windows.Forms.PictureBox
        Me.txtPort = New SteepValley.Windows.Forms.XPTextBox
        Me.txtPassword = New SteepValley.Windows.Forms.XPTextBox
        Me.txtUser = New SteepValley.Windows.Forms.XPTextBox
        Me.txtServer = New SteepValley.Windows.Forms.XPTextBox
        Me.XpLblFtpPassword = New SteepValley.Windows.Forms.XPLabel
        Me.XpLblFtpPort = New SteepValley.Windows.Forms.XPLabel
        Me.XpLblFtpUser = New SteepValley.Windows.Forms.XPLabel
        Me.XpLblFtpServer = New SteepValley.Windows.Forms.XPLabel
        Me.lblActivity = New SteepValley.Windows.Forms.XPLabel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnTest = New System.Windows.Forms.Button
        Me.LtButtonExtender1 = New SmartLibrary.LTButtonExtender(Me.components)
        Me.XpTaskPanel1.SuspendLayout()
        CType(Me.LtButtonExtender1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'XpTaskPanel1
        '
        Me.XpTaskPanel1.AutoScroll = True
        Me.XpTaskPanel1.BackColor = System.Drawing.Color.Transparent
        Me.XpTaskPanel1.Controls.Add(Me.LoadingPicture)
        Me.XpTaskPanel1.Controls.Add(Me.txtPort)
        Me.XpTaskPanel1.Controls.Add(Me.txtPassword)
        Me.XpTaskPanel1.Controls.Add(Me.txtUser)
        Me.XpTaskPanel1.Controls.Add(Me.txtServer)
        Me.XpTaskPanel1.Controls.Add(Me.XpLblFtpPassword)
        Me.XpTaskPanel1.Controls.Add(Me.XpLblFtpPort)
        Me.XpTaskPanel1.Controls.Add(Me.XpLblFtpUser)
        Me.XpTaskPanel1.Controls.Add(Me.XpLblFtpServer)
        Me.XpTaskPanel1.Controls.Add(Me.lblActivity)
        Me.XpTaskPanel1.Controls.Add(Me.btnCancel)
        Me.XpTaskPanel1.Controls.Add(Me.btnTest)
        Me.XpTaskPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XpTaskPanel1.DockPadding.Bottom = 8
        Me.XpTaskPanel1.DockPadding.Left = 8
        Me.XpTaskPanel1.DockPadding.Right = 8
        Me.XpTaskPanel1.Location = New System.Drawing.Point(0, 0)
        Me.XpTaskPanel1.Name = "XpTaskPanel1"
        Me.XpTaskPanel1.Size = New System.Drawing.Size(418, 386)
        Me.XpTaskPanel1.TabIndex = 2
        Me.XpTaskPanel1.ThemeFormat.BottomColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(91, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.XpTaskPanel1.ThemeFormat.TopColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(210, Byte), Integer))
        '
        'LoadingPicture
        '
        Me.LoadingPicture.Image = CType(resources.GetObject("LoadingPicture.Image"), System.Drawing.Image)
        Me.LoadingPicture.Location = New System.Drawing.Point(72, 64)
        Me.LoadingPicture.Name = "LoadingPicture"
        Me.LoadingPicture.Size = New System.Drawing.Size(264, 24)
        Me.LoadingPicture.TabIndex = 22
        Me.LoadingPicture.TabStop = False
        Me.LoadingPicture.Visible = False
        '
        'txtPort
        '
        Me.txtPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPort.Location = New System.Drawing.Point(32, 312)
        Me.txtPort.MaxLength = 6
        Me.txtPort.Name = "txtPort"
        Me.txtPort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPort.Size = New System.Drawing.Size(72, 23)
        Me.txtPort.TabIndex = 21
        Me.txtPort.Text = "21"
        '
        'txtPassword
        '
        Me.txtPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.Location = New System.Drawing.Point(32, 248)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtPassword.Size = New System.Drawing.Size(352, 23)
        Me.txtPassword.TabIndex = 20
        '
        'txtUser
        '
        Me.txtUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUser.Location = New System.Drawing.Point(32, 184)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtUser.Size = New System.Drawing.Size(352, 23)
        Me.txtUser.TabIndex = 19
        '
        'txtServer
        '
        Me.txtServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServer.Location = New System.Drawing.Point(32, 120)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtServer.Size = New System.Drawing.Size(352, 23)
        Me.txtServer.TabIndex = 18
        '
        'XpLblFtpPassword
        '
        Me.XpLblFtpPassword.BackColor = System.Drawing.Color.Transparent
        Me.XpLblFtpPassword.ForeColor = System.Drawing.Color.White
        Me.XpLblFtpPassword.Location = New System.Drawing.Point(32, 232)
        Me.XpLblFtpPassword.Name = "XpLblFtpPassword"
        Me.XpLblFtpPassword.Size = New System.Drawing.Size(352, 24)
        Me.XpLblFtpPassword.TabIndex = 17
        '
        'XpLblFtpPort
        '
        Me.XpLblFtpPort.BackColor = System.Drawing.Color.Transparent
        Me.XpLblFtpPort.ForeColor = System.Drawing.Color.White
        Me.XpLblFtpPort.Location = New System.Drawing.Point(32, 296)
        Me.XpLblFtpPort.Name = "XpLblFtpPort"
        Me.XpLblFtpPort.Size = New System.Drawing.Size(352, 24)
        Me.XpLblFtpPort.TabIndex = 16
        '
        'XpLblFtpUser
        '
        Me.XpLblFtpUser.BackColor = System.Drawing.Color.Transparent
        Me.XpLblFtpUser.ForeColor = System.Drawing.Color.White
        Me.XpLblFtpUser.Location = New System.Drawing.Point(32, 168)
        Me.XpLblFtpUser.Name = "XpLblFtpUser"
        Me.XpLblFtpUser.Size = New System.Drawing.Size(352, 24)
        Me.XpLblFtpUser.TabIndex = 15
        '
        'XpLblFtpServer
        '
        Me.XpLblFtpServer.BackColor = System.Drawing.Color.Transparent
        Me.XpLblFtpServer.ForeColor = System.Drawing.Color.White
        Me.XpLblFtpServer.Location = New System.Drawing.Point(32, 104)
        Me.XpLblFtpServer.Name = "XpLblFtpServer"
        Me.XpLblFtpServer.Size = New System.Drawing.Size(352, 24)
        Me.XpLblFtpServer.TabIndex = 14
        '
        'lblActivity
        '
        Me.lblActivity.BackColor = System.Drawing.Color.Transparent
        Me.lblActivity.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActivity.ForeColor = System.Drawing.Color.White
        Me.lblActivity.Location = New System.Drawing.Point(32, 24)
        Me.lblActivity.Name = "lblActivity"
        Me.lblActivity.Size = New System.Drawing.Size(360, 40)
        Me.lblActivity.TabIndex = 13
        Me.lblActivity.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCancel.Location = New System.Drawing.Point(248, 352)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.LtButtonExtender1.SetThemeName(Me.btnCancel, "Button XP Silver")
        '
        'btnTest
        '
        Me.btnTest.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnTest.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnTest.Location = New System.Drawing.Point(88, 352)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(88, 23)
        Me.btnTest.TabIndex = 4
        Me.btnTest.Text = "Test"
        Me.LtButtonExtender1.SetThemeName(Me.btnTest, "Button XP Silver")
        '
        'TestConnectionForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(418, 386)
        Me.Controls.Add(Me.XpTaskPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "TestConnectionForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TestConnectionForm"
        Me.XpTaskPanel1.ResumeLayout(False)
        CType(Me.LtButtonExtender1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
