Partial Class XPListViewPanel
    Inherits BasePane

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
    Public WithEvents XpListView1 As SteepValley.Windows.Forms.XPListView

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.XpListView1 = New SteepValley.Windows.Forms.XPListView()
        Me.SuspendLayout()
        '
        'XpListView1
        '
        Me.XpListView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.XpListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XpListView1.Location = New System.Drawing.Point(1, 21)
        Me.XpListView1.Name = "XpListView1"
        Me.XpListView1.Size = New System.Drawing.Size(214, 226)
        Me.XpListView1.TabIndex = 1
        '
        'XPListViewPanel
        '
        Me.Controls.Add(Me.XpListView1)
        Me.DockPadding.All = 1
        Me.Name = "XPListViewPanel"
        Me.Controls.SetChildIndex(Me.XpListView1, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
