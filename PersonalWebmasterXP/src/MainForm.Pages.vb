' Drives page navigation in the main window. Each link or task-box handler hides every child of
' XpOutlookPane2 except its caption, then docks a view, contents or image control in the pane and
' labels it through Tag. The task boxes share one Expanded handler that collapses every other box.
' isImagePage records whether the shared image control is the page being shown. Menu items are
' owner-drawn through iconsMenuMain, and a theme change walks the whole control tree. Saving first
' commits pending binding edits on six tables of myds, then writes its XML.
Option Strict Off
Option Explicit On 
Imports System.Configuration
Imports export.helper
Imports SteepValley.Windows.Forms
Imports SteepValley.Windows.Forms.ThemedControls
Imports SteepValley.Windows.Forms.ThemedCommonControls
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuAppearance As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNormalAppearance As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHomeStead As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMetallic As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUnthemed As System.Windows.Forms.MenuItem
    Friend WithEvents XpTaskBoxContactUS As SteepValley.Windows.Forms.ThemedControls.XPTaskBox
    Friend WithEvents XpTaskBoxServices As SteepValley.Windows.Forms.ThemedControls.XPTaskBox
    Friend WithEvents XpTaskBoxHome As SteepValley.Windows.Forms.ThemedControls.XPTaskBox
    ''' <summary>
    ''' XpOutlookPane2 is the content host that every page handler below swaps children in; its
    ''' CaptionControl is the one child that is never hidden.
    ''' </summary>
    Friend WithEvents XpOutlookPane2 As SteepValley.Windows.Forms.XPOutlookPane
    Friend WithEvents mnuSaveContents As System.Windows.Forms.MenuItem
    Friend WithEvents XpTaskBoxGuestBook As SteepValley.Windows.Forms.ThemedControls.XPTaskBox
    Friend WithEvents XpTaskBoxGallery As SteepValley.Windows.Forms.ThemedControls.XPTaskBoxSpecial

    ''' <summary>
    ''' Shared, so one theme value holds for the whole application; mnuAppearance_Click sets it
    ''' before the control tree and the colour-aware controls are updated.
    ''' </summary>
    Public Shared AppTheme As ThemeStyle
    ''' <summary>
    ''' Shared flag. Only the three image handlers (Home, Services, About) set it to True, and most
    ''' other page handlers set it back to False; lnkHomeView_Click leaves it unchanged.
    ''' </summary>
    Public Shared isImagePage As Boolean
    ''' <summary>
    ''' Collapses each of the eight task boxes whose Tag differs from the given box's Tag. Matching
    ''' uses a late-bound comparison of Tag values, not references, so every box needs a distinct
    ''' Tag: a box whose Tag equals the selected one's, including two Nothing tags, stays open.
    ''' Example: expanding Services compares its Tag with Home's, finds them different and collapses
    ''' Home, then skips Services itself.
    ''' </summary>
    Private Sub CollapseExceptSelectedBox(ByRef taskbox As ThemedControls.XPTaskBox)

        If taskbox.Tag <> XpTaskBoxHome.Tag Then
            Me.XpTaskBoxHome.Collapse()
        End If
        If taskbox.Tag <> XpTaskBoxServices.Tag Then
            Me.XpTaskBoxServices.Collapse()
        End If
        If taskbox.Tag <> XpTaskBoxAboutUs.Tag Then
            Me.XpTaskBoxAboutUs.Collapse()
        End If
        If taskbox.Tag <> XpTaskBoxContactUS.Tag Then
            Me.XpTaskBoxContactUS.Collapse()
        End If
        If taskbox.Tag <> XpTaskBoxGallery.Tag Then
            Me.XpTaskBoxGallery.Collapse()
        End If
        If taskbox.Tag <> XpTaskBoxGuestBook.Tag Then
            Me.XpTaskBoxGuestBook.Collapse()
        End If
        If taskbox.Tag <> XpTaskBoxUpload.Tag Then
            Me.XpTaskBoxUpload.Collapse()
        End If
        If taskbox.Tag <> xpTaskBoxAppParameters.Tag Then
            Me.xpTaskBoxAppParameters.Collapse()
        End If
    End Sub
    ''' <summary>
    ''' XML-backed data set. Its DB tables are the data sources committed in EndCurrentEdit, and
    ''' mnuSaveContents_Click writes it out through SaveXml.
    ''' </summary>
    Private myds As MyXmlClass
#Region " Menu Drawing "

    ''' <summary>
    ''' Top-level bar items (Contents, Appearance, Wizard, Help) use measureMenuBarItem and
    ''' drawMenuBarItem. Sub-items use MeasureItems and DrawItems, whose third argument is the icon
    ''' to paint; Nothing paints none. An item's measure and draw handlers must use the matching
    ''' pair so the measured size fits what is painted.
    ''' </summary>
    Private Sub mnuContents_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuContents.MeasureItem
        iconsMenuMain.measureMenuBarItem(e, Me.mnuContents)
    End Sub

    Private Sub mnuContents_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuContents.DrawItem
        iconsMenuMain.drawMenuBarItem(e, Me.mnuContents)
    End Sub

    ''' <summary>
    ''' This pair has no Handles clause, and neither do the Appearance, Normal, HomeStead, Metallic
    ''' and Unthemed pairs below, so each runs only if it is attached with AddHandler.
    ''' </summary>
    Private Sub mnuSaveContents_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs)
        iconsMenuMain.MeasureItems(e, Me.mnuSaveContents)
    End Sub

    Private Sub mnuSaveContents_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        iconsMenuMain.DrawItems(e, Me.mnuSaveContents, Nothing)
    End Sub

    Private Sub mnuSelectLang_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuSelectLang.MeasureItem
        iconsMenuMain.MeasureItems(e, Me.mnuSelectLang)
    End Sub

    Private Sub mnuSelectLang_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuSelectLang.DrawItem
        iconsMenuMain.DrawItems(e, Me.mnuSelectLang, Nothing)
    End Sub

    Private Sub mnuAppearance_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs)
        iconsMenuMain.measureMenuBarItem(e, Me.mnuAppearance)
    End Sub

    Private Sub mnuAppearance_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        iconsMenuMain.drawMenuBarItem(e, Me.mnuAppearance)
    End Sub


    Private Sub mnuNormalAppearance_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs)
        iconsMenuMain.MeasureItems(e, Me.mnuNormalAppearance)
    End Sub

    Private Sub mnuNormalAppearance_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        iconsMenuMain.DrawItems(e, Me.mnuNormalAppearance, Nothing)
    End Sub

    Private Sub mnuHomeStead_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs)
        iconsMenuMain.MeasureItems(e, Me.mnuHomeStead)
    End Sub

    Private Sub mnuHomeStead_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        iconsMenuMain.DrawItems(e, Me.mnuHomeStead, Nothing)
    End Sub

    Private Sub mnuMetallic_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs)
        iconsMenuMain.MeasureItems(e, Me.mnuMetallic)
    End Sub

    Private Sub mnuMetallic_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        iconsMenuMain.DrawItems(e, Me.mnuMetallic, Nothing)
    End Sub

    Private Sub mnuUnthemed_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs)
        iconsMenuMain.MeasureItems(e, Me.mnuUnthemed)
    End Sub

    Private Sub mnuUnthemed_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        iconsMenuMain.DrawItems(e, Me.mnuUnthemed, Nothing)
    End Sub

    Private Sub mnuWizard_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuWizard.MeasureItem
        iconsMenuMain.measureMenuBarItem(e, Me.mnuWizard)
    End Sub

    Private Sub mnuWizard_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuWizard.DrawItem
        iconsMenuMain.drawMenuBarItem(e, Me.mnuWizard)
    End Sub

    Private Sub mnuTemplate_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuTemplate.MeasureItem
        iconsMenuMain.MeasureItems(e, Me.mnuTemplate)
    End Sub

    Private Sub mnuTemplate_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuTemplate.DrawItem
        iconsMenuMain.DrawItems(e, Me.mnuTemplate, Nothing)
    End Sub

    Private Sub mnuPageSelection_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuPageSelection.MeasureItem
        iconsMenuMain.MeasureItems(e, Me.mnuPageSelection)
    End Sub

    Private Sub mnuPageSelection_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuPageSelection.DrawItem
        iconsMenuMain.DrawItems(e, Me.mnuPageSelection, Nothing)
    End Sub

    Private Sub MenuItem1_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles MenuItem1.MeasureItem
        iconsMenuMain.MeasureItems(e, Me.MenuItem1)
    End Sub

    Private Sub MenuItem1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles MenuItem1.DrawItem
        iconsMenuMain.DrawItems(e, Me.MenuItem1, Nothing)
    End Sub

    Private Sub mnuChangePswd_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuChangePswd.MeasureItem
        iconsMenuMain.MeasureItems(e, Me.mnuChangePswd)
    End Sub

    Private Sub mnuChangePswd_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuChangePswd.DrawItem
        iconsMenuMain.DrawItems(e, Me.mnuChangePswd, Nothing)
    End Sub

    Private Sub mnuGerman_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuGerman.MeasureItem
        iconsMenuMain.MeasureItems(e, Me.mnuGerman)
    End Sub

    Private Sub mnuGerman_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuGerman.DrawItem
        ' The icon file is loaded from the icons folder under the startup path on every redraw of
        ' this item, and released after it. A missing file makes the Icon constructor throw inside
        ' the draw handler.
        Dim germanIcon As New System.Drawing.Icon(System.Windows.Forms.Application.StartupPath + "\icons\Gr.ico")
        iconsMenuMain.DrawItems(e, Me.mnuGerman, germanIcon)
        germanIcon.Dispose()
    End Sub


    Private Sub mnuEnglish_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuEnglish.MeasureItem
        iconsMenuMain.MeasureItems(e, Me.mnuEnglish)
    End Sub

    Private Sub mnuEnglish_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuEnglish.DrawItem
        ' Same per-redraw load and release as the German item, with the US icon file instead.
        Dim englishIcon As New System.Drawing.Icon(System.Windows.Forms.Application.StartupPath + "\icons\Us.ico")
        iconsMenuMain.DrawItems(e, Me.mnuEnglish, englishIcon)
        englishIcon.Dispose()
    End Sub

    Private Sub MenuItem3_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles MenuItem3.MeasureItem
        iconsMenuMain.MeasureItems(e, Me.MenuItem3)
    End Sub

    Private Sub MenuItem3_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles MenuItem3.DrawItem
        iconsMenuMain.DrawItems(e, Me.MenuItem3, Nothing)
    End Sub

    Private Sub mnuHelp_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuHelp.MeasureItem
        iconsMenuMain.measureMenuBarItem(e, Me.mnuHelp)
    End Sub

    Private Sub mnuHelp_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuHelp.DrawItem
        iconsMenuMain.drawMenuBarItem(e, Me.mnuHelp)
    End Sub

    Private Sub mnuSubHelp_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuSubHelp.MeasureItem
        iconsMenuMain.MeasureItems(e, Me.mnuSubHelp)
    End Sub

    Private Sub mnuSubHelp_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuSubHelp.DrawItem
        iconsMenuMain.DrawItems(e, Me.mnuSubHelp, Nothing)
    End Sub

    Private Sub mnuAboutMelreTra_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuAboutMelreTra.MeasureItem
        iconsMenuMain.MeasureItems(e, Me.mnuAboutMelreTra)
    End Sub

    Private Sub mnuAboutMelreTra_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuAboutMelreTra.DrawItem
        iconsMenuMain.DrawItems(e, Me.mnuAboutMelreTra, Nothing)
    End Sub

#End Region

#Region " Others"

    ''' <summary>
    ''' Runs on the Expanded event of every box, despite its name, so one box is open at a time and
    ''' Next and Previous can move on. The AboutUs and AppParameters events also reach
    ''' lnkAboutUsView_Click and xpTaskBoxAppParameters_Expanded, so expanding either box both
    ''' collapses the others and swaps the pane content.
    ''' </summary>
    Private Sub XpTaskBox_Collapsed(ByVal sender As Object, ByVal e As System.EventArgs) Handles XpTaskBoxAboutUs.Expanded, xpTaskBoxAppParameters.Expanded, XpTaskBoxHome.Expanded, XpTaskBoxServices.Expanded, XpTaskBoxContactUS.Expanded, XpTaskBoxGuestBook.Expanded, XpTaskBoxGallery.Expanded, XpTaskBoxUpload.Expanded
        ' The cast requires every sender in the Handles list to be an XPTaskBox or a type derived
        ' from it.
        Dim taskbox As ThemedControls.XPTaskBox = CType(sender, ThemedControls.XPTaskBox)

        CollapseExceptSelectedBox(taskbox)

    End Sub


    Private Sub XpTaskBox_Click(ByVal sender As Object, ByVal e As System.EventArgs)


    End Sub

#End Region
    ''' <summary>
    ''' Shared, so other classes can read it as MainForm.UserRegFTPServer; xpTaskBoxUpload_Expanded
    ''' sets it to localhost each time it runs.
    ''' </summary>
    Public Shared UserRegFTPServer As String
#Region " Application Parameters"
    ''' <summary>
    ''' Runs on the same Expanded event as XpTaskBox_Collapsed, so opening this box both collapses
    ''' the others and shows logoObj. logoObj must already be assigned, because it is used without a
    ''' Nothing check.
    ''' </summary>
    Private Sub xpTaskBoxAppParameters_Expanded(ByVal sender As Object, ByVal e As System.EventArgs) Handles xpTaskBoxAppParameters.Expanded

        ' Children are hidden, not removed, so earlier pages stay in the pane's Controls
        ' collection and only the control added below is visible besides the caption. Every page
        ' handler in this file repeats this loop.
        For Each contrl As Control In Me.XpOutlookPane2.Controls
            If contrl IsNot Me.XpOutlookPane2.CaptionControl Then
                contrl.Hide()
            End If
        Next

        logoObj.Dock = DockStyle.Fill
        logoObj.Tag = "AppParameters"
        logoObj.Show()

        Me.XpOutlookPane2.Controls.Add(logoObj)
    End Sub
#End Region

#Region " Gallery"

    ''' <summary>
    ''' No Handles clause, so it runs only if attached with AddHandler. On each call it asks
    ''' PhotoGallery.CreateInstance for the gallery control and docks it to fill the pane.
    ''' </summary>
    Private Sub xpTaskBoxGallery_Expanded(ByVal sender As Object, ByVal e As System.EventArgs)


        For Each contrl As Control In Me.XpOutlookPane2.Controls
            If contrl IsNot Me.XpOutlookPane2.CaptionControl Then
                contrl.Hide()
            End If
        Next

        Dim g As Control = PhotoGallery.CreateInstance
        g.Dock = DockStyle.Fill
        g.Tag = "PhotoGallery"
        g.Show()
        Me.XpOutlookPane2.Controls.Add(g)

    End Sub

#End Region
#Region " Upload Parameters"
    ''' <summary>
    ''' A single upload control is reused every time the upload page opens. It must be created
    ''' before xpTaskBoxUpload_Expanded or mnuAppearance_Click use it, since neither checks for
    ''' Nothing.
    ''' </summary>
    Private uploadBar As Upload

    ''' <summary>
    ''' No Handles clause either. The shared server name is set to localhost on every call, before
    ''' the upload control is shown.
    ''' </summary>
    Private Sub xpTaskBoxUpload_Expanded(ByVal sender As Object, ByVal e As System.EventArgs)
        MainForm.UserRegFTPServer = "localhost"
        For Each contrl As Control In Me.XpOutlookPane2.Controls
            If contrl IsNot Me.XpOutlookPane2.CaptionControl Then
                contrl.Hide()
            End If
        Next

        uploadBar.Dock = DockStyle.Fill
        uploadBar.Tag = "Upload"
        uploadBar.Show()
        ' The colour update runs here as well as in mnuAppearance_Click, so the bar is refreshed
        ' each time it is brought back into the pane.
        uploadBar.UpdateUploadBarColors()
        Me.XpOutlookPane2.Controls.Add(uploadBar)
    End Sub
#End Region
    ''' <summary>
    ''' One image-page control serves Home, Services and About. Each image handler resets only its
    ''' Dock, Tag and Page before showing it, and it must exist before any of them or
    ''' mnuAppearance_Click runs.
    ''' </summary>
    Private imagePageCtl As ctlPageImage
    ''' <summary>
    ''' Public and used without a Nothing check by xpTaskBoxAppParameters_Expanded, so it must be
    ''' assigned before the AppParameters box can be expanded.
    ''' </summary>
    Public logoObj As logo
    ''' <summary>
    ''' Walks the tree depth-first. The control itself gets the theme if it implements IThemed; then
    ''' each child is rethemed recursively and, if it implements IXPLabelTheme, also gets
    ''' SetLabelThemes. The root passed in is never checked for IXPLabelTheme, only its descendants.
    ''' Example: for a form holding a pane holding a label, the form and pane get Theme if IThemed,
    ''' and the label gets SetLabelThemes from the pane's loop.
    ''' </summary>
    Private Sub SetTheme(ByVal ctrl As Control, ByVal theme As ThemeStyle)
        If TypeOf ctrl Is ThemedControls.IThemed Then
            DirectCast(ctrl, ThemedControls.IThemed).Theme = theme
        End If
        For Each contrl As Control In ctrl.Controls


            SetTheme(contrl, theme)
            If TypeOf contrl Is IXPLabelTheme Then
                DirectCast(contrl, IXPLabelTheme).SetLabelThemes(theme)
            End If

        Next

    End Sub
    Private Sub mnuAppearance_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Called with True before the clicked item's Text is parsed, and with False near the end
        ' of the Try below.
        SetThemeNames(True)


        ' Enum.Parse reads the clicked item's Text as a ThemeStyle member name and is
        ' case-sensitive. Text that names no member throws ArgumentException, which is raised
        ' here, outside the Try below.
        Dim theme As ThemeStyle = CType(System.Enum.Parse(GetType(ThemeStyle), DirectCast(sender, System.Windows.Forms.MenuItem).Text), ThemeStyle)

        ' Set before the retheme and the colour updates, so anything they read from
        ' MainForm.AppTheme already holds the new theme.
        MainForm.AppTheme = theme

        SetTheme(Me, theme)

        ' Runs outside the Try, so an exception here is not turned into the message box below.
        SetToolBarBackground()
        Try

            ' Both shared controls are updated even when they are not in the pane, so they match
            ' the new theme when next shown.
            imagePageCtl.UpdateThemeColors()
            uploadBar.UpdateUploadBarColors()
            ' Collapsing and then re-expanding the Home box leaves Home as the open box once the
            ' theme has changed.
            XpTaskBoxHome.Collapse()
            XpTaskBoxHome.Expand()

            ' Reached only if the colour updates and box toggling above succeed; an exception
            ' there skips this call and goes straight to the Catch.
            SetThemeNames(False)

            Dim appResource As New System.Resources.ResourceManager(GetType(MainForm))
            ' Choosing Yes opens the "PurchaseSite" URL from the application settings. If that key
            ' is absent, Process.Start gets Nothing and throws, and the Catch below shows the
            ' message. Mono cannot open a URL itself: there the desktop's opener, xdg-open, is started.
            If MessageBox.Show(appResource.GetString("themeNotice"), "Melretra Personal Edition 1.0", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                If Environment.OSVersion.Platform = PlatformID.Unix Then
                    System.Diagnostics.Process.Start("xdg-open", System.Configuration.ConfigurationSettings.AppSettings("PurchaseSite"))
                Else
                    System.Diagnostics.Process.Start(System.Configuration.ConfigurationSettings.AppSettings("PurchaseSite"))
                End If
            End If

        Catch ex As Exception
            ' Any exception inside the Try, including a failed Process.Start, is reported only as
            ' a message box showing its text.
            MsgBox(ex.Message)
        End Try


    End Sub

#Region " Home Page Functions"
    ''' <summary>
    ''' Public and without a Handles clause, unlike the other view handlers. The ViewPage string
    ''' selects which page the new ctlPageView shows.
    ''' </summary>
    Public Sub lnkHomeView_Click(ByVal sender As Object, ByVal e As EventArgs)
        For Each contrl As Control In Me.XpOutlookPane2.Controls
            If contrl IsNot Me.XpOutlookPane2.CaptionControl Then
                contrl.Hide()
            End If
        Next

        ' A new view control comes from ctlPageView.CreateInstance on each call. Because it is
        ' added after the hide loop, it is the only visible child besides the caption.
        Dim ctl As ctlPageView = ctlPageView.CreateInstance
        ctl.ViewPage = "Home"
        ctl.Dock = DockStyle.Fill
        ctl.Tag = "HomePageView"
        ctl.Show()

        Me.XpOutlookPane2.Controls.Add(ctl)

    End Sub
    Private Sub lnkHomeContents_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkHomeContents.Click, lnkHomeContents.LinkClicked
        For Each contrl As Control In Me.XpOutlookPane2.Controls
            If contrl IsNot Me.XpOutlookPane2.CaptionControl Then
                contrl.Hide()
            End If
        Next

        Dim g As Control = HomeContents.CreateInstance
        g.Dock = DockStyle.Fill
        g.Tag = "HomeContents"
        g.Show()
        Me.XpOutlookPane2.Controls.Add(g)

        ' Cleared so that other code no longer treats imagePageCtl as the page being shown.
        isImagePage = False

    End Sub
    ''' <summary>
    ''' No Handles clause. Reuses imagePageCtl with Page set to Home. The Services and About
    ''' handlers pass SERVICES and ABOUT, and each value is passed exactly as written.
    ''' </summary>
    Private Sub lnkHomeImage_Click(ByVal sender As Object, ByVal e As EventArgs)
        For Each contrl As Control In Me.XpOutlookPane2.Controls
            If contrl IsNot Me.XpOutlookPane2.CaptionControl Then
                contrl.Hide()
            End If
        Next
        imagePageCtl.Dock = DockStyle.Fill
        imagePageCtl.Tag = "HomeImage"
        imagePageCtl.Page = "Home"
        imagePageCtl.Show()

        Me.XpOutlookPane2.Controls.Add(imagePageCtl)
        isImagePage = True
    End Sub
#End Region

#Region " Service Page Functions"
    Private Sub lnkServiceView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkServiceView.Click, lnkServiceView.LinkClicked
        For Each contrl As Control In Me.XpOutlookPane2.Controls
            If contrl IsNot Me.XpOutlookPane2.CaptionControl Then
                contrl.Hide()
            End If
        Next

        ' Same pattern as the Home view, with ViewPage Services and a distinct Tag.
        Dim ctl As ctlPageView = ctlPageView.CreateInstance
        ctl.ViewPage = "Services"
        ctl.Dock = DockStyle.Fill
        ctl.Tag = "ServicesPageView"
        ctl.Show()

        Me.XpOutlookPane2.Controls.Add(ctl)
        isImagePage = False
    End Sub
    Private Sub lnkServiceContents_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkServiceContents.Click, lnkServiceContents.LinkClicked
        For Each contrl As Control In Me.XpOutlookPane2.Controls
            If contrl IsNot Me.XpOutlookPane2.CaptionControl Then
                contrl.Hide()
            End If
        Next

        ' Each call creates a services contents control through ServiceContents.CreateInstance and
        ' makes it the visible page.
        Dim g As Control = ServiceContents.CreateInstance
        g.Dock = DockStyle.Fill
        g.Tag = "ServicesContents"
        g.Show()
        Me.XpOutlookPane2.Controls.Add(g)
        isImagePage = False
    End Sub
    Private Sub lnkServiceImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkServiceImage.Click, lnkServiceImage.LinkClicked
        For Each contrl As Control In Me.XpOutlookPane2.Controls
            If contrl IsNot Me.XpOutlookPane2.CaptionControl Then
                contrl.Hide()
            End If
        Next
        ' The same imagePageCtl instance the Home image handler uses; only Tag and Page change, so
        ' whichever image handler ran last decides which page it holds.
        imagePageCtl.Dock = DockStyle.Fill
        imagePageCtl.Tag = "ServiceImage"
        imagePageCtl.Page = "SERVICES"
        imagePageCtl.Show()

        Me.XpOutlookPane2.Controls.Add(imagePageCtl)
        isImagePage = True
    End Sub
#End Region

#Region " Guest Book Page Functions"
    Private Sub lnkGuestBookView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkGuestBookView.Click, lnkGuestBookView.LinkClicked


        For Each contrl As Control In Me.XpOutlookPane2.Controls
            If contrl IsNot Me.XpOutlookPane2.CaptionControl Then
                contrl.Hide()
            End If
        Next

        ' The ViewPage value Guestbook is passed as written to the new view control.
        Dim ctl As ctlPageView = ctlPageView.CreateInstance
        ctl.ViewPage = "Guestbook"
        ctl.Dock = DockStyle.Fill
        ctl.Tag = "GuestBookPageView"
        ctl.Show()

        Me.XpOutlookPane2.Controls.Add(ctl)

        isImagePage = False
    End Sub
    Private Sub lnkGuestBookContents_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkGuestBookContents.Click, lnkGuestBookContents.LinkClicked
        For Each contrl As Control In Me.XpOutlookPane2.Controls
            If contrl IsNot Me.XpOutlookPane2.CaptionControl Then
                contrl.Hide()
            End If
        Next

        ' Creates the guest book contents control through GuestBookContents.CreateInstance on
        ' every call.
        Dim g As Control = GuestBookContents.CreateInstance
        g.Dock = DockStyle.Fill
        g.Tag = "GuestBookContents"
        g.Show()
        Me.XpOutlookPane2.Controls.Add(g)
        isImagePage = False
    End Sub
#End Region

#Region " AboutUs Page Functions"
    Private Sub lnkAboutUsView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkAboutView.Click, lnkAboutView.LinkClicked, XpTaskBoxAboutUs.Expanded
        For Each contrl As Control In Me.XpOutlookPane2.Controls
            If contrl IsNot Me.XpOutlookPane2.CaptionControl Then
                contrl.Hide()
            End If
        Next

        ' Runs for both the About link and the About box's Expanded event, with the same result.
        Dim ctl As ctlPageView = ctlPageView.CreateInstance
        ctl.ViewPage = "AboutUs"
        ctl.Dock = DockStyle.Fill
        ctl.Tag = "AboutUsPageView"
        ctl.Show()

        Me.XpOutlookPane2.Controls.Add(ctl)
        isImagePage = False
    End Sub
    Private Sub lnkAboutUsContents_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkAboutContents.Click, lnkAboutContents.LinkClicked
        For Each contrl As Control In Me.XpOutlookPane2.Controls
            If contrl IsNot Me.XpOutlookPane2.CaptionControl Then
                contrl.Hide()
            End If
        Next

        ' Creates the About contents control through AboutUsContents.CreateInstance on every call.
        Dim g As Control = AboutUsContents.CreateInstance
        g.Dock = DockStyle.Fill
        g.Tag = "AboutUsContents"
        g.Show()
        Me.XpOutlookPane2.Controls.Add(g)
        isImagePage = False
    End Sub
    Private Sub lnkAboutUsImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkAboutImage.Click, lnkAboutImage.LinkClicked
        For Each contrl As Control In Me.XpOutlookPane2.Controls
            If contrl IsNot Me.XpOutlookPane2.CaptionControl Then
                contrl.Hide()
            End If
        Next
        ' Third use of the shared imagePageCtl, this time with Page set to ABOUT.
        imagePageCtl.Dock = DockStyle.Fill
        imagePageCtl.Tag = "AboutImage"
        imagePageCtl.Page = "ABOUT"
        imagePageCtl.Show()

        Me.XpOutlookPane2.Controls.Add(imagePageCtl)
        isImagePage = True
    End Sub
#End Region

#Region "ContactUs Page Functions"
    Private Sub lnkContactUsView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkContactView.Click, lnkContactView.LinkClicked
        For Each contrl As Control In Me.XpOutlookPane2.Controls
            If contrl IsNot Me.XpOutlookPane2.CaptionControl Then
                contrl.Hide()
            End If
        Next

        ' Same view pattern as the other pages, with ViewPage ContactUs.
        Dim ctl As ctlPageView = ctlPageView.CreateInstance
        ctl.ViewPage = "ContactUs"
        ctl.Dock = DockStyle.Fill
        ctl.Tag = "ContactUsPageView"
        ctl.Show()

        Me.XpOutlookPane2.Controls.Add(ctl)

        isImagePage = False
    End Sub
    Private Sub lnkContactUsContents_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkContactContents.Click, lnkContactContents.LinkClicked
        For Each contrl As Control In Me.XpOutlookPane2.Controls
            If contrl IsNot Me.XpOutlookPane2.CaptionControl Then
                contrl.Hide()
            End If
        Next

        ' The Contact section has only a view and a contents handler, no image handler, so here
        ' isImagePage only ever becomes False.
        Dim g As Control = ContactUsContents.CreateInstance
        g.Dock = DockStyle.Fill
        g.Tag = "ContactUsContents"
        g.Show()
        Me.XpOutlookPane2.Controls.Add(g)
        isImagePage = False

    End Sub
#End Region

    ''' <summary>
    ''' Commits edits still pending in bound controls for six tables of myds, so values typed but
    ''' not yet pushed reach the data set. BindingContext keys its managers by data source, so only
    ''' controls bound to these table objects are committed here. Each name must match a table in
    ''' myds.DB.
    ''' </summary>
    Public Sub EndCurrentEdit()
        Me.BindingContext(myds.DB.Tables("Home")).EndCurrentEdit()
        Me.BindingContext(myds.DB.Tables("Services")).EndCurrentEdit()
        Me.BindingContext(myds.DB.Tables("ContactUS")).EndCurrentEdit()
        Me.BindingContext(myds.DB.Tables("GuestBook")).EndCurrentEdit()
        Me.BindingContext(myds.DB.Tables("About")).EndCurrentEdit()
        Me.BindingContext(myds.DB.Tables("ApplicationParameters")).EndCurrentEdit()
    End Sub
    ''' <summary>
    ''' No Handles clause, so it runs only if attached with AddHandler.
    ''' </summary>
    Private Sub mnuSaveContents_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' save xml
        EndCurrentEdit()
        ' Runs after EndCurrentEdit, so edits still open in bound controls are included in the
        ' saved XML.
        myds.SaveXml()
    End Sub


End Class
