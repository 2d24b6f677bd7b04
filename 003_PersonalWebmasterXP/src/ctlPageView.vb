''' <summary>
''' A read-only view of one page (its contents come with the page editors).
''' </summary>
Public Class ctlPageView
    Inherits UserControl

    Private Shared instance As ctlPageView
    Public ViewPage As String

    Public Shared Function CreateInstance() As ctlPageView
        If instance Is Nothing OrElse instance.IsDisposed Then
            instance = New ctlPageView()
        End If
        Return instance
    End Function
End Class
