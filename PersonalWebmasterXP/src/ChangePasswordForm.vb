' Password-change dialog that fills its captions from resource strings and colours its labels for
' the current application theme on load. The change button checks the three password boxes and
' reports any problem in the activity label. The error colour is chosen by the theme, so the theme
' must be applied before the first click.
Imports System.Resources
Imports SteepValley.Windows.Forms.ThemedControls

Public Class ChangePasswordForm

    ''' <summary>
    ''' Caption strings are looked up in the resources attached to RegistrationForm, not to this
    ''' form.
    ''' </summary>
    Private resources As ResourceManager = New ResourceManager(GetType(RegistrationForm))
    ''' <summary>
    ''' Only UpdateTheme assigns this. If MainForm.AppTheme matches none of its cases, the field
    ''' keeps its default value.
    ''' </summary>
    Private errColor As Color

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Replaces each caption, including the activity message, so calling it again discards any
    ''' error text shown.
    ''' </summary>
    Private Sub UpdateCaptions()
        Me.Text = resources.GetString("PassChangeTitle")
        lblNewPass.Text = resources.GetString("newPass")
        lblOldPass.Text = resources.GetString("oldPass")
        lblRetypePass.Text = resources.GetString("confirmPass")
        btnChange.Text = resources.GetString("btnChange")
        btnCancel.Text = resources.GetString("btnCancel")
        lblActivity.Text = resources.GetString("initialPassChangeMsg")
    End Sub

    Private Sub ChangePasswordForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateCaptions()
        UpdateTheme()
    End Sub

    Private Sub btnChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChange.Click
        ' Emptiness is checked first, so new "abc" with an empty retype box reports empty fields
        ' rather than a mismatch.
        If txtOldPass.Text = "" Or txtNewPass.Text = "" Or txtRetypePass.Text = "" Then
            lblActivity.ForeColor = errColor
            lblActivity.Text = "Fields have been left empty"
            Exit Sub
        End If
        If txtNewPass.Text <> txtRetypePass.Text Then
            lblActivity.ForeColor = errColor
            lblActivity.Text = "Typed and retyped passwords are not similar"
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The colours are set per theme, and lblActivity is reset to the normal colour, so running
    ''' this again also clears a red or orange error colour.
    ''' </summary>
    Public Sub UpdateTheme()

        Select Case MainForm.AppTheme

            Case ThemeStyle.Arctic
                Panel1.Theme = ThemeStyle.Arctic
                lblActivity.ForeColor = Color.White
                lblOldPass.ForeColor = Color.White
                lblNewPass.ForeColor = Color.White
                lblRetypePass.ForeColor = Color.White
                errColor = Color.Orange
            Case ThemeStyle.ArcticOrange
                Panel1.Theme = ThemeStyle.ArcticOrange
                lblActivity.ForeColor = Color.DarkOliveGreen
                lblOldPass.ForeColor = Color.DarkOliveGreen
                lblNewPass.ForeColor = Color.DarkOliveGreen
                lblRetypePass.ForeColor = Color.DarkOliveGreen
                errColor = Color.White
            Case ThemeStyle.Flamingo
                Panel1.Theme = ThemeStyle.Flamingo
                lblActivity.ForeColor = Color.FromArgb(64, 64, 64)
                lblOldPass.ForeColor = Color.FromArgb(64, 64, 64)
                lblNewPass.ForeColor = Color.FromArgb(64, 64, 64)
                lblRetypePass.ForeColor = Color.FromArgb(64, 64, 64)
                errColor = ColorTranslator.FromHtml("#64647B")
            Case ThemeStyle.MediaPlayer
                Panel1.Theme = ThemeStyle.MediaPlayer
                lblActivity.ForeColor = SystemColors.WindowText
                lblOldPass.ForeColor = SystemColors.WindowText
                lblNewPass.ForeColor = SystemColors.WindowText
                lblRetypePass.ForeColor = SystemColors.WindowText
                errColor = Color.Red
        End Select
    End Sub
End Class
