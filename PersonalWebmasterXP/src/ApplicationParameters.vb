''' <summary>
''' Holds nine named text settings, covering template and category names and a status string for the
''' selected template and for each site page, in a plain object with no behaviour of its own. Each
''' property stores whatever string it is given, unchanged, in its backing field and returns that
''' same string, with no validation, trimming, conversion or change notification. A property that
''' was never set returns Nothing rather than an empty string. No relation between the values is
''' enforced: TemplateName and CategoryName, for instance, can be set independently and can
''' disagree.
''' </summary>
Public Class ApplicationParameters
    Private attSelectedTemplateStatus As String
    Public Property SelectedTemplateStatus() As String
        Get
            Return attSelectedTemplateStatus
        End Get
        Set(ByVal Value As String)
            attSelectedTemplateStatus = Value
        End Set
    End Property
    Private attHomePageStatus As String
    Public Property HomePageStatus() As String
        Get
            Return attHomePageStatus
        End Get
        Set(ByVal Value As String)
            attHomePageStatus = Value
        End Set
    End Property
    Private attServicePageStatus As String
    Public Property ServicePageStatus() As String
        Get
            Return attServicePageStatus
        End Get
        Set(ByVal Value As String)
            attServicePageStatus = Value
        End Set
    End Property

    Private attPhotoAlbumStatus As String
    Public Property PhotoAlbumStatus() As String
        Get
            Return attPhotoAlbumStatus
        End Get
        Set(ByVal Value As String)
            attPhotoAlbumStatus = Value
        End Set
    End Property

    Private attGuestBookStatus As String
    Public Property GuestBookStatus() As String
        Get
            Return attGuestBookStatus
        End Get
        Set(ByVal Value As String)
            attGuestBookStatus = Value
        End Set
    End Property

    Private attContactStatus As String
    Public Property ContactStatus() As String
        Get
            Return attContactStatus
        End Get
        Set(ByVal Value As String)
            attContactStatus = Value
        End Set
    End Property

    Private attAboutStatus As String
    Public Property AboutStatus() As String
        Get
            Return attAboutStatus
        End Get
        Set(ByVal Value As String)
            attAboutStatus = Value
        End Set
    End Property

    Private attTemplateName As String
    Public Property TemplateName() As String
        Get
            Return attTemplateName
        End Get
        Set(ByVal Value As String)
            attTemplateName = Value
        End Set
    End Property

    Private attCategoryName As String
    Public Property CategoryName() As String
        Get
            Return attCategoryName
        End Get
        Set(ByVal Value As String)
            attCategoryName = Value
        End Set
    End Property

End Class
