''' <summary>
''' The contents editor of the Home page.
''' </summary>
Public Class HomeContents
    Inherits PageContents

    Private Shared instance As HomeContents

    Public Sub New()
        MyBase.New("Home", "Title", "Text")
    End Sub

    Public Shared Function CreateInstance() As HomeContents
        If instance Is Nothing OrElse instance.IsDisposed Then
            instance = New HomeContents()
        End If
        Return instance
    End Function
End Class
