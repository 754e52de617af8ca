''' <summary>
''' Numbers (ID_Zusatzinfo) of the place details the place edit dialog (003 frmEditOrt) reads by name;
''' the same numbers its save code writes.
''' </summary>
Partial Public Class clsEnums
    ''' <summary>
    ''' Each value must equal the ID_Zusatzinfo of its detail row, because reading and saving both
    ''' use it; changing a number moves both to another detail, while renaming a member leaves
    ''' stored data alone.
    ''' </summary>
    Public Enum eDetail
        FFHBfN_Monitoring_Bund = 42
        FFHBfN_Monitoring_Land = 43
        FFHBfN_UF_Verlust_Bemerkung = 84
        FFHBfN_UF_Ersatz_ID = 85
        FFHBfN_UF_Verlust_Zeitpunkt = 86
        FFHBfN_UF_Erloschen = 87
        FFHBfN_UF_Ersatz_Zeitpunkt = 88
        Pflanz_SonstigeEinflussung = 103
        Pflanz_Beeinflussung = 106
        Pflanz_LageBeschreibung = 107
        Pflanz_Inklination = 108
        Pflanz_Exposition = 109
        Pflanz_ArtVerteilung = 110
        Pflanz_NutzungsTEXT = 111
        Pflanz_NutzungIntensitaet = 112
        Pflanz_Nutzung = 113
        Pflanz_Ausgangsgestein = 114
        Pflanz_Lichtverhaeltnisse = 115
        Pflanz_Wasserhaushalt = 116
        Pflanz_PflanzengesellschaftTEXT = 117
        Pflanz_Pflanzengesellschaft = 118
        Pflanz_Datum = 119
        Pflanz_Pflanzung = 120
        ''' <summary>
        ''' Members run by ascending value, so FFHBfN details resume after the Pflanz block; the
        ''' numbers have gaps (44 to 83, 121 to 122, 125, 129), so a number between two members need
        ''' not be one.
        ''' </summary>
        FFHBfN_UF_Verlustgrund = 123
        FFHBfN_Ursprungsflaeche = 124
        FFHBfN_Groesse_UF = 126
        FFHBfN_Groesse_UF_Einzelfluechen = 127
        FFHBfN_Lagebeschreibung = 128
        FFHBfN_Monitoring_Projekt = 130
    End Enum
End Class
