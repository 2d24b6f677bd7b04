''' <summary>
''' The page's contents editor (its fields come with the page editors).
''' </summary>
Public Class ServiceContents
    Inherits UserControl

    Private Shared instance As ServiceContents

    Public Shared Function CreateInstance() As ServiceContents
        If instance Is Nothing OrElse instance.IsDisposed Then
            instance = New ServiceContents()
        End If
        Return instance
    End Function
End Class
