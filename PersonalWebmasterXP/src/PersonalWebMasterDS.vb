''' <summary>
''' The program's data (Data\XML\file.xml): the photo albums and their pictures, the pages with their
''' names and status, the application parameters and the contents of each page.
''' </summary>
<Serializable()> Public Class PersonalWebMasterDS
    Inherits DataSet

    ''' <summary>
    ''' These are created with the dataset, before the constructor body runs, so Album and Pictures
    ''' always return these same instances and Tables("Album") reaches the same table.
    ''' </summary>
    Private ReadOnly tableAlbum As New AlbumDataTable()
    Private ReadOnly tablePictures As New PicturesDataTable()

    Public Sub New()
        MyBase.New()
        DataSetName = "PersonalWebMasterDS"
        ' Album and Pictures come first with typed columns; the other tables are plain string
        ' tables.
        Tables.Add(tableAlbum)
        Tables.Add(tablePictures)
        ' Every column that AddTable creates holds strings, so Pages.Status and the parameter
        ' values are text; ContactUS gets three columns beyond Title and Text.
        AddTable("Pages", "Name", "Caption", "Status")
        AddTable("ApplicationParameters", "Template", "TCategory", "SelectedTheme")
        AddTable("Home", "Title", "Text")
        AddTable("Services", "Title", "Text")
        AddTable("About", "Title", "Text")
        AddTable("GuestBook", "Title", "Text")
        AddTable("ContactUS", "Title", "Text", "Email", "Phone", "Address")
    End Sub

    Private Sub AddTable(ByVal name As String, ByVal ParamArray columns() As String)
        ' Tables.Add(name) creates and registers the table in one step; adding the same name twice
        ' throws.
        Dim table As DataTable = Tables.Add(name)
        For Each column As String In columns
            table.Columns.Add(column, GetType(String))
        Next
    End Sub

    Public ReadOnly Property Album() As AlbumDataTable
        Get
            Return tableAlbum
        End Get
    End Property

    Public ReadOnly Property Pictures() As PicturesDataTable
        Get
            Return tablePictures
        End Get
    End Property

    Public Class AlbumDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("Album")
            ' AutoIncrement is not set here; MyXmlClass.LoadXml seeds it and switches it on after
            ' reading file.xml.
            Columns.Add("AlbumID", GetType(Integer))
            Columns.Add("Description", GetType(String))
            Columns.Add("Status", GetType(String))
        End Sub

        Public ReadOnly Property AlbumIDColumn() As DataColumn
            Get
                Return Columns("AlbumID")
            End Get
        End Property

        ''' <summary>
        ''' The row stays detached and belongs to no collection until AddAlbumRow adds it.
        ''' </summary>
        Public Function NewAlbumRow() As AlbumRow
            Return CType(NewRow(), AlbumRow)
        End Function

        Public Sub AddAlbumRow(ByVal row As AlbumRow)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Makes NewRow build an AlbumRow, which is why the CType in NewAlbumRow succeeds.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New AlbumRow(builder)
        End Function

        ''' <summary>
        ''' Reports the row class the table uses when it creates arrays of its rows.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(AlbumRow)
        End Function
    End Class

    Public Class AlbumRow
        Inherits DataRow

        ''' <summary>
        ''' Friend, so outside this assembly rows are made only through the table, for example with
        ''' NewAlbumRow.
        ''' </summary>
        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    Public Class PicturesDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("Pictures")
            Columns.Add("PicID", GetType(Integer))
            ' Integer, so the string ID that MyXmlClass.GetAlbumID returns is converted when
            ' AddPicture assigns it; "3" becomes 3.
            Columns.Add("AlbumFK", GetType(Integer))
            Columns.Add("PicName", GetType(String))
            Columns.Add("PicTitle", GetType(String))
            Columns.Add("PicComments", GetType(String))
            ' Boolean, unlike the text Status of Album, which holds PhotoGallery's "VISIBLE" or
            ' "HIDDEN".
            Columns.Add("Status", GetType(Boolean))
        End Sub

        Public ReadOnly Property PicIDColumn() As DataColumn
            Get
                Return Columns("PicID")
            End Get
        End Property

        Public Function NewPicturesRow() As PicturesRow
            Return CType(NewRow(), PicturesRow)
        End Function

        Public Sub AddPicturesRow(ByVal row As PicturesRow)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The same builder hook as the album table, here returning PicturesRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PicturesRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PicturesRow)
        End Function
    End Class

    Public Class PicturesRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
