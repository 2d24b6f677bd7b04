Partial Public Class RegistrationForm

    Public Sub New()
        ' Field initializers below run here, after MyBase.New and before InitializeComponent.
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Public field that starts as failed, so readers see failure until other code assigns it.
    ''' </summary>
    Public iLoginStatus As Integer = ClientConnection.vbLoginFailed
    Dim clientController As New ClientMessageController

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub RegistrationForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub

End Class
