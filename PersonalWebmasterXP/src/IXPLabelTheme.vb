Imports SteepValley.Windows.Forms.ThemedControls

''' <summary>
''' A control whose labels follow the application theme.
''' </summary>
Public Interface IXPLabelTheme
    Sub SetLabelThemes(ByVal theme As ThemeStyle)
End Interface
