''' <summary>
''' Downloads more templates from the download server that the registration server names
''' (MainForm.downloadServer and the fields beside it): its categories, the templates of the chosen
''' one, and the chosen template into templates\category\name with its thumbnail, so that Template
''' Selection offers it.
''' </summary>
Public Class DownloadTemplatesForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblActivity As New Label With {.Location = New Point(12, 10), .Size = New Size(456, 32)}
    Friend WithEvents lstCategories As New ListBox With {.Location = New Point(12, 48), .Size = New Size(220, 160)}
    Friend WithEvents lstTemplates As New ListBox With {.Location = New Point(248, 48), .Size = New Size(220, 160)}
    ''' <summary>
    ''' Stays disabled until a template is selected (see lstTemplates_SelectedIndexChanged).
    ''' </summary>
    Friend WithEvents btnDownload As New Button With {.Location = New Point(12, 216), .Size = New Size(120, 26), .Text = "Download", .Enabled = False}
    ''' <summary>
    ''' With CancelButton set, Esc or this button closes the modal dialog with Cancel.
    ''' </summary>
    Friend WithEvents btnClose As New Button With {.Location = New Point(348, 216), .Size = New Size(120, 26), .Text = "Close", .DialogResult = DialogResult.Cancel}
    Friend WithEvents ftpBar As New FtpProgressBar.FtpProgressBar With {.Location = New Point(12, 250), .Size = New Size(456, 48)}

    ''' <summary>The folders of a template, as FtpProgressBar.GetDirectoryFilesCount counts them.</summary>
    Private Shared ReadOnly Layout() As String = {"Template", "Template/Images", "Template/Includes", "Template/Includes/Language", "Data/XML", "Data/MemberImages"}

    Public Sub New()
        MyBase.New()
        Me.Text = "Download More Templates"
        Me.ClientSize = New Size(480, 306)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.CancelButton = btnClose
        Me.Controls.AddRange(New Control() {lblActivity, lstCategories, lstTemplates, btnDownload, btnClose, ftpBar})
    End Sub

    Private Sub DownloadTemplatesForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' An empty server name means SetDownloadServerInfo got no details. OrElse then skips
        ' Connect, and the empty lists leave nothing to download.
        If MainForm.downloadServer = "" OrElse Not ftpBar.Connect(MainForm.downloadServer, MainForm.downloadUser, MainForm.downloadPassword, MainForm.downloadPort) Then
            lblActivity.Text = "The download server can't be reached."
            Return
        End If
        ' Categories are the folders directly under the template directory.
        lstCategories.Items.AddRange(ftpBar.GetSubFoldersInDir(MainForm.downloadTemplateDir))
        lblActivity.Text = "Choose a category and a template."
    End Sub

    Private Sub lstCategories_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstCategories.SelectedIndexChanged
        lstTemplates.Items.Clear()
        If lstCategories.SelectedItem Is Nothing Then Return
        ' Templates are the folders of the chosen category. Clearing the list first also disables
        ' Download.
        lstTemplates.Items.AddRange(ftpBar.GetSubFoldersInDir(MainForm.downloadTemplateDir & "/" & CStr(lstCategories.SelectedItem)))
    End Sub

    Private Sub lstTemplates_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstTemplates.SelectedIndexChanged
        btnDownload.Enabled = lstTemplates.SelectedItem IsNot Nothing
    End Sub

    Private Sub btnDownload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDownload.Click
        ' Both items are set here: a template is selected only from the list the chosen category
        ' filled.
        Dim category As String = CStr(lstCategories.SelectedItem), name As String = CStr(lstTemplates.SelectedItem)
        Dim remote As String = MainForm.downloadTemplateDir & "/" & category & "/" & name
        ' E.g. category "Business" and name "Blue" give StartupPath\templates\Business\Blue.
        Dim local As String = IO.Path.Combine(Application.StartupPath, "templates", category, name)
        lblActivity.Text = "Downloading " & name & " ..."
        ' The download runs on the UI thread, so the label is painted now, before the thread
        ' blocks.
        lblActivity.Refresh()
        ' Sets the bar's maximum to the count GetDirectoryFilesCount gives for the template before
        ' any step.
        ftpBar.InitializeDownloadBar(ftpBar.GetDirectoryFilesCount(remote))
        For Each folder As String In Layout
            ' Layout uses FTP slashes; e.g. "Template/Images" becomes Template\Images on Windows.
            Dim target As String = IO.Path.Combine(local, folder.Replace("/"c, IO.Path.DirectorySeparatorChar))
            ' The local folder is made before DownloadDIR, which is given an existing target.
            IO.Directory.CreateDirectory(target)
            ' The remote folder is passed with a trailing slash, e.g. remote & "/Data/XML/".
            ftpBar.DownloadDIR(target, remote & "/" & folder & "/")
        Next
        Dim thumbnails As String = IO.Path.Combine(Application.StartupPath, "images", "templates", category)
        IO.Directory.CreateDirectory(thumbnails)
        ' The thumbnail is <name>.jpg in the category folder of the image directory. It goes to
        ' images\templates\<category>.
        ftpBar.Download(MainForm.downloadImageDir & "/" & category & "/" & name & ".jpg", thumbnails)
        lblActivity.Text = name & " was downloaded: choose it in Template Selection."
    End Sub

    Private Sub DownloadTemplatesForm_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Closed
        ' Runs on every close, including after a failed connect in Load.
        ftpBar.Disconnect()
    End Sub
End Class
