Imports ZENRIVAN.OnlineImageOptimizer

''' <summary>
''' Thumbnails of images on disk.
''' </summary>
Public Class PhotoHelper
    ''' <summary>
    ''' The image fitted within size x size. The file is read into memory, so it stays unlocked.
    ''' </summary>
    Public Shared Function Resize(ByVal path As String, ByVal size As Integer) As Image
        Using original As Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(path)))
            Return New ImageOptimizer(size, size, 100).Optimize(original)
        End Using
    End Function
End Class
