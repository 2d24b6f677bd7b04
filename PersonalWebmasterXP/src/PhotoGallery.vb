Imports ZENRIVAN.OnlineImageOptimizer

''' <summary>
''' The photo gallery page: the albums of file.xml with their pictures. Picked pictures are fitted
''' and copied into Data\PhotoImages; everything is kept by Save Contents and on close.
''' </summary>
Partial Public Class PhotoGallery
    ''' <summary>
    ''' Shared, so each call to CreateInstance hands back the same page form while it is alive.
    ''' </summary>
    Private Shared instance As PhotoGallery
    ''' <summary>
    ''' The same shared MyXmlClass object that MainForm holds, so album edits made here are in the
    ''' data that SaveXml writes.
    ''' </summary>
    Private myds As MyXmlClass = MyXmlClass.CreateInstance()

    ''' <summary>
    ''' These values go into an album's text Status; the checkbox shows an album as visible only
    ''' when its Status equals Shown exactly.
    ''' </summary>
    Public Const Shown As String = "VISIBLE"
    Public Const Hidden As String = "HIDDEN"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' A closed form is disposed, so a new one is built then; otherwise the existing page comes
    ''' back with its state.
    ''' </summary>
    Public Shared Function CreateInstance() As PhotoGallery
        If instance Is Nothing OrElse instance.IsDisposed Then
            instance = New PhotoGallery()
        End If
        Return instance
    End Function

    ''' <summary>
    ''' With no selection CStr gives Nothing, which each handler checks before touching the data.
    ''' </summary>
    Private ReadOnly Property Album() As String
        Get
            Return CStr(lstAlbums.SelectedItem)
        End Get
    End Property

    ''' <summary>
    ''' Handles both Load and VisibleChanged, so the list fills the first time and is refreshed
    ''' whenever the page is shown again.
    ''' </summary>
    Private Sub PhotoGallery_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load, Me.VisibleChanged
        If Me.Visible Then
            ' The data may have been reloaded since the page was last shown.
            myds = MyXmlClass.CreateInstance()
            ' Passing the current selection keeps it selected if that album still exists.
            ShowAlbums(Album)
        End If
    End Sub

    Private Sub ShowAlbums(ByVal selected As String)
        lstAlbums.Items.Clear()
        ' Sorted by AlbumID, so albums appear in the order they were added; Description is the
        ' list text and the only key the handlers pass to MyXmlClass.
        For Each row As DataRow In myds.DB.Album.Select("AlbumID > 0", "AlbumID")
            lstAlbums.Items.Add(row("Description"))
        Next
        ' Items.Clear left no selection, so setting one always raises SelectedIndexChanged, which
        ' fills the pictures; only when no album is left is ShowPictures called directly to empty
        ' the view.
        If selected IsNot Nothing AndAlso lstAlbums.Items.Contains(selected) Then
            lstAlbums.SelectedItem = selected
        ElseIf lstAlbums.Items.Count > 0 Then
            lstAlbums.SelectedIndex = 0
        Else
            ShowPictures()
        End If
    End Sub

    Private Sub ShowPictures()
        lvPictures.Items.Clear()
        picPreview.Image = Nothing
        If Album Is Nothing Then Return
        ' For an album with ID 3 the filter reads "AlbumFK = 3", and its pictures are listed by
        ' PicID, the order in which they were added.
        For Each row As DataRow In myds.DB.Pictures.Select("AlbumFK = " & myds.GetAlbumID(Album), "PicID")
            ' Column 0 shows the title; column 1 keeps the file name, which the Picture property
            ' reads back.
            lvPictures.Items.Add(New ListViewItem(New String() {CStr(row("PicTitle")), CStr(row("PicName"))}))
        Next
    End Sub

    Private Sub lstAlbums_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAlbums.SelectedIndexChanged
        If Album Is Nothing Then Return
        txtAlbum.Text = Album
        ' Setting Checked in code raises no Click, so this does not write the status back.
        chkShowAlbum.Checked = myds.GetAlbumStatus(Album) = Shown
        ShowPictures()
    End Sub

    Private Sub btnAddAlbum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAlbum.Click
        Dim name As String = txtAlbum.Text.Trim()
        ' Contains compares exactly, so "Beach" is refused when "Beach" exists but is allowed next
        ' to "beach".
        If name = "" OrElse lstAlbums.Items.Contains(name) Then Return
        myds.AddAlbum(name, Shown)
        ShowAlbums(name)
    End Sub

    Private Sub btnRenameAlbum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRenameAlbum.Click
        Dim name As String = txtAlbum.Text.Trim()
        ' Renaming to a name already listed is refused, since the lookups match albums by
        ' Description.
        If Album Is Nothing OrElse name = "" OrElse lstAlbums.Items.Contains(name) Then Return
        myds.UpdateAlbum(Album, name)
        ShowAlbums(name)
    End Sub

    Private Sub btnDeleteAlbum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteAlbum.Click
        If Album Is Nothing Then Return
        ' DeleteAlbum also removes the album's picture rows; the image files in Data\PhotoImages
        ' are not touched here.
        myds.DeleteAlbum(Album)
        ShowAlbums(Nothing)
    End Sub

    ''' <summary>
    ''' Click fires after the box has toggled, so Checked already holds the new choice.
    ''' </summary>
    Private Sub chkShowAlbum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowAlbum.Click
        If Album Is Nothing Then Return
        myds.UpdateAlbumStatus(Album, IIf(chkShowAlbum.Checked, Shown, Hidden))
    End Sub

    Private Sub txtAlbum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlbum.KeyPress, txtTitle.KeyPress
        e.Handled = MainForm.RestrictTxt(Asc(e.KeyChar))
    End Sub

    ''' <summary>
    ''' Each picked picture is fitted within 640 x 480 (never enlarged) and written as JPEG into
    ''' Data\PhotoImages under its file name, then added to the album with that name as its title.
    ''' </summary>
    Private Sub btnAddPictures_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddPictures.Click
        ' OrElse keeps the file dialog from opening when no album is selected.
        If Album Is Nothing OrElse dlgPictures.ShowDialog() <> DialogResult.OK Then Return
        Dim folder As String = IO.Path.Combine(Application.StartupPath, "Data", "PhotoImages")
        IO.Directory.CreateDirectory(folder)
        Dim optimizer As New ImageOptimizer(640, 480, 80)
        For Each file As String In dlgPictures.FileNames
            Dim name As String = IO.Path.GetFileName(file)
            Try
                ' If Optimize throws, AddPicture is skipped for that file and the loop goes on
                ' with the next one.
                optimizer.Optimize(file, IO.Path.Combine(folder, name))
                myds.AddPicture(Album, name)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Next
        ' The list is rebuilt once, after all picked files.
        ShowPictures()
    End Sub

    Private ReadOnly Property Picture() As String
        Get
            If lvPictures.SelectedItems.Count = 0 Then Return Nothing
            Return lvPictures.SelectedItems(0).SubItems(1).Text
        End Get
    End Property

    Private Sub lvPictures_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvPictures.SelectedIndexChanged
        If Picture Is Nothing Then Return
        txtTitle.Text = lvPictures.SelectedItems(0).Text
        Dim file As String = IO.Path.Combine(Application.StartupPath, "Data", "PhotoImages", Picture)
        ' The preview is built from the stored copy in Data\PhotoImages, not from the file
        ' originally picked.
        If IO.File.Exists(file) Then picPreview.Image = PhotoHelper.Resize(file, 160)
    End Sub

    Private Sub btnTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTitle.Click
        If Picture Is Nothing OrElse txtTitle.Text.Trim() = "" Then Return
        ' Only PicTitle changes; the row is found by album and file name.
        myds.RenamePicture(Album, Picture, txtTitle.Text.Trim())
        ShowPictures()
    End Sub

    Private Sub btnDeletePicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeletePicture.Click
        If Picture Is Nothing Then Return
        ' Only the row is removed; the image file stays in Data\PhotoImages.
        myds.DeletePicture(Album, Picture)
        ShowPictures()
    End Sub
End Class
