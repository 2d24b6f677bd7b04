''' <summary>
''' The contents editor of the ContactUS page.
''' </summary>
Public Class ContactUsContents
    Inherits PageContents

    Private Shared instance As ContactUsContents

    Public Sub New()
        ' The page name comes first, then the fields the editor shows.
        MyBase.New("ContactUS", "Title", "Text", "Email", "Phone", "Address")
    End Sub

    Public Shared Function CreateInstance() As ContactUsContents
        ' A closed, disposed editor is replaced, so each call returns the one live ContactUS
        ' editor.
        If instance Is Nothing OrElse instance.IsDisposed Then
            instance = New ContactUsContents()
        End If
        Return instance
    End Function
End Class
