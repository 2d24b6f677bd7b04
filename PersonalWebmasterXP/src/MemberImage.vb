Imports ZENRIVAN.OnlineImageOptimizer

''' <summary>
''' The member images of the chosen template in Data\MemberImages (home.jpg, services.jpg, about.jpg,
''' logo.jpg), at the sizes Data\XML\MemberImages.xml gives for each.
''' </summary>
Public Class MemberImage
    Public Shared Function FileOf(ByVal imageFor As String) As String
        Return IO.Path.Combine(Application.StartupPath, "Data", "MemberImages", imageFor.ToLower() & ".jpg")
    End Function

    ''' <summary>The image, read into memory so the file stays free; Nothing when there is none.</summary>
    Public Shared Function Load(ByVal imageFor As String) As Image
        If Not IO.File.Exists(FileOf(imageFor)) Then Return Nothing
        Return Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(FileOf(imageFor))))
    End Function

    ''' <summary>
    ''' Replaces the member image with the picked file, fitted within the Width and Height that
    ''' MemberImages.xml gives for it.
    ''' </summary>
    Public Shared Sub Replace(ByVal imageFor As String, ByVal picked As String)
        Dim size As Array = New TblPages().GetMemImagesWidthHeight(imageFor)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(FileOf(imageFor)))
        Dim optimizer As New ImageOptimizer(CInt(size(0, 0)), CInt(size(0, 1)), 90)
        optimizer.Optimize(picked, FileOf(imageFor))
    End Sub
End Class
