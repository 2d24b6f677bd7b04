Option Strict Off
Option Explicit On 

Imports WilsonXmlDbClient
Imports vbWindowsUI
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports System.Windows.Forms.Design
Imports System.Windows.Forms
Imports SmartLibrary
Imports SteepValley.Windows.Forms.ThemedControls
Imports SteepValley.Windows.Forms

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for components that are not controls; the tooltip built in the constructor is
    ''' added to it, so the two share one lifetime.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' A classic MainMenu of MenuItem objects; such items can be custom-drawn only through their
    ''' MeasureItem and DrawItem events, which the constructor wires for several of them.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents XpOutlookPane1 As SteepValley.Windows.Forms.XPOutlookPane
    ''' <summary>
    ''' A Splitter resizes the control docked just before it in the z-order, so the docking order
    ''' that InitializeComponent sets decides which pane it drags.
    ''' </summary>
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' CreateInstance returns the one shared MyXmlClass, so this form, PhotoGallery and the
        ' page editors all edit the same dataset. It only builds an empty dataset; file.xml is
        ' read only when LoadXml is called.
        myds = MyXmlClass.CreateInstance()
        ' Passing components adds the tooltip to that container instead of leaving it unowned.
        toolTipText = New ToolTip(components)
        ' These objects are created after InitializeComponent, so the designer's controls already
        ' exist before any of them is made.
        clientController = New ClientMessageController()
        imagePageCtl = New ctlPageImage()
        logoObj = New logo()
        uploadBar = New Upload()

        ' The language follows the user's UI culture unless it was chosen already.
        If CultureID Is Nothing Then
            ' Name is the full culture tag, so "de-DE", "de-AT" and "de-CH" all give "de", while
            ' "en-US", "fr-FR" or the invariant culture's empty name give "en".
            If System.Globalization.CultureInfo.CurrentUICulture.Name.StartsWith("de") Then
                CultureID = "de"
            Else
                CultureID = "en"
            End If
        End If

        ' Handlers that have no Handles clause.
        AddHandler Me.Load, AddressOf MainForm_Load
        ' Closing runs first and can still cancel the close through its CancelEventArgs; Closed
        ' follows only once the form is really closing, so anything that must veto the close
        ' belongs in the first handler.
        AddHandler Me.Closing, AddressOf MainForm_Closing
        AddHandler Me.Closed, AddressOf MainForm_Closed
        ' A single handler serves every button on ToolBar1.
        AddHandler ToolBar1.ButtonClick, AddressOf ToolBar1_ButtonClick
        ' Save Contents gets a Click handler and its own owner-draw pair; MeasureItem and DrawItem
        ' are raised only while the item's OwnerDraw is True.
        AddHandler mnuSaveContents.Click, AddressOf mnuSaveContents_Click
        AddHandler mnuSaveContents.MeasureItem, AddressOf mnuSaveContents_MeasureItem
        AddHandler mnuSaveContents.DrawItem, AddressOf mnuSaveContents_DrawItem
        ' The Appearance parent item is custom-drawn in the same way as Save Contents.
        AddHandler mnuAppearance.MeasureItem, AddressOf mnuAppearance_MeasureItem
        AddHandler mnuAppearance.DrawItem, AddressOf mnuAppearance_DrawItem
        ' The four appearance choices (normal, HomeStead, Metallic, unthemed) share
        ' mnuAppearance_Click, which receives the chosen item as sender; each still has its own
        ' measure and draw handlers.
        AddHandler mnuNormalAppearance.Click, AddressOf mnuAppearance_Click
        AddHandler mnuNormalAppearance.MeasureItem, AddressOf mnuNormalAppearance_MeasureItem
        AddHandler mnuNormalAppearance.DrawItem, AddressOf mnuNormalAppearance_DrawItem
        AddHandler mnuHomeStead.Click, AddressOf mnuAppearance_Click
        AddHandler mnuHomeStead.MeasureItem, AddressOf mnuHomeStead_MeasureItem
        AddHandler mnuHomeStead.DrawItem, AddressOf mnuHomeStead_DrawItem
        AddHandler mnuMetallic.Click, AddressOf mnuAppearance_Click
        AddHandler mnuMetallic.MeasureItem, AddressOf mnuMetallic_MeasureItem
        AddHandler mnuMetallic.DrawItem, AddressOf mnuMetallic_DrawItem
        AddHandler mnuUnthemed.Click, AddressOf mnuAppearance_Click
        AddHandler mnuUnthemed.MeasureItem, AddressOf mnuUnthemed_MeasureItem
        AddHandler mnuUnthemed.DrawItem, AddressOf mnuUnthemed_DrawItem
        ' The gallery task box reacts when it is expanded rather than on a click.
        AddHandler XpTaskBoxGallery.Expanded, AddressOf xpTaskBoxGallery_Expanded
        AddHandler lnkHomeView.Click, AddressOf lnkHomeView_Click
        AddHandler lnkHomeView.LinkClicked, AddressOf lnkHomeView_Click
        AddHandler lnkHomeImage.Click, AddressOf lnkHomeImage_Click
        AddHandler lnkHomeImage.LinkClicked, AddressOf lnkHomeImage_Click
    End Sub
    ''' <summary>
    ''' WithEvents binds these links to any method whose Handles clause names them. Assigning
    ''' another control to one of these fields moves those handlers to the new instance and detaches
    ''' them from the old one.
    ''' </summary>
    Friend WithEvents lnkHomeContents As SteepValley.Windows.Forms.XPLinkedLabelIcon
    Friend WithEvents lnkServiceContents As SteepValley.Windows.Forms.XPLinkedLabelIcon
    Friend WithEvents lnkServiceView As SteepValley.Windows.Forms.XPLinkedLabelIcon
    Friend WithEvents lnkContactView As SteepValley.Windows.Forms.XPLinkedLabelIcon
    Friend WithEvents lnkAboutImage As SteepValley.Windows.Forms.XPLinkedLabelIcon
    Friend WithEvents lnkAboutContents As SteepValley.Windows.Forms.XPLinkedLabelIcon
    Friend WithEvents lnkAboutView As SteepValley.Windows.Forms.XPLinkedLabelIcon
    Friend WithEvents lnkServiceImage As SteepValley.Windows.Forms.XPLinkedLabelIcon
    Friend WithEvents lnkGuestBookContents As SteepValley.Windows.Forms.XPLinkedLabelIcon
    Friend WithEvents lnkGuestBookView As SteepValley.Windows.Forms.XPLinkedLabelIcon
    Friend WithEvents lnkContactContents As SteepValley.Windows.Forms.XPLinkedLabelIcon
    Friend WithEvents XpTaskBoxAboutUs As SteepValley.Windows.Forms.ThemedControls.XPTaskBox
    Friend WithEvents xpTaskBoxAppParameters As SteepValley.Windows.Forms.ThemedControls.XPTaskBoxSpecial
    ''' <summary>
    ''' Friend exposes these menu items to all code in this assembly, so renaming one also means
    ''' updating any uses outside this form.
    ''' </summary>
    Friend WithEvents mnuTemplate As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' ToolBarButton raises no Click event of its own. The owning ToolBar's ButtonClick event
    ''' reports the pressed button, so handlers identify it by comparing e.Button with these fields.
    ''' </summary>
    Friend WithEvents tlbNext As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tlbPrevious As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuWizard As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContents As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' CultureID, which the constructor fills with "de" or "en" when it is empty, holds this form's
    ''' language value.
    ''' </summary>
    Friend WithEvents mnuSelectLang As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGerman As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEnglish As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents XpTaskBoxUpload As SteepValley.Windows.Forms.ThemedControls.XPTaskBoxSpecial
    Friend WithEvents mnuPageSelection As System.Windows.Forms.MenuItem
    Friend WithEvents tlbSaveContents As System.Windows.Forms.ToolBarButton
    Friend WithEvents tlbMyPages As System.Windows.Forms.ToolBarButton
    Friend WithEvents tlbTemplateSelection As System.Windows.Forms.ToolBarButton
    Friend WithEvents tlbDownloadMore As System.Windows.Forms.ToolBarButton
    Friend WithEvents tlbHelp As System.Windows.Forms.ToolBarButton
    Friend WithEvents tlbAboutMelreTra As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSubHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAboutMelreTra As System.Windows.Forms.MenuItem

End Class
