' Lets the user pick a site template: each subfolder of images\templates under the startup path
' becomes a category, with German display names when the main form's culture is "de". Selecting a
' category stores its folder in categorypath and points the template viewer at it. Choosing a
' template then joins that path with the file name and opens a modal large preview. If no template
' category has been stored when the window closes, the application is told to exit.
Option Strict On
Imports System.ComponentModel
Imports System.IO

Public Class frmTemplateSelection

    ''' <summary>
    ''' Captions are read from the resources of TemplateLargeView's type, not this form's, so the
    ''' resource keys used in UpdateCaptions must exist there.
    ''' </summary>
    Public Sub New(ByRef mfrm As MainForm)
        MyBase.New()
        mainfrm = mfrm
        Resources = New System.Resources.ResourceManager(GetType(TemplateLargeView))
        myds = MyXmlClass.CreateInstance()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Public mainfrm As MainForm

    Private Resources As System.Resources.ResourceManager
    ''' <summary>
    ''' Fonts and captions are set before GetCategories fills the list, so the category items are
    ''' added to a list view that is already styled.
    ''' </summary>
    Private Sub formload(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        XpListViewPanel1.XpListView1.SmallImageList = ImageList1
        XpListViewPanel1.XpListView1.View = SteepValley.Windows.Forms.ExtendedView.List
        UpdateCaptionControlColor()
        UpdateCaptions()
        GetCategories()
    End Sub

    Private Sub templateViewer_TemplateSelected(ByVal sender As Object, ByVal e As Personal_Webmaster_XP.TemplateSelectedEventArgs) Handles templateViewer.TemplateSelected
        XpOutlookPane2.Select()
        ' categorypath is only set by ShowTemplates, so this depends on a category having been
        ' selected first, e.g. "...\images\templates\Sports" + "\" + file name.
        Dim templatePath As String = Me.categorypath + "\" + e.Filename
        Dim x As New TemplateLargeView(templatePath, Me)
        x.ShowDialog()
        x.Dispose()
    End Sub

    Private Sub XpListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles XpListViewPanel1.ListViewSelectedIndexChanged
        If XpListViewPanel1.XpListView1.SelectedItems.Count > 0 Then
            Dim lvi As SteepValley.Windows.Forms.XPListViewItem, x As SteepValley.Windows.Forms.XPListViewItem
            lvi = CType(XpListViewPanel1.XpListView1.SelectedItems(0), SteepValley.Windows.Forms.XPListViewItem)
            ' Items whose text is empty are ignored, which includes categories with no German name
            ' under the "de" culture.
            If lvi.Text <> "" Then
                ' Image 0 marks the selected category and image 1 marks the others; the comparison
                ' is by text, so an item with the same text as the selection keeps its current
                ' image.
                lvi.ImageIndex = 0
                For Each x In XpListViewPanel1.XpListView1.Items
                    If x.Text <> lvi.Text And x.Text <> "" Then
                        x.ImageIndex = 1
                    End If
                Next
                ' The Tag holds the English folder name, so the path stays correct even when the
                ' shown text is German.
                ShowTemplates(CStr(lvi.Tag))
            End If
        End If
    End Sub
    Private myds As MyXmlClass
    Private categorypath As String
    Private Sub GetCategories()
        Dim categories() As String = Directory.GetDirectories(Application.StartupPath & "\images\templates\")
        Dim lvi As SteepValley.Windows.Forms.XPListViewItem, segments() As String, folder As String
        For Each folder In categories
            ' Splitting on both separators and taking the last segment gives the folder name, e.g.
            ' "...\templates\Kids" gives "Kids".
            segments = folder.Split(New Char() {"\"c, "/"c})
            lvi = New SteepValley.Windows.Forms.XPListViewItem
            Dim cat As String = segments(segments.Length - 1)
            If MainForm.CultureID = "de" Then
                lvi.Text = GetCategoryGermanName(cat)
            Else
                lvi.Text = segments(segments.Length - 1)
            End If
            lvi.Tag = segments(segments.Length - 1)
            lvi.ImageIndex = 1
            XpListViewPanel1.XpListView1.Items.Add(lvi)
        Next
    End Sub
    Private Sub UpdateCaptions()
        Me.Text = Resources.GetString("TemplateSelection.Title")
        Me.XpListViewPanel1.CaptionText = (Resources.GetString("TemplateSelection.CategoryCaptionText"))
        Me.XpOutlookPane2.CaptionText = (Resources.GetString("TemplateSelection.TemplateCaptionText"))
    End Sub
    Private Sub ShowTemplates(ByVal category As String)
        ' Assigning Directory makes the viewer show that folder's templates; categorypath is kept
        ' for templateViewer_TemplateSelected.
        categorypath = Application.StartupPath & "\images\templates\" + category
        templateViewer.Directory = categorypath
        System.GC.Collect()
    End Sub

    ''' <summary>
    ''' The form is not disposed here: under Mono a modal loop whose form has lost its handle waits
    ''' for the application to quit, so ShowDialog would never return.
    ''' </summary>
    Private Sub frmTemplateSelection_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        System.GC.Collect()
    End Sub
    ''' <summary>
    ''' Any folder name not matched exactly below gives an empty string, which makes that category
    ''' show with no text.
    ''' </summary>
    Private Function GetCategoryGermanName(ByRef catName As String) As String
        Dim res As String = ""

        Select Case catName
            Case "Business"
                res = "Geschäftliche"
            Case "Sports"
                res = "Sport"
            Case "Kids"
                res = "Kinder"
            Case "Miscellenous"
                res = "Verschiedenes"
            Case "Education"
                res = "Bildung"
            Case "Personal"
                res = "Privat"
            Case "Profession"
                res = "Beruf"
            Case "Food And Drink"
                res = "Essen u. trinken"
            Case "Travel"
                res = "Urlaub"
            Case "Auto Mobile"
                res = "Automobile"
        End Select
        Return res
    End Function
    Public Sub UpdateCaptionControlColor()
        XpOutlookPane2.CaptionControl.Font = New System.Drawing.Font("Verdana", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        XpListViewPanel1.XpListView1.Font = New System.Drawing.Font("Verdana", 10, FontStyle.Bold, GraphicsUnit.Pixel)

    End Sub
    ''' <summary>
    ''' If no template category has been stored yet, closing this window quits the whole
    ''' application, once the main window has loaded: under Mono a main window disposed while it
    ''' is still loading cannot be shown afterwards.
    ''' </summary>
    Private Sub frmTemplateSelection_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        ' "UNSELECTED" is the value taken to mean that no category has been stored yet.
        Dim temp As String = myds.GetUserTemplateCategory()
        If temp = "UNSELECTED" Then
            ' Exit is queued on the main form's message loop rather than called inside this
            ' closing handler.
            mainfrm.BeginInvoke(New MethodInvoker(AddressOf Application.Exit))
        End If
    End Sub
End Class
