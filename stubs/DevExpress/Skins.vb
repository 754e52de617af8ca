' Stand-in for DevExpress look-and-feel skins and SVG palettes, written from this repository's callers (part 014 clsRibbon); not the vendor's code.
' Skins are names only: choosing one stores it in UserLookAndFeel.Default.
Namespace DevExpress.LookAndFeel

    Partial Public NotInheritable Class SkinStyle
        Public Shared ReadOnly DevExpress As New SkinStyle("DevExpress")
        Public Shared ReadOnly DevExpressDark As New SkinStyle("DevExpress Dark")
        Public Shared ReadOnly VisualStudio2010 As New SkinStyle("Visual Studio 2010")
        Public Shared ReadOnly SevenClassic As New SkinStyle("Seven Classic")
        Public Shared ReadOnly Office2013 As New SkinStyle("Office 2013")
        Public Shared ReadOnly Office2013DarkGray As New SkinStyle("Office 2013 Dark Gray")
        Public Shared ReadOnly Office2013LightGray As New SkinStyle("Office 2013 Light Gray")
        Public Shared ReadOnly VisualStudio2013Blue As New SkinStyle("Visual Studio 2013 Blue")
        Public Shared ReadOnly VisualStudio2013Light As New SkinStyle("Visual Studio 2013 Light")
        Public Shared ReadOnly VisualStudio2013Dark As New SkinStyle("Visual Studio 2013 Dark")
        Public Shared ReadOnly Office2016Colorful As New SkinStyle("Office 2016 Colorful")
        Public Shared ReadOnly Office2016Dark As New SkinStyle("Office 2016 Dark")
        Public Shared ReadOnly Office2016Black As New SkinStyle("Office 2016 Black")
        Public Shared ReadOnly Bezier As New SkinStyle("Bezier")
        Public Shared ReadOnly Basic As New SkinStyle("Basic")
        Public Shared ReadOnly WXI As New SkinStyle("WXI")
        Public Shared ReadOnly WXICompact As New SkinStyle("WXI Compact")
        Public Shared ReadOnly Office2019Colorful As New SkinStyle("Office 2019 Colorful")
        Public Shared ReadOnly Office2019Black As New SkinStyle("Office 2019 Black")
        Public Shared ReadOnly Office2019DarkGray As New SkinStyle("Office 2019 Dark Gray")
        Public Shared ReadOnly HighContrast As New SkinStyle("High Contrast")
    End Class

    ''' <summary>A colour palette of a vector skin.</summary>
    Public NotInheritable Class SvgPaletteStyle
        Public Sub New(skinName As String, paletteName As String)
            Me.SkinName = skinName
            Me.PaletteName = paletteName
        End Sub
        Public ReadOnly Property SkinName As String
        Public ReadOnly Property PaletteName As String
        Public Overrides Function ToString() As String
            Return SkinName & " / " & PaletteName
        End Function
    End Class

    Partial Public Class UserLookAndFeel
        Public Shared ReadOnly Property [Default] As New UserLookAndFeel
        Public Property ActiveSvgPaletteName As String = ""

        ''' <summary>
        ''' Only the names are stored and no control is redrawn, unlike DevExpress, where choosing a
        ''' skin repaints every control that uses this look and feel.
        ''' </summary>
        Public Sub SetSkinStyle(style As SkinStyle)
            SkinName = style.Name
            ActiveSvgPaletteName = ""
            UseDefaultLookAndFeel = False
        End Sub

        Public Sub SetSkinStyle(style As SvgPaletteStyle)
            SkinName = style.SkinName
            ActiveSvgPaletteName = style.PaletteName
            UseDefaultLookAndFeel = False
        End Sub
    End Class

End Namespace

Namespace DevExpress.LookAndFeel.SkinSvgPalette

    Public NotInheritable Class Bezier
        Public Shared ReadOnly Aquarelle As New SvgPaletteStyle("Bezier", "Aquarelle")
        Public Shared ReadOnly ArtHouse As New SvgPaletteStyle("Bezier", "ArtHouse")
        Public Shared ReadOnly BlackberryShake As New SvgPaletteStyle("Bezier", "BlackberryShake")
        Public Shared ReadOnly BlueVelvet As New SvgPaletteStyle("Bezier", "BlueVelvet")
        Public Shared ReadOnly BW As New SvgPaletteStyle("Bezier", "BW")
        Public Shared ReadOnly CherryInk As New SvgPaletteStyle("Bezier", "CherryInk")
        Public Shared ReadOnly Crambe As New SvgPaletteStyle("Bezier", "Crambe")
        Public Shared ReadOnly DarkTurquoise As New SvgPaletteStyle("Bezier", "DarkTurquoise")
        Public Shared ReadOnly DateFruit As New SvgPaletteStyle("Bezier", "DateFruit")
        Public Shared ReadOnly [Default] As New SvgPaletteStyle("Bezier", "Default")
        Public Shared ReadOnly Dragonfly As New SvgPaletteStyle("Bezier", "Dragonfly")
        Public Shared ReadOnly Fireball As New SvgPaletteStyle("Bezier", "Fireball")
        Public Shared ReadOnly GhostShark As New SvgPaletteStyle("Bezier", "GhostShark")
        Public Shared ReadOnly GloomGloom As New SvgPaletteStyle("Bezier", "GloomGloom")
        Public Shared ReadOnly Grasshopper As New SvgPaletteStyle("Bezier", "Grasshopper")
        Public Shared ReadOnly HighContrastBlack As New SvgPaletteStyle("Bezier", "HighContrastBlack")
        Public Shared ReadOnly HighContrastWhite As New SvgPaletteStyle("Bezier", "HighContrastWhite")
        Public Shared ReadOnly LeafRustle As New SvgPaletteStyle("Bezier", "LeafRustle")
        Public Shared ReadOnly MercuryIce As New SvgPaletteStyle("Bezier", "MercuryIce")
        Public Shared ReadOnly MilkSnake As New SvgPaletteStyle("Bezier", "MilkSnake")
        Public Shared ReadOnly MorayEel As New SvgPaletteStyle("Bezier", "MorayEel")
        Public Shared ReadOnly Nebula As New SvgPaletteStyle("Bezier", "Nebula")
        Public Shared ReadOnly NeonLollipop As New SvgPaletteStyle("Bezier", "NeonLollipop")
        Public Shared ReadOnly NorwegianWood As New SvgPaletteStyle("Bezier", "NorwegianWood")
        Public Shared ReadOnly OfficeBlack As New SvgPaletteStyle("Bezier", "OfficeBlack")
        Public Shared ReadOnly OfficeColorful As New SvgPaletteStyle("Bezier", "OfficeColorful")
        Public Shared ReadOnly OfficeDarkGray As New SvgPaletteStyle("Bezier", "OfficeDarkGray")
        Public Shared ReadOnly OfficeWhite As New SvgPaletteStyle("Bezier", "OfficeWhite")
        Public Shared ReadOnly Oxygen3 As New SvgPaletteStyle("Bezier", "Oxygen3")
        Public Shared ReadOnly PlasticSpace As New SvgPaletteStyle("Bezier", "PlasticSpace")
        Public Shared ReadOnly Prometheus As New SvgPaletteStyle("Bezier", "Prometheus")
        Public Shared ReadOnly Starshine As New SvgPaletteStyle("Bezier", "Starshine")
        Public Shared ReadOnly Tokyo As New SvgPaletteStyle("Bezier", "Tokyo")
        Public Shared ReadOnly Twenty As New SvgPaletteStyle("Bezier", "Twenty")
        Public Shared ReadOnly TwentyGold As New SvgPaletteStyle("Bezier", "TwentyGold")
        Public Shared ReadOnly Vacuum As New SvgPaletteStyle("Bezier", "Vacuum")
        Public Shared ReadOnly Volcano As New SvgPaletteStyle("Bezier", "Volcano")
        Public Shared ReadOnly VS2019Blue As New SvgPaletteStyle("Bezier", "VS2019Blue")
        Public Shared ReadOnly VSBlue As New SvgPaletteStyle("Bezier", "VSBlue")
        Public Shared ReadOnly VSDark As New SvgPaletteStyle("Bezier", "VSDark")
        Public Shared ReadOnly VSLight As New SvgPaletteStyle("Bezier", "VSLight")
        Public Shared ReadOnly WitchRave As New SvgPaletteStyle("Bezier", "WitchRave")
    End Class

    Public NotInheritable Class WXICompact
        Public Shared ReadOnly Calmness As New SvgPaletteStyle("WXI Compact", "Calmness")
        Public Shared ReadOnly Clearness As New SvgPaletteStyle("WXI Compact", "Clearness")
        Public Shared ReadOnly Darkness As New SvgPaletteStyle("WXI Compact", "Darkness")
        Public Shared ReadOnly [Default] As New SvgPaletteStyle("WXI Compact", "Default")
        Public Shared ReadOnly Sharpness As New SvgPaletteStyle("WXI Compact", "Sharpness")
        Public Shared ReadOnly OfficeBlack As New SvgPaletteStyle("WXI Compact", "OfficeBlack")
        Public Shared ReadOnly OfficeColorful As New SvgPaletteStyle("WXI Compact", "OfficeColorful")
        Public Shared ReadOnly OfficeDarkGray As New SvgPaletteStyle("WXI Compact", "OfficeDarkGray")
        Public Shared ReadOnly OfficeWhite As New SvgPaletteStyle("WXI Compact", "OfficeWhite")
    End Class

    Public NotInheritable Class WXI
        Public Shared ReadOnly Calmness As New SvgPaletteStyle("WXI", "Calmness")
        Public Shared ReadOnly Clearness As New SvgPaletteStyle("WXI", "Clearness")
        Public Shared ReadOnly Darkness As New SvgPaletteStyle("WXI", "Darkness")
        Public Shared ReadOnly [Default] As New SvgPaletteStyle("WXI", "Default")
        Public Shared ReadOnly Sharpness As New SvgPaletteStyle("WXI", "Sharpness")
        Public Shared ReadOnly OfficeBlack As New SvgPaletteStyle("WXI", "OfficeBlack")
        Public Shared ReadOnly OfficeColorful As New SvgPaletteStyle("WXI", "OfficeColorful")
        Public Shared ReadOnly OfficeDarkGray As New SvgPaletteStyle("WXI", "OfficeDarkGray")
        Public Shared ReadOnly OfficeWhite As New SvgPaletteStyle("WXI", "OfficeWhite")
    End Class

    Public NotInheritable Class Office2019White
        Public Shared ReadOnly Amber As New SvgPaletteStyle("Office 2019 White", "Amber")
        Public Shared ReadOnly [Default] As New SvgPaletteStyle("Office 2019 White", "Default")
        Public Shared ReadOnly FireBrick As New SvgPaletteStyle("Office 2019 White", "FireBrick")
        Public Shared ReadOnly Forest As New SvgPaletteStyle("Office 2019 White", "Forest")
        Public Shared ReadOnly Pine As New SvgPaletteStyle("Office 2019 White", "Pine")
        Public Shared ReadOnly Plum As New SvgPaletteStyle("Office 2019 White", "Plum")
        Public Shared ReadOnly Yale As New SvgPaletteStyle("Office 2019 White", "Yale")
    End Class

    Public NotInheritable Class Office2019Colorful
        Public Shared ReadOnly Amber As New SvgPaletteStyle("Office 2019 Colorful", "Amber")
        Public Shared ReadOnly [Default] As New SvgPaletteStyle("Office 2019 Colorful", "Default")
        Public Shared ReadOnly FireBrick As New SvgPaletteStyle("Office 2019 Colorful", "FireBrick")
        Public Shared ReadOnly Forest As New SvgPaletteStyle("Office 2019 Colorful", "Forest")
        Public Shared ReadOnly Pine As New SvgPaletteStyle("Office 2019 Colorful", "Pine")
        Public Shared ReadOnly Plum As New SvgPaletteStyle("Office 2019 Colorful", "Plum")
        Public Shared ReadOnly Yale As New SvgPaletteStyle("Office 2019 Colorful", "Yale")
    End Class

    Public NotInheritable Class Office2019Black
        Public Shared ReadOnly Amber As New SvgPaletteStyle("Office 2019 Black", "Amber")
        Public Shared ReadOnly [Default] As New SvgPaletteStyle("Office 2019 Black", "Default")
        Public Shared ReadOnly FireBrick As New SvgPaletteStyle("Office 2019 Black", "FireBrick")
        Public Shared ReadOnly Forest As New SvgPaletteStyle("Office 2019 Black", "Forest")
        Public Shared ReadOnly Pine As New SvgPaletteStyle("Office 2019 Black", "Pine")
        Public Shared ReadOnly Plum As New SvgPaletteStyle("Office 2019 Black", "Plum")
        Public Shared ReadOnly Yale As New SvgPaletteStyle("Office 2019 Black", "Yale")
    End Class

    Public NotInheritable Class DefaultSkin
        Public Shared ReadOnly BlueDark As New SvgPaletteStyle("Basic", "BlueDark")
        Public Shared ReadOnly [Default] As New SvgPaletteStyle("Basic", "Default")
        Public Shared ReadOnly PineDark As New SvgPaletteStyle("Basic", "PineDark")
        Public Shared ReadOnly PineLight As New SvgPaletteStyle("Basic", "PineLight")
        Public Shared ReadOnly VioletDark As New SvgPaletteStyle("Basic", "VioletDark")
        Public Shared ReadOnly VioletLight As New SvgPaletteStyle("Basic", "VioletLight")
    End Class

    Public NotInheritable Class HighContrast
        Public Shared ReadOnly [Default] As New SvgPaletteStyle("High Contrast", "Default")
        Public Shared ReadOnly HighContrast1 As New SvgPaletteStyle("High Contrast", "HighContrast1")
        Public Shared ReadOnly HighContrast2 As New SvgPaletteStyle("High Contrast", "HighContrast2")
        Public Shared ReadOnly HighContrastWhite As New SvgPaletteStyle("High Contrast", "HighContrastWhite")
    End Class

End Namespace
