''' <summary>
''' The page's contents editor (its fields come with the page editors).
''' </summary>
Public Class GuestBookContents
    Inherits UserControl

    Private Shared instance As GuestBookContents

    Public Shared Function CreateInstance() As GuestBookContents
        If instance Is Nothing OrElse instance.IsDisposed Then
            instance = New GuestBookContents()
        End If
        Return instance
    End Function
End Class
