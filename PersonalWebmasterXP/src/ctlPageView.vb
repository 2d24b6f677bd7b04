''' <summary>
''' A read-only view of one page as it stands: its name from the Pages table, its contents from its
''' table and its member image.
''' </summary>
Public Class ctlPageView
    Inherits UserControl

    ''' <summary>
    ''' One shared view. CreateInstance builds a new one only when none exists or the previous one
    ''' was disposed.
    ''' </summary>
    Private Shared instance As ctlPageView
    Private page As String
    Friend WithEvents lblName As New Label With {.Location = New Point(16, 36), .Size = New Size(440, 24), .Font = New Font("Verdana", 12.0!, FontStyle.Bold)}
    Friend WithEvents lblContents As New Label With {.Location = New Point(16, 68), .Size = New Size(440, 160)}
    Friend WithEvents picImage As New PictureBox With {.Location = New Point(16, 236), .Size = New Size(320, 240), .SizeMode = PictureBoxSizeMode.CenterImage}

    Public Sub New()
        MyBase.New()
        BackColor = SystemColors.Window
        Controls.AddRange(New Control() {lblName, lblContents, picImage})
    End Sub

    Public Shared Function CreateInstance() As ctlPageView
        If instance Is Nothing OrElse instance.IsDisposed Then
            instance = New ctlPageView()
        End If
        Return instance
    End Function

    ''' <summary>"Home", "Services", "Guestbook", "AboutUs" or "ContactUs".</summary>
    Public Property ViewPage() As String
        Get
            Return page
        End Get
        Set(ByVal value As String)
            page = value
            Dim myds As MyXmlClass = MyXmlClass.CreateInstance()
            ' By default the table and the name are the page value itself, and there is no image;
            ' the cases below override them. For example, "AboutUs" reads table "About", name
            ' "AboutUs" and image "ABOUT". An unlisted value uses itself for both table and name
            ' and shows no image.
            Dim table As String = value, name As String = value, image As String = Nothing
            Select Case value
                Case "Home"
                    image = "Home"
                Case "Services"
                    image = "SERVICES"
                Case "Guestbook"
                    table = "GuestBook"
                    name = "GuestBook"
                Case "AboutUs"
                    table = "About"
                    image = "ABOUT"
                Case "ContactUs"
                    table = "ContactUS"
            End Select
            lblName.Text = myds.GetPageName(name)
            Dim text As New System.Text.StringBuilder()
            ' Only the first row is shown, one line per column in column order. An empty table
            ' leaves the contents blank.
            If myds.DB.Tables(table).Rows.Count > 0 Then
                Dim row As DataRow = myds.DB.Tables(table).Rows(0)
                For Each column As DataColumn In row.Table.Columns
                    ' A null column becomes an empty line, so each remaining line keeps its
                    ' column's position.
                    text.AppendLine(CStr(IIf(row.IsNull(column), "", row(column))))
                Next
            End If
            lblContents.Text = text.ToString()
            ' Pages without a member image, "Guestbook" and "ContactUs", clear the picture box.
            picImage.Image = If(image Is Nothing, Nothing, MemberImage.Load(image))
        End Set
    End Property
End Class
