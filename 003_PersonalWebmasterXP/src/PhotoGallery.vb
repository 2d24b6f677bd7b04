''' <summary>
''' The photo gallery page (its albums and pictures come with the gallery).
''' </summary>
Public Class PhotoGallery
    Inherits UserControl

    Private Shared instance As PhotoGallery

    Public Shared Function CreateInstance() As PhotoGallery
        If instance Is Nothing OrElse instance.IsDisposed Then
            instance = New PhotoGallery()
        End If
        Return instance
    End Function
End Class
