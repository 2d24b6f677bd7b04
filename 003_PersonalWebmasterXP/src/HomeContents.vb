''' <summary>
''' The page's contents editor (its fields come with the page editors).
''' </summary>
Public Class HomeContents
    Inherits UserControl

    Private Shared instance As HomeContents

    Public Shared Function CreateInstance() As HomeContents
        If instance Is Nothing OrElse instance.IsDisposed Then
            instance = New HomeContents()
        End If
        Return instance
    End Function
End Class
