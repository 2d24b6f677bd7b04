<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectedPages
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

    Friend WithEvents XpOutlookPane1 As SteepValley.Windows.Forms.XPOutlookPane
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents chkAboutUs As System.Windows.Forms.CheckBox
    Friend WithEvents chkContactUs As System.Windows.Forms.CheckBox
    Friend WithEvents chkGuestBook As System.Windows.Forms.CheckBox
    Friend WithEvents chkPhotoGallery As System.Windows.Forms.CheckBox
    Friend WithEvents chkServices As System.Windows.Forms.CheckBox
    Friend WithEvents chkHome As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonExtender As SmartLibrary.LTButtonExtender
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents txtServices As SteepValley.Windows.Forms.XPTextBox
    Friend WithEvents txtHome As SteepValley.Windows.Forms.XPTextBox
    Friend WithEvents txtAlbum As SteepValley.Windows.Forms.XPTextBox
    Friend WithEvents txtGuestBook As SteepValley.Windows.Forms.XPTextBox
    Friend WithEvents txtContactUs As SteepValley.Windows.Forms.XPTextBox
    Friend WithEvents txtAboutUs As SteepValley.Windows.Forms.XPTextBox
    Friend WithEvents lblActivity As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resourceManager As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SelectedPages))
        Me.XpOutlookPane1 = New SteepValley.Windows.Forms.XPOutlookPane
        Me.lblActivity = New System.Windows.Forms.Label
        Me.btnOk = New System.Windows.Forms.Button
        Me.txtAboutUs = New SteepValley.Windows.Forms.XPTextBox
        Me.txtContactUs = New SteepValley.Windows.Forms.XPTextBox
        Me.txtGuestBook = New SteepValley.Windows.Forms.XPTextBox
        Me.txtAlbum = New SteepValley.Windows.Forms.XPTextBox
        Me.txtServices = New SteepValley.Windows.Forms.XPTextBox
        Me.txtHome = New SteepValley.Windows.Forms.XPTextBox
        Me.chkAboutUs = New System.Windows.Forms.CheckBox
        Me.chkContactUs = New System.Windows.Forms.CheckBox
        Me.chkGuestBook = New System.Windows.Forms.CheckBox
        Me.chkPhotoGallery = New System.Windows.Forms.CheckBox
        Me.chkServices = New System.Windows.Forms.CheckBox
        Me.chkHome = New System.Windows.Forms.CheckBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ButtonExtender = New SmartLibrary.LTButtonExtender(Me.components)
        Me.XpOutlookPane1.SuspendLayout()
        CType(Me.ButtonExtender, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'XpOutlookPane1
        '
        Me.XpOutlookPane1.BackColor = System.Drawing.Color.Silver
        '
        'caption
        '
        Me.XpOutlookPane1.CaptionControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.XpOutlookPane1.CaptionControl.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XpOutlookPane1.CaptionControl.ForeColor = System.Drawing.Color.White
        Me.XpOutlookPane1.CaptionControl.Location = New System.Drawing.Point(1, 1)
        Me.XpOutlookPane1.CaptionControl.Name = "caption"
        Me.XpOutlookPane1.CaptionControl.Size = New System.Drawing.Size(386, 24)
        Me.XpOutlookPane1.CaptionControl.TabIndex = 0
        Me.XpOutlookPane1.CaptionControl.Text = "Select Web Pages"
        Me.XpOutlookPane1.CaptionControl.Visible = False
        Me.XpOutlookPane1.CaptionText = "Select Web Pages"
        Me.XpOutlookPane1.Controls.Add(Me.lblActivity)
        Me.XpOutlookPane1.Controls.Add(Me.btnOk)
        Me.XpOutlookPane1.Controls.Add(Me.txtAboutUs)
        Me.XpOutlookPane1.Controls.Add(Me.txtContactUs)
        Me.XpOutlookPane1.Controls.Add(Me.txtGuestBook)
        Me.XpOutlookPane1.Controls.Add(Me.txtAlbum)
        Me.XpOutlookPane1.Controls.Add(Me.txtServices)
        Me.XpOutlookPane1.Controls.Add(Me.txtHome)
        Me.XpOutlookPane1.Controls.Add(Me.chkAboutUs)
        Me.XpOutlookPane1.Controls.Add(Me.chkContactUs)
        Me.XpOutlookPane1.Controls.Add(Me.chkGuestBook)
        Me.XpOutlookPane1.Controls.Add(Me.chkPhotoGallery)
        Me.XpOutlookPane1.Controls.Add(Me.chkServices)
        Me.XpOutlookPane1.Controls.Add(Me.chkHome)
        Me.XpOutlookPane1.Controls.Add(Me.XpOutlookPane1.CaptionControl)
        Me.XpOutlookPane1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XpOutlookPane1.DockPadding.All = 1
        Me.XpOutlookPane1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.XpOutlookPane1.Location = New System.Drawing.Point(0, 0)
        Me.XpOutlookPane1.Name = "XpOutlookPane1"
        Me.XpOutlookPane1.Size = New System.Drawing.Size(386, 360)
        Me.XpOutlookPane1.TabIndex = 1
        '
        'lblActivity
        '
        Me.lblActivity.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblActivity.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblActivity.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActivity.Location = New System.Drawing.Point(16, 8)
        Me.lblActivity.Name = "lblActivity"
        Me.lblActivity.Size = New System.Drawing.Size(360, 40)
        Me.lblActivity.TabIndex = 25
        Me.lblActivity.Text = "lblActivity"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(152, 320)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.TabIndex = 24
        Me.btnOk.Text = "Ok"
        Me.ButtonExtender.SetThemeName(Me.btnOk, "Button XP Silver")
        '
        'txtAboutUs
        '
        Me.txtAboutUs.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAboutUs.Location = New System.Drawing.Point(151, 256)
        Me.txtAboutUs.MaxLength = 12
        Me.txtAboutUs.Name = "txtAboutUs"
        Me.txtAboutUs.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtAboutUs.Size = New System.Drawing.Size(150, 24)
        Me.txtAboutUs.TabIndex = 23
        Me.txtAboutUs.Text = "About Us"
        '
        'txtContactUs
        '
        Me.txtContactUs.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContactUs.Location = New System.Drawing.Point(151, 216)
        Me.txtContactUs.MaxLength = 12
        Me.txtContactUs.Name = "txtContactUs"
        Me.txtContactUs.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtContactUs.Size = New System.Drawing.Size(150, 24)
        Me.txtContactUs.TabIndex = 22
        Me.txtContactUs.Text = "Contact Us"
        '
        'txtGuestBook
        '
        Me.txtGuestBook.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGuestBook.Location = New System.Drawing.Point(151, 176)
        Me.txtGuestBook.MaxLength = 12
        Me.txtGuestBook.Name = "txtGuestBook"
        Me.txtGuestBook.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtGuestBook.Size = New System.Drawing.Size(150, 24)
        Me.txtGuestBook.TabIndex = 21
        Me.txtGuestBook.Text = "Guest Book"
        '
        'txtAlbum
        '
        Me.txtAlbum.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAlbum.Location = New System.Drawing.Point(151, 136)
        Me.txtAlbum.MaxLength = 13
        Me.txtAlbum.Name = "txtAlbum"
        Me.txtAlbum.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtAlbum.Size = New System.Drawing.Size(150, 24)
        Me.txtAlbum.TabIndex = 20
        Me.txtAlbum.Text = "Photo Album"
        '
        'txtServices
        '
        Me.txtServices.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServices.Location = New System.Drawing.Point(151, 104)
        Me.txtServices.MaxLength = 12
        Me.txtServices.Name = "txtServices"
        Me.txtServices.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtServices.Size = New System.Drawing.Size(150, 24)
        Me.txtServices.TabIndex = 19
        Me.txtServices.Text = "Services"
        '
        'txtHome
        '
        Me.txtHome.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHome.Location = New System.Drawing.Point(151, 64)
        Me.txtHome.MaxLength = 12
        Me.txtHome.Name = "txtHome"
        Me.txtHome.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtHome.Size = New System.Drawing.Size(150, 24)
        Me.txtHome.TabIndex = 18
        Me.txtHome.Text = "Home"
        '
        'chkAboutUs
        '
        Me.chkAboutUs.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAboutUs.Checked = True
        Me.chkAboutUs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAboutUs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkAboutUs.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAboutUs.Image = CType(resourceManager.GetObject("chkAboutUs.Image"), System.Drawing.Image)
        Me.chkAboutUs.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAboutUs.Location = New System.Drawing.Point(55, 256)
        Me.chkAboutUs.Name = "chkAboutUs"
        Me.chkAboutUs.Size = New System.Drawing.Size(56, 32)
        Me.chkAboutUs.TabIndex = 17
        Me.chkAboutUs.Tag = "AboutUs"
        Me.chkAboutUs.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkContactUs
        '
        Me.chkContactUs.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkContactUs.Checked = True
        Me.chkContactUs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkContactUs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkContactUs.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkContactUs.Image = CType(resourceManager.GetObject("chkContactUs.Image"), System.Drawing.Image)
        Me.chkContactUs.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkContactUs.Location = New System.Drawing.Point(55, 216)
        Me.chkContactUs.Name = "chkContactUs"
        Me.chkContactUs.Size = New System.Drawing.Size(56, 32)
        Me.chkContactUs.TabIndex = 16
        Me.chkContactUs.Tag = "ContactUs"
        Me.chkContactUs.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkGuestBook
        '
        Me.chkGuestBook.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkGuestBook.Checked = True
        Me.chkGuestBook.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGuestBook.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkGuestBook.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkGuestBook.Image = CType(resourceManager.GetObject("chkGuestBook.Image"), System.Drawing.Image)
        Me.chkGuestBook.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkGuestBook.Location = New System.Drawing.Point(55, 176)
        Me.chkGuestBook.Name = "chkGuestBook"
        Me.chkGuestBook.Size = New System.Drawing.Size(56, 32)
        Me.chkGuestBook.TabIndex = 15
        Me.chkGuestBook.Tag = "GuestBook"
        Me.chkGuestBook.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkPhotoGallery
        '
        Me.chkPhotoGallery.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPhotoGallery.Checked = True
        Me.chkPhotoGallery.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPhotoGallery.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkPhotoGallery.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPhotoGallery.Image = CType(resourceManager.GetObject("chkPhotoGallery.Image"), System.Drawing.Image)
        Me.chkPhotoGallery.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPhotoGallery.Location = New System.Drawing.Point(55, 136)
        Me.chkPhotoGallery.Name = "chkPhotoGallery"
        Me.chkPhotoGallery.Size = New System.Drawing.Size(56, 36)
        Me.chkPhotoGallery.TabIndex = 14
        Me.chkPhotoGallery.Tag = "PhotoGallery"
        Me.chkPhotoGallery.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkServices
        '
        Me.chkServices.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkServices.Checked = True
        Me.chkServices.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkServices.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkServices.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkServices.Image = CType(resourceManager.GetObject("chkServices.Image"), System.Drawing.Image)
        Me.chkServices.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkServices.Location = New System.Drawing.Point(55, 96)
        Me.chkServices.Name = "chkServices"
        Me.chkServices.Size = New System.Drawing.Size(56, 32)
        Me.chkServices.TabIndex = 13
        Me.chkServices.Tag = "Services"
        Me.chkServices.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkHome
        '
        Me.chkHome.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHome.Checked = True
        Me.chkHome.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHome.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkHome.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkHome.Image = CType(resourceManager.GetObject("chkHome.Image"), System.Drawing.Image)
        Me.chkHome.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHome.Location = New System.Drawing.Point(55, 56)
        Me.chkHome.Name = "chkHome"
        Me.chkHome.Size = New System.Drawing.Size(56, 32)
        Me.chkHome.TabIndex = 12
        Me.chkHome.Tag = "Home"
        Me.chkHome.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList1.ImageStream = CType(resourceManager.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'SelectedPages
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(386, 360)
        Me.Controls.Add(Me.XpOutlookPane1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resourceManager.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectedPages"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Web  Pages"
        Me.XpOutlookPane1.ResumeLayout(False)
        CType(Me.ButtonExtender, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
