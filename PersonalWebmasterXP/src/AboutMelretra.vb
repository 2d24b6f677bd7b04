''' <summary>
''' The About box: the product's name and version, in the user's language.
''' </summary>
Public Class AboutMelretra
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblProduct As New Label()
    Friend WithEvents btnOk As New Button()

    Public Sub New()
        MyBase.New()
        ' Uses MainForm's resources, so the title and product name follow the current UI culture,
        ' the same as the main menu.
        Dim res As New System.Resources.ResourceManager(GetType(MainForm))
        Me.Text = res.GetString("mnuAboutMelreTra.Text")
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(320, 130)
        lblProduct.Text = res.GetString("Form.Title")
        lblProduct.Font = New Font("Verdana", 11.0!, FontStyle.Bold)
        lblProduct.TextAlign = ContentAlignment.MiddleCenter
        lblProduct.SetBounds(10, 15, 300, 60)
        btnOk.Text = "OK"
        ' The OK result closes the modal dialog. As AcceptButton, Enter presses it too.
        btnOk.DialogResult = DialogResult.OK
        btnOk.SetBounds(120, 90, 80, 26)
        Me.AcceptButton = btnOk
        Me.Controls.Add(lblProduct)
        Me.Controls.Add(btnOk)
    End Sub
End Class
