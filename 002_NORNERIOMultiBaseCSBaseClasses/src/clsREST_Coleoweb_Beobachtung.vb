''' <summary>
''' Holds one observation record as a flat set of settable properties with no behaviour of its own.
''' Every text property starts as an empty string and every numeric property as zero, so an unset
''' field never reads as Nothing. The two dates are the exception: they are nullable and start as
''' Nothing, which lets callers tell a missing date from a real one. Place names, taxon names and
''' collecting details sit side by side, with no validation or links between them.
''' </summary>
Public Class clsREST_Coleoweb_Beobachtung

    Public Property GUID As String = ""
    Public Property date1 As Date? = Nothing
    Public Property date2 As Date? = Nothing
    Public Property xWGS84 As Double = 0
    Public Property yWGS84 As Double = 0
    Public Property height As Double = 0

    Public Property village As String = ""
    Public Property country As String = ""
    Public Property region As String = ""
    Public Property town As String = ""
    Public Property district As String = ""
    Public Property location As String = ""

    Public Property Habitat As String = ""
    Public Property mtb As Integer = 0
    Public Property precision As String = ""
    Public Property pcomment As String = ""
    Public Property collection As String = ""
    Public Property det As String = ""
    Public Property leg As String = ""
    Public Property vid As String = ""
    Public Property praep As String = ""
    Public Property stage As String = ""
    Public Property ext_id As String = ""
    Public Property count As Integer = 0
    Public Property comment As String = ""
    Public Property project As String = ""
    Public Property fhl As String = ""
    Public Property genus As String = ""
    Public Property species As String = ""
    Public Property subspecies As String = ""
    Public Property methode As String = ""
    Public Property source As String = ""
    Public Property taxonomy As String = ""

End Class
