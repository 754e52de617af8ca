''' <summary>
''' Holds one survey record from tblAufnahme in memory, loads it by GUID or by numeric ID, and
''' writes it back with a generated INSERT or UPDATE statement. Every property setter compares the
''' new value with the stored one and raises the shared _HasChanges flag only on a real change;
''' loading, clearing and a successful Store lower that flag again. ReadFromDatabase always starts
''' with ClearData, which leaves the two key fields alone, so the key setters and constructors set
''' the key first and then load. After the main row is written, Store copies values such as date,
''' place, coordinates, grid cells and further observers onto the unlocked rows of tblDaten,
''' tblTrash and tblDatenZusatz that belong to the same group, but only for the two fish register
''' types. Ort and Details are cached helper objects that are rebuilt whenever their key no longer
''' matches the record.
''' </summary>
Public Class clsAufnahme

#Region "Eigenschaften"
   ''' <summary>
   ''' Gibt zurück, ob die Aufnahme gespeichert werden kann
   ''' </summary>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Public ReadOnly Property CanStore() As Boolean
      Get
         Dim mCanStore As Boolean = True

         ' Emptying the list on each read keeps messages from an earlier check out of the current
         ' result. Store reads this property right after it fills in a missing GUID and user, so
         ' the list always reflects the check made for the latest save attempt.
         Me.LastCanStoreErrors.Clear()

         Return mCanStore
      End Get

   End Property

   Private _LastCanStoreErrors As New List(Of String)
   ''' <summary>
   ''' Returns the same list instance every time, so callers that keep a reference see it emptied in
   ''' place whenever CanStore or a Store without a connection runs.
   ''' </summary>
   Public ReadOnly Property LastCanStoreErrors() As List(Of String)
      Get
         Return _LastCanStoreErrors
      End Get
   End Property

   ''' <summary>
   ''' Every database call in this class goes through this object's Database and NetObjects members,
   ''' and Details compares its database path. Each constructor assigns it before ClearData or
   ''' ReadFromDatabase runs, because loading needs the connection.
   ''' </summary>
   Public Property Application As clsApplication

   Private _Ort As clsOrt = Nothing
   Public ReadOnly Property Ort() As clsOrt
      Get
         ' Without a place key there is nothing to load, so no place object is built and callers
         ' receive Nothing.
         If _GUID_Ort.Trim = "" Then Return Nothing
         ' The first read builds the place object from the current key; later reads reuse it.
         If _Ort Is Nothing Then _Ort = New clsOrt(Application, _GUID_Ort, False)
         ' GUID_Ort can be changed after the object was cached, so a mismatch between the cached
         ' place's key and the current key forces a rebuild. For example, setting GUID_Ort to
         ' another place and reading Ort again yields a fresh object for the new key rather than
         ' the old place.
         If Not clsGlobalFunctions.GUID_Equal(_GUID_Ort, _Ort.GUID_Ort) Then
            _Ort = New clsOrt(Application, _GUID_Ort, False)
         End If

         Return _Ort
      End Get
   End Property

   ''' <summary>
   ''' The single dirty marker for all properties. Setters raise it, ReadFromDatabase and ClearData
   ''' lower it, and Store lowers it only after its statement affected at least one row. While it is
   ''' False, Store returns True without touching the database.
   ''' </summary>
   Private _HasChanges As Boolean = False
   Public ReadOnly Property HasChanges() As Boolean
      Get
         Return _HasChanges
      End Get
   End Property

   ''' <summary>
   ''' The four timestamp fields are filled only by ReadFromDatabase. Store writes its own
   ''' timestamps straight into the SQL text and leaves these fields as they were, so they show the
   ''' values from the last load.
   ''' </summary>
   Dim _Date_Changed As Date
   Public ReadOnly Property Date_Changed() As Date
      Get
         Return _Date_Changed
      End Get
   End Property

   Private _Date_Service_Upload As Date
   Public ReadOnly Property Date_Service_Upload() As Date
      Get
         Return _Date_Service_Upload
      End Get
   End Property

   Private _Date_Service_Download As Date
   Public ReadOnly Property Date_Service_Download() As Date
      Get
         Return _Date_Service_Download
      End Get
   End Property

   Dim _Date_Create As Date
   Public ReadOnly Property Date_Create() As Date
      Get
         Return _Date_Create
      End Get
   End Property

   ''' <summary>
   ''' Nullable because the Date_Insert column is read only when the loaded result set contains it;
   ''' otherwise the field keeps the Nothing assigned by ClearData.
   ''' </summary>
   Private _Date_Insert As Date?
   Public ReadOnly Property Date_Insert() As Date
      Get
         Return _Date_Insert.Value
      End Get
   End Property

   Private _Flag_Service As Boolean = False
   Public Property Flag_Service() As Boolean
      Get
         Return _Flag_Service
      End Get
      Set(ByVal value As Boolean)
         ' Reading through the property first means assigning the current value does nothing and
         ' does not mark the record as changed.
         If Flag_Service = value Then Exit Property
         ' Once the flag is True and the loaded upload date has a year after 2000, further
         ' assignments are ignored, so the flag can no longer be switched back. With the default
         ' upload date, whose year is 1, the flag stays editable.
         If _Flag_Service And _Date_Service_Upload.Year > 2000 Then Exit Property

         _HasChanges = True
         _Flag_Service = value
      End Set
   End Property


   Private _Datum As Date? = Nothing
   Public Property Datum() As Date?
      Get
         Return _Datum
      End Get
      Set(ByVal Value As Date?)
         ' With no stored date, any assignment counts as a change, even assigning Nothing, so
         ' setting Nothing on an empty record still raises HasChanges.
         If Not _Datum.HasValue Then
            _HasChanges = True
            _Datum = Value
         Else
            ' With a stored date, clearing it or passing a different date is a change. For
            ' example, stored 3 May and new 3 May leaves the flag untouched, while new 4 May or
            ' Nothing raises it. OrElse keeps Value.Value from being read when Value is empty.
            If Not Value.HasValue OrElse _Datum.Value <> Value.Value Then
               _HasChanges = True
               _Datum = Value
            End If
         End If
      End Set
   End Property

   Private _DatumGenehmigung As Date? = Nothing
   Public Property DatumGenehmigung() As Date?
      Get
         Return _DatumGenehmigung
      End Get
      Set(ByVal Value As Date?)
         ' Same rules as Datum: on an empty field every assignment counts, otherwise only a
         ' cleared or a different date marks the record changed.
         If Not _DatumGenehmigung.HasValue Then
            _HasChanges = True
            _DatumGenehmigung = Value
         Else
            If Not Value.HasValue OrElse _DatumGenehmigung.Value <> Value.Value Then
               _HasChanges = True
               _DatumGenehmigung = Value
            End If
         End If
      End Set
   End Property

   Private _Lagebeschreibung As String = ""
   Public Property Lagebeschreibung() As String
      Get
         Return _Lagebeschreibung
      End Get
      Set(ByVal Value As String)
         ' The comparison uses the trimmed value, so padding alone is not a change: stored "Hang"
         ' and new " Hang " leaves everything as it is, and the trimmed text is what gets stored.
         If _Lagebeschreibung <> Value.Trim Then
            _Lagebeschreibung = Value.Trim
            _HasChanges = True
         End If
      End Set
   End Property

   Private _GUID_Import As String = ""
   Public Property GUID_Import() As String
      Get
         ' The raw field may hold whatever spelling was assigned; the getter returns it in the
         ' format produced by FormatGUID_Std on every read.
         Return clsGlobalFunctions.FormatGUID_Std(_GUID_Import)
      End Get
      Set(ByVal Value As String)
         ' Guid.Empty in any spelling is replaced by an empty string before the comparison, so the
         ' field holds either a real key or an empty string.
         If clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString) Then Value = ""
         If clsGlobalFunctions.GUID_Equal(_GUID_Import, Value) Then Exit Property

         ' The value is kept as passed in; only the getter applies FormatGUID_Std.
         _GUID_Import = Value
         _HasChanges = True
      End Set
   End Property

   Private _GUID_Datenbankherkunft As String = ""
   Public Property GUID_Datenbankherkunft() As String
      Get
         Return clsGlobalFunctions.FormatGUID_Std(_GUID_Datenbankherkunft)
      End Get
      Set(ByVal Value As String)
         ' Same mapping of Guid.Empty as in GUID_Import. GUID_Equal decides whether the key
         ' differs, so a differently spelled form of the same GUID is not a change, and a new key
         ' is stored already normalized.
         If clsGlobalFunctions.GUID_Equal(System.Guid.Empty.ToString, Value) Then Value = ""
         If clsGlobalFunctions.GUID_Equal(_GUID_Datenbankherkunft, Value) = False Then
            _HasChanges = True
            _GUID_Datenbankherkunft = clsGlobalFunctions.FormatGUID_Std(Value)
         End If
      End Set
   End Property

   Private _GUID_Beobachter As String = ""
   Public Property GUID_Beobachter() As String
      Get
         Return clsGlobalFunctions.FormatGUID_Std(_GUID_Beobachter)
      End Get
      Set(ByVal Value As String)
         ' Same normalizing pattern as GUID_Datenbankherkunft: Guid.Empty becomes an empty string
         ' and only a differing key raises HasChanges.
         If clsGlobalFunctions.GUID_Equal(System.Guid.Empty.ToString, Value) Then Value = ""
         If clsGlobalFunctions.GUID_Equal(_GUID_Beobachter, Value) = False Then
            _HasChanges = True
            _GUID_Beobachter = clsGlobalFunctions.FormatGUID_Std(Value)
         End If
      End Set
   End Property

   Private _GUID_Ort As String = ""
   Public Property GUID_Ort() As String
      Get
         Return clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
      End Get
      Set(ByVal Value As String)
         ' Changing the place key updates only this string; the cached Ort object notices the new
         ' key on its next read and is rebuilt then.
         If clsGlobalFunctions.GUID_Equal(System.Guid.Empty.ToString, Value) Then Value = ""
         If clsGlobalFunctions.GUID_Equal(_GUID_Ort, Value) = False Then
            _HasChanges = True
            _GUID_Ort = clsGlobalFunctions.FormatGUID_Std(Value)
         End If
      End Set
   End Property

   Private _GUID_User As String = ""
   Public Property GUID_User() As String
      Get
         Return clsGlobalFunctions.FormatGUID_Std(_GUID_User)
      End Get
      Set(ByVal Value As String)
         ' Same pattern as the other GUID setters, with the extra step that the value is trimmed
         ' before it is formatted and stored.
         If clsGlobalFunctions.GUID_Equal(System.Guid.Empty.ToString, Value) Then Value = ""
         If clsGlobalFunctions.GUID_Equal(_GUID_User, Value) = False Then
            _HasChanges = True
            ' Store fills this field from the application user when it is still blank, so a record
            ' saved without an explicit user carries the current one.
            _GUID_User = clsGlobalFunctions.FormatGUID_Std(Value.Trim)
         End If
      End Set
   End Property

   ''' <summary>
   ''' Every Flag_ property follows the same rule: the field and HasChanges change only when the new
   ''' value differs. Store writes the flags through FormatBoolean with the current connection, so
   ''' the literal matches the database in use.
   ''' </summary>
   Private _Flag_B1 As Boolean = False
   Public Property Flag_B1() As Boolean
      Get
         Return _Flag_B1
      End Get
      Set(ByVal Value As Boolean)
         If _Flag_B1 <> Value Then
            _Flag_B1 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Flag_B2 As Boolean = False
   Public Property Flag_B2() As Boolean
      Get
         Return _Flag_B2
      End Get
      Set(ByVal Value As Boolean)
         If _Flag_B2 <> Value Then
            _Flag_B2 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Flag_B3 As Boolean = False
   Public Property Flag_B3() As Boolean
      Get
         Return _Flag_B3
      End Get
      Set(ByVal Value As Boolean)
         If _Flag_B3 <> Value Then
            _Flag_B3 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Flag_S2 As Boolean = False
   Public Property Flag_S2() As Boolean
      Get
         Return _Flag_S2
      End Get
      Set(ByVal Value As Boolean)
         If _Flag_S2 <> Value Then
            _Flag_S2 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Flag_S1 As Boolean = False
   Public Property Flag_S1() As Boolean
      Get
         Return _Flag_S1
      End Get
      Set(ByVal Value As Boolean)
         If _Flag_S1 <> Value Then
            _Flag_S1 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Flag_K1 As Boolean = False
   Public Property Flag_K1() As Boolean
      Get
         Return _Flag_K1
      End Get
      Set(ByVal Value As Boolean)
         If _Flag_K1 <> Value Then
            _Flag_K1 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Flag_K2 As Boolean = False
   Public Property Flag_K2() As Boolean
      Get
         Return _Flag_K2
      End Get
      Set(ByVal Value As Boolean)
         If _Flag_K2 <> Value Then
            _Flag_K2 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Flag_M1 As Boolean = False
   Public Property Flag_M1() As Boolean
      Get
         Return _Flag_M1
      End Get
      Set(ByVal Value As Boolean)
         If _Flag_M1 <> Value Then
            _Flag_M1 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   ''' <summary>
   ''' The Deckung_ properties share the change-only rule. Store appends these integers to the SQL
   ''' text by plain concatenation, without FormatValue.
   ''' </summary>
   Private _Deckung_B1 As Integer = 0
   Public Property Deckung_B1() As Integer
      Get
         Return _Deckung_B1
      End Get
      Set(ByVal Value As Integer)
         If _Deckung_B1 <> Value Then
            _Deckung_B1 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Deckung_B2 As Integer = 0
   Public Property Deckung_B2() As Integer
      Get
         Return _Deckung_B2
      End Get
      Set(ByVal Value As Integer)
         If _Deckung_B2 <> Value Then
            _Deckung_B2 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Deckung_B3 As Integer = 0
   Public Property Deckung_B3() As Integer
      Get
         Return _Deckung_B3
      End Get
      Set(ByVal Value As Integer)
         If _Deckung_B3 <> Value Then
            _Deckung_B3 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Deckung_S1 As Integer = 0
   Public Property Deckung_S1() As Integer
      Get
         Return _Deckung_S1
      End Get
      Set(ByVal Value As Integer)
         If _Deckung_S1 <> Value Then
            _Deckung_S1 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Deckung_S2 As Integer = 0
   Public Property Deckung_S2() As Integer
      Get
         Return _Deckung_S2
      End Get
      Set(ByVal Value As Integer)
         If _Deckung_S2 <> Value Then
            _Deckung_S2 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Deckung_K1 As Integer = 0
   Public Property Deckung_K1() As Integer
      Get
         Return _Deckung_K1
      End Get
      Set(ByVal Value As Integer)
         If _Deckung_K1 <> Value Then
            _Deckung_K1 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Deckung_K2 As Integer = 0
   Public Property Deckung_K2() As Integer
      Get
         Return _Deckung_K2
      End Get
      Set(ByVal Value As Integer)
         If _Deckung_K2 <> Value Then
            _Deckung_K2 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Deckung_M1 As Integer = 0
   Public Property Deckung_M1() As Integer
      Get
         Return _Deckung_M1
      End Get
      Set(ByVal Value As Integer)
         If _Deckung_M1 <> Value Then
            _Deckung_M1 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   ''' <summary>
   ''' The Hoehe_ properties share the change-only rule. Store writes them with ToString and swaps a
   ''' comma for a dot, so under a culture with a decimal comma 12,5 reaches the SQL as 12.5.
   ''' </summary>
   Private _Hoehe_B1 As Double = 0.0#
   Public Property Hoehe_B1() As Double
      Get
         Return _Hoehe_B1
      End Get
      Set(ByVal Value As Double)
         If _Hoehe_B1 <> Value Then
            _Hoehe_B1 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Hoehe_B2 As Double = 0.0#
   Public Property Hoehe_B2() As Double
      Get
         Return _Hoehe_B2
      End Get
      Set(ByVal Value As Double)
         If _Hoehe_B2 <> Value Then
            _Hoehe_B2 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Hoehe_B3 As Double = 0.0#
   Public Property Hoehe_B3() As Double
      Get
         Return _Hoehe_B3
      End Get
      Set(ByVal Value As Double)
         If _Hoehe_B3 <> Value Then
            _Hoehe_B3 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Hoehe_S1 As Double = 0.0#
   Public Property Hoehe_S1() As Double
      Get
         Return _Hoehe_S1
      End Get
      Set(ByVal Value As Double)
         If _Hoehe_S1 <> Value Then
            _Hoehe_S1 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Hoehe_S2 As Double = 0.0#
   Public Property Hoehe_S2() As Double
      Get
         Return _Hoehe_S2
      End Get
      Set(ByVal Value As Double)
         If _Hoehe_S2 <> Value Then
            _Hoehe_S2 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Hoehe_K1 As Double = 0.0#
   Public Property Hoehe_K1() As Double
      Get
         Return _Hoehe_K1
      End Get
      Set(ByVal Value As Double)
         If _Hoehe_K1 <> Value Then
            _Hoehe_K1 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Hoehe_K2 As Double = 0.0#
   Public Property Hoehe_K2() As Double
      Get
         Return _Hoehe_K2
      End Get
      Set(ByVal Value As Double)
         If _Hoehe_K2 <> Value Then
            _Hoehe_K2 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Hoehe_M1 As Double = 0.0#
   Public Property Hoehe_M1() As Double
      Get
         Return _Hoehe_M1
      End Get
      Set(ByVal Value As Double)
         If _Hoehe_M1 <> Value Then
            _Hoehe_M1 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   ''' <summary>
   ''' Together with yWGS84 this decides in StoreDataToBeobachtungen whether grid values are
   ''' computed: only when at least one of the two coordinates is non-zero. The point is handed over
   ''' with code 4326, the EPSG code for WGS 84.
   ''' </summary>
   Private _xWGS84 As Double = 0.0#
   Public Property xWGS84() As Double
      Get
         Return _xWGS84
      End Get
      Set(ByVal Value As Double)
         If _xWGS84 <> Value Then
            _xWGS84 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _yWGS84 As Double = 0.0#
   Public Property yWGS84() As Double
      Get
         Return _yWGS84
      End Get
      Set(ByVal Value As Double)
         If _yWGS84 <> Value Then
            _yWGS84 = Value
            _HasChanges = True
         End If
      End Set
   End Property

   ''' <summary>
   ''' Lage, Hangneigung and Gesamtdeckung keep the change-only rule; Store writes them through
   ''' FormatValue with "0" as the default text.
   ''' </summary>
   Private _Lage As Integer = 0
   Public Property Lage() As Integer
      Get
         Return _Lage
      End Get
      Set(ByVal Value As Integer)
         If _Lage <> Value Then
            _Lage = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Hangneigung As Integer = 0
   Public Property Hangneigung() As Integer
      Get
         Return _Hangneigung
      End Get
      Set(ByVal Value As Integer)
         If _Hangneigung <> Value Then
            _Hangneigung = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Gesamtdeckung As Integer = 0
   Public Property Gesamtdeckung() As Integer
      Get
         Return _Gesamtdeckung
      End Get
      Set(ByVal Value As Integer)
         If _Gesamtdeckung <> Value Then
            _Gesamtdeckung = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Boden As String = ""
   Public Property Boden() As String
      Get
         Return _Boden
      End Get
      Set(ByVal Value As String)
         ' The text is cut to 255 characters before trimming, so a 300-character entry keeps its
         ' first 255 and then loses whitespace at either end; the stored result can therefore be
         ' shorter than 255.
         If Value.Length > 255 Then Value = Value.Substring(0, 255)
         If _Boden <> Value.Trim() Then
            _Boden = Value.Trim()
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Bemerkung As String = ""
   Public Property Bemerkung() As String
      Get
         Return _Bemerkung
      End Get
      Set(ByVal Value As String)
         ' Only trimmed here, with no length cut. On Oracle, Store moves text longer than 4000
         ' characters into a separate CLOB update, and ReadFromDatabase passes loaded text through
         ' RemoveInvalidChars.
         If _Bemerkung <> Value.Trim() Then
            _Bemerkung = Value.Trim()
            _HasChanges = True
         End If
      End Set
   End Property

   Private _WeitereBeobachter As String = ""
   Public Property WeitereBeobachter() As String
      Get
         Return _WeitereBeobachter
      End Get
      Set(ByVal Value As String)
         ' Same 255-character cut followed by trimming as Boden; StoreDataToBeobachtungen later
         ' copies the trimmed text to tblDatenZusatz for every unlocked observation.
         If Value.Length > 255 Then Value = Value.Substring(0, 255)
         If _WeitereBeobachter <> Value.Trim() Then
            _WeitereBeobachter = Value.Trim()
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Aktenzeichen As String = ""
   Public Property Aktenzeichen() As String
      Get
         Return _Aktenzeichen
      End Get
      Set(ByVal Value As String)
         ' Same 255-character cut and trimming as Boden.
         If Value.Length > 255 Then Value = Value.Substring(0, 255)
         If _Aktenzeichen <> Value.Trim() Then
            _Aktenzeichen = Value.Trim()
            _HasChanges = True
         End If
      End Set
   End Property

   Private _Abschnitt As String = ""
   Public Property Abschnitt() As String
      Get
         Return _Abschnitt
      End Get
      Set(ByVal Value As String)
         ' Same 255-character cut and trimming as Boden.
         If Value.Length > 255 Then Value = Value.Substring(0, 255)
         If _Abschnitt <> Value.Trim() Then
            _Abschnitt = Value.Trim()
            _HasChanges = True
         End If
      End Set
   End Property

   Private _ReferenzNr As String = ""
   Public Property ReferenzNr() As String
      Get
         Return _ReferenzNr
      End Get
      Set(ByVal Value As String)
         ' Same 255-character cut and trimming as Boden.
         If Value.Length > 255 Then Value = Value.Substring(0, 255)
         If _ReferenzNr <> Value.Trim() Then
            _ReferenzNr = Value.Trim()
            _HasChanges = True
         End If
      End Set
   End Property

   Private _RefID As Integer = 0
   Public Property RefID() As Integer
      Get
         Return _RefID
      End Get
      Set(ByVal Value As Integer)
         If _RefID <> Value Then
            _RefID = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Private _ID_Art As Integer = 0
   Public Property ID_Art() As Integer
      Get
         Return _ID_Art
      End Get
      Set(ByVal Value As Integer)
         If _ID_Art <> Value Then
            _ID_Art = Value
            _HasChanges = True
         End If
      End Set
   End Property

   ''' <summary>
   ''' ClearData sets the type back to Unbekannt. StoreDataToBeobachtungen does its work only for
   ''' Fischkataster and Fischkataster_Beifaenge, so this value decides whether saving also touches
   ''' the observation tables.
   ''' </summary>
   Private _ID_Aufnahmetyp As clsEnums.eAddInType = clsEnums.eAddInType.Unbekannt
   Public Property ID_Aufnahmetyp() As clsEnums.eAddInType
      Get
         Return _ID_Aufnahmetyp
      End Get
      Set(ByVal Value As clsEnums.eAddInType)
         If _ID_Aufnahmetyp <> Value Then
            _ID_Aufnahmetyp = Value
            _HasChanges = True
         End If
      End Set
   End Property

   Public ReadOnly Property Aufnahmetyp() As String
      Get
         Select Case _ID_Aufnahmetyp
            Case clsEnums.eAddInType.Unbekannt
               Return ""
         End Select
         Return ""
      End Get
   End Property

   Private _GUID_Aufnahme As String = ""
   Public Property GUID_Aufnahme() As String
      Get
         Return clsGlobalFunctions.FormatGUID_Std(_GUID_Aufnahme)
      End Get
      Set(ByVal Value As String)
         ' Setting the key clears the numeric ID and reloads at once, so unsaved edits are
         ' replaced by the stored row. If no row carries this GUID, the fields are cleared and
         ' only the GUID remains, which makes a later Store insert a row under this key.
         _GUID_Aufnahme = clsGlobalFunctions.FormatGUID_Std(Value)
         _ID_Aufnahme = 0
         ReadFromDatabase()
      End Set
   End Property

   Private _ID_Aufnahme As Integer = 0
   Public Property ID_Aufnahme() As Integer
      Get
         Return _ID_Aufnahme
      End Get
      Set(ByVal Value As Integer)
         ' Setting the ID clears the GUID so ReadFromDatabase looks up by ID. If that row is
         ' missing, the fields are cleared with the GUID empty, and a later Store creates a new
         ' GUID and takes its new ID from the table maximum instead of keeping this one.
         _ID_Aufnahme = Value
         _GUID_Aufnahme = ""
         ReadFromDatabase()
      End Set
   End Property

   Private _Details As clsAufnahmeDetails = Nothing
   Public ReadOnly Property Details() As clsAufnahmeDetails
      Get
         ' Built on first read from the formatted record key.
         If _Details Is Nothing Then
            _Details = New clsAufnahmeDetails(Application, clsGlobalFunctions.FormatGUID_Std(_GUID_Aufnahme))
         Else
            ' Rebuilt when the record key changed or the Application now points at another
            ' database path, so the details always belong to this record and this database. Or
            ' evaluates both conditions, not just the first one.
            If clsGlobalFunctions.GUID_Equal(_Details.GUID_Aufnahme, _GUID_Aufnahme) = False _
                  Or (_Details.Application.Database.DataBasePath <> Application.Database.DataBasePath) Then
               _Details = New clsAufnahmeDetails(Application, clsGlobalFunctions.FormatGUID_Std(_GUID_Aufnahme))
            End If
         End If

         Return _Details
      End Get
   End Property

#End Region

#Region "Initialisierungen"
   ''' <summary>
   ''' Starts an empty record with no key; on its first save Store assigns a new GUID and the next
   ''' free ID, once some setter has raised HasChanges.
   ''' </summary>
   Public Sub New(Application As clsApplication)
      MyBase.New()

      Me.Application = Application
      ClearData()
   End Sub

   Public Sub New(Application As clsApplication, GUID_Aufnahme As String)
      MyBase.New()

      Me.Application = Application
      ' The key is normalized before loading so the SQL lookup and later GUID comparisons use one
      ' spelling; the ID is zeroed so the GUID drives the lookup.
      _GUID_Aufnahme = clsGlobalFunctions.FormatGUID_Std(GUID_Aufnahme)
      _ID_Aufnahme = 0
      ReadFromDatabase()
   End Sub

   Public Sub New(Application As clsApplication, ID_Aufnahme As Integer)
      MyBase.New()

      Me.Application = Application
      ' Loading by number: the GUID is cleared so ReadFromDatabase skips the GUID lookup and
      ' selects by ID directly.
      _ID_Aufnahme = ID_Aufnahme
      _GUID_Aufnahme = ""
      ReadFromDatabase()
   End Sub

   ''' <summary>
   ''' These fields are assigned directly, bypassing the setters, so HasChanges stays False after
   ''' ClearData; Store writes nothing until some property setter later marks a change.
   ''' </summary>
   Public Sub New(Application As clsApplication, Datum As Date, GUID_Ort As String, ID_Aufnahmetyp As clsEnums.eAddInType)
      MyBase.New()

      Me.Application = Application
      ClearData()
      _Datum = Datum
      _GUID_Ort = GUID_Ort
      _ID_Aufnahmetyp = ID_Aufnahmetyp
   End Sub
#End Region

#Region "Database Access"
   ''' <summary>
   ''' Loads the record selected by _GUID_Aufnahme or, if that is empty, by _ID_Aufnahme. The GUID
   ''' is resolved to an ID first, then one SELECT by ID fills every field. Any missing connection,
   ''' key or row leaves the record cleared.
   ''' </summary>
   Private Sub ReadFromDatabase()
      Dim mID_Aufnahme As Integer
      Dim mItems As DataSet

      ' Clearing first means every early exit below leaves empty fields instead of values from a
      ' previous record; the key fields survive because ClearData does not touch them.
      ClearData()
      If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
      ' With neither key set there is nothing to select, and the record stays empty.
      If _GUID_Aufnahme = "" AndAlso _ID_Aufnahme = 0 Then Exit Sub

      If _GUID_Aufnahme <> "" Then
         ' A GUID takes priority over the ID: its numeric ID is looked up so the single SELECT
         ' below can always filter by ID. NZ turns a missing row into 0.
         mID_Aufnahme = clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Aufnahme", "tblAufnahme", "GUID_Aufnahme=" & clsGlobalFunctions.FormatGUID(_GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0)
         ' No row for the GUID and no ID to fall back on: the record stays cleared with only the
         ' GUID kept.
         If mID_Aufnahme = 0 AndAlso _ID_Aufnahme = 0 Then
            ClearData()
            Exit Sub
         ElseIf mID_Aufnahme > 0 Then
            _ID_Aufnahme = mID_Aufnahme
         End If
      End If

      ' Only the first row of this result is used below; an empty result clears the record.
      mItems = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblAufnahme WHERE ID_Aufnahme=" & _ID_Aufnahme,
                                             Application.Database.CommandTimeOut, False,
                                             Application.Database.OLEDBTransaction, True, 0)

      If mItems Is Nothing Then
         ClearData()
      Else
         If mItems.Tables(0).Rows.Count = 0 Then
            ClearData()
         Else
            With mItems.Tables(0).Rows(0)
               ' Each GUID column goes through NZ and FormatGUID_Std, so a database NULL becomes
               ' an empty string and every key ends up in the standard spelling.
               _GUID_Aufnahme = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(.Item("GUID_Aufnahme"), "").ToString())
               _GUID_Beobachter = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(.Item("GUID_Beobachter"), "").ToString())
               _GUID_Ort = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(.Item("GUID_Ort"), "").ToString())
               _GUID_User = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(.Item("GUID_User"), "").ToString())
               _GUID_Import = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(.Item("GUID_Import").ToString(), ""))
               _GUID_Datenbankherkunft = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(.Item("GUID_Datenbankherkunft").ToString(), ""))
               ' The ID is taken from the row as well, so after a GUID lookup both keys are
               ' consistent.
               _ID_Aufnahme = clsGlobalFunctions.NZ(.Item("ID_Aufnahme"), 0)
               _ID_Aufnahmetyp = clsGlobalFunctions.NZ(.Item("ID_Aufnahmetyp"), 0)
               _ID_Art = clsGlobalFunctions.NZ(.Item("ID_Art"), 0)
               _RefID = clsGlobalFunctions.NZ(.Item("RefID"), 0)

               ' Dates load as nullable values, so a NULL column keeps Datum empty instead of
               ' turning into a default date.
               _Datum = clsGlobalFunctions.DBValueToNullableDate(mItems.Tables(0).Rows(0)("Datum"), True)
               _DatumGenehmigung = clsGlobalFunctions.DBValueToNullableDate(mItems.Tables(0).Rows(0)("DatumGenehmigung"), True)
               _Lagebeschreibung = clsGlobalFunctions.NZ(.Item("Lagebeschreibung"), "")
               _ReferenzNr = clsGlobalFunctions.NZ(.Item("ReferenzNr"), "")
               _Boden = clsGlobalFunctions.NZ(.Item("Boden"), "")
               _Gesamtdeckung = clsGlobalFunctions.NZ(.Item("Gesamtdeckung"), 0)
               _Hangneigung = clsGlobalFunctions.NZ(.Item("Hangneigung"), 0)
               _Lage = clsGlobalFunctions.NZ(.Item("Lage"), 0)


               ' Remarks are cleaned with RemoveInvalidChars while loading; the other text columns
               ' are taken as stored.
               _Bemerkung = clsGlobalFunctions.RemoveInvalidChars(clsGlobalFunctions.NZ(.Item("Bemerkung"), ""))
               _Abschnitt = clsGlobalFunctions.NZ(.Item("Abschnitt"), "")
               _Aktenzeichen = clsGlobalFunctions.NZ(.Item("Aktenzeichen"), "")
               _WeitereBeobachter = clsGlobalFunctions.NZ(.Item("WeitereBeobachter"), "")
               _Flag_B1 = clsGlobalFunctions.NZ(.Item("Flag_B1"), False)
               _Flag_B2 = clsGlobalFunctions.NZ(.Item("Flag_B2"), False)
               _Flag_B3 = clsGlobalFunctions.NZ(.Item("Flag_B3"), False)
               _Flag_S1 = clsGlobalFunctions.NZ(.Item("Flag_S1"), False)
               _Flag_S2 = clsGlobalFunctions.NZ(.Item("Flag_S2"), False)
               _Flag_K1 = clsGlobalFunctions.NZ(.Item("Flag_K1"), False)
               _Flag_K2 = clsGlobalFunctions.NZ(.Item("Flag_K2"), False)
               _Flag_M1 = clsGlobalFunctions.NZ(.Item("Flag_M1"), False)
               _Deckung_B1 = clsGlobalFunctions.NZ(.Item("Deckung_B1"), 0)
               _Deckung_B2 = clsGlobalFunctions.NZ(.Item("Deckung_B2"), 0)
               _Deckung_B3 = clsGlobalFunctions.NZ(.Item("Deckung_B3"), 0)
               _Deckung_S1 = clsGlobalFunctions.NZ(.Item("Deckung_S1"), 0)
               _Deckung_S2 = clsGlobalFunctions.NZ(.Item("Deckung_S2"), 0)
               _Deckung_K1 = clsGlobalFunctions.NZ(.Item("Deckung_K1"), 0)
               _Deckung_K2 = clsGlobalFunctions.NZ(.Item("Deckung_K2"), 0)
               _Deckung_M1 = clsGlobalFunctions.NZ(.Item("Deckung_M1"), 0)
               ' Coordinate and height columns go through DBValueToDouble rather than NZ.
               _xWGS84 = clsGlobalFunctions.DBValueToDouble(mItems.Tables(0).Rows(0)("xWGS84"))
               _yWGS84 = clsGlobalFunctions.DBValueToDouble(mItems.Tables(0).Rows(0)("yWGS84"))
               _Hoehe_B1 = clsGlobalFunctions.DBValueToDouble(mItems.Tables(0).Rows(0)("Hoehe_B1"))
               _Hoehe_B2 = clsGlobalFunctions.DBValueToDouble(mItems.Tables(0).Rows(0)("Hoehe_B2"))
               _Hoehe_B3 = clsGlobalFunctions.DBValueToDouble(mItems.Tables(0).Rows(0)("Hoehe_B3"))
               _Hoehe_S1 = clsGlobalFunctions.DBValueToDouble(mItems.Tables(0).Rows(0)("Hoehe_S1"))
               _Hoehe_S2 = clsGlobalFunctions.DBValueToDouble(mItems.Tables(0).Rows(0)("Hoehe_S2"))
               _Hoehe_K1 = clsGlobalFunctions.DBValueToDouble(mItems.Tables(0).Rows(0)("Hoehe_K1"))
               _Hoehe_K2 = clsGlobalFunctions.DBValueToDouble(mItems.Tables(0).Rows(0)("Hoehe_K2"))
               _Hoehe_M1 = clsGlobalFunctions.DBValueToDouble(mItems.Tables(0).Rows(0)("Hoehe_M1"))

               _Date_Create = clsGlobalFunctions.NZ(mItems.Tables(0).Rows(0)("Date_Create"), Nothing)
               ' A missing creation date comes back as Date's default, and the value then falls
               ' back to now.
               If _Date_Create = Date.MinValue Then _Date_Create = Now

               ' The column is optional: tables without it load as usual and Date_Insert stays
               ' Nothing.
               If mItems.Tables(0).Columns.Contains("Date_Insert") Then _Date_Insert = clsGlobalFunctions.DBValueToNullableDate(mItems.Tables(0).Rows(0)("Date_Insert"), False)

               ' The change date gets the same fallback to the current time when the column yields
               ' the default date.
               _Date_Changed = clsGlobalFunctions.NZ(mItems.Tables(0).Rows(0)("Date_Changed"), Nothing)
               If _Date_Changed = Date.MinValue Then _Date_Changed = Now

               ' For the upload and download dates the default date is kept as the marker for no
               ' value; Flag_Service checks the upload year to decide whether it may still change.
               _Date_Service_Upload = clsGlobalFunctions.NZ(mItems.Tables(0).Rows(0)("Date_Service_Upload"), Nothing)
               If _Date_Service_Upload.ToString = "01.01.0001 00:00:00" Then _Date_Service_Upload = Nothing

               _Date_Service_Download = clsGlobalFunctions.NZ(mItems.Tables(0).Rows(0)("Date_Service_Download"), Nothing)
               If _Date_Service_Download.ToString = "01.01.0001 00:00:00" Then _Date_Service_Download = Nothing

               ' NZ yields 0 for NULL, which converts to False.
               _Flag_Service = clsGlobalFunctions.NZ(mItems.Tables(0).Rows(0)("Flag_Service"), 0)

               ' The fields were assigned directly, yet resetting the flag here makes the freshly
               ' loaded state the baseline for later change tracking.
               _HasChanges = False
            End With
         End If
      End If
   End Sub

   ''' <summary>
   ''' Writes the record only when HasChanges is set, using INSERT when no row with this GUID exists
   ''' and UPDATE otherwise, and then copies shared values to the linked observations. Returns True
   ''' when nothing had to be written or at least one row was affected, and False for a missing
   ''' connection, a failed CanStore or zero affected rows.
   ''' </summary>
   Public Function Store() As Boolean
      Dim mSQL As New System.Text.StringBuilder
      Dim mSQL_Timestamp As String
      Dim mSQL_DatumAufnahme As String = "NULL"
      Dim mSQL_MonatAufnahme As String = "NULL"
      Dim mSQL_JahrAufnahme As String = "NULL"
      Dim mBemerkung As String

      ' Without a connection nothing can be written; the error list is emptied so no stale
      ' messages remain from an earlier check.
      If Application.Database.OLEDBConnection Is Nothing Then
         Me.LastCanStoreErrors.Clear()
         Return False
      End If

      ' An unchanged record counts as saved, without any database round trip.
      If _HasChanges = False Then Return True
      ' A new record receives its GUID here, before the existence check below, so that check finds
      ' no row and the INSERT path is taken.
      If _GUID_Aufnahme = "" Then _GUID_Aufnahme = clsGlobalFunctions.FormatGUID_Std(Guid.NewGuid.ToString())
      ' A record without a user is attributed to the current application user before the SQL is
      ' built.
      If _GUID_User.Trim = "" Then _GUID_User = clsGlobalFunctions.FormatGUID_Std(Application.User.GUID_User)
      If CanStore() = False Then
         Return False
      End If

      ' One timestamp string serves the whole save, so an inserted row gets identical Date_Create,
      ' Date_Insert and Date_Changed values.
      mSQL_Timestamp = clsGlobalFunctions.FormatDate(Now, Application.Database.OLEDBConnection, False)

      ' Without a survey date the Datum column receives the literal NULL.
      If _Datum.HasValue Then
         If IsDate(_Datum.Value) Then
            mSQL_DatumAufnahme = clsGlobalFunctions.FormatDate(_Datum, Application.Database.OLEDBConnection, False)
            mSQL_MonatAufnahme = _Datum.Value.Month
            mSQL_JahrAufnahme = _Datum.Value.Year
         End If
      End If

      ' Trailing and leading whitespace is removed again here because the Oracle length check
      ' below works on this copy.
      mBemerkung = _Bemerkung.Trim

      Select Case Application.Database.DBMS
         Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
            ' OracleUpdateCLOB_DoWork runs once here, before anything is added for this record.
            Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
            ' Longer remarks are queued as a separate CLOB update keyed by the GUID, and the
            ' inline value is cut to the first 4000 characters. For example, 5200 characters queue
            ' all 5200 while the statement itself carries 4000.
            If mBemerkung.Length > 4000 Then
               Application.NetObjects.Functions.OracleUpdateCLOB_Add("tblAufnahme", "Bemerkung", mBemerkung, "GUID_Aufnahme=" & clsGlobalFunctions.FormatGUID(_GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True))
               mBemerkung = mBemerkung.Substring(0, 4000)
            End If

      End Select


      ' Existence is decided by GUID, not by ID, matching the WHERE clause of the UPDATE branch.
      If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "ID_Aufnahme", "tblAufnahme", "GUID_Aufnahme=" & clsGlobalFunctions.FormatGUID(_GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) = 0 Then
         ' The new ID is one above the current table maximum, for example 41 becomes 42; the
         ' lookup uses the same connection and transaction as the insert.
         _ID_Aufnahme = Application.NetObjects.Access.DMax(Application.Database.OLEDBConnection, "ID_Aufnahme", "tblAufnahme", "", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) + 1
         ' The column list must stay in exactly the same order as the values appended below; a new
         ' column needs its value in the matching position.
         mSQL.Append("INSERT INTO tblAufnahme (")
         mSQL.Append("GUID_Aufnahme,ID_Aufnahme,ID_Aufnahmetyp,ID_Art,")
         mSQL.Append("GUID_Ort,GUID_Beobachter,GUID_User,GUID_Import,GUID_Datenbankherkunft,RefID,ReferenzNr,Datum,Boden,")
         mSQL.Append("Gesamtdeckung,Hangneigung,Lage,Bemerkung,")
         mSQL.Append("Flag_B1,Flag_B2,Flag_B3,Flag_S1,Flag_S2,Flag_K1,Flag_K2,Flag_M1,")
         mSQL.Append("Deckung_B1,Deckung_B2,Deckung_B3,Deckung_S1,Deckung_S2,Deckung_K1,Deckung_K2,Deckung_M1,")
         mSQL.Append("Hoehe_B1,Hoehe_B2,Hoehe_B3,Hoehe_S1,Hoehe_S2,Hoehe_K1,Hoehe_K2,Hoehe_M1,")
         mSQL.Append("WeitereBeobachter,DatumGenehmigung,Lagebeschreibung,Aktenzeichen,Abschnitt,")
         mSQL.Append("xWGS84,yWGS84,")
         mSQL.Append("Flag_Service,Date_Create,Date_Insert,Date_Changed")
         mSQL.Append(") VALUES (")
         ' The first four values are the record's GUID, ID, type and species ID, formatted for the
         ' current connection where needed.
         mSQL.Append(clsGlobalFunctions.FormatGUID(_GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True) & "," & _
                     _ID_Aufnahme & "," & _
                     _ID_Aufnahmetyp & "," & _
                     _ID_Art & ",")

         mSQL.Append(clsGlobalFunctions.FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection, ",", True) & "," & _
                     clsGlobalFunctions.FormatGUID(_GUID_Beobachter, Application.Database.OLEDBConnection, ",", True) & "," & _
                     clsGlobalFunctions.FormatGUID(_GUID_User, Application.Database.OLEDBConnection, ",", True) & "," & _
                     clsGlobalFunctions.FormatGUID(_GUID_Import, Application.Database.OLEDBConnection, ",", True) & "," & _
                     clsGlobalFunctions.FormatGUID(_GUID_Datenbankherkunft, Application.Database.OLEDBConnection, ",", True) & "," & _
                     clsGlobalFunctions.FormatValue(_RefID, False, True, "0") & "," & _
                     clsGlobalFunctions.FormatValue(_ReferenzNr, True, True, "") & "," & _
                     mSQL_DatumAufnahme & "," & _
                     clsGlobalFunctions.FormatValue(_Boden, True, True, "") & ",")
         ' Numeric fields go through FormatValue with "0" as the default text, the remark uses the
         ' possibly shortened copy.
         mSQL.Append(clsGlobalFunctions.FormatValue(_Gesamtdeckung, False, True, "0") & "," & _
                     clsGlobalFunctions.FormatValue(_Hangneigung, False, True, "0") & "," & _
                     clsGlobalFunctions.FormatValue(_Lage, False, True, "0") & "," & _
                     clsGlobalFunctions.FormatValue(mBemerkung, True, True, "") & ",")
         mSQL.Append(clsGlobalFunctions.FormatBoolean(_Flag_B1, Application.Database.OLEDBConnection) & "," & _
                     clsGlobalFunctions.FormatBoolean(_Flag_B2, Application.Database.OLEDBConnection) & "," & _
                     clsGlobalFunctions.FormatBoolean(_Flag_B3, Application.Database.OLEDBConnection) & "," & _
                     clsGlobalFunctions.FormatBoolean(_Flag_S1, Application.Database.OLEDBConnection) & "," & _
                     clsGlobalFunctions.FormatBoolean(_Flag_S2, Application.Database.OLEDBConnection) & "," & _
                     clsGlobalFunctions.FormatBoolean(_Flag_K1, Application.Database.OLEDBConnection) & "," & _
                     clsGlobalFunctions.FormatBoolean(_Flag_K2, Application.Database.OLEDBConnection) & "," & _
                     clsGlobalFunctions.FormatBoolean(_Flag_M1, Application.Database.OLEDBConnection) & ",")
         mSQL.Append(_Deckung_B1 & "," & _
                     _Deckung_B2 & "," & _
                     _Deckung_B3 & "," & _
                     _Deckung_S1 & "," & _
                     _Deckung_S2 & "," & _
                     _Deckung_K1 & "," & _
                     _Deckung_K2 & "," & _
                     _Deckung_M1 & ",")
         ' Heights are written with a dot as decimal separator regardless of the current culture.
         mSQL.Append(_Hoehe_B1.ToString.Replace(",", ".") & "," & _
                     _Hoehe_B2.ToString.Replace(",", ".") & "," & _
                     _Hoehe_B3.ToString.Replace(",", ".") & "," & _
                     _Hoehe_S1.ToString.Replace(",", ".") & "," & _
                     _Hoehe_S2.ToString.Replace(",", ".") & "," & _
                     _Hoehe_K1.ToString.Replace(",", ".") & "," & _
                     _Hoehe_K2.ToString.Replace(",", ".") & "," & _
                     _Hoehe_M1.ToString.Replace(",", ".") & ",")
         ' DatumGenehmigung goes through FormatDate, which handles the nullable value for the
         ' current connection.
         mSQL.Append(clsGlobalFunctions.FormatValue(_WeitereBeobachter, True, True, "") & "," & _
                     clsGlobalFunctions.FormatDate(_DatumGenehmigung, Application.Database.OLEDBConnection, False) & "," & _
                     clsGlobalFunctions.FormatValue(_Lagebeschreibung, True, True, "") & "," & _
                     clsGlobalFunctions.FormatValue(_Aktenzeichen, True, True, "") & "," & _
                     clsGlobalFunctions.FormatValue(_Abschnitt, True, True, "") & ",")
         mSQL.Append(_xWGS84.ToString.Replace(",", ".") & "," &
                     _yWGS84.ToString.Replace(",", ".") & ",")
         ' The three trailing timestamps fill Date_Create, Date_Insert and Date_Changed.
         mSQL.Append(clsGlobalFunctions.FormatBoolean(_Flag_Service, Application.Database.OLEDBConnection) & "," & _
                     mSQL_Timestamp & "," &
                     mSQL_Timestamp & "," &
                     mSQL_Timestamp)
         mSQL.Append(")")
         Application.NetObjects.Query.InitQuery(mSQL.ToString)
      Else
         ' The UPDATE leaves GUID_Aufnahme, ID_Aufnahme, Date_Create and Date_Insert untouched and
         ' refreshes only Date_Changed besides the data columns.
         mSQL.Append("UPDATE tblAufnahme SET ")
         mSQL.Append("ID_Aufnahmetyp=" & _ID_Aufnahmetyp & ",ID_Art=" & _ID_Art & ",")
         mSQL.Append("GUID_Ort=" & clsGlobalFunctions.FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection, ",", True) & "," &
                        "GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(_GUID_Beobachter, Application.Database.OLEDBConnection, ",", True) & "," &
                        "GUID_User=" & clsGlobalFunctions.FormatGUID(_GUID_User, Application.Database.OLEDBConnection, ",", True) & "," &
                        "GUID_Import=" & clsGlobalFunctions.FormatGUID(_GUID_Import, Application.Database.OLEDBConnection, ",", True) & "," &
                        "GUID_Datenbankherkunft=" & clsGlobalFunctions.FormatGUID(_GUID_Datenbankherkunft, Application.Database.OLEDBConnection, ",", True) & "," &
                        "RefID=" & clsGlobalFunctions.FormatValue(_RefID, False, True, "0") & "," &
                        "ReferenzNr=" & clsGlobalFunctions.FormatValue(_ReferenzNr, True, True, "") & "," &
                        "Datum=" & mSQL_DatumAufnahme & "," &
                        "Boden=" & clsGlobalFunctions.FormatValue(_Boden, True, True, "") & ",")
         mSQL.Append("Gesamtdeckung=" & clsGlobalFunctions.FormatValue(_Gesamtdeckung, False, True, "0") & "," &
                        "Hangneigung=" & clsGlobalFunctions.FormatValue(_Hangneigung, False, True, "0") & "," &
                        "Lage=" & clsGlobalFunctions.FormatValue(_Lage, False, True, "0") & "," &
                        "Bemerkung=" & clsGlobalFunctions.FormatValue(mBemerkung, True, True, "") & ",")
         mSQL.Append("Flag_B1=" & clsGlobalFunctions.FormatBoolean(_Flag_B1, Application.Database.OLEDBConnection) & "," &
                     "Flag_B2=" & clsGlobalFunctions.FormatBoolean(_Flag_B2, Application.Database.OLEDBConnection) & "," &
                     "Flag_B3=" & clsGlobalFunctions.FormatBoolean(_Flag_B3, Application.Database.OLEDBConnection) & "," &
                     "Flag_S1=" & clsGlobalFunctions.FormatBoolean(_Flag_S1, Application.Database.OLEDBConnection) & "," &
                     "Flag_S2=" & clsGlobalFunctions.FormatBoolean(_Flag_S2, Application.Database.OLEDBConnection) & "," &
                     "Flag_K1=" & clsGlobalFunctions.FormatBoolean(_Flag_K1, Application.Database.OLEDBConnection) & "," &
                     "Flag_K2=" & clsGlobalFunctions.FormatBoolean(_Flag_K2, Application.Database.OLEDBConnection) & "," &
                     "Flag_M1=" & clsGlobalFunctions.FormatBoolean(_Flag_M1, Application.Database.OLEDBConnection) & ",")
         mSQL.Append("Deckung_B1=" & _Deckung_B1 & "," &
                     "Deckung_B2=" & _Deckung_B2 & "," &
                     "Deckung_B3=" & _Deckung_B3 & "," &
                     "Deckung_S1=" & _Deckung_S1 & "," &
                     "Deckung_S2=" & _Deckung_S2 & "," &
                     "Deckung_K1=" & _Deckung_K1 & "," &
                     "Deckung_K2=" & _Deckung_K2 & "," &
                     "Deckung_M1=" & _Deckung_M1 & ",")
         mSQL.Append("Hoehe_B1=" & _Hoehe_B1.ToString.Replace(",", ".") & "," &
                     "Hoehe_B2=" & _Hoehe_B2.ToString.Replace(",", ".") & "," &
                     "Hoehe_B3=" & _Hoehe_B3.ToString.Replace(",", ".") & "," &
                     "Hoehe_S1=" & _Hoehe_S1.ToString.Replace(",", ".") & "," &
                     "Hoehe_S2=" & _Hoehe_S2.ToString.Replace(",", ".") & "," &
                     "Hoehe_K1=" & _Hoehe_K1.ToString.Replace(",", ".") & "," &
                     "Hoehe_K2=" & _Hoehe_K2.ToString.Replace(",", ".") & "," &
                     "Hoehe_M1=" & _Hoehe_M1.ToString.Replace(",", ".") & ",")
         mSQL.Append("Flag_Service=" & clsGlobalFunctions.FormatBoolean(_Flag_Service, Application.Database.OLEDBConnection) & "," &
                     "Date_Changed=" & mSQL_Timestamp & ",")
         mSQL.Append("WeitereBeobachter=" & clsGlobalFunctions.FormatValue(_WeitereBeobachter, True, True, "") & "," &
                        "DatumGenehmigung=" & clsGlobalFunctions.FormatDate(_DatumGenehmigung, Application.Database.OLEDBConnection, False) & "," &
                        "Lagebeschreibung=" & clsGlobalFunctions.FormatValue(_Lagebeschreibung, True, True, "") & "," &
                        "Aktenzeichen=" & clsGlobalFunctions.FormatValue(_Aktenzeichen, True, True, "") & "," &
                        "Abschnitt=" & clsGlobalFunctions.FormatValue(_Abschnitt, True, True, "") & ",")
         mSQL.Append("xWGS84=" & _xWGS84.ToString.Replace(",", ".") & "," &
                     "yWGS84=" & _yWGS84.ToString.Replace(",", ".") & " ")
         ' Rows are matched by GUID, the same key used for the existence check.
         mSQL.Append("WHERE GUID_Aufnahme=" & clsGlobalFunctions.FormatGUID(_GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True))

         Application.NetObjects.Query.InitQuery(mSQL.ToString)
      End If

      ' Zero affected rows counts as failure; HasChanges then stays set, so a later Store tries
      ' again.
      If Application.NetObjects.Query.ExecuteNonQuery > 0 Then
         _HasChanges = False
         Select Case Application.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
               ' After the row exists, OracleUpdateCLOB_DoWork runs again so the queued long
               ' remark is handled for the stored row.
               Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
         End Select

         ' Observation rows are updated only after the main row is stored, and their outcome does
         ' not change the value returned here.
         StoreDataToBeobachtungen()
         Return True
      Else
         Select Case Application.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
               ' On failure the queued CLOB text is cleared, so it is not carried into a later
               ' call.
               Application.NetObjects.Functions.OracleUpdateCLOB_Clear()
         End Select

         Return False
      End If
   End Function


   ''' <summary>
   ''' Speichert gemeinsam verwendete Eigenschaften in den tblBeobachtungen
   ''' </summary>
   ''' <remarks></remarks>
   Private Sub StoreDataToBeobachtungen()
      Dim mSQL As New System.Text.StringBuilder
      Dim mSQL_Timestamp As String
      Dim mSQL_DatumAufnahme As String = "NULL"
      Dim mSQL_MonatAufnahme As String = "NULL"
      Dim mSQL_JahrAufnahme As String = "NULL"
      Dim mSQL_TK25 As String = "NULL"
      Dim mSQL_TK25Q As String = "NULL"
      Dim mSQL_TK25R As String = "NULL"
      Dim mSQL_LAEA10Cell As String = "NULL"
      Dim mSQL_LAEA10Raster As String = "NULL"
      Dim mSQL_LAEA1Cell As String = "NULL"
      Dim mSQL_ As String = ""
      Dim mItems As DataSet
      Dim mRow As DataRow

      'Gemeinsame Eigenschaften für alle Beobachtungen speichern:
      Select Case ID_Aufnahmetyp
         ' Only the two fish register types copy shared values; for every other type the method
         ' does nothing.
         Case clsEnums.eAddInType.Fischkataster, clsEnums.eAddInType.Fischkataster_Beifaenge
            mSQL_Timestamp = clsGlobalFunctions.FormatDate(Now, Application.Database.OLEDBConnection)
            ' Month and year are derived from the survey date, for example 14 June 2021 gives
            ' Monat 6 and Jahr 2021; without a date all three columns get NULL.
            If _Datum.HasValue Then
               If IsDate(_Datum.Value) Then
                  mSQL_DatumAufnahme = clsGlobalFunctions.FormatDate(_Datum, Application.Database.OLEDBConnection)
                  mSQL_MonatAufnahme = _Datum.Value.Month
                  mSQL_JahrAufnahme = _Datum.Value.Year
               End If
            End If
            ' The point is set even when both coordinates are zero, but grid values are read only
            ' for a non-zero position; otherwise they keep the text NULL.
            Application.NetObjects.Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, 4326)
            If _xWGS84 <> 0 Or _yWGS84 <> 0 Then
               mSQL_TK25 = Application.NetObjects.Fundpunkt.TK25Raster.ToString
               mSQL_TK25Q = Application.NetObjects.Fundpunkt.TK25Quadrant.ToString
               mSQL_TK25R = Application.NetObjects.Fundpunkt(5).ToString
               mSQL_LAEA10Cell = Application.NetObjects.Fundpunkt.LAEA10CellCode.ToString
               mSQL_LAEA10Raster = Application.NetObjects.Fundpunkt.LAEA10RasterValue(5).ToString
               mSQL_LAEA1Cell = Application.NetObjects.Fundpunkt.LAEA1CellCode.ToString
            End If

            mSQL.Clear()
            ' #TABELLE# is a placeholder replaced below, so one statement text serves both
            ' tblDaten and tblTrash.
            mSQL.Append("UPDATE #TABELLE# SET ")
            ' Requires a place key, because Ort returns Nothing when GUID_Ort is empty.
            mSQL.Append("Ortsbezeichnung=" & clsGlobalFunctions.FormatValue(Ort.Ortsbezeichnung.Trim) & ",")
            mSQL.Append("Datum=" & mSQL_DatumAufnahme & "," &
                        "Monat=" & mSQL_MonatAufnahme & "," &
                        "Jahr=" & mSQL_JahrAufnahme & ",")
            mSQL.Append("xWGS84=" & clsGlobalFunctions.FormatValue(_xWGS84, False) & "," &
                        "yWGS84=" & clsGlobalFunctions.FormatValue(_yWGS84, False) & ",")
            mSQL.Append("MTB=" & clsGlobalFunctions.FormatValue(mSQL_TK25) & "," &
                        "MTBQ=" & clsGlobalFunctions.FormatValue(mSQL_TK25Q) & "," &
                        "Raster=" & clsGlobalFunctions.FormatValue(mSQL_TK25R) & ",")
            mSQL.Append("LAEACellCode=" & clsGlobalFunctions.FormatValue(mSQL_LAEA10Cell) & "," &
                        "LAEARaster=" & clsGlobalFunctions.FormatValue(mSQL_LAEA10Raster, False) & "," &
                        "LAEA1CellCode=" & clsGlobalFunctions.FormatValue(mSQL_LAEA1Cell) & ",")
            mSQL.Append("GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(_GUID_Beobachter, Application.Database.OLEDBConnection) & ",")
            mSQL.Append("GUID_Ort=" & clsGlobalFunctions.FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection) & ",")
            mSQL.Append("Date_Changed=" & mSQL_Timestamp & " ")
            'Where Clausel:
            mSQL.Append("WHERE GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, Application.Database.OLEDBConnection) & " ")
            ' Rows listed in tblLockStatus with a matching lock entry are excluded, so locked
            ' observations keep their values.
            mSQL.Append("AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

            ' The same update runs on the live table and on tblTrash, keeping trashed observations
            ' in step if they are restored.
            mSQL_ = mSQL.ToString.Replace("#TABELLE#", "tblDaten")
            Application.Database.Execute(mSQL_)
            mSQL_ = mSQL.ToString.Replace("#TABELLE#", "tblTrash")
            Application.Database.Execute(mSQL_)

            'Nun die Daten in tblDatenZusatz speichern:
            mSQL.Clear()
            ' Lists every unlocked observation of this record from both tables with its extra-data
            ' key; the left join leaves GUID_Daten_Zusatz null where no tblDatenZusatz row exists
            ' yet, and UNION merges both lists.
            mSQL.Append("SELECT tblDatenZusatz.GUID_Daten AS GUID_Daten_Zusatz, tblDaten.GUID_Daten AS GUID_Daten_Daten FROM tblDaten ")
            mSQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
            mSQL.Append("WHERE tblDaten.GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, Application.Database.OLEDBConnection) & " ")
            mSQL.Append("AND NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) ")
            mSQL.Append("UNION ")
            mSQL.Append("SELECT tblDatenZusatz.GUID_Daten AS GUID_Daten_Zusatz, tblTrash.GUID_Daten AS GUID_Daten_Daten FROM tblTrash ")
            mSQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblTrash.GUID_Daten=tblDatenZusatz.GUID_Daten ")
            mSQL.Append("WHERE tblTrash.GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, Application.Database.OLEDBConnection) & " ")
            mSQL.Append("AND NOT tblTrash.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
            mItems = Application.Database.GetDataset(mSQL.ToString)

            ' Each observation gets exactly one statement, an insert when no extra row exists and
            ' an update otherwise, so WeitereBeobachter ends up the same on all of them.
            For Each mRow In mItems.Tables(0).Rows
               mSQL.Clear()
               'Zunächst schauen, ob eine tblDatenZusatz Eintrag vorhanden ist
               If clsGlobalFunctions.GUID_Empty(clsGlobalFunctions.NZ(mRow("GUID_Daten_Zusatz").ToString, "")) Then
                  mSQL.Append("INSERT INTO tblDatenZusatz ")
                  mSQL.Append("(GUID_Daten,WeitereBeobachter) VALUES (")
                  mSQL.Append(clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(mRow("GUID_Daten_Daten").ToString, ""), Application.Database.OLEDBConnection) & "," &
                              clsGlobalFunctions.FormatValue(_WeitereBeobachter.Trim))
                  mSQL.Append(")")
               Else
                  mSQL.Append("UPDATE tblDatenZusatz SET ")
                  mSQL.Append("WeitereBeobachter=" & clsGlobalFunctions.FormatValue(_WeitereBeobachter.Trim) & " ")
                  mSQL.Append("WHERE GUID_Daten=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(mRow("GUID_Daten_Daten").ToString, ""), Application.Database.OLEDBConnection))
               End If

               Application.Database.Execute(mSQL.ToString)
            Next
      End Select
   End Sub


   ''' <summary>
   ''' Gibt einen Wert aus den tblBeobachtungen zurück. Der Wert wird auf Basis der WhereClause ausgewertet. Ist keine Where Clause angegeben wird der Max Wert zurückgeliefert. Wird für FieldNames bei denen es auf ID_Nachweis Einheitlichkeit verlassen wird, muss also immer der selbe Wert sein, eine Where-Clause angegeben werden
   ''' </summary>
   '''<example>
   ''' Beispiel zum Abrufen des Max-Wertes:<br/>
   ''' MyApp.NetObjects.Aufnahme.GetDataFromBeobachtungen("Bemerkung")<br/>
   ''' <br/>
   ''' Beispiel zum Abrufen des Werte:<br/>
   ''' MyApp.NetObjects.Aufnahme.GetDataFromBeobachtungen("Bemerkung", "ID_Nachweistyp=2")
   ''' </example>
   Public Function GetDataFromBeobachtungen(FieldName As String, Optional WhereClause As String = "") As String
      Dim mResult As String = ""

      ' Without a filter the value comes from all observations of this group; with one, the filter
      ' is ANDed in parentheses so an OR inside it cannot reach rows of another group.
      If WhereClause.Trim = "" Then
         Select Case Application.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.Firebird2_1_ODBC, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
               ' For Firebird and PostgreSQL (no MAX of a uuid), columns whose name contains GUID_ are read with DLookup of any
               ' non-null value instead of DMax. In that case the result is not necessarily the
               ' maximum.
               If FieldName.ToUpper.Contains("GUID_") Then
                  'Erst in den Lebenden nachsehen:
                  mResult = clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, FieldName, "tblDaten", "GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True) & " AND NOT " & FieldName & " IS NULL", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False), "").ToString
               Else
                  'Erst den Max von den Lebenden:
                  mResult = clsGlobalFunctions.NZ(Application.NetObjects.Access.DMax(Application.Database.OLEDBConnection, FieldName, "tblDaten", "GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False), "").ToString
               End If

            ' Other database systems use DMax for every column, GUID columns included.
            Case Else
               'Erst den Max von den Lebenden:
               mResult = clsGlobalFunctions.NZ(Application.NetObjects.Access.DMax(Application.Database.OLEDBConnection, FieldName, "tblDaten", "GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False), "").ToString
         End Select


         ' Live data takes precedence: tblTrash is consulted only when tblDaten gave NULL or a
         ' blank value, for example when all observations of the record are in the trash.
         If mResult.Trim = "" Then
            'Dann erst den Max von den Papierkorbdaten:
            Select Case Application.Database.DBMS
               Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.Firebird2_1_ODBC, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                  If FieldName.ToUpper.Contains("GUID_") Then
                     mResult = clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, FieldName, "tblTrash", "GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True) & " AND NOT " & FieldName & " IS NULL", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False), "").ToString
                  Else
                     mResult = clsGlobalFunctions.NZ(Application.NetObjects.Access.DMax(Application.Database.OLEDBConnection, FieldName, "tblTrash", "GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False), "").ToString
                  End If
               Case Else
                  mResult = clsGlobalFunctions.NZ(Application.NetObjects.Access.DMax(Application.Database.OLEDBConnection, FieldName, "tblTrash", "GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False), "").ToString
            End Select
         End If
      Else
         Select Case Application.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.Firebird2_1_ODBC, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
               ' Same split by database system as above, now restricted by the caller's filter as
               ' well.
               If FieldName.ToUpper.Contains("GUID_") Then
                  'Erst in den Lebenden nachsehen:
                  mResult = clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, FieldName, "tblDaten", "GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True) & " AND NOT " & FieldName & " IS NULL AND (" & WhereClause & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False), "").ToString
               Else
                  'Erst den Max von den Lebenden:
                  mResult = clsGlobalFunctions.NZ(Application.NetObjects.Access.DMax(Application.Database.OLEDBConnection, FieldName, "tblDaten", "GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True) & " AND (" & WhereClause & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False), "").ToString
               End If

            Case Else
               'Erst den Max von den Lebenden:
               mResult = clsGlobalFunctions.NZ(Application.NetObjects.Access.DMax(Application.Database.OLEDBConnection, FieldName, "tblDaten", "GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True) & " AND (" & WhereClause & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False), "").ToString
         End Select


         ' The same fallback to tblTrash applies when the filtered query on tblDaten found
         ' nothing.
         If mResult.Trim = "" Then
            'Dann erst den Max von den Papierkorbdaten:
            Select Case Application.Database.DBMS
               Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.Firebird2_1_ODBC, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                  If FieldName.ToUpper.Contains("GUID_") Then
                     mResult = clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, FieldName, "tblTrash", "GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True) & " AND NOT " & FieldName & " IS NULL AND (" & WhereClause & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False), "").ToString
                  Else
                     mResult = clsGlobalFunctions.NZ(Application.NetObjects.Access.DMax(Application.Database.OLEDBConnection, FieldName, "tblTrash", "GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True) & " AND (" & WhereClause & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False), "").ToString
                  End If
               Case Else
                  mResult = clsGlobalFunctions.NZ(Application.NetObjects.Access.DMax(Application.Database.OLEDBConnection, FieldName, "tblTrash", "GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True) & " AND (" & WhereClause & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False), "").ToString
            End Select
         End If
      End If

      ' Returns an empty string when neither table has a value; numbers and dates come back in
      ' their ToString form.
      Return mResult
   End Function

   ''' <summary>
   ''' Speichert eigenschaften im Beobachtungen die AddIn spezifisch sind
   ''' </summary>
   ''' <remarks></remarks>
   Public Sub StoreDataToBeobachtungenFischkataster(ByVal ID_Toleranz As Integer, _
                                                    ByVal ID_Herausgabegenauigkeit As Integer, _
                                                    ByVal ID_Verwendung As Integer, _
                                                    ByVal ID_Nachweistyp As Integer, _
                                                    ByVal GUID_Herkunft As String)
      Dim mSQL As New System.Text.StringBuilder
      Dim mSQL_ As String = ""
      Dim mSQL_Timestamp As String

      ' One timestamp is shared by both update passes, so Date_Changed matches across tables.
      mSQL_Timestamp = clsGlobalFunctions.FormatDate(Now, Application.Database.OLEDBConnection, False)

      mSQL.Clear()
      ' Placeholder update filled in for tblDaten and then for tblTrash below.
      mSQL.Append("UPDATE #TABELLE# SET ")
      mSQL.Append("ID_Toleranz=" & ID_Toleranz & ", ")
      mSQL.Append("ID_Herausgabegenauigkeit=" & ID_Herausgabegenauigkeit & ", ")
      mSQL.Append("ID_Verwendung=" & ID_Verwendung & ", ")
      ' A zero ID_Nachweistyp is written in this first pass to every unlocked row; positive values
      ' are handled by the separate pass below, and negative ones are not written at all.
      If ID_Nachweistyp = 0 Then mSQL.Append("ID_Nachweistyp=" & ID_Nachweistyp & ", ")
      ' When GUID_Empty reports no key, the column is set to NULL instead of a formatted GUID.
      If clsGlobalFunctions.GUID_Empty(GUID_Herkunft) Then
         mSQL.Append("GUID_Herkunft=NULL, ")
      Else
         mSQL.Append("GUID_Herkunft=" & clsGlobalFunctions.FormatGUID(GUID_Herkunft, Application.Database.OLEDBConnection, ",", True) & ", ")
      End If
      mSQL.Append("Date_Changed=" & mSQL_Timestamp & " ")
      'Where Clausel:
      mSQL.Append("WHERE GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True) & " ")
      mSQL.Append("AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

      ' Runs on the live table first, then on tblTrash with the identical statement.
      mSQL_ = mSQL.ToString.Replace("#TABELLE#", "tblDaten")
      Application.Database.Execute(mSQL_)
      mSQL_ = mSQL.ToString.Replace("#TABELLE#", "tblTrash")
      Application.Database.Execute(mSQL_)

      'Wenn eine ID_Nachweistyp übergeben wird, müssen alle
      'Datensätze auf diesen gesetzt werden:
      If ID_Nachweistyp > 0 Then
         ' A positive type gets its own update because it may apply only to a subset of rows,
         ' unlike the fields above.
         mSQL.Clear()
         mSQL.Append("UPDATE #TABELLE# SET ")
         mSQL.Append("ID_Nachweistyp=" & ID_Nachweistyp & ", ")
         mSQL.Append("Date_Changed=" & mSQL_Timestamp & " ")
         'Where Clausel:
         mSQL.Append("WHERE GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True) & " ")
         mSQL.Append("AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
         'Gilt nur für Vorkommens Datensätze
         If Application.Database.DCount("*", "tblNachweistyp", "ID_Nachweistyp=" & ID_Nachweistyp & " AND Flag_5=1") = 0 Then mSQL.Append(" AND ID_Kategorie=2")

         ' Without Flag_5=1 for this ID_Nachweistyp in tblNachweistyp, the added ID_Kategorie=2
         ' condition limits both passes to rows of that category; with the flag set, every
         ' unlocked row changes.
         mSQL_ = mSQL.ToString.Replace("#TABELLE#", "tblDaten")
         Application.Database.Execute(mSQL_)
         mSQL_ = mSQL.ToString.Replace("#TABELLE#", "tblTrash")
         Application.Database.Execute(mSQL_)
      End If
   End Sub

   ''' <summary>
   ''' Resets every data field to its empty default and lowers HasChanges, but keeps _GUID_Aufnahme,
   ''' _ID_Aufnahme, Application and the cached Ort and Details objects, so ReadFromDatabase can
   ''' clear first and still know which row to load.
   ''' </summary>
   Private Sub ClearData()
      _ID_Aufnahmetyp = clsEnums.eAddInType.Unbekannt
      _ID_Art = 0
      _GUID_Ort = ""
      _GUID_Beobachter = ""
      _GUID_User = ""
      _GUID_Import = ""
      _GUID_Datenbankherkunft = ""
      _ReferenzNr = ""
      _RefID = 0
      _Datum = Nothing
      _DatumGenehmigung = Nothing
      _Lagebeschreibung = ""
      _Boden = ""
      _Gesamtdeckung = 0
      _Hangneigung = 0
      _Lage = 0
      _Bemerkung = ""
      _Aktenzeichen = ""
      _Abschnitt = ""
      _WeitereBeobachter = ""
      _Flag_B1 = False
      _Flag_B2 = False
      _Flag_B3 = False
      _Flag_S1 = False
      _Flag_S2 = False
      _Flag_K1 = False
      _Flag_K2 = False
      _Flag_M1 = False
      _Deckung_B1 = 0
      _Deckung_B2 = 0
      _Deckung_B3 = 0
      _Deckung_S1 = 0
      _Deckung_S2 = 0
      _Deckung_K1 = 0
      _Deckung_K2 = 0
      _Deckung_M1 = 0
      _Hoehe_B1 = 0.0#
      _Hoehe_B2 = 0.0#
      _Hoehe_B3 = 0.0#
      _Hoehe_S1 = 0.0#
      _Hoehe_S2 = 0.0#
      _Hoehe_K1 = 0.0#
      _Hoehe_K2 = 0.0#
      _Hoehe_M1 = 0.0#
      _xWGS84 = 0.0#
      _yWGS84 = 0.0#
      _HasChanges = False
      _Flag_Service = False
      _Date_Changed = Nothing
      _Date_Create = Nothing
      _Date_Insert = Nothing
      _Date_Service_Upload = Nothing
      _Date_Service_Download = Nothing
   End Sub

   ''' <summary>
   ''' Removes the main row and its detail rows by GUID, then records the GUID through
   ''' InsertToDeletedRecords. Rows in tblDaten and tblTrash of this group are left as they are, and
   ''' the fields held in memory stay loaded.
   ''' </summary>
   Public Sub Delete()
      'tblAufnahme:
      Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblAufnahme WHERE GUID_Aufnahme=" & clsGlobalFunctions.FormatGUID(_GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
      'tblAufnahmeDetails:
      Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblAufnahmeDetails WHERE GUID_Aufnahme=" & clsGlobalFunctions.FormatGUID(_GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
      ' The deletion is logged after both deletes, using the standard GUID spelling.
      clsGlobalFunctions.InsertToDeletedRecords(Application, clsGlobalFunctions.FormatGUID_Std(_GUID_Aufnahme), 0)

   End Sub
#End Region
End Class
