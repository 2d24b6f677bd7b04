''' <summary>
''' The page's contents editor (its fields come with the page editors).
''' </summary>
Public Class AboutUsContents
    Inherits UserControl

    Private Shared instance As AboutUsContents

    Public Shared Function CreateInstance() As AboutUsContents
        If instance Is Nothing OrElse instance.IsDisposed Then
            instance = New AboutUsContents()
        End If
        Return instance
    End Function
End Class
