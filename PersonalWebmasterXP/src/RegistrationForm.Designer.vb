Partial Public Class RegistrationForm
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pswdtxt As System.Windows.Forms.TextBox
    Friend WithEvents porttxt As System.Windows.Forms.TextBox
    Friend WithEvents remotedirtxt As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents servertxt As System.Windows.Forms.TextBox
    Friend WithEvents AddressTxt As System.Windows.Forms.TextBox
    Friend WithEvents Emailtxt As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents nametxt As System.Windows.Forms.TextBox
    Friend WithEvents lblCountry As System.Windows.Forms.Label
    Friend WithEvents countrytxt As System.Windows.Forms.TextBox
    Friend WithEvents lblSerial As System.Windows.Forms.Label
    Friend WithEvents serialtxt As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.servertxt = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.pswdtxt = New System.Windows.Forms.TextBox
        Me.AddressTxt = New System.Windows.Forms.TextBox
        Me.porttxt = New System.Windows.Forms.TextBox
        Me.Emailtxt = New System.Windows.Forms.TextBox
        Me.remotedirtxt = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Ftp Server"
        '
        'servertxt
        '
        Me.servertxt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.servertxt.Location = New System.Drawing.Point(136, 24)
        Me.servertxt.Name = "servertxt"
        Me.servertxt.Size = New System.Drawing.Size(352, 21)
        Me.servertxt.TabIndex = 1
        Me.servertxt.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(24, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 23)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Remote Directory"
        Me.Label5.Visible = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(24, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 16)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Password"
        Me.Label4.Visible = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 16)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Address"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(32, 152)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 16)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Port"
        Me.Label2.Visible = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(24, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 16)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Email"
        '
        'pswdtxt
        '
        Me.pswdtxt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pswdtxt.Location = New System.Drawing.Point(136, 96)
        Me.pswdtxt.Name = "pswdtxt"
        Me.pswdtxt.Size = New System.Drawing.Size(200, 21)
        Me.pswdtxt.TabIndex = 13
        Me.pswdtxt.Text = ""
        Me.pswdtxt.Visible = False
        '
        'AddressTxt
        '
        Me.AddressTxt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AddressTxt.Location = New System.Drawing.Point(136, 72)
        Me.AddressTxt.Name = "AddressTxt"
        Me.AddressTxt.Size = New System.Drawing.Size(200, 21)
        Me.AddressTxt.TabIndex = 12
        Me.AddressTxt.Text = ""
        '
        'porttxt
        '
        Me.porttxt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.porttxt.Location = New System.Drawing.Point(136, 144)
        Me.porttxt.Name = "porttxt"
        Me.porttxt.Size = New System.Drawing.Size(56, 21)
        Me.porttxt.TabIndex = 11
        Me.porttxt.Text = ""
        Me.porttxt.Visible = False
        '
        'Emailtxt
        '
        Me.Emailtxt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Emailtxt.Location = New System.Drawing.Point(136, 48)
        Me.Emailtxt.Name = "Emailtxt"
        Me.Emailtxt.Size = New System.Drawing.Size(352, 21)
        Me.Emailtxt.TabIndex = 10
        Me.Emailtxt.Text = ""
        '
        'remotedirtxt
        '
        Me.remotedirtxt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.remotedirtxt.Location = New System.Drawing.Point(136, 120)
        Me.remotedirtxt.Name = "remotedirtxt"
        Me.remotedirtxt.Size = New System.Drawing.Size(200, 21)
        Me.remotedirtxt.TabIndex = 19
        Me.remotedirtxt.Text = ""
        Me.remotedirtxt.Visible = False
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Location = New System.Drawing.Point(24, 184)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 24)
        Me.Button1.TabIndex = 20
        Me.Button1.Text = "Test Connection"
        '
        'Button2
        '
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Location = New System.Drawing.Point(152, 184)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(120, 23)
        Me.Button2.TabIndex = 21
        Me.Button2.Text = "Register User"
        '
        'RegistrationForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(512, 229)
        '
        'Name, Country and Serial: the other inputs of the registration request
        '
        Me.lblName = New System.Windows.Forms.Label
        Me.nametxt = New System.Windows.Forms.TextBox
        Me.lblCountry = New System.Windows.Forms.Label
        Me.countrytxt = New System.Windows.Forms.TextBox
        Me.lblSerial = New System.Windows.Forms.Label
        Me.serialtxt = New System.Windows.Forms.TextBox
        Me.lblName.Location = New System.Drawing.Point(344, 72)
        Me.lblName.Size = New System.Drawing.Size(56, 16)
        Me.lblName.Text = "Name"
        Me.nametxt.Location = New System.Drawing.Point(400, 72)
        Me.nametxt.Size = New System.Drawing.Size(96, 21)
        Me.lblCountry.Location = New System.Drawing.Point(344, 96)
        Me.lblCountry.Size = New System.Drawing.Size(56, 16)
        Me.lblCountry.Text = "Country"
        Me.countrytxt.Location = New System.Drawing.Point(400, 96)
        Me.countrytxt.Size = New System.Drawing.Size(96, 21)
        Me.lblSerial.Location = New System.Drawing.Point(344, 120)
        Me.lblSerial.Size = New System.Drawing.Size(56, 16)
        Me.lblSerial.Text = "Serial"
        Me.serialtxt.Location = New System.Drawing.Point(400, 120)
        Me.serialtxt.Size = New System.Drawing.Size(96, 21)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblName, Me.nametxt, Me.lblCountry, Me.countrytxt, Me.lblSerial, Me.serialtxt})
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.remotedirtxt)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.pswdtxt)
        Me.Controls.Add(Me.AddressTxt)
        Me.Controls.Add(Me.porttxt)
        Me.Controls.Add(Me.Emailtxt)
        Me.Controls.Add(Me.servertxt)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "RegistrationForm"
        Me.Text = "Form1"
        Me.ResumeLayout(False)

    End Sub

End Class
