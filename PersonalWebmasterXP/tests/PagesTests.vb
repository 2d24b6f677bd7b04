Imports System.Drawing.Imaging
Imports SteepValley.Windows.Forms.ThemedControls

Public Class PagesTests
    ''' <summary>
    ''' Returns the single visible control of type T among the pane's direct children. Single throws
    ''' when none or several are visible, so each call also checks that exactly one such page is on
    ''' show.
    ''' </summary>
    Private Shared Function Shown(Of T As Control)(ByVal main As MainForm) As T
        Return main.XpOutlookPane2.Controls.OfType(Of T)().Single(Function(c) c.Visible)
    End Function

    ''' <summary>The shipped template's member images, as choosing it copies them.</summary>
    Private Shared Sub ChosenTemplate()
        ' Reset writes file.xml with Corporate in the Business category already chosen. The loop
        ' below then adds the member images that choosing the template would copy.
        Reset()
        Dim source As String = Path.Combine(Application.StartupPath, "templates", "Business", "Corporate", "Data")
        Dim target As String = Path.Combine(Application.StartupPath, "Data")
        ' The folder is created first because File.Copy into a missing folder throws. Overwriting
        ' replaces images a previous test may have left.
        Directory.CreateDirectory(Path.Combine(target, "MemberImages"))
        For Each file As String In Directory.GetFiles(Path.Combine(source, "MemberImages"))
            IO.File.Copy(file, Path.Combine(target, "MemberImages", Path.GetFileName(file)), True)
        Next
        ' Data\XML already exists here, because Reset created it for file.xml.
        IO.File.Copy(Path.Combine(source, "XML", "MemberImages.xml"), Path.Combine(target, "XML", "MemberImages.xml"), True)
    End Sub

    ''' <summary>
    ''' Writes a blank PNG of the given size into a new temp folder and returns its path.
    ''' </summary>
    Private Shared Function Picked(ByVal width As Integer, ByVal height As Integer) As String
        ' The "N" GUID format gives 32 hex digits without dashes, so each call gets its own
        ' folder.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "picked" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim file As String = Path.Combine(folder, "photo.png")
        Using image As New Bitmap(width, height)
            image.Save(file, ImageFormat.Png)
        End Using
        Return file
    End Function

    <Fact>
    Public Sub ContentsLinksOpenTheirEditorsAndTypedTextIsKept()
        ' The first thread edits and closes. The asserts read file.xml only after Close, so the
        ' edits must be on disk by the time the window has closed.
        OnOwnThread(Sub()
                        Reset()
                        Dim main As MainForm = Start()
                        Dim links As New Dictionary(Of LinkLabel, Type) From {{main.lnkHomeContents, GetType(HomeContents)}, {main.lnkServiceContents, GetType(ServiceContents)}, {main.lnkAboutContents, GetType(AboutUsContents)}, {main.lnkGuestBookContents, GetType(GuestBookContents)}, {main.lnkContactContents, GetType(ContactUsContents)}}
                        For Each link As KeyValuePair(Of LinkLabel, Type) In links
                            ' Raise calls the link's protected OnClick by reflection, as a user's
                            ' click would.
                            Raise(link.Key, "OnClick", EventArgs.Empty)
                            Assert.IsType(link.Value, Shown(Of PageContents)(main))
                        Next
                        ' The loop ended on the contact link, so the editor on show is the
                        ' ContactUsContents.
                        Dim contact As PageContents = Shown(Of PageContents)(main)
                        contact.Fields("Phone").Text = "030 555"
                        ' Moving to Home before closing checks that text typed into a page the
                        ' user has left is also kept.
                        Raise(main.lnkHomeContents, "OnClick", EventArgs.Empty)
                        Shown(Of PageContents)(main).Fields("Title").Text = "Hello"
                        main.Close()
                        ' Saved reads row 0 of the named table; the contact page's table is spelt
                        ' "ContactUS".
                        Assert.Equal("Hello", Saved("Home", "Title"))
                        Assert.Equal("030 555", Saved("ContactUS", "Phone"))
                    End Sub)
        ' The second run calls no Reset, so it keeps the first run's file.xml. Clearing the shared
        ' XML object means the value can only come back from that file.
        MyXmlClass.MyXmlObject = Nothing
        ' A fresh thread and main form reopen the data, and the home title must read back as
        ' saved.
        OnOwnThread(Sub()
                        Dim main As MainForm = Start()
                        Raise(main.lnkHomeContents, "OnClick", EventArgs.Empty)
                        Assert.Equal("Hello", Shown(Of PageContents)(main).Fields("Title").Text)
                        main.Close()
                    End Sub)
    End Sub

    <Fact>
    Public Sub ViewLinksShowThePagesNameContentsAndImage()
        OnOwnThread(Sub()
                        ChosenTemplate()
                        Dim main As MainForm = Start()
                        ' The Services page's name, text and 250x180 image all come from the
                        ' template copied by ChosenTemplate.
                        Raise(main.lnkServiceView, "OnClick", EventArgs.Empty)
                        Dim view As ctlPageView = Shown(Of ctlPageView)(main)
                        Assert.Equal("Services", view.lblName.Text)
                        Assert.Contains("What we offer.", view.lblContents.Text)
                        Assert.Equal(New Size(250, 180), view.picImage.Image.Size)
                        ' Expanding the About Us task box alone switches the pane to that page's
                        ' view.
                        main.XpTaskBoxAboutUs.Expand()
                        Assert.Equal("About Us", Shown(Of ctlPageView)(main).lblName.Text)
                        Raise(main.lnkContactView, "OnClick", EventArgs.Empty)
                        Assert.Contains("Main Street 1, Berlin", Shown(Of ctlPageView)(main).lblContents.Text)
                        ' The contact page has no image in this template, so the view shows none.
                        Assert.Null(Shown(Of ctlPageView)(main).picImage.Image)
                        main.Close()
                    End Sub)
    End Sub

    <Fact>
    Public Sub ImageLinksReplaceThePageImageAtTheTemplatesSize()
        OnOwnThread(Sub()
                        ChosenTemplate()
                        Dim main As MainForm = Start()
                        Raise(main.lnkHomeImage, "OnClick", EventArgs.Empty)
                        Dim page As ctlPageImage = Shown(Of ctlPageImage)(main)
                        Assert.Equal("Home", page.Page)
                        ' The home image in the template is 300x200.
                        Assert.Equal(New Size(300, 200), page.PictureBox1.Image.Size)
                        Dim file As String = Picked(1200, 600)
                        page.dlgImage.InitialDirectory = Path.GetDirectoryName(file)
                        page.dlgImage.FileName = Path.GetFileName(file)
                        ' The file dialog's accept button is matched as either "Open" or "OK".
                        WithDialogs(Sub() page.btnPick.PerformClick(), Sub(dialog) ClickButton(dialog, "Open", "OK"))
                        ' The 1200x600 pick is scaled to fit 300x200 with its proportions kept:
                        ' 1200/300 = 4, and 600/4 = 150.
                        Assert.Equal(New Size(300, 150), page.PictureBox1.Image.Size)
                        ' The Using releases the saved file as soon as its size has been read.
                        Using saved As Image = Image.FromFile(Path.Combine(Application.StartupPath, "Data", "MemberImages", "home.jpg"))
                            Assert.Equal(New Size(300, 150), saved.Size)
                        End Using
                        Raise(main.lnkAboutImage, "OnClick", EventArgs.Empty)
                        ' The About page is keyed "ABOUT", while the home page is "Home".
                        Assert.Equal("ABOUT", Shown(Of ctlPageImage)(main).Page)
                        Assert.Equal(New Size(250, 180), Shown(Of ctlPageImage)(main).PictureBox1.Image.Size)

                        ' page still holds the home image control, now hidden, so this checks that
                        ' the menu's change of look also reaches pages not on show.
                        Dim before As Color = page.BackColor
                        WithDialogs(Sub() main.mnuHomeStead.PerformClick(), Sub(dialog) ClickButton(dialog, "No"))
                        Assert.NotEqual(before, page.BackColor)
                        main.Close()
                    End Sub)
    End Sub

    <Fact>
    Public Sub ANonImagePickedForAPageImageIsToldAndTheImageKept()
        OnOwnThread(Sub()
                        ChosenTemplate()
                        Dim main As MainForm = Start()
                        Raise(main.lnkHomeImage, "OnClick", EventArgs.Empty)
                        Dim page As ctlPageImage = Shown(Of ctlPageImage)(main)
                        ' Picked(1, 1) is called only for a fresh folder; the file placed in it is
                        ' text under a .jpg name.
                        Dim file As String = Path.Combine(Path.GetDirectoryName(Picked(1, 1)), "notimage.jpg")
                        IO.File.WriteAllText(file, "plain text")
                        page.dlgImage.InitialDirectory = Path.GetDirectoryName(file)
                        page.dlgImage.FileName = Path.GetFileName(file)
                        Dim told As New List(Of String)
                        ' Every dialog's text is recorded before it is answered, so the list holds
                        ' the file dialog's text as well as the error message.
                        WithDialogs(Sub() page.btnPick.PerformClick(), Sub(dialog)
                                                                          told.Add(MessageText(dialog))
                                                                          ClickButton(dialog, "Open", "OK")
                                                                      End Sub)
                        Assert.Contains(told, Function(text) text.Contains("notimage.jpg is not a valid image file"))
                        ' After the refusal the page keeps the template's 300x200 image.
                        Assert.Equal(New Size(300, 200), page.PictureBox1.Image.Size)
                        Assert.True(main.Visible)
                        main.Close()
                    End Sub)
    End Sub

    <Fact>
    Public Sub TheApplicationParametersPageReplacesTheLogo()
        OnOwnThread(Sub()
                        ChosenTemplate()
                        Dim main As MainForm = Start()
                        main.xpTaskBoxAppParameters.Expand()
                        Dim page As logo = Shown(Of logo)(main)
                        ' The template's logo is 120x60.
                        Assert.Equal(New Size(120, 60), page.picLogo.Image.Size)
                        Dim file As String = Picked(400, 400)
                        page.dlgLogo.InitialDirectory = Path.GetDirectoryName(file)
                        page.dlgLogo.FileName = Path.GetFileName(file)
                        WithDialogs(Sub() page.btnPick.PerformClick(), Sub(dialog) ClickButton(dialog, "Open", "OK"))
                        ' The 400x400 square is fitted to the logo's 60-pixel height, giving
                        ' 60x60.
                        Assert.Equal(New Size(60, 60), page.picLogo.Image.Size)
                        main.Close()
                    End Sub)
    End Sub
End Class
