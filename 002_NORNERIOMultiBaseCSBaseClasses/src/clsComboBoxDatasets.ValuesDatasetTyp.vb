' Checks, adds and clears values in the DataTables behind combo box datasets, with the dataset
' picked by eComboDatasetTyp and the value column named by ValueMember. ExistsValue scans every
' row as trimmed, upper-cased text, while ContainsValue builds a DataTable.Select filter that fits
' the value column's data type. AddValue appends a row with STDTableRow = 0, either copied from
' the row that Me.DataRow finds for the value or built from the raw value for a few types.
' ClearValues removes every row whose STDTableRow is 0, so the rows added by AddValue go with it.
' A shared set of types (Fledermaeuse, BiotoptypenListen, UnklareMeldung, Gebiete_ListView,
' Bundesland, AdministrativeEinheiten_ListView, CheckGroups) skips the lookups and changes in
' ContainsValue, AddValue and ClearValues.
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Controls

Partial Public Class clsComboBoxDatasets

#Region "Suchen"
    ''' <summary>
    ''' Gibt an ob für die angegebene Spalte der Suchwert existiert. Ist nicht abhängig von ContainsValue
    ''' </summary>
    ''' <param name="DataTable"></param>
    ''' <param name="ComboDatasetTyp"></param>
    ''' <param name="SearchValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ExistsValue(ByVal DataTable As DataTable _
              , ByVal ComboDatasetTyp As clsComboBoxDatasets.eComboDatasetTyp _
              , ByVal SearchValue As String) As Boolean

        ' A missing table counts as not found, so callers can pass an unloaded dataset.
        If DataTable Is Nothing Then
            Return False

        Else
            ' The column to compare is whatever ValueMember returns for this dataset type.
            Dim sValueMember As String = ValueMember(ComboDatasetTyp)

            For Each oRow As DataRow In DataTable.Rows
                ' Case and outer spaces are ignored on both sides, so " abc " matches "ABC". A
                ' DBNull cell gives an empty string from ToString, so a blank search value matches
                ' it.
                If oRow(sValueMember).ToString.Trim.ToUpper = SearchValue.Trim.ToUpper Then
                    Return True
                End If
            Next

            ' Reached when no row matched, which includes an empty table.
            Return False
        End If

    End Function

    ''' <summary>
    ''' Gibt an ob die Datentabelle den angegebenen Wert enthält
    ''' </summary>
    ''' <param name="DataTable"></param>
    ''' <param name="ComboDatasetTyp"></param>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ContainsValue(ByVal DataTable As DataTable _
              , ByVal ComboDatasetTyp As clsComboBoxDatasets.eComboDatasetTyp _
              , ByVal Value As String) As Boolean

        ' Unlike ExistsValue, this search goes through Select filters, so the value must first be
        ' made safe for the filter syntax.
        If DataTable Is Nothing Then
            Return False
        Else
            ' These types report True without any lookup, so the value is treated as present for
            ' them.
            Select Case ComboDatasetTyp
                Case eComboDatasetTyp.Fledermaeuse, eComboDatasetTyp.BiotoptypenListen, eComboDatasetTyp.UnklareMeldung, eComboDatasetTyp.Gebiete_ListView, eComboDatasetTyp.Bundesland
                    Return True
                Case eComboDatasetTyp.AdministrativeEinheiten_ListView
                    Return True
                Case eComboDatasetTyp.CheckGroups
                    Return True
            End Select

            ' Single quotes are doubled so that the value can sit inside the quoted filter
            ' literals below, e.g. O'Neil becomes O''Neil.
            Value = Value.Replace("'", "''")

            Dim sValueMember As String = ValueMember(ComboDatasetTyp)
            ' The branch is chosen by the column's .NET type name in lower case, e.g. System.Int32
            ' gives "system.int32". Column types not listed here fall through and return False.
            Dim sDataType As String = DataTable.Columns(sValueMember).DataType.FullName.Trim.ToLower

            Select Case sDataType
                Case "system.guid"
                    ' A blank value is looked up as Guid.Empty, so it gets through the IsGUID
                    ' check.
                    If Value.Trim = "" Then
                        Value = Guid.Empty.ToString
                    End If
                    ' Text that is not a GUID returns False before any filter is built.
                    If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(Value) = False Then
                        Return False
                    End If
                    ' FormatGUID_DataTable formats the GUID for the current
                    ' Application.Database.DBMS, and the result is placed in quotes inside the
                    ' filter.
                    If DataTable.Select(sValueMember & "='" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_DataTable(Value, Application.Database.DBMS) & "'").Length > 0 Then
                        Return True
                    End If
                Case "system.int", "system.int32", "system.int16", "system.int64"
                    ' A blank value is searched as 0.
                    If Value.Trim = "" Then
                        Value = CStr(0)
                    End If
                    ' Non-numeric text returns False before it can reach the unquoted filter
                    ' below.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                        Return False
                    End If
                    ' Numbers go into the filter without quotes; with value column ID_X and value
                    ' "12" the filter is ID_X=12.
                    If DataTable.Select(sValueMember & "=" & Value).Length > 0 Then
                        Return True
                    End If
                Case "system.string"
                    ' DataTable.Select does the comparison, so case sensitivity follows the
                    ' table's CaseSensitive setting.
                    If DataTable.Select(sValueMember & "='" & Value & "'").Length > 0 Then
                        Return True
                    End If
            End Select

            ' Reached when the filter found no row or when the column type has no branch.
            Return False
        End If

    End Function
#End Region


#Region "Prüfen"
    ''' <summary>
    ''' Each member names one combo dataset. The numbers have gaps (33, 45, 52, 54, 76 and 100 are
    ''' not used), so values must not be treated as a continuous range.
    ''' </summary>
    Public Enum eComboDatasetTyp
        Beobachter = 1
        Gebiete_Landschaftstyp = 2
        Gebiete_Gewaessertyp = 3
        Gebiete_KastenTyp = 4
        Region = 5
        Biotop = 6
        Toleranz = 7
        TimeLineTypen = 8
        Fledermaeuse = 9
        Reproduktion = 10
        Nachweistyp = 11
        Alter = 12
        Besatz = 13
        Deckungsgrad = 14
        Einheit = 15
        Flaechendeckung = 16
        Habitat = 17
        BiotoptypenListen = 18
        BatBase_Beringungsorte = 19
        Quartiertyp = 20
        Verhalten = 21
        Koerperseite = 22
        Verletzung = 23
        AktuellerZustand = 24
        UnklareMeldung = 25
        Personentyp = 26
        BatBase_Ringfarbe = 27
        BatBase_Beringer = 28
        Gebiete_ListView = 29
        Ortstypen = 30
        Bundesland = 31
        BatBase_BeringerUndFinder = 32
        Orte = 34
        Quelle = 35
        Sammlung = 36
        Herkunft = 37
        Synchronisation = 38
        Qualitaet = 39
        Verwendung = 40
        Herausgabe = 41
        BatBase_Biotope = 42
        ArtenSpezielleArtengruppe = 43
        LockType = 44
        DummyArt = 46
        Atlas = 47
        FFHArten = 48
        FFHUGs = 49
        FFHTGs = 50
        OrteDetailFields = 51
        Artengruppe = 53
        Kategorie = 55
        Revierstatus = 56
        Material = 57
        JaNein = 58
        Substratzustand = 59
        Substrat = 60
        Stadium = 61
        Wuchsstelle = 62
        Schichten = 63
        Landschaftstyp = 64
        Lage = 65
        Hangplatz = 66
        ID_UF_59 = 67
        Geschlecht = 68
        Benutzer = 69
        EditZusatzmodule = 70
        SpezielleArtengruppe = 71
        Beutegreifer = 72
        Zusatzmodule = 73
        DatenDetailFieldsUser = 74
        DatenDetailFieldsGlobal = 75
        ArtengruppenSuche = 77
        RoteListe = 78
        Natura2000 = 79
        BNatschG = 80
        Datenbankherkunft = 81
        BirdBase_Beringer = 82 'beginn BirdBase
        BirdBase_BeringerUndFinder = 83
        GenauigkeitAnzahl = 84
        Nachweissicherheit = 85
        GenauigkeitDatum = 86
        FundTyp = 87
        BirdBase_Beringungsorte = 88
        BirdBase_Referenzorte = 89
        BirdBase_BStatus_1 = 90
        BirdBase_BStatus_2 = 91
        BirdBase_BStatus_3 = 92
        BirdBase_BStatus_4 = 93
        BirdBase_Zentralen = 94
        RegionTypen = 95
        Sprache = 96
        AdministrativeEinheiten = 97
        BirdBase_BeringerStatus = 98
        BirdBase_BeringerAktivitaet = 99
        BirdBase_BeringerMitteilung = 101
        BirdBase_Ringmaterial = 102
        AdministrativeEinheiten_ListView = 103
        ArtenTyp = 104
        Ringserie = 105
        BirdBase_ArtSonderkennteichen = 106
        BirdBase_InhaltSonderkennteichen = 107
        BirdBase_Ringverwendung = 108
        BirdBase_Verweistyp = 109
        BirdBase_VerifikationRing = 110
        BirdBase_Fundstatus = 111
        BirdBase_AliasTyp = 112
        BirdBase_Fundursache = 113
        BirdBase_Fundzustand = 114
        BirdBase_BeringerGruppen = 115
        BirdBase_BeringerAdressierung = 116
        Korrekturtypen = 117
        BirdBase_Bearbeitungsstatus = 118
        BirdBase_Ringfarben = 119
        Amphibien_Reptilien = 120
        Fische = 121
        Saeugetiere = 122
        Voegel = 123
        Wirbellose = 124
        Pflanzen = 125
        Pilze = 126
        Anrede = 127
        MonitoringReferenz = 128
        AbdruckPosition = 129
        JaNeinOhneNull = 130 'Row Strukturdaten
        Gebiete_Naturraum = 131 'nicht für Combo
        Gebiete_Einzugsgebiet = 132 'nicht für Combo
        Gebiete_Ortsstatus = 133 'nicht für Combo
        Gewaesser = 134
        Gebiete_Biberrevierdetail = 135 'nicht für Combo
        BirdBase_ZentraleAdressierung = 136 'nicht für Combo
        LageImFFHGebiet = 137
        GeographischeEinheiten = 138
        HabidesLaender = 139 'Habides
        HabidesRegionen = 140
        HabidesGrundAusnahmeregelung = 141
        HabidesRechtsgrundlage = 142
        HabidesBeförderungsarten = 143
        HabidesAnordnungOderMethode = 144
        HabidesTaetigkeit = 145
        Territorium_Wolf = 146
        Formular_ID = 147
        KorrekturElementStatus = 148
        FFHUGsUndManagementOrte = 149 ' Dataset: FFHUGs und ManagementOrte in einem Dataset
        DatenAnzahlFields = 150 'für Anzahl der Detailfelder in den jeweiligen Formularen
        Gebiete_Pflanzengesellschaft = 151
        Gebiete_Wasserhaushalt = 152
        Gebiete_Lichtverhaeltnisse = 153
        Gebiete_Exposition = 154
        Gebiete_Nutzung_Intensitaet = 155
        Gebiete_Nutzung = 156
        Gebiete_Beeintraechtigung = 157
        Fischkataster_Stromart = 158
        Fischkataster_Anlass = 159
        Fischkataster_Erfassungstyp = 160
        Fischkataster_ObereFischereibehoerde = 161
        Benutzergruppe = 162
        Gebiete_Verteilung_der_Art = 163
        ArtDerBeobachtung = 164
        Status_Maßnahme = 165
        Traegerbaeume = 166
        Journal_Gefaehrdung = 167
        Journal_Konflikt = 168
        Journal_Massnahme = 169
        FFHLRT = 170
        Gebiete_Verlustgruende = 171
        Gebiete_Meer = 172
        Benutzer_UseHerkuenfte = 173
        Literatur = 174
        Ja = 175
        Nein = 176
        FFHArtengruppen = 177
        Motiv = 178
        Freigabe = 179
        CheckGroups = 180
        FFHKBS = 181 ' criteria lists of the FFH selector (refreshed with it)
        FFHKBSGesamt = 182


        ''' <summary>
        ''' Implicit members continue from the one before them, so Beob_Datenträger is 1 and
        ''' Beob_Ordner is 2. These are the same numbers as Beobachter and Gebiete_Landschaftstyp,
        ''' so any comparison by value treats each pair as equal.
        ''' </summary>
        auto = 0
        Beob_Datenträger
        Beob_Ordner
        ''' <summary>
        ''' Unbekannt shares 0 with auto. The ComboDatasetTyp = Nothing test in CheckReferenz
        ''' matches both.
        ''' </summary>
        Unbekannt = 0
    End Enum

#End Region


#Region "Hinzufügen"
    ''' <summary>
    ''' Fügt einer Datentabelle einen Wert hinzu, falls er nicht bereits vorhanden ist
    ''' </summary>
    ''' <param name="DataTable"></param>
    ''' <param name="ComboDatasetTyp"></param>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddValue(ByRef DataTable As DataTable _
              , ByVal ComboDatasetTyp As clsComboBoxDatasets.eComboDatasetTyp _
              , ByVal Value As String) As Boolean


        ' AddValue only works on a loaded table with a non-blank value; in every other case it
        ' returns False and adds nothing.
        If DataTable Is Nothing Then
            Return False
        ElseIf Value.Trim = "" Then

            Return False
        Else
            ' These types never receive added values, including Kategorie and the Zusatzmodule
            ' lists.
            Select Case ComboDatasetTyp
                Case eComboDatasetTyp.Fledermaeuse, eComboDatasetTyp.BiotoptypenListen, eComboDatasetTyp.UnklareMeldung, eComboDatasetTyp.Gebiete_ListView, eComboDatasetTyp.Bundesland
                    Return False
                Case eComboDatasetTyp.Kategorie, eComboDatasetTyp.EditZusatzmodule, eComboDatasetTyp.Zusatzmodule
                    Return False
                Case eComboDatasetTyp.AdministrativeEinheiten_ListView
                    Return False
                Case eComboDatasetTyp.CheckGroups
                    Return False
            End Select

            'prüfen, ob schon vorhanden
            Dim oDataRow As DataRow = Me.DataRow(ComboDatasetTyp, Value)
            ' oAddRow stays Nothing when no type-specific branch below builds a row, and that
            ' makes the call return False.
            Dim oAddRow As DataRow = Nothing
            ' When Me.DataRow finds no source row for the value, only the types listed below can
            ' build a new row from the raw value.
            If oDataRow Is Nothing Then

                'neu anlegen
                Select Case ComboDatasetTyp
                    Case eComboDatasetTyp.Personentyp
                        ' Adding an empty value array creates a row with column defaults, which
                        ' the With block then fills.
                        oAddRow = DataTable.Rows.Add(New Object() {})
                        With oAddRow
                            ' Value must be the numeric text of an ePersonentyp member. For
                            ' example, "3" stores the description of member 3 as the name and 3 as
                            ' the ID.
                            .Item("Personentyp") = clsEnums.GetEnumDescription(CType(Value, clsEnums.ePersonentyp))
                            .Item("ID_Personentyp") = CInt(Value)


                            ' STDTableRow = 0 marks the row as added at runtime, so ClearValues
                            ' removes it again.
                            .Item("STDTableRow") = 0
                        End With
                    Case eComboDatasetTyp.RegionTypen
                        oAddRow = DataTable.Rows.Add(New Object() {})
                        With oAddRow
                            ' Same scheme as Personentyp: Value is the numeric text of an
                            ' eRegionTyp member and is stored as both the ID and the description.
                            .Item("RegionTyp") = clsEnums.GetEnumDescription(CType(Value, clsEnums.eRegionTyp))
                            .Item("ID_RegionTyp") = CInt(Value)

                            .Item("STDTableRow") = 0
                        End With
                    Case eComboDatasetTyp.Biotop
                        oAddRow = DataTable.Rows.Add(New Object() {})
                        With oAddRow
                            ' The new biotope gets ID 0 and is visible, with the value used as
                            ' both its name and its display text.
                            .Item("ID_BiotopTyp") = 0
                            .Item("Flag_Visible") = True
                            .Item("Biotop") = Value
                            .Item("BiotopText") = Value

                            .Item("STDTableRow") = 0
                        End With
                    Case eComboDatasetTyp.Beutegreifer
                        oAddRow = DataTable.Rows.Add(New Object() {})
                        With oAddRow
                            ' Only the name columns receive the value. IDs are 0, code columns are
                            ' empty and Flag_Visible is False, so the row carries a name but no
                            ' codes.
                            .Item("ID_Art") = 0
                            .Item("Art_Deutsch") = Value 'ACHTUNG
                            .Item("Art_Wissenschaftlich") = Value
                            .Item("Art_Wissenschaftlich_Autor") = Value
                            .Item("Autor") = ""
                            .Item("ID_Kategorie") = 0
                            .Item("ID_Gruppe") = 0
                            .Item("Flag_Visible") = False
                            .Item("Euring") = ""
                            .Item("andere_Schreibweisen") = ""
                            .Item("wwSysCode") = ""
                            .Item("Art_Kuerzel") = ""
                            .Item("SysCode") = ""
                            .Item("BfNCode") = ""
                            .Item("Code_EU") = ""
                            .Item("STDTableRow") = 0
                        End With
                    Case eComboDatasetTyp.Region
                        oAddRow = DataTable.Rows.Add(New Object() {})
                        With oAddRow
                            ' This type and the following ones store the raw value in their single
                            ' display column.
                            .Item("Region") = Value
                            .Item("STDTableRow") = 0
                        End With
                    Case eComboDatasetTyp.Formular_ID
                        oAddRow = DataTable.Rows.Add(New Object() {})
                        With oAddRow
                            .Item("FormularID") = Value
                            .Item("STDTableRow") = 0
                        End With
                    Case eComboDatasetTyp.Gewaesser
                        oAddRow = DataTable.Rows.Add(New Object() {})
                        With oAddRow
                            .Item("Gewaesser") = Value
                            .Item("STDTableRow") = 0
                        End With
                    Case eComboDatasetTyp.Quelle
                        oAddRow = DataTable.Rows.Add(New Object() {})
                        With oAddRow
                            .Item("Quelle") = Value
                            .Item("STDTableRow") = 0
                        End With


                End Select
                ' Types without a branch above cannot be added without a source row.
                If oAddRow Is Nothing Then
                    Return False
                End If
            Else
                'übertragen
                oAddRow = DataTable.Rows.Add(New Object() {})

                ' Columns are copied by name only where both tables have them; columns found only
                ' in the target keep their defaults.
                For Each oDataColumn As DataColumn In oAddRow.Table.Columns
                    If oDataRow.Table.Columns.Contains(oDataColumn.ColumnName) = False Then
                    Else
                        oAddRow.Item(oDataColumn.ColumnName) = oDataRow.Item(oDataColumn.ColumnName)
                    End If
                Next


                ' Whatever STDTableRow the source row carried, the copy is marked as added, so
                ' ClearValues will remove it.
                If oAddRow.Table.Columns.Contains("STDTableRow") = True Then
                    oAddRow.Item("STDTableRow") = 0
                End If

            End If

            ' True means a row was appended, whether it was built from the value or copied from a
            ' source row.
            Return True
        End If


    End Function
#End Region

#Region "Cache Prüfen"
    ''' <summary>
    ''' The value is only screened, not stored. A blank value, the placeholder "- keine Auswahl -"
    ''' (in any case) or a type equal to Nothing, which is enum value 0 (auto or Unbekannt), returns
    ''' False. Otherwise Refresh is called for the type and the result is True.
    ''' </summary>
    Public Function CheckReferenz(ByVal Value As String _
              , ByVal ComboDatasetTyp As clsComboBoxDatasets.eComboDatasetTyp) As Boolean


        If Value.Trim = "" Then
            Return False
        ElseIf Value.Trim.Equals("- keine Auswahl -", StringComparison.OrdinalIgnoreCase) Then
            Return False
        ElseIf ComboDatasetTyp = Nothing Then
            Return False
        Else
            Refresh(ComboDatasetTyp)
            Return True
        End If

    End Function

#End Region

#Region "Cache Leeren"
    Public Function ClearValues(ByRef DataTable As DataTable _
              , ByVal ComboDatasetTyp As clsComboBoxDatasets.eComboDatasetTyp) As Boolean


        ' Without a table there is nothing to clear and the result is False.
        If DataTable Is Nothing Then
            Return False
        Else
            'Prüfen, ob Combo behandelt werden muss
            Select Case ComboDatasetTyp
                ' The skipped types return True without changes, the same set that ContainsValue
                ' treats as always present.
                Case eComboDatasetTyp.Fledermaeuse, eComboDatasetTyp.BiotoptypenListen, eComboDatasetTyp.UnklareMeldung, eComboDatasetTyp.Gebiete_ListView, eComboDatasetTyp.Bundesland
                    Return True
                Case eComboDatasetTyp.AdministrativeEinheiten_ListView
                    Return True
                Case eComboDatasetTyp.CheckGroups
                    Return True
            End Select

            'Alle Datensätze STDTableRow=0 entfernen
            Dim sValueMember As String = ValueMember(ComboDatasetTyp)
            Dim olDataRows() As DataRow
            ' Select first collects the matching rows into an array, so removing rows in the loop
            ' does not change the collection being iterated.
            olDataRows = DataTable.Select("STDTableRow=0")
            For Each oDataRow As DataRow In olDataRows
                DataTable.Rows.Remove(oDataRow)
            Next

            ' After rows are removed the result is False; True comes only from the skipped types
            ' above, so the result does not show whether anything was removed.
            Return False
        End If


    End Function

#End Region

#Region "ColumnContains"
    ''' <summary>
    ''' Column names are matched without regard to case or outer spaces, e.g. " stdtablerow" matches
    ''' STDTableRow.
    ''' </summary>
    Private Function ColumnContains(ByVal oDataTable As DataTable _
     , ByVal sColumnName As String) As Boolean

        For Each oColumn As DataColumn In oDataTable.Columns
            If oColumn.ColumnName.Trim.ToLower = sColumnName.Trim.ToLower Then
                Return True
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Returns the table's own spelling of a matching column name. If no column matches, the input
    ''' comes back unchanged, so the result cannot tell whether the column exists; ColumnContains
    ''' answers that.
    ''' </summary>
    Private Function ColumnName(ByVal oDataTable As DataTable _
               , ByVal sColumnName As String) As String

        For Each oColumn As DataColumn In oDataTable.Columns
            If oColumn.ColumnName.Trim.ToLower = sColumnName.Trim.ToLower Then
                Return oColumn.ColumnName
            End If
        Next

        Return sColumnName

    End Function

#End Region

End Class
