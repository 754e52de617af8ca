' Holds the field state of an observation record and exposes properties that normalise input,
' detect real changes and record them. Most setters compare the new value with the stored one and
' leave early when they match. Otherwise they raise one of several change flags, either for the
' main record or for the Zusatz data. When the IsLogForDaten option is on, some setters also write
' the old and new value to DatenLog. The related objects Details, Anzahlen, Zusatz and Art are
' created on first use and rebuilt when the record key or the database path no longer matches.
' Setting GUID_Daten resets identifiers and calls ReadFromDatabase, and changing the category
' clears the species and drops lookup IDs the new category does not allow.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components


Partial Public Class clsBeobachtung

#Region "Private Attributs"

  Private Const cRegistryName As String = "BaseClasses.clsBeobachtung"

  ''' <summary>
  ''' Application context behind every lookup, option check, log call and related-object
  ''' construction in this file, so it has to be assigned before any of those properties are used.
  ''' </summary>
  Private _App As clsApplication
  Private _IsJoinDataFilled As Boolean
  Private _IsDetailDataFilled As Boolean

  ''' <summary>
  ''' Change flags are kept per target: main record, auto data, details, Zusatz, literature mapping
  ''' and trash. Each has its own read-only HasChanges property, so no single flag reports every
  ''' kind of change.
  ''' </summary>
  Private _HasChanges As Boolean
  Private _HasChanges_AutoData As Boolean
  Private _HasChanges_Details As Boolean
  Private _HasChanges_Zusatz As Boolean
  Private _HasChanges_MappingLiteratur As Boolean
  Private _HasChanges_Trash As Boolean


  Private _HasChangesUserRefData As Boolean

  Private _CanStoreErrors As New List(Of String)

  Private _JoinChanges As New Dictionary(Of String, String)
  ''' <summary>
  ''' Starts as an empty dictionary. The UserDetailsToStore setter replaces it with the caller's own
  ''' instance.
  ''' </summary>
  Private _UserDetails As New Dictionary(Of String, String)

  Private _IsRasterValuesCalc As Boolean

  Private _TableSQL As String
  Private _TableSQLDBMS As eDBMS
  Private _Zusatz As clsBeobachtungZusatz
  Private _Art As clsArt


  Private _Details As clsDetails
  Private _DatenAnzahlen As clsDatenAnzahlen

  Private _GUID_Daten As String
  Private _GUID_Daten_Insert As String = ""
  Private _GUID_User As String
  Private _GUID_Creator As String
  Private _GUID_Group As String
  Private _GUID_Ort As String
  Private _GUID_Kasten As String
  Private _GUID_Beobachter As String
  Private _GUID_Bestimmer As String
  Private _GUID_Herkunft As String
  Private _GUID_Import As String
  Private _GUID_Sammlung As String
  Private _GUID_Datenbankherkunft As String
  Private _GUID_Atlas As String
  Private _GUID_GeprueftVon As String

  Private _ID_Daten As Integer
  ''' <summary>
  ''' A value of eKategorie.Alle means the category is not yet known. While a species is set, the
  ''' ID_Kategorie getter then derives it from tblArten.
  ''' </summary>
  Private _ID_Kategorie As clsEnums.eKategorie
  Private _ID_Toleranz As Integer
  Private _ID_Art As Integer
  Private _ID_Art_Negativnachweis As Integer
  Private _ID_Art_NichtKartiert As Integer
  Private _ID_Verhalten As Integer
  Private _ID_Reproduktion As Integer
  Private _ID_Nachweistyp As Integer
  Private _ID_Habitat As Integer
  Private _ID_Material As Integer
  Private _ID_Besatz As Integer
  Private _ID_Revierstatus As Integer
  Private _ID_Einheit As Integer
  Private _ID_Verwendung As Integer
  Private _ID_Herausgabegenauigkeit As Integer
  Private _ID_Quartiertyp As Integer
  Private _ID_Stadium As Integer
  Private _ID_Substratzustand As Integer
  Private _ID_Traegerbaum As Integer
  Private _ID_Wuchsstelle As Integer
  Private _ID_Substrat As Integer
  Private _ID_Qualitaet As Integer
  Private _ID_AddIn As Integer
  Private _ID_Schicht As Integer
  Private _ID_Deckungsgrad As Integer
  Private _ID_Alter As Integer

  Private _Kategorie As String
  Private _Toleranz As String
  Private _Beobachter As String
  Private _Verhalten As String
  Private _Reproduktion As String
  Private _Nachweistyp As String
  Private _Herkunft As String
  Private _Bestimmer As String
  Private _GeprueftVon As String
  Private _Sammlung As String
  Private _Datenbankherkunft As String
  Private _Alter As String
  Private _Habitat As String
  Private _Material As String
  Private _Besatz As String
  Private _Revierstatus As String
  Private _Einheit As String
  Private _Verwendung As String
  Private _Herausgabegenauigkeit As String
  Private _Quartiertyp As String
  Private _Stadium As String
  Private _Substratzustand As String
  Private _Traegerbaum As String
  Private _Wuchsstelle As String
  Private _Substrat As String
  Private _Ortsbezeichnung As String
  Private _Zentrale As String

  ''' <summary>
  ''' Nullable fields use Nothing for "no value recorded", which stays distinct from a real 0 or a
  ''' default date.
  ''' </summary>
  Private _Hoehe As Integer?
  Private _MTB As Integer?
  Private _MTBQ As Integer?
  Private _LAEACellCode As Integer?
  Private _LAEA1CellCode As Integer?
  Private _LAEARaster As String
  Private _Datum As Date?
  Private _Datum_GeprueftAm As Date?
  Private _Date_Changed As Date
  Private _Date_Service_Upload As Date
  Private _Date_Service_Download As Date

  Private _Date_Create As Date
  Private _Date_Insert As Date?

  Private _Monat As Integer?
  Private _Jahr As Integer?

  Private _AnzahlDetails As String
  Private _AnzahlMaennl As Integer?
  Private _AnzahlWeibl As Integer?
  Private _AnzahlJuvenil As Integer?
  Private _AnzahlAdult As Integer?
  Private _AnzahlBluehend As Integer?
  Private _AnzahlNichtBluehend As Integer?

  Private _Anzahl_1 As Integer?
  Private _Anzahl_2 As Integer?
  Private _Anzahl_3 As Integer?
  Private _Anzahl_4 As Integer?
  Private _Anzahl_5 As Integer?
  Private _Anzahl_6 As Integer?
  Private _Anzahl_7 As Integer?
  Private _Anzahl_8 As Integer?
  Private _Anzahl_9 As Integer?
  Private _Anzahl_10 As Integer?
  Private _Anzahl_11 As Integer?
  Private _Anzahl_12 As Integer?

  Private _AnzahlTFJuvenil As Integer?
  Private _AnzahlTFAdult As Integer?

  Private _AnzahlGeschJuvenil As Integer?
  Private _AnzahlGeschAdult As Integer?
  Private _AnzahlGeschGesamt As Integer?

  Private _AnzahlWFMaennl As Integer?
  Private _AnzahlWFWeibl As Integer?

  Private _Allochthonie As Boolean
  Private _Bemerkung As String
  Private _Merkmal As String

  Private _xWGS84 As Double
  Private _yWGS84 As Double

  Private _Raster As String
  Private _Biotop As String

  Private _ReferenzNr As String
  Private _RefID As Integer

  Private _Flag As Boolean
  Private _Flag_Export As Boolean
  Private _Flag_Filter As Boolean
  Private _Flag_LastImport As Boolean
  Private _Flag_Service As Boolean
  Private _Flag_Aggregiert As Boolean
  Private _Flag_Trash As Boolean
  Private _Flag_Basisort As Boolean
  Private _sDBHerkunft As String
  Private _Quelle As String

  Private _LenUnterarm As Double?
  Private _Len5Finger As Double?
  Private _LenDaumen As Double?
  Private _Masse As Double?
  Private _Ringnummer As String
  Private _Ringserie As String

  Private _Masse_kg_gesamt As Double?

  Private _Qualitaet As String
  Private _Schicht As String
  Private _Deckungsgrad As String
  Private _Atlas As String
  Private _Region As String

  Private _Anzahl_Min As Integer?
  Private _Anzahl_Max As Integer?

  Private _Vector_Grad As Integer?
  Private _Vector_Meter As Integer?

  Private _ID_GenauigkeitDatum As Integer
  Private _ID_GenauigkeitAnzahl As Integer
  Private _ID_FundTyp As Integer
  Private _ID_Nachweissicherheit As Integer

  Private _Erfassungsname As String
  Private _Geprueft_Info As String
  Private _Mapping_Literatur As List(Of String)

  Private _Detail_DummyArt As String

  Private _Zusatz_WeitereBeobachter As String
  Private _Zusatz_GUID_Daten_Copy As String
  Private _Zusatz_GUID_Daten_Original As String

#End Region

#Region ".ctor"


#End Region

#Region "Properties"

  ''' <summary>
  ''' Trims the input and cuts it to at most 255 characters. An unchanged trimmed value leaves the
  ''' flags alone. Any other value counts as a Zusatz change, not a main-record change.
  ''' </summary>
  Public Property Zusatz_WeitereBeobachter As String
    Get
      Return _Zusatz_WeitereBeobachter
    End Get
    Set(ByVal Value As String)
      ' The input is cut after trimming and the stored value is trimmed again. For example, a
      ' 300-character text whose 255th character is a space is stored with 254 characters.
      If Value.Trim.Length > 255 Then
        Value = Value.Trim.Substring(0, 255)
      End If
      If Value.Trim = _Zusatz_WeitereBeobachter.Trim Then Exit Property
      _HasChanges_Zusatz = True
      _Zusatz_WeitereBeobachter = Value.Trim
    End Set
  End Property


  ''' <summary>
  ''' FillDetailData runs before the field is read, so the detail data is loaded on demand the first
  ''' time this is asked for.
  ''' </summary>
  Public ReadOnly Property Detail_DummyArt As String
    Get
      FillDetailData()
      Return _Detail_DummyArt.Trim
    End Get
  End Property


  ''' <summary>
  ''' Follows the same trimming, 255-character cap and Zusatz change rule as
  ''' Zusatz_WeitereBeobachter. The getter returns the trimmed value as well.
  ''' </summary>
  Public Property Erfassungsname As String
    Get
      Return _Erfassungsname.Trim
    End Get
    Set(ByVal value As String)
      If value.Trim.Length > 255 Then
        value = value.Trim.Substring(0, 255)
      End If
      If value.Trim = _Erfassungsname.Trim Then Exit Property
      _HasChanges_Zusatz = True
      _Erfassungsname = value.Trim
    End Set
  End Property


  ''' <summary>
  ''' Computed on every read from the current species ID; nothing is cached.
  ''' </summary>
  Public ReadOnly Property IsFledermaus As Boolean
    Get
      Return clsGlobalFunctions.IsFledermaus(_ID_Art, _App)
    End Get
  End Property

  ''' <summary>
  ''' The setter stores the caller's dictionary reference itself, so later changes the caller makes
  ''' to it are seen here too.
  ''' </summary>
  Public Property UserDetailsToStore As Dictionary(Of String, String)
    Get
      Return _UserDetails
    End Get
    Set(value As Dictionary(Of String, String))
      _UserDetails = value
    End Set
  End Property


  ''' <summary>
  ''' Builds a fresh snapshot on every read, so edits to the returned object do not flow back into
  ''' this record. Reading it goes through the Zusatz property, which may create or rebuild the
  ''' Zusatz object. The Geschlecht enum is passed on as its integer value.
  ''' </summary>
  Public ReadOnly Property MappingData() As clsBeobachtungMappingData
    Get
      Dim _MappingData As New clsBeobachtungMappingData
      With _MappingData
        .ID_Alter = ID_Alter
        .ID_Einheit = ID_Einheit
        .ID_GenauigkeitAnzahl = ID_GenauigkeitAnzahl
        .ID_GenauigkeitDatum = ID_GenauigkeitDatum
        .ID_Geschlecht = CInt(Zusatz.Geschlecht)
        .ID_Art = ID_Art
        .ID_Nachweissicherheit = ID_Nachweissicherheit
        .ID_Nachweistyp = ID_Nachweistyp
        .ID_Qualitaet = ID_Qualitaet
        .ID_Reproduktion = ID_Reproduktion
        .ID_Toleranz = ID_Toleranz
        .ID_Besatz = ID_Besatz
        .ID_Habitat = ID_Habitat
        .ID_Material = ID_Material
        .ID_Quartiertyp = ID_Quartiertyp
        .ID_Revierstatus = ID_Revierstatus
        .ID_Verhalten = ID_Verhalten
      End With
      Return _MappingData
    End Get
  End Property

  Public ReadOnly Property RingnummerText As String
    Get
      ' The three parts are joined with single spaces and only the outer ends are trimmed. For
      ' example, Zentrale "", Ringserie "AB" and Ringnummer "123" give "AB 123". Zentrale "X", an
      ' empty Ringserie and Ringnummer "5" give "X  5", with a double space inside.
      Return (_Zentrale.Trim & " " & _Ringserie.Trim & " " & _Ringnummer.Trim).Trim
    End Get
  End Property

  ''' <summary>
  ''' The setter only swaps the reference. Cached related objects are replaced later, when their
  ''' getters notice that the database path differs.
  ''' </summary>
  Public Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(ByVal Value As clsApplication)
      _App = Value
    End Set
  End Property

  Public ReadOnly Property HasChangesDetails() As Boolean
    Get
      Return _HasChanges_Details
    End Get
  End Property

  Public ReadOnly Property HasChangesMappingLiteratur As Boolean
    Get
      Return _HasChanges_MappingLiteratur
    End Get
  End Property


  ''' <summary>
  ''' Combines this object's own Zusatz flag with the Zusatz object's HasChanges. Reading it goes
  ''' through the Zusatz property and so may create that object.
  ''' </summary>
  Public ReadOnly Property HasChangesZusatz() As Boolean
    Get
      If _HasChanges_Zusatz = True Then
        Return True
      ElseIf Me.Zusatz.HasChanges = True Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  Public ReadOnly Property HasChangesTrash() As Boolean
    Get
      Return _HasChanges_Trash
    End Get
  End Property

  ''' <summary>
  ''' Reports only the main-record flag. A caller who needs to know whether anything at all changed
  ''' must also check the Details, Zusatz, AutoData, MappingLiteratur and Trash properties.
  ''' </summary>
  Public ReadOnly Property HasChanges() As Boolean
    Get
      Return _HasChanges
    End Get
  End Property

  Public ReadOnly Property HasChangesAutoData() As Boolean
    Get
      Return _HasChanges_AutoData
    End Get
  End Property


  ''' <summary>
  ''' Cached per record and database. The object is created on first access and replaced when its
  ''' GUID differs from _GUID_Daten by GUID_Equal, or when its database path differs from the
  ''' current application's. After switching records, the caller therefore never receives the
  ''' previous record's details.
  ''' </summary>
  Public ReadOnly Property Details As clsDetails
    Get
      If _Details Is Nothing Then
        _Details = New clsDetails(_App, clsGlobalFunctions.FormatGUID_Std(_GUID_Daten))
      Else
        If clsGlobalFunctions.GUID_Equal(_Details.GUID_Daten, _GUID_Daten) = False Or _Details.Application.Database.DataBasePath <> _App.Database.DataBasePath Then
          _Details = New clsDetails(_App, clsGlobalFunctions.FormatGUID_Std(_GUID_Daten))
        End If
      End If
      Return _Details
    End Get
  End Property

  ''' <summary>
  ''' Uses the same caching rule as Details: rebuilt when the record GUID or the database path no
  ''' longer matches.
  ''' </summary>
  Public ReadOnly Property Anzahlen As clsDatenAnzahlen
    Get
      If _DatenAnzahlen Is Nothing Then
        _DatenAnzahlen = New clsDatenAnzahlen(_App, clsGlobalFunctions.FormatGUID_Std(_GUID_Daten))
      Else
        If clsGlobalFunctions.GUID_Equal(_DatenAnzahlen.GUID_Daten, _GUID_Daten) = False Or _DatenAnzahlen.Application.Database.DataBasePath <> _App.Database.DataBasePath Then
          _DatenAnzahlen = New clsDatenAnzahlen(_App, clsGlobalFunctions.FormatGUID_Std(_GUID_Daten))
        End If
      End If
      Return _DatenAnzahlen
    End Get
  End Property

  ''' <summary>
  ''' Uses the same caching rule as Details. When the object is rebuilt, the old instance and its
  ''' pending changes are no longer seen by HasChangesZusatz or MappingData.
  ''' </summary>
  Public ReadOnly Property Zusatz As clsBeobachtungZusatz
    Get
      If _Zusatz Is Nothing Then
        _Zusatz = New clsBeobachtungZusatz(_App, clsGlobalFunctions.FormatGUID_Std(_GUID_Daten))
      Else
        If clsGlobalFunctions.GUID_Equal(_Zusatz.GUID_Daten, _GUID_Daten) = False Or _Zusatz.Application.Database.DataBasePath <> _App.Database.DataBasePath Then
          _Zusatz = New clsBeobachtungZusatz(_App, clsGlobalFunctions.FormatGUID_Std(_GUID_Daten))
        End If
      End If
      Return _Zusatz
    End Get
  End Property

  ''' <summary>
  ''' Cached like Details, but keyed by the species ID rather than the record GUID. A changed
  ''' _ID_Art therefore yields a new clsArt on the next read.
  ''' </summary>
  Public ReadOnly Property Art As clsArt
    Get
      If _Art Is Nothing Then
        _Art = New clsArt(_App, _ID_Art)
      Else
        If _Art.ID_Art <> _ID_Art Or _Art.Application.Database.DataBasePath <> _App.Database.DataBasePath Then
          _Art = New clsArt(_App, _ID_Art)
        End If
      End If
      Return _Art
    End Get
  End Property

  Public ReadOnly Property ArtData As clsArtData
    Get
      ' Fetched from the application's shared ArtData on every read. The two properties below
      ' differ only in which species ID they pass.
      Return _App.NetObjects.ArtData.ArtData(_ID_Art)
    End Get
  End Property

  Public ReadOnly Property ArtDataNegativnachweis() As clsArtData
    Get
      Return _App.NetObjects.ArtData.ArtData(_ID_Art_Negativnachweis)
    End Get
  End Property

  Public ReadOnly Property ArtDataNichtKartiert() As clsArtData
    Get
      Return _App.NetObjects.ArtData.ArtData(_ID_Art_NichtKartiert)
    End Get
  End Property

  ''' <summary>
  ''' The getter formats the stored key. The setter maps the empty GUID to "" and has no equality
  ''' check, so assigning the current value again still clears the IDs and reloads. It does not
  ''' raise _HasChanges.
  ''' </summary>
  Public Property GUID_Daten As String
    Get
      Return clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
    End Get
    Set(ByVal Value As String)
      Dim _guid As Guid = Guid.Empty
      If clsGlobalFunctions.GUID_Equal(_guid.ToString, Value) = True Then
        Value = ""
      End If
      _GUID_Daten = clsGlobalFunctions.FormatGUID_Std(Value.Trim)
      ' These are cleared before ReadFromDatabase, so the previously loaded record's IDs and
      ' source do not carry over into the new read.
      _ID_Daten = 0
      _RefID = 0
      _GUID_Datenbankherkunft = ""
      Me.ReadFromDatabase()
    End Set
  End Property


  ''' <summary>
  ''' Unlike GUID_Daten, this setter triggers no reload. It treats the empty GUID as "", skips equal
  ''' values and marks only a main-record change.
  ''' </summary>
  Public Property GUID_Daten_Insert As String
    Get
      Return clsGlobalFunctions.FormatGUID_Std(_GUID_Daten_Insert)
    End Get
    Set(ByVal Value As String)
      Dim _guid As Guid = Guid.Empty
      If clsGlobalFunctions.GUID_Equal(_guid.ToString, Value) = True Then
        Value = ""
      End If
      If clsGlobalFunctions.GUID_Equal(_GUID_Daten_Insert, Value) = True Then Exit Property
      _HasChanges = True
      _GUID_Daten_Insert = clsGlobalFunctions.FormatGUID_Std(Value.Trim)
    End Set
  End Property

  ''' <summary>
  ''' Returns "" when no minimum count exists. Otherwise the minimum is labelled by the count
  ''' accuracy; for example, 7 with Schaetzung gives "7 (Schätzung)".
  ''' </summary>
  Public ReadOnly Property AnzahlDisplayText As String
    Get
      If Me.AnzahlMin.HasValue = False Then
        Return ""
      Else
        Select Case GenauigkeitAnzahl
          Case clsEnums.eGenauigkeit_Anzahl.Genau
            Return Me.AnzahlMin.Value & " (Genauer Wert)"
          Case clsEnums.eGenauigkeit_Anzahl.Minimum
            Return Me.AnzahlMin.Value & " (Minimum)"
          Case clsEnums.eGenauigkeit_Anzahl.Maximum
            Return Me.AnzahlMin.Value & " (Maximum)"
          Case clsEnums.eGenauigkeit_Anzahl.Schaetzung
            Return Me.AnzahlMin.Value & " (Schätzung)"
          Case clsEnums.eGenauigkeit_Anzahl.Bereich
            ' Bereich shows a range from both counts when AnzahlMax has a value. For
            ' example, min 5 and max 12 give "5 - 12". Without a maximum, the bare number is shown.
            If Me.AnzahlMax.HasValue Then Return Me.AnzahlMin.Value & " - " & Me.AnzahlMax.Value
        End Select
        ' Reached for any accuracy value without its own case, and for Bereich without a maximum;
        ' both show the bare number.
        Return CStr(Me.AnzahlMin.Value)
      End If
    End Get
  End Property

  ''' <summary>
  ''' The getter formats only a non-empty value and returns "" otherwise. The setter stores the
  ''' trimmed input unformatted and marks a Zusatz change, so formatting happens only on read.
  ''' </summary>
  Public Property GUID_Daten_Copy As String
    Get
      If _Zusatz_GUID_Daten_Copy.Trim <> "" Then
        Return clsGlobalFunctions.FormatGUID_Std(_Zusatz_GUID_Daten_Copy)
      Else
        Return ""
      End If
    End Get
    Set(ByVal Value As String)
      If clsGlobalFunctions.GUID_Equal(Value, _Zusatz_GUID_Daten_Copy) = True Then Exit Property
      _Zusatz_GUID_Daten_Copy = Value.Trim
      _HasChanges_Zusatz = True
    End Set
  End Property

  ''' <summary>
  ''' Follows the same storage, formatting and Zusatz-flag rules as GUID_Daten_Copy.
  ''' </summary>
  Public Property GUID_Daten_Original As String
    Get
      If _Zusatz_GUID_Daten_Original.Trim <> "" Then
        Return clsGlobalFunctions.FormatGUID_Std(_Zusatz_GUID_Daten_Original)
      Else
        Return ""
      End If
    End Get
    Set(ByVal Value As String)
      If clsGlobalFunctions.GUID_Equal(Value, _Zusatz_GUID_Daten_Original) = True Then Exit Property
      _Zusatz_GUID_Daten_Original = Value.Trim
      _HasChanges_Zusatz = True
    End Set
  End Property

#Region "joined Properties"

  Public ReadOnly Property ID_Daten() As Integer
    Get
      Return _ID_Daten
    End Get
  End Property

  ''' <summary>
  ''' Maps the empty GUID to "" and raises _HasChanges only for a different value. Unlike
  ''' GUID_Kasten, it writes no log entry.
  ''' </summary>
  Public Property GUID_Group As String
    Get
      Return clsGlobalFunctions.FormatGUID_Std(_GUID_Group)
    End Get
    Set(ByVal Value As String)
      Dim _guid As Guid = Guid.Empty
      If clsGlobalFunctions.GUID_Equal(_guid.ToString, Value) = True Then
        Value = ""
      End If
      If clsGlobalFunctions.GUID_Equal(_GUID_Group, Value) = False Then
        _HasChanges = True
        _GUID_Group = clsGlobalFunctions.FormatGUID_Std(Value.Trim)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Read-only here; the value is only ever formatted on the way out.
  ''' </summary>
  Public ReadOnly Property GUID_Ort As String
    Get
      Return clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
    End Get
  End Property

  ''' <summary>
  ''' Maps the empty GUID to "" and exits when the value is equal. Otherwise it marks a main-record
  ''' change and may log.
  ''' </summary>
  Public Property GUID_Kasten As String
    Get
      Return clsGlobalFunctions.FormatGUID_Std(_GUID_Kasten)
    End Get
    Set(ByVal Value As String)
      Dim _guid As Guid = Guid.Empty
      If clsGlobalFunctions.GUID_Equal(_guid.ToString, Value) = True Then
        Value = ""
      End If
      If clsGlobalFunctions.GUID_Equal(_GUID_Kasten, Value) = True Then
        Exit Property
      End If
      _HasChanges = True
      ' The log call reads the old value through the GUID_Kasten getter, so it must run before the
      ' field is overwritten. The new value is logged as passed in, before formatting.
      If _App.Optionen.Options.IsLogForDaten = True Then
        _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "GUID_Kasten", GUID_Kasten, Value, "", "")
      End If
      _GUID_Kasten = clsGlobalFunctions.FormatGUID_Std(Value.Trim)
    End Set
  End Property

  ''' <summary>
  ''' The enum wrapper delegates to ID_AddIn, so change detection and logging live in one place. The
  ''' cast does not check that the stored integer is a defined enum member.
  ''' </summary>
  Public Property AddIn As clsEnums.eAddInType
    Get
      Return CType(_ID_AddIn, clsEnums.eAddInType)
    End Get
    Set(ByVal Value As clsEnums.eAddInType)
      Me.ID_AddIn = CInt(Value)
    End Set
  End Property

  Public Property ID_AddIn As Integer
    Get
      Return _ID_AddIn
    End Get
    Set(ByVal Value As Integer)
      If Me.ID_AddIn = Value Then Exit Property
      _HasChanges = True
      If _App.Optionen.Options.IsLogForDaten = True Then
        _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_AddIn", CStr(Me.ID_AddIn), CStr(Value), "", "")
      End If
      _ID_AddIn = Value
    End Set
  End Property


  Public Property Nachweissicherheit As clsEnums.eNachweissicherheit
    Get
      Return CType(_ID_Nachweissicherheit, clsEnums.eNachweissicherheit)
    End Get
    Set(ByVal Value As clsEnums.eNachweissicherheit)
      Me.ID_Nachweissicherheit = CInt(Value)
    End Set
  End Property

  ''' <summary>
  ''' When logging is on, two entries are written before the assignment: the raw old and new IDs,
  ''' and their German texts from the MemoryData UserRefList. Both read the old value through the
  ''' getter, so the order matters.
  ''' </summary>
  Public Property ID_Nachweissicherheit As Integer
    Get
      Return _ID_Nachweissicherheit
    End Get
    Set(ByVal Value As Integer)
      If _ID_Nachweissicherheit = Value Then Exit Property
      _HasChanges = True
      If _App.Optionen.Options.IsLogForDaten = True Then
        _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Nachweissicherheit", CStr(Me.ID_Nachweissicherheit), CStr(Value), "", "")
        _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Nachweissicherheit", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CStr(Me.ID_Nachweissicherheit), clsEnums.eSprache.German), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CStr(Value), clsEnums.eSprache.German), "", "")
      End If
      _ID_Nachweissicherheit = Value
    End Set
  End Property

  ''' <summary>
  ''' Delegates to ID_FundTyp so the enum and integer views share one change and log path.
  ''' </summary>
  Public Property FundTyp As clsEnums.eFundTyp
    Get
      Return CType(_ID_FundTyp, clsEnums.eFundTyp)
    End Get
    Set(ByVal Value As clsEnums.eFundTyp)
      Me.ID_FundTyp = CInt(Value)
    End Set
  End Property

  ''' <summary>
  ''' Logs the same way as ID_Nachweissicherheit and also resolves the texts from the UserRefList.
  ''' </summary>
  Public Property ID_FundTyp As Integer
    Get
      Return _ID_FundTyp
    End Get
    Set(ByVal Value As Integer)
      If _ID_FundTyp = Value Then Exit Property
      _HasChanges = True
      If _App.Optionen.Options.IsLogForDaten = True Then
        _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_FundTyp", CStr(Me.ID_FundTyp), CStr(Value), "", "")
        _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "FundTyp", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CStr(Me.ID_FundTyp), clsEnums.eSprache.German), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CStr(Value), clsEnums.eSprache.German), "", "")
      End If
      _ID_FundTyp = Value
    End Set
  End Property

  ''' <summary>
  ''' Delegates to ID_GenauigkeitDatum so the enum and integer views share one change and log path.
  ''' </summary>
  Public Property GenauigkeitDatum As clsEnums.eGenauigkeit_Datum
    Get
      Return CType(_ID_GenauigkeitDatum, clsEnums.eGenauigkeit_Datum)
    End Get
    Set(ByVal Value As clsEnums.eGenauigkeit_Datum)
      Me.ID_GenauigkeitDatum = CInt(Value)
    End Set
  End Property

  ''' <summary>
  ''' Logs the raw IDs and their German texts, looked up in the GenauigkeitDatum list of MemoryData.
  ''' The entries are written before the field changes.
  ''' </summary>
  Public Property ID_GenauigkeitDatum As Integer
    Get
      Return _ID_GenauigkeitDatum
    End Get
    Set(ByVal Value As Integer)
      If _ID_GenauigkeitDatum = Value Then Exit Property
      _HasChanges = True
      If _App.Optionen.Options.IsLogForDaten = True Then
        _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_GenauigkeitDatum", CStr(Me.ID_GenauigkeitDatum), CStr(Value), "", "")
        _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "GenauigkeitDatum", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitDatum, CStr(Me.ID_GenauigkeitDatum), clsEnums.eSprache.German), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitDatum, CStr(Value), clsEnums.eSprache.German), "", "")
      End If
      _ID_GenauigkeitDatum = Value
    End Set
  End Property

  ''' <summary>
  ''' Delegates to ID_GenauigkeitAnzahl; AnzahlDisplayText reads this enum view to choose its label.
  ''' </summary>
  Public Property GenauigkeitAnzahl As clsEnums.eGenauigkeit_Anzahl
    Get
      Return CType(_ID_GenauigkeitAnzahl, clsEnums.eGenauigkeit_Anzahl)
    End Get
    Set(ByVal Value As clsEnums.eGenauigkeit_Anzahl)
      Me.ID_GenauigkeitAnzahl = CInt(Value)
    End Set
  End Property

  ''' <summary>
  ''' Logs the raw IDs and their German texts from the GenauigkeitAnzahl list of MemoryData, before
  ''' the field changes.
  ''' </summary>
  Public Property ID_GenauigkeitAnzahl As Integer
    Get
      Return _ID_GenauigkeitAnzahl
    End Get
    Set(ByVal Value As Integer)
      If _ID_GenauigkeitAnzahl = Value Then Exit Property
      _HasChanges = True
      If _App.Optionen.Options.IsLogForDaten = True Then
        _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_GenauigkeitAnzahl", CStr(Me.ID_GenauigkeitAnzahl), CStr(Value), "", "")
        _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "GenauigkeitAnzahl", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitAnzahl, CStr(Me.ID_GenauigkeitAnzahl), clsEnums.eSprache.German), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitAnzahl, CStr(Value), clsEnums.eSprache.German), "", "")
      End If
      _ID_GenauigkeitAnzahl = Value
    End Set
  End Property


  ''' <summary>
  ''' The getter resolves the category lazily. When it is still Alle and a species is set, it reads
  ''' ID_Kategorie for that species from tblArten and stores the result. It also clears _Kategorie
  ''' so the text no longer belongs to the old value. This write does not raise _HasChanges.
  ''' </summary>
  Public Property ID_Kategorie As clsEnums.eKategorie
    Get
      If _ID_Kategorie = clsEnums.eKategorie.Alle And _ID_Art > 0 Then
        _ID_Kategorie = CType(CInt(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Kategorie", "tblArten", "ID_Art=" & _ID_Art, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)), clsEnums.eKategorie)
        _Kategorie = Nothing
      End If
      Return _ID_Kategorie
    End Get
    Set(ByVal Value As clsEnums.eKategorie)
      ' Compares against the raw field, so an unresolved Alle is compared as Alle and no lookup
      ' runs at this point.
      If Value = _ID_Kategorie Then Exit Property
      ' Without a species, only the category changes; nothing else is cleared.
      If _ID_Art = 0 Then
        _HasChanges = True
        If _App.Optionen.Options.IsLogForDaten = True Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Kategorie", CStr(CInt(Me.ID_Kategorie)), CStr(CInt(Value)), "", "")
        _ID_Kategorie = Value
      Else
        ' With a species set, changing the category clears the species and both related species
        ' IDs. Both log entries read the old values through getters while _ID_Art is still set, so
        ' they must come before the resets.
        _HasChanges = True
        If _App.Optionen.Options.IsLogForDaten = True Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Kategorie", CStr(CInt(Me.ID_Kategorie)), CStr(CInt(Value)), "", "")
        If _App.Optionen.Options.IsLogForDaten = True Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Art", CStr(Me.ID_Art), "0", "", "")
        _ID_Art = 0
        _ID_Art_NichtKartiert = 0
        _ID_Art_Negativnachweis = 0
        _ID_Kategorie = Value
        ' Behaviour, reproduction, detection type and unit are each kept only if their lookup
        ' table has a row with that ID and Flag_<category number> = 1. For example, category 3 and
        ' ID_Verhalten 12 count tblVerhalten rows matching ID_Verhalten=12 AND Flag_3=1; a count
        ' of 0 resets the ID to 0.
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblVerhalten", "ID_Verhalten=" & _ID_Verhalten & " AND Flag_" & CInt(_ID_Kategorie) & "=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
          _ID_Verhalten = 0
        End If
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblReproduktion", "ID_Reproduktion=" & _ID_Reproduktion & " AND Flag_" & CInt(_ID_Kategorie) & "=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
          _ID_Reproduktion = 0
        End If
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblNachweistyp", "ID_Nachweistyp=" & _ID_Nachweistyp & " AND Flag_" & CInt(_ID_Kategorie) & "=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
          _ID_Nachweistyp = 0
        End If
        ' Units are checked last, in the same way. None of these four resets writes a log entry.
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblEinheiten", "ID_Einheit=" & _ID_Einheit & " AND Flag_" & CInt(_ID_Kategorie) & "=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
          _ID_Einheit = 0
        End If
      End If
    End Set
  End Property


#End Region

#End Region


#Region "Enums"

#End Region

End Class
