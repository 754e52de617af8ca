''' <summary>
''' The application designs the view settings accept (clsViewSettings.VisualTheme: 6 to 9, 12 to 15).
''' </summary>
Public Enum VisualTheme As Integer
    Office2010Blue = 6
    Office2010Silver = 7
    Office2010White = 8
    Office2010Black = 9
    Office365Black = 12
    Office365Blue = 13
    Office365Silver = 14
    Office365White = 15
End Enum
