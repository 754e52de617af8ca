Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>
''' Hands the WinArt code fields of one record (TOLERANZ, BIOTOP, ANZSPEZ, NACHWEIS, METODE, VERH)
''' to clsWinArtData. No table of WinArt codes is held here, so each value is kept as text in the
''' field clsImport_WinArt writes as a "Winart: ..." detail; Biotop is taken as it is.
''' </summary>
Public Class clsMapping_WinArt

    Public Sub Set_MBCS_Toleranz(Value As String, ID_Kategorie As Integer, ImportMode As eImport_WinArt_Modus, Data As clsWinArtData)
        If Data.Zusatzfeld_Toleranz.Trim = "" Then Data.Zusatzfeld_Toleranz = Value.Trim
    End Sub

    Public Sub Set_MBCS_Biotop(Value As String, Data As clsWinArtData)
        If Data.Biotop.Trim = "" Then Data.Biotop = Value.Trim
    End Sub

    Public Sub Set_MBCS_AnzahlDetails(Value As String, ID_Kategorie As Integer, ImportMode As eImport_WinArt_Modus, Data As clsWinArtData)
        Data.Set_Zusatzfeld_AnzahlSpezifika(Value.Trim)
    End Sub

    ''' <summary>NACHWEIS goes to Zusatzfeld_Nachweis, METODE (IsMethode) to Zusatzfeld_Methode.</summary>
    Public Sub Set_MBCS_Nachweistyp(Value As String, ImportMode As eImport_WinArt_Modus, Data As clsWinArtData, IsMethode As Boolean)
        If IsMethode Then Data.Set_Zusatzfeld_Methode(Value.Trim) Else Data.Set_Zusatzfeld_Nachweis(Value.Trim)
    End Sub

    Public Sub Set_MBCS_Verhalten(Value As String, ImportMode As eImport_WinArt_Modus, Data As clsWinArtData)
        Data.Set_Zusatzfeld_Verhalten(Value.Trim)
    End Sub

End Class
