Imports SteepValley.Windows.Forms.ThemedControls

''' <summary>
''' A control whose labels follow the application theme.
''' </summary>
Public Interface IXPLabelTheme
    Sub SetLabelThems(ByVal theme As ThemeStyle)
End Interface
