''' <summary>
''' A form that shows one template's preview image in full size and lets the user either pick that
''' template or go back. The constructor takes the preview path and the calling selection form.
''' Picking reads the category and template name from the last two parts of that path and saves them
''' in the application parameters. It then copies the template's member images into the
''' application's Data folder and shows the page selection dialog. Closing that dialog closes both
''' this form and the selection form.
''' </summary>
Public Class TemplateLargeView

    Public WithEvents listener As SteepValley.Windows.Forms.ThemedControls.ThemeListener = New SteepValley.Windows.Forms.ThemedControls.ThemeListener(Me)
    Private myds As MyXmlClass = MyXmlClass.CreateInstance()
    Private templatePath As String
    Private frmtemplate As frmTemplateSelection

    Sub New(ByVal path As String, ByRef vfrm As frmTemplateSelection)
        ' The UI culture is set before InitializeComponent so that resources loaded while the form
        ' is built, and later in UpdateCaptions, follow MainForm.CultureID.
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(MainForm.CultureID)
        InitializeComponent()
        templatePath = path
        frmtemplate = vfrm
    End Sub

    Private mFrm As MainForm

    'select stores the template's category and name, copies its member images and then opens the page selection
    Private Sub btn_select_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_select.Click
        Dim templates As ctlPageImage
        If Not templates Is Nothing Then
            If Not templates.PictureBox1 Is Nothing Then
                templates.PictureBox1.Dispose()
            End If
        End If

        Dim slf As SelectedPages
        Dim logos As logo
        If Not logos Is Nothing Then
            If Not logos.picLogo Is Nothing Then
                logos.picLogo.Dispose()
            End If
        End If

        Dim tmp, fileName, tName As String
        Dim tmps(), tmps2() As String
        tmp = templatePath
        ' The folder holding the file is used as the category and the file name up to its first
        ' dot as the template name; for example "C:\app\templates\Business\Classic.jpg" gives
        ' category "Business" and template "Classic".
        tmps = tmp.Split("\"c)
        fileName = tmps(tmps.Length - 1)

        tName = fileName

        tmps2 = tName.Split("."c)

        myds.DB.Tables("ApplicationParameters").Rows(0)("TCategory") = tmps(tmps.Length - 2)
        myds.DB.Tables("ApplicationParameters").Rows(0)("Template") = tmps2(0)

        ' Uses the same category and name as the saved parameters, so the copied images come from
        ' the template just recorded.
        CopyMemberImagesFiles(tmps(tmps.Length - 2), tmps2(0))

        slf = New SelectedPages(frmtemplate.mainfrm)
        ' ShowDialog blocks until the page selection is closed, and only then are this form and
        ' the template selection form closed.
        slf.ShowDialog()
        slf.Dispose()

        Me.Close()
        frmtemplate.Close()
    End Sub

    ''' <summary>
    ''' Builds the source paths from the template's folder under templates\category\name\Data and
    ''' replaces the application's own Data\MemberImages contents and MemberImages.xml with them.
    ''' </summary>
    Private Sub CopyMemberImagesFiles(ByRef category As String, ByRef tName As String)
        Dim srcpath As String = Application.StartupPath & "\templates\" & category & "\" & tName & "\Data\MemberImages"
        Dim srcXmlpath As String = Application.StartupPath & "\templates\" & category & "\" & tName & "\Data\XML\MemberImages.xml"
        Dim destpath As String = Application.StartupPath & "\Data"

        ' The old folder is deleted first so that no images from a previously chosen template
        ' remain beside the new ones.
        If System.IO.Directory.Exists(destpath & "\MemberImages") Then
            System.IO.Directory.Delete(destpath & "\MemberImages", True)
        End If
        Dim destZip As Object = destpath & "\MemberImages"
        System.IO.Directory.CreateDirectory(destZip)
        ' Passes True for the quiet flag because the folder was just created, which would
        ' otherwise trigger the overwrite prompt.
        CopyDirectory(srcpath, destZip, True)

        System.IO.File.Copy(srcXmlpath, destpath & "\XML\MemberImages.xml", True)

    End Sub

    Private Sub btnReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReturn.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies every file and subfolder of Src into Dest, recursing for each subfolder with the
    ''' prompt suppressed; returns True when done, or False if the user cancels the overwrite
    ''' prompt, since the function then exits without setting a result.
    ''' </summary>
    Public Function CopyDirectory(ByVal Src As String, ByVal Dest As String, Optional ByVal bQuiet As Boolean = False) As Boolean

        ' check that the source folder exists
        If Not System.IO.Directory.Exists(Src) Then
            Throw New System.IO.DirectoryNotFoundException("The directory " & Src & " does not exists")
        End If
        ' check if destination folder exists
        If System.IO.Directory.Exists(Dest) = True Then
            ' destination folder exists, check if user wants
            ' to overwrite it
            If Not bQuiet Then
                If MessageBox.Show( _
                    "directory " & Dest & " already exists." _
                    & vbCrLf & _
                    "If you continue, any files with " _
                    & "the same name will be overwritten" _
                    , "Continue?" _
                    , MessageBoxButtons.OKCancel _
                    , MessageBoxIcon.Question _
                    , MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                    Exit Function
                End If
            End If
        End If
        ' make sure the destination path ends with a separator
        If Dest.Substring(Dest.Length - 1, 1) <> System.IO.Path.DirectorySeparatorChar Then
            Dest = Dest & System.IO.Path.DirectorySeparatorChar
        End If
        ' create the destination folder if it doesn't exist
        If System.IO.Directory.Exists(Dest) = False Then
            System.IO.Directory.CreateDirectory(Dest)
        End If

        Dim sItem As String
        ' there can be sub-folders in the folder
        ' so we need to copy each one of them recursively
        For Each sItem In _
        System.IO.Directory.GetFileSystemEntries(Src)
            If System.IO.Directory.Exists(sItem) Then
                ' sItem is a folder - need to copy recursively
                Call CopyDirectory(sItem, Dest & System.IO.Path.GetFileName(sItem), True)
            Else
                ' sItem is a file - copy it here
                System.IO.File.Copy(sItem, Dest & System.IO.Path.GetFileName(sItem), True)
            End If
        Next
        Return True

    End Function

    Private Sub UpdateCaptions()
        ' The manager reads this form's resources, so the texts come from the culture set in the
        ' constructor.
        Dim lang As Resources.ResourceManager = New Resources.ResourceManager(GetType(TemplateLargeView))

        Me.btn_select.Text = lang.GetString("btn_select.Text")
        Me.btnReturn.Text = lang.GetString("btnReturn.Text")

        Me.Text = lang.GetString("Form.Title")

    End Sub

    Public Sub UpdateTheme()

        ' Only these four themes change the back color; any other theme leaves the designer color
        ' in place.
        Select Case MainForm.AppTheme
            Case SteepValley.Windows.Forms.ThemedControls.ThemeStyle.Blue
                Dim clr As Color
                clr = ColorTranslator.FromHtml("#4878CF")
                Me.BackColor = clr

            Case SteepValley.Windows.Forms.ThemedControls.ThemeStyle.Green
                Dim clr As Color
                clr = ColorTranslator.FromHtml("#C2D1A2")
                Me.BackColor = clr

            Case SteepValley.Windows.Forms.ThemedControls.ThemeStyle.Purple
                Dim clr As Color
                clr = ColorTranslator.FromHtml("#BCC0CF")
                Me.BackColor = clr

            Case SteepValley.Windows.Forms.ThemedControls.ThemeStyle.Silver
                Dim clr As Color
                clr = ColorTranslator.FromHtml("#F1EFE2")
                Me.BackColor = clr
        End Select
    End Sub

    Private Sub TemplateLargeView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The path is normalised to the platform separator before the preview image is loaded.
        pbxTemplate.Image = System.Drawing.Image.FromFile(templatePath.Replace("\"c, IO.Path.DirectorySeparatorChar))
        UpdateTheme()
        UpdateCaptions()
    End Sub

    Private Sub TemplateLargeView_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

    End Sub
End Class
