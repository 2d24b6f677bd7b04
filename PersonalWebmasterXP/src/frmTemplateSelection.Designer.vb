Partial Class frmTemplateSelection
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public WithEvents templateViewer As TemplateViewer
    Friend WithEvents XpOutlookPane2 As SteepValley.Windows.Forms.XPOutlookPane
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents XpListViewPanel1 As XPListViewPanel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim formResources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmTemplateSelection))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.templateViewer = New Personal_Webmaster_XP.TemplateViewer()
        Me.XpOutlookPane2 = New SteepValley.Windows.Forms.XPOutlookPane()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.XpListViewPanel1 = New Personal_Webmaster_XP.XPListViewPanel()
        Me.XpOutlookPane2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList1.ImageStream = CType(formResources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'templateViewer
        '
        Me.templateViewer.BackColor = System.Drawing.Color.White
        Me.templateViewer.Dimension = 120
        Me.templateViewer.Directory = Nothing
        Me.templateViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.templateViewer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.templateViewer.Location = New System.Drawing.Point(1, 1)
        Me.templateViewer.Name = "templateViewer"
        Me.templateViewer.Size = New System.Drawing.Size(502, 475)
        Me.templateViewer.Spacing = 15
        Me.templateViewer.TabIndex = 1
        '
        'XpOutlookPane2
        '
        Me.XpOutlookPane2.BackColor = System.Drawing.SystemColors.Window
        Me.XpOutlookPane2.CaptionControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.XpOutlookPane2.CaptionControl.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XpOutlookPane2.CaptionControl.Location = New System.Drawing.Point(1, 1)
        Me.XpOutlookPane2.CaptionControl.Name = "caption"
        Me.XpOutlookPane2.CaptionControl.Size = New System.Drawing.Size(502, 24)
        Me.XpOutlookPane2.CaptionControl.TabIndex = 0
        Me.XpOutlookPane2.CaptionControl.Text = "Templates"
        Me.XpOutlookPane2.CaptionText = "Templates"
        Me.XpOutlookPane2.Controls.Add(Me.XpOutlookPane2.CaptionControl)
        Me.XpOutlookPane2.Controls.Add(Me.templateViewer)
        Me.XpOutlookPane2.Dock = System.Windows.Forms.DockStyle.Right
        Me.XpOutlookPane2.DockPadding.All = 1
        Me.XpOutlookPane2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XpOutlookPane2.Location = New System.Drawing.Point(184, 0)
        Me.XpOutlookPane2.Name = "XpOutlookPane2"
        Me.XpOutlookPane2.Size = New System.Drawing.Size(504, 477)
        Me.XpOutlookPane2.TabIndex = 2
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter1.Location = New System.Drawing.Point(181, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 477)
        Me.Splitter1.TabIndex = 4
        Me.Splitter1.TabStop = False
        '
        'XpListViewPanel1
        '
        Me.XpListViewPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.XpListViewPanel1.CaptionText = "Categories"
        Me.XpListViewPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XpListViewPanel1.DockPadding.All = 1
        Me.XpListViewPanel1.Location = New System.Drawing.Point(0, 0)
        Me.XpListViewPanel1.Name = "XpListViewPanel1"
        Me.XpListViewPanel1.Size = New System.Drawing.Size(181, 477)
        Me.XpListViewPanel1.TabIndex = 5
        '
        'frmTemplateSelection
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(688, 477)
        Me.Controls.Add(Me.XpListViewPanel1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.XpOutlookPane2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(formResources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTemplateSelection"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Template Selection"
        Me.XpOutlookPane2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
