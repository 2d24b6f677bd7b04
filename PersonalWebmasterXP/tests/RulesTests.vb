''' <summary>
''' Exercises the main program's rules directly, without going through its dialogs. The key filter
''' RestrictTxt is checked against path and tag characters. TblPages is checked reading and writing
''' the XML data through its SQL-like methods, and MyXmlClass is checked reading back what TblPages
''' wrote. Member image sizes must come from the template's MemberImages.xml. Page status must
''' decide which task boxes the main window shows. Every test that touches data calls Reset first,
''' so each one starts from the same data file, and Saved reads values back from that file.
''' </summary>
Public Class RulesTests
    <Fact>
    Public Sub RestrictTxtRefusesTheCharactersOfPathsAndTags()
        For Each c As Char In "<>/\"
            ' RestrictTxt takes the character code from Asc and returns True for a character that
            ' must be refused.
            Assert.True(MainForm.RestrictTxt(Asc(c)))
        Next
        For Each c As Char In "aZ9 .-_&"
            ' Letters, a digit, a space and the punctuation common in page names all pass.
            Assert.False(MainForm.RestrictTxt(Asc(c)))
        Next
    End Sub

    <Fact>
    Public Sub TblPagesRunsItsSqlOnFileXml()
        Reset()
        Dim pages As New TblPages()
        ' The third argument is the condition: "None" reads the ApplicationParameters value, and a
        ' clause such as Name='Services' picks one page row.
        Assert.Equal("Corporate", pages.SelectString("ApplicationParameters", "Template", "None"))
        Assert.Equal("SELECTED", pages.SelectString("Pages", "Status", " Name='Services' "))
        ' A condition that matches no row and a table that does not exist both give Nothing rather
        ' than an error.
        Assert.Null(pages.SelectString("Pages", "Status", " Name='Nothing' "))
        Assert.Null(pages.SelectString("NoTable", "Status", "None"))

        ' The second argument is an assignment written as SQL text, and Saved confirms it reached
        ' the file.
        pages.UpdateString("ApplicationParameters", "SelectedTheme = 'Metallic'", "None")
        Assert.Equal("Metallic", Saved("ApplicationParameters", "SelectedTheme"))

        ' In SelectRow, "UNSELECTED" comes back as Unchecked and "SELECTED" as Checked, and an
        ' unknown name returns False.
        pages.SaveRecord("Services", "Leistungen", "UNSELECTED")
        pages.SaveRecord("Links", "Links", "SELECTED")
        Dim caption As String = Nothing
        Dim status As CheckState
        Assert.True(pages.SelectRow("Services", caption, status))
        Assert.Equal("Leistungen", caption)
        Assert.Equal(CheckState.Unchecked, status)
        Assert.True(pages.SelectRow("Links", caption, status))
        Assert.Equal(CheckState.Checked, status)
        Assert.False(pages.SelectRow("Nothing", caption, status))
        ' A name with an apostrophe is saved as typed, on a new row and on one that is there.
        pages.SaveRecord("News", "Ann's News", "SELECTED")
        pages.SaveRecord("Services", "Bob's Services", "SELECTED")
        Assert.True(pages.SelectRow("News", caption, status))
        Assert.Equal("Ann's News", caption)
        Assert.True(pages.SelectRow("Services", caption, status))
        Assert.Equal("Bob's Services", caption)
        ' The Services caption is put back so that the typed DataSet check below reads Leistungen.
        pages.SaveRecord("Services", "Leistungen", "UNSELECTED")

        ' The typed DataSet reads back what the SQL wrote.
        Dim myds As MyXmlClass = MyXmlClass.CreateInstance()
        ' LoadXml reads the same file the SQL methods wrote, so both ways of reaching the data
        ' must agree.
        myds.LoadXml()
        Assert.Equal("Leistungen", myds.GetPageName("Services"))
        Assert.Equal("Metallic", myds.GetUserTheme())
    End Sub

    <Fact>
    Public Sub MemberImageSizesComeFromTheTemplatesMemberImagesXml()
        Reset()
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "Data", "XML"))
        ' The Corporate template's MemberImages.xml is copied into Data\XML, and True overwrites
        ' any copy already there.
        File.Copy(Path.Combine(Application.StartupPath, "templates", "Business", "Corporate", "Data", "XML", "MemberImages.xml"), Path.Combine(Application.StartupPath, "Data", "XML", "MemberImages.xml"), True)
        ' The result is a two-dimensional array: row 0 holds the Home width in column 0 and its
        ' height in column 1, here 300 by 200.
        Dim size As Array = New TblPages().GetMemImagesWidthHeight("Home")
        Assert.Equal(300, size(0, 0))
        Assert.Equal(200, size(0, 1))
    End Sub

    <Fact>
    Public Sub OnlyUnselectedPagesHideTheirBoxesAndNameBoxesDropPathCharacters()
        OnOwnThread(Sub()
                        Reset()
                        Dim main As MainForm = Start()
                        Dim pages As New TblPages()
                        ' One page is set to "UNSELECTED" and another to an empty status. After
                        ' SetSelectedPages only the first box hides, and Home, left untouched,
                        ' stays visible.
                        pages.UpdateString("Pages", "Status = 'UNSELECTED'", " Name='AboutUs' ")
                        pages.UpdateString("Pages", "Status = ''", " Name='ContactUs' ")
                        main.SetSelectedPages()
                        Assert.False(main.XpTaskBoxAboutUs.Visible)
                        Assert.True(main.XpTaskBoxContactUS.Visible)
                        Assert.True(main.XpTaskBoxHome.Visible)

                        Dim selection As New SelectedPages(main)
                        ' txtHome is a container, and the single TextBox inside it is the control
                        ' that receives keys.
                        Dim box As TextBox = All(selection.txtHome).OfType(Of TextBox)().Single()
                        Dim refused As New KeyPressEventArgs("<"c)
                        Raise(box, "OnKeyPress", refused)
                        Dim kept As New KeyPressEventArgs("a"c)
                        Raise(box, "OnKeyPress", kept)
                        ' The handler marks the refused key Handled, so it is never typed, and
                        ' leaves the letter alone.
                        Assert.True(refused.Handled)
                        Assert.False(kept.Handled)
                        selection.Dispose()
                        main.Close()
                    End Sub)
    End Sub
End Class
