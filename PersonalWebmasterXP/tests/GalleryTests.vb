Imports System.Drawing.Imaging

Public Class GalleryTests
    ''' <summary>
    ''' Expands the gallery box, then takes the one visible PhotoGallery in the pane. Single fails
    ''' the test if none, or more than one, is visible.
    ''' </summary>
    Private Shared Function Gallery(ByVal main As MainForm) As PhotoGallery
        main.XpTaskBoxGallery.Expand()
        Return main.XpOutlookPane2.Controls.OfType(Of PhotoGallery)().Single(Function(g) g.Visible)
    End Function

    ''' <summary>
    ''' Writes one shown album, ID 7 "Holiday", into the data file, with pictures 3 "sea" and 9
    ''' "sand" in it. This happens before the main window starts, so each test that seeds begins
    ''' from the same gallery.
    ''' </summary>
    Private Shared Sub Seed()
        Reset()
        Dim ds As New PersonalWebMasterDS()
        ds.ReadXml(DataFile)
        ds.Album.Rows.Add(7, "Holiday", PhotoGallery.Shown)
        ds.Pictures.Rows.Add(3, 7, "sea.jpg", "sea", " --- ", True)
        ds.Pictures.Rows.Add(9, 7, "sand.jpg", "sand", " --- ", True)
        ds.WriteXml(DataFile)
    End Sub

    Private Shared Function Titles(ByVal gallery As PhotoGallery) As String()
        ' Returns the list view's item texts in display order.
        Return gallery.lvPictures.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
    End Function

    <Fact>
    Public Sub ExpandingTheGalleryShowsItsAlbumsAndThePicturesOfTheSelectedOne()
        OnOwnThread(Sub()
                        Seed()
                        Dim main As MainForm = Start()
                        Dim page As PhotoGallery = Gallery(main)
                        Assert.Equal("PhotoGallery", page.Tag)
                        Assert.Equal(New String() {"Holiday"}, page.lstAlbums.Items.Cast(Of String)().ToArray())
                        ' Pictures appear in the order their rows were added, and the album's
                        ' Shown status checks the box.
                        Assert.Equal(New String() {"sea", "sand"}, Titles(page))
                        Assert.True(page.chkShowAlbum.Checked)
                        main.Close()
                    End Sub)
    End Sub

    <Fact>
    Public Sub AlbumsAreAddedRenamedHiddenAndDeletedWithTheirPictures()
        OnOwnThread(Sub()
                        Seed()
                        Dim main As MainForm = Start()
                        Dim page As PhotoGallery = Gallery(main)
                        page.txtAlbum.Text = "Family"
                        page.btnAddAlbum.PerformClick()
                        Assert.Equal("Family", page.lstAlbums.SelectedItem)
                        page.txtAlbum.Text = "Friends"
                        ' Rename acts on the selected album, which is the one just added. So
                        ' "Family" becomes "Friends", and "Holiday" keeps its place.
                        page.btnRenameAlbum.PerformClick()
                        Assert.Equal(New String() {"Holiday", "Friends"}, page.lstAlbums.Items.Cast(Of String)().ToArray())
                        Dim myds As MyXmlClass = MyXmlClass.CreateInstance()
                        Assert.Equal(PhotoGallery.Shown, myds.GetAlbumStatus("Friends"))
                        ' Raises the check box's protected click handler directly. The click turns
                        ' it off and stores the Hidden status for the selected album.
                        Raise(page.chkShowAlbum, "OnClick", EventArgs.Empty)
                        Assert.False(page.chkShowAlbum.Checked)
                        Assert.Equal(PhotoGallery.Hidden, myds.GetAlbumStatus("Friends"))

                        page.lstAlbums.SelectedItem = "Holiday"
                        page.btnDeleteAlbum.PerformClick()
                        Assert.Equal(New String() {"Friends"}, page.lstAlbums.Items.Cast(Of String)().ToArray())
                        ' Deleting an album also deletes its pictures: no picture with album key 7
                        ' remains.
                        Assert.Empty(myds.DB.Pictures.Select("AlbumFK = 7"))
                        main.Close()
                    End Sub)
    End Sub

    <Fact>
    Public Sub PicturesAreCopiedFittedRetitledAndDeleted()
        OnOwnThread(Sub()
                        Seed()
                        Dim folder As String = Path.Combine(Path.GetTempPath(), "picked" & Guid.NewGuid().ToString("N"))
                        Directory.CreateDirectory(folder)
                        ' The two dots in the name check that the title stops at the first dot,
                        ' which gives "Sunset".
                        Dim picked As String = Path.Combine(folder, "Sunset.big.png")
                        ' At 1600 by 1000 the image must be scaled down. The expected 640 by 400
                        ' keeps the 1.6 ratio, at 0.4 of each side.
                        Using image As New Bitmap(1600, 1000)
                            image.Save(picked, ImageFormat.Png)
                        End Using
                        Dim main As MainForm = Start()
                        Dim page As PhotoGallery = Gallery(main)
                        page.dlgPictures.InitialDirectory = Path.GetDirectoryName(picked)
                        page.dlgPictures.FileName = Path.GetFileName(picked)
                        ' The dialog is preset to the picked file. Its accept button is then
                        ' clicked under whichever caption it shows, "Open" or "OK".
                        WithDialogs(Sub() page.btnAddPictures.PerformClick(), Sub(dialog) ClickButton(dialog, "Open", "OK"))
                        Dim copy As String = Path.Combine(Application.StartupPath, "Data", "PhotoImages", Path.GetFileName(picked))
                        Using fitted As Image = Image.FromFile(copy)
                            Assert.Equal(New Size(640, 400), fitted.Size)
                        End Using
                        ' The title is the file name up to its first dot.
                        Dim title As String = Path.GetFileName(picked).Split("."c)(0)
                        Assert.Equal(New String() {"sea", "sand", title}, Titles(page))

                        ' Selecting the third item makes it the one retitled. After that the first
                        ' item, "sea", is selected and deleted.
                        page.lvPictures.Items(2).Selected = True
                        page.txtTitle.Text = "Evening"
                        page.btnTitle.PerformClick()
                        Assert.Equal(New String() {"sea", "sand", "Evening"}, Titles(page))
                        page.lvPictures.Items(0).Selected = True
                        page.btnDeletePicture.PerformClick()
                        Assert.Equal(New String() {"sand", "Evening"}, Titles(page))
                        main.Close()
                    End Sub)
    End Sub

    <Fact>
    Public Sub TheGalleryIsKeptAndNewIdsContinueAboveTheLoadedOnes()
        OnOwnThread(Sub()
                        Seed()
                        Dim main As MainForm = Start()
                        Dim page As PhotoGallery = Gallery(main)
                        page.txtAlbum.Text = "Kept"
                        page.btnAddAlbum.PerformClick()
                        ' Saving through the menu puts the new album in the file that is read
                        ' after the restart.
                        main.mnuSaveContents.PerformClick()
                        main.Close()
                    End Sub)
        ' The restart: a new main window on a fresh copy of the data in memory.
        MyXmlClass.MyXmlObject = Nothing
        OnOwnThread(Sub()
                        Dim main As MainForm = Start()
                        Dim page As PhotoGallery = Gallery(main)
                        Assert.Equal(New String() {"Holiday", "Kept"}, page.lstAlbums.Items.Cast(Of String)().ToArray())
                        Dim myds As MyXmlClass = MyXmlClass.CreateInstance()
                        ' IDs continue one above the highest loaded in each table. The albums go
                        ' from 7 to 8, then 9. The picture after IDs 3 and 9 gets 10.
                        Assert.Equal("8", myds.GetAlbumID("Kept"))
                        myds.AddAlbum("Next", PhotoGallery.Shown)
                        Assert.Equal("9", myds.GetAlbumID("Next"))
                        myds.AddPicture("Next", "a.jpg")
                        Assert.Equal(10, myds.DB.Pictures.Select("PicName = 'a.jpg'")(0)("PicID"))
                        main.Close()
                    End Sub)
    End Sub
End Class
