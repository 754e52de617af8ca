' Represents a bird observation record and derives read-only values and display texts from it: a
' reduced copy, the first live alias entries, family links, coordinates and location, status texts
' and decoded colour-mark descriptions. Data comes from the record's own properties and from its
' alias and nest-link collections, and entries whose normalised key is in a deletion list are
' skipped. Most texts call into _App for a database lookup, a combo dataset, memory reference data
' or GIS formatting. Several texts build on each other: SonderkennzeichenTextKomplett uses
' SonderkennzeichenText, which uses SonderkennzeichenDecodeText, and OrtsangabenText uses
' yWGS84Text and xWGS84Text.
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class clsBirdBaseBeobachtung

    ''' <summary>
    ''' Shared application object behind every lookup in this class; Copy passes it to the new
    ''' instance's constructor, so the copy reads from the same connection and transaction.
    ''' </summary>
    Private _App As clsApplication
    Private _Beobachtung As clsBeobachtung
    Private _Ort As clsOrt
    Private _Functions As clsBirdBaseFunctions
    Private _FunctionsUpdateZusatzData As clsBirdBaseFunctionsUpdateZusatzData
    Private _Art As clsArt

    ''' <summary>
    ''' SortedList keeps entries ordered by their string key, so "first" in the alias lookups below
    ''' means first in key order among entries that are not deleted.
    ''' </summary>
    Private _ListAlias As SortedList(Of String, clsRingnummerAlias)
    Private _DataTableAlias As DataTable

    Private _ListVerweise As SortedList(Of String, clsNestVerweis)
    Private _DataTableVerweise As DataTable

    Private _DataTableZusammenfassung As DataTable

    ''' <summary>
    ''' Nullable so that an unknown date stays distinct from a real one; Copy sets
    ''' DatumWiedervorlage back to Nothing.
    ''' </summary>
    Private _Datum As Nullable(Of DateTime)
    Private _DatumWiedervorlage As Nullable(Of DateTime)

    ''' <summary>
    ''' Nullable measurements keep "not measured" distinct from a measured zero.
    ''' </summary>
    Private _Gewicht As Nullable(Of Double)
    Private _Teilfederlaenge As Nullable(Of Double)
    Private _Fluegellaenge As Nullable(Of Double)
    Private _Fett As Nullable(Of Integer)
    Private _Muskel As Nullable(Of Integer)

    '* Only used while nesting wizard, note: Verweise loaded by global list "NestVerweise"

    '* only used during nesting or separation of an egg/pulli-liste
    Private _Brutnummer As Nullable(Of Integer)
    ''' <summary>
    ''' Brutnummer and AnzahlUnberingt are carried over by Copy, so a copied record keeps its brood
    ''' context.
    ''' </summary>
    Private _AnzahlUnberingt As Nullable(Of Integer)

    '* Only used while processing data in bf2005

    Public ReadOnly Property GUID_Alias_Deleted As List(Of String)
        Get
            ' Returns the list instance itself, so adding a normalised GUID here hides that alias
            ' from FirstZusatzring and FirstUmberingung on their next read.
            Return _DeleteAlias
        End Get
    End Property

    ''' <summary>
    ''' Returns the list instance itself; Familienangaben skips every nest link whose normalised key
    ''' appears in it.
    ''' </summary>
    Public ReadOnly Property GUID_Verweis_Deleted As List(Of String)
        Get
            Return _DeleteVerweise
        End Get
    End Property

    Public Property Code_Beringer_SDF As String
        Get
            Return _Code_Beringer_SDF
        End Get
        Set(value As String)
            _Code_Beringer_SDF = value
        End Set
    End Property

    Public ReadOnly Property Point_Beringung As NetTopologySuite.Geometries.Point
        Get
            ' Runs a separate DLookup for each coordinate, taking the row of this ring with
            ' Fundtyp Beringung; doubling single quotes keeps the ring text a single SQL string
            ' literal, and NZ is given 0 as the fallback.
            Dim X As Double = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "xWGS84", "tblDaten", "ID_Fundtyp=" & clsEnums.eFundTyp.Beringung & " AND RingnummerText='" & Me.RingnummerText(False, False, "").Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            Dim Y As Double = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "yWGS84", "tblDaten", "ID_Fundtyp=" & clsEnums.eFundTyp.Beringung & " AND RingnummerText='" & Me.RingnummerText(False, False, "").Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            ' Built fresh on each read, so two reads run four lookups in total.
            Return _App.NetObjects.CreatePoint(X, Y)
        End Get
    End Property

    ''' <summary>
    ''' These counters and flags only return their backing fields; nothing in this part of the class
    ''' changes them.
    ''' </summary>
    Public ReadOnly Property CountDruckpflicht As Integer
        Get
            Return _CountDruckpflicht
        End Get
    End Property

    Public ReadOnly Property CountErrors As Integer
        Get
            Return _CountErrors
        End Get
    End Property

    Public ReadOnly Property Flag_DruckstatusValid As Boolean
        Get
            Return _Flag_DruckstatusValid
        End Get
    End Property

    Public ReadOnly Property Flag_DataValid As Boolean
        Get
            Return _Flag_DataValid
        End Get
    End Property

    Public ReadOnly Property Flag_KorrekturDataValid As Boolean
        Get
            Return _Flag_KorrekturDataValid
        End Get
    End Property

    Public ReadOnly Property KontrolllisteItem As clsKontrolllisteItem
        Get
            ' Not cached: every read calls GetKontrolllisteItem again.
            Return GetKontrolllisteItem()
        End Get
    End Property

    Public ReadOnly Property Copy As clsBirdBaseBeobachtung
        Get
            ' Builds a new record with the observation data but without identity fields:
            ' Aktenzeichen and database origin are cleared, the follow-up date is Nothing and
            ' ID_Vorgang is 0. Alias and nest-link collections are not assigned here.
            Dim Beob As New clsBirdBaseBeobachtung(_App)

            With Beob
                .Aktenzeichen = ""
                .GUID_Datenbankherkunft = ""
                .Bemerkung = Me.Bemerkung
                .Datum = Me.Datum
                .DatumWiedervorlage = Nothing
                .Fluegellaenge = Me.Fluegellaenge
                .Gewicht = Me.Gewicht
                .GUID_Ort = Me.GUID_Ort
                .GUID_Beobachter = Me.GUID_Beobachter
                .GUID_Herkunft = Me.GUID_Herkunft
                .ID_Alter = Me.ID_Alter
                .ID_Art = Me.ID_Art
                .ID_Art_Wirtsvogel = Me.ID_Art_Wirtsvogel
                .ID_BStatus_1 = Me.ID_BStatus_1
                .ID_BStatus_2 = Me.ID_BStatus_2
                .ID_BStatus_3 = Me.ID_BStatus_3
                .ID_BStatus_4 = Me.ID_BStatus_4
                .ID_ArtSonderkennzeichen = Me.ID_ArtSonderkennzeichen
                .ID_Fundstatus = Me.ID_Fundstatus
                .ID_Bearbeitungsstatus = Me.ID_Bearbeitungsstatus
                .ID_FundTyp = Me.ID_FundTyp
                .ID_Fundursache = Me.ID_Fundursache
                .ID_Fundzustand = Me.ID_Fundzustand
                .ID_GenauigkeitAnzahl = Me.ID_GenauigkeitAnzahl
                .ID_GenauigkeitDatum = Me.ID_GenauigkeitDatum
                .ID_Geschlecht = Me.ID_Geschlecht
                .ID_InhaltSonderkennzeichen = Me.ID_InhaltSonderkennzeichen
                .ID_Qualitaet = Me.ID_Qualitaet
                .ID_Toleranz = Me.ID_Toleranz
                .ID_VerifikationRing = Me.ID_VerifikationRing
                .ID_Vorgang = 0
                .Ortsbezeichnung = Me.Ortsbezeichnung
                .Ringnummer = Me.Ringnummer
                .Ringserie = Me.Ringserie
                .Sonderkennzeichen = Me.Sonderkennzeichen
                .Teilfederlaenge = Me.Teilfederlaenge
                .Vector_Grad = Me.Vector_Grad
                .Vector_Meter = Me.Vector_Meter
                .xWGS84 = Me.xWGS84
                .yWGS84 = Me.yWGS84
                .Zentrale = Me.Zentrale

                .AnzahlUnberingt = Me.AnzahlUnberingt
                .Brutnummer = Me.Brutnummer
            End With

            ' Only Umberingung is rewritten; a copy of a Beringung or Wiederfund keeps its
            ' Fundtyp.
            Select Case Beob.ID_FundTyp
                Case clsEnums.eFundTyp.Umberingung
                    'überschreibe das Ereignis Umberingung durch ein Ereignis Wiederfund
                    Beob.ID_FundTyp = clsEnums.eFundTyp.Wiederfund
            End Select

            Return Beob

        End Get
    End Property

    Public ReadOnly Property FirstZusatzring As clsRingnummerAlias
        Get
            ' Keys go through FormatGUID_Std before the Contains check, so entries in _DeleteAlias
            ' must be in that normalised form to take effect; returns Nothing when no live
            ' Zusatzring exists.
            For Each AliasItem In ListAlias
                If _DeleteAlias.Contains(FormatGUID_Std(AliasItem.Key)) Then Continue For
                Select Case AliasItem.Value.ID_AliasTyp
                    Case clsEnums.eAliasTyp.Zusatzring
                        Return AliasItem.Value
                End Select
            Next
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property FirstUmberingung As clsRingnummerAlias
        Get
            ' Same scan as FirstZusatzring, but returns the first live alias of type Umberingung,
            ' or Nothing.
            For Each AliasItem In ListAlias
                If _DeleteAlias.Contains(FormatGUID_Std(AliasItem.Key)) Then Continue For
                Select Case AliasItem.Value.ID_AliasTyp
                    Case clsEnums.eAliasTyp.Umberingung
                        Return AliasItem.Value
                End Select
            Next
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Gibt die Familienangaben als Text zurück
    ''' </summary>
    ''' <param name="OnlyVerweise">Bei <c>True</c> werden nur Vögel, die direkt mit diesem Vogel verbunden sind, ausgelesen</param>
    ''' <param name="UseShortText">Bei <c>True</c> wird shortText zurückgegeben; sonst eine ausführliche Liste</param>
    ''' <param name="UseSDFFormat">Bei <c>True</c> wird das SDF-Format verwendet (kein Leerzeichen zwischen Zentrale-Serie-Nummer)</param>
    ''' <returns>Liste der verbundenen Vögel als String zurück</returns>
    Public ReadOnly Property Familienangaben(ByVal OnlyVerweise As Boolean, ByVal UseShortText As Boolean, ByVal UseSDFFormat As Boolean) As String
        Get

            ' Young and adult rings are collected separately because the labels later depend on
            ' which group they are in and on this bird's own Verweistyp.
            Dim ListDataJV As New List(Of clsRingnummerData)
            Dim ListDataAV As New List(Of clsRingnummerData)
            Dim RingnummerData As clsRingnummerData
            Dim TextJV As String
            Dim TextAV As String

            Dim sb As New System.Text.StringBuilder
            ' Set only for rings other than this bird, so a group whose list holds only the bird's
            ' own ring produces no text.
            Dim JungvogelFound As Boolean = False
            Dim AltvogelFound As Boolean = False

            '* Lade Liste aller Vögel, die mit diesem direkt oder indirekt verknüpft sind
            For Each NestItem As KeyValuePair(Of String, clsNestVerweis) In ListVerweise
                ' Deleted links are skipped by normalised key, so they count toward neither group.
                If _DeleteVerweise.Contains(FormatGUID_Std(NestItem.Key)) Then Continue For
                ' With OnlyVerweise the bird's own ring is dropped before its type is checked, so
                ' the texts name only other birds.
                If NestItem.Value.Zentrale = Zentrale AndAlso NestItem.Value.Ringserie = Ringserie AndAlso NestItem.Value.Ringnummer = Ringnummer Then
                    If OnlyVerweise = True Then Continue For
                End If
                Select Case NestItem.Value.ID_VerweisTyp
                    Case clsEnums.eVerweisTyp.Jungvogel
                        If NestItem.Value.Zentrale = Zentrale AndAlso NestItem.Value.Ringserie = Ringserie AndAlso NestItem.Value.Ringnummer = Ringnummer Then
                            '* Current Ring is Jungvogel
                            If Not ID_Verweistyp = clsEnums.eVerweisTyp.Jungvogel Then
                                Exit Select '* Write own ring only if verweistyp = Jungvogel
                            End If
                        Else
                            ' Any other young bird is enough to allow the young group to be
                            ' printed.
                            JungvogelFound = True
                        End If
                        ' Only the three ring parts are copied; the rest of the link is not needed
                        ' for the text.
                        RingnummerData = New clsRingnummerData
                        With RingnummerData
                            .Zentrale = NestItem.Value.Zentrale
                            .Ringserie = NestItem.Value.Ringserie
                            .Ringnummer = NestItem.Value.Ringnummer
                        End With
                        ListDataJV.Add(RingnummerData)
                    Case clsEnums.eVerweisTyp.Altvogel
                        If NestItem.Value.Zentrale = Zentrale AndAlso NestItem.Value.Ringserie = Ringserie AndAlso NestItem.Value.Ringnummer = Ringnummer Then
                            '* Current Ring is Altvogel
                            If Not ID_Verweistyp = clsEnums.eVerweisTyp.Altvogel Then
                                Exit Select '* Write own ring only if verweistyp = Altvogel
                            End If
                        Else
                            AltvogelFound = True
                        End If
                        ' Same copy as for young birds, but into the adult list.
                        RingnummerData = New clsRingnummerData
                        With RingnummerData
                            .Zentrale = NestItem.Value.Zentrale
                            .Ringserie = NestItem.Value.Ringserie
                            .Ringnummer = NestItem.Value.Ringnummer
                        End With
                        ListDataAV.Add(RingnummerData)
                End Select
            Next

            '* Erzeuge Text der gefundenen Vögel
            TextJV = Functions.GetRingnummernText(ListDataJV, UseSDFFormat)
            ' Both lists are turned into text with the same SDF setting; an empty list is checked
            ' by the Length tests below.
            TextAV = Functions.GetRingnummernText(ListDataAV, UseSDFFormat)

            '* Schreibe in Resultstring
            Select Case ID_Verweistyp
                ' For an adult bird, other adults are labelled as partner (short "P:") and young
                ' as children ("J:"). Example: an adult with one partner and two young, short text
                ' gives "P:" plus the partner text, ";", then "J:" plus the young text and ";".
                ' Any Verweistyp other than the two handled here returns an empty string.
                Case clsEnums.eVerweisTyp.Altvogel
                    If TextAV.Length > 0 AndAlso AltvogelFound = True Then
                        If UseShortText = True Then
                            sb.Append("P:")
                            sb.Append(TextAV)
                            sb.Append(";")
                        Else
                            ' A newline is added only between segments, so long text never starts
                            ' with one.
                            If sb.Length > 0 Then sb.Append(vbNewLine)
                            sb.Append(TextAV)
                            sb.Append(" (Partner)")
                        End If
                    End If
                    If TextJV.Length > 0 AndAlso JungvogelFound = True Then
                        If UseShortText = True Then
                            sb.Append("J:")
                            sb.Append(TextJV)
                            sb.Append(";")
                        Else
                            If sb.Length > 0 Then sb.Append(vbNewLine)
                            sb.Append(TextJV)
                            sb.Append(" (Kinder)")
                        End If
                    End If
                ' For a young bird, adults are parents ("E:") and young are nest siblings ("N:").
                ' Example: a young bird linked to itself, one sibling and one parent; without
                ' OnlyVerweise the N: text holds both its own ring and the sibling, with
                ' OnlyVerweise only the sibling.
                Case clsEnums.eVerweisTyp.Jungvogel
                    If TextAV.Length > 0 AndAlso AltvogelFound = True Then
                        If UseShortText = True Then
                            sb.Append("E:")
                            sb.Append(TextAV)
                            sb.Append(";")
                        Else
                            If sb.Length > 0 Then sb.Append(vbNewLine)
                            sb.Append(TextAV)
                            sb.Append(" (Eltern)")
                        End If
                    End If
                    If TextJV.Length > 0 AndAlso JungvogelFound = True Then
                        If UseShortText = True Then
                            sb.Append("N:")
                            sb.Append(TextJV)
                            sb.Append(";")
                        Else
                            If sb.Length > 0 Then sb.Append(vbNewLine)
                            sb.Append(TextJV)
                            sb.Append(" (Nestgeschwister)")
                        End If
                    End If
            End Select

            Return sb.ToString

        End Get
    End Property

    Public ReadOnly Property BirdBaseRingnummer As clsBirdBaseRingnummer
        Get
            ' A new object on each read; setting its parts does not change this record.
            Dim Ring As New clsBirdBaseRingnummer(_App)
            Ring.Zentrale = Zentrale
            Ring.Ringserie = Ringserie
            Ring.Ringnummer = Ringnummer
            Return Ring
        End Get
    End Property

    Public ReadOnly Property xWGS84Text(ByVal CheckRoundSekunde As Boolean) As String
        Get
            Dim Ergebnis As String
            Dim Rundung As Boolean
            Rundung = False
            ' Rounding to seconds applies only when asked for and ID_Toleranz exceeds 1; And
            ' evaluates both operands, which has no side effect here.
            If CheckRoundSekunde = True And ID_Toleranz > 1 Then
                Rundung = True
            End If
            ' Removes all blanks and turns a doubled apostrophe into a double quote, so a
            ' formatter result of 12° 30' 15'' becomes 12°30'15". The x and y texts differ only in
            ' the third formatter argument (False here, True for y).
            Ergebnis = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(xWGS84, NORNERIO.Standard.GIS.clsFunctions.eNotationGeographischeKoordinaten.Grad_Minute_Sekunde, False, Rundung).Replace(" ", "").Replace("''", """")
            Return Ergebnis
        End Get
    End Property

    Public ReadOnly Property yWGS84Text(ByVal CheckRoundSekunde As Boolean) As String
        Get
            Dim Ergebnis As String
            Dim Rundung As Boolean
            Rundung = False
            If CheckRoundSekunde = True And ID_Toleranz > 1 Then
                Rundung = True
            End If
            ' Same formatting as xWGS84Text, but passes True as the third formatter argument.
            Ergebnis = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(yWGS84, NORNERIO.Standard.GIS.clsFunctions.eNotationGeographischeKoordinaten.Grad_Minute_Sekunde, True, Rundung).Replace(" ", "").Replace("''", """")
            Return Ergebnis
        End Get
    End Property

    Public ReadOnly Property RingGewechseltText(ByVal ExcludeKA As Boolean) As String
        Get
            Dim sb As New System.Text.StringBuilder

            ' Reads DataTableAlias rows rather than ListAlias, so the _DeleteAlias list plays no
            ' part in this text; rows with a null type count as 0 and are ignored.
            For Each AliasItem As DataRow In DataTableAlias.Rows
                Select Case NZ(AliasItem("ID_AliasTyp"), 0)
                    Case clsEnums.eAliasTyp.Umberingung
                        If sb.Length > 0 Then sb.Append(", ")
                        If ExcludeKA = True Then
                            ' With ExcludeKA every occurrence of the literal "K.A." is removed,
                            ' and the ", " separator stays even if an entry becomes empty.
                            sb.Append(NZ(AliasItem("RingnummerText"), "").ToString.Replace("K.A.", ""))
                        Else
                            sb.Append(NZ(AliasItem("RingnummerText"), ""))
                        End If
                End Select
            Next

            Return sb.ToString

        End Get
    End Property

    Public ReadOnly Property RingZusaetzlichText(ByVal ExcludeKA As Boolean) As String
        Get
            Dim sb As New System.Text.StringBuilder

            ' Same join as RingGewechseltText, but for Zusatzring rows.
            For Each AliasItem As DataRow In DataTableAlias.Rows
                Select Case NZ(AliasItem("ID_AliasTyp"), 0)
                    Case clsEnums.eAliasTyp.Zusatzring
                        If sb.Length > 0 Then sb.Append(", ")
                        If ExcludeKA = True Then
                            sb.Append(NZ(AliasItem("RingnummerText"), "").ToString.Replace("K.A.", ""))
                        Else
                            sb.Append(NZ(AliasItem("RingnummerText"), ""))
                        End If
                End Select
            Next

            Return sb.ToString

        End Get
    End Property

    Public ReadOnly Property SonderkennzeichenDecodeText(ByVal ID_Sprache As clsEnums.eSprache) As String
        Get
            Dim Ergebnis As String = ""
            Dim Daten As String
            Dim TableColors As DataTable
            Dim NewValue As String
            Dim ItemLen As Integer = 0
            Dim MaxValue As Integer = 0
            Dim TextLI As String = ""
            Dim TextRE As String = ""
            Dim TextSchrift As String = ""
            Dim TextAlt As String = ""

            ' Upper-cased so the marker tokens and colour codes are matched in one case; the regex
            ' match below is case-sensitive.
            Daten = Me.Sonderkennzeichen.ToUpper

            ' A blank mark gives an empty result before any table is loaded.
            If Daten.Trim = "" Then Return ""

            ' Only German gets its own labels; every other language, French and Spanish included,
            ' uses the English ones.
            Select Case ID_Sprache
                Case clsEnums.eSprache.German
                    TextLI = "Links"
                    TextRE = "Rechts"
                    TextSchrift = "Schrift: "
                    TextAlt = " (Alt: "
                Case Else
                    TextLI = "left"
                    TextRE = "right"
                    TextSchrift = "fontcolor: "
                    TextAlt = " (old: "
            End Select

            ' Side markers become bracketed labels and "[ALT:" becomes " (Alt: "; brackets are
            ' turned back into parentheses at the end, so "(LI) AB [ALT: CD]" ends as "(Links)
            ' <text of AB>  (Alt: <text of CD>)".
            Daten = Daten.Replace("(LI)", "[" & TextLI & "]")
            Daten = Daten.Replace("(RE)", "[" & TextRE & "]")
            Daten = Daten.Replace("[ALT:", TextAlt)
            TableColors = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Ringfarben, False, 0, clsEnums.eAddInType.Unbekannt, "", "")

            ' First pass finds the longest (ItemLen) and shortest (MaxValue) non-empty code
            ' length; MaxValue starting at 0 lets the first code set it.
            For Each ItemColor As DataRow In TableColors.Rows
                If NZ(ItemColor("ItemValue"), "").ToString.Length = 0 Then Continue For
                If NZ(ItemColor("ItemValue"), "").ToString.Length > ItemLen Then ItemLen = NZ(ItemColor("ItemValue"), "").ToString.Length
                If NZ(ItemColor("ItemValue"), "").ToString.Length < MaxValue OrElse MaxValue = 0 Then MaxValue = NZ(ItemColor("ItemValue"), "").ToString.Length
            Next
            ' Codes are replaced from longest to shortest so that a longer code is replaced before
            ' a shorter code that is part of it can match.
            For I = ItemLen To MaxValue Step -1
                For Each ItemColor As DataRow In TableColors.Rows
                    If Not NZ(ItemColor("ItemValue"), "").ToString.Length = I Then Continue For
                    If NZ(ItemColor("ItemValue"), "").ToString.Trim.ToUpper = "XX" Then Continue For
                    Select Case ID_Sprache
                        Case clsEnums.eSprache.German
                            Ergebnis = NZ(ItemColor("ItemValue_German"), "")
                        Case clsEnums.eSprache.English
                            Ergebnis = NZ(ItemColor("ItemValue_English"), "")
                        Case clsEnums.eSprache.French
                            Ergebnis = NZ(ItemColor("ItemValue_French"), "")
                        Case clsEnums.eSprache.Spanish
                            Ergebnis = NZ(ItemColor("ItemValue_Spanish"), "")
                    End Select
                    NewValue = NZ(ItemColor("ItemValue"), "").ToString
                    ' The lookarounds stop a code from matching inside a longer run of letters, so
                    ' "AB" in "ABC" is left alone; Escape makes any special characters in the code
                    ' literal.
                    Daten = System.Text.RegularExpressions.Regex.Replace(Daten, "(?<![A-Za-z])" & System.Text.RegularExpressions.Regex.Escape(NewValue) & "(?![A-Za-z])", Ergebnis)
                Next
            Next

            ' Restores parentheses for the side labels and closes the "(Alt:" part opened above.
            Daten = Daten.Replace("[", "(")
            Daten = Daten.Replace("]", ")")

            Return Daten
        End Get
    End Property

    Public ReadOnly Property SonderkennzeichenText(ByVal ID_Sprache As clsEnums.eSprache) As String
        Get
            ' Only this blank check sits in front of the decoding; the language choice is passed
            ' straight through.
            If Me.Sonderkennzeichen.Trim = "" Then
                Return ""
            Else
                Return SonderkennzeichenDecodeText(ID_Sprache)
            End If
        End Get
    End Property

    Public ReadOnly Property SonderkennzeichenTextKomplett(ByVal ID_Sprache As clsEnums.eSprache) As String
        Get
            Dim sb As New System.Text.StringBuilder
            Dim Text As String

            ' Type, content and decoded mark are each trimmed and placed on their own line; if the
            ' type text is empty, the result begins with a newline.
            Text = SonderkennzeichenArt(ID_Sprache).Trim
            If Text <> "" Then sb.Append(Text)

            Text = SonderkennzeichenInhalt(ID_Sprache).Trim
            If Text <> "" Then sb.Append(vbNewLine & Text)

            Text = SonderkennzeichenText(ID_Sprache).Trim
            If Text <> "" Then sb.Append(vbNewLine & Text)

            Return sb.ToString

        End Get
    End Property

    Public ReadOnly Property StatusText(ByVal ID_Sprache As clsEnums.eSprache) As String
        Get
            Dim sb As New System.Text.StringBuilder
            Dim Text As String

            ' Fundstatus, Fundursache and Fundzustand are resolved in that order from UserRefList;
            ' an ID of 0 or a blank text adds nothing, and the lines are separated by newlines.
            If Me.ID_Fundstatus <> 0 Then
                Text = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, Me.ID_Fundstatus, ID_Sprache)
                If Text.Trim <> "" Then
                    If sb.Length > 0 Then sb.Append(vbNewLine)
                    sb.Append(Text)
                End If
            End If

            If Me.ID_Fundursache <> 0 Then
                Text = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, Me.ID_Fundursache, ID_Sprache)
                If Text.Trim <> "" Then
                    If sb.Length > 0 Then sb.Append(vbNewLine)
                    sb.Append(Text)
                End If
            End If

            If Me.ID_Fundzustand <> 0 Then
                Text = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, Me.ID_Fundzustand, ID_Sprache)
                If Text.Trim <> "" Then
                    If sb.Length > 0 Then sb.Append(vbNewLine)
                    sb.Append(Text)
                End If
            End If

            Return sb.ToString

        End Get
    End Property

    Public ReadOnly Property OrtsangabenText(ByVal ID_Sprache As clsEnums.eSprache, ByVal CheckRoundSekunde As Boolean) As String
        Get

            Dim sb As New System.Text.StringBuilder
            Dim Text As String

            sb.Clear()
            sb.Append(OrtsbezeichnungOrt)
            ' Distance bands: under 500 gives exact metres, e.g. "350 m"; 500 to 999 gives "1 km";
            ' otherwise kilometres rounded by Math.Round, which rounds halves to even, so 2600
            ' gives "3 km" and 2500 gives "2 km".
            If Me.Vector_Meter > 0 Then
                Dim sm As String
                Select Case Me.Vector_Meter
                    Case Is < 500
                        sm = Me.Vector_Meter & " m"
                    Case Is < 1000
                        sm = "1 km"
                    Case Else
                        sm = Math.Round(Me.Vector_Meter / 1000, 0) & " km"
                End Select
                ' The direction text comes from Vector_Grad and is added only when a distance
                ' exists.
                sb.Append(" (" & sm & " " & _App.NetObjects.GISFunctions.GetDirectionText(CDbl(Me.Vector_Grad), False) & ")")
            End If

            sb.Append(vbNewLine)
            ' Regions are resolved for the observation date; the second line is Kreis followed by
            ' ", Bundesland" if that exists.
            Text = Ort.FirstRegion_DatumText(clsEnums.eRegionTyp.Kreis, ID_Sprache, Me.Datum)
            If Text.Trim <> "" Then
                sb.Append(Text)
                Dim TextBundesland As String = Ort.FirstRegion_DatumText(clsEnums.eRegionTyp.Bundesland, ID_Sprache, Me.Datum)
                If TextBundesland.Trim <> "" Then sb.Append(", " & TextBundesland)
                sb.Append(vbNewLine)
            End If

            'Für altes Datum
            If Text.Trim = "" Then
                ' Runs only when there is no Kreis: EuringRegion with Bundesland, or else
                ' Bundesland alone, which still ends with a newline even when it is blank.
                Text = Ort.FirstRegion_DatumText(clsEnums.eRegionTyp.EuringRegion, ID_Sprache, Me.Datum)
                If Text.Trim <> "" Then
                    sb.Append(Text)
                    Text = Ort.FirstRegion_DatumText(clsEnums.eRegionTyp.Bundesland, ID_Sprache, Me.Datum)
                    If Text.Trim <> "" Then sb.Append(", " & Text)
                    sb.Append(vbNewLine)
                Else
                    Text = Ort.FirstRegion_DatumText(clsEnums.eRegionTyp.Bundesland, ID_Sprache, Me.Datum)
                    sb.Append(Text)
                    sb.Append(vbNewLine)
                End If
            End If

            ' Coordinates are written y first, then x, both with the same rounding rule.
            sb.Append(yWGS84Text(CheckRoundSekunde) & " " & xWGS84Text(CheckRoundSekunde))
            sb.Append(vbNewLine)
            ' Country closes the text, with no trailing newline.
            Text = Ort.FirstRegion_DatumText(clsEnums.eRegionTyp.Land, ID_Sprache, Me.Datum)
            If Text.Trim <> "" Then sb.Append(Text)

            Return sb.ToString

        End Get
    End Property

End Class
