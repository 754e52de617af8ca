' Caches lookups that translate external ringing data codes into database records: species names
' to species IDs, ringer codes and observer names to observer GUIDs, program abbreviations to
' origin GUIDs, and reference places by district key and name, numeric ID, coordinates, tolerance
' ID and district key. Each Get_ method checks its dictionary first, queries the database or the
' NetObjects helpers on a miss, and stores what it finds so repeated keys avoid another query.
' Setting Application rebuilds every dictionary and reloads both colour tables; the constructor
' does this, so an instance is ready for lookups at once. All place dictionaries are filled
' together by AddMappingReferenzortFromGUID, which the ID, name and GUID lookups all route
' through.
Imports System.Text
Imports NetTopologySuite.Geometries
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Public Class clsMapping_BirdBase

  ''' <summary>
  ''' Source of every database and NetObjects call on a cache miss; assigning it through Application
  ''' drops all cached entries.
  ''' </summary>
  Private _App As clsApplication

  ''' <summary>
  ''' Keyed by the trimmed lower-case species name; a value of 0 records a name that could not be
  ''' resolved, so it is not looked up again.
  ''' </summary>
  Private _Mapping_Arten As Dictionary(Of String, Integer)

  ''' <summary>
  ''' Holds two kinds of keys in one dictionary: ringer codes cut to four characters, and trimmed
  ''' upper-case observer names from Get_GUID_Beobachter_From_Name. Values are always GUIDs in
  ''' FormatGUID_Std form.
  ''' </summary>
  Private _Mapping_Beobachter As Dictionary(Of String, String)              'Code_Beringer, GUID_Beobachter
  ''' <summary>
  ''' Keyed by the GUID string exactly as passed in, without normalising, so differently formatted
  ''' spellings of one GUID become separate entries.
  ''' </summary>
  Private _Mapping_Beobachter_Name As Dictionary(Of String, String)         'Code_Beringer, Beobachter
  ''' <summary>
  ''' Key is "DISTRICTKEY|PLACENAME" in upper case, e.g. "AB|FELD"; the value is a list because
  ''' several places can share one district key and name.
  ''' </summary>
  Private _Mapping_Referenzort As Dictionary(Of String, List(Of String))    'Kreisschluessel, Ortsbezeichnung, GUID_Ort
  Private _Mapping_Referenzort_ID_Ort As Dictionary(Of Integer, String)           'ID_Ort, GUID_Ort
  ''' <summary>
  ''' Each Coordinate is built as (Lon, Lat), so X is xWGS84 and Y is yWGS84.
  ''' </summary>
  Private _Mapping_Referenzort_Koordinaten As Dictionary(Of String, Coordinate)   'GUID_Ort, xWGS84, yWGS84
  Private _Mapping_Referenzort_ID_Toleranz As Dictionary(Of String, Integer)      'GUID_Ort, ID_Toleranz
  ''' <summary>
  ''' Also stores an empty string for places where no region short code was found, so such places
  ''' are not queried again.
  ''' </summary>
  Private _Mapping_Referenzort_Kreisschluessel As Dictionary(Of String, String)   'GUID_Ort, Kreisschluessel (korrigiert)
  ''' <summary>
  ''' Keys are program codes cut to three characters, or full Kuerzel values read back in
  ''' Get_PRG_Prg; values are normalised GUIDs.
  ''' </summary>
  Private _Mapping_Herkunft As Dictionary(Of String, String)          'PRG_Prg, GUID_Herkunft

  ''' <summary>
  ''' Keys are lower-cased, so callers must lower-case the English colour text before looking it up.
  ''' </summary>
  Private _Mapping_Colors_English As Dictionary(Of String, String)    'Colorcode (ItemValue_English einer berstimmten ID_Uf, Colorcode (ItemValue der angegebenen ID_Uf
  ''' <summary>
  ''' Keys are the lower-cased ItemValue of the same reference list, mapping to the German item
  ''' text.
  ''' </summary>
  Private _Mapping_Colors_Items As Dictionary(Of String, String)      'Colorcode (ItemValue der angegebenen ID_Uf, Colorcode (ItemValue_German einer bestimmten ID_Uf)

  ''' <summary>
  ''' Created on the first species cache miss and reused afterwards; its ID_Art holds the result of
  ''' the latest ArtFromString call.
  ''' </summary>
  Private _Art As clsArt

  ''' <summary>
  ''' Returns the live dictionary, not a copy, so callers read the same cache that FillMappingColors
  ''' built.
  ''' </summary>
  Public ReadOnly Property Mapping_Colors_Items() As Dictionary(Of String, String)
    Get
      Return _Mapping_Colors_Items
    End Get
  End Property

  Public ReadOnly Property Mapping_Colors_English() As Dictionary(Of String, String)
    Get
      Return _Mapping_Colors_English
    End Get
  End Property

  Public Property Application() As clsApplication
    Get
      Return _App
    End Get
    Set(ByVal value As clsApplication)
      _App = value
      ' InitMapping replaces every dictionary with a new empty one and reloads the colours from
      ' the new application's database.
      InitMapping()
    End Set
  End Property

#Region "Initialisation"
  Public Sub New(Application As clsApplication)
    _Art = Nothing
    ' Assigning through the property rather than the field runs InitMapping, so the dictionaries
    ' exist before any Get_ call.
    Me.Application = Application
  End Sub

  ''' <summary>
  ''' Reads the same reference list twice to build both colour maps. NZ turns null cells into ""
  ''' before lower-casing. When two rows give the same key, the first row returned is kept, because
  ''' the query has no ORDER BY and its row order comes from the database.
  ''' </summary>
  Private Sub FillMappingColors()
    Dim ds As DataSet = Nothing

    _Mapping_Colors_English = New Dictionary(Of String, String)
    ds = Application.Database.GetDataset("SELECT ItemValue, ItemValue_English FROM tblUserRefList WHERE ID_Uf=71")
    For Each row As DataRow In ds.Tables(0).Rows
      ' The empty Then branch skips duplicate keys, which Dictionary.Add would otherwise reject
      ' with an exception.
      If _Mapping_Colors_English.ContainsKey(NZ(row("ItemValue_English"), "").ToString.ToLower) = True Then
      Else
        _Mapping_Colors_English.Add(NZ(row("ItemValue_English"), "").ToString.ToLower, CStr(NZ(row("ItemValue"), "")))
      End If
    Next row

    _Mapping_Colors_Items = New Dictionary(Of String, String)
    ds = Application.Database.GetDataset("SELECT ItemValue, ItemValue_German FROM tblUserRefList WHERE ID_Uf=71")
    For Each row As DataRow In ds.Tables(0).Rows
      If _Mapping_Colors_Items.ContainsKey(NZ(row("ItemValue"), "").ToString.ToLower) = True Then
      Else
        _Mapping_Colors_Items.Add(NZ(row("ItemValue"), "").ToString.ToLower, CStr(NZ(row("ItemValue_German"), "")))
      End If
    Next row

    If ds IsNot Nothing Then ds.Dispose()
    ds = Nothing
  End Sub

  ''' <summary>
  ''' Empties the lookup caches so later calls query the database again; the two colour maps are
  ''' kept as loaded.
  ''' </summary>
  Public Sub ClearMapping()
    _Mapping_Beobachter.Clear()
    _Mapping_Beobachter_Name.Clear()
    _Mapping_Herkunft.Clear()
    _Mapping_Referenzort.Clear()
    _Mapping_Referenzort_ID_Ort.Clear()
    _Mapping_Referenzort_Koordinaten.Clear()
    _Mapping_Referenzort_ID_Toleranz.Clear()
    _Mapping_Referenzort_Kreisschluessel.Clear()
    _Mapping_Arten.Clear()
  End Sub

  Private Sub InitMapping()
    _Mapping_Beobachter = New Dictionary(Of String, String)
    _Mapping_Beobachter_Name = New Dictionary(Of String, String)
    _Mapping_Herkunft = New Dictionary(Of String, String)
    _Mapping_Referenzort = New Dictionary(Of String, List(Of String))
    _Mapping_Referenzort_ID_Ort = New Dictionary(Of Integer, String)
    _Mapping_Referenzort_Koordinaten = New Dictionary(Of String, Coordinate)
    _Mapping_Referenzort_ID_Toleranz = New Dictionary(Of String, Integer)
    _Mapping_Referenzort_Kreisschluessel = New Dictionary(Of String, String)
    _Mapping_Arten = New Dictionary(Of String, Integer)

    ' Colours are loaded last, after every lookup dictionary has been created.
    FillMappingColors()
  End Sub
#End Region

#Region "Functions"
  ''' <summary>
  ''' A blank name, or one the species helper cannot resolve, yields 0. The cache key is the trimmed
  ''' lower-case name, so " Xy" and "xy" share an entry. The untrimmed original text is what
  ''' ArtFromString receives.
  ''' </summary>
  Public Function Get_ID_Art(Artbezeichnung As String) As Integer
    If Artbezeichnung.Trim = "" Then Return 0
    If _Mapping_Arten Is Nothing Then Return 0
    If _Mapping_Arten.ContainsKey(Artbezeichnung.Trim.ToLower) = True Then Return _Mapping_Arten(Artbezeichnung.Trim.ToLower)

    If _Art Is Nothing Then _Art = New clsArt(_App)
    If _Art.ArtFromString(Artbezeichnung, clsEnums.eKategorie.MyWork, False) = False Then
      ' Unresolved names are cached as 0 so the same unknown name does not trigger another
      ' ArtFromString call.
      _Mapping_Arten.Add(Artbezeichnung.Trim.ToLower, 0)
      Return 0
    End If

    _Mapping_Arten.Add(Artbezeichnung.Trim.ToLower, _Art.ID_Art)
    Return _Art.ID_Art
  End Function

  ''' <summary>
  ''' Returns "" for a blank GUID or an unknown observer. Unknown GUIDs are not cached and query the
  ''' database on every call.
  ''' </summary>
  Public Function Get_BeobachterName(GUID_Beobachter As String) As String
    Dim Beobachter As String

    If GUID_Beobachter.Trim = "" Then Return ""
    If _Mapping_Beobachter_Name Is Nothing Then Return ""
    If _Mapping_Beobachter_Name.ContainsKey(GUID_Beobachter) = True Then Return _Mapping_Beobachter_Name(GUID_Beobachter)

    ' FormatGUID renders the GUID as the literal that is appended after "=" in the WHERE clause;
    ' NZ maps a missing row to "".
    Beobachter = CStr(NZ(_App.Database.ExecuteScalar("SELECT Beobachter FROM tblBeobachter WHERE GUID_Beobachter=" & FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True)), ""))
    If Beobachter.Trim = "" Then Return ""

    _Mapping_Beobachter_Name.Add(GUID_Beobachter, Beobachter)

    Return Beobachter
  End Function

  ''' <summary>
  ''' Codes longer than four characters are cut to their first four, e.g. "ABCD12" becomes "ABCD",
  ''' before the cache lookup. The key is case-sensitive, while the Access query compares with UPPER
  ''' on both sides. Only found GUIDs are cached, normalised with FormatGUID_Std.
  ''' </summary>
  Public Function Get_GUID_Beobachter(Code_Beringer As String) As String
    Dim GUID_Beobachter As String

    If Code_Beringer.Trim = "" Then Return ""
    If Code_Beringer.Length > 4 Then Code_Beringer = Code_Beringer.Substring(0, 4)
    If _Mapping_Beobachter Is Nothing Then Return ""
    If _Mapping_Beobachter.ContainsKey(Code_Beringer) = True Then Return _Mapping_Beobachter(Code_Beringer)

    ' On Access, both sides are upper-cased for a case-insensitive match. Other systems use plain
    ' equality, which leaves case handling to the database collation.
    Select Case _App.Database.DBMS
      Case Enums.eDBMS.eAccess, Enums.eDBMS.eAccess
        GUID_Beobachter = NZ(_App.Database.ExecuteScalar("SELECT GUID_Beobachter FROM tblBeobachter WHERE UPPER(Code_Beringer)=UPPER('" & Code_Beringer.Replace("'", "''") & "')"), "").ToString
      Case Else
        GUID_Beobachter = NZ(_App.Database.ExecuteScalar("SELECT GUID_Beobachter FROM tblBeobachter WHERE Code_Beringer='" & Code_Beringer.Replace("'", "''") & "'"), "").ToString
    End Select

    If GUID_Beobachter.Trim = "" Then Return ""

    ' Normalising before caching keeps every value in one form, which the ContainsValue checks in
    ' Get_Code_Beringer depend on.
    GUID_Beobachter = FormatGUID_Std(GUID_Beobachter)
    _Mapping_Beobachter.Add(Code_Beringer, GUID_Beobachter)

    Return GUID_Beobachter
  End Function

  ''' <summary>
  ''' Works like Get_GUID_Beobachter but without truncation. The key is the trimmed upper-case name,
  ''' stored in the same dictionary as ringer codes.
  ''' </summary>
  Public Function Get_GUID_Beobachter_From_Name(BeobachterName As String) As String
    Dim GUID_Beobachter As String

    If BeobachterName.Trim = "" Then Return ""
    If _Mapping_Beobachter Is Nothing Then Return ""
    If _Mapping_Beobachter.ContainsKey(BeobachterName.Trim.ToUpper) = True Then Return _Mapping_Beobachter(BeobachterName.Trim.ToUpper)

    Select Case _App.Database.DBMS
      Case Enums.eDBMS.eAccess, Enums.eDBMS.eAccess
        GUID_Beobachter = NZ(_App.Database.ExecuteScalar("SELECT GUID_Beobachter FROM tblBeobachter WHERE UPPER(Beobachter)=UPPER('" & BeobachterName.Trim.Replace("'", "''") & "')"), "").ToString
      Case Else
        GUID_Beobachter = NZ(_App.Database.ExecuteScalar("SELECT GUID_Beobachter FROM tblBeobachter WHERE Beobachter='" & BeobachterName.Trim.Replace("'", "''") & "'"), "").ToString
    End Select

    If GUID_Beobachter.Trim = "" Then Return ""

    GUID_Beobachter = FormatGUID_Std(GUID_Beobachter)
    _Mapping_Beobachter.Add(BeobachterName.Trim.ToUpper, GUID_Beobachter)

    Return GUID_Beobachter
  End Function

  ''' <summary>
  ''' Reverse lookup that scans the observer cache by value and returns the key of the first entry
  ''' that matches by GUID_Equal in enumeration order. That key can be an upper-case name added by
  ''' Get_GUID_Beobachter_From_Name.
  ''' </summary>
  Public Function Get_Code_Beringer(GUID_Beobachter As String) As String
    Dim Beringer As String

    If GUID_Beobachter.Trim = "" Then Return ""
    If _Mapping_Beobachter Is Nothing Then Return ""
    ' The cache holds standard-form GUIDs, so the argument is normalised before ContainsValue.
    If _Mapping_Beobachter.ContainsValue(FormatGUID_Std(GUID_Beobachter)) = True Then
      For Each Item As KeyValuePair(Of String, String) In _Mapping_Beobachter
        If GUID_Equal(Item.Value, GUID_Beobachter) = True Then
          Return Item.Key
        End If
      Next Item
      Return CStr(0)
    End If

    ' On a miss, the code is read from the database and cached under that code. The ContainsKey
    ' guard avoids an exception when the code is already mapped, possibly to another GUID.
    Beringer = CStr(NZ(_App.Database.ExecuteScalar("SELECT Code_Beringer FROM tblBeobachter WHERE GUID_Beobachter=" & FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True)), ""))
    If Beringer.Trim = "" Then Return ""

    If _Mapping_Beobachter.ContainsKey(Beringer) = False Then _Mapping_Beobachter.Add(Beringer, FormatGUID_Std(GUID_Beobachter))

    Return Beringer
  End Function

  ''' <summary>
  ''' An ID of 0 means no place and returns "". On a miss the loader is tried once, and the second
  ''' check decides the result, because the loader may find nothing.
  ''' </summary>
  Public Function Get_GUID_Ort(ID_Ort As Integer) As String
    If ID_Ort = 0 Then Return ""
    If _Mapping_Referenzort_ID_Ort Is Nothing Then Return ""
    If _Mapping_Referenzort_ID_Ort.ContainsKey(ID_Ort) = False Then AddMappingReferenzortFromID(ID_Ort)
    If _Mapping_Referenzort_ID_Ort.ContainsKey(ID_Ort) = True Then
      Return _Mapping_Referenzort_ID_Ort(ID_Ort)
    Else
      Return ""
    End If
  End Function

  ''' <summary>
  ''' Builds the key from trimmed upper-case parts, e.g. ("ab ", " Feld") becomes "AB|FELD". A hit
  ''' returns the cached list itself; a blank argument or no match returns a new empty list.
  ''' </summary>
  Public Function Get_GUID_Ort(Kreisschluessel As String, Ortsbezeichnung As String) As List(Of String)
    Dim GUIDs As List(Of String)

    GUIDs = New List(Of String)
    If Kreisschluessel.Trim = "" Then Return GUIDs
    If Ortsbezeichnung.Trim = "" Then Return GUIDs
    If _Mapping_Referenzort Is Nothing Then Return GUIDs

    If _Mapping_Referenzort.ContainsKey(Kreisschluessel.Trim.ToUpper & "|" & Ortsbezeichnung.Trim.ToUpper) = False Then AddMappingReferenzortFromName(Kreisschluessel.Trim, Ortsbezeichnung.Trim)

    If _Mapping_Referenzort.ContainsKey(Kreisschluessel.Trim.ToUpper & "|" & Ortsbezeichnung.Trim.ToUpper) = True Then
      Return _Mapping_Referenzort(Kreisschluessel.Trim.ToUpper & "|" & Ortsbezeichnung.Trim.ToUpper)
    Else
      Return GUIDs
    End If
  End Function

  ''' <summary>
  ''' Returns the numeric place ID as text, or "" when the GUID stays unknown after one load
  ''' attempt. The key is found by scanning values with GUID_Equal.
  ''' </summary>
  Public Function Get_ID_Ort(GUID_Ort As String) As String
    If GUID_Ort.Trim = "" Then Return ""
    If _Mapping_Referenzort_ID_Ort Is Nothing Then Return ""

    If _Mapping_Referenzort_ID_Ort.ContainsValue(FormatGUID_Std(GUID_Ort)) = False Then AddMappingReferenzortFromGUID(GUID_Ort)
    If _Mapping_Referenzort_ID_Ort.ContainsValue(FormatGUID_Std(GUID_Ort)) = True Then
      For Each Item As KeyValuePair(Of Integer, String) In _Mapping_Referenzort_ID_Ort
        If GUID_Equal(Item.Value, GUID_Ort) = True Then
          Return Item.Key.ToString
        End If
      Next Item
      Return ""
    Else
      Return ""
    End If
  End Function

  ''' <summary>
  ''' Picks the first Region-type entry with a non-blank Kuerzel that IsValid. Failing that, it
  ''' takes the first Region-type entry with a non-blank Kuerzel regardless of validity. The result
  ''' is upper-cased and cached under the normalised GUID even when empty.
  ''' </summary>
  Public Function Get_Kreisschluessel(GUID_Ort As String) As String
    Dim regionen As List(Of clsRegionMappingDaten)
    Dim Kreisschluessel As String

    Kreisschluessel = ""
    If GUID_Ort.Trim = "" Then Return ""
    If _Mapping_Referenzort_Kreisschluessel Is Nothing Then Return ""
    If _Mapping_Referenzort_Kreisschluessel.ContainsKey(FormatGUID_Std(GUID_Ort)) = True Then Return _Mapping_Referenzort_Kreisschluessel(FormatGUID_Std(GUID_Ort))

    ' Asks the NetObjects helper for the place's region mapping data, filtered with the Region
    ' type.
    regionen = _App.NetObjects.Functions.MappingRegionen_Get(_App, GUID_Ort, clsEnums.eRegionTyp.Region, False)

    For Each regIntern As clsRegionMappingDaten In regionen
      If regIntern.Kuerzel.Trim = "" Then Continue For
      Select Case regIntern.ID_Regiontyp
        Case clsEnums.eRegionTyp.Region
          If regIntern.IsValid = True Then
            Kreisschluessel = regIntern.Kuerzel.ToUpper
            Exit For
          End If
      End Select
    Next regIntern

    If Kreisschluessel.Trim = "" Then
      For Each regIntern As clsRegionMappingDaten In regionen
        If regIntern.Kuerzel.Trim = "" Then Continue For
        Select Case regIntern.ID_Regiontyp
          Case clsEnums.eRegionTyp.Region
            Kreisschluessel = regIntern.Kuerzel.ToUpper
            Exit For
        End Select
      Next regIntern
    End If

    _Mapping_Referenzort_Kreisschluessel.Add(FormatGUID_Std(GUID_Ort), Kreisschluessel)

    Return Kreisschluessel
  End Function

  ''' <summary>
  ''' Searches every GUID list in the place cache for the normalised GUID, loads the place once if
  ''' absent, and returns the name part after "|". That name is upper-case because the keys are. A
  ''' key that does not split into exactly two parts, such as a name containing "|", gives "".
  ''' </summary>
  Public Function Get_Ortsbezeichnung(GUID_Ort As String) As String
    Dim Gefunden As Boolean
    Dim OrtArray() As String

    Gefunden = False

    If GUID_Ort.Trim = "" Then Return ""
    If _Mapping_Referenzort Is Nothing Then Return ""

    For Each Item As String In _Mapping_Referenzort.Keys
      If _Mapping_Referenzort(Item).Contains(FormatGUID_Std(GUID_Ort)) Then
        Gefunden = True
        Exit For
      End If
    Next Item
    If Gefunden = False Then AddMappingReferenzortFromGUID(GUID_Ort)

    For Each Item As String In _Mapping_Referenzort.Keys
      If _Mapping_Referenzort(Item).Contains(FormatGUID_Std(GUID_Ort)) Then
        OrtArray = Item.Split("|"c)
        If OrtArray.Length <> 2 Then Return ""
        Return OrtArray(1)
      End If
    Next Item
    Return ""
  End Function

  ''' <summary>
  ''' No blank check is made here. The loader stores a coordinate even when its lookups find no row,
  ''' built from the NZ default of 0, so an unknown GUID can come back as (0, 0).
  ''' </summary>
  Public Function Get_Referenzort_Coordinate(GUID_Ort As String) As Coordinate
    If _Mapping_Referenzort_Koordinaten.ContainsKey(FormatGUID_Std(GUID_Ort)) = False Then AddMappingReferenzortFromGUID(GUID_Ort)
    If _Mapping_Referenzort_Koordinaten.ContainsKey(FormatGUID_Std(GUID_Ort)) = True Then
      Return _Mapping_Referenzort_Koordinaten(FormatGUID_Std(GUID_Ort))
    Else
      Return Nothing
    End If
  End Function

  ''' <summary>
  ''' Caches the ID_Toleranz looked up in tblGeometrie, with 0 when the value is null. Any
  ''' exception, for example from FormatGUID or the database, returns 0 and caches nothing.
  ''' </summary>
  Public Function Get_Referenzort_ID_Toleranz(GUID_Ort As String) As Integer
    Try
      If _Mapping_Referenzort_ID_Toleranz.ContainsKey(FormatGUID_Std(GUID_Ort)) = False Then
        _Mapping_Referenzort_ID_Toleranz.Add(FormatGUID_Std(GUID_Ort), CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Toleranz", "tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)))
      End If
      Return CInt(NZ(_Mapping_Referenzort_ID_Toleranz(FormatGUID_Std(GUID_Ort)), 0))
    Catch ex As Exception
      Return 0
    End Try
  End Function

  ''' <summary>
  ''' Fixed table from colour numbers 1 to 7 to two-letter codes, e.g. 3 returns "RT"; any other
  ''' number returns "".
  ''' </summary>
  Public Function Get_Color_From_ICora(ColorNumber As Integer) As String
    Select Case ColorNumber
      Case 1
        Return "WS"
      Case 2
        Return "GE"
      Case 3
        Return "RT"
      Case 4
        Return "BL"
      Case 5
        Return "GN"
      Case 6
        Return "SW"
      Case 7
        Return "BN"
      Case Else
        Return ""
    End Select
  End Function

  ''' <summary>
  ''' Program codes are cut to three characters, e.g. "ABCD" becomes "ABC", and matched with LIKE,
  ''' with no wildcard added. The result is normalised before caching, and misses are not cached.
  ''' </summary>
  Public Function Get_GUID_Herkunft(PRG_Prg As String) As String
    Dim Kuerzel As String

    If PRG_Prg.Trim = "" Then Return ""
    If PRG_Prg.Length > 3 Then PRG_Prg = PRG_Prg.Substring(0, 3)
    If _Mapping_Herkunft Is Nothing Then Return ""
    If _Mapping_Herkunft.ContainsKey(PRG_Prg) = True Then Return _Mapping_Herkunft(PRG_Prg)

    Select Case _App.Database.DBMS
      Case Enums.eDBMS.eAccess, Enums.eDBMS.eAccess
        Kuerzel = NZ(_App.Database.ExecuteScalar("SELECT GUID_Herkunft FROM tblHerkunft WHERE UPPER(Kuerzel) LIKE UPPER('" & PRG_Prg.Replace("'", "''") & "')"), "").ToString
      Case Else
        Kuerzel = NZ(_App.Database.ExecuteScalar("SELECT GUID_Herkunft FROM tblHerkunft WHERE Kuerzel LIKE '" & PRG_Prg.Replace("'", "''") & "'"), "").ToString
    End Select

    If Kuerzel.Trim = "" Then Return ""

    Kuerzel = FormatGUID_Std(Kuerzel)
    _Mapping_Herkunft.Add(PRG_Prg, Kuerzel)

    Return Kuerzel
  End Function

  ''' <summary>
  ''' Reverse lookup that scans the origin cache by value, like Get_Code_Beringer, and queries the
  ''' database only when no cached value matches.
  ''' </summary>
  Public Function Get_PRG_Prg(GUID_Herkunft As String) As String
    Dim Kuerzel As String

    If GUID_Herkunft.Trim = "" Then Return ""
    If _Mapping_Herkunft Is Nothing Then Return ""
    If _Mapping_Herkunft.ContainsValue(FormatGUID_Std(GUID_Herkunft)) = True Then
      For Each Item As KeyValuePair(Of String, String) In _Mapping_Herkunft
        If GUID_Equal(Item.Value, GUID_Herkunft) = True Then
          Return Item.Key
        End If
      Next Item
      Return CStr(0)
    End If

    Kuerzel = CStr(NZ(_App.Database.ExecuteScalar("SELECT Kuerzel FROM tblHerkunft WHERE GUID_Herkunft=" & FormatGUID(GUID_Herkunft, _App.Database.OLEDBConnection, ",", True)), ""))
    If Kuerzel.Trim = "" Then Return ""

    ' The Kuerzel read from the database is cached at full length, whereas Get_GUID_Herkunft keys
    ' on at most three characters.
    If _Mapping_Herkunft.ContainsKey(Kuerzel) = False Then _Mapping_Herkunft.Add(Kuerzel, FormatGUID_Std(GUID_Herkunft))

    Return Kuerzel
  End Function

  ''' <summary>
  ''' Finds the GUID for a numeric ID, restricted to place type 28, then hands it to the GUID
  ''' loader. When no row matches, nothing is cached, so the next call with the same ID queries
  ''' again.
  ''' </summary>
  Private Sub AddMappingReferenzortFromID(ID_Ort As Integer)
    Dim GUID_Ort As String

    GUID_Ort = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "tblGeometrie.GUID_Ort", "tblGeometrie INNER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort", "ID_Ort=" & ID_Ort & " AND ID_Ortstyp IN (28)", 0, Nothing, True), "").ToString
    If GUID_Ort.Trim = "" Then Return

    AddMappingReferenzortFromGUID(GUID_Ort)
  End Sub

  ''' <summary>
  ''' First tries three exact LIKE variants of the name: as given, with spaces removed, and with
  ''' underscores turned into spaces. If none returns a row, it retries the same forms as prefix
  ''' matches with a trailing %, though here underscores are removed rather than replaced. Each
  ''' candidate is kept only if one of its regions matches the requested district key.
  ''' </summary>
  Private Sub AddMappingReferenzortFromName(Kreisschluessel As String, Ortsbezeichnung As String)
    Dim ds As DataSet
    Dim sql As StringBuilder
    Dim GUID_Ort As String
    Dim regionen As List(Of clsRegionMappingDaten)
    Dim OrtSql As String

    OrtSql = Ortsbezeichnung.Replace("'", "''")
    sql = New StringBuilder
    Select Case _App.Database.DBMS
      Case Enums.eDBMS.eAccess, Enums.eDBMS.eAccess
        sql.Append("SELECT tblGeometrie.GUID_Ort FROM tblGeometrie INNER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort")
        sql.Append(" WHERE (UPPER(Ortsbezeichnung) LIKE UPPER('" & OrtSql & "') OR UPPER(Ortsbezeichnung) LIKE UPPER('" & OrtSql.Replace(" ", "") & "') OR UPPER(Ortsbezeichnung) LIKE UPPER('" & OrtSql.Replace("_", " ") & "')) AND ID_Ortstyp IN (28,29)")
      Case Else
        sql.Append("SELECT tblGeometrie.GUID_Ort FROM tblGeometrie INNER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort")
        sql.Append(" WHERE (Ortsbezeichnung LIKE '" & OrtSql & "' OR Ortsbezeichnung LIKE '" & OrtSql.Replace(" ", "") & "' OR Ortsbezeichnung LIKE '" & OrtSql.Replace("_", " ") & "') AND ID_Ortstyp IN (28,29)")
    End Select
    ds = _App.Database.GetDataset(sql.ToString)

    If ds.Tables(0).Rows.Count = 0 Then
      sql.Clear()
      Select Case _App.Database.DBMS
        Case Enums.eDBMS.eAccess, Enums.eDBMS.eAccess
          sql.Append("SELECT tblGeometrie.GUID_Ort FROM tblGeometrie INNER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort")
          sql.Append(" WHERE (UPPER(Ortsbezeichnung) LIKE UPPER('" & OrtSql & "%') OR UPPER(Ortsbezeichnung) LIKE UPPER('" & OrtSql.Replace(" ", "") & "%') OR UPPER(Ortsbezeichnung) LIKE UPPER('" & OrtSql.Replace("_", "") & "%')) AND ID_Ortstyp IN (28,29)")
        Case Else
          sql.Append("SELECT tblGeometrie.GUID_Ort FROM tblGeometrie INNER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort")
          sql.Append(" WHERE (Ortsbezeichnung LIKE '" & OrtSql & "%' OR Ortsbezeichnung LIKE '" & OrtSql.Replace(" ", "") & "%' OR Ortsbezeichnung LIKE '" & OrtSql.Replace("_", "") & "%') AND ID_Ortstyp IN (28,29)")
      End Select
      ds = _App.Database.GetDataset(sql.ToString)
    End If

    For Each row As DataRow In ds.Tables(0).Rows
      GUID_Ort = NZ(row("GUID_Ort"), "").ToString
      If GUID_Ort.Trim = "" Then Continue For

      regionen = _App.NetObjects.Functions.GetMappingRegionen(_App, GUID_Ort, "", False, Nothing)
      For Each region As clsRegionMappingDaten In regionen
        Select Case region.ID_Regiontyp
          Case clsEnums.eRegionTyp.Region
            ' A Region entry matches on its Kuerzel and a Kreis entry on its Euring code. Passing
            ' both key parts files the GUID under the caller's key rather than the database name,
            ' so Get_GUID_Ort finds it on its second check.
            If region.Kuerzel.Trim.ToUpper = Kreisschluessel.Trim.ToUpper Then AddMappingReferenzortFromGUID(GUID_Ort, Kreisschluessel.Trim.ToUpper, Ortsbezeichnung.Trim.ToUpper)
          Case clsEnums.eRegionTyp.Kreis
            If region.Euring.Trim.ToUpper = Kreisschluessel.Trim.ToUpper Then AddMappingReferenzortFromGUID(GUID_Ort, Kreisschluessel.Trim.ToUpper, Ortsbezeichnung.Trim.ToUpper)
        End Select
      Next region
    Next row

  End Sub

  ''' <summary>
  ''' Loads name, ID and WGS84 coordinates with four separate lookups. Without an explicit key, the
  ''' GUID is filed under every Region or Kreis Kuerzel of the place together with its database
  ''' name; with a key, it is filed only under that key. Coordinate and ID entries are added only if
  ''' absent, so the first load wins.
  ''' </summary>
  Private Sub AddMappingReferenzortFromGUID(GUID_Ort As String, Optional Kreisschluessel As String = "", Optional OrtsbezeichnungKey As String = "")
    Dim Lon As Double
    Dim Lat As Double
    Dim Ortsbezeichnung As String
    Dim ID_Ort As Integer
    Dim regionen As List(Of clsRegionMappingDaten)
    Dim GUIDs As List(Of String)

    Ortsbezeichnung = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
    ID_Ort = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Ort", "tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
    ' The value is turned into text with "." replaced by ",", so a comma reaches CDbl_DE as the
    ' decimal separator.
    Lon = CDbl_DE(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "xWGS84", "tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0).ToString.Replace(".", ","))
    Lat = CDbl_DE(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "yWGS84", "tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0).ToString.Replace(".", ","))

    ' Without a caller-supplied name, the key uses the trimmed database name, upper-cased below.
    If OrtsbezeichnungKey.Trim = "" Then OrtsbezeichnungKey = Ortsbezeichnung.Trim()

    If Kreisschluessel.Trim() = "" Then
      regionen = _App.NetObjects.Functions.GetMappingRegionen(_App, GUID_Ort, "", False, Nothing)
      For Each region As clsRegionMappingDaten In regionen
        If region.Kuerzel.Trim = "" Then Continue For
        Select Case region.ID_Regiontyp
          Case clsEnums.eRegionTyp.Region, clsEnums.eRegionTyp.Kreis
            ' Takes out any existing list, adds the GUID if it is new, and stores the same list
            ' again. This keeps one entry per key and keeps each GUID once in it.
            If _Mapping_Referenzort.ContainsKey(region.Kuerzel.ToUpper & "|" & OrtsbezeichnungKey.ToUpper) = True Then
              GUIDs = _Mapping_Referenzort(region.Kuerzel.ToUpper & "|" & OrtsbezeichnungKey.ToUpper)
              _Mapping_Referenzort.Remove(region.Kuerzel.ToUpper & "|" & OrtsbezeichnungKey.ToUpper)
            Else
              GUIDs = New List(Of String)
            End If
            If GUIDs.Contains(FormatGUID_Std(GUID_Ort)) = False Then GUIDs.Add(FormatGUID_Std(GUID_Ort))
            _Mapping_Referenzort.Add(region.Kuerzel.ToUpper & "|" & OrtsbezeichnungKey.ToUpper, GUIDs)
        End Select
      Next region
    Else
      ' Same merge as above, but under the single key the caller asked for.
      If _Mapping_Referenzort.ContainsKey(Kreisschluessel.ToUpper & "|" & OrtsbezeichnungKey.ToUpper) = True Then
        GUIDs = _Mapping_Referenzort(Kreisschluessel.ToUpper & "|" & OrtsbezeichnungKey.ToUpper)
        _Mapping_Referenzort.Remove(Kreisschluessel.ToUpper & "|" & OrtsbezeichnungKey.ToUpper)
      Else
        GUIDs = New List(Of String)
      End If
      If GUIDs.Contains(FormatGUID_Std(GUID_Ort)) = False Then GUIDs.Add(FormatGUID_Std(GUID_Ort))
      _Mapping_Referenzort.Add(Kreisschluessel.ToUpper & "|" & OrtsbezeichnungKey.ToUpper, GUIDs)
    End If

    If _Mapping_Referenzort_Koordinaten.ContainsKey(FormatGUID_Std(GUID_Ort)) = False Then _Mapping_Referenzort_Koordinaten.Add(FormatGUID_Std(GUID_Ort), New Coordinate(Lon, Lat))
    ' The ID entry is keyed by the ID read from tblGeometrie, which is 0 when the row or value is
    ' missing.
    If _Mapping_Referenzort_ID_Ort.ContainsKey(ID_Ort) = False Then _Mapping_Referenzort_ID_Ort.Add(ID_Ort, FormatGUID_Std(GUID_Ort))
  End Sub
#End Region
End Class
