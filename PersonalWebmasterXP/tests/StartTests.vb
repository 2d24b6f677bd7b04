Imports SteepValley.Windows.Forms

Public Class StartTests
    ''' <summary>Chooses the first template; True when rebuilding the thumbnails first (a new Spacing) disposed the boxes it replaced.</summary>
    Private Shared Function ChooseFirstTemplate(ByVal selection As frmTemplateSelection) As Boolean
        Dim categories As XPListView = selection.XpListViewPanel1.XpListView1
        categories.Items(0).Selected = True
        ' Pump waits until the viewer has made at least one thumbnail before one is picked.
        Pump(Function() All(selection.templateViewer).OfType(Of PictureBox)().Any())
        Dim replaced As PictureBox = All(selection.templateViewer).OfType(Of PictureBox)().First()
        ' Setting Spacing to its own value still rebuilds the thumbnails, and the box kept from
        ' before shows whether the old ones were disposed.
        selection.templateViewer.Spacing = selection.templateViewer.Spacing
        ' Assigning to the function name leaves the click below still to run before returning.
        ChooseFirstTemplate = replaced.IsDisposed
        ' Clicking the first new thumbnail opens that template's large view.
        Raise(All(selection.templateViewer).OfType(Of PictureBox)().First(), "OnClick", EventArgs.Empty)
    End Function

    <Fact>
    Public Sub FirstRunChoosesATemplateThenItsPages()
        OnOwnThread(AddressOf FirstRun)
    End Sub

    Private Sub FirstRun()
        ' With firstRun, starting goes through template selection, the large view and page
        ' selection, and the handler answers each dialog by its type.
        Reset(firstRun:=True)
        Dim categories As String() = Nothing
        Dim replacedDisposed As Boolean = False
        Dim main As MainForm = Nothing
        WithDialogs(Sub() main = Start(), Sub(dialog)
                                              If TypeOf dialog Is frmTemplateSelection Then
                                                  ' The category names are read before anything is
                                                  ' chosen, for the English check below.
                                                  categories = CType(dialog, frmTemplateSelection).XpListViewPanel1.XpListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
                                                  replacedDisposed = ChooseFirstTemplate(CType(dialog, frmTemplateSelection))
                                              ElseIf TypeOf dialog Is TemplateLargeView Then
                                                  ClickButton(dialog, "Select")
                                              ElseIf TypeOf dialog Is SelectedPages Then
                                                  ClickButton(dialog, "OK")
                                              End If
                                          End Sub)
        ' After Select and OK, the category and template are saved and the template's member
        ' images are copied into Data\MemberImages.
        Assert.Equal(New String() {"Business", "Personal"}, categories)
        Assert.True(replacedDisposed)
        Assert.Equal("Business", Saved("ApplicationParameters", "TCategory"))
        Assert.Equal("Corporate", Saved("ApplicationParameters", "Template"))
        Assert.True(File.Exists(Path.Combine(Application.StartupPath, "Data", "MemberImages", "home.jpg")))
        Assert.True(main.Visible)
        main.Close()
    End Sub

    <Fact>
    Public Sub ReturnClosesTheLargeViewAndGermanNamesTheCategories()
        OnOwnThread(AddressOf ReturnAndClose)
    End Sub

    Private Sub ReturnAndClose()
        Reset(firstRun:=True)
        ' CultureID is set before MainForm is built, so the category names and buttons come in
        ' German and the large view's return button is "Zurück".
        MainForm.CultureID = "de"
        Dim categories As String() = Nothing
        Dim returned As Boolean = False
        Dim main As New MainForm()
        WithDialogs(Sub() main.Show(), Sub(dialog)
                                              If TypeOf dialog Is frmTemplateSelection Then
                                                  categories = CType(dialog, frmTemplateSelection).XpListViewPanel1.XpListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
                                                  ' The click opens the large view, whose handler
                                                  ' presses Zurück; control then comes back here,
                                                  ' where the selection is marked and closed.
                                                  ChooseFirstTemplate(CType(dialog, frmTemplateSelection))
                                                  returned = True
                                                  CloseBox(dialog)
                                              ElseIf TypeOf dialog Is TemplateLargeView Then
                                                  ClickButton(dialog, "Zurück")
                                              End If
                                          End Sub)
        Assert.Equal(New String() {"Geschäftliche", "Privat"}, categories)
        Assert.True(returned)
        ' Closing Template Selection before a template is chosen ends the program once the main window has loaded.
        Assert.True(Pump(Function() main.IsDisposed))
        ' With no template chosen, Template keeps its "UNSELECTED" value.
        Assert.Equal("UNSELECTED", Saved("ApplicationParameters", "Template"))
    End Sub
End Class
