''' <summary>
''' The contents editor of the GuestBook page.
''' </summary>
Public Class GuestBookContents
    Inherits PageContents

    Private Shared instance As GuestBookContents

    Public Sub New()
        MyBase.New("GuestBook", "Title", "Text")
    End Sub

    Public Shared Function CreateInstance() As GuestBookContents
        ' A disposed editor is replaced, so callers share one open GuestBook editor at a time.
        If instance Is Nothing OrElse instance.IsDisposed Then
            instance = New GuestBookContents()
        End If
        Return instance
    End Function
End Class
