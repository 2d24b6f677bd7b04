Imports SteepValley.Windows.Forms.ThemedControls

Public Class MainWindowTests
    <Fact>
    Public Sub PageSelectionSavesNamesAndHidesUncheckedPages()
        OnOwnThread(Sub()
                        Reset()
                        Dim main As MainForm = Start()
                        Dim errors As New List(Of String)
                        ' The handler runs for each dialog that opens: the page selection itself,
                        ' and any message box it raises.
                        WithDialogs(Sub() main.mnuPageSelection.PerformClick(), Sub(dialog)
                                                                                   If TypeOf dialog Is SelectedPages Then
                                                                                       Dim pages As SelectedPages = CType(dialog, SelectedPages)
                                                                                       pages.chkGuestBook.Checked = False
                                                                                       pages.txtServices.Text = "Leistungen"
                                                                                       ' An empty name on a checked page makes the first OK
                                                                                       ' fail with a message. The dialog stays open, so the
                                                                                       ' name is filled in and OK is clicked again.
                                                                                       pages.txtHome.Text = ""
                                                                                       ClickButton(pages, "OK")
                                                                                       pages.txtHome.Text = "Start"
                                                                                       ClickButton(pages, "OK")
                                                                                   Else
                                                                                       ' Message boxes are recorded and dismissed, so the
                                                                                       ' test sees exactly which refusals came.
                                                                                       errors.Add(MessageText(dialog))
                                                                                       dialog.Close()
                                                                                   End If
                                                                               End Sub)
                        ' Exactly one refusal shows that the first OK was refused and the second
                        ' accepted.
                        Assert.Equal(New String() {"Every checked page needs a name."}, errors.ToArray())
                        ' The unchecked page's task box is hidden and its Pages row is marked
                        ' "UNSELECTED". The renamed pages carry their new captions in both the
                        ' header and the table.
                        Assert.False(main.XpTaskBoxGuestBook.Visible)
                        Assert.True(main.XpTaskBoxServices.Visible)
                        Assert.Equal("Leistungen", main.XpTaskBoxServices.HeaderText)
                        Assert.Equal("Start", main.XpTaskBoxHome.HeaderText)
                        Assert.Equal("UNSELECTED", New TblPages().SelectString("Pages", "Status", " Name='GuestBook' "))
                        Assert.Equal("Leistungen", New TblPages().SelectString("Pages", "Caption", " Name='Services' "))
                        main.Close()
                    End Sub)
    End Sub

    <Fact>
    Public Sub LanguageSwitchesMenusLinksHeadersAndTooltips()
        OnOwnThread(Sub()
                        Reset()
                        Dim main As MainForm = Start()
                        main.mnuGerman.PerformClick()
                        ' Switching language sets the shared culture ID and retranslates menus,
                        ' link labels, task box headers and toolbar tooltips together. The two
                        ' language items are checked one at a time.
                        Assert.Equal("de", MainForm.CultureID)
                        Assert.Equal("Inhalte", main.mnuContents.Text)
                        Assert.Equal("Ansehen", main.lnkHomeView.Text)
                        Assert.Equal("Hochladen", main.XpTaskBoxUpload.HeaderText)
                        Assert.Equal("Weiter", main.tlbNext.ToolTipText)
                        Assert.True(main.mnuGerman.Checked)
                        Assert.False(main.mnuEnglish.Checked)
                        main.mnuEnglish.PerformClick()
                        Assert.Equal("Contents", main.mnuContents.Text)
                        Assert.Equal("Upload", main.XpTaskBoxUpload.HeaderText)
                        Assert.True(main.mnuEnglish.Checked)
                        ' The checked item is drawn with its check frame in the sidebar.
                        Using face As New Bitmap(120, 25), g As Graphics = Graphics.FromImage(face)
                            ' Draws the item onto a 120 by 25 bitmap. Pixel (1, 10) lies in the
                            ' left sidebar, where the checked item's frame is gray.
                            Raise(main.mnuEnglish, "OnDrawItem", New DrawItemEventArgs(g, SystemFonts.MenuFont, New Rectangle(0, 0, 120, 25), 0, DrawItemState.None))
                            Assert.Equal(Color.Gray.ToArgb(), face.GetPixel(1, 10).ToArgb())
                        End Using
                        main.Close()
                    End Sub)
    End Sub

    <Fact>
    Public Sub AppearanceItemsChangeTheThemeAndYesOpensThePurchaseSite()
        OnOwnThread(Sub()
                        Reset()
                        Dim main As MainForm = Start()
                        ' German is chosen first, so the theme item is clicked while its text is
                        ' localized.
                        main.mnuGerman.PerformClick()
                        Dim notices As New List(Of String)
                        ' The localized item text is parsed under its fixed theme name.
                        WithDialogs(Sub() main.mnuMetallic.PerformClick(), Sub(dialog)
                                                                              notices.Add(MessageText(dialog))
                                                                              ' The theme question is answered with its "No"
                                                                              ' button under either language's caption. The theme
                                                                              ' is still applied to the shared setting, the task
                                                                              ' panel, the task boxes and the toolbar images.
                                                                              ClickButton(dialog, "No", "Nein")
                                                                          End Sub)
                        Assert.Equal(ThemeStyle.Metallic, MainForm.AppTheme)
                        Assert.Equal(ThemeStyle.Metallic, main.XpTaskPanel1.Theme)
                        Assert.Equal(ThemeStyle.Metallic, main.XpTaskBoxHome.Theme)
                        Assert.Same(main.MetallicImageList, main.ToolBar1.ImageList)
                        Assert.Equal("Metallisch", main.mnuMetallic.Text)
                        ' Yes hands the PurchaseSite setting to the desktop's URL opener, xdg-open, which starts $BROWSER.
                        Dim browser As String = Path.Combine(Path.GetTempPath(), "browser" & Guid.NewGuid().ToString("N"))
                        ' The script set as the browser writes its first argument to a file next
                        ' to itself, so the test can read which address was opened.
                        File.WriteAllText(browser, "#!/bin/sh" & vbLf & "echo ""$1"" > """ & browser & ".url""" & vbLf)
                        ' A shell script must be executable before it can be started.
                        Process.Start("chmod", "+x " & browser).WaitForExit()
                        Environment.SetEnvironmentVariable("BROWSER", browser)
                        WithDialogs(Sub() main.mnuHomeStead.PerformClick(), Sub(dialog) ClickButton(dialog, "Yes", "Ja"))
                        Assert.Equal(ThemeStyle.HomeStead, main.XpTaskPanel1.Theme)
                        ' The browser runs in its own process, so the test polls, with a limit of
                        ' 10000, until the file has content.
                        Assert.True(Pump(Function() File.Exists(browser & ".url") AndAlso File.ReadAllText(browser & ".url").Trim() <> "", 10000))
                        Assert.Equal("http://127.0.0.1:8080/", File.ReadAllText(browser & ".url").Trim())
                        main.Close()
                    End Sub)
    End Sub

    <Fact>
    Public Sub SaveContentsWritesFileXmlFromMenuToolbarAndClosing()
        OnOwnThread(Sub()
                        Reset()
                        Dim main As MainForm = Start()
                        ' Edits go straight to the shared in-memory Home table. Each save path
                        ' must then write them to the file: the menu, the toolbar button and
                        ' closing the window.
                        Dim home As DataTable = MyXmlClass.CreateInstance().DB.Tables("Home")
                        home.Rows(0)("Title") = "From the menu"
                        main.mnuSaveContents.PerformClick()
                        Assert.Equal("From the menu", Saved("Home", "Title"))
                        home.Rows(0)("Title") = "From the toolbar"
                        ' Raises the toolbar's protected click handler with the save button, as a
                        ' click on that button would.
                        Raise(main.ToolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(main.tlbSaveContents))
                        Assert.Equal("From the toolbar", Saved("Home", "Title"))
                        home.Rows(0)("Title") = "On closing"
                        main.Close()
                        Assert.Equal("On closing", Saved("Home", "Title"))
                    End Sub)
    End Sub

    <Fact>
    Public Sub NextAndPreviousMoveBetweenTheBoxes()
        OnOwnThread(Sub()
                        Reset()
                        Dim main As MainForm = Start()
                        ' Home starts expanded. Next expands the following box, in the order Home,
                        ' Services, AboutUs, and collapses the current one; Previous walks back
                        ' the same way.
                        Assert.True(main.XpTaskBoxHome.IsExpanded)
                        Raise(main.ToolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(main.tlbNext))
                        Assert.True(main.XpTaskBoxServices.IsExpanded)
                        Assert.False(main.XpTaskBoxHome.IsExpanded)
                        Raise(main.ToolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(main.tlbNext))
                        Assert.True(main.XpTaskBoxAboutUs.IsExpanded)
                        Assert.False(main.XpTaskBoxServices.IsExpanded)
                        Raise(main.ToolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(main.tlbPrevious))
                        Assert.True(main.XpTaskBoxServices.IsExpanded)
                        Raise(main.ToolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(main.tlbPrevious))
                        Assert.True(main.XpTaskBoxHome.IsExpanded)
                        main.Close()
                    End Sub)
    End Sub

    Private Shared Function HelpRunning(ByVal program As String) As Integer
        ' Each process has a numbered folder under /proc whose cmdline file holds its command
        ' line.
        For Each dir As String In Directory.GetDirectories("/proc")
            Try
                ' Returns the process ID taken from the folder name. Folders that can't be read,
                ' that vanish, or whose name is not a number throw into the empty Catch and are
                ' skipped.
                If File.ReadAllText(Path.Combine(dir, "cmdline")).Contains(program) Then Return CInt(Path.GetFileName(dir))
            Catch
            End Try
        Next
        ' 0 means that no matching process was found.
        Return 0
    End Function

    <Fact>
    Public Sub AboutShowsTheProductAndHelpStartsTheHelpOfTheLanguage()
        OnOwnThread(Sub()
                        Reset()
                        Dim main As MainForm = Start()
                        Dim titles As New List(Of String)
                        WithDialogs(Sub() main.mnuAboutMelreTra.PerformClick(), Sub(dialog)
                                                                                    ' Records the about box's caption and the text of
                                                                                    ' its first label.
                                                                                    titles.Add(dialog.Text & " / " & All(dialog).OfType(Of Label)().First().Text)
                                                                                    dialog.Close()
                                                                                End Sub)
                        ' The toolbar's About is also answered by closing its dialog, without
                        ' recording, so titles keeps the single entry from the menu.
                        WithDialogs(Sub() Raise(main.ToolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(main.tlbAboutMelreTra)), Sub(dialog) dialog.Close())
                        Assert.Equal(New String() {"About Melretra Personal Edition 1.0 / Melretra Personal Edition 1.0"}, titles.ToArray())

                        main.mnuSubHelp.PerformClick()
                        ' Help starts as a separate process. The test polls for its command line
                        ' with a limit of 5000, then kills it so it does not outlive the test.
                        Assert.True(Pump(Function() HelpRunning("\Help.exe") <> 0, 5000))
                        Process.GetProcessById(HelpRunning("\Help.exe")).Kill()
                        main.mnuGerman.PerformClick()
                        Raise(main.ToolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(main.tlbHelp))
                        ' After the switch to German, the toolbar's Help starts the German help
                        ' program instead.
                        Assert.True(Pump(Function() HelpRunning("\G Help.exe") <> 0, 5000))
                        Process.GetProcessById(HelpRunning("\G Help.exe")).Kill()
                        main.Close()
                    End Sub)
    End Sub
End Class
