Partial Class TemplateLargeView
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
    Friend WithEvents btnReturn As System.Windows.Forms.Button
    Friend WithEvents btn_select As System.Windows.Forms.Button
    Friend WithEvents pbxTemplate As System.Windows.Forms.PictureBox
    Friend WithEvents LtButtonExtender1 As SmartLibrary.LTButtonExtender

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnReturn = New System.Windows.Forms.Button()
        Me.btn_select = New System.Windows.Forms.Button()
        Me.pbxTemplate = New System.Windows.Forms.PictureBox()
        Me.LtButtonExtender1 = New SmartLibrary.LTButtonExtender(Me.components)
        CType(Me.LtButtonExtender1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnReturn
        '
        Me.btnReturn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReturn.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnReturn.Location = New System.Drawing.Point(196, 456)
        Me.btnReturn.Name = "btnReturn"
        Me.btnReturn.TabIndex = 10
        Me.LtButtonExtender1.SetThemeName(Me.btnReturn, "Button XP Silver")
        '
        'btn_select
        '
        Me.btn_select.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_select.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btn_select.Location = New System.Drawing.Point(309, 456)
        Me.btn_select.Name = "btn_select"
        Me.btn_select.TabIndex = 9
        Me.LtButtonExtender1.SetThemeName(Me.btn_select, "Button XP Silver")
        '
        'pbxTemplate
        '
        Me.pbxTemplate.BackColor = System.Drawing.Color.Transparent
        Me.pbxTemplate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbxTemplate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pbxTemplate.Location = New System.Drawing.Point(13, 10)
        Me.pbxTemplate.Name = "pbxTemplate"
        Me.pbxTemplate.Size = New System.Drawing.Size(528, 432)
        Me.pbxTemplate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbxTemplate.TabIndex = 8
        Me.pbxTemplate.TabStop = False
        '
        'TemplateLargeView
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(554, 487)
        Me.Controls.Add(Me.btnReturn)
        Me.Controls.Add(Me.btn_select)
        Me.Controls.Add(Me.pbxTemplate)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TemplateLargeView"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.LtButtonExtender1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
