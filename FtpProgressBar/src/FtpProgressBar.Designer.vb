Partial Public Class FtpProgressBar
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

    Friend WithEvents FtpStatusBar As GotXtraCC.XtraProgressBar

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.FtpStatusBar = New GotXtraCC.XtraProgressBar
        Me.SuspendLayout()
        '
        'FtpStatusBar
        '
        Me.FtpStatusBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FtpStatusBar.BarStep = 2
        Me.FtpStatusBar.Location = New System.Drawing.Point(8, 8)
        Me.FtpStatusBar.Name = "FtpStatusBar"
        Me.FtpStatusBar.Size = New System.Drawing.Size(240, 24)
        Me.FtpStatusBar.TabIndex = 0
        Me.FtpStatusBar.TextBackColor = System.Drawing.Color.Black
        Me.FtpStatusBar.TextBarColor = System.Drawing.Color.Black
        Me.FtpStatusBar.TextBegin = ""
        '
        'FtpProgressBar
        '
        Me.Controls.Add(Me.FtpStatusBar)
        Me.Name = "FtpProgressBar"
        Me.Size = New System.Drawing.Size(256, 48)
        Me.ResumeLayout(False)

    End Sub

End Class
