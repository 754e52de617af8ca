' Maps the text shown for an observation's related records to the key stored on the record, and
' back again. Each getter first calls FillJoinData. It then returns a cached display text or, if
' none is cached yet, reads that text once from its lookup table by the stored ID or GUID and
' keeps it. Each setter turns a typed name into a key by querying the same table and assigns that
' key through the matching ID property; when no row matches, the key stays as it was. Atlas
' differs: it is keyed by GUID, resolves names through clsAtlas and keeps an unmatched name
' pending in _JoinChanges. All lookups run on the OLE DB connection and transaction held by _App,
' with its command timeout.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums

Partial Public Class clsBeobachtung

#Region "Public Datenbankfelder"

#End Region

#Region "Join-Felder"
    ''' <summary>
    ''' Display name of the atlas the observation points to through _GUID_Atlas. A typed name that
    ''' matches no atlas is kept in _JoinChanges under the key "Atlas". The getter returns it until
    ''' a matching name is set, so the record can carry atlas text that has no row yet.
    ''' </summary>
    Public Property Atlas As String
        Get
            ' Runs on every read, ahead of the pending-name and cache checks below, so those
            ' checks see the state it leaves behind.
            FillJoinData()
            ' A pending unmatched name takes precedence over both the cached text and the GUID
            ' lookup, and it is returned trimmed.
            If _JoinChanges.ContainsKey("Atlas") Then
                Return _JoinChanges.Item("Atlas").ToString.Trim
            Else
                ' Nothing means not loaded yet. An empty string counts as a loaded result and is
                ' not queried again.
                If _Atlas Is Nothing Then
                    ' Looks the atlas name up by GUID, formatted for the current connection. NZ
                    ' turns a missing row or a null value into an empty string, which then stays
                    ' cached in _Atlas.
                    _Atlas = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Atlas", "tblAtlas", "GUID_Atlas=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Atlas, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                End If
                Return _Atlas
            End If
        End Get
        Set(value As String)
            ' With no cached name there is nothing to compare against. Every assignment therefore
            ' runs the lookup and marks the record changed, even when the name equals the stored
            ' one.
            If _Atlas Is Nothing Then
                ' clsAtlas is built from the trimmed name, and an ID_Atlas above 0 is taken to
                ' mean the atlas exists.
                Dim A As New clsAtlas(_App, value.ToString.Trim)
                If A.ID_Atlas > 0 Then
                    ' A stale pending name is dropped so the getter falls back to the GUID-based
                    ' name again.
                    If _JoinChanges.ContainsKey("Atlas") Then _JoinChanges.Remove("Atlas")
                    ' Assigned through the GUID_Atlas property, not the field, with the GUID in
                    ' standard format.
                    Me.GUID_Atlas = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(A.GUID_Atlas)
                Else
                    ' The key is removed before Add so that it exists at most once and Add never
                    ' meets an existing entry.
                    If _JoinChanges.ContainsKey("Atlas") Then
                        _JoinChanges.Remove("Atlas")
                    End If
                    ' Example: setting " Atlas X " when no such atlas exists stores "Atlas X" here
                    ' and blanks _GUID_Atlas directly, so the next read returns "Atlas X".
                    _JoinChanges.Add("Atlas", value.Trim)
                    _GUID_Atlas = ""
                End If
                ' Set in both branches, whether or not the name matched an atlas.
                _HasChanges = True
            Else
                ' Names are compared trimmed, so "Atlas A " and "Atlas A" do not count as a change
                ' and cause no lookup, unless a typed name is still pending.
                If _Atlas.Trim <> value.Trim OrElse _JoinChanges.ContainsKey("Atlas") Then
                    ' Same resolution as the uncached branch above: a found atlas replaces the
                    ' GUID, and an unknown name becomes the pending text.
                    Dim A As New clsAtlas(_App, value.ToString.Trim)
                    If A.ID_Atlas > 0 Then
                        If _JoinChanges.ContainsKey("Atlas") Then
                            _JoinChanges.Remove("Atlas")
                        End If
                        Me.GUID_Atlas = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(A.GUID_Atlas)
                    Else
                        If _JoinChanges.ContainsKey("Atlas") Then
                            _JoinChanges.Remove("Atlas")
                        End If
                        ' The typed name replaces any earlier pending one, and the GUID is cleared
                        ' so the record no longer points at the previous atlas.
                        _JoinChanges.Add("Atlas", value.Trim)
                        _GUID_Atlas = ""
                    End If
                    ' Reached only when the trimmed names differ or a name was pending. An
                    ' unchanged name leaves _HasChanges as it was.
                    _HasChanges = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Habitat text for _ID_Habitat. The getter caches it, and the setter takes a name and changes
    ''' ID_Habitat only when tblHabitat has a row for that name.
    ''' </summary>
    Public Property Habitat As String
        Get
            FillJoinData()
            ' Loaded at most once while _Habitat holds a value. A missing row caches an empty
            ' string, which is not looked up again.
            If _Habitat Is Nothing Then
                _Habitat = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Habitat", "tblHabitat", "ID_Habitat=" & _ID_Habitat, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
            End If
            Return _Habitat
        End Get
        Set(value As String)
            ' Trimmed comparison: a name that differs only by outer spaces triggers no lookup.
            If _Habitat.Trim <> value.Trim Then
                'Habitat suche------------------
                Dim mID As Integer
                ' On MySQL and Oracle both sides are wrapped in UPPER, so the match ignores case.
                ' Other systems compare the text as given, leaving case handling to the database's
                ' own collation.
                Select Case _App.Database.DBMS
                    Case eDBMS.eMySQL, eDBMS.eOracle
                        ' Single quotes are doubled so the name stays one SQL string literal: it's
                        ' becomes 'it''s'. LIKE gets no added wildcards, so it matches the whole
                        ' name, but a % or _ inside the name still acts as a wildcard.
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Habitat", "tblHabitat", "UPPER(Habitat) LIKE UPPER('" & value.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                    Case Else
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Habitat", "tblHabitat", "Habitat LIKE '" & value.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                End Select
                ' NZ yields 0 when nothing matches. An unknown name therefore leaves ID_Habitat
                ' untouched and the setter returns without any signal. This setter does not change
                ' the cached _Habitat text itself.
                If mID > 0 Then
                    ID_Habitat = mID
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same read-and-resolve pattern as Habitat, against tblMaterial and _ID_Material.
    ''' </summary>
    Public Property Material As String
        Get
            FillJoinData()
            If _Material Is Nothing Then
                _Material = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Material", "tblMaterial", "ID_Material=" & _ID_Material, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
            End If
            Return _Material
        End Get
        Set(value As String)
            ' Only a trimmed difference starts the lookup, so reassigning the current name costs
            ' no query.
            If _Material.Trim <> value.Trim Then
                Dim mID As Integer
                Select Case _App.Database.DBMS
                    Case eDBMS.eMySQL, eDBMS.eOracle
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Material", "tblMaterial", "UPPER(Material) LIKE UPPER('" & value.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                    Case Else
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Material", "tblMaterial", "Material LIKE '" & value.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                End Select
                ' An unmatched name is ignored, and ID_Material keeps its old value.
                If mID > 0 Then
                    ID_Material = mID
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as Habitat, against tblBesatz and _ID_Besatz, including the case-insensitive
    ''' LIKE on MySQL and Oracle.
    ''' </summary>
    Public Property Besatz As String
        Get
            FillJoinData()
            If _Besatz Is Nothing Then
                _Besatz = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Besatz", "tblBesatz", "ID_Besatz=" & _ID_Besatz, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
            End If
            Return _Besatz
        End Get
        Set(value As String)
            If _Besatz.Trim <> value.Trim Then
                Dim mID As Integer
                Select Case _App.Database.DBMS
                    Case eDBMS.eMySQL, eDBMS.eOracle
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Besatz", "tblBesatz", "UPPER(Besatz) LIKE UPPER('" & value.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                    Case Else
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Besatz", "tblBesatz", "Besatz LIKE '" & value.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                End Select
                ' As with Habitat, 0 means no row matched, and ID_Besatz is left unchanged.
                If mID > 0 Then
                    ID_Besatz = mID
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern against tblRevierstatus, except that the setter matches by equality instead of
    ''' LIKE.
    ''' </summary>
    Public Property Revierstatus As String
        Get
            FillJoinData()
            If _Revierstatus Is Nothing Then
                _Revierstatus = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Revierstatus", "tblRevierstatus", "ID_Revierstatus=" & _ID_Revierstatus, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
            End If
            Return _Revierstatus
        End Get
        Set(value As String)
            If _Revierstatus.Trim <> value.Trim Then
                Dim mID As Integer
                Select Case _App.Database.DBMS
                    Case eDBMS.eMySQL, eDBMS.eOracle
                        ' With = instead of LIKE, % and _ in the name are matched literally. Case
                        ' is still ignored only on MySQL and Oracle.
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Revierstatus", "tblRevierstatus", "UPPER(Revierstatus)=UPPER('" & value.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)

                    Case Else
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Revierstatus", "tblRevierstatus", "Revierstatus='" & value.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                End Select
                If mID > 0 Then
                    ID_Revierstatus = mID
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unit text for _ID_Einheit from tblEinheiten. The setter also accepts the unit's Kuerzel
    ''' column as input.
    ''' </summary>
    Public Property Einheit As String
        Get
            FillJoinData()
            If _Einheit Is Nothing Then
                _Einheit = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Einheit", "tblEinheiten", "ID_Einheit=" & _ID_Einheit, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
            End If
            Return _Einheit
        End Get
        Set(value As String)
            If _Einheit.Trim <> value.Trim Then
                Dim mID As Integer
                Select Case _App.Database.DBMS
                    Case eDBMS.eMySQL, eDBMS.eOracle
                        ' Matches the name against either Einheit or Kuerzel, so both the short
                        ' form and the full name resolve to an ID_Einheit. The getter still
                        ' returns the Einheit column, not the Kuerzel.
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Einheit", "tblEinheiten", "UPPER(Einheit) LIKE UPPER('" & value.Trim.Replace("'", "''") & "') OR UPPER(Kuerzel) LIKE UPPER('" & value.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                    Case Else
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Einheit", "tblEinheiten", "Einheit LIKE '" & value.Trim.Replace("'", "''") & "' OR Kuerzel LIKE '" & value.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                End Select
                ' A value matching neither column leaves ID_Einheit unchanged.
                If mID > 0 Then
                    ID_Einheit = mID
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same equality-based pattern as Revierstatus, against tblVerwendung and _ID_Verwendung.
    ''' </summary>
    Public Property Verwendung As String
        Get
            FillJoinData()
            If _Verwendung Is Nothing Then
                _Verwendung = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Verwendung", "tblVerwendung", "ID_Verwendung=" & _ID_Verwendung, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
            End If
            Return _Verwendung
        End Get
        Set(value As String)
            If _Verwendung.Trim <> value.Trim Then
                Dim mID As Integer
                Select Case _App.Database.DBMS
                    Case eDBMS.eMySQL, eDBMS.eOracle
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Verwendung", "tblVerwendung", "UPPER(Verwendung)=UPPER('" & value.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)

                    Case Else
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Verwendung", "tblVerwendung", "Verwendung='" & value.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                End Select
                ' 0 from NZ means no match, and ID_Verwendung is left as it was.
                If mID > 0 Then
                    ID_Verwendung = mID
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same equality-based pattern, against tblHerausgabegenauigkeit and _ID_Herausgabegenauigkeit.
    ''' </summary>
    Public Property Herausgabegenauigkeit As String
        Get
            FillJoinData()
            If _Herausgabegenauigkeit Is Nothing Then
                _Herausgabegenauigkeit = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Herausgabegenauigkeit", "tblHerausgabegenauigkeit", "ID_Herausgabegenauigkeit=" & _ID_Herausgabegenauigkeit, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
            End If
            Return _Herausgabegenauigkeit
        End Get
        Set(value As String)
            If _Herausgabegenauigkeit.Trim <> value.Trim Then
                Dim mID As Integer
                Select Case _App.Database.DBMS
                    Case eDBMS.eMySQL, eDBMS.eOracle
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Herausgabegenauigkeit", "tblHerausgabegenauigkeit", "UPPER(Herausgabegenauigkeit)=UPPER('" & value.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                    Case Else
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Herausgabegenauigkeit", "tblHerausgabegenauigkeit", "Herausgabegenauigkeit='" & value.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                End Select
                If mID > 0 Then
                    ID_Herausgabegenauigkeit = mID
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same equality-based pattern, against tblQuartiertyp and _ID_Quartiertyp.
    ''' </summary>
    Public Property Quartiertyp As String
        Get
            FillJoinData()
            If _Quartiertyp Is Nothing Then
                _Quartiertyp = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Quartiertyp", "tblQuartiertyp", "ID_Quartiertyp=" & _ID_Quartiertyp, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
            End If
            Return _Quartiertyp
        End Get
        Set(value As String)
            If _Quartiertyp.Trim <> value.Trim Then
                Dim mID As Integer
                Select Case _App.Database.DBMS
                    Case eDBMS.eMySQL, eDBMS.eOracle
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Quartiertyp", "tblQuartiertyp", "UPPER(Quartiertyp)=UPPER('" & value.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)

                    Case Else
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Quartiertyp", "tblQuartiertyp", "Quartiertyp='" & value.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                End Select
                If mID > 0 Then
                    ID_Quartiertyp = mID
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same equality-based pattern, against tblStadium and _ID_Stadium.
    ''' </summary>
    Public Property Stadium As String
        Get
            FillJoinData()
            If _Stadium Is Nothing Then
                _Stadium = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Stadium", "tblStadium", "ID_Stadium=" & _ID_Stadium, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
            End If
            Return _Stadium
        End Get
        Set(value As String)
            If _Stadium.Trim <> value.Trim Then
                Dim mID As Integer
                Select Case _App.Database.DBMS
                    Case eDBMS.eMySQL, eDBMS.eOracle
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Stadium", "tblStadium", "UPPER(Stadium)=UPPER('" & value.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                    Case Else
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Stadium", "tblStadium", "Stadium='" & value.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                End Select
                If mID > 0 Then
                    ID_Stadium = mID
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same equality-based pattern, against tblSubstratzustand and _ID_Substratzustand.
    ''' </summary>
    Public Property Substratzustand As String
        Get
            FillJoinData()
            If _Substratzustand Is Nothing Then
                _Substratzustand = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Substratzustand", "tblSubstratzustand", "ID_Substratzustand=" & _ID_Substratzustand, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
            End If
            Return _Substratzustand
        End Get
        Set(value As String)
            If _Substratzustand.Trim <> value.Trim Then
                Dim mID As Integer
                Select Case _App.Database.DBMS
                    Case eDBMS.eMySQL, eDBMS.eOracle
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Substratzustand", "tblSubstratzustand", "UPPER(Substratzustand)=UPPER('" & value.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                    Case Else
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Substratzustand", "tblSubstratzustand", "Substratzustand='" & value.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                End Select
                If mID > 0 Then
                    ID_Substratzustand = mID
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Traegerbaum values are kept in tblUserRefList rather than in a table of their own. Entries
    ''' are read as ItemValue, keyed by ID_URef and limited to rows with ID_UF=132.
    ''' </summary>
    Public Property Traegerbaum As String
        Get
            FillJoinData()
            If _Traegerbaum Is Nothing Then
                ' The ID and the ID_UF filter must both match. An ID_URef stored under another
                ' ID_UF gives an empty string, which is then cached.
                _Traegerbaum = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & _ID_Traegerbaum & " AND ID_UF=132", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
            End If
            Return _Traegerbaum
        End Get
        Set(value As String)
            If _Traegerbaum.Trim <> value.Trim Then
                Dim mID As Integer
                Select Case _App.Database.DBMS
                    Case eDBMS.eMySQL, eDBMS.eOracle
                        ' The ID_UF filter keeps a name from resolving to an entry of another list
                        ' that happens to share the same ItemValue.
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "UPPER(ItemValue)=UPPER('" & value.Trim.Replace("'", "''") & "') AND ID_UF=132", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                    Case Else
                        mID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ItemValue='" & value.Trim.Replace("'", "''") & "' AND ID_UF=132", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                End Select
                ' As elsewhere, 0 means no match, and ID_Traegerbaum stays unchanged.
                If mID > 0 Then
                    ID_Traegerbaum = mID
                End If
            End If
        End Set
    End Property

#End Region

End Class
