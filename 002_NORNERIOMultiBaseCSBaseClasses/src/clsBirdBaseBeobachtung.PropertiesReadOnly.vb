' Adds computed, read-only views to an observation record of a ringed bird: display texts for sex,
' age, status codes, measurements and ring numbers, observer data looked up in the database, and
' summaries of nest references. Most code texts come from _App.NetObjects.MemoryData.GetValue,
' keyed by a data type, an ID or GUID and a language; where the code checks first, a zero ID or an
' empty GUID becomes an empty string. The nest-reference members all walk ListVerweise, which
' SetVerweise fills lazily. They skip keys listed in _DeleteVerweise and find this bird's own
' entry by matching Zentrale, Ringserie and Ringnummer. ID_Verweistyp, derived that way, then
' decides HasPartner, the counts and the wording of NestverweiseText. Helper objects (Functions,
' FunctionsUpdateZusatzData, Ort) are built on first use and kept in fields.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NetTopologySuite.Geometries
Imports System.Text

Partial Public Class clsBirdBaseBeobachtung

#Region "Fields"

#End Region

#Region "Properties ReadOnly"

    Public ReadOnly Property DataTableZusammenfassung(ByVal CheckRoundSekunde As Boolean) As DataTable
        Get
            ' As a parameterised property this builds a new table on every read, so callers that
            ' need it repeatedly should keep the result.
            Return GetDataTableZusammenfassung(CheckRoundSekunde)
        End Get
    End Property

    Public ReadOnly Property Beobachter_ID_Personentyp As clsEnums.ePersonentyp
        Get
            ' Reads ID_Personentyp from tblBeobachter for the row whose GUID_Beobachter matches.
            ' The GUID is formatted through FormatGUID for the same OLEDB connection the lookup
            ' uses. A missing row or a null field is turned into 0 by NZ, and the result is then
            ' converted to the enum.
            Return NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Personentyp", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), 0, Nothing, True), 0)
        End Get
    End Property

    Public ReadOnly Property Beobachter_Zentrale As String
        Get
            ' Uses the same lookup pattern as Beobachter_ID_Personentyp. The default passed to
            ' DLookup is 0, but NZ falls back to an empty string, so a null field yields "".
            Return NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Zentrale", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), 0, Nothing, True), "")
        End Get
    End Property

    Public ReadOnly Property IsInNest As Boolean
        Get
            ' A bird counts as being in a nest exactly when GUID_Nest is not empty; no other nest
            ' data is checked.
            If GUID_Empty(GUID_Nest) Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Alle Alias, die dem Fundvogel zugewiesen sind sortiert und bereinigt (nicht gelöschte und ohne "Fantasie-Ringnummern")
    ''' </summary>
    Public ReadOnly Property ListAlias As SortedList(Of String, clsRingnummerAlias)
        Get
            ' Fills the list lazily on first access. If SetRingnummerAlias leaves _ListAlias as
            ' Nothing, this returns Nothing and tries again on the next read.
            If _ListAlias Is Nothing Then SetRingnummerAlias()
            Return _ListAlias
        End Get
    End Property

    ''' <summary>
    ''' Alle Verweise, die dem Fundvogel zugewiesen sind sortiert und bereinigt
    ''' </summary>
    Public ReadOnly Property ListVerweise As SortedList(Of String, clsNestVerweis)
        Get
            ' Lazy load as in ListAlias. Every nest-reference member below goes through this
            ' property, so the first of them to run triggers SetVerweise.
            If _ListVerweise Is Nothing Then SetVerweise()
            Return _ListVerweise
        End Get
    End Property

    Public ReadOnly Property DataTableAlias As DataTable
        Get
            ' Unlike the lists, the table is refilled on every read, so each access reflects the
            ' current alias state.
            FillDataTableAlias()
            Return _DataTableAlias
        End Get
    End Property

    Public ReadOnly Property DataTableVerweise(ByVal IncludeBeobachtung As Boolean) As DataTable
        Get
            ' Refilled on every read with the requested IncludeBeobachtung setting. The shared
            ' _DataTableVerweise field always holds the result of the most recent call.
            FillDataTableVerweise(IncludeBeobachtung)
            Return _DataTableVerweise
        End Get
    End Property

#Region "Verweise"

    Public Property ID_Verweistyp As clsEnums.eVerweisTyp
        Get
            ' Searches the references for this bird's own entry. Keys are normalised with
            ' FormatGUID_Std before checking _DeleteVerweise, so entries marked for deletion are
            ' ignored even while still in the list.
            For Each kvp As KeyValuePair(Of String, clsNestVerweis) In ListVerweise
                If _DeleteVerweise.Contains(FormatGUID_Std(kvp.Key)) Then
                    Continue For
                End If
                ' The entry is found by matching Zentrale, Ringserie and Ringnummer, so the first
                ' non-deleted entry carrying this bird's ring decides the type.
                If kvp.Value.Zentrale = Zentrale And kvp.Value.Ringserie = Ringserie And kvp.Value.Ringnummer = Ringnummer Then
                    Return kvp.Value.ID_VerweisTyp
                End If
            Next

            ' Only reached when no own entry exists. Because of this, a value stored through the
            ' setter is visible only until a matching reference appears in ListVerweise.
            Return _ID_Verweistyp_Neu
        End Get
        Set(value As clsEnums.eVerweisTyp)
            ' The setter never changes an existing reference; it only sets the fallback returned
            ' above.
            _ID_Verweistyp_Neu = value
        End Set
    End Property

    Public ReadOnly Property HasPartner As Boolean
        Get
            ' Birds of type Jungvogel never report a partner. For any other type, the answer is
            ' True as soon as one other non-deleted reference is of type Altvogel.
            If ID_Verweistyp = clsEnums.eVerweisTyp.Jungvogel Then Return False
            For Each kvp As KeyValuePair(Of String, clsNestVerweis) In ListVerweise
                If _DeleteVerweise.Contains(FormatGUID_Std(kvp.Key)) Then
                    Continue For
                End If
                ' Skips this bird's own entry so it is not counted as its own partner.
                If kvp.Value.Zentrale = Zentrale And kvp.Value.Ringserie = Ringserie And kvp.Value.Ringnummer = Ringnummer Then
                    Continue For
                End If
                Select Case kvp.Value.ID_VerweisTyp
                    Case clsEnums.eVerweisTyp.Altvogel
                        Return True
                End Select
            Next

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets all Verweise as Text
    ''' </summary>
    Public ReadOnly Property NestverweiseText(ByVal ExcludeKA As Boolean) As String
        Get
            ' Builds a comma-separated list of the other birds in the nest. Each entry's label
            ' depends on both that entry's type and this bird's type. For example, a Jungvogel
            ' entry DEW/X/123 read from an Altvogel gives "DEW X 123 (Elternteil)"; the same entry
            ' read from any other type gives "DEW X 123 (Nestgeschwister)".
            Dim SB As New StringBuilder
            Dim Text As String

            For Each kvp As KeyValuePair(Of String, clsNestVerweis) In ListVerweise
                If _DeleteVerweise.Contains(FormatGUID_Std(kvp.Key)) Then
                    Continue For
                End If
                If kvp.Value.Zentrale = Zentrale And kvp.Value.Ringserie = Ringserie And kvp.Value.Ringnummer = Ringnummer Then
                    Continue For
                End If

                ' The separator is written before the type is examined, so it goes in front of
                ' every entry that passes the two skips above.
                If SB.Length > 0 Then SB.Append(", ")

                Select Case kvp.Value.ID_VerweisTyp
                    Case clsEnums.eVerweisTyp.Jungvogel
                        'JV verweist auf AV
                        If Me.ID_Verweistyp = clsEnums.eVerweisTyp.Altvogel Then
                            Text = " (Elternteil)"
                        Else
                            'JV verweist auf GS
                            Text = " (Nestgeschwister)"
                        End If
                        ' When ExcludeKA is set, a Ringserie of exactly "K.A." is left out, giving
                        ' "Zentrale Ringnummer (label)"; any other series is printed in full.
                        If kvp.Value.Ringserie = "K.A." And ExcludeKA = True Then
                            SB.Append(kvp.Value.Zentrale & " " & kvp.Value.Ringnummer & Text)
                        Else
                            SB.Append(kvp.Value.Zentrale & " " & kvp.Value.Ringserie & " " & kvp.Value.Ringnummer & Text)
                        End If
                    Case clsEnums.eVerweisTyp.Altvogel
                        'AV verweist auf PA oder JV
                        If Me.ID_Verweistyp = clsEnums.eVerweisTyp.Altvogel Then
                            ' Seen from an Altvogel, another Altvogel is labelled as partner; seen
                            ' from any other type, it is labelled as child.
                            Text = " (Partner)"
                        Else
                            Text = " (Kind)"
                        End If
                        If kvp.Value.Ringserie = "K.A." And ExcludeKA = True Then
                            SB.Append(kvp.Value.Zentrale & " " & kvp.Value.Ringnummer & Text)
                        Else
                            SB.Append(kvp.Value.Zentrale & " " & kvp.Value.Ringserie & " " & kvp.Value.Ringnummer & Text)
                        End If
                End Select
            Next

            Return SB.ToString
        End Get
    End Property

    Public ReadOnly Property CountNestgeschwister As Integer
        Get
            ' Counts Jungvogel references other than this bird's own entry. An Altvogel returns 0
            ' at once.
            Dim Count As Integer = 0

            If Me.ID_Verweistyp = clsEnums.eVerweisTyp.Altvogel Then Return 0

            For Each kvp As KeyValuePair(Of String, clsNestVerweis) In ListVerweise
                If _DeleteVerweise.Contains(FormatGUID_Std(kvp.Key)) Then
                    Continue For
                End If
                If kvp.Value.Zentrale = Zentrale And kvp.Value.Ringserie = Ringserie And kvp.Value.Ringnummer = Ringnummer Then
                    Continue For
                End If

                Select Case kvp.Value.ID_VerweisTyp
                    Case clsEnums.eVerweisTyp.Jungvogel
                        Count = Count + 1
                End Select
            Next

            'All Nestgeschwister have a mutual verweis which is not in the nest.
            '-> Only JV have verweise to GS not in the nest (not KV)!
            If Me.ID_Verweistyp = clsEnums.eVerweisTyp.Jungvogel And Count > 0 Then Count = Count + 1

            Return Count
        End Get
    End Property

    Public ReadOnly Property CountPartner As Integer
        Get
            ' Counts other non-deleted Altvogel references whose ID_Fundtyp is not Unbekannt. A
            ' Jungvogel returns 0 at once.
            Dim Count As Integer = 0

            If Me.ID_Verweistyp = clsEnums.eVerweisTyp.Jungvogel Then Return 0

            For Each kvp As KeyValuePair(Of String, clsNestVerweis) In ListVerweise
                If _DeleteVerweise.Contains(FormatGUID_Std(kvp.Key)) Then
                    Continue For
                End If
                'Partner in der Nestzusammenfassungen sind nur solche, die nicht in der Nestzusammenfassung sind!
                If kvp.Value.ID_Fundtyp = clsEnums.eFundTyp.Unbekannt Then
                    Continue For
                End If
                If kvp.Value.Zentrale = Zentrale And kvp.Value.Ringserie = Ringserie And kvp.Value.Ringnummer = Ringnummer Then
                    Continue For
                End If
                Select Case kvp.Value.ID_VerweisTyp
                    Case clsEnums.eVerweisTyp.Altvogel
                        Count = Count + 1
                End Select
            Next

            Return Count
        End Get
    End Property

    Public ReadOnly Property CountKinder As Integer
        Get
            ' Mirrors CountPartner but counts Jungvogel references, with the same skips for
            ' deleted entries, entries with an Unbekannt find type, and this bird's own entry.
            Dim Count As Integer = 0

            If Me.ID_Verweistyp = clsEnums.eVerweisTyp.Jungvogel Then Return 0

            For Each kvp As KeyValuePair(Of String, clsNestVerweis) In ListVerweise
                If _DeleteVerweise.Contains(FormatGUID_Std(kvp.Key)) Then
                    Continue For
                End If
                'Kinder in der Nestzusammenfassungen sind nur solche, die nicht in der Nestzusammenfassung sind!
                If kvp.Value.ID_Fundtyp = clsEnums.eFundTyp.Unbekannt Then
                    Continue For
                End If
                If kvp.Value.Zentrale = Zentrale And kvp.Value.Ringserie = Ringserie And kvp.Value.Ringnummer = Ringnummer Then
                    Continue For
                End If
                Select Case kvp.Value.ID_VerweisTyp
                    Case clsEnums.eVerweisTyp.Jungvogel
                        Count = Count + 1
                End Select
            Next

            Return Count
        End Get
    End Property

#End Region

    Public ReadOnly Property HasUmberingung As Boolean
        Get
            ' True as soon as one non-deleted alias is of type Umberingung. The deletion check
            ' uses _DeleteAlias, with keys normalised through FormatGUID_Std as for the
            ' references.
            For Each kvp As KeyValuePair(Of String, clsRingnummerAlias) In ListAlias
                If _DeleteAlias.Contains(FormatGUID_Std(kvp.Key)) Then
                    Continue For
                End If
                Select Case kvp.Value.ID_AliasTyp
                    Case clsEnums.eAliasTyp.Umberingung
                        Return True
                End Select
            Next

            Return False
        End Get
    End Property

    Public ReadOnly Property Geschlecht As String
        Get
            ' Always returns the German wording. Any value outside the three cases yields an empty
            ' string.
            Select Case ID_Geschlecht
                Case clsEnums.eGeschlecht.Maennlich
                    Return "männlich"
                Case clsEnums.eGeschlecht.Weiblich
                    Return "weiblich"
                Case clsEnums.eGeschlecht.Unbekannt
                    Return "unbekannt"
            End Select

            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Gets sex as Text
    ''' </summary>
    Public ReadOnly Property GeschlechtText(ByVal ID_Sprache As clsEnums.eSprache) As String
        Get
            ' German gets the German word and every other language, including ones without their
            ' own branch, gets English. A sex value outside the three cases yields an empty
            ' string.
            Select Case ID_Geschlecht
                Case clsEnums.eGeschlecht.Maennlich
                    Select Case ID_Sprache
                        Case clsEnums.eSprache.German
                            Return "männlich"
                        Case Else
                            Return "male"
                    End Select
                Case clsEnums.eGeschlecht.Weiblich
                    Select Case ID_Sprache
                        Case clsEnums.eSprache.German
                            Return "weiblich"
                        Case Else
                            Return "female"
                    End Select
                Case clsEnums.eGeschlecht.Unbekannt
                    Select Case ID_Sprache
                        Case clsEnums.eSprache.German
                            Return "unbekannt"
                        Case Else
                            Return "unknown"
                    End Select
            End Select

            Return ""
        End Get
    End Property

    Public ReadOnly Property BStatus1 As String
        Get
            ' These four status texts, VerifikationRingnummer and Qualitaet always ask for German.
            ' Unlike Alter, they pass a zero ID straight to GetValue, so what comes back for 0
            ' depends on that lookup.
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BStatus1, ID_BStatus_1, clsEnums.eSprache.German)
        End Get
    End Property

    Public ReadOnly Property Brutstatus As String
        Get
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Brutstatus, ID_BStatus_2, clsEnums.eSprache.German)
        End Get
    End Property

    Public ReadOnly Property BStatus3 As String
        Get
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BStatus3, ID_BStatus_3, clsEnums.eSprache.German)
        End Get
    End Property

    Public ReadOnly Property BStatus4 As String
        Get
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BStatus4, ID_BStatus_4, clsEnums.eSprache.German)
        End Get
    End Property

    Public ReadOnly Property VerifikationRingnummer As String
        Get
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.VerifikationRingnummer, ID_VerifikationRing, clsEnums.eSprache.German)
        End Get
    End Property

    Public ReadOnly Property Qualitaet As String
        Get
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Qualitaet, ID_Qualitaet, clsEnums.eSprache.German)
        End Get
    End Property

    ''' <summary>
    ''' Gets Type of Specialmark as Text
    ''' </summary>
    Public ReadOnly Property SonderkennzeichenArt(ByVal ID_Sprache As clsEnums.eSprache) As String
        Get
            ' A zero ID means no special mark was recorded, so the lookup is skipped.
            If ID_ArtSonderkennzeichen = 0 Then Return ""
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.SonderkennzeichenArt, ID_ArtSonderkennzeichen, ID_Sprache)
        End Get
    End Property

    ''' <summary>
    ''' Gets Content of Specialmark as Text
    ''' </summary>
    Public ReadOnly Property SonderkennzeichenInhalt(ByVal ID_Sprache As clsEnums.eSprache) As String
        Get
            If ID_InhaltSonderkennzeichen = 0 Then Return ""
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.SonderkennzeichenInhalt, ID_InhaltSonderkennzeichen, ID_Sprache)
        End Get
    End Property

    ''' <summary>
    ''' Gets Tolerance as Text
    ''' </summary>
    Public ReadOnly Property Toleranz As String
        Get
            ' ID_Toleranz is converted with CInt because GetValue takes an Integer ID here; there
            ' is no zero check, unlike GenauigkeitDatum.
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Toleranz, CInt(ID_Toleranz), clsEnums.eSprache.German)
        End Get
    End Property

    ''' <summary>
    ''' Returns species data of the host bird
    ''' </summary>
    Public ReadOnly Property ArtDataWirtsvogel As clsArtData
        Get
            ' Returns whatever _App.NetObjects.ArtData yields for ID_Art_Wirtsvogel, with no check
            ' for a zero ID.
            Return _App.NetObjects.ArtData(ID_Art_Wirtsvogel)
        End Get
    End Property

    ''' <summary>
    ''' Gets Age of Bird as Text
    ''' </summary>
    Public ReadOnly Property Alter As String
        Get
            ' Alter is the German-only form; AlterText below does the same lookup for a chosen
            ' language.
            If ID_Alter = 0 Then Return ""
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Alter, ID_Alter, clsEnums.eSprache.German)
        End Get
    End Property

    ''' <summary>
    ''' Gets Age of Bird as Text
    ''' </summary>
    Public ReadOnly Property AlterText(ByVal ID_Sprache As clsEnums.eSprache) As String
        Get
            If ID_Alter = 0 Then Return ""
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Alter, ID_Alter, ID_Sprache)
        End Get
    End Property

    ''' <summary>
    ''' Gets Status of Nest as Text
    ''' </summary>
    Public ReadOnly Property BrutstatusText(ByVal ID_Sprache As clsEnums.eSprache) As String
        Get
            ' ID_BStatus_2 is the same code Brutstatus shows, but this form returns "" for 0 and
            ' honours the language.
            If ID_BStatus_2 = 0 Then Return ""
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Brutstatus, ID_BStatus_2, ID_Sprache)
        End Get
    End Property

    ''' <summary>
    ''' Gets Accuracy of Date as Text
    ''' </summary>
    Public ReadOnly Property GenauigkeitDatum As String
        Get
            If ID_GenauigkeitDatum = 0 Then Return ""
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitDatum, CInt(ID_GenauigkeitDatum), clsEnums.eSprache.German)
        End Get
    End Property

    ''' <summary>
    ''' Gets Accuracy of Date as Text
    ''' </summary>
    Public ReadOnly Property GenauigkeitDatumText(ByVal ID_Sprache As clsEnums.eSprache) As String
        Get
            If ID_GenauigkeitDatum = 0 Then Return ""
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitDatum, CInt(ID_GenauigkeitDatum), ID_Sprache)
        End Get
    End Property

    Public ReadOnly Property ArtData As clsArtData
        Get
            Return _App.NetObjects.ArtData(ID_Art)
        End Get
    End Property

    ''' <summary>
    ''' Gets observer as Text
    ''' </summary>
    Public ReadOnly Property Beobachter As String
        Get
            ' Beobachter and BeobachterBirdBase ask for different MemoryData types with the same
            ' GUID, so they can produce different texts for one observer.
            If GUID_Empty(GUID_Beobachter) Then Return ""
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, GUID_Beobachter, clsEnums.eSprache.German)
        End Get
    End Property

    Public ReadOnly Property BeobachterBirdBase As String
        Get
            If GUID_Empty(GUID_Beobachter) Then Return ""
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BeobachterBirdBase, GUID_Beobachter, clsEnums.eSprache.German)
        End Get
    End Property

    ''' <summary>
    ''' Gets origin of bird as text
    ''' </summary>
    Public ReadOnly Property Herkunft As String
        Get
            If GUID_Empty(GUID_Herkunft) Then Return ""
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Herkunft, GUID_Herkunft, clsEnums.eSprache.German)
        End Get
    End Property

    Public ReadOnly Property Ort_Ortsbezeichnung As String
        Get
            If GUID_Empty(GUID_Ort) Then Return ""
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Ort, GUID_Ort, clsEnums.eSprache.German)
        End Get
    End Property

    Public ReadOnly Property Point As Point
        Get
            ' A position counts as missing only when both coordinates are exactly 0. A point at
            ' (0, 5) is still created, while a real position at 0,0 reads as Nothing.
            If _xWGS84 = 0 And _yWGS84 = 0 Then Return Nothing

            Return _App.NetObjects.CreatePoint(_xWGS84, _yWGS84)
        End Get
    End Property

    ''' <summary>
    ''' Builds "Zentrale Ringserie Ringnummer" with optional omissions. For example, Zentrale "ZZZ"
    ''' with ReplaceUnbekannteZentrale " abc " starts with "ABC". A Ringserie "K.A." with ExcludeKA
    ''' drops only the series: "DEW K.A. 55" becomes "DEW 55".
    ''' </summary>
    Public Function RingnummerText(ByVal ExcludeKA As Boolean, Optional ByVal ExcludeRU As Boolean = False, Optional ByVal ReplaceUnbekannteZentrale As String = "") As String
        Dim SB As New StringBuilder
        If Me.Zentrale = "ZZZ".Trim.ToUpper And ReplaceUnbekannteZentrale.Trim <> "" Then
            SB.Append(ReplaceUnbekannteZentrale.Trim.ToUpper)
        Else
            SB.Append(Me.Zentrale)
        End If
        Dim found As Boolean = False
        If Me.Ringserie = "K.A." And ExcludeKA = True Then found = True
        ' "R.U." is tested here and again below, so with ExcludeRU both the series and the number
        ' are dropped and only the Zentrale remains.
        If Me.Ringserie = "R.U." And ExcludeRU = True Then found = True
        If found = False Then
            SB.Append(" " & Me.Ringserie)
        End If
        found = False
        If Me.Ringserie = "R.U." And ExcludeRU = True Then found = True
        If found = False Then
            SB.Append(" " & Me.Ringnummer)
        End If
        ' Collapses the double space left by an empty Ringserie. For example, "DEW" + " " + " 123"
        ' becomes "DEW 123". Replace works in one pass over non-overlapping pairs.
        SB.Replace("  ", " ")

        Return SB.ToString
    End Function

    Public ReadOnly Property Functions As clsBirdBaseFunctions
        Get
            ' Created once and reused; KoordinatenText and VectorText both format through this
            ' instance.
            If _Functions Is Nothing Then _Functions = New clsBirdBaseFunctions(_App)
            Return _Functions
        End Get
    End Property

    Public ReadOnly Property FunctionsUpdateZusatzData As clsBirdBaseFunctionsUpdateZusatzData
        Get
            If _FunctionsUpdateZusatzData Is Nothing Then _FunctionsUpdateZusatzData = New clsBirdBaseFunctionsUpdateZusatzData(_App)
            Return _FunctionsUpdateZusatzData
        End Get
    End Property

    Public ReadOnly Property Ort As clsOrt
        Get
            ' Returns Nothing without a place GUID. The cached clsOrt is rebuilt whenever GUID_Ort
            ' no longer matches the one it was loaded for, so changing GUID_Ort never returns a
            ' stale place.
            If GUID_Empty(GUID_Ort) Then Return Nothing
            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, GUID_Ort, False)
            Else
                If GUID_Equal(_Ort.GUID_Ort, GUID_Ort) = False Then
                    _Ort = New clsOrt(_App, GUID_Ort, False)
                End If
            End If

            Return _Ort
        End Get
    End Property

    Public ReadOnly Property FluegellaengeText(ByVal ID_Sprache As clsEnums.eSprache) As String
        Get
            ' Both a missing value and 0 give an empty string, so a zero measurement is never
            ' printed. A language without its own branch falls back to German, e.g. 112 gives
            ' "Flügellänge: 112 mm".
            If Not Fluegellaenge.HasValue Then Return ""
            If Fluegellaenge.Value = 0 Then Return ""

            Select Case ID_Sprache
                Case clsEnums.eSprache.German
                    Return "Flügellänge: " & Fluegellaenge.Value & " mm"
                Case clsEnums.eSprache.English
                    Return "Wing length: " & Fluegellaenge.Value & " mm"
                Case clsEnums.eSprache.French
                    Return "Longueur de l'aile: " & Fluegellaenge.Value & " mm"
                Case clsEnums.eSprache.Spanish
                    Return "Longitud del ala: " & Fluegellaenge.Value & " mm"
                Case Else
                    Return "Flügellänge: " & Fluegellaenge.Value & " mm"
            End Select
        End Get
    End Property

    Public ReadOnly Property GewichtText(ByVal ID_Sprache As clsEnums.eSprache) As String
        Get
            ' Same pattern as FluegellaengeText, with grams as the unit; an unknown language falls
            ' back to German.
            If Not Gewicht.HasValue Then Return ""
            If Gewicht.Value = 0 Then Return ""

            Select Case ID_Sprache
                Case clsEnums.eSprache.German
                    Return "Gewicht: " & Gewicht.Value & " g"
                Case clsEnums.eSprache.English
                    Return "Weigth: " & Gewicht.Value & " g"
                Case clsEnums.eSprache.French
                    Return "Poids: " & Gewicht.Value & " g"
                Case clsEnums.eSprache.Spanish
                    Return "Peso: " & Gewicht.Value & " g"
                Case Else
                    Return "Gewicht: " & Gewicht.Value & " g"
            End Select
        End Get
    End Property

    Public ReadOnly Property FettText(ByVal ID_Sprache As clsEnums.eSprache) As String
        Get
            ' Fett has no unit, so only the label changes; a missing or zero value gives "".
            If Not Fett.HasValue Then Return ""
            If Fett.Value = 0 Then Return ""

            Select Case ID_Sprache
                Case clsEnums.eSprache.German
                    Return "Fett: " & Fett.Value
                Case clsEnums.eSprache.English
                    Return "Fat: " & Fett.Value
                Case clsEnums.eSprache.French
                    Return "Graisse: " & Fett.Value
                Case clsEnums.eSprache.Spanish
                    Return "Gordo: " & Fett.Value
                Case Else
                    Return "Fett: " & Fett.Value
            End Select
        End Get
    End Property

    Public ReadOnly Property MuskelText(ByVal ID_Sprache As clsEnums.eSprache) As String
        Get
            ' Like FettText, no unit is appended and a missing or zero value gives "".
            If Not Muskel.HasValue Then Return ""
            If Muskel.Value = 0 Then Return ""

            Select Case ID_Sprache
                Case clsEnums.eSprache.German
                    Return "Muskel: " & Muskel.Value
                Case clsEnums.eSprache.English
                    Return "Muscle: " & Muskel.Value
                Case clsEnums.eSprache.French
                    Return "Muscle: " & Muskel.Value
                Case clsEnums.eSprache.Spanish
                    Return "Músculo: " & Muskel.Value
                Case Else
                    Return "Muskel: " & Muskel.Value
            End Select
        End Get
    End Property

    Public ReadOnly Property TeilfederlaengeText(ByVal ID_Sprache As clsEnums.eSprache) As String
        Get
            ' Same pattern as FluegellaengeText, in millimetres, with German as the fallback
            ' language.
            If Not Teilfederlaenge.HasValue Then Return ""
            If Teilfederlaenge.Value = 0 Then Return ""

            Select Case ID_Sprache
                Case clsEnums.eSprache.German
                    Return "Teilfederlänge: " & Teilfederlaenge.Value & " mm"
                Case clsEnums.eSprache.English
                    Return "third primery: " & Teilfederlaenge.Value & " mm"
                Case clsEnums.eSprache.French
                    Return "Longueur partielle du ressort: " & Teilfederlaenge.Value & " mm"
                Case clsEnums.eSprache.Spanish
                    Return "Longitud parcial del resorte: " & Teilfederlaenge.Value & " mm"
                Case Else
                    Return "Teilfederlänge: " & Teilfederlaenge.Value & " mm"
            End Select
        End Get
    End Property

#End Region

#Region "Properties"

    Public Function KoordinatenText(ByVal Notation As Standard.GIS.clsFunctions.eNotationGeographischeKoordinaten, ByVal CheckRoundSekunde As Boolean) As String
        Dim CheckRough As Boolean

        ' Rough formatting is requested only when CheckRoundSekunde is set and ID_Toleranz is
        ' above 1. For example, a tolerance of 2 gives True, while 1 or 0 gives False. With
        ' CheckRoundSekunde False, the uninitialised Boolean stays False.
        If CheckRoundSekunde Then
            If ID_Toleranz > 1 Then
                CheckRough = True
            Else
                CheckRough = False
            End If
        End If

        Return Functions.GetKoordinatenText(_xWGS84, _yWGS84, Notation, CheckRough)
    End Function

    Public Function VectorText(ByVal ShowVectorAsMeter As Boolean, ByVal ShowVectorAsGrad As Boolean, ByVal UseShortDirections As Boolean) As String
        ' Without a place there is nothing to measure the vector from, so "" is returned even if
        ' _Vector_Meter and _Vector_Grad hold values.
        If GUID_Empty(GUID_Ort) Then Return ""

        Return Functions.GetVectorText(_Vector_Meter, _Vector_Grad, ShowVectorAsMeter, ShowVectorAsGrad, UseShortDirections)
    End Function

#End Region

#Region "Change Properties"
    ''' <summary>
    ''' Plain flags with no side effects. The setter stores the value as given; nothing here derives
    ''' it from other fields.
    ''' </summary>
    Public Property HasChangesSonderkennzeichen As Boolean
        Set(value As Boolean)
            _HasChangesSonderkennzeichen = value
        End Set
        Get
            Return _HasChangesSonderkennzeichen
        End Get
    End Property
    Public Property HasChanges As Boolean
        Set(value As Boolean)
            _HasChanges = value
        End Set
        Get
            Return _HasChanges
        End Get
    End Property
#End Region

End Class
