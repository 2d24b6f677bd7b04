''' <summary>
''' The product key the registration server sends, kept in User.dat.
''' </summary>
<Serializable()> Public Class CDKeyModal
    Public CDKey As String
End Class
