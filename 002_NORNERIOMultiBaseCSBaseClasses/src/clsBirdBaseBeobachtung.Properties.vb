' Holds the editable fields of one observation record: ring identification, place, date, coded
' attributes and measurements. It also tracks whether any of them changed after loading. Most
' setters normalise the input, compare it with the current getter value through Is_Equal or
' GUID_Equal, and only on a real difference store it and raise a change flag, so storing code can
' skip untouched records. The ring-alias and special-mark setters raise
' _HasChangesSonderkennzeichen instead of _HasChanges, and the flight and time-difference values
' raise no flag at all. Linked objects (observation, species, nest reference, ringer found from
' the ring) are built or queried on first read and cached in private fields, and CanStore asks the
' open database whether a new ringing record would duplicate a ring.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses.Functions

Partial Public Class clsBirdBaseBeobachtung

    ''' <summary>
    ''' Returns False only for a ringing record that has not been stored yet, when the same ring
    ''' number and series under any alias of the same centre already exist as a ringing in tblDaten
    ''' or tblTrash. Every other record returns True without touching the database, including
    ''' already stored rows and non-ringing finds. The two counts are added, so a single match in
    ''' either table is enough to block storing.
    ''' </summary>
    Public ReadOnly Property CanStore As Boolean
        Get
            If ID_FundTyp = clsEnums.eFundTyp.Beringung Then
                ' The raw field is tested rather than the formatted getter. The GUID setters store
                ' "" for every empty GUID, so a record that never received a key is treated as new
                ' here.
                If _GUID_Daten.Trim = "" Then
                    ' SQL Server Compact and MySQL get UPPER on both sides, so case is ignored
                    ' inside the SQL itself. Every other DBMS falls to Case Else and uses the
                    ' database's plain LIKE comparison.
                    Select Case _App.Database.DBMS
                        Case Enums.eDBMS.eSQLServerCompact, Enums.eDBMS.eSQLServerCompact, Enums.eDBMS.eMySQL
                            ' Single quotes inside the ring values are doubled before they go into
                            ' the literal, e.g. ring number AB'1 becomes 'AB''1', which keeps the
                            ' statement well formed. The centre code is resolved through
                            ' ZentraleByCode to the alias list used in the IN clause, so a ring
                            ' stored under another alias of the same centre still counts. Both
                            ' DCount calls run on the shared connection and the current
                            ' transaction, using the application's command timeout.
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "UPPER(Ringnummer) LIKE UPPER('" & Ringnummer.Replace("'", "''") & "') AND UPPER(Ringserie) LIKE UPPER('" & Ringserie.Replace("'", "''") & "') AND UPPER(Zentrale) IN (" & _App.NetObjects.BirdBaseZentralen.ZentraleByCode(Zentrale).Zentrale_Alias_InSQL(True) & ") AND ID_AddIn=14 AND ID_FundTyp=" & clsEnums.eFundTyp.Beringung, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) + _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "UPPER(Ringnummer) LIKE UPPER('" & Ringnummer.Replace("'", "''") & "') AND UPPER(Ringserie) LIKE UPPER('" & Ringserie.Replace("'", "''") & "') AND UPPER(Zentrale) IN (" & _App.NetObjects.BirdBaseZentralen.ZentraleByCode(Zentrale).Zentrale_Alias_InSQL(True) & ") AND ID_AddIn=14 AND ID_FundTyp=" & clsEnums.eFundTyp.Beringung, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then Return False
                        Case Else
                            ' Same pair of counts as the branch above, built without UPPER, so
                            ' whether case matters depends on the database's default LIKE
                            ' behaviour.
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "Ringnummer LIKE '" & Ringnummer.Replace("'", "''") & "' AND Ringserie LIKE '" & Ringserie.Replace("'", "''") & "' AND Zentrale IN (" & _App.NetObjects.BirdBaseZentralen.ZentraleByCode(Zentrale).Zentrale_Alias_InSQL(True) & ") AND ID_AddIn=14 AND ID_FundTyp=" & clsEnums.eFundTyp.Beringung, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) + _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "Ringnummer LIKE '" & Ringnummer.Replace("'", "''") & "' AND Ringserie LIKE '" & Ringserie.Replace("'", "''") & "' AND Zentrale IN (" & _App.NetObjects.BirdBaseZentralen.ZentraleByCode(Zentrale).Zentrale_Alias_InSQL(True) & ") AND ID_AddIn=14 AND ID_FundTyp=" & clsEnums.eFundTyp.Beringung, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then Return False
                    End Select
                End If
            End If
            ' Reached for non-ringing records, for records that already carry a key, and for new
            ' ringings with no duplicate found.
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Gets the Beobachtung.
    ''' </summary>
    ''' <value>
    ''' The Beobachtung.
    ''' </value>
    Public ReadOnly Property Beobachtung As clsBeobachtung
        Get
            ' The observation object is created once from the current GUID_Daten and then reused.
            ' On later reads it is only given the new key when GUID_Daten has changed, so the same
            ' instance is returned throughout the lifetime of this record.
            If _Beobachtung Is Nothing Then
                _Beobachtung = New clsBeobachtung(_App, GUID_Daten)
            Else
                ' GUID_Equal is used instead of string equality, so a key differing only in
                ' formatting does not trigger a reassignment.
                If Not Standard.Components.clsGlobalFunctions.GUID_Equal(_Beobachtung.GUID_Daten, GUID_Daten) Then _Beobachtung.GUID_Daten = GUID_Daten
            End If
            Return _Beobachtung
        End Get
    End Property

    ''' <summary>
    ''' Gets the Art.
    ''' </summary>
    ''' <value>
    ''' The Art.
    ''' </value>
    Public ReadOnly Property Art As clsArt
        Get
            ' Unlike Beobachtung, the species object is replaced by a fresh clsArt whenever its ID
            ' no longer matches ID_Art. A change of ID_Art therefore shows on the next read, and
            ' any earlier reference to the old object stays unchanged.
            If _Art Is Nothing Then
                _Art = New clsArt(_App, ID_Art)
            Else
                If _Art.ID_Art <> ID_Art Then _Art = New clsArt(_App, ID_Art)
            End If
            Return _Art
        End Get
    End Property

    ''' <summary>
    ''' Raw key as assigned, with "" standing for no key. It is read through GUID_Daten, which
    ''' returns it in standard GUID format.
    ''' </summary>
    Private _GUID_Daten As String = ""
    Public Property GUID_Daten() As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
        End Get
        Set(ByVal Value As String)
            ' Any value that GUID_Empty treats as empty is stored as "", giving the empty case a
            ' single form that CanStore and GUID_Nest can test. The comparison uses GUID_Equal
            ' against the formatted getter, so the same GUID in a different spelling counts as no
            ' change.
            If Standard.Components.clsGlobalFunctions.GUID_Empty(Value) Then Value = ""
            If Standard.Components.clsGlobalFunctions.GUID_Equal(Value, GUID_Daten) Then Exit Property
            _GUID_Daten = Value

            _HasChanges = True
        End Set
    End Property

    Private _GUID_Nest As String = ""
    Private _GUID_Nest_IsSet As Boolean = False
    Public Property GUID_Nest() As String
        Get
            ' Without a record key there is nothing to look up, so "" is returned and the cache
            ' flag stays unset. A read after a key has been assigned will therefore still query.
            If GUID_Empty(GUID_Daten) Then Return ""
            If _GUID_Nest_IsSet Then
                Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Nest)
            Else
                ' The first read with a key queries tblNestVerweise once for the linked nest, and
                ' a missing row yields "" through NZ. The answer is cached by _GUID_Nest_IsSet,
                ' and the GUID_Daten setter does not clear that flag.
                _GUID_Nest = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Nest", "tblNestVerweise", "GUID_Daten=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "").ToString
                _GUID_Nest_IsSet = True
                Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Nest)
            End If
        End Get
        Set(value As String)
            ' Assigning a value marks it as loaded, so no database lookup follows. It is stored as
            ' given, without the empty-GUID normalisation the other GUID setters apply, and it
            ' raises no change flag.
            _GUID_Nest = value
            _GUID_Nest_IsSet = True
        End Set
    End Property

    Private _GUID_Daten_Insert As String = ""
    Public Property GUID_Daten_Insert() As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten_Insert)
        End Get
        Set(ByVal Value As String)
            ' Same normalise-then-compare pattern as GUID_Daten: empty GUIDs become "", and an
            ' equal GUID in different formatting leaves the record unchanged.
            If Standard.Components.clsGlobalFunctions.GUID_Empty(Value) Then Value = ""
            If Standard.Components.clsGlobalFunctions.GUID_Equal(Value, GUID_Daten_Insert) Then Exit Property
            _GUID_Daten_Insert = Value
            _HasChanges = True
        End Set
    End Property

    Private _GUID_Datenbankherkunft As String = ""
    Public Property GUID_Datenbankherkunft() As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Datenbankherkunft)
        End Get
        Set(ByVal Value As String)
            ' Same pattern again, so a repeated assignment of the stored origin key never marks
            ' the record as modified.
            If Standard.Components.clsGlobalFunctions.GUID_Empty(Value) Then Value = ""
            If Standard.Components.clsGlobalFunctions.GUID_Equal(Value, GUID_Datenbankherkunft) Then Exit Property
            _GUID_Datenbankherkunft = Value
            _HasChanges = True
        End Set
    End Property
        Private _Ringnummer As String = ""
    Public Property Ringnummer() As String
        Get
            ' The getter trims and upper-cases again, so even a raw value set by other code in the
            ' class reads in normalised form.
            Return _Ringnummer.ToUpper.Trim
        End Get
        Set(ByVal Value As String)
            ' The value is trimmed and upper-cased before both the comparison and the store, so "
            ' ab123 " is kept and returned as "AB123", and a later assignment of "ab123" is no
            ' change. Value must not be Nothing, because ToUpper is called on it directly.
            ' CanStore and GUID_Beobachter_Ring build their lookups from these normalised values.
            If Is_Equal(Value.ToUpper.Trim, Ringnummer) Then Exit Property
            _Ringnummer = Value.ToUpper.Trim
            _HasChanges = True
        End Set
    End Property
    Private _Aktenzeichen As String = ""
    Public Property Aktenzeichen() As String
        Get
            Return _Aktenzeichen
        End Get
        Set(ByVal Value As String)
            ' Stored verbatim, so any difference in case or whitespace counts as a change, unlike
            ' the ring fields.
            If Is_Equal(Value, Aktenzeichen) Then Exit Property
            _Aktenzeichen = Value
            _HasChanges = True
        End Set
    End Property
    Private _Ringserie As String = ""
    Public Property Ringserie() As String
        Get
            Return _Ringserie.ToUpper.Trim
        End Get
        Set(ByVal Value As String)
            ' Normalised exactly like Ringnummer: trimmed, upper-cased, and Nothing is not
            ' accepted.
            If Is_Equal(Value.ToUpper.Trim, Ringserie) Then Exit Property
            _Ringserie = Value.ToUpper.Trim
            _HasChanges = True
        End Set
    End Property

    Private _Zentrale As String = ""
    Public Property Zentrale() As String
        Get
            Return _Zentrale.ToUpper.Trim
        End Get
        Set(ByVal Value As String)
            ' Normalised like the ring fields. The normalised code is what CanStore passes to
            ' ZentraleByCode to find the centre's aliases.
            If Is_Equal(Value.ToUpper.Trim, Zentrale) Then Exit Property
            _Zentrale = Value.ToUpper.Trim
            _HasChanges = True
        End Set
    End Property
    ''' <summary>
    ''' Gets the ortsbezeichnung_ort.
    ''' </summary>
    ''' <value>
    ''' The ortsbezeichnung_ort.
    ''' </value>
    Public ReadOnly Property OrtsbezeichnungOrt() As String
        Get
            ' Returns "" rather than Nothing when no place object exists, so callers can display
            ' the result directly.
            If Ort Is Nothing Then Return ""
            Return Ort.Ortsbezeichnung
        End Get
    End Property
    ''' <summary>
    ''' Gets the euringRegion_ort. The first region is returned.
    ''' </summary>
    ''' <value>
    ''' The euringRegion_ort.
    ''' </value>
    Public ReadOnly Property EuringRegionOrt() As String
        Get
            If Ort Is Nothing Then Return ""
            ' Takes the first EuringRegion mapping of the place that applies to the record's
            ' Datum. A place without such a mapping gives "", so the result is never Nothing, and
            ' a different Datum can select a different mapping.
            Dim muster As clsRegionMappingDaten = Ort.FirstRegion_Datum(clsEnums.eRegionTyp.EuringRegion, Datum)
            If muster Is Nothing Then Return ""
            Return muster.Region
        End Get
    End Property
    ''' <summary>
    ''' Gets the kreis_ort. The first region is returned.
    ''' </summary>
    ''' <value>
    ''' The kreis_ort.
    ''' </value>
    Public ReadOnly Property KreisOrt() As String
        Get
            If Ort Is Nothing Then Return ""
            ' Same date-dependent lookup as EuringRegionOrt, for region type Kreis.
            Dim muster As clsRegionMappingDaten = Ort.FirstRegion_Datum(clsEnums.eRegionTyp.Kreis, Datum)
            If muster Is Nothing Then Return ""
            Return muster.Region
        End Get
    End Property
    ''' <summary>
    ''' Gets the bundesland_ort.
    ''' </summary>
    ''' <value>
    ''' The bundesland_ort.
    ''' </value>
    Public ReadOnly Property BundeslandOrt() As String
        Get
            If Ort Is Nothing Then Return ""
            ' Same date-dependent lookup, for region type Bundesland.
            Dim muster As clsRegionMappingDaten = Ort.FirstRegion_Datum(clsEnums.eRegionTyp.Bundesland, Datum)
            If muster Is Nothing Then Return ""
            Return muster.Region
        End Get
    End Property

    Private _Ortsbezeichnung As String = ""
    ''' <summary>
    ''' Gets or sets the ortsbezeichnung.
    ''' </summary>
    ''' <value>
    ''' The ortsbezeichnung.
    ''' </value>
    Public Property Ortsbezeichnung() As String
        Get
            Return _Ortsbezeichnung
        End Get
        Set(ByVal Value As String)
            ' Place text is compared and stored as given, so only an actual textual difference
            ' raises _HasChanges.
            If Is_Equal(Value, Ortsbezeichnung) Then Exit Property
            _Ortsbezeichnung = Value
            _HasChanges = True
        End Set
    End Property
    Private _Flag_LastImport As Boolean = False
    Public Property Flag_LastImport() As Boolean
        Get
            Return _Flag_LastImport
        End Get
        Set(ByVal Value As Boolean)
            ' Each boolean flag raises _HasChanges only on an actual switch between True and
            ' False, and never when the same value is set again.
            If Is_Equal(Value, Flag_LastImport) Then Exit Property
            _Flag_LastImport = Value
            _HasChanges = True
        End Set
    End Property
    Private _Flag_Gedruckt As Boolean = False
    Public Property Flag_Gedruckt() As Boolean
        Get
            Return _Flag_Gedruckt
        End Get
        Set(ByVal Value As Boolean)
            If Is_Equal(Value, Flag_Gedruckt) Then Exit Property
            _Flag_Gedruckt = Value
            _HasChanges = True
        End Set
    End Property
    Private _Flag_CoordsLocked As Boolean = False
    Public Property Flag_CoordsLocked() As Boolean
        Get
            Return _Flag_CoordsLocked
        End Get
        Set(ByVal Value As Boolean)
            If Is_Equal(Value, Flag_CoordsLocked) Then Exit Property
            _Flag_CoordsLocked = Value
            _HasChanges = True
        End Set
    End Property

    Private _ID_Art As Integer = 0
    Public Property ID_Art() As Integer
        Get
            Return _ID_Art
        End Get
        Set(ByVal Value As Integer)
            ' A new species ID also makes Art build a fresh clsArt on its next read.
            If Is_Equal(Value, ID_Art) Then Exit Property
            _ID_Art = Value
            _HasChanges = True
        End Set
    End Property

    Private _ID_Alter As Integer = 0
    Public Property ID_Alter() As Integer
        Get
            Return _ID_Alter
        End Get
        Set(ByVal Value As Integer)
            If Is_Equal(Value, ID_Alter) Then Exit Property
            _ID_Alter = Value
            _HasChanges = True
        End Set
    End Property
    Private _ID_Qualitaet As Integer = 0
    Public Property ID_Qualitaet() As Integer
        Get
            Return _ID_Qualitaet
        End Get
        Set(ByVal Value As Integer)
            If Is_Equal(Value, ID_Qualitaet) Then Exit Property
            _ID_Qualitaet = Value
            _HasChanges = True
        End Set
    End Property

    Private _ID_Vorgang As Integer = 0
    Public Property ID_Vorgang() As Integer
        Get
            Return _ID_Vorgang
        End Get
        Set(ByVal Value As Integer)
            If Is_Equal(Value, ID_Vorgang) Then Exit Property
            _ID_Vorgang = Value
            _HasChanges = True
        End Set
    End Property

    ''' <summary>
    ''' "####" means not looked up yet. Any other stored result, including "", is cached and
    ''' returned as is.
    ''' </summary>
    Private _GUID_Beobachter_Ring As String = "####"
    Public ReadOnly Property GUID_Beobachter_Ring() As String
        Get
            ' The first read resolves the ringer from the current Zentrale, Ringserie and
            ' Ringnummer. The answer stays cached, so later changes to those three are not
            ' reflected here. Only if the lookup itself returns "####" does the next read try
            ' again.
            If _GUID_Beobachter_Ring.Trim = "####" Then _GUID_Beobachter_Ring = Functions.GetGUID_BeobachterFromRing(Zentrale, Ringserie, Ringnummer)
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Beobachter_Ring)
        End Get
    End Property
    ''' <summary>
    ''' Gets the umberingungen.
    ''' </summary>
    ''' <value>
    ''' The umberingungen.
    ''' </value>
    Public ReadOnly Property Umberingungen() As String
        Get
            ' Joins every alias of type Umberingung as "centre series number", in the order
            ' ListAlias.Keys yields them. The Length check puts ", " before every entry except the
            ' first, so two aliases give "Z1 S1 N1, Z2 S2 N2", and none gives "".
            Dim liste As New System.Text.StringBuilder
            For Each Alias_Key As String In ListAlias.Keys
                If ListAlias.Item(Alias_Key).ID_AliasTyp = clsEnums.eAliasTyp.Umberingung Then
                    If liste.Length > 0 Then liste.Append(", ")
                    liste.Append(ListAlias.Item(Alias_Key).Alias_Zentrale & " " & ListAlias.Item(Alias_Key).Alias_Ringserie & " " & ListAlias.Item(Alias_Key).Alias_Ringnummer)
                End If
            Next
            Return liste.ToString
        End Get
    End Property

    ''' <summary>
    ''' Gets the zusatzberingungen.
    ''' </summary>
    ''' <value>
    ''' The zusatzberingungen.
    ''' </value>
    Public ReadOnly Property Zusatzberingungen() As String
        Get
            ' Same format and separator rule as Umberingungen, limited to aliases of type
            ' Zusatzring.
            Dim liste As New System.Text.StringBuilder
            For Each Alias_Key As String In ListAlias.Keys
                If ListAlias.Item(Alias_Key).ID_AliasTyp = clsEnums.eAliasTyp.Zusatzring Then
                    If liste.Length > 0 Then liste.Append(", ")
                    liste.Append(ListAlias.Item(Alias_Key).Alias_Zentrale & " " & ListAlias.Item(Alias_Key).Alias_Ringserie & " " & ListAlias.Item(Alias_Key).Alias_Ringnummer)
                End If
            Next
            Return liste.ToString
        End Get
    End Property

    Private _GUID_Beobachter As String = ""

    Public Property GUID_Beobachter() As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Beobachter)
        End Get
        Set(ByVal Value As String)
            If Standard.Components.clsGlobalFunctions.GUID_Empty(Value) Then Value = ""
            ' Compared with the formatted getter, so an equal observer GUID in different
            ' formatting leaves _HasChanges untouched.
            If Standard.Components.clsGlobalFunctions.GUID_Equal(Value, GUID_Beobachter) Then Exit Property
            _GUID_Beobachter = Value

            _HasChanges = True
        End Set
    End Property

    Private _GUID_RingnummerAlias As String = ""
    ''' <summary>
    ''' Gets or sets the GUID_RingnummerAlias.
    ''' </summary>
    ''' <value>
    ''' The GUID_RingnummerAlias.
    ''' </value>
    Public Property GUID_RingnummerAlias() As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_RingnummerAlias)
        End Get
        Set(ByVal Value As String)
            If Standard.Components.clsGlobalFunctions.GUID_Empty(Value) Then Value = ""
            If Standard.Components.clsGlobalFunctions.GUID_Equal(Value, GUID_RingnummerAlias) Then Exit Property
            _GUID_RingnummerAlias = Value

            ' Raises _HasChangesSonderkennzeichen rather than _HasChanges, so a change of ring
            ' alias is tracked apart from the main record fields.
            _HasChangesSonderkennzeichen = True
        End Set
    End Property

    Private _GUID_Herkunft As String = ""
    ''' <summary>
    ''' Gets or sets the GUID_Herkunft.
    ''' </summary>
    ''' <value>
    ''' The GUID_Herkunft.
    ''' </value>
    Public Property GUID_Herkunft() As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Herkunft)
        End Get
        Set(ByVal Value As String)
            If Standard.Components.clsGlobalFunctions.GUID_Empty(Value) Then Value = ""
            If Standard.Components.clsGlobalFunctions.GUID_Equal(Value, GUID_Herkunft) Then Exit Property
            _GUID_Herkunft = Value

            _HasChanges = True
        End Set
    End Property


    Private _Bemerkung As String = ""
    ''' <summary>
    ''' Gets or sets the Bemerkung.
    ''' </summary>
    ''' <value>
    ''' The Bemerkung.
    ''' </value>
    Public Property Bemerkung() As String
        Get
            Return _Bemerkung
        End Get
        Set(ByVal Value As String)
            ' Remarks are compared as exact text, so changing only the case or a trailing space
            ' counts as a change.
            If Is_Equal(Value, Bemerkung) Then Exit Property
            _Bemerkung = Value

            _HasChanges = True
        End Set
    End Property
    Private _Flugrichtung As String = ""
    Public Property Flugrichtung() As String
        Get
            Return _Flugrichtung
        End Get
        Set(ByVal Value As String)
            ' This and the following flight direction, time difference, distance and day-count
            ' setters store the value without raising either change flag. Assigning them never
            ' makes the record count as modified.
            If Is_Equal(Value, Flugrichtung) Then Exit Property
            _Flugrichtung = Value
        End Set
    End Property
    Private _wwFlugrichtung As String = ""
    Public Property wwFlugrichtung() As String
        Get
            Return _wwFlugrichtung
        End Get
        Set(ByVal Value As String)
            If Is_Equal(Value, wwFlugrichtung) Then Exit Property
            _wwFlugrichtung = Value
        End Set
    End Property
    Private _Zeitdifferenz As String = ""
    Public Property Zeitdifferenz() As String
        Get
            Return _Zeitdifferenz
        End Get
        Set(ByVal Value As String)
            If Is_Equal(Value, Zeitdifferenz) Then Exit Property
            _Zeitdifferenz = Value
        End Set
    End Property
    Private _wwZeitdifferenz As String = ""
    Public Property wwZeitdifferenz() As String
        Get
            Return _wwZeitdifferenz
        End Get
        Set(ByVal Value As String)
            If Is_Equal(Value, wwZeitdifferenz) Then Exit Property
            _wwZeitdifferenz = Value
        End Set
    End Property
    Private _Flugstrecke As Double = 0
    Public Property Flugstrecke() As Double
        Get
            Return _Flugstrecke
        End Get
        Set(ByVal Value As Double)
            ' Distance is compared through Is_Equal and then stored; like its neighbours, this
            ' sets no change flag.
            If Is_Equal(Value, Flugstrecke) Then Exit Property
            _Flugstrecke = Value
        End Set
    End Property
    Private _wwFlugstrecke As Double = 0
    Public Property wwFlugstrecke() As Double
        Get
            Return _wwFlugstrecke
        End Get
        Set(ByVal Value As Double)
            If Is_Equal(Value, wwFlugstrecke) Then Exit Property
            _wwFlugstrecke = Value
        End Set
    End Property
    Private _Tagesdifferenz As Integer = 0
    Public Property Tagesdifferenz() As Double
        Get
            Return _Tagesdifferenz
        End Get
        Set(ByVal Value As Double)
            ' The incoming Double is compared with the stored whole number, then rounded by CInt,
            ' which takes halves to the even neighbour: 3.4 stores 3, 2.5 stores 2 and 3.5 stores
            ' 4. Values outside the Integer range raise an OverflowException, and reads return the
            ' whole number as a Double.
            If Is_Equal(Value, Tagesdifferenz) Then Exit Property
            _Tagesdifferenz = CInt(Value)
        End Set
    End Property
    Private _wwTagesdifferenz As Integer = 0
    Public Property wwTagesdifferenz() As Double
        Get
            Return _wwTagesdifferenz
        End Get
        Set(ByVal Value As Double)
            ' Same rounding and overflow rule as Tagesdifferenz.
            If Is_Equal(Value, wwTagesdifferenz) Then Exit Property
            _wwTagesdifferenz = CInt(Value)
        End Set
    End Property
    Private _GUID_Ort As String = ""
    Public Property GUID_Ort() As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
        End Get
        Set(ByVal Value As String)
            ' The place key follows the same empty-to-"" and GUID_Equal rules as the other GUID
            ' properties.
            If Standard.Components.clsGlobalFunctions.GUID_Empty(Value) Then Value = ""
            If Standard.Components.clsGlobalFunctions.GUID_Equal(Value, GUID_Ort) Then Exit Property
            _GUID_Ort = Value

            _HasChanges = True
        End Set
    End Property

    Private _xWGS84 As Double = 0
    Public Property xWGS84() As Double
        Get
            Return _xWGS84
        End Get
        Set(ByVal Value As Double)
            ' Coordinates are compared exactly with =, so even the smallest floating-point
            ' difference counts as a change and raises _HasChanges.
            If Value = _xWGS84 Then Exit Property
            _xWGS84 = Value

            _HasChanges = True
        End Set
    End Property

    Private _yWGS84 As Double = 0
    Public Property yWGS84() As Double
        Get
            Return _yWGS84
        End Get
        Set(ByVal Value As Double)
            ' Same exact comparison as xWGS84.
            If Value = _yWGS84 Then Exit Property
            _yWGS84 = Value

            _HasChanges = True
        End Set
    End Property

    Private _Vector_Grad As Integer = 0
    Public Property Vector_Grad() As Integer
        Get
            Return _Vector_Grad
        End Get
        Set(ByVal Value As Integer)
            ' Whole-number vector values are compared through Is_Equal, so repeating the same
            ' value leaves _HasChanges untouched.
            If Is_Equal(Value, Vector_Grad) Then Exit Property
            _Vector_Grad = Value

            _HasChanges = True
        End Set
    End Property

    Private _Vector_Meter As Integer = 0
    Public Property Vector_Meter() As Integer
        Get
            Return _Vector_Meter
        End Get
        Set(ByVal Value As Integer)
            If Is_Equal(Value, Vector_Meter) Then Exit Property
            _Vector_Meter = Value

            _HasChanges = True
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the DatumWiedervorlage.
    ''' </summary>
    ''' <value>
    ''' The DatumWiedervorlage.
    ''' </value>
    Public Property DatumWiedervorlage() As Date?
        Get
            Return _DatumWiedervorlage
        End Get
        Set(ByVal Value As Date?)
            ' A nullable date goes through the same Is_Equal check before it is stored.
            If Is_Equal(Value, DatumWiedervorlage) Then Exit Property
            _DatumWiedervorlage = Value

            _HasChanges = True
        End Set
    End Property

    ''' <summary>
    ''' Datum also decides which region mappings EuringRegionOrt, KreisOrt and BundeslandOrt pick.
    ''' </summary>
    Public Property Datum() As Date?
        Get
            Return _Datum
        End Get
        Set(ByVal Value As Date?)
            If Is_Equal(Value, Datum) Then Exit Property
            _Datum = Value

            _HasChanges = True
        End Set
    End Property

    Private _ID_FundTyp As Integer = 0
    Public Property ID_FundTyp() As clsEnums.eFundTyp
        Get
            ' Held as an Integer and cast back to the enum on read.
            Return CType(_ID_FundTyp, clsEnums.eFundTyp)
        End Get
        Set(ByVal Value As clsEnums.eFundTyp)
            ' Both sides are compared as Integer. CanStore only runs its duplicate query when this
            ' property is eFundTyp.Beringung.
            If Is_Equal(CInt(Value), CInt(ID_FundTyp)) Then Exit Property
            _ID_FundTyp = Value

            _HasChanges = True
        End Set
    End Property

    Private _ID_Toleranz As clsEnums.eToleranz = 0
    ''' <summary>
    ''' Gets or sets the ID_Toleranz.
    ''' </summary>
    ''' <value>
    ''' The ID_Toleranz.
    ''' </value>
    Public Property ID_Toleranz() As clsEnums.eToleranz
        Get
            Return _ID_Toleranz
        End Get
        Set(ByVal Value As clsEnums.eToleranz)
            ' Enum values go through Is_Equal like the integer IDs, so the same member set twice
            ' is no change.
            If Is_Equal(Value, ID_Toleranz) Then Exit Property
            _ID_Toleranz = Value

            _HasChanges = True
        End Set
    End Property
    Private _ID_GenauigkeitDatum As clsEnums.eGenauigkeit_Datum = 0
    Public Property ID_GenauigkeitDatum() As clsEnums.eGenauigkeit_Datum
        Get
            Return _ID_GenauigkeitDatum
        End Get
        Set(ByVal Value As clsEnums.eGenauigkeit_Datum)
            If Is_Equal(Value, ID_GenauigkeitDatum) Then Exit Property
            _ID_GenauigkeitDatum = Value

            _HasChanges = True
        End Set
    End Property
    Private _ID_GenauigkeitAnzahl As clsEnums.eGenauigkeit_Anzahl = 0
    Public Property ID_GenauigkeitAnzahl() As clsEnums.eGenauigkeit_Anzahl
        Get
            Return _ID_GenauigkeitAnzahl
        End Get
        Set(ByVal Value As clsEnums.eGenauigkeit_Anzahl)
            If Is_Equal(Value, ID_GenauigkeitAnzahl) Then Exit Property
            _ID_GenauigkeitAnzahl = Value

            _HasChanges = True
        End Set
    End Property
    Private _ID_Geschlecht As clsEnums.eGeschlecht = 0
    Public Property ID_Geschlecht() As clsEnums.eGeschlecht
        Get
            Return _ID_Geschlecht
        End Get
        Set(ByVal Value As clsEnums.eGeschlecht)
            If Is_Equal(Value, ID_Geschlecht) Then Exit Property
            _ID_Geschlecht = Value

            _HasChanges = True
        End Set
    End Property

    Private _ID_Art_Wirtsvogel As Integer = 0
    ''' <summary>
    ''' Gets or sets the ID_Art_Wirtsvogel.
    ''' </summary>
    ''' <value>
    ''' The ID_Art_Wirtsvogel.
    ''' </value>
    Public Property ID_Art_Wirtsvogel() As Integer
        Get
            Return _ID_Art_Wirtsvogel
        End Get
        Set(ByVal Value As Integer)
            If Is_Equal(Value, ID_Art_Wirtsvogel) Then Exit Property
            _ID_Art_Wirtsvogel = Value

            _HasChanges = True
        End Set
    End Property

    Private _ID_Fundzustand As Integer = 0
    ''' <summary>
    ''' Gets or sets the ID_Fundzustand.
    ''' </summary>
    ''' <value>
    ''' The ID_Fundzustand.
    ''' </value>
    Public Property ID_Fundzustand() As Integer
        Get
            Return _ID_Fundzustand
        End Get
        Set(ByVal Value As Integer)
            If Is_Equal(Value, ID_Fundzustand) Then Exit Property
            _ID_Fundzustand = Value

            _HasChanges = True
        End Set
    End Property

    Private _ID_Fundursache As Integer = 0
    ''' <summary>
    ''' Gets or sets the ID_Fundursache.
    ''' </summary>
    ''' <value>
    ''' The ID_Fundursache.
    ''' </value>
    Public Property ID_Fundursache() As Integer
        Get
            Return _ID_Fundursache
        End Get
        Set(ByVal Value As Integer)
            If Is_Equal(Value, ID_Fundursache) Then Exit Property
            _ID_Fundursache = Value

            _HasChanges = True
        End Set
    End Property
    Private _ID_Bearbeitungsstatus As clsEnums.eBearbeitungsstatus = 0
    ''' <summary>
    ''' Gets or sets the ID_Bearbeitungsstatus.
    ''' </summary>
    ''' <value>
    ''' The ID_Bearbeitungsstatus.
    ''' </value>
    Public Property ID_Bearbeitungsstatus() As clsEnums.eBearbeitungsstatus
        Get
            Return CType(_ID_Bearbeitungsstatus, clsEnums.eBearbeitungsstatus)
        End Get
        Set(ByVal Value As clsEnums.eBearbeitungsstatus)
            ' Plain enum comparison. Setting the same status again leaves _HasChanges untouched.
            If Value = _ID_Bearbeitungsstatus Then Exit Property
            _ID_Bearbeitungsstatus = Value
            _HasChanges = True
        End Set
    End Property

    Private _ID_Fundstatus As Integer = 0
    ''' <summary>
    ''' Gets or sets the ID_Fundstatus.
    ''' </summary>
    ''' <value>
    ''' The ID_Fundstatus.
    ''' </value>
    Public Property ID_Fundstatus() As Integer
        Get
            Return _ID_Fundstatus
        End Get
        Set(ByVal Value As Integer)
            ' The integer status IDs follow the common pattern: Is_Equal decides, and only a
            ' different value raises _HasChanges.
            If Is_Equal(Value, ID_Fundstatus) Then Exit Property
            _ID_Fundstatus = Value

            _HasChanges = True
        End Set
    End Property
    Private _ID_BStatus_1 As Integer = 0
    Public Property ID_BStatus_1() As Integer
        Get
            Return _ID_BStatus_1
        End Get
        Set(ByVal Value As Integer)
            If Is_Equal(Value, ID_BStatus_1) Then Exit Property
            _ID_BStatus_1 = Value

            _HasChanges = True
        End Set
    End Property
    Private _ID_BStatus_2 As Integer = 0
    Public Property ID_BStatus_2() As Integer
        Get
            Return _ID_BStatus_2
        End Get
        Set(ByVal Value As Integer)
            If Is_Equal(Value, ID_BStatus_2) Then Exit Property
            _ID_BStatus_2 = Value

            _HasChanges = True
        End Set
    End Property
    Private _ID_BStatus_3 As Integer = 0
    Public Property ID_BStatus_3() As Integer
        Get
            Return _ID_BStatus_3
        End Get
        Set(ByVal Value As Integer)
            If Is_Equal(Value, ID_BStatus_3) Then Exit Property
            _ID_BStatus_3 = Value

            _HasChanges = True
        End Set
    End Property
    Private _ID_BStatus_4 As Integer = 0
    Public Property ID_BStatus_4() As Integer
        Get
            Return _ID_BStatus_4
        End Get
        Set(ByVal Value As Integer)
            If Is_Equal(Value, ID_BStatus_4) Then Exit Property
            _ID_BStatus_4 = Value

            _HasChanges = True
        End Set
    End Property
    Private _ID_VerifikationRing As Integer = 0
    Public Property ID_VerifikationRing() As Integer
        Get
            Return _ID_VerifikationRing
        End Get
        Set(ByVal Value As Integer)
            If Is_Equal(Value, ID_VerifikationRing) Then Exit Property
            _ID_VerifikationRing = Value
            _HasChanges = True
        End Set
    End Property
    Public Property Gewicht As Double?
        Get
            Return _Gewicht
        End Get
        Set(value As Double?)
            ' The nullable measurements follow the same compare-then-flag pattern. Nothing is
            ' passed to Is_Equal like any other value.
            If Is_Equal(value, Gewicht) Then Exit Property
            _Gewicht = value
            _HasChanges = True
        End Set
    End Property

    Public Property Teilfederlaenge As Double?
        Get
            Return _Teilfederlaenge
        End Get
        Set(value As Double?)
            If Is_Equal(value, Teilfederlaenge) Then Exit Property
            _Teilfederlaenge = value
            _HasChanges = True
        End Set
    End Property
    Public Property Fett As Integer?
        Get
            Return _Fett
        End Get
        Set(value As Integer?)
            If Is_Equal(value, Fett) Then Exit Property
            _Fett = value
            _HasChanges = True
        End Set
    End Property
    Public Property Muskel As Integer?
        Get
            Return _Muskel
        End Get
        Set(value As Integer?)
            If Is_Equal(value, Muskel) Then Exit Property
            _Muskel = value
            _HasChanges = True
        End Set
    End Property
    Public Property Fluegellaenge As Double?
        Get
            Return _Fluegellaenge
        End Get
        Set(value As Double?)
            If Is_Equal(value, Fluegellaenge) Then Exit Property
            _Fluegellaenge = value
            _HasChanges = True
        End Set
    End Property
    Public Property AnzahlUnberingt As Integer?
        Get
            Return _AnzahlUnberingt
        End Get
        Set(value As Integer?)
            If Is_Equal(value, AnzahlUnberingt) Then Exit Property
            _AnzahlUnberingt = value
            _HasChanges = True
        End Set
    End Property
    Public Property Brutnummer As Integer?
        Get
            Return _Brutnummer
        End Get
        Set(value As Integer?)
            If Is_Equal(value, Brutnummer) Then Exit Property
            _Brutnummer = value
            _HasChanges = True
        End Set
    End Property
    Private _ID_ArtSonderkennzeichen As Integer = 0
    ''' <summary>
    ''' Gets or sets the ID_ArtSonderkennzeichen.
    ''' </summary>
    ''' <value>
    ''' The ID_ArtSonderkennzeichen.
    ''' </value>
    Public Property ID_ArtSonderkennzeichen() As Integer
        Get
            Return _ID_ArtSonderkennzeichen
        End Get
        Set(ByVal Value As Integer)
            If Is_Equal(Value, ID_ArtSonderkennzeichen) Then Exit Property
            _ID_ArtSonderkennzeichen = Value
            ' The kind of special mark is tracked with _HasChangesSonderkennzeichen, like the
            ' mark's content and the ring alias.
            _HasChangesSonderkennzeichen = True
        End Set
    End Property
    Private _ID_InhaltSonderkennzeichen As Integer = 0
    ''' <summary>
    ''' Gets or sets the ID_InhaltSonderkennzeichen.
    ''' </summary>
    ''' <value>
    ''' The ID_InhaltSonderkennzeichen.
    ''' </value>
    Public Property ID_InhaltSonderkennzeichen() As Integer
        Get
            Return _ID_InhaltSonderkennzeichen
        End Get
        Set(ByVal Value As Integer)
            If Is_Equal(Value, ID_InhaltSonderkennzeichen) Then Exit Property
            _ID_InhaltSonderkennzeichen = Value
            _HasChangesSonderkennzeichen = True
        End Set
    End Property
    Private _Sonderkennzeichen As String = ""
    Public Property Sonderkennzeichen As String
        Get
            ' For colour rings the stored text is read with spaces removed and upper-cased, e.g.
            ' "r a 1" reads as "RA1". Every other kind of mark returns the stored text unchanged,
            ' and changing ID_ArtSonderkennzeichen changes how the same stored text reads.
            Select Case ID_ArtSonderkennzeichen
                Case clsEnums.eArtSonderkennzeichen.Farbring
                    Return _Sonderkennzeichen.Replace(" ", "").Trim.ToUpper
                Case Else
                    Return _Sonderkennzeichen
            End Select
        End Get
        Set(value As String)
            ' The incoming value is compared with the raw field and with the normalised getter
            ' result, so re-sending the stored or the displayed text is no change. For a colour
            ' ring, re-sending the same text with different spacing can still count as a change
            ' and overwrite the stored text.
            If Is_Equal(value, _Sonderkennzeichen) OrElse Is_Equal(value, Sonderkennzeichen) Then Exit Property
            _Sonderkennzeichen = value
            _HasChangesSonderkennzeichen = True
        End Set
    End Property

    ''' <summary>
    ''' Two separate dirty flags: _HasChanges covers the main record fields, and
    ''' _HasChangesSonderkennzeichen covers the ring alias and the special-mark fields. The setters
    ''' here only ever set them to True.
    ''' </summary>
    Dim _HasChanges As Boolean = False
    Dim _HasChangesSonderkennzeichen As Boolean = False
    Dim _NumWiederfund As Integer = 0

    ''' <summary>
    ''' Only the application is stored, and every field keeps its declared default. A new instance
    ''' is therefore an unsaved record with empty keys and zero IDs, and reading CanStore on it as a
    ''' ringing runs the duplicate query.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        _App = Application
    End Sub
    ''' <summary>
    ''' Disposes the three cached data tables and sets them to Nothing, so a second call finds
    ''' nothing to dispose. The alias list and the lazily built objects are left as they are.
    ''' </summary>
    Public Sub Dispose()
        If _DataTableAlias IsNot Nothing Then _DataTableAlias.Dispose()
        _DataTableAlias = Nothing
        If _DataTableVerweise IsNot Nothing Then _DataTableVerweise.Dispose()
        _DataTableVerweise = Nothing
        If _DataTableZusammenfassung IsNot Nothing Then _DataTableZusammenfassung.Dispose()
        _DataTableZusammenfassung = Nothing
    End Sub
    ''' <summary>
    ''' Discards the cached alias list and the alias data table. The list is cleared before the
    ''' reference is dropped, so any other holder of the same list instance also sees it empty.
    ''' </summary>
    Public Sub ResetAlias()
        Dim changedAny As Boolean = False
        If _ListAlias IsNot Nothing Then
            _ListAlias.Clear()
            _ListAlias = Nothing
            changedAny = True
        End If

        If _DataTableAlias IsNot Nothing Then
            _DataTableAlias.Dispose()
            _DataTableAlias = Nothing
            changedAny = True
        End If
    End Sub
    ''' <summary>
    ''' Each instance starts with its own empty lists of keys. They are not shared between records.
    ''' </summary>
    Dim _DeleteAlias As Generic.List(Of String) = New Generic.List(Of String)

    Dim _DeleteVerweise As Generic.List(Of String) = New Generic.List(Of String)

    Private _ID_Verweistyp_Neu As clsEnums.eVerweisTyp = 0

    Private _Flag_KorrekturDataValid As Boolean = False
    Private _Flag_DataValid As Boolean = False
    Private _Flag_DruckstatusValid As Boolean = False

    Private _CountErrors As Integer = 0
    Private _CountDruckpflicht As Integer = 0

    Private _Code_Beringer_SDF As String = ""

End Class
