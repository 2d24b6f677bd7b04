''' <summary>
''' A page's contents editor: a field for each column of the page's table in file.xml, bound to
''' MyXmlClass's data through the form's BindingContext, so MainForm.EndCurrentEdit and SaveXml keep
''' what the user typed. The page editors below name their table and fields.
''' </summary>
Public Class PageContents
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lblPage As System.Windows.Forms.Label
    Friend ReadOnly Fields As New Dictionary(Of String, Control)

    Protected Sub New(ByVal table As String, ByVal ParamArray columns() As String)
        MyBase.New()
        Me.BackColor = SystemColors.Window
        lblPage = New Label With {.Font = New Font("Verdana", 8.25!, FontStyle.Bold), .Location = New Point(16, 36), .Size = New Size(420, 18)}
        Controls.Add(lblPage)
        Dim y As Integer = 64
        Dim data As DataTable = MyXmlClass.CreateInstance().DB.Tables(table)
        For Each column As String In columns
            Controls.Add(New Label With {.Text = column, .Location = New Point(16, y + 3), .Size = New Size(80, 18)})
            Dim field As Control
            If column = "Text" Then
                field = New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Vertical, .Size = New Size(340, 120)}
            Else
                field = New SteepValley.Windows.Forms.XPTextBox With {.Size = New Size(340, 20)}
            End If
            field.Location = New Point(100, y)
            field.DataBindings.Add("Text", data, column, False, DataSourceUpdateMode.OnPropertyChanged)
            AddHandler field.KeyPress, AddressOf Field_KeyPress
            Controls.Add(field)
            Fields(column) = field
            y += field.Height + 10
        Next
        lblPage.Text = table
        Size = New Size(460, y + 20)
    End Sub

    Private Sub Field_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        e.Handled = MainForm.RestrictTxt(Asc(e.KeyChar))
    End Sub
End Class
