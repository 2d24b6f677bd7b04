''' <summary>
''' The contents editor of the About page.
''' </summary>
Public Class AboutUsContents
    Inherits PageContents

    Private Shared instance As AboutUsContents

    Public Sub New()
        MyBase.New("About", "Title", "Text")
    End Sub

    Public Shared Function CreateInstance() As AboutUsContents
        If instance Is Nothing OrElse instance.IsDisposed Then
            instance = New AboutUsContents()
        End If
        Return instance
    End Function
End Class
