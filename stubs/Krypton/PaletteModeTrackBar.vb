' Stand-in for ComponentFactory Krypton Toolkit (palette mode and border style of a list box, track bar), written from this repository's callers (part 003); not the vendor's code.

Namespace ComponentFactory.Krypton.Toolkit

    Public Enum PaletteMode
        [Global] = 0
        ProfessionalSystem = 1
        ProfessionalOffice2003 = 2
        Office2007Blue = 3
        Office2007Silver = 4
        Office2007Black = 5
        Office2010Blue = 6
        Office2010Silver = 7
        Office2010Black = 8
        SparkleBlue = 9
        Custom = 10
    End Enum

    Partial Public Class KryptonListBox
        Public Property PaletteMode As PaletteMode = PaletteMode.[Global]
        ''' <summary>The palette's border style (callers set a PaletteBorderStyle, not the WinForms one); stored only.</summary>
        Public Shadows Property BorderStyle As PaletteBorderStyle
    End Class

    ''' <summary>Track bar: Minimum/Maximum/Value and ValueChanged come from the WinForms TrackBar.</summary>
    Public Class KryptonTrackBar
        Inherits TrackBar
        Public Property BackStyle As PaletteBackStyle = PaletteBackStyle.PanelClient
        Public Property DrawBackground As Boolean
    End Class

End Namespace
