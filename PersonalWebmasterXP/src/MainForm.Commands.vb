' Runs the main window's commands: startup, closing, page navigation, language and theme
' switching, and the menu and toolbar actions that open modal dialogs. On load the form loads the
' data set, sets the localized texts, may run the template wizard, and then applies the stored
' theme, page visibility and page names. UpdateMenu fills every header from resources and
' UpdateSideMenu then overwrites the six content headers with stored page names, so UpdateSideMenu
' must run after UpdateMenu. State shared across the methods includes myds, the shared CultureID,
' AppTheme, the shared tooltip and the shared download-server fields, which other forms read.
#Region "Namespaces"
Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Xml.Serialization
Imports SteepValley.Windows.Forms
Imports System.Threading
Imports System.Globalization
Imports System.Resources
Imports WilsonWebDavClient
Imports System.Drawing.Drawing2D
Imports Wilson.ORMapper
Imports Personal_Webmaster_XP.RemoteFonts
Imports System.Configuration
Imports System.Web.Services.Protocols
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Binary
Imports Personal_Webmaster_XP.DownloadTemplateServices
#End Region

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Global Variables"
    Friend WithEvents ToolBar1 As vbWindowsUI.FlatToolbar

    ''' <summary>
    ''' Used only by SetDownloadServerInfo to request the download server details.
    ''' </summary>
    Dim clientController As ClientMessageController

    'Application Theme

    Public Shared downloadPort As Integer

    Friend WithEvents XpTaskPanel1 As SteepValley.Windows.Forms.ThemedControls.XPTaskPanel

    'Global Culture ID
    Public Shared CultureID As String

    Friend WithEvents lnkHomeView As SteepValley.Windows.Forms.XPLinkedLabelIcon
    Friend WithEvents lnkHomeImage As SteepValley.Windows.Forms.XPLinkedLabelIcon

    ''' <summary>
    ''' One ToolTip shared by all task boxes; UpdateMenu and UpdateSideMenu keep its texts equal to
    ''' the current headers.
    ''' </summary>
    Dim toolTipText As ToolTip

#End Region

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs)


        ' An unregistered copy shows the registration form once; the program goes on when it closes.
        ' Each dialog is disposed once it has returned: under Mono the finalizer of an undisposed
        ' dialog detaches it from its owner, whose controls may have been finalized already.
        If Not IsRegistered() Then
            Dim registration As New RegistrationForm()
            registration.ShowDialog()
            registration.Dispose()
        End If

        ' A FileNotFoundException from any step below skips the remaining setup without a message;
        ' other exceptions are not caught here.
        Try
            myds.LoadXml()

            ' Delays are in milliseconds: a tip stays up for 5 s, appears after 1 s, and moves to
            ' a neighbouring control after 0.5 s; ShowAlways shows tips even when the form is
            ' inactive.
            toolTipText.AutoPopDelay = 5000
            toolTipText.InitialDelay = 1000
            toolTipText.ReshowDelay = 500
            toolTipText.ShowAlways = True

            'Set the user language
            UpdateMenu()

            ' The wizard runs only while the stored template is "UNSELECTED", and it runs after
            ' UpdateMenu so the form already has its localized texts.
            If Me.IsFirstLoad Then
                Dim frm As frmTemplateSelection = New frmTemplateSelection(Me)
                frm.ShowDialog()
                frm.Dispose()
            End If

            ' Collapsing first means the Expand call opens the Home box even if it was already
            ' expanded.
            XpTaskBoxHome.Collapse()
            XpTaskBoxHome.Expand()

            ' LoadUserTheme sets AppTheme, which SetToolBarBackground reads next, so these two
            ' calls must stay in this order.
            LoadUserTheme()

            SetToolBarBackground()

            SetSelectedPages()

            UpdateSideMenu()

            If CultureID = "en" Then
                mnuEnglish.Checked = True
            Else
                mnuGerman.Checked = True
            End If

            If Not Directory.Exists(Application.StartupPath + "\Data\PhotoImages") Then
                Directory.CreateDirectory(Application.StartupPath + "\Data\PhotoImages")
            End If

            ' Each item ends with OwnerDraw True; the off-then-on toggle is done after UpdateMenu
            ' has set the new texts.
            mnuWizard.OwnerDraw = False
            mnuWizard.OwnerDraw = True

            mnuSelectLang.OwnerDraw = False
            mnuSelectLang.OwnerDraw = True

            mnuAboutMelreTra.OwnerDraw = False
            mnuAboutMelreTra.OwnerDraw = True

        Catch ex As FileNotFoundException
        End Try
    End Sub

    ''' <summary>
    ''' Maps the stored theme name onto AppTheme. A name that matches none of the four cases leaves
    ''' AppTheme as it was, and that theme is still applied to the form and the task panel.
    ''' </summary>
    Private Sub LoadUserTheme()
        Dim userTheme As String = myds.GetUserTheme

        Select Case userTheme
            Case "NormalColor"
                AppTheme = ThemedControls.ThemeStyle.NormalColor
            Case "HomeStead"
                AppTheme = ThemedControls.ThemeStyle.HomeStead
            Case "Metallic"
                AppTheme = ThemedControls.ThemeStyle.Metallic
            Case "Unthemed"
                AppTheme = ThemedControls.ThemeStyle.Unthemed
        End Select

        SetTheme(Me, AppTheme)

        XpTaskPanel1.Theme = AppTheme
    End Sub

    Private Sub MainForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Me.EndCurrentEdit()
        myds.SaveXml()
        Application.ExitThread()
    End Sub  'MainForm_Closing


    ''' <summary>
    ''' True writes the fixed names that LoadUserTheme matches, for example "Metallic". False writes
    ''' the localized names from the form's resources.
    ''' </summary>
    Private Sub SetThemeNames(ByRef setOriginal As Boolean)
        Dim res As System.Resources.ResourceManager = New ResourceManager(GetType(MainForm))

        If Not setOriginal Then
            mnuNormalAppearance.Text = res.GetString("mnuNormalAppearance.Text")
            mnuMetallic.Text = res.GetString("mnuMetallic.Text")
            mnuHomeStead.Text = res.GetString("mnuHomeStead.Text")
            mnuUnthemed.Text = res.GetString("mnuUnthemed.Text")
        Else
            mnuNormalAppearance.Text = "NormalColor"
            mnuMetallic.Text = "Metallic"
            mnuHomeStead.Text = "HomeStead"
            mnuUnthemed.Text = "Unthemed"
        End If
    End Sub

    ''' <summary>
    ''' Hides a task box only when its page Status is exactly "UNSELECTED"; any other value,
    ''' including an empty one, shows it. The Home, upload and parameter boxes are not touched here.
    ''' </summary>
    Public Sub SetSelectedPages()
        Dim myPage As New TblPages


        If myPage.SelectString("Pages", "Status", " Name='Services' ") = "UNSELECTED" Then
            XpTaskBoxServices.Visible = False
        Else
            XpTaskBoxServices.Visible = True
        End If

        If myPage.SelectString("Pages", "Status", " Name='PhotoGallery' ") = "UNSELECTED" Then
            XpTaskBoxGallery.Visible = False
        Else
            XpTaskBoxGallery.Visible = True
        End If


        If myPage.SelectString("Pages", "Status", " Name='GuestBook' ") = "UNSELECTED" Then
            XpTaskBoxGuestBook.Visible = False
        Else
            XpTaskBoxGuestBook.Visible = True
        End If

        If myPage.SelectString("Pages", "Status", " Name='ContactUs' ") = "UNSELECTED" Then
            XpTaskBoxContactUS.Visible = False
        Else
            XpTaskBoxContactUS.Visible = True
        End If

        If myPage.SelectString("Pages", "Status", " Name='AboutUs' ") = "UNSELECTED" Then
            XpTaskBoxAboutUs.Visible = False
        Else
            XpTaskBoxAboutUs.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' The template may change in the dialog, so the side menu is reloaded from stored data after
    ''' it closes.
    ''' </summary>
    Private Sub mnuTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTemplate.Click
        Dim frm As frmTemplateSelection = New frmTemplateSelection(Me)
        frm.ShowDialog()
        frm.Dispose()
        UpdateSideMenu()
    End Sub

    ''' <summary>
    ''' Picks the toolbar image list that matches AppTheme. For an AppTheme outside the four cases
    ''' the current list is kept.
    ''' </summary>
    Private Function SetToolBarBackground()
        Select Case AppTheme
            Case ThemedControls.ThemeStyle.NormalColor
                ToolBar1.ImageList = Me.NormalColorImageList
            Case ThemedControls.ThemeStyle.HomeStead
                ToolBar1.ImageList = Me.HomeSteadImageList
            Case ThemedControls.ThemeStyle.Metallic
                ToolBar1.ImageList = Me.MetallicImageList
            Case ThemedControls.ThemeStyle.Unthemed
                ToolBar1.ImageList = Me.UnthemedImageList
        End Select


    End Function

    ''' <summary>
    ''' "UNSELECTED" in the ApplicationParameters Template value means no template has been chosen
    ''' yet. Any other value, including an empty one, counts as not the first load.
    ''' </summary>
    Private Function IsFirstLoad() As Boolean
        Dim pg As New TblPages
        Dim Result As String

        Result = pg.SelectString("ApplicationParameters", "Template", "None")
        If Result = "UNSELECTED" Then
            Return True
        End If

        Return False
    End Function


    ''' <summary>
    ''' Only the presence of User.dat is tested here; its content is read only by LoadCDKey.
    ''' </summary>
    Private Function IsRegistered() As Boolean
        If File.Exists(Application.StartupPath + "\User.dat") Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Dispatches on the button's Tag string. A tag matching none of the branches does nothing.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs)
        ' Next walks the fixed order Home, Services, AboutUs, ContactUs, GuestBook, Gallery,
        ' parameters, Upload. The first expanded box in this test order decides; for example, an
        ' expanded Gallery leads to the parameters box. With Upload open, or no box open, nothing
        ' happens. Visible is not checked, so a box hidden by SetSelectedPages is still a step.
        If e.Button.Tag = "Next" Then
            If XpTaskBoxHome.IsExpanded Then
                XpTaskBoxServices.Expand()
            ElseIf XpTaskBoxServices.IsExpanded Then
                XpTaskBoxAboutUs.Expand()
            ElseIf XpTaskBoxAboutUs.IsExpanded Then
                XpTaskBoxContactUS.Expand()
            ElseIf XpTaskBoxContactUS.IsExpanded Then
                XpTaskBoxGuestBook.Expand()
            ElseIf XpTaskBoxGuestBook.IsExpanded Then
                XpTaskBoxGallery.Expand()
            ElseIf XpTaskBoxGallery.IsExpanded Then
                xpTaskBoxAppParameters.Expand()
            ElseIf xpTaskBoxAppParameters.IsExpanded Then
                XpTaskBoxUpload.Expand()
            End If
        ElseIf e.Button.Tag = "Previous" Then
            ' Previous walks the same order backwards, and Home is the end. From Upload the
            ' parameters box is collapsed first so that Expand opens it even if it was already
            ' expanded.
            If XpTaskBoxUpload.IsExpanded Then
                xpTaskBoxAppParameters.Collapse()
                xpTaskBoxAppParameters.Expand()

            ElseIf xpTaskBoxAppParameters.IsExpanded Then
                XpTaskBoxGallery.Expand()
            ElseIf XpTaskBoxGallery.IsExpanded Then
                XpTaskBoxGuestBook.Expand()
            ElseIf XpTaskBoxGuestBook.IsExpanded Then
                XpTaskBoxContactUS.Expand()
            ElseIf XpTaskBoxContactUS.IsExpanded Then
                XpTaskBoxAboutUs.Expand()
            ElseIf XpTaskBoxAboutUs.IsExpanded Then
                XpTaskBoxServices.Expand()
            ElseIf XpTaskBoxServices.IsExpanded Then
                XpTaskBoxHome.Expand()
            End If
        ElseIf e.Button.Tag = "SaveContents" Then
            ' Pending binding edits are committed first so that SaveXml writes them.
            Me.EndCurrentEdit()
            myds.SaveXml()

        ElseIf e.Button.Tag = "MyPages" Then
            Dim mypagesfrm As New SelectedPages(Me)
            mypagesfrm.ShowDialog()
            mypagesfrm.Dispose()
            ' After the dialog closes, page visibility and names are reread from stored data, and
            ' Home is reopened.
            SetSelectedPages()
            UpdateSideMenu()
            XpTaskBoxHome.Collapse()
            XpTaskBoxHome.Expand()
        ElseIf e.Button.Tag = "TemplateSelection" Then
            Dim frm As frmTemplateSelection = New frmTemplateSelection(Me)
            frm.ShowDialog()
            frm.Dispose()
            UpdateSideMenu()
        ElseIf e.Button.Tag = "DownloadTemplates" Then
            ' The server details must be filled before the download dialog reads the shared
            ' fields.
            SetDownloadServerInfo()
            Dim downloadfrm As DownloadTemplatesForm = New DownloadTemplatesForm
            downloadfrm.ShowDialog()
            downloadfrm.Dispose()
        ElseIf e.Button.Tag = "AboutMelreTra" Then
            Dim frmAbout As New AboutMelretra
            frmAbout.ShowDialog()
            frmAbout.Dispose()
        ElseIf e.Button.Tag = "Help" Then
            If CultureID = "de" Then
                System.Diagnostics.Process.Start(Application.StartupPath + "\G Help.exe")
            Else
                System.Diagnostics.Process.Start(Application.StartupPath + "\Help.exe")
            End If
        End If
    End Sub

    Private Sub mnuEnglish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEnglish.Click
        ' CurrentCulture sets formatting. CurrentUICulture selects the resource set that
        ' UpdateMenu reads, so it must be set before UpdateMenu runs.
        Application.CurrentCulture = CultureInfo.CreateSpecificCulture("en")
        CultureID = "en"

        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en")

        'Set the user language
        Me.UpdateMenu()
        ' This runs after UpdateMenu so the content headers show the stored page names instead of
        ' the resource texts.
        UpdateSideMenu()

        XpTaskBoxHome.Collapse()
        XpTaskBoxHome.Expand()

        Me.Refresh()


        mnuEnglish.Checked = True
        mnuGerman.Checked = False

        RefreshMenusForLanguage()

    End Sub

    ''' <summary>
    ''' Repeats the off-then-on OwnerDraw toggle for five menu items once their texts have changed;
    ''' Load toggles only the first three.
    ''' </summary>
    Private Sub RefreshMenusForLanguage()
        mnuWizard.OwnerDraw = False
        mnuWizard.OwnerDraw = True

        mnuSelectLang.OwnerDraw = False
        mnuSelectLang.OwnerDraw = True

        mnuAboutMelreTra.OwnerDraw = False
        mnuAboutMelreTra.OwnerDraw = True

        mnuHelp.OwnerDraw = False
        mnuHelp.OwnerDraw = True

        mnuAppearance.OwnerDraw = False
        mnuAppearance.OwnerDraw = True


    End Sub

    Private Sub mnuGerman_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGerman.Click

        ' The German counterpart of mnuEnglish_Click, with the same order of steps: culture,
        ' texts, side menu, Home reopen, checks, menus.
        Application.CurrentCulture = CultureInfo.CreateSpecificCulture("de")
        CultureID = "de"
        Thread.CurrentThread.CurrentUICulture() = New CultureInfo("de")
        UpdateMenu()
        UpdateSideMenu()
        XpTaskBoxHome.Collapse()
        XpTaskBoxHome.Expand()
        Me.Refresh()

        mnuEnglish.Checked = False
        mnuGerman.Checked = True

        RefreshMenusForLanguage()

    End Sub


    'Sets the texts of the user selected language culture
    Private Sub UpdateMenu()

        ' The ResourceManager reads MainForm's resources for the current UI culture, which the
        ' language handlers set beforehand.
        Dim res As System.Resources.ResourceManager = New ResourceManager(GetType(MainForm))

        Me.Text = res.GetString("Form.Title")

        mnuContents.Text = res.GetString("mnuContents.Text")
        mnuSaveContents.Text = res.GetString("mnuSaveContents.Text")
        mnuSelectLang.Text = res.GetString("mnuSelectLang.Text")
        mnuGerman.Text = res.GetString("mnuGerman.Text")
        mnuEnglish.Text = res.GetString("mnuEnglish.Text")
        mnuAppearance.Text = res.GetString("mnuAppearance.Text")
        mnuWizard.Text = res.GetString("mnuWizard.Text")
        mnuTemplate.Text = res.GetString("mnuTemplate.Text")

        mnuHelp.Text = res.GetString("mnuHelp.Text")

        mnuSubHelp.Text = res.GetString("mnuSubHelp.Text")

        mnuAboutMelreTra.Text = res.GetString("mnuAboutMelreTra.Text")

        MenuItem1.Text = res.GetString("MenuItem1.Text")

        mnuPageSelection.Text = res.GetString("mnuPageSelection.Text")

        ' This key has no ".Text" suffix, unlike the keys around it.
        mnuChangePswd.Text = res.GetString("mnuChangePass")

        ' The theme items get their localized names here, not the fixed names used by the theme
        ' lookup.
        SetThemeNames(False)

        lnkHomeView.Text = res.GetString("lnkHomeView.Text")
        lnkHomeContents.Text = res.GetString("lnkHomeContents.Text")
        lnkHomeImage.Text = res.GetString("lnkHomeImage.Text")

        ' These headers are overwritten by UpdateSideMenu for Home, Gallery, GuestBook, ContactUs,
        ' AboutUs and Services; only the Upload and parameter headers keep the resource text.
        XpTaskBoxHome.HeaderText = res.GetString("XpTaskBoxHome.HeaderText")

        XpTaskBoxUpload.HeaderText = res.GetString("XpTaskBoxUpload.HeaderText")

        XpTaskBoxGallery.HeaderText = res.GetString("XpTaskBoxGallery.HeaderText")

        XpTaskBoxGuestBook.HeaderText = res.GetString("XpTaskBoxGuestBook.HeaderText")
        lnkGuestBookContents.Text = res.GetString("lnkGuestBookContents.Text")
        lnkGuestBookView.Text = res.GetString("lnkGuestBookView.Text")

        XpTaskBoxContactUS.HeaderText = res.GetString("XpTaskBoxContactUS.HeaderText")
        lnkContactContents.Text = res.GetString("lnkContactContents.Text")
        lnkContactView.Text = res.GetString("lnkContactView.Text")

        XpTaskBoxAboutUs.HeaderText = res.GetString("XpTaskBoxAboutUs.HeaderText")
        lnkAboutImage.Text = res.GetString("lnkAboutImage.Text")
        lnkAboutContents.Text = res.GetString("lnkAboutContents.Text")
        lnkAboutView.Text = res.GetString("lnkAboutView.Text")

        XpTaskBoxServices.HeaderText = res.GetString("XpTaskBoxServices.HeaderText")
        lnkServiceImage.Text = res.GetString("lnkServiceImage.Text")
        lnkServiceContents.Text = res.GetString("lnkServiceContents.Text")
        lnkServiceView.Text = res.GetString("lnkServiceView.Text")

        xpTaskBoxAppParameters.HeaderText = res.GetString("xpTaskBoxAppParameters.HeaderText")

        'Set Tooltips
        toolTipText.SetToolTip(XpTaskBoxHome, XpTaskBoxHome.HeaderText)
        toolTipText.SetToolTip(XpTaskBoxGallery, XpTaskBoxGallery.HeaderText)
        toolTipText.SetToolTip(XpTaskBoxGuestBook, XpTaskBoxGuestBook.HeaderText)
        toolTipText.SetToolTip(XpTaskBoxContactUS, XpTaskBoxContactUS.HeaderText)
        toolTipText.SetToolTip(XpTaskBoxAboutUs, XpTaskBoxAboutUs.HeaderText)
        toolTipText.SetToolTip(XpTaskBoxServices, XpTaskBoxServices.HeaderText)
        toolTipText.SetToolTip(xpTaskBoxAppParameters, xpTaskBoxAppParameters.HeaderText)
        toolTipText.SetToolTip(XpTaskBoxUpload, XpTaskBoxUpload.HeaderText)

        tlbPrevious.ToolTipText = res.GetString("tlbPrevious.ToolTipText")
        tlbNext.ToolTipText = res.GetString("tlbNext.ToolTipText")

        ' These tooltips copy menu texts, so they must be set after the menu assignments above.
        tlbSaveContents.ToolTipText = mnuSaveContents.Text
        tlbHelp.ToolTipText = mnuHelp.Text
        tlbMyPages.ToolTipText = mnuPageSelection.Text
        tlbTemplateSelection.ToolTipText = mnuTemplate.Text
        tlbDownloadMore.ToolTipText = MenuItem1.Text
        tlbAboutMelreTra.ToolTipText = mnuAboutMelreTra.Text
    End Sub

    ''' <summary>
    ''' Sets the six content headers from the page names stored in myds and resets each tooltip to
    ''' match. This must run after UpdateMenu, which would otherwise overwrite these headers.
    ''' </summary>
    Private Sub UpdateSideMenu()

        XpTaskBoxHome.HeaderText = myds.GetPageName("Home")
        toolTipText.SetToolTip(XpTaskBoxHome, XpTaskBoxHome.HeaderText)

        XpTaskBoxGallery.HeaderText = myds.GetPageName("PhotoGallery")
        toolTipText.SetToolTip(XpTaskBoxGallery, XpTaskBoxGallery.HeaderText)

        XpTaskBoxGuestBook.HeaderText = myds.GetPageName("GuestBook")
        toolTipText.SetToolTip(XpTaskBoxGuestBook, XpTaskBoxGuestBook.HeaderText)

        XpTaskBoxContactUS.HeaderText = myds.GetPageName("ContactUs")
        toolTipText.SetToolTip(XpTaskBoxContactUS, XpTaskBoxContactUS.HeaderText)

        XpTaskBoxAboutUs.HeaderText = myds.GetPageName("AboutUs")
        toolTipText.SetToolTip(XpTaskBoxAboutUs, XpTaskBoxAboutUs.HeaderText)

        XpTaskBoxServices.HeaderText = myds.GetPageName("Services")
        toolTipText.SetToolTip(XpTaskBoxServices, XpTaskBoxServices.HeaderText)
    End Sub

    ''' <summary>
    ''' Shared so other forms read the server details without a MainForm reference. They are filled
    ''' by SetDownloadServerInfo.
    ''' </summary>
    Public Shared downloadServer As String
    Public Shared downloadUser As String
    Public Shared downloadPassword As String
    Public Shared downloadTemplateDir As String
    Public Shared downloadImageDir As String

    ''' <summary>
    ''' The server is queried only while downloadServer is still empty; VB treats an unset string as
    ''' equal to "". If the request returns False nothing is stored, so the next call asks again.
    ''' After one success the cached values are reused for the rest of the run.
    ''' </summary>
    Private Sub SetDownloadServerInfo()
        If downloadServer = "" Then
            ' On success the values are copied from ClientConnection.objDownload, which the
            ' request fills.
            If clientController.clientReq.DownloadServerRequest() Then
                downloadServer = ClientConnection.objDownload.DownloadServerName
                downloadUser = ClientConnection.objDownload.DownloadUserName
                downloadPassword = ClientConnection.objDownload.DownloadPassword
                downloadPort = ClientConnection.objDownload.DownloadPort
                downloadTemplateDir = ClientConnection.objDownload.DownloadTemplateDir
                downloadImageDir = ClientConnection.objDownload.DownloadImageDir
            End If
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        SetDownloadServerInfo()
        Dim downloadfrm As DownloadTemplatesForm = New DownloadTemplatesForm
        downloadfrm.ShowDialog()
        downloadfrm.Dispose()
    End Sub

    ''' <summary>
    ''' Reads the key back from the binary-serialized CDKeyModal in User.dat. The stream is closed
    ''' on both the success and the exception path. A failed read, or a missing file after the
    ''' message box, reaches End Function and returns Nothing.
    ''' </summary>
    Private Function LoadCDKey() As String
        If File.Exists(Application.StartupPath + "\User.dat") Then

            Dim objFS As FileStream
            Dim objBinaryFormatter As BinaryFormatter
            Dim objSerializeObj As CDKeyModal
            Try
                objSerializeObj = New CDKeyModal
                ' The file is opened read-only with shared read access, so other readers are not
                ' blocked.
                objFS = New FileStream(Application.StartupPath + "\User.dat", FileMode.Open, FileAccess.Read, FileShare.Read)
                objBinaryFormatter = New BinaryFormatter
                objSerializeObj = CType(objBinaryFormatter.Deserialize(objFS), CDKeyModal)
                objFS.Close()
                Return objSerializeObj.CDKey
            Catch e As Exception
                If Not objFS Is Nothing Then
                    objFS.Close()
                End If
            End Try

        Else
            MsgBox("Registration File Missing", MsgBoxStyle.Information, "Melretra Personal Edition 1.0")
        End If

    End Function


    ''' <summary>
    ''' Builds the URI from the TestDomain app setting and sends a request. The method returns True
    ''' once any response arrives and False when GetResponse throws.
    ''' </summary>
    Public Function IsConnectionAvailable() As Boolean
        Dim strDomainToTest As String = ConfigurationSettings.AppSettings("TestDomain")
        Dim uriForTest As Uri = New Uri(strDomainToTest)
        Dim objRequest As Net.WebRequest = Net.WebRequest.Create(uriForTest)
        Dim objResponse As Net.WebResponse

        ' Attempt to access the URI and set boolean accordingly
        Try
            objResponse = objRequest.GetResponse
            objResponse.Close()
            objRequest = Nothing
            Return True
        Catch e As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Set on every expand of the upload box and shared, so other code can read the last connection
    ''' check.
    ''' </summary>
    Public Shared IsConnectedToInternet As Boolean
    ''' <summary>
    ''' Expanding the upload box replaces the pane's content: the connection is checked, every
    ''' control except the caption is hidden, and the upload bar is docked to fill the pane.
    ''' </summary>
    Private Sub XpTaskBoxUpload_Expanded1(ByVal sender As Object, ByVal e As System.EventArgs) Handles XpTaskBoxUpload.Expanded
        If IsConnectionAvailable() = True Then
            IsConnectedToInternet = True
        Else
            IsConnectedToInternet = False
        End If


        'Hide the previous controls
        For Each ctl As Control In XpOutlookPane2.Controls
            ' The caption is kept so the pane title stays visible; hidden controls remain in the
            ' collection and can be shown again by other handlers.
            If Not ctl Is XpOutlookPane2.CaptionControl Then
                ctl.Hide()
            End If
        Next


        uploadBar.Dock = Windows.Forms.DockStyle.Fill


        uploadBar.lblActivity.Location = New Point(50, 40)
        ' The "Upload" tag marks the bar inside the pane's control collection.
        uploadBar.Tag = "Upload"
        uploadBar.Show()
        uploadBar.UpdateUploadBarColors()

        XpOutlookPane2.Controls.Add(uploadBar)


        ' The label position is set again once the bar is inside the pane.
        uploadBar.lblActivity.Location = New Point(50, 40)


    End Sub

    ''' <summary>
    ''' Does the same as the MyPages toolbar button: the dialog opens, then page visibility and
    ''' names are reread and Home is reopened.
    ''' </summary>
    Private Sub mnuPageSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPageSelection.Click
        Dim mypagesfrm As New SelectedPages(Me)
        mypagesfrm.ShowDialog()
        mypagesfrm.Dispose()
        SetSelectedPages()
        UpdateSideMenu()
        XpTaskBoxHome.Collapse()
        XpTaskBoxHome.Expand()
    End Sub

    Private Sub mnuAboutMelreTra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAboutMelreTra.Click
        Dim frmAbout As New AboutMelretra
        frmAbout.ShowDialog()
        frmAbout.Dispose()
    End Sub

    ''' <summary>
    ''' Returns True only for the four codes 60, 62, 47 and 92. For example, 47 gives True and 48
    ''' gives False.
    ''' </summary>
    Public Shared Function RestrictTxt(ByVal keyz As Integer) As Boolean
        If keyz = 60 Or keyz = 62 Or keyz = 47 Or keyz = 92 Then
            Return True
        Else
            Return False
        End If

    End Function

    Private Sub mnuSubHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSubHelp.Click

        ' Starts the help program next to the executable: the German one for CultureID "de", and
        ' the other one for any other value, including Nothing.
        If CultureID = "de" Then
            System.Diagnostics.Process.Start(Application.StartupPath + "\G Help.exe")
        Else
            System.Diagnostics.Process.Start(Application.StartupPath + "\Help.exe")
        End If

    End Sub

    Private Sub mnuChangePswd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangePswd.Click
        Dim frm As New ChangePasswordForm
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' A running upload ends before the message loop does. Any exception from either call is
    ''' ignored so closing always completes.
    ''' </summary>
    Private Sub MainForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            uploadBar.StopThread()
            Application.ExitThread()
        Catch ex As Exception

        End Try

    End Sub
End Class
