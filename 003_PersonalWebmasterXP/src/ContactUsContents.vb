''' <summary>
''' The page's contents editor (its fields come with the page editors).
''' </summary>
Public Class ContactUsContents
    Inherits UserControl

    Private Shared instance As ContactUsContents

    Public Shared Function CreateInstance() As ContactUsContents
        If instance Is Nothing OrElse instance.IsDisposed Then
            instance = New ContactUsContents()
        End If
        Return instance
    End Function
End Class
