''' <summary>
''' A scrolling-free grid of thumbnails built from the .jpg files of a folder. Setting Directory
''' reloads the images and lays them out again, while Dimension, Spacing and a size change only redo
''' the layout. Each thumbnail keeps its file name in its Tag. Clicking one marks it with a raised
''' border, restores the previous one and raises TemplateSelected with that file name and image.
''' </summary>
Public Class TemplateViewer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "Members"
    Private _Directory As String
    Private _Dimension As Integer
    ''' <summary>
    ''' Margin in pixels kept to the left and top of the grid and also counted when deciding whether
    ''' another thumbnail fits on a row.
    ''' </summary>
    Private Border As Integer = 30
    Private _Space As Integer
    Private Images As New ArrayList
#End Region

#Region "Properties"
    Public Property Directory() As String
        Get
            Return _Directory
        End Get
        Set(ByVal Value As String)
            _Directory = Value
            GetImages()
            UpdateDisplay()
        End Set
    End Property
    Public Property Dimension() As Integer
        Get
            Return _Dimension
        End Get
        Set(ByVal Value As Integer)
            _Dimension = Value
            UpdateDisplay()
        End Set
    End Property
    Public Property Spacing() As Integer
        Get
            Return _Space
        End Get
        Set(ByVal Value As Integer)
            _Space = Value
            UpdateDisplay()
        End Set
    End Property
#End Region

#Region "Helper Methods"
    Private Sub GetImages()
        Dim fil As IO.FileInfo
        Images.Clear()
        ' With no folder set the list stays empty, so the display is cleared.
        If (Not Directory Is Nothing) And (Directory <> "") Then
            Dim inf As New IO.DirectoryInfo(Directory)
            For Each fil In inf.GetFiles("*.jpg")
                ' Stores the resized image together with the bare file name, not its full path.
                Images.Add(New NamedIMage(PhotoHelper.Resize(fil.FullName, 120), fil.Name))
            Next
        End If
    End Sub
    Private Sub UpdateDisplay()
        Dim pic As PictureBox
        ' The old boxes are kept aside before the panel is cleared, to be disposed below.
        Dim oldPictures(pnlPictures.Controls.Count - 1) As Control
        pnlPictures.Controls.CopyTo(oldPictures, 0)
        pnlPictures.Controls.Clear()
        Dim im As NamedIMage
        Dim x, y
        y = Border
        x = Border
        For Each cntl As Control In oldPictures
            cntl.Dispose()
        Next
        For Each im In Images
            pic = New PictureBox
            pic.Image = im.Img
            pic.Tag = im.File
            pic.Size = New Size(Dimension, Dimension)
            pic.Location = New Point(x, y)
            pic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            pic.SizeMode = PictureBoxSizeMode.StretchImage
            AddHandler pic.Click, AddressOf Pic_Click
            pnlPictures.Controls.Add(pic)
            x = x + Dimension + Spacing
            ' Wraps when the next box would overrun the width; for example with Width 400,
            ' Dimension 100, Spacing 10 the boxes go at x 30, 140 and 250, then 360 + 140 = 500
            ' exceeds 400, so the next row starts at x 30, y 140.
            If x + Dimension + Border + Spacing > Me.Width Then
                x = Border
                y = y + Dimension + Spacing
            End If
        Next
    End Sub
#End Region

#Region "Exposed Methods"
    Public Sub RefreshImages()
        GetImages()
        UpdateDisplay()
    End Sub
#End Region

#Region "Overrides"
    ''' <summary>
    ''' Re-lays the thumbnails so the number per row follows the new width.
    ''' </summary>
    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        UpdateDisplay()
        MyBase.OnSizeChanged(e)
    End Sub
#End Region

#Region "Custom Class"
    Private Class NamedIMage
        Sub New(ByVal imgname, ByVal imgfile)
            Img = imgname
            File = imgfile
        End Sub
        Public Img As Image
        Public File As String
    End Class
#End Region

#Region "Event"
    Public Delegate Sub TemplateSelectedDelegate(ByVal sender As Object, ByVal e As TemplateSelectedEventArgs)
    Public Event TemplateSelected As TemplateSelectedDelegate

    Private picSelected As PictureBox
    ''' <summary>
    ''' Only one thumbnail is highlighted at a time: the previous one is reset to the flat border
    ''' before the clicked one is raised.
    ''' </summary>
    Private Sub Pic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not picSelected Is Nothing Then
            picSelected.BorderStyle = BorderStyle.FixedSingle
        End If
        picSelected = CType(sender, PictureBox)
        picSelected.BorderStyle = BorderStyle.Fixed3D

        ' The Tag holds the file name set in UpdateDisplay, and the image is the resized
        ' thumbnail, not the original file.
        Dim nr As New TemplateSelectedEventArgs(picSelected.Tag, picSelected.Image)
        RaiseEvent TemplateSelected(Me, nr)
    End Sub

#End Region

End Class

#Region "TemplateSelectedEventArgs Object"
Public Class TemplateSelectedEventArgs
    Inherits System.EventArgs
    Sub New(ByVal vfile, ByVal vimg)
        Filename = vfile
        Img = vimg
    End Sub
    Public Filename As String
    Public Img As Image
End Class
#End Region
