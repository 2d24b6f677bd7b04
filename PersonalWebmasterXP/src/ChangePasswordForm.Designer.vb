Partial Class ChangePasswordForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LtButtonExtender1 As SmartLibrary.LTButtonExtender
    Friend WithEvents Panel1 As SteepValley.Windows.Forms.ThemedControls.XPTaskPanel
    Friend WithEvents txtRetypePass As SteepValley.Windows.Forms.XPTextBox
    Friend WithEvents txtNewPass As SteepValley.Windows.Forms.XPTextBox
    Friend WithEvents txtOldPass As SteepValley.Windows.Forms.XPTextBox
    Friend WithEvents lblRetypePass As SteepValley.Windows.Forms.XPLabel
    Friend WithEvents lblNewPass As SteepValley.Windows.Forms.XPLabel
    Friend WithEvents lblOldPass As SteepValley.Windows.Forms.XPLabel
    Friend WithEvents lblActivity As SteepValley.Windows.Forms.XPLabel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnChange As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.LtButtonExtender1 = New SmartLibrary.LTButtonExtender(Me.components)
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnChange = New System.Windows.Forms.Button
        Me.Panel1 = New SteepValley.Windows.Forms.ThemedControls.XPTaskPanel
        Me.txtRetypePass = New SteepValley.Windows.Forms.XPTextBox
        Me.txtNewPass = New SteepValley.Windows.Forms.XPTextBox
        Me.txtOldPass = New SteepValley.Windows.Forms.XPTextBox
        Me.lblRetypePass = New SteepValley.Windows.Forms.XPLabel
        Me.lblNewPass = New SteepValley.Windows.Forms.XPLabel
        Me.lblOldPass = New SteepValley.Windows.Forms.XPLabel
        Me.lblActivity = New SteepValley.Windows.Forms.XPLabel
        CType(Me.LtButtonExtender1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCancel.Location = New System.Drawing.Point(232, 288)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.LtButtonExtender1.SetThemeName(Me.btnCancel, "Button XP Silver")
        '
        'btnChange
        '
        Me.btnChange.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnChange.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnChange.Location = New System.Drawing.Point(88, 288)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(96, 23)
        Me.btnChange.TabIndex = 4
        Me.btnChange.Text = "Change"
        Me.LtButtonExtender1.SetThemeName(Me.btnChange, "Button XP Silver")
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.txtRetypePass)
        Me.Panel1.Controls.Add(Me.txtNewPass)
        Me.Panel1.Controls.Add(Me.txtOldPass)
        Me.Panel1.Controls.Add(Me.lblRetypePass)
        Me.Panel1.Controls.Add(Me.lblNewPass)
        Me.Panel1.Controls.Add(Me.lblOldPass)
        Me.Panel1.Controls.Add(Me.lblActivity)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnChange)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.DockPadding.Bottom = 8
        Me.Panel1.DockPadding.Left = 8
        Me.Panel1.DockPadding.Right = 8
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(432, 338)
        Me.Panel1.TabIndex = 3
        Me.Panel1.ThemeFormat.BottomColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(91, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.Panel1.ThemeFormat.TopColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(210, Byte), Integer))
        '
        'txtRetypePass
        '
        Me.txtRetypePass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRetypePass.Location = New System.Drawing.Point(32, 224)
        Me.txtRetypePass.Name = "txtRetypePass"
        Me.txtRetypePass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtRetypePass.Size = New System.Drawing.Size(352, 23)
        Me.txtRetypePass.TabIndex = 20
        '
        'txtNewPass
        '
        Me.txtNewPass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewPass.Location = New System.Drawing.Point(32, 160)
        Me.txtNewPass.Name = "txtNewPass"
        Me.txtNewPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtNewPass.Size = New System.Drawing.Size(352, 23)
        Me.txtNewPass.TabIndex = 19
        '
        'txtOldPass
        '
        Me.txtOldPass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOldPass.Location = New System.Drawing.Point(32, 96)
        Me.txtOldPass.Name = "txtOldPass"
        Me.txtOldPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtOldPass.Size = New System.Drawing.Size(352, 23)
        Me.txtOldPass.TabIndex = 18
        '
        'lblRetypePass
        '
        Me.lblRetypePass.BackColor = System.Drawing.Color.Transparent
        Me.lblRetypePass.ForeColor = System.Drawing.Color.White
        Me.lblRetypePass.Location = New System.Drawing.Point(32, 208)
        Me.lblRetypePass.Name = "lblRetypePass"
        Me.lblRetypePass.Size = New System.Drawing.Size(352, 24)
        Me.lblRetypePass.TabIndex = 17
        '
        'lblNewPass
        '
        Me.lblNewPass.BackColor = System.Drawing.Color.Transparent
        Me.lblNewPass.ForeColor = System.Drawing.Color.White
        Me.lblNewPass.Location = New System.Drawing.Point(32, 144)
        Me.lblNewPass.Name = "lblNewPass"
        Me.lblNewPass.Size = New System.Drawing.Size(352, 24)
        Me.lblNewPass.TabIndex = 15
        '
        'lblOldPass
        '
        Me.lblOldPass.BackColor = System.Drawing.Color.Transparent
        Me.lblOldPass.ForeColor = System.Drawing.Color.White
        Me.lblOldPass.Location = New System.Drawing.Point(32, 80)
        Me.lblOldPass.Name = "lblOldPass"
        Me.lblOldPass.Size = New System.Drawing.Size(352, 24)
        Me.lblOldPass.TabIndex = 14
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
        'ChangePasswordForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(432, 338)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "ChangePasswordForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ChangePasswordForm"
        CType(Me.LtButtonExtender1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
