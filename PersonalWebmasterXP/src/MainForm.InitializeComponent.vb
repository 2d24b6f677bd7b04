Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainForm))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuContents = New System.Windows.Forms.MenuItem
        Me.mnuSaveContents = New System.Windows.Forms.MenuItem
        Me.mnuSelectLang = New System.Windows.Forms.MenuItem
        Me.mnuGerman = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuEnglish = New System.Windows.Forms.MenuItem
        Me.mnuAppearance = New System.Windows.Forms.MenuItem
        Me.mnuNormalAppearance = New System.Windows.Forms.MenuItem
        Me.mnuHomeStead = New System.Windows.Forms.MenuItem
        Me.mnuMetallic = New System.Windows.Forms.MenuItem
        Me.mnuUnthemed = New System.Windows.Forms.MenuItem
        Me.mnuWizard = New System.Windows.Forms.MenuItem
        Me.mnuTemplate = New System.Windows.Forms.MenuItem
        Me.mnuPageSelection = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuChangePswd = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuSubHelp = New System.Windows.Forms.MenuItem
        Me.mnuAboutMelreTra = New System.Windows.Forms.MenuItem
        Me.ToolBar1 = New vbWindowsUI.FlatToolbar
        Me.tlbPrevious = New System.Windows.Forms.ToolBarButton
        Me.tlbNext = New System.Windows.Forms.ToolBarButton
        Me.tlbSaveContents = New System.Windows.Forms.ToolBarButton
        Me.tlbMyPages = New System.Windows.Forms.ToolBarButton
        Me.tlbTemplateSelection = New System.Windows.Forms.ToolBarButton
        Me.tlbDownloadMore = New System.Windows.Forms.ToolBarButton
        Me.tlbHelp = New System.Windows.Forms.ToolBarButton
        Me.tlbAboutMelreTra = New System.Windows.Forms.ToolBarButton
        Me.NormalColorImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.XpOutlookPane1 = New SteepValley.Windows.Forms.XPOutlookPane
        Me.XpTaskPanel1 = New SteepValley.Windows.Forms.ThemedControls.XPTaskPanel
        Me.XpTaskBoxUpload = New SteepValley.Windows.Forms.ThemedControls.XPTaskBoxSpecial
        Me.xpTaskBoxAppParameters = New SteepValley.Windows.Forms.ThemedControls.XPTaskBoxSpecial
        Me.XpTaskBoxGallery = New SteepValley.Windows.Forms.ThemedControls.XPTaskBoxSpecial
        Me.XpTaskBoxGuestBook = New SteepValley.Windows.Forms.ThemedControls.XPTaskBox
        Me.lnkGuestBookContents = New SteepValley.Windows.Forms.XPLinkedLabelIcon
        Me.lnkGuestBookView = New SteepValley.Windows.Forms.XPLinkedLabelIcon
        Me.XpTaskBoxContactUS = New SteepValley.Windows.Forms.ThemedControls.XPTaskBox
        Me.lnkContactContents = New SteepValley.Windows.Forms.XPLinkedLabelIcon
        Me.lnkContactView = New SteepValley.Windows.Forms.XPLinkedLabelIcon
        Me.XpTaskBoxAboutUs = New SteepValley.Windows.Forms.ThemedControls.XPTaskBox
        Me.lnkAboutImage = New SteepValley.Windows.Forms.XPLinkedLabelIcon
        Me.lnkAboutContents = New SteepValley.Windows.Forms.XPLinkedLabelIcon
        Me.lnkAboutView = New SteepValley.Windows.Forms.XPLinkedLabelIcon
        Me.XpTaskBoxServices = New SteepValley.Windows.Forms.ThemedControls.XPTaskBox
        Me.lnkServiceImage = New SteepValley.Windows.Forms.XPLinkedLabelIcon
        Me.lnkServiceContents = New SteepValley.Windows.Forms.XPLinkedLabelIcon
        Me.lnkServiceView = New SteepValley.Windows.Forms.XPLinkedLabelIcon
        Me.XpTaskBoxHome = New SteepValley.Windows.Forms.ThemedControls.XPTaskBox
        Me.lnkHomeImage = New SteepValley.Windows.Forms.XPLinkedLabelIcon
        Me.lnkHomeContents = New SteepValley.Windows.Forms.XPLinkedLabelIcon
        Me.lnkHomeView = New SteepValley.Windows.Forms.XPLinkedLabelIcon
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.XpOutlookPane2 = New SteepValley.Windows.Forms.XPOutlookPane
        Me.UnthemedImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.MetallicImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.HomeSteadImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.XpOutlookPane1.SuspendLayout()
        Me.XpTaskPanel1.SuspendLayout()
        Me.XpTaskBoxGuestBook.SuspendLayout()
        Me.XpTaskBoxContactUS.SuspendLayout()
        Me.XpTaskBoxAboutUs.SuspendLayout()
        Me.XpTaskBoxServices.SuspendLayout()
        Me.XpTaskBoxHome.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuContents, Me.mnuAppearance, Me.mnuWizard, Me.mnuHelp})
        '
        'mnuContents
        '
        Me.mnuContents.Index = 0
        Me.mnuContents.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSaveContents, Me.mnuSelectLang})
        Me.mnuContents.OwnerDraw = True
        Me.mnuContents.Text = "Contents"
        '
        'mnuSaveContents
        '
        Me.mnuSaveContents.Index = 0
        Me.mnuSaveContents.OwnerDraw = True
        Me.mnuSaveContents.Text = "Save Contents"
        '
        'mnuSelectLang
        '
        Me.mnuSelectLang.Index = 1
        Me.mnuSelectLang.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuGerman, Me.MenuItem3, Me.mnuEnglish})
        Me.mnuSelectLang.OwnerDraw = True
        Me.mnuSelectLang.Text = "Languages"
        '
        'mnuGerman
        '
        Me.mnuGerman.Index = 0
        Me.mnuGerman.OwnerDraw = True
        Me.mnuGerman.Text = "German"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.OwnerDraw = True
        Me.MenuItem3.Text = "-"
        '
        'mnuEnglish
        '
        Me.mnuEnglish.Index = 2
        Me.mnuEnglish.OwnerDraw = True
        Me.mnuEnglish.Text = "English"
        '
        'mnuAppearance
        '
        Me.mnuAppearance.Index = 1
        Me.mnuAppearance.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNormalAppearance, Me.mnuHomeStead, Me.mnuMetallic, Me.mnuUnthemed})
        Me.mnuAppearance.OwnerDraw = True
        Me.mnuAppearance.Text = "Appearance"
        '
        'mnuNormalAppearance
        '
        Me.mnuNormalAppearance.Index = 0
        Me.mnuNormalAppearance.OwnerDraw = True
        Me.mnuNormalAppearance.Text = "NormalColor"
        '
        'mnuHomeStead
        '
        Me.mnuHomeStead.Index = 1
        Me.mnuHomeStead.OwnerDraw = True
        Me.mnuHomeStead.Text = "HomeStead"
        '
        'mnuMetallic
        '
        Me.mnuMetallic.Index = 2
        Me.mnuMetallic.OwnerDraw = True
        Me.mnuMetallic.Text = "Metallic"
        '
        'mnuUnthemed
        '
        Me.mnuUnthemed.Index = 3
        Me.mnuUnthemed.OwnerDraw = True
        Me.mnuUnthemed.Text = "Unthemed"
        '
        'mnuWizard
        '
        Me.mnuWizard.Index = 2
        Me.mnuWizard.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuTemplate, Me.mnuPageSelection, Me.MenuItem1, Me.mnuChangePswd})
        Me.mnuWizard.OwnerDraw = True
        Me.mnuWizard.Text = "Wizard"
        '
        'mnuTemplate
        '
        Me.mnuTemplate.Index = 0
        Me.mnuTemplate.OwnerDraw = True
        Me.mnuTemplate.Text = "Template Selection"
        '
        'mnuPageSelection
        '
        Me.mnuPageSelection.Index = 1
        Me.mnuPageSelection.OwnerDraw = True
        Me.mnuPageSelection.Text = "Page Selection"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.OwnerDraw = True
        Me.MenuItem1.Text = "Download More Templates"
        '
        'mnuChangePswd
        '
        Me.mnuChangePswd.Index = 3
        Me.mnuChangePswd.OwnerDraw = True
        Me.mnuChangePswd.Text = "Change Password"
        Me.mnuChangePswd.Visible = False
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 3
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSubHelp, Me.mnuAboutMelreTra})
        Me.mnuHelp.OwnerDraw = True
        Me.mnuHelp.Text = "Help"
        '
        'mnuSubHelp
        '
        Me.mnuSubHelp.Index = 0
        Me.mnuSubHelp.OwnerDraw = True
        Me.mnuSubHelp.Text = "Help"
        '
        'mnuAboutMelreTra
        '
        Me.mnuAboutMelreTra.Index = 1
        Me.mnuAboutMelreTra.OwnerDraw = True
        Me.mnuAboutMelreTra.Text = "About Melretra Personal Edition 1.0"
        '
        'ToolBar1
        '
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tlbPrevious, Me.tlbNext, Me.tlbSaveContents, Me.tlbMyPages, Me.tlbTemplateSelection, Me.tlbDownloadMore, Me.tlbHelp, Me.tlbAboutMelreTra})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolBar1.ImageList = Me.NormalColorImageList
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(806, 42)
        Me.ToolBar1.TabIndex = 3
        Me.ToolBar1.Wrappable = False
        '
        'tlbPrevious
        '
        Me.tlbPrevious.ImageIndex = 1
        Me.tlbPrevious.Tag = "Previous"
        Me.tlbPrevious.ToolTipText = "Previous"
        '
        'tlbNext
        '
        Me.tlbNext.ImageIndex = 0
        Me.tlbNext.Tag = "Next"
        '
        'tlbSaveContents
        '
        Me.tlbSaveContents.ImageIndex = 2
        Me.tlbSaveContents.Tag = "SaveContents"
        '
        'tlbMyPages
        '
        Me.tlbMyPages.ImageIndex = 3
        Me.tlbMyPages.Tag = "MyPages"
        '
        'tlbTemplateSelection
        '
        Me.tlbTemplateSelection.ImageIndex = 4
        Me.tlbTemplateSelection.Tag = "TemplateSelection"
        '
        'tlbDownloadMore
        '
        Me.tlbDownloadMore.ImageIndex = 5
        Me.tlbDownloadMore.Tag = "DownloadTemplates"
        '
        'tlbHelp
        '
        Me.tlbHelp.ImageIndex = 6
        Me.tlbHelp.Tag = "Help"
        '
        'tlbAboutMelreTra
        '
        Me.tlbAboutMelreTra.ImageIndex = 7
        Me.tlbAboutMelreTra.Tag = "AboutMelreTra"
        '
        'NormalColorImageList
        '
        Me.NormalColorImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.NormalColorImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.NormalColorImageList.ImageStream = CType(resources.GetObject("NormalColorImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.NormalColorImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(24, 24)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'XpOutlookPane1
        '
        Me.XpOutlookPane1.BackColor = System.Drawing.SystemColors.Window
        Me.XpOutlookPane1.CaptionControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.XpOutlookPane1.CaptionControl.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XpOutlookPane1.CaptionControl.Location = New System.Drawing.Point(1, 1)
        Me.XpOutlookPane1.CaptionControl.Name = "caption"
        Me.XpOutlookPane1.CaptionControl.Size = New System.Drawing.Size(184, 24)
        Me.XpOutlookPane1.CaptionControl.TabIndex = 0
        Me.XpOutlookPane1.CaptionControl.Text = "MainMenu"
        Me.XpOutlookPane1.CaptionControl.Visible = False
        Me.XpOutlookPane1.CaptionText = "MainMenu"
        Me.XpOutlookPane1.Controls.Add(Me.XpTaskPanel1)
        Me.XpOutlookPane1.Controls.Add(Me.XpOutlookPane1.CaptionControl)
        Me.XpOutlookPane1.Dock = System.Windows.Forms.DockStyle.Left
        Me.XpOutlookPane1.DockPadding.All = 1
        Me.XpOutlookPane1.Location = New System.Drawing.Point(0, 42)
        Me.XpOutlookPane1.Name = "XpOutlookPane1"
        Me.XpOutlookPane1.Size = New System.Drawing.Size(184, 622)
        Me.XpOutlookPane1.TabIndex = 17
        '
        'XpTaskPanel1
        '
        Me.XpTaskPanel1.AutoScroll = True
        Me.XpTaskPanel1.BackColor = System.Drawing.Color.Transparent
        Me.XpTaskPanel1.Controls.Add(Me.XpTaskBoxUpload)
        Me.XpTaskPanel1.Controls.Add(Me.xpTaskBoxAppParameters)
        Me.XpTaskPanel1.Controls.Add(Me.XpTaskBoxGallery)
        Me.XpTaskPanel1.Controls.Add(Me.XpTaskBoxGuestBook)
        Me.XpTaskPanel1.Controls.Add(Me.XpTaskBoxContactUS)
        Me.XpTaskPanel1.Controls.Add(Me.XpTaskBoxAboutUs)
        Me.XpTaskPanel1.Controls.Add(Me.XpTaskBoxServices)
        Me.XpTaskPanel1.Controls.Add(Me.XpTaskBoxHome)
        Me.XpTaskPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XpTaskPanel1.DockPadding.Bottom = 8
        Me.XpTaskPanel1.DockPadding.Left = 8
        Me.XpTaskPanel1.DockPadding.Right = 8
        Me.XpTaskPanel1.Location = New System.Drawing.Point(1, 1)
        Me.XpTaskPanel1.Name = "XpTaskPanel1"
        Me.XpTaskPanel1.Size = New System.Drawing.Size(182, 620)
        Me.XpTaskPanel1.TabIndex = 15
        Me.XpTaskPanel1.ThemeFormat.BottomColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(91, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.XpTaskPanel1.ThemeFormat.TopColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(210, Byte), Integer))
        '
        'XpTaskBoxUpload
        '
        Me.XpTaskBoxUpload.BackColor = System.Drawing.Color.Transparent
        Me.XpTaskBoxUpload.Dock = System.Windows.Forms.DockStyle.Top
        Me.XpTaskBoxUpload.DockPadding.Bottom = 4
        Me.XpTaskBoxUpload.DockPadding.Left = 4
        Me.XpTaskBoxUpload.DockPadding.Right = 4
        Me.XpTaskBoxUpload.DockPadding.Top = 44
        Me.XpTaskBoxUpload.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XpTaskBoxUpload.HeaderText = Nothing
        Me.XpTaskBoxUpload.Icon = CType(resources.GetObject("XpTaskBoxUpload.Icon"), System.Drawing.Icon)
        Me.XpTaskBoxUpload.Location = New System.Drawing.Point(8, 536)
        Me.XpTaskBoxUpload.Name = "XpTaskBoxUpload"
        Me.XpTaskBoxUpload.Size = New System.Drawing.Size(166, 40)
        Me.XpTaskBoxUpload.TabIndex = 11
        Me.XpTaskBoxUpload.Tag = "Upload"
        Me.XpTaskBoxUpload.ThemeFormat.BodyColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.XpTaskBoxUpload.ThemeFormat.BodyFont = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XpTaskBoxUpload.ThemeFormat.BodyTextColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.XpTaskBoxUpload.ThemeFormat.BorderColor = System.Drawing.Color.White
        Me.XpTaskBoxUpload.ThemeFormat.ChevronDown = CType(resources.GetObject("resource.ChevronDown"), System.Drawing.Bitmap)
        Me.XpTaskBoxUpload.ThemeFormat.ChevronDownHighlight = CType(resources.GetObject("resource.ChevronDownHighlight"), System.Drawing.Bitmap)
        Me.XpTaskBoxUpload.ThemeFormat.ChevronUp = CType(resources.GetObject("resource.ChevronUp"), System.Drawing.Bitmap)
        Me.XpTaskBoxUpload.ThemeFormat.ChevronUpHighlight = CType(resources.GetObject("resource.ChevronUpHighlight"), System.Drawing.Bitmap)
        Me.XpTaskBoxUpload.ThemeFormat.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XpTaskBoxUpload.ThemeFormat.HeaderTextColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.XpTaskBoxUpload.ThemeFormat.HeaderTextHighlightColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XpTaskBoxUpload.ThemeFormat.LeftHeaderColor = System.Drawing.Color.White
        Me.XpTaskBoxUpload.ThemeFormat.RightHeaderColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer))
        '
        'xpTaskBoxAppParameters
        '
        Me.xpTaskBoxAppParameters.BackColor = System.Drawing.Color.Transparent
        Me.xpTaskBoxAppParameters.Dock = System.Windows.Forms.DockStyle.Top
        Me.xpTaskBoxAppParameters.DockPadding.Bottom = 4
        Me.xpTaskBoxAppParameters.DockPadding.Left = 4
        Me.xpTaskBoxAppParameters.DockPadding.Right = 4
        Me.xpTaskBoxAppParameters.DockPadding.Top = 44
        Me.xpTaskBoxAppParameters.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.xpTaskBoxAppParameters.HeaderText = Nothing
        Me.xpTaskBoxAppParameters.Icon = CType(resources.GetObject("xpTaskBoxAppParameters.Icon"), System.Drawing.Icon)
        Me.xpTaskBoxAppParameters.Location = New System.Drawing.Point(8, 496)
        Me.xpTaskBoxAppParameters.Name = "xpTaskBoxAppParameters"
        Me.xpTaskBoxAppParameters.Size = New System.Drawing.Size(166, 40)
        Me.xpTaskBoxAppParameters.TabIndex = 10
        Me.xpTaskBoxAppParameters.ThemeFormat.BodyColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.xpTaskBoxAppParameters.ThemeFormat.BodyFont = New System.Drawing.Font("Tahoma", 8.0!)
        Me.xpTaskBoxAppParameters.ThemeFormat.BodyTextColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.xpTaskBoxAppParameters.ThemeFormat.BorderColor = System.Drawing.Color.White
        Me.xpTaskBoxAppParameters.ThemeFormat.ChevronDown = CType(resources.GetObject("resource.ChevronDown1"), System.Drawing.Bitmap)
        Me.xpTaskBoxAppParameters.ThemeFormat.ChevronDownHighlight = CType(resources.GetObject("resource.ChevronDownHighlight1"), System.Drawing.Bitmap)
        Me.xpTaskBoxAppParameters.ThemeFormat.ChevronUp = CType(resources.GetObject("resource.ChevronUp1"), System.Drawing.Bitmap)
        Me.xpTaskBoxAppParameters.ThemeFormat.ChevronUpHighlight = CType(resources.GetObject("resource.ChevronUpHighlight1"), System.Drawing.Bitmap)
        Me.xpTaskBoxAppParameters.ThemeFormat.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.xpTaskBoxAppParameters.ThemeFormat.HeaderTextColor = System.Drawing.Color.White
        Me.xpTaskBoxAppParameters.ThemeFormat.HeaderTextHighlightColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.xpTaskBoxAppParameters.ThemeFormat.LeftHeaderColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.xpTaskBoxAppParameters.ThemeFormat.RightHeaderColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(91, Byte), Integer), CType(CType(197, Byte), Integer))
        '
        'XpTaskBoxGallery
        '
        Me.XpTaskBoxGallery.BackColor = System.Drawing.Color.Transparent
        Me.XpTaskBoxGallery.Dock = System.Windows.Forms.DockStyle.Top
        Me.XpTaskBoxGallery.DockPadding.Bottom = 4
        Me.XpTaskBoxGallery.DockPadding.Left = 4
        Me.XpTaskBoxGallery.DockPadding.Right = 4
        Me.XpTaskBoxGallery.DockPadding.Top = 44
        Me.XpTaskBoxGallery.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XpTaskBoxGallery.HeaderText = Nothing
        Me.XpTaskBoxGallery.Icon = CType(resources.GetObject("XpTaskBoxGallery.Icon"), System.Drawing.Icon)
        Me.XpTaskBoxGallery.Location = New System.Drawing.Point(8, 458)
        Me.XpTaskBoxGallery.Name = "XpTaskBoxGallery"
        Me.XpTaskBoxGallery.Size = New System.Drawing.Size(166, 38)
        Me.XpTaskBoxGallery.TabIndex = 8
        Me.XpTaskBoxGallery.Tag = "PhotoGallery"
        Me.XpTaskBoxGallery.ThemeFormat.BodyColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.XpTaskBoxGallery.ThemeFormat.BodyFont = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XpTaskBoxGallery.ThemeFormat.BodyTextColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.XpTaskBoxGallery.ThemeFormat.BorderColor = System.Drawing.Color.White
        Me.XpTaskBoxGallery.ThemeFormat.ChevronDown = CType(resources.GetObject("resource.ChevronDown2"), System.Drawing.Bitmap)
        Me.XpTaskBoxGallery.ThemeFormat.ChevronDownHighlight = CType(resources.GetObject("resource.ChevronDownHighlight2"), System.Drawing.Bitmap)
        Me.XpTaskBoxGallery.ThemeFormat.ChevronUp = CType(resources.GetObject("resource.ChevronUp2"), System.Drawing.Bitmap)
        Me.XpTaskBoxGallery.ThemeFormat.ChevronUpHighlight = CType(resources.GetObject("resource.ChevronUpHighlight2"), System.Drawing.Bitmap)
        Me.XpTaskBoxGallery.ThemeFormat.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XpTaskBoxGallery.ThemeFormat.HeaderTextColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.XpTaskBoxGallery.ThemeFormat.HeaderTextHighlightColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XpTaskBoxGallery.ThemeFormat.LeftHeaderColor = System.Drawing.Color.White
        Me.XpTaskBoxGallery.ThemeFormat.RightHeaderColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer))
        '
        'XpTaskBoxGuestBook
        '
        Me.XpTaskBoxGuestBook.BackColor = System.Drawing.Color.Transparent
        Me.XpTaskBoxGuestBook.Controls.Add(Me.lnkGuestBookContents)
        Me.XpTaskBoxGuestBook.Controls.Add(Me.lnkGuestBookView)
        Me.XpTaskBoxGuestBook.Dock = System.Windows.Forms.DockStyle.Top
        Me.XpTaskBoxGuestBook.DockPadding.Bottom = 4
        Me.XpTaskBoxGuestBook.DockPadding.Left = 4
        Me.XpTaskBoxGuestBook.DockPadding.Right = 4
        Me.XpTaskBoxGuestBook.DockPadding.Top = 44
        Me.XpTaskBoxGuestBook.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XpTaskBoxGuestBook.HeaderText = Nothing
        Me.XpTaskBoxGuestBook.Icon = CType(resources.GetObject("XpTaskBoxGuestBook.Icon"), System.Drawing.Icon)
        Me.XpTaskBoxGuestBook.Location = New System.Drawing.Point(8, 377)
        Me.XpTaskBoxGuestBook.Name = "XpTaskBoxGuestBook"
        Me.XpTaskBoxGuestBook.Size = New System.Drawing.Size(166, 81)
        Me.XpTaskBoxGuestBook.TabIndex = 5
        Me.XpTaskBoxGuestBook.Tag = "GuestBook"
        Me.XpTaskBoxGuestBook.ThemeFormat.BodyColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.XpTaskBoxGuestBook.ThemeFormat.BodyFont = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XpTaskBoxGuestBook.ThemeFormat.BodyTextColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.XpTaskBoxGuestBook.ThemeFormat.BorderColor = System.Drawing.Color.White
        Me.XpTaskBoxGuestBook.ThemeFormat.ChevronDown = CType(resources.GetObject("resource.ChevronDown3"), System.Drawing.Bitmap)
        Me.XpTaskBoxGuestBook.ThemeFormat.ChevronDownHighlight = CType(resources.GetObject("resource.ChevronDownHighlight3"), System.Drawing.Bitmap)
        Me.XpTaskBoxGuestBook.ThemeFormat.ChevronUp = CType(resources.GetObject("resource.ChevronUp3"), System.Drawing.Bitmap)
        Me.XpTaskBoxGuestBook.ThemeFormat.ChevronUpHighlight = CType(resources.GetObject("resource.ChevronUpHighlight3"), System.Drawing.Bitmap)
        Me.XpTaskBoxGuestBook.ThemeFormat.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XpTaskBoxGuestBook.ThemeFormat.HeaderTextColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.XpTaskBoxGuestBook.ThemeFormat.HeaderTextHighlightColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XpTaskBoxGuestBook.ThemeFormat.LeftHeaderColor = System.Drawing.Color.White
        Me.XpTaskBoxGuestBook.ThemeFormat.RightHeaderColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer))
        '
        'lnkGuestBookContents
        '
        Me.lnkGuestBookContents.BackColor = System.Drawing.Color.Transparent
        Me.lnkGuestBookContents.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(135, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.lnkGuestBookContents.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkGuestBookContents.Icon = CType(resources.GetObject("lnkGuestBookContents.Icon"), System.Drawing.Icon)
        Me.lnkGuestBookContents.LinkArea = New System.Windows.Forms.LinkArea(0, 15)
        Me.lnkGuestBookContents.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lnkGuestBookContents.Location = New System.Drawing.Point(9, 60)
        Me.lnkGuestBookContents.Name = "lnkGuestBookContents"
        Me.lnkGuestBookContents.Size = New System.Drawing.Size(83, 17)
        Me.lnkGuestBookContents.TabIndex = 9
        Me.lnkGuestBookContents.Text = "LinkLabel1"
        Me.lnkGuestBookContents.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'lnkGuestBookView
        '
        Me.lnkGuestBookView.BackColor = System.Drawing.Color.Transparent
        Me.lnkGuestBookView.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(135, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.lnkGuestBookView.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkGuestBookView.Icon = CType(resources.GetObject("lnkGuestBookView.Icon"), System.Drawing.Icon)
        Me.lnkGuestBookView.LinkArea = New System.Windows.Forms.LinkArea(0, 15)
        Me.lnkGuestBookView.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lnkGuestBookView.Location = New System.Drawing.Point(8, 42)
        Me.lnkGuestBookView.Name = "lnkGuestBookView"
        Me.lnkGuestBookView.Size = New System.Drawing.Size(83, 17)
        Me.lnkGuestBookView.TabIndex = 8
        Me.lnkGuestBookView.Text = "LinkLabel1"
        Me.lnkGuestBookView.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'XpTaskBoxContactUS
        '
        Me.XpTaskBoxContactUS.BackColor = System.Drawing.Color.Transparent
        Me.XpTaskBoxContactUS.Controls.Add(Me.lnkContactContents)
        Me.XpTaskBoxContactUS.Controls.Add(Me.lnkContactView)
        Me.XpTaskBoxContactUS.Dock = System.Windows.Forms.DockStyle.Top
        Me.XpTaskBoxContactUS.DockPadding.Bottom = 4
        Me.XpTaskBoxContactUS.DockPadding.Left = 4
        Me.XpTaskBoxContactUS.DockPadding.Right = 4
        Me.XpTaskBoxContactUS.DockPadding.Top = 44
        Me.XpTaskBoxContactUS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XpTaskBoxContactUS.HeaderText = Nothing
        Me.XpTaskBoxContactUS.Icon = CType(resources.GetObject("XpTaskBoxContactUS.Icon"), System.Drawing.Icon)
        Me.XpTaskBoxContactUS.Location = New System.Drawing.Point(8, 299)
        Me.XpTaskBoxContactUS.Name = "XpTaskBoxContactUS"
        Me.XpTaskBoxContactUS.Size = New System.Drawing.Size(166, 78)
        Me.XpTaskBoxContactUS.TabIndex = 4
        Me.XpTaskBoxContactUS.Tag = "ContactUs"
        Me.XpTaskBoxContactUS.ThemeFormat.BodyColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.XpTaskBoxContactUS.ThemeFormat.BodyFont = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XpTaskBoxContactUS.ThemeFormat.BodyTextColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.XpTaskBoxContactUS.ThemeFormat.BorderColor = System.Drawing.Color.White
        Me.XpTaskBoxContactUS.ThemeFormat.ChevronDown = CType(resources.GetObject("resource.ChevronDown4"), System.Drawing.Bitmap)
        Me.XpTaskBoxContactUS.ThemeFormat.ChevronDownHighlight = CType(resources.GetObject("resource.ChevronDownHighlight4"), System.Drawing.Bitmap)
        Me.XpTaskBoxContactUS.ThemeFormat.ChevronUp = CType(resources.GetObject("resource.ChevronUp4"), System.Drawing.Bitmap)
        Me.XpTaskBoxContactUS.ThemeFormat.ChevronUpHighlight = CType(resources.GetObject("resource.ChevronUpHighlight4"), System.Drawing.Bitmap)
        Me.XpTaskBoxContactUS.ThemeFormat.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XpTaskBoxContactUS.ThemeFormat.HeaderTextColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.XpTaskBoxContactUS.ThemeFormat.HeaderTextHighlightColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XpTaskBoxContactUS.ThemeFormat.LeftHeaderColor = System.Drawing.Color.White
        Me.XpTaskBoxContactUS.ThemeFormat.RightHeaderColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer))
        '
        'lnkContactContents
        '
        Me.lnkContactContents.BackColor = System.Drawing.Color.Transparent
        Me.lnkContactContents.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(135, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.lnkContactContents.Icon = CType(resources.GetObject("lnkContactContents.Icon"), System.Drawing.Icon)
        Me.lnkContactContents.LinkArea = New System.Windows.Forms.LinkArea(0, 15)
        Me.lnkContactContents.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lnkContactContents.Location = New System.Drawing.Point(9, 60)
        Me.lnkContactContents.Name = "lnkContactContents"
        Me.lnkContactContents.Size = New System.Drawing.Size(83, 17)
        Me.lnkContactContents.TabIndex = 9
        Me.lnkContactContents.Text = "LinkLabel1"
        Me.lnkContactContents.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'lnkContactView
        '
        Me.lnkContactView.BackColor = System.Drawing.Color.Transparent
        Me.lnkContactView.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(135, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.lnkContactView.Icon = CType(resources.GetObject("lnkContactView.Icon"), System.Drawing.Icon)
        Me.lnkContactView.LinkArea = New System.Windows.Forms.LinkArea(0, 15)
        Me.lnkContactView.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lnkContactView.Location = New System.Drawing.Point(8, 42)
        Me.lnkContactView.Name = "lnkContactView"
        Me.lnkContactView.Size = New System.Drawing.Size(83, 17)
        Me.lnkContactView.TabIndex = 8
        Me.lnkContactView.Text = "LinkLabel1"
        Me.lnkContactView.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'XpTaskBoxAboutUs
        '
        Me.XpTaskBoxAboutUs.BackColor = System.Drawing.Color.Transparent
        Me.XpTaskBoxAboutUs.Controls.Add(Me.lnkAboutImage)
        Me.XpTaskBoxAboutUs.Controls.Add(Me.lnkAboutContents)
        Me.XpTaskBoxAboutUs.Controls.Add(Me.lnkAboutView)
        Me.XpTaskBoxAboutUs.Dock = System.Windows.Forms.DockStyle.Top
        Me.XpTaskBoxAboutUs.DockPadding.Bottom = 4
        Me.XpTaskBoxAboutUs.DockPadding.Left = 4
        Me.XpTaskBoxAboutUs.DockPadding.Right = 4
        Me.XpTaskBoxAboutUs.DockPadding.Top = 44
        Me.XpTaskBoxAboutUs.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XpTaskBoxAboutUs.HeaderText = Nothing
        Me.XpTaskBoxAboutUs.Icon = CType(resources.GetObject("XpTaskBoxAboutUs.Icon"), System.Drawing.Icon)
        Me.XpTaskBoxAboutUs.Location = New System.Drawing.Point(8, 202)
        Me.XpTaskBoxAboutUs.Name = "XpTaskBoxAboutUs"
        Me.XpTaskBoxAboutUs.Size = New System.Drawing.Size(166, 97)
        Me.XpTaskBoxAboutUs.TabIndex = 3
        Me.XpTaskBoxAboutUs.Tag = "AboutUs"
        Me.XpTaskBoxAboutUs.ThemeFormat.BodyColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.XpTaskBoxAboutUs.ThemeFormat.BodyFont = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XpTaskBoxAboutUs.ThemeFormat.BodyTextColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.XpTaskBoxAboutUs.ThemeFormat.BorderColor = System.Drawing.Color.White
        Me.XpTaskBoxAboutUs.ThemeFormat.ChevronDown = CType(resources.GetObject("resource.ChevronDown5"), System.Drawing.Bitmap)
        Me.XpTaskBoxAboutUs.ThemeFormat.ChevronDownHighlight = CType(resources.GetObject("resource.ChevronDownHighlight5"), System.Drawing.Bitmap)
        Me.XpTaskBoxAboutUs.ThemeFormat.ChevronUp = CType(resources.GetObject("resource.ChevronUp5"), System.Drawing.Bitmap)
        Me.XpTaskBoxAboutUs.ThemeFormat.ChevronUpHighlight = CType(resources.GetObject("resource.ChevronUpHighlight5"), System.Drawing.Bitmap)
        Me.XpTaskBoxAboutUs.ThemeFormat.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XpTaskBoxAboutUs.ThemeFormat.HeaderTextColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.XpTaskBoxAboutUs.ThemeFormat.HeaderTextHighlightColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XpTaskBoxAboutUs.ThemeFormat.LeftHeaderColor = System.Drawing.Color.White
        Me.XpTaskBoxAboutUs.ThemeFormat.RightHeaderColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer))
        '
        'lnkAboutImage
        '
        Me.lnkAboutImage.BackColor = System.Drawing.Color.Transparent
        Me.lnkAboutImage.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(135, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.lnkAboutImage.Icon = CType(resources.GetObject("lnkAboutImage.Icon"), System.Drawing.Icon)
        Me.lnkAboutImage.LinkArea = New System.Windows.Forms.LinkArea(0, 15)
        Me.lnkAboutImage.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lnkAboutImage.Location = New System.Drawing.Point(9, 78)
        Me.lnkAboutImage.Name = "lnkAboutImage"
        Me.lnkAboutImage.Size = New System.Drawing.Size(83, 17)
        Me.lnkAboutImage.TabIndex = 10
        Me.lnkAboutImage.Text = "LinkLabel1"
        Me.lnkAboutImage.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'lnkAboutContents
        '
        Me.lnkAboutContents.BackColor = System.Drawing.Color.Transparent
        Me.lnkAboutContents.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(135, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.lnkAboutContents.Icon = CType(resources.GetObject("lnkAboutContents.Icon"), System.Drawing.Icon)
        Me.lnkAboutContents.LinkArea = New System.Windows.Forms.LinkArea(0, 15)
        Me.lnkAboutContents.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lnkAboutContents.Location = New System.Drawing.Point(9, 60)
        Me.lnkAboutContents.Name = "lnkAboutContents"
        Me.lnkAboutContents.Size = New System.Drawing.Size(83, 17)
        Me.lnkAboutContents.TabIndex = 9
        Me.lnkAboutContents.Text = "LinkLabel1"
        Me.lnkAboutContents.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'lnkAboutView
        '
        Me.lnkAboutView.BackColor = System.Drawing.Color.Transparent
        Me.lnkAboutView.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(135, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.lnkAboutView.Icon = CType(resources.GetObject("lnkAboutView.Icon"), System.Drawing.Icon)
        Me.lnkAboutView.LinkArea = New System.Windows.Forms.LinkArea(0, 15)
        Me.lnkAboutView.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lnkAboutView.Location = New System.Drawing.Point(8, 42)
        Me.lnkAboutView.Name = "lnkAboutView"
        Me.lnkAboutView.Size = New System.Drawing.Size(83, 17)
        Me.lnkAboutView.TabIndex = 8
        Me.lnkAboutView.Text = "LinkLabel1"
        Me.lnkAboutView.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'XpTaskBoxServices
        '
        Me.XpTaskBoxServices.BackColor = System.Drawing.Color.Transparent
        Me.XpTaskBoxServices.Controls.Add(Me.lnkServiceImage)
        Me.XpTaskBoxServices.Controls.Add(Me.lnkServiceContents)
        Me.XpTaskBoxServices.Controls.Add(Me.lnkServiceView)
        Me.XpTaskBoxServices.Dock = System.Windows.Forms.DockStyle.Top
        Me.XpTaskBoxServices.DockPadding.Bottom = 4
        Me.XpTaskBoxServices.DockPadding.Left = 4
        Me.XpTaskBoxServices.DockPadding.Right = 4
        Me.XpTaskBoxServices.DockPadding.Top = 44
        Me.XpTaskBoxServices.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XpTaskBoxServices.HeaderText = Nothing
        Me.XpTaskBoxServices.Icon = CType(resources.GetObject("XpTaskBoxServices.Icon"), System.Drawing.Icon)
        Me.XpTaskBoxServices.Location = New System.Drawing.Point(8, 100)
        Me.XpTaskBoxServices.Name = "XpTaskBoxServices"
        Me.XpTaskBoxServices.Size = New System.Drawing.Size(166, 102)
        Me.XpTaskBoxServices.TabIndex = 2
        Me.XpTaskBoxServices.Tag = "Services"
        Me.XpTaskBoxServices.ThemeFormat.BodyColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.XpTaskBoxServices.ThemeFormat.BodyFont = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XpTaskBoxServices.ThemeFormat.BodyTextColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.XpTaskBoxServices.ThemeFormat.BorderColor = System.Drawing.Color.White
        Me.XpTaskBoxServices.ThemeFormat.ChevronDown = CType(resources.GetObject("resource.ChevronDown6"), System.Drawing.Bitmap)
        Me.XpTaskBoxServices.ThemeFormat.ChevronDownHighlight = CType(resources.GetObject("resource.ChevronDownHighlight6"), System.Drawing.Bitmap)
        Me.XpTaskBoxServices.ThemeFormat.ChevronUp = CType(resources.GetObject("resource.ChevronUp6"), System.Drawing.Bitmap)
        Me.XpTaskBoxServices.ThemeFormat.ChevronUpHighlight = CType(resources.GetObject("resource.ChevronUpHighlight6"), System.Drawing.Bitmap)
        Me.XpTaskBoxServices.ThemeFormat.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XpTaskBoxServices.ThemeFormat.HeaderTextColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.XpTaskBoxServices.ThemeFormat.HeaderTextHighlightColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XpTaskBoxServices.ThemeFormat.LeftHeaderColor = System.Drawing.Color.White
        Me.XpTaskBoxServices.ThemeFormat.RightHeaderColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer))
        '
        'lnkServiceImage
        '
        Me.lnkServiceImage.BackColor = System.Drawing.Color.Transparent
        Me.lnkServiceImage.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(135, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.lnkServiceImage.Icon = CType(resources.GetObject("lnkServiceImage.Icon"), System.Drawing.Icon)
        Me.lnkServiceImage.LinkArea = New System.Windows.Forms.LinkArea(0, 15)
        Me.lnkServiceImage.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lnkServiceImage.Location = New System.Drawing.Point(10, 82)
        Me.lnkServiceImage.Name = "lnkServiceImage"
        Me.lnkServiceImage.Size = New System.Drawing.Size(83, 17)
        Me.lnkServiceImage.TabIndex = 7
        Me.lnkServiceImage.Text = "LinkLabel1"
        Me.lnkServiceImage.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'lnkServiceContents
        '
        Me.lnkServiceContents.BackColor = System.Drawing.Color.Transparent
        Me.lnkServiceContents.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(135, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.lnkServiceContents.Icon = CType(resources.GetObject("lnkServiceContents.Icon"), System.Drawing.Icon)
        Me.lnkServiceContents.LinkArea = New System.Windows.Forms.LinkArea(0, 15)
        Me.lnkServiceContents.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lnkServiceContents.Location = New System.Drawing.Point(10, 61)
        Me.lnkServiceContents.Name = "lnkServiceContents"
        Me.lnkServiceContents.Size = New System.Drawing.Size(83, 17)
        Me.lnkServiceContents.TabIndex = 6
        Me.lnkServiceContents.Text = "LinkLabel1"
        Me.lnkServiceContents.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'lnkServiceView
        '
        Me.lnkServiceView.BackColor = System.Drawing.Color.Transparent
        Me.lnkServiceView.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(135, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.lnkServiceView.Icon = CType(resources.GetObject("lnkServiceView.Icon"), System.Drawing.Icon)
        Me.lnkServiceView.LinkArea = New System.Windows.Forms.LinkArea(0, 15)
        Me.lnkServiceView.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lnkServiceView.Location = New System.Drawing.Point(9, 43)
        Me.lnkServiceView.Name = "lnkServiceView"
        Me.lnkServiceView.Size = New System.Drawing.Size(83, 17)
        Me.lnkServiceView.TabIndex = 5
        Me.lnkServiceView.Text = "LinkLabel1"
        Me.lnkServiceView.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'XpTaskBoxHome
        '
        Me.XpTaskBoxHome.BackColor = System.Drawing.Color.Transparent
        Me.XpTaskBoxHome.Controls.Add(Me.lnkHomeImage)
        Me.XpTaskBoxHome.Controls.Add(Me.lnkHomeContents)
        Me.XpTaskBoxHome.Controls.Add(Me.lnkHomeView)
        Me.XpTaskBoxHome.Dock = System.Windows.Forms.DockStyle.Top
        Me.XpTaskBoxHome.DockPadding.Bottom = 4
        Me.XpTaskBoxHome.DockPadding.Left = 4
        Me.XpTaskBoxHome.DockPadding.Right = 4
        Me.XpTaskBoxHome.DockPadding.Top = 44
        Me.XpTaskBoxHome.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XpTaskBoxHome.HeaderText = Nothing
        Me.XpTaskBoxHome.Icon = CType(resources.GetObject("XpTaskBoxHome.Icon"), System.Drawing.Icon)
        Me.XpTaskBoxHome.Location = New System.Drawing.Point(8, 0)
        Me.XpTaskBoxHome.Name = "XpTaskBoxHome"
        Me.XpTaskBoxHome.Size = New System.Drawing.Size(166, 100)
        Me.XpTaskBoxHome.TabIndex = 1
        Me.XpTaskBoxHome.Tag = "Home"
        Me.XpTaskBoxHome.ThemeFormat.BodyColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.XpTaskBoxHome.ThemeFormat.BodyFont = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XpTaskBoxHome.ThemeFormat.BodyTextColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.XpTaskBoxHome.ThemeFormat.BorderColor = System.Drawing.Color.White
        Me.XpTaskBoxHome.ThemeFormat.ChevronDown = CType(resources.GetObject("resource.ChevronDown7"), System.Drawing.Bitmap)
        Me.XpTaskBoxHome.ThemeFormat.ChevronDownHighlight = CType(resources.GetObject("resource.ChevronDownHighlight7"), System.Drawing.Bitmap)
        Me.XpTaskBoxHome.ThemeFormat.ChevronUp = CType(resources.GetObject("resource.ChevronUp7"), System.Drawing.Bitmap)
        Me.XpTaskBoxHome.ThemeFormat.ChevronUpHighlight = CType(resources.GetObject("resource.ChevronUpHighlight7"), System.Drawing.Bitmap)
        Me.XpTaskBoxHome.ThemeFormat.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XpTaskBoxHome.ThemeFormat.HeaderTextColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.XpTaskBoxHome.ThemeFormat.HeaderTextHighlightColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XpTaskBoxHome.ThemeFormat.LeftHeaderColor = System.Drawing.Color.White
        Me.XpTaskBoxHome.ThemeFormat.RightHeaderColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer))
        '
        'lnkHomeImage
        '
        Me.lnkHomeImage.BackColor = System.Drawing.Color.Transparent
        Me.lnkHomeImage.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(135, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.lnkHomeImage.Icon = CType(resources.GetObject("lnkHomeImage.Icon"), System.Drawing.Icon)
        Me.lnkHomeImage.LinkArea = New System.Windows.Forms.LinkArea(0, 15)
        Me.lnkHomeImage.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lnkHomeImage.Location = New System.Drawing.Point(9, 81)
        Me.lnkHomeImage.Name = "lnkHomeImage"
        Me.lnkHomeImage.Size = New System.Drawing.Size(83, 17)
        Me.lnkHomeImage.TabIndex = 4
        Me.lnkHomeImage.Text = "LinkLabel1"
        Me.lnkHomeImage.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'lnkHomeContents
        '
        Me.lnkHomeContents.BackColor = System.Drawing.Color.Transparent
        Me.lnkHomeContents.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(135, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.lnkHomeContents.Icon = CType(resources.GetObject("lnkHomeContents.Icon"), System.Drawing.Icon)
        Me.lnkHomeContents.LinkArea = New System.Windows.Forms.LinkArea(0, 15)
        Me.lnkHomeContents.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lnkHomeContents.Location = New System.Drawing.Point(9, 62)
        Me.lnkHomeContents.Name = "lnkHomeContents"
        Me.lnkHomeContents.Size = New System.Drawing.Size(83, 17)
        Me.lnkHomeContents.TabIndex = 3
        Me.lnkHomeContents.Text = "LinkLabel1"
        Me.lnkHomeContents.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'lnkHomeView
        '
        Me.lnkHomeView.BackColor = System.Drawing.Color.Transparent
        Me.lnkHomeView.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(135, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.lnkHomeView.Icon = CType(resources.GetObject("lnkHomeView.Icon"), System.Drawing.Icon)
        Me.lnkHomeView.LinkArea = New System.Windows.Forms.LinkArea(0, 15)
        Me.lnkHomeView.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lnkHomeView.Location = New System.Drawing.Point(8, 44)
        Me.lnkHomeView.Name = "lnkHomeView"
        Me.lnkHomeView.Size = New System.Drawing.Size(83, 17)
        Me.lnkHomeView.TabIndex = 2
        Me.lnkHomeView.Text = "LinkLabel1"
        Me.lnkHomeView.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(184, 42)
        Me.Splitter1.MinExtra = 5
        Me.Splitter1.MinSize = 5
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(2, 622)
        Me.Splitter1.TabIndex = 18
        Me.Splitter1.TabStop = False
        '
        'XpOutlookPane2
        '
        Me.XpOutlookPane2.AutoScroll = True
        Me.XpOutlookPane2.BackColor = System.Drawing.SystemColors.Window
        Me.XpOutlookPane2.CaptionControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.XpOutlookPane2.CaptionControl.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XpOutlookPane2.CaptionControl.Location = New System.Drawing.Point(1, 1)
        Me.XpOutlookPane2.CaptionControl.Name = "caption"
        Me.XpOutlookPane2.CaptionControl.Size = New System.Drawing.Size(620, 24)
        Me.XpOutlookPane2.CaptionControl.TabIndex = 0
        Me.XpOutlookPane2.CaptionControl.Text = "Home"
        Me.XpOutlookPane2.CaptionControl.Visible = False
        Me.XpOutlookPane2.CaptionText = "Home"
        Me.XpOutlookPane2.Controls.Add(Me.XpOutlookPane2.CaptionControl)
        Me.XpOutlookPane2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XpOutlookPane2.DockPadding.All = 1
        Me.XpOutlookPane2.Location = New System.Drawing.Point(186, 42)
        Me.XpOutlookPane2.Name = "XpOutlookPane2"
        Me.XpOutlookPane2.Size = New System.Drawing.Size(620, 622)
        Me.XpOutlookPane2.TabIndex = 19
        '
        'UnthemedImageList
        '
        Me.UnthemedImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.UnthemedImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.UnthemedImageList.ImageStream = CType(resources.GetObject("UnthemedImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.UnthemedImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'MetallicImageList
        '
        Me.MetallicImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.MetallicImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.MetallicImageList.ImageStream = CType(resources.GetObject("MetallicImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.MetallicImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'HomeSteadImageList
        '
        Me.HomeSteadImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.HomeSteadImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.HomeSteadImageList.ImageStream = CType(resources.GetObject("HomeSteadImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.HomeSteadImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'MainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(806, 664)
        Me.Controls.Add(Me.XpOutlookPane2)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.XpOutlookPane1)
        Me.Controls.Add(Me.ToolBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.XpOutlookPane1.ResumeLayout(False)
        Me.XpTaskPanel1.ResumeLayout(False)
        Me.XpTaskBoxGuestBook.ResumeLayout(False)
        Me.XpTaskBoxContactUS.ResumeLayout(False)
        Me.XpTaskBoxAboutUs.ResumeLayout(False)
        Me.XpTaskBoxServices.ResumeLayout(False)
        Me.XpTaskBoxHome.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
