Partial Public Class PhotoGallery
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblAlbums As System.Windows.Forms.Label
    Friend WithEvents lstAlbums As System.Windows.Forms.ListBox
    Friend WithEvents txtAlbum As System.Windows.Forms.TextBox
    Friend WithEvents btnAddAlbum As System.Windows.Forms.Button
    Friend WithEvents btnRenameAlbum As System.Windows.Forms.Button
    Friend WithEvents btnDeleteAlbum As System.Windows.Forms.Button
    Friend WithEvents chkShowAlbum As System.Windows.Forms.CheckBox
    Friend WithEvents lblPictures As System.Windows.Forms.Label
    Friend WithEvents lvPictures As System.Windows.Forms.ListView
    Friend WithEvents colTitle As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents btnTitle As System.Windows.Forms.Button
    Friend WithEvents btnAddPictures As System.Windows.Forms.Button
    Friend WithEvents btnDeletePicture As System.Windows.Forms.Button
    Friend WithEvents picPreview As System.Windows.Forms.PictureBox
    Friend WithEvents dlgPictures As System.Windows.Forms.OpenFileDialog

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblAlbums = New System.Windows.Forms.Label
        Me.lstAlbums = New System.Windows.Forms.ListBox
        Me.txtAlbum = New System.Windows.Forms.TextBox
        Me.btnAddAlbum = New System.Windows.Forms.Button
        Me.btnRenameAlbum = New System.Windows.Forms.Button
        Me.btnDeleteAlbum = New System.Windows.Forms.Button
        Me.chkShowAlbum = New System.Windows.Forms.CheckBox
        Me.lblPictures = New System.Windows.Forms.Label
        Me.lvPictures = New System.Windows.Forms.ListView
        Me.colTitle = New System.Windows.Forms.ColumnHeader
        Me.colFile = New System.Windows.Forms.ColumnHeader
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.btnTitle = New System.Windows.Forms.Button
        Me.btnAddPictures = New System.Windows.Forms.Button
        Me.btnDeletePicture = New System.Windows.Forms.Button
        Me.picPreview = New System.Windows.Forms.PictureBox
        Me.dlgPictures = New System.Windows.Forms.OpenFileDialog
        Me.SuspendLayout()
        '
        'lblAlbums
        '
        Me.lblAlbums.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblAlbums.Location = New System.Drawing.Point(16, 36)
        Me.lblAlbums.Size = New System.Drawing.Size(200, 18)
        Me.lblAlbums.Text = "Albums"
        '
        'lstAlbums
        '
        Me.lstAlbums.Location = New System.Drawing.Point(16, 56)
        Me.lstAlbums.Size = New System.Drawing.Size(200, 160)
        '
        'txtAlbum
        '
        Me.txtAlbum.Location = New System.Drawing.Point(16, 224)
        Me.txtAlbum.Size = New System.Drawing.Size(200, 20)
        '
        'btnAddAlbum, btnRenameAlbum, btnDeleteAlbum
        '
        Me.btnAddAlbum.Location = New System.Drawing.Point(16, 252)
        Me.btnAddAlbum.Size = New System.Drawing.Size(64, 24)
        Me.btnAddAlbum.Text = "Add"
        Me.btnRenameAlbum.Location = New System.Drawing.Point(84, 252)
        Me.btnRenameAlbum.Size = New System.Drawing.Size(64, 24)
        Me.btnRenameAlbum.Text = "Rename"
        Me.btnDeleteAlbum.Location = New System.Drawing.Point(152, 252)
        Me.btnDeleteAlbum.Size = New System.Drawing.Size(64, 24)
        Me.btnDeleteAlbum.Text = "Delete"
        '
        'chkShowAlbum
        '
        Me.chkShowAlbum.Location = New System.Drawing.Point(16, 282)
        Me.chkShowAlbum.Size = New System.Drawing.Size(200, 20)
        Me.chkShowAlbum.Text = "Show on the site"
        '
        'lblPictures
        '
        Me.lblPictures.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPictures.Location = New System.Drawing.Point(236, 36)
        Me.lblPictures.Size = New System.Drawing.Size(260, 18)
        Me.lblPictures.Text = "Pictures"
        '
        'lvPictures
        '
        Me.lvPictures.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTitle, Me.colFile})
        Me.lvPictures.FullRowSelect = True
        Me.lvPictures.HideSelection = False
        Me.lvPictures.Location = New System.Drawing.Point(236, 56)
        Me.lvPictures.MultiSelect = False
        Me.lvPictures.Size = New System.Drawing.Size(260, 160)
        Me.lvPictures.View = System.Windows.Forms.View.Details
        Me.colTitle.Text = "Title"
        Me.colTitle.Width = 130
        Me.colFile.Text = "File"
        Me.colFile.Width = 125
        '
        'txtTitle, btnTitle, btnAddPictures, btnDeletePicture
        '
        Me.txtTitle.Location = New System.Drawing.Point(236, 224)
        Me.txtTitle.Size = New System.Drawing.Size(160, 20)
        Me.btnTitle.Location = New System.Drawing.Point(400, 222)
        Me.btnTitle.Size = New System.Drawing.Size(96, 24)
        Me.btnTitle.Text = "Change Title"
        Me.btnAddPictures.Location = New System.Drawing.Point(236, 252)
        Me.btnAddPictures.Size = New System.Drawing.Size(128, 24)
        Me.btnAddPictures.Text = "Add Pictures"
        Me.btnDeletePicture.Location = New System.Drawing.Point(368, 252)
        Me.btnDeletePicture.Size = New System.Drawing.Size(128, 24)
        Me.btnDeletePicture.Text = "Delete Picture"
        '
        'picPreview
        '
        Me.picPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picPreview.Location = New System.Drawing.Point(236, 284)
        Me.picPreview.Size = New System.Drawing.Size(160, 120)
        Me.picPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'dlgPictures
        '
        Me.dlgPictures.Filter = "Images|*.jpg;*.jpeg;*.gif;*.png;*.bmp"
        Me.dlgPictures.Multiselect = True
        '
        'PhotoGallery
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblAlbums, Me.lstAlbums, Me.txtAlbum, Me.btnAddAlbum, Me.btnRenameAlbum, Me.btnDeleteAlbum, Me.chkShowAlbum, Me.lblPictures, Me.lvPictures, Me.txtTitle, Me.btnTitle, Me.btnAddPictures, Me.btnDeletePicture, Me.picPreview})
        Me.Name = "PhotoGallery"
        Me.Size = New System.Drawing.Size(520, 420)
        Me.ResumeLayout(False)
    End Sub
End Class
