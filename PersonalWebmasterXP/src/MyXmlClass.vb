' Keeps one shared in-memory typed dataset, filled from and written back to file.xml under the
' application folder, and offers lookups and edits on its Pages, Album, Pictures and
' ApplicationParameters tables. Callers get the object through CreateInstance, call LoadXml before
' adding albums or pictures so that new IDs start above the stored ones, and call SaveXml to
' persist. Albums are found by their Description text, and pictures belong to an album through
' AlbumFK holding that album's AlbumID. The album and picture edits call AcceptChanges at once,
' while page and theme edits stay pending until SaveXml.
Imports System.Data

Public Class MyXmlClass
    Public Shared MyXmlObject As MyXmlClass
    Public DB As PersonalWebMasterDS
    ''' <summary>
    ''' Private so the only way to get the object is CreateInstance, which keeps every caller on the
    ''' same dataset.
    ''' </summary>
    Private Sub New()
        DB = New PersonalWebMasterDS()
    End Sub

    ''' <summary>
    ''' Creates the object on first use and afterwards always hands back the same one held in the
    ''' shared field.
    ''' </summary>
    Public Shared Function CreateInstance() As MyXmlClass

        If MyXmlObject Is Nothing Then
            MyXmlObject = New MyXmlClass()
            Return MyXmlObject
        Else
            Return MyXmlObject
        End If
    End Function

    ''' <summary>
    ''' The ID columns are seeded after reading so the seed reflects the IDs just loaded.
    ''' </summary>
    Public Function LoadXml()
        ' The same file.xml that TblPages opens. When the file is missing the dataset stays empty.
        If (System.IO.File.Exists(Application.StartupPath & "\Data\XML\file.xml")) Then
            DB.ReadXml(Application.StartupPath & "\Data\XML\file.xml")
        End If
        AutoIncrementAlbum()
        AutoIncrementPicture()
    End Function

    ''' <summary>
    ''' Accepting first means the file holds every row as unchanged; WriteXml replaces the whole
    ''' file with the dataset's current contents.
    ''' </summary>
    Public Function SaveXml()

        DB.AcceptChanges()
        DB.WriteXml(Application.StartupPath & "\Data\XML\file.xml")
    End Function
    ''' <summary>
    ''' Every row whose Name equals name gets the tag, not just the first. The "pages" spelling
    ''' still finds the Pages table because DataSet table lookup ignores case when only one such
    ''' table exists.
    ''' </summary>
    Public Sub UpdatePageStatus(ByVal name As String, ByVal tag As String)
        Dim I As Integer

        Dim n As String
        For I = 0 To DB.Tables("Pages").Rows.Count - 1
            n = DB.Tables("Pages").Rows(I)("Name")
            If n = name Then
                DB.Tables("pages").Rows(I)("Status") = tag
            End If

        Next
    End Sub
    ''' <summary>
    ''' Sets Caption on every matching row, whereas GetPageName reads only the first match.
    ''' </summary>
    Public Sub UpdateSelectedPageName(ByVal name As String, ByVal tag As String)
        Dim I As Integer

        Dim n As String
        For I = 0 To DB.Tables("Pages").Rows.Count - 1
            n = DB.Tables("Pages").Rows(I)("Name")
            If n = name Then
                DB.Tables("pages").Rows(I)("Caption") = tag
            End If

        Next

    End Sub
    ''' <summary>
    ''' Seeds AlbumID one above the largest stored ID so added rows never reuse one; with IDs 1, 4
    ''' and 7 the next album gets 8, and an empty table starts at 1. Rows with IDs of zero or below
    ''' are ignored.
    ''' </summary>
    Private Sub AutoIncrementAlbum()

        Dim max As Integer = 0

        Dim rows As DataRow() = DB.Album.Select("AlbumID > 0")
        Dim myRow As DataRow
        For Each myRow In rows
            If myRow.Item("AlbumID") > max Then max = myRow.Item("AlbumID")
        Next
        DB.Album.AlbumIDColumn.AutoIncrementSeed = max + 1
        DB.Album.AlbumIDColumn.AutoIncrementStep = 1
        DB.Album.AlbumIDColumn.AutoIncrement = True


    End Sub

    Private Sub AutoIncrementPicture()

        Dim max As Integer = 0

        Dim rows As DataRow() = DB.Pictures.Select("PicID > 0")
        Dim myRow As DataRow
        For Each myRow In rows
            If myRow.Item("PicID") > max Then max = myRow.Item("PicID")
        Next
        DB.Pictures.PicIDColumn.AutoIncrementSeed = max + 1
        DB.Pictures.PicIDColumn.AutoIncrementStep = 1
        DB.Pictures.PicIDColumn.AutoIncrement = True


    End Sub

    ''' <summary>
    ''' AlbumID is left to the auto-increment set up in LoadXml. Duplicate descriptions are not
    ''' rejected, and lookups by description then act on every copy or keep the last one.
    ''' </summary>
    Public Sub AddAlbum(ByVal Description As String, ByVal Status As String)
        Dim NewRow As DataRow = DB.Album.NewAlbumRow
        NewRow.Item("Description") = Description
        NewRow.Item("Status") = Status
        DB.Album.AddAlbumRow(CType(NewRow, PersonalWebMasterDS.AlbumRow))

    End Sub
    ''' <summary>
    ''' Returns the ID of the last album with this description, or Nothing when none matches; the
    ''' untyped parameter is compared late-bound.
    ''' </summary>
    Public Function GetAlbumID(ByVal Description) As String
        Dim rows As DataRow() = DB.Album.Select("AlbumID > 0")
        Dim myRow As DataRow
        For Each myRow In rows
            If myRow.Item("Description") = Description Then
                GetAlbumID = CType(myRow.Item("AlbumID"), String)
            End If
        Next
    End Function
    ''' <summary>
    ''' Select returns a separate array, so deleting rows inside the loop does not disturb the
    ''' iteration. Pictures are removed first, using the ID before the album row is deleted, and
    ''' AcceptChanges then drops the deleted rows from the table for good.
    ''' </summary>
    Public Sub DeleteAlbum(ByVal Description)
        Dim rows As DataRow() = DB.Album.Select("AlbumID > 0")
        Dim myRow As DataRow
        For Each myRow In rows
            If myRow.Item("Description") = Description Then
                DeleteAlbumPics(myRow.Item("AlbumID"))
                myRow.Delete()
            End If
        Next myRow
        DB.Album.AcceptChanges()
    End Sub
    ''' <summary>
    ''' Renames every album with the old description; pictures keep pointing at the album because
    ''' they link by ID, not by name.
    ''' </summary>
    Public Sub UpdateAlbum(ByVal OldDescription, ByVal NewDescription)
        Dim rows As DataRow() = DB.Album.Select("AlbumID > 0")
        Dim myRow As DataRow
        For Each myRow In rows
            If myRow.Item("Description") = OldDescription Then
                myRow.Item("Description") = NewDescription
            End If
        Next myRow
        DB.Album.AcceptChanges()
    End Sub

    Public Sub UpdateAlbumStatus(ByVal Desc, ByVal St)
        Dim rows As DataRow() = DB.Album.Select("AlbumID > 0")
        Dim myRow As DataRow
        For Each myRow In rows
            If myRow.Item("Description") = Desc Then
                myRow.Item("Status") = St
            End If
        Next myRow
        DB.Album.AcceptChanges()
    End Sub

    ''' <summary>
    ''' The title is the text before the first dot, so "beach.day.jpg" gets the title "beach". If
    ''' any step throws, no row is added and the exception is swallowed.
    ''' </summary>
    Public Sub AddPicture(ByVal AlbumName, ByVal Picname)
        Try
            Dim arr As String() = CType(Picname, String).Split(".")
            Dim fname As String = arr(0)
            Dim NewRow As DataRow = DB.Pictures.NewPicturesRow
            NewRow.Item("AlbumFK") = GetAlbumID(AlbumName)
            NewRow.Item("PicName") = Picname
            NewRow.Item("PicTitle") = fname
            NewRow.Item("PicComments") = " --- "
            NewRow.Item("Status") = True
            DB.Pictures.AddPicturesRow(CType(NewRow, PersonalWebMasterDS.PicturesRow))
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Removes only pictures with this file name in the named album; the album ID is looked up
    ''' again for every candidate row.
    ''' </summary>
    Public Sub DeletePicture(ByVal albumName, ByVal Picname)
        Dim rows As DataRow() = DB.Pictures.Select("AlbumFK > 0")

        Dim myRow As DataRow
        For Each myRow In rows
            If myRow.Item("AlbumFK") = GetAlbumID(albumName) And myRow.Item("PicName") = Picname Then
                myRow.Delete()
            End If
        Next myRow
        DB.Pictures.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Returns the status of the last matching album, or an empty string when none matches; an
    ''' error is shown in a message box and the result is then Nothing.
    ''' </summary>
    Public Function GetAlbumStatus(ByVal albumName) As String
        Try
            Dim rows As DataRow() = DB.Album.Select("AlbumID>0")
            Dim Name As String = ""
            Dim myRow As DataRow
            For Each myRow In rows
                If myRow.Item("Description") = albumName Then
                    Name = myRow.Item("Status")
                End If
            Next
            Return Name
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Changes only the displayed title; PicName, the file name, is kept.
    ''' </summary>
    Public Sub RenamePicture(ByVal albumName, ByVal Picname, ByVal newTitle)


        Dim rows As DataRow() = DB.Pictures.Select("AlbumFK > 0")

        Dim myRow As DataRow
        For Each myRow In rows
            If myRow.Item("AlbumFK") = GetAlbumID(albumName) And myRow.Item("PicName") = Picname Then
                myRow.Item("PicTitle") = newTitle
            End If
        Next myRow
        DB.Pictures.AcceptChanges()

    End Sub
    ''' <summary>
    ''' Matches every picture whose AlbumFK equals the given ID, compared late-bound against the
    ''' string.
    ''' </summary>
    Public Sub DeleteAlbumPics(ByVal AlbumID As String)

        Dim rows As DataRow() = DB.Pictures.Select("AlbumFK > 0")

        Dim myRow As DataRow
        For Each myRow In rows
            If myRow.Item("AlbumFK") = AlbumID Then
                myRow.Delete()
            End If
        Next myRow
        DB.Pictures.AcceptChanges()

    End Sub

    ''' <summary>
    ''' The loop keeps overwriting str, so the value from the last row wins, and an empty table
    ''' gives an empty string; the next two getters work the same way.
    ''' </summary>
    Public Function GetUserTemplateName() As String
        Dim str As String = ""
        Dim i As Integer
        For i = 0 To DB.Tables("ApplicationParameters").Rows.Count - 1
            str = DB.Tables("ApplicationParameters").Rows(i).Item("Template")

        Next i
        Return str
    End Function
    Public Function GetUserTemplateCategory() As String
        Dim str As String = ""
        Dim i As Integer
        For i = 0 To DB.Tables("ApplicationParameters").Rows.Count - 1
            str = DB.Tables("ApplicationParameters").Rows(i).Item("TCategory")

        Next i
        Return str
    End Function
    ''' <summary>
    ''' Stops at the first matching page and returns its Caption, or an empty string when no page
    ''' has this name.
    ''' </summary>
    Public Function GetPageName(ByVal Name) As String
        Dim str As String = ""
        Dim i As Integer
        For i = 0 To DB.Tables("Pages").Rows.Count - 1
            If (DB.Tables("Pages").Rows(i).Item("Name") = Name) Then
                str = DB.Tables("Pages").Rows(i).Item("Caption")
                Exit For
            End If


        Next i
        Return str
    End Function
    Public Function GetUserTheme() As String
        Dim str As String = ""
        Dim i As Integer
        For i = 0 To DB.Tables("ApplicationParameters").Rows.Count - 1
            str = DB.Tables("ApplicationParameters").Rows(i).Item("SelectedTheme")

        Next i
        Return str
    End Function

    ''' <summary>
    ''' Writes the theme to every row; with no row in the table nothing is stored.
    ''' </summary>
    Public Sub UpdateUserTheme(ByVal name As String)
        Dim I As Integer
        For I = 0 To DB.Tables("ApplicationParameters").Rows.Count - 1
            DB.Tables("ApplicationParameters").Rows(I).Item("SelectedTheme") = name
        Next
    End Sub


End Class
