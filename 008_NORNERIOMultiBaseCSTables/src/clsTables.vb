' Gives each table name a fixed Integer value through eTables, an enumeration nested in the
' partial class clsTables. Values rise from 1 to 188 in the order the members are written. Eight
' values are unused (18, 29, 41, 43, 47, 81, 84, 102), so each of the 180 members has a zero-based
' position that trails its value by a growing offset. Adding a member in a gap or renumbering one
' shifts later positions, while adding one above the highest value leaves every existing position
' unchanged.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.BaseClasses

Namespace NORNERIO.MultiBaseCS.Tables
Partial Public Class clsTables

    ''' <summary>
    ''' Table(Integer) finds members by position, and positions follow ascending value, not
    ''' declaration order. The values have gaps, so position and value differ. A new member placed
    ''' in a gap shifts the position of every member above it.
    ''' </summary>
    Public Enum eTables As Integer
        ''' <summary>
        ''' Numbering starts at 1, so 0, the default of an unassigned eTables variable or field,
        ''' matches no named member. Every value is explicit, so moving a line within the enum
        ''' changes no value; only editing a number does.
        ''' </summary>
        tblAlter = 1
        tblArten = 2
        tblArtenDetailGruppen = 3
        tblArtenDetailReferenz = 4
        tblArtenDetails = 5
        tblArtenDetailTyp = 6
        tblArtengruppen = 7
        tblArtengruppenMapping = 8
        tblArtenIDMapping = 9
        tblArtenMemos = 10
        tblArtenPhaenogramm = 11
        tblArtenPhaenogrammTyp = 12

        tblArtenRegion = 13
        tblArtenRegionMapping = 14
        tblArtenRegionTyp = 15

        tblArtenSecundum = 16

        tblArtenTyp = 17


        ''' <summary>
        ''' Value 18 is unused, so tblAtlas (19) sits at position 17. Each later gap widens the
        ''' distance between value and position.
        ''' </summary>
        tblAtlas = 19

        ''' <summary>
        ''' The run continues without gaps up to 28, so tblAufnahme (20) sits at position 18, one
        ''' below its value.
        ''' </summary>
        tblAufnahme = 20
        tblAufnahmeDetails = 21

        tblBeobachter = 22
        tblBeobachterMapping = 23

        tblBeobachterLizenzen = 24

        tblBesatz = 25
        tblBiotop = 26
        tblBiotopReferenz = 27

        tblConfigWMS = 28

        ''' <summary>
        ''' Value 29 is unused, so tblDaten (30) sits at position 27.
        ''' </summary>
        tblDaten = 30
        tblDatenbankherkunft = 31
        tblDatenLog = 32
        tblDatenZusatz = 33

        tblDeckungsgrad = 34

        tblDeletedArten = 35
        tblDeletedRecords = 36
        tblDetails = 37

        tblEinheiten = 38

        tblErrorLog = 39

        ''' <summary>
        ''' Values 41 and 43 are unused, so tblFFHKBS (42) has three gaps below it and sits at
        ''' position 38, and tblFiles (44) sits at 39.
        ''' </summary>
        tblFFHBewertung = 40
        tblFFHKBS = 42
        tblFiles = 44
        tblFlaechendeckung = 45

        tblGeometrie = 46
        ''' <summary>
        ''' Value 47 is unused, so tblGeometrieDetails (48) sits at position 48 - 1 - 5 = 42.
        ''' </summary>
        tblGeometrieDetails = 48
        tblGeometrieOrtstypen = 49
        tblGeometrieReferenzen = 50
        tblGeometrieRegionMapping = 51
        tblGeometrieShapeData = 52
        tblGeometrieTimeLine = 53
        tblGeometrieZusatzinfo = 54

        tblGewaessertyp = 55

        tblHabitat = 56
        tblHangplatz = 57
        tblHerausgabegenauigkeit = 58
        tblHerkunft = 59

        tblImporte = 60

        tblKastentyp = 61
        tblKategorie = 62
        tblKorrekturInformationen = 63

        tblLage = 64
        tblLandschaftstyp = 65
        tblLiteratur = 66
        tblLiteraturMapping = 67
        tblLockStatus = 68
        tblLog = 69

        tblMaterial = 70
        tblMerkmal = 71
        tblNestVerweise = 72

        tblMonitoringDaten = 73
        tblMonitoringParameter = 74
        tblMonitoringReferenz = 75
        tblMonitoringTyp = 76

        tblNachweistyp = 77

        tblOrtstyp = 78

        tblParameter = 79
        tblProtokoll = 80

        ''' <summary>
        ''' Value 81 is unused, which puts tblQualitaet (82) at position 75; after the gap at 84,
        ''' tblRegionen (85) follows at 77.
        ''' </summary>
        tblQualitaet = 82
        tblQuartiertyp = 83

        tblRegionen = 85
        tblReplaceChar = 86
        tblReproduktion = 87
        tblRevierstatus = 88
        tblRingausgabe = 89
        tblRingnummerHistory = 90
        tblRingnummerAlias = 91
        tblRinge = 92
        tblRingserien = 93

        tblSammlung = 94
        tblSchichten = 95
        tblSpezielleArtengruppen = 96
        tblSprache = 97
        tblSQL = 98
        tblStadium = 99
        tblSubstrat = 100
        tblSubstratzustand = 101

        ''' <summary>
        ''' Value 102 is the last gap, so tblToleranz (103) sits at position 94, and from here on
        ''' every member's position is its value minus 9.
        ''' </summary>
        tblToleranz = 103
        tblTrash = 104

        tblUser = 105
        tblUserFields = 106
        tblUserMaps = 107
        tblUserRefList = 108
        tblUserSettings = 109
        tblUserSQL = 110

        tblVerhalten = 111

        tblVersion = 112
        tblVerwendung = 113

        tblWuchsstelle = 114

        ''' <summary>
        ''' tblDatenGeometrie (115) sits at position 106, far from tblDaten (30, position 27), so
        ''' related names need not have nearby positions.
        ''' </summary>
        tblDatenGeometrie = 115
        tblGeometrieGeometrie = 116
        tblFilesMapping = 117
        tblArtenImages = 118

        tblDatenRegionen = 119
        tblTextbausteine = 120
        tblBriefe = 121
        tblExporte = 122
        tblExporteMapping = 123
        tblInterfaceMapping = 124
        tblApplicationConfig = 125
        tblGeographicItems = 126
        tblInvalidRefListItems = 127


        tblKorrekturElemente = 128
        tblOrtssuche = 129
        tblDescriptionRefListItems = 130


        tblConfigWMTS = 131

        tblDatenAnzahl = 132
        tblDatenDuplikate = 133


        tblGeometrieJournal = 134


        tblFFHKBSLRT = 135

        tblFFHLRTArten = 136
        tblFFHLRTArtenListen = 137
        tblFFHKBSLog = 138
        tblFFHKBSLRTLog = 139

        tblFFHLRT = 140
        tblFFHLRTBewertung = 141
        tblFFHLRTBewertungArten = 142
        tblUserLog = 143
        tblUserLogin = 144

        tblCheckGroups = 145
        tblCheckItems = 146

        tblArtenMemosBundesland = 147
        tblWorkerItems = 148

        ''' <summary>
        ''' This is the highest value. A member above 149 takes the last position and leaves every
        ''' existing position unchanged.
        ''' </summary>
        tblArtenRLStand = 149


        ' Tables the online storage load leaves out (002 clsDataBaseDataset.LoadStorage); above 149, so the
        ' positions of the members before stay unchanged.
        tblFilterDaten = 150
        ''' <summary>
        ''' Members from 150 to 188 run without gaps, so tblFilterOrte (151) sits at position 142
        ''' and each following member is one position further.
        ''' </summary>
        tblFilterOrte = 151
        tblGruppen = 152
        tblGruppenDaten = 153
        tblGruppenDokumenteDaten = 154
        tblGruppenDokumenteFormulareDaten = 155
        tblGruppenDokumenteTextbausteineDaten = 156
        tblGruppenOrte = 157
        tblGruppenProjekte = 158
        tblLayerDaten = 159
        tblLayerKategorien = 160
        tblLayerOrte = 161
        tblLayerProjekte = 162
        tblOptionen = 163
        tblRegister = 164
        tblStichwoerter = 165
        tblStichwoerterDaten = 166
        tblStichwoerterOrte = 167
        tblStichwoerterProjekte = 168
        tblTablesVisibility = 169
        tblTags = 170
        tblTempDaten = 171
        tblTempOrte = 172
        tblTempProjekte = 173
        tblUserClientDruckerConfig = 174
        tblWeb = 175
        tblWebDateien = 176
        tblWebFilter = 177
        tblWebSpeicher = 178
        tblZuordnungen = 179
        tblZuordnungenDaten = 180
        tblZuordnungenOrte = 181
        tblZuordnungenProjekte = 182
        tblGeometrieExport = 183
        tblGeometrieImport = 184
        tblGeometrieImportDateien = 185
        tblGeometrieImportOrte = 186
        tblLayerAddOnDaten = 187
        ''' <summary>
        ''' This is the highest value, 188, at position 179, the last of 180 positions; a new member
        ''' at 189 or above keeps every existing position.
        ''' </summary>
        tblLayerAddOnProjekte = 188

    End Enum

End Class
End Namespace
