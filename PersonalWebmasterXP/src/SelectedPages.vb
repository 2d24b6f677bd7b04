' Lets the user choose which of six standard site pages are selected and what name each page
' carries, then writes those choices into two XML-backed stores. On load the form fills each name
' box from the main form's resource strings, applies the current theme colours and locks the Home
' check box. Pressing OK checks that every checked page has a name, then saves each page's status
' and name and persists the XML once. It then asks the owning main form to refresh its page
' display before closing. Each name box filters typed characters through the main form's shared
' restriction routine.
#Region "Imports"
Imports SmartLibrary.LTTypes
Imports SmartLibrary.LTUtils
Imports General.ScrollCapture
Imports SteepValley.Windows.Forms.ThemedControls
#End Region

Public Class SelectedPages
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Owning main form, passed in at construction; the OK handler calls into it after saving, so
    ''' it must be set before OK is pressed.
    ''' </summary>
    Private mfrm As MainForm
    ''' <summary>
    ''' Shared XML data object obtained through its factory; it receives status and name updates for
    ''' each page and is written out by SaveXml at the end of SaveData.
    ''' </summary>
    Private myds As MyXmlClass = MyXmlClass.CreateInstance()
    ''' <summary>
    ''' Separate page table that gets its own record per page alongside the updates made to myds.
    ''' </summary>
    Private xmlPage As New TblPages
    ''' <summary>
    ''' This manager reads strings from the main form's resources (window title, task box header
    ''' texts); the next one reads the template view's resources (dialog labels, OK text, error
    ''' message).
    ''' </summary>
    Dim Resources As New System.Resources.ResourceManager(GetType(MainForm))
    Dim Resources1 As New System.Resources.ResourceManager(GetType(TemplateLargeView))
    ''' <summary>
    ''' Keeps the caller's main form for use when OK is clicked; the reference is not reassigned
    ''' here.
    ''' </summary>
    Public Sub New(ByRef mainfrm As MainForm)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        mfrm = mainfrm
    End Sub

    ''' <summary>
    ''' Walks the six check boxes and, for the box whose Tag matches a page key, records that page
    ''' as SELECTED or UNSELECTED together with the text of its paired name box. Unchecked pages are
    ''' still written, so each matched page ends with an explicit status and its current name.
    ''' </summary>
    Private Sub SaveData()
        Dim checkBox As CheckBox

        ' Boxes are matched by their Tag value, not by which control they are, so a Tag that
        ' differs from these six keys leaves that page unchanged.
        For Each ctl As Control In New Control() {chkHome, chkServices, chkGuestBook, chkAboutUs, chkContactUs, chkPhotoGallery}
            checkBox = CType(ctl, CheckBox)
            If checkBox.Tag = "Home" Then
                If checkBox.CheckState = CheckState.Checked Then
                    xmlPage.SaveRecord("Home", txtHome.Text, "SELECTED")
                    myds.UpdatePageStatus("Home", "SELECTED")
                Else
                    xmlPage.SaveRecord("Home", txtHome.Text, "UNSELECTED")
                    myds.UpdatePageStatus("Home", "UNSELECTED")
                End If
                ' The name is stored whether or not the page is selected, so renaming an unchecked
                ' page is kept too.
                myds.UpdateSelectedPageName("Home", txtHome.Text)
            End If

            If checkBox.Tag = "Services" Then
                If checkBox.CheckState = CheckState.Checked Then
                    xmlPage.SaveRecord("Services", txtServices.Text, "SELECTED")
                    myds.UpdatePageStatus("Services", "SELECTED")
                Else
                    xmlPage.SaveRecord("Services", txtServices.Text, "UNSELECTED")
                    myds.UpdatePageStatus("Services", "UNSELECTED")
                End If
                myds.UpdateSelectedPageName("Services", txtServices.Text)
            End If

            If checkBox.Tag = "PhotoGallery" Then
                If checkBox.CheckState = CheckState.Checked Then
                    ' PhotoGallery takes its name from txtAlbum, the one name box not called after
                    ' its page key.
                    xmlPage.SaveRecord("PhotoGallery", txtAlbum.Text, "SELECTED")
                    myds.UpdatePageStatus("PhotoGallery", "SELECTED")
                Else
                    xmlPage.SaveRecord("PhotoGallery", txtAlbum.Text, "UNSELECTED")
                    myds.UpdatePageStatus("PhotoGallery", "UNSELECTED")
                End If
                myds.UpdateSelectedPageName("PhotoGallery", txtAlbum.Text)
            End If

            If checkBox.Tag = "GuestBook" Then
                If checkBox.CheckState = CheckState.Checked Then
                    xmlPage.SaveRecord("GuestBook", txtGuestBook.Text, "SELECTED")
                    myds.UpdatePageStatus("GuestBook", "SELECTED")
                Else
                    xmlPage.SaveRecord("GuestBook", txtGuestBook.Text, "UNSELECTED")
                    myds.UpdatePageStatus("GuestBook", "UNSELECTED")
                End If
                myds.UpdateSelectedPageName("GuestBook", txtGuestBook.Text)
            End If

            If checkBox.Tag = "ContactUs" Then
                If checkBox.CheckState = CheckState.Checked Then
                    xmlPage.SaveRecord("ContactUs", txtContactUs.Text, "SELECTED")
                    myds.UpdatePageStatus("ContactUs", "SELECTED")
                Else
                    xmlPage.SaveRecord("ContactUs", txtContactUs.Text, "UNSELECTED")
                    myds.UpdatePageStatus("ContactUs", "UNSELECTED")
                End If
                myds.UpdateSelectedPageName("ContactUs", txtContactUs.Text)
            End If

            If checkBox.Tag = "AboutUs" Then
                If checkBox.CheckState = CheckState.Checked Then
                    xmlPage.SaveRecord("AboutUs", txtAboutUs.Text, "SELECTED")
                    myds.UpdatePageStatus("AboutUs", "SELECTED")
                Else
                    xmlPage.SaveRecord("AboutUs", txtAboutUs.Text, "UNSELECTED")
                    myds.UpdatePageStatus("AboutUs", "UNSELECTED")
                End If
                myds.UpdateSelectedPageName("AboutUs", txtAboutUs.Text)
            End If
        Next
        ' One save after the loop persists all six pages' updates together.
        myds.SaveXml()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' When a checked page has an empty name nothing is saved and the dialog stays open; the
        ' user gets an informational message instead.
        If ValidateFields() Then
            SaveData()
            ' Runs only after SaveData has written and saved the new statuses. It then switches
            ' the main form to its home view and collapses and re-expands its home task box before
            ' this dialog closes.
            mfrm.SetSelectedPages()
            mfrm.lnkHomeView_Click(sender, e)
            mfrm.XpTaskBoxHome.Collapse()
            mfrm.XpTaskBoxHome.Expand()
            Me.Close()
        Else
            MsgBox(Resources1.GetString("MyPages.pageSelectionError"), MsgBoxStyle.Information, Resources.GetString("Form.Title"))
        End If
    End Sub

    ''' <summary>
    ''' The theme is applied first. Then each name box is reset to the main form's header text for
    ''' that page, so whatever was typed earlier is replaced each time the dialog loads.
    ''' </summary>
    Private Sub SelectedPages_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateTheme()
        txtHome.Text = Resources.GetString("XpTaskBoxHome.HeaderText")
        txtServices.Text = Resources.GetString("XpTaskBoxServices.HeaderText")
        txtAlbum.Text = Resources.GetString("XpTaskBoxGallery.HeaderText")
        txtGuestBook.Text = Resources.GetString("XpTaskBoxGuestBook.HeaderText")
        txtContactUs.Text = Resources.GetString("XpTaskBoxContactUS.HeaderText")
        txtAboutUs.Text = Resources.GetString("XpTaskBoxAboutUs.HeaderText")
        ' Home cannot be toggled by the user; its check state stays as the designer set it, and
        ' SaveData still writes it.
        chkHome.Enabled = False
        lblActivity.Text = Resources1.GetString("MyPages.lblActivity")
        btnOk.Text = Resources1.GetString("OK")
        Me.Text = Resources1.GetString("MyPages.Title")

    End Sub

    ''' <summary>
    ''' Sets the form background, the pane background and the label colour for four known themes;
    ''' any other AppTheme value leaves the designer colours in place.
    ''' </summary>
    Public Sub UpdateTheme()
        Select Case MainForm.AppTheme
            Case ThemeStyle.ExplorerBar '"Blue"
                ' Colour parsed from an HTML hex string; the same value goes to the form and the
                ' outlook pane so they share one background.
                Dim OrangeColor As Color = ColorTranslator.FromHtml("#4878CF")
                Me.BackColor = OrangeColor
                XpOutlookPane1.BackColor = OrangeColor
                lblActivity.ForeColor = Color.White
            Case ThemeStyle.SilverGrayGreen '"Green"
                Dim OrangeColor As Color = ColorTranslator.FromHtml("#C2D1A2")
                Me.BackColor = OrangeColor
                XpOutlookPane1.BackColor = OrangeColor
                lblActivity.ForeColor = Color.DarkOliveGreen
            Case ThemeStyle.SilverGrayMauve '"Purple"
                Dim OrangeColor As Color = ColorTranslator.FromHtml("#BCC0CF")
                Me.BackColor = OrangeColor
                XpOutlookPane1.BackColor = OrangeColor
                lblActivity.ForeColor = Color.FromArgb(64, 64, 64)
            Case ThemeStyle.SilverGrayRed ' "Red"
                Dim OrangeColor As Color = ColorTranslator.FromHtml("#F1EFE2")
                Me.BackColor = OrangeColor
                XpOutlookPane1.BackColor = OrangeColor
                lblActivity.ForeColor = SystemColors.WindowText
        End Select
    End Sub

    ''' <summary>
    ''' Returns False at the first checked page whose name box is empty, and True when every checked
    ''' page has text; unchecked pages may be left empty. For example, Services checked with an
    ''' empty box fails even if all the others are filled. Whitespace-only text passes, since only
    ''' the empty string is tested.
    ''' </summary>
    Private Function ValidateFields() As Boolean
        If chkHome.Checked And txtHome.Text = "" Then
            Return False
        End If
        If chkServices.Checked And txtServices.Text = "" Then
            Return False
        End If
        If chkPhotoGallery.Checked And txtAlbum.Text = "" Then
            Return False
        End If
        If chkGuestBook.Checked And txtGuestBook.Text = "" Then
            Return False
        End If
        If chkContactUs.Checked And txtContactUs.Text = "" Then
            Return False
        End If
        If chkAboutUs.Checked And txtAboutUs.Text = "" Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Setting Handled to True suppresses the keystroke, so any character for which RestrictTxt
    ''' returns True never reaches the box; all six name boxes share this rule.
    ''' </summary>
    Private Sub txtAboutUs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAboutUs.KeyPress
        e.Handled = MainForm.RestrictTxt(Asc(e.KeyChar))
    End Sub

    Private Sub txtAlbum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlbum.KeyPress
        e.Handled = MainForm.RestrictTxt(Asc(e.KeyChar))
    End Sub

    Private Sub txtContactUs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtContactUs.KeyPress
        e.Handled = MainForm.RestrictTxt(Asc(e.KeyChar))
    End Sub

    Private Sub txtGuestBook_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGuestBook.KeyPress
        e.Handled = MainForm.RestrictTxt(Asc(e.KeyChar))
    End Sub

    Private Sub txtHome_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHome.KeyPress
        e.Handled = MainForm.RestrictTxt(Asc(e.KeyChar))
    End Sub

    Private Sub txtServices_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtServices.KeyPress
        e.Handled = MainForm.RestrictTxt(Asc(e.KeyChar))
    End Sub

    ''' <summary>
    ''' Clears the five user-editable page check boxes and leaves Home untouched; Services and
    ''' GuestBook also get their CheckState reset directly.
    ''' </summary>
    Private Sub UnCheckBoxes()
        chkAboutUs.Checked = False
        chkContactUs.Checked = False
        chkGuestBook.Checked = False
        chkPhotoGallery.Checked = False
        chkServices.Checked = False

        chkServices.CheckState = CheckState.Unchecked
        chkGuestBook.CheckState = CheckState.Unchecked
    End Sub

End Class
