Namespace Engine
''' <summary>
''' Umrechnung zwischen den Massen, die wir anwenden und denen der PDF/PostScript-Welt.
'''
''' PostScript(und damit PDF)rechnet in Punkt. Ein Punkt sind 1/72 Zoll. Wir arbeiten
''' intern mit Millimetern, das ist fuer europaeische Drucksachen die natuerliche Einheit.
''' Alle Umrechnungen verlaufen ueber diese Klasse, damit es nur eine Wahrheit gibt.
''' </summary>
Public NotInheritable Class PdfUnit

	''' <summary>Anzahl PostScript-Punkte auf einen Zoll.</summary>
	Public Const PointsPerInch As Double = 72

	''' <summary>Anzahl Millimeter auf einen Zoll.</summary>
	Public Const MillimetersPerInch As Double = 25.4

	''' <summary>
	''' Only shared members, so no instances are created.
	''' </summary>
	Private Sub New()

	End Sub

	''' <summary>Millimeter in PostScript-Punkte umrechnen.</summary>
	Public Shared Function MmToPt(ByVal Millimeters As Double) As Double
		' 25.4 mm gives 72 pt, and 210 mm gives about 595.3 pt.
		Return Millimeters / MillimetersPerInch * PointsPerInch
	End Function

	''' <summary>Zentimeter in PostScript-Punkte umrechnen.</summary>
	Public Shared Function CmToPt(ByVal Centimeters As Double) As Double
		Return MmToPt(Centimeters * 10)
	End Function

	''' <summary>PostScript-Punkte in Millimeter umrechnen.</summary>
	Public Shared Function PtToMm(ByVal Points As Double) As Double
		' This is the inverse of MmToPt. For example, 10 pt gives about 3.53 mm.
		Return Points / PointsPerInch * MillimetersPerInch
	End Function

	''' <summary>PostScript-Punkte in Zentimeter umrechnen.</summary>
	Public Shared Function PtToCm(ByVal Points As Double) As Double
		Return PtToMm(Points) / 10
	End Function

End Class
End Namespace
