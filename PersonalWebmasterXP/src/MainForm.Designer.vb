Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    Friend WithEvents mnuChangePswd As System.Windows.Forms.MenuItem
#Region " Windows Form Designer generated code "

    Friend WithEvents HomeSteadImageList As System.Windows.Forms.ImageList
    Friend WithEvents MetallicImageList As System.Windows.Forms.ImageList
    Friend WithEvents UnthemedImageList As System.Windows.Forms.ImageList
    Friend WithEvents NormalColorImageList As System.Windows.Forms.ImageList


#End Region

End Class
