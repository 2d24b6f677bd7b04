Partial Class TemplateViewer
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents pnlPictures As System.Windows.Forms.Panel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pnlPictures = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'pnlPictures
        '
        Me.pnlPictures.AutoScroll = True
        Me.pnlPictures.BackColor = System.Drawing.Color.White
        Me.pnlPictures.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPictures.DockPadding.Bottom = 8
        Me.pnlPictures.DockPadding.Left = 8
        Me.pnlPictures.DockPadding.Right = 8
        Me.pnlPictures.Location = New System.Drawing.Point(0, 0)
        Me.pnlPictures.Name = "pnlPictures"
        Me.pnlPictures.Size = New System.Drawing.Size(530, 218)
        Me.pnlPictures.TabIndex = 0
        '
        'TemplateViewer
        '
        Me.Controls.Add(Me.pnlPictures)
        Me.Name = "TemplateViewer"
        Me.Size = New System.Drawing.Size(530, 218)
        Me.ResumeLayout(False)

    End Sub

End Class
