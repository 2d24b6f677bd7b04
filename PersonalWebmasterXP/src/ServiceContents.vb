''' <summary>
''' The contents editor of the Services page.
''' </summary>
Public Class ServiceContents
    Inherits PageContents

    Private Shared instance As ServiceContents

    Public Sub New()
        MyBase.New("Services", "Title", "Text")
    End Sub

    Public Shared Function CreateInstance() As ServiceContents
        If instance Is Nothing OrElse instance.IsDisposed Then
            instance = New ServiceContents()
        End If
        Return instance
    End Function
End Class
