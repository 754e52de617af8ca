' Defines the filter modes for the observation list and computes how many records the current
' filter selects. RecordCountStart builds a SELECT COUNT(*) query from the where clause and joins
' produced for the active FilterModus. It removes any ORDER BY part and, in Papierkorb mode,
' points the query at the trash table. It then runs the query asynchronously on the application's
' OLE DB connection and transaction. The result is stored in _RecordsAll and then announced
' through the RecordCountFinished event.
Imports System.Text

Partial Public Class clsBeobachtungenList

    ''' <summary>
    ''' Signatures for the filter-change and record-count notifications; the count handler receives
    ''' the total that RecordCountStart has just stored.
    ''' </summary>
    Public Delegate Sub FilterChangedEventHandler()
    Public Delegate Sub RecordCountFinishedEventHandler(RecordCount As Integer)

    ''' <summary>
    ''' Each mode has an explicit number, so its stored or compared value stays fixed when members
    ''' are added; 6 and 62 are not used.
    ''' </summary>
    Public Enum eFilterModus
        KeinFilter = 0
        BenutzerSQL = 1
        ID_Art = 2
        GUID_Beobachter = 3
        GUID_User = 4
        ID_Gruppe = 5
        ID_SpezielleGruppe = 7
        RoteListe = 8
        BNatschG = 9
        Natura2000 = 10
        ID_Kategorie = 11
        GUID_Bestimmer = 12
        GUID_Herkunft = 13
        Quelle = 14
        GUID_Sammlung = 15
        GUID_Atlas = 16
        ID_Nachweistyp = 17
        ID_Quartiertyp = 18
        ID_Reproduktion = 19
        ID_Stadium = 20
        ID_Substrat = 21
        ID_Substratzustand = 22
        ID_Wuchsstelle = 23
        ID_Verwendung = 24
        ID_Herausgabegenauigkeit = 25
        Flag_Service = 26
        Merkmal = 27
        GUID_Datenbankherkunft = 28
        ID_AddIn = 29
        MTB = 30
        ID_Biotop = 31
        ID_Koerperseite = 32
        ID_Verletzung = 33
        ID_AktuellerZustand = 34
        ID_Habitat = 35
        ID_Alter = 36
        Ringnummer = 37
        Flag_Filter = 38
        ID_Verhalten = 39
        Last_Import = 40
        Last_Beobachtungen = 41
        RoteListeDeutschland = 42
        Flag_Export = 43
        Bookmarks = 44
        Papierkorb = 45
        SystemCode = 46
        ID_Nachweissicherheit = 47
        ID_FundTyp = 48
        ID_GenauigkeitDatum = 49
        ID_GenauigkeitAnzahl = 50
        Duplikate = 51
        Mediendaten = 52
        SystemCodeWithChilds = 53
        ID_BStatus1 = 54
        ID_BStatus2 = 55
        ID_BStatus3 = 56
        ID_BStatus4 = 57
        ID_Fundstatus = 58
        ID_Fundursache = 59
        ID_Fundzustand = 60
        ID_Art_Wirtsvogel = 61
        GUID_Ort = 63
        ID_VerifikationRing = 64
        BirdBase = 65
        BatBase = 66
        GUID_Import = 67
        ID_Geschlecht = 68
        ID_Korrekturtyp = 69
        ID_Bearbeitungsstatus = 70
        Wiedervorlage = 71
        Druckpflicht = 72
        ID_Art_Negativnachweis = 73
        ID_Art_NichtKartiert = 74
        DetailsSQL = 75
        FilterForm = 76
        Last_Beobachtungen_User = 77
        GUID_Import_Ringnummern = 78
        ID_Nachweissicherheit_Erstbewertung = 79
        DBFFileLoaded = 80
        GUID_GeprueftVon = 81
        ID_Traegerbaum = 82
        ID_Deckungsgrad = 83
        GUID_Creator = 84
        GUID_Import_KorrekturInformationen = 85
        GUID_Import_KorrekturElemente = 86
        Datumsbereich = 87
        Datum_Beobachtung = 88
        Datum_Erstellung = 89
        Datum_Aenderung = 90
        KorrekturElemente = 91
        ID_SpezielleGruppe_WithChilds = 92
        Datum_Insert = 93
        SQL_File = 94
        SpatialQuery = 95
    End Enum

    ''' <summary>
    ''' Counts the rows matching the current filter and reports the total both in _RecordsAll and
    ''' through RecordCountFinished; awaiting this method also waits until that event has been
    ''' raised.
    ''' </summary>
    Public Async Function RecordCountStart() As Task

        Dim sql As New StringBuilder
        Dim WhereClause As String = ""

        ' The where clause used for the list may end with an ORDER BY, which must not reach the
        ' COUNT(*) query.
        Dim DefaultWhereClause As String = GetSQLWhereClause(Me.WhereClause, FilterModus)

        sql.Append("SELECT COUNT(*) AS Anzahl")
        sql.Append(GetJoinSQL(FilterModus))
        Dim s As String = DefaultWhereClause.ToUpper
        If s.Contains("ORDER BY") Then
            ' Example: "ID_Art=5 ORDER BY Datum" gives Pos 9, and Substring(0, 8) keeps
            ' "ID_Art=5", dropping the separating space; if the clause starts with ORDER BY, Pos
            ' is 0 and no WHERE is added at all.
            Dim Pos As Integer = s.IndexOf("ORDER BY", StringComparison.OrdinalIgnoreCase)
            If Pos > 0 Then
                WhereClause = DefaultWhereClause.Substring(0, Pos - 1)
            End If
        Else
            WhereClause = DefaultWhereClause
        End If

        ' Only a nonblank clause produces a WHERE, so an unfiltered list counts every row.
        If WhereClause.Trim = "" = False Then
            sql.Append(" WHERE " & WhereClause)
        End If
        ' Trash mode reuses the same query shape against tblTrash, so both qualified column names
        ' and the FROM target are rewritten.
        If _FilterModus = eFilterModus.Papierkorb Then
            sql.Replace("tblDaten.", "tblTrash.")
            sql.Replace("FROM tblDaten", "FROM tblTrash")
        End If
        ' The continuation turns a null or non-numeric scalar into 0 before raising the event, so
        ' handlers always receive an integer.
        Await _App.NetObjects.Access.ExecuteScalarAsync(_App.Database.OLEDBConnection, sql.ToString, _App.Database.OLEDBTransaction).ContinueWith(Sub(t)
                                                                                                                                                     If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(t.Result, "")) Then
                                                                                                                                                         _RecordsAll = CInt(Standard.Components.clsGlobalFunctions.NZ(t.Result, ""))
                                                                                                                                                     Else
                                                                                                                                                         _RecordsAll = 0
                                                                                                                                                     End If
                                                                                                                                                     RaiseEvent RecordCountFinished(_RecordsAll.Value)
                                                                                                                                                 End Sub)

    End Function

End Class
