''' <summary>
''' Wraps a list view, passing its selection change on as ListViewSelectedIndexChanged with the
''' original sender and arguments, and repainting it whenever it is resized.
''' </summary>
Public Class XPListViewPanel

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Event ListViewSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)


    Private Sub XpListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles XpListView1.SelectedIndexChanged
        RaiseEvent ListViewSelectedIndexChanged(sender, e)
    End Sub

    Private Sub XpListView1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles XpListView1.Resize
        Me.XpListView1.Invalidate()
    End Sub

End Class
