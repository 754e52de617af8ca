' Holds one text-block record from tblTextbausteine: a description, a letter-type id, a sort id,
' text in four languages and four formatting flags. Data comes in through ReadFromDataBase, which
' runs from the GUID and letter-type constructors and from the GUID_Textbaustein setter, or
' through SetData. It goes out through Store, which inserts or updates the row keyed by GUID. The
' public setters raise _HasChanges only when a value really differs, ClearData and a successful
' read or store reset it, and Store does nothing while it is False. Content returns the text for
' one language, falling back to English and then German, and the class also exposes the
' '#'-delimited tag strings used in letters.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components

Public Class clsTextbaustein
  ''' <summary>
  ''' Supplies the connection, transaction, command timeout, DBMS kind and data-access helpers for
  ''' ReadFromDataBase and Store. It is dereferenced without a Nothing check, so it must be set
  ''' before any database work.
  ''' </summary>
  Private _App As clsApplication

  ''' <summary>
  ''' An empty string means no record is identified yet. ReadFromDataBase then looks the record up
  ''' by letter type and description, and Store creates a new GUID.
  ''' </summary>
  Private _GUID_Textbaustein As String = ""
  Private _Bezeichnung As String = ""
  Private _ID_Brieftyp As Integer = 0
  Private _ID_Sort As Integer = 0
  Private _Content_German As String = ""
  Private _Content_English As String = ""
  Private _Content_French As String = ""
  Private _Content_Spanish As String = ""
  ''' <summary>
  ''' The default of True matches the value restored by ClearData and the fallback used when the
  ''' column is NULL in ReadFromDataBase.
  ''' </summary>
  Private _Flag_Visible As Boolean = True
  Private _Flag_Bold As Boolean = False
  Private _Flag_Italic As Boolean = False
  Private _Flag_Underline As Boolean = False


  ''' <summary>
  ''' This is the dirty flag that Store checks first. Only the public setters set it, so SetData and
  ''' direct field writes never mark the object as changed.
  ''' </summary>
  Private _HasChanges As Boolean = False
  Public ReadOnly Property HasChanges() As Boolean
    Get
      Return _HasChanges
    End Get
  End Property

  Public Property Bezeichnung() As String
    Get
      Bezeichnung = _Bezeichnung
    End Get
    Set(ByVal Value As String)

      ' Value.Length is read before anything else, so assigning Nothing raises a
      ' NullReferenceException. A 300-character value is cut to its first 255 characters before
      ' the comparison, so re-assigning the same long text does not flag a change.
      If Value.Length > 255 Then
        Value = Value.Substring(0, 255)
      End If
      ' The field and the dirty flag change only when Is_Equal reports a difference, so assigning
      ' the current value leaves HasChanges as it was.
      If Not clsGlobalFunctions.Is_Equal(Value, _Bezeichnung) Then
        _Bezeichnung = Value
        _HasChanges = True
      End If
    End Set
  End Property

  Public Property Flag_Bold() As Boolean
    Get
      Flag_Bold = _Flag_Bold
    End Get

    Set(ByVal Value As Boolean)
      ' Plain Boolean comparison, so setting the flag to its current value does not mark the
      ' object dirty; the three other flag setters follow the same pattern.
      If Value <> _Flag_Bold Then
        _Flag_Bold = Value
        _HasChanges = True
      End If
    End Set
  End Property
  Public Property Flag_Italic() As Boolean
    Get
      Flag_Italic = _Flag_Italic
    End Get
    Set(ByVal Value As Boolean)
      If Value <> _Flag_Italic Then
        _Flag_Italic = Value
        _HasChanges = True
      End If
    End Set
  End Property
  Public Property Flag_Underline() As Boolean
    Get
      Flag_Underline = _Flag_Underline
    End Get
    Set(ByVal Value As Boolean)
      If Value <> _Flag_Underline Then
        _Flag_Underline = Value
        _HasChanges = True
      End If
    End Set
  End Property
  Public Property Flag_Visible() As Boolean
    Get
      Flag_Visible = _Flag_Visible
    End Get
    Set(ByVal Value As Boolean)
      If Value <> _Flag_Visible Then
        _Flag_Visible = Value
        _HasChanges = True
      End If
    End Set
  End Property


  Public Property ID_Brieftyp() As Integer
    Get
      ID_Brieftyp = _ID_Brieftyp
    End Get
    Set(ByVal Value As Integer)
      ' The letter type also drives the lookup in ReadFromDataBase when no GUID is known, so
      ' changing it before clearing the GUID changes which record would be found.
      If Not clsGlobalFunctions.Is_Equal(Value, _ID_Brieftyp) Then
        _ID_Brieftyp = Value
        _HasChanges = True
      End If
    End Set
  End Property


  Public Property ID_Sort() As Integer
    Get
      ID_Sort = _ID_Sort
    End Get
    Set(ByVal Value As Integer)
      If Not clsGlobalFunctions.Is_Equal(Value, _ID_Sort) Then
        _ID_Sort = Value
        _HasChanges = True
      End If
    End Set
  End Property

  Public Property Content_German() As String
    Get
      Content_German = _Content_German
    End Get
    Set(ByVal Value As String)
      ' No trimming or length limit is applied here. Content trims when reading, and Store trims
      ' the local copies it writes, so stored text never keeps surrounding whitespace.
      If Not clsGlobalFunctions.Is_Equal(Value, _Content_German) Then
        _Content_German = Value
        _HasChanges = True
      End If
    End Set
  End Property
  Public Property Content_English() As String
    Get
      Content_English = _Content_English
    End Get
    Set(ByVal Value As String)
      If Not clsGlobalFunctions.Is_Equal(Value, _Content_English) Then
        _Content_English = Value
        _HasChanges = True
      End If
    End Set
  End Property
  Public Property Content_French() As String
    Get
      Content_French = _Content_French
    End Get
    Set(ByVal Value As String)
      If Not clsGlobalFunctions.Is_Equal(Value, _Content_French) Then
        _Content_French = Value
        _HasChanges = True
      End If
    End Set
  End Property
  Public Property Content_Spanish() As String
    Get
      Content_Spanish = _Content_Spanish
    End Get
    Set(ByVal Value As String)
      If Not clsGlobalFunctions.Is_Equal(Value, _Content_Spanish) Then
        _Content_Spanish = Value
        _HasChanges = True
      End If
    End Set
  End Property


  Public Property App() As clsApplication
    Get
      App = _App
    End Get
    Set(ByVal Value As clsApplication)
      ' Replacing the application wipes every loaded value through ClearData but keeps
      ' _GUID_Textbaustein, and nothing is reloaded. The GUID getter still returns the old id
      ' while all other fields are blank and HasChanges is False.
      _App = Value
      ClearData()
    End Set
  End Property
  Public Property GUID_Textbaustein() As String
    Get
      ' The getter always returns the FormatGUID_Std form, whatever form the raw field was stored
      ' in.
      GUID_Textbaustein = clsGlobalFunctions.FormatGUID_Std(_GUID_Textbaustein)
    End Get
    Set(ByVal Value As String)
      ' The comparison uses the formatted getter value against the new one, so an equal GUID in a
      ' different format causes no reload. A different value is stored raw, and ReadFromDataBase
      ' then replaces or clears every field. Assigning "" makes that read look up a record by the
      ' current ID_Brieftyp and Bezeichnung.
      If clsGlobalFunctions.GUID_Equal(GUID_Textbaustein, Value) Then
        Exit Property
      End If
      _GUID_Textbaustein = Value

      ReadFromDataBase()
    End Set
  End Property


  ''' <summary>
  ''' Produces an empty object with no GUID; a Store after changes inserts a new row under a freshly
  ''' generated GUID.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication)

    _App = Application
    ClearData()
  End Sub

  Public Sub New(ByVal Application As clsApplication, ByVal GUID_Textbaustein As String)

    _App = Application
    ' The GUID is normalised before the read, so the formatted id is used for the SELECT.
    _GUID_Textbaustein = clsGlobalFunctions.FormatGUID_Std(GUID_Textbaustein)
    ReadFromDataBase()
  End Sub
  ''' <summary>
  ''' Finds an existing record by letter type and description. The enum is stored as its Integer
  ''' value. If no row matches, ClearData inside ReadFromDataBase also wipes the passed letter type
  ''' and description, leaving a blank object. Without a connection the read exits first and the
  ''' passed values survive.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication, ByVal ID_Brieftyp As clsEnums.eBrieftypen, ByVal Bezeichnung As String)

    _App = Application
    _GUID_Textbaustein = ""
    _ID_Brieftyp = ID_Brieftyp
    _Bezeichnung = Bezeichnung
    ReadFromDataBase()
  End Sub


  ''' <summary>
  ''' Resets every content field and the dirty flag but leaves _GUID_Textbaustein and _App alone, so
  ''' identity survives a clear.
  ''' </summary>
  Private Sub ClearData()
    _Bezeichnung = ""
    _ID_Brieftyp = 0
    _ID_Sort = 0
    _Content_German = ""
    _Content_English = ""
    _Content_French = ""
    _Content_Spanish = ""
    _Flag_Visible = True
    _Flag_Bold = False
    _Flag_Italic = False
    _Flag_Underline = False
    _HasChanges = False
  End Sub

  ''' <summary>
  ''' Assigns all fields directly and bypasses the setters. There is no 255-character cut, no GUID
  ''' normalisation and no change to _HasChanges, so Store writes these values only if an earlier
  ''' setter call already flagged a change.
  ''' </summary>
  Public Sub SetData(ByVal GUID_Textbaustein As String, ByVal Bezeichnung As String,
                     ByVal ID_Brieftyp As Integer, ByVal ID_Sort As Integer,
                     ByVal Content_German As String, ByVal Content_English As String,
                     ByVal Content_French As String, ByVal Content_Spanish As String,
                     ByVal Flag_Visible As Boolean, ByVal Flag_Bold As Boolean,
                     ByVal Flag_Italic As Boolean, ByVal Flag_Underline As Boolean)
    _GUID_Textbaustein = GUID_Textbaustein
    _Bezeichnung = Bezeichnung
    _ID_Brieftyp = ID_Brieftyp
    _ID_Sort = ID_Sort
    _Content_English = Content_English
    _Content_French = Content_French
    _Content_German = Content_German
    _Content_Spanish = Content_Spanish

    _Flag_Visible = Flag_Visible
    _Flag_Bold = Flag_Bold
    _Flag_Italic = Flag_Italic
    _Flag_Underline = Flag_Underline
  End Sub

  ''' <summary>
  ''' The order matters: the optional GUID lookup must run before ClearData, because the lookup
  ''' reads ID_Brieftyp and Bezeichnung, which ClearData resets.
  ''' </summary>
  Private Sub ReadFromDataBase()

    ' Without a connection the method returns before touching any field, so the object keeps
    ' whatever it held.
    If _App.Database.OLEDBConnection Is Nothing Then
      Exit Sub
    End If
    If _GUID_Textbaustein = "" Then
      ' Single quotes in the description are doubled, so O'Brien becomes 'O''Brien' in the
      ' criteria. NZ turns a missing or NULL result into "", which later ends the read with an
      ' empty object.
      _GUID_Textbaustein = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Textbaustein", "tblTextbausteine", "ID_Brieftyp=" & ID_Brieftyp & " AND Bezeichnung='" & Replace(Bezeichnung, "'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
    End If


    ' Clears the fields before loading, so every failure path below leaves blank fields with
    ' HasChanges False instead of stale data.
    ClearData()

    If _GUID_Textbaustein = "" Then Exit Sub
    Dim ds As DataSet
    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, _
                                           "SELECT * FROM tblTextbausteine WHERE " & _
                                           "GUID_Textbaustein=" & clsGlobalFunctions.FormatGUID(_GUID_Textbaustein, _App.Database.OLEDBConnection), _
                                           _App.Database.CommandTimeOut, , _App.Database.OLEDBTransaction, True)
    ' A missing dataset or an empty result keeps the GUID that was searched for. A later Store
    ' after setter changes would then insert a new row under that GUID.
    If ds Is Nothing Then
      ClearData()
      Exit Sub
    End If
    If ds.Tables(0).Rows.Count = 0 Then
      ClearData()
      Exit Sub
    End If
    ' Only the first returned row is used; the GUID condition is expected to match at most one.
    With ds.Tables(0).Rows(0)
      ' The GUID read back is normalised again, so the field holds the standard form after a
      ' successful read.
      _GUID_Textbaustein = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(.Item("GUID_Textbaustein"), "").ToString)
      _Bezeichnung = clsGlobalFunctions.NZ(.Item("Bezeichnung"), "").ToString
      _ID_Brieftyp = clsGlobalFunctions.NZ(.Item("ID_Brieftyp"), 0)
      _ID_Sort = clsGlobalFunctions.NZ(.Item("ID_Sort"), 0)
      _Content_German = clsGlobalFunctions.NZ(.Item("Content_German"), "").ToString
      _Content_English = clsGlobalFunctions.NZ(.Item("Content_English"), "").ToString
      _Content_French = clsGlobalFunctions.NZ(.Item("Content_French"), "").ToString
      _Content_Spanish = clsGlobalFunctions.NZ(.Item("Content_Spanish"), "").ToString

      ' NULL flag columns fall back to the same defaults as ClearData: visible True, formatting
      ' False.
      _Flag_Visible = clsGlobalFunctions.NZ(.Item("Flag_Visible"), True)
      _Flag_Bold = clsGlobalFunctions.NZ(.Item("Flag_Bold"), False)
      _Flag_Italic = clsGlobalFunctions.NZ(.Item("Flag_Italic"), False)
      _Flag_Underline = clsGlobalFunctions.NZ(.Item("Flag_Underline"), False)

      _HasChanges = False
    End With
  End Sub

  ''' <summary>
  ''' Returns the trimmed text for the requested language. An enum value outside the four cases
  ''' leaves "". Whitespace-only or empty text falls back to English, then German. For example,
  ''' French "  ", English "" and German "Hallo" gives "Hallo", and all four empty gives "".
  ''' </summary>
  Public Function Content(ByVal ID_Sprache As clsEnums.eSprache) As String
    Content = ""
    Select Case ID_Sprache
      Case clsEnums.eSprache.German
        Content = Me.Content_German.Trim
      Case clsEnums.eSprache.English
        Content = Me.Content_English.Trim
      Case clsEnums.eSprache.French
        Content = Me.Content_French.Trim
      Case clsEnums.eSprache.Spanish
        Content = Me.Content_Spanish.Trim
    End Select
    If Content.Trim = "" Then
      Content = Me.Content_English.Trim
    End If
    If Content.Trim = "" Then
      Content = Me.Content_German.Trim
    End If


  End Function

  ''' <summary>
  ''' Returns False without a connection. It returns True at once when nothing changed, and
  ''' otherwise True only when the executed statement reports at least one affected row.
  ''' </summary>
  Public Function Store() As Boolean

    Dim sql As New System.Text.StringBuilder
    Dim i As Integer

    If _App.Database.OLEDBConnection Is Nothing Then Return False

    'if object has no changes then exit function
    If Not _HasChanges Then Return True
    '-------------------------------------------------------------------------------
    ' Daten Speichern, wenn Änderungen vorhanden sind
    '-------------------------------------------------------------------------------
    If _GUID_Textbaustein = "" Then _GUID_Textbaustein = clsGlobalFunctions.FormatGUID_Std(System.Guid.NewGuid.ToString)
    ' The trimmed local copies are what get written; the fields themselves keep their untrimmed
    ' text.
    Dim Content_German As String = _Content_German.Trim
    Dim Content_English As String = _Content_English.Trim
    Dim Content_French As String = _Content_French.Trim
    Dim Content_Spanish As String = _Content_Spanish.Trim

    ' Only Oracle gets special handling for long texts; for every other DBMS the full text goes
    ' into the SQL literal unchanged.
    Select Case _App.Database.DBMS
      Case eDBMS.eOracle
        ' OracleUpdateCLOB_DoWork is called before any new entries are queued, and again after a
        ' successful write further down.
        _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
        If Content_German.Length > 4000 Then
          ' The full text is handed to OracleUpdateCLOB_Add, keyed by table, column and the GUID
          ' condition, while the statement itself carries only the first 4000 characters. A
          ' 6500-character German text is queued whole and written as 4000 characters. The same
          ' applies to each language below.
          _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblTextbausteine", "Content_German", Content_German, "GUID_Textbaustein=" & clsGlobalFunctions.FormatGUID(_GUID_Textbaustein, _App.Database.OLEDBConnection))
          Content_German = Content_German.Substring(0, 4000)
        End If
        If Content_English.Length > 4000 Then
          _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblTextbausteine", "Content_English", Content_English, "GUID_Textbaustein=" & clsGlobalFunctions.FormatGUID(_GUID_Textbaustein, _App.Database.OLEDBConnection))
          Content_English = Content_English.Substring(0, 4000)
        End If
        If Content_French.Length > 4000 Then
          _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblTextbausteine", "Content_French", Content_French, "GUID_Textbaustein=" & clsGlobalFunctions.FormatGUID(_GUID_Textbaustein, _App.Database.OLEDBConnection))
          Content_French = Content_French.Substring(0, 4000)
        End If
        If Content_Spanish.Length > 4000 Then
          _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblTextbausteine", "Content_Spanish", Content_Spanish, "GUID_Textbaustein=" & clsGlobalFunctions.FormatGUID(_GUID_Textbaustein, _App.Database.OLEDBConnection))
          Content_Spanish = Content_Spanish.Substring(0, 4000)
        End If


    End Select

    ' Counts rows with this GUID to choose the statement: zero gives an INSERT, any other count
    ' gives an UPDATE on that GUID.
    i = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTextbausteine", "GUID_Textbaustein=" & clsGlobalFunctions.FormatGUID(_GUID_Textbaustein, _App.Database.OLEDBConnection), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
    If i = 0 Then
      'entry not exists, create new record
      sql.Append("INSERT INTO tblTextbausteine (")
      sql.Append("GUID_Textbaustein,Bezeichnung,ID_Brieftyp,ID_Sort,Content_German,")
      sql.Append("Content_English,Content_French,Content_Spanish,Flag_Visible,")
      sql.Append("Flag_Bold,Flag_Italic,Flag_Underline")
      sql.Append(") VALUES (")
      ' The value order must match the column list above one for one; the GUID is formatted for
      ' the current connection.
      sql.Append(clsGlobalFunctions.FormatGUID(_GUID_Textbaustein, _App.Database.OLEDBConnection) & "," & clsGlobalFunctions.FormatValue(_Bezeichnung, True, True) & ",")
      sql.Append(clsGlobalFunctions.FormatValue(_ID_Brieftyp) & "," & clsGlobalFunctions.FormatValue(_ID_Sort) & ",")
      sql.Append(clsGlobalFunctions.FormatValue(Content_German, True, True) & "," & clsGlobalFunctions.FormatValue(Content_English, True, True) & ",")
      sql.Append(clsGlobalFunctions.FormatValue(Content_French, True, True) & "," & clsGlobalFunctions.FormatValue(Content_Spanish, True, True) & ",")
      sql.Append(clsGlobalFunctions.FormatBoolean(_Flag_Visible, _App.Database.OLEDBConnection) & ",")
      sql.Append(clsGlobalFunctions.FormatBoolean(_Flag_Bold, _App.Database.OLEDBConnection) & ",")
      sql.Append(clsGlobalFunctions.FormatBoolean(_Flag_Italic, _App.Database.OLEDBConnection) & ",")
      sql.Append(clsGlobalFunctions.FormatBoolean(_Flag_Underline, _App.Database.OLEDBConnection))
      sql.Append(")")
      _App.NetObjects.Query.InitQuery(sql.ToString)
    Else
      'entry exists, update record
      sql.Append("UPDATE tblTextbausteine SET ")
      ' The UPDATE never changes the GUID; it rewrites all other columns, whichever of them
      ' actually changed.
      sql.Append("Bezeichnung=" & clsGlobalFunctions.FormatValue(_Bezeichnung, True, True) & ",")
      sql.Append("ID_Brieftyp=" & clsGlobalFunctions.FormatValue(_ID_Brieftyp) & ",ID_Sort=" & clsGlobalFunctions.FormatValue(_ID_Sort) & ",")
      sql.Append("Flag_Visible=" & clsGlobalFunctions.FormatBoolean(_Flag_Visible, _App.Database.OLEDBConnection) & ",")

      sql.Append("Content_German=" & clsGlobalFunctions.FormatValue(Content_German, True, True) & ",Content_English=" & clsGlobalFunctions.FormatValue(Content_English, True, True) & ",")
      sql.Append("Content_French=" & clsGlobalFunctions.FormatValue(Content_French, True, True) & ",Content_Spanish=" & clsGlobalFunctions.FormatValue(Content_Spanish, True, True) & ",")
      sql.Append("Flag_Bold=" & clsGlobalFunctions.FormatBoolean(_Flag_Bold, _App.Database.OLEDBConnection) & ",")
      sql.Append("Flag_Italic=" & clsGlobalFunctions.FormatBoolean(_Flag_Italic, _App.Database.OLEDBConnection) & ",")
      sql.Append("Flag_Underline=" & clsGlobalFunctions.FormatBoolean(_Flag_Underline, _App.Database.OLEDBConnection))

      sql.Append(" WHERE GUID_Textbaustein=" & clsGlobalFunctions.FormatGUID(_GUID_Textbaustein, _App.Database.OLEDBConnection))
      _App.NetObjects.Query.InitQuery(sql.ToString)
    End If
    ' Success requires a positive affected-row count from the statement prepared by InitQuery just
    ' above. For Oracle the queued long texts are processed only after the row exists.
    If _App.NetObjects.Query.ExecuteNonQuery > 0 Then
      '-------------------------------------------------------------------------------
      ' haschanges auf FALSE setzen, da nichts mehr gespeichert werden muss
      '-------------------------------------------------------------------------------
      Select Case _App.Database.DBMS
        Case eDBMS.eOracle
          _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
      End Select
      ' Cleared only on success, so a failed Store leaves HasChanges True and can be retried.
      _HasChanges = False
      Return True
    Else
      Select Case _App.Database.DBMS
        Case eDBMS.eOracle
          ' On failure the queued Oracle long-text entries are discarded, so they are not applied
          ' to the next Store.
          _App.NetObjects.Functions.OracleUpdateCLOB_Clear()
      End Select
      ' _HasChanges stays True here. A GUID generated in this call stays in the field, so a retry
      ' targets the same id.
      Return False
    End If


  End Function
  ''' <summary>
  ''' Placeholder markers delimited by '#' for letter text. Nothing in this class reads or
  ''' substitutes them, and the value of each constant matches its name without the TAG_Brief_
  ''' prefix.
  ''' </summary>
  Public Const TAG_Brief_AktDatum As String = "#AktDatum#"
  Public Const TAG_Brief_AlterBeringung As String = "#AlterBeringung#"
  Public Const TAG_Brief_AlterMitBrutstatusBeringung As String = "#AlterMitBrutstatusBeringung#"
  Public Const TAG_Brief_AlterMitBrutstatusWiederfund As String = "#AlterMitBrutstatusWiederfund#"
  Public Const TAG_Brief_AlterWiederfund As String = "#AlterWiederfund#"
  Public Const TAG_Brief_AnredeImBrief As String = "#AnredeImBrief#"
  Public Const TAG_Brief_AnzahlWiederfunde As String = "#AnzahlWiederfunde#"
  Public Const TAG_Brief_BemerkungenBeringung As String = "#BemerkungenBeringung#"
  Public Const TAG_Brief_BemerkungenWiederfund As String = "#BemerkungenWiederfund#"
  Public Const TAG_Brief_BeobachterBeringung As String = "#BeobachterBeringung#"
  Public Const TAG_Brief_BeobachterWiederfund As String = "#BeobachterWiederfund#"
  Public Const TAG_Brief_BeringernummerAdressat As String = "#BeringernummerAdressat#"
  Public Const TAG_Brief_BeringernummerAdressatMitKlammern As String = "#BeringernummerAdressatMitKlammern#"
  Public Const TAG_Brief_BeringernummerBeringung As String = "#BeringernummerBeringung#"
  Public Const TAG_Brief_BeringernummerBeringungMitKlammern As String = "#BeringernummerBeringungMitKlammern#"
  Public Const TAG_Brief_BrutstatusBeringung As String = "#BrutstatusBeringung#"
  Public Const TAG_Brief_BrutstatusWiederfund As String = "#BrutstatusWiederfund#"
  Public Const TAG_Brief_Datum As String = "#Datum#"
  Public Const TAG_Brief_DatumBeringung As String = "#DatumBeringung#"
  Public Const TAG_Brief_DatumWiederfund As String = "#DatumWiederfund#"
  Public Const TAG_Brief_DatumsgenauigkeitWiederfund As String = "#DatumsgenauigkeitWiederfund#"
  Public Const TAG_Brief_EMailAdresseBeringung As String = "#EMailAdresseBeringung#"
  Public Const TAG_Brief_EMailAdresseWiederfund As String = "#EMailAdresseWiederfund#"
  Public Const TAG_Brief_FettBeringung As String = "#FettBeringung#"
  Public Const TAG_Brief_FettWiederfund As String = "#FettWiederfund#"
  Public Const TAG_Brief_FluegellaengeBeringung As String = "#FluegellaengeBeringung#"
  Public Const TAG_Brief_FluegellaengeWiederfund As String = "#FluegellaengeWiederfund#"
  Public Const TAG_Brief_FlugdatenVomBeringungsort As String = "#FlugdatenVomBeringungsort#"
  Public Const TAG_Brief_Flugrichtung As String = "#Flugrichtung#"
  Public Const TAG_Brief_Flugstrecke As String = "#Flugstrecke#"
  Public Const TAG_Brief_FlugstreckeMitEinheit As String = "#FlugstreckeMitEinheit#"
  Public Const TAG_Brief_GeschlechtBeringung As String = "#GeschlechtBeringung#"
  Public Const TAG_Brief_GeschlechtWiederfund As String = "#GeschlechtWiederfund#"
  Public Const TAG_Brief_GewichtBeringung As String = "#GewichtBeringung#"
  Public Const TAG_Brief_GewichtWiederfund As String = "#GewichtWiederfund#"
  Public Const TAG_Brief_MuskelBeringung As String = "#MuskelBeringung#"
  Public Const TAG_Brief_MuskelWiederfund As String = "#MuskelWiederfund#"
  Public Const TAG_Brief_Nachname As String = "#Nachname#"
  Public Const TAG_Brief_OrtsangabenBeringung As String = "#OrtsangabenBeringung#"
  Public Const TAG_Brief_OrtsangabenWiederfund As String = "#OrtsangabenWiederfund#"
  Public Const TAG_Brief_OrtsbezeichnungBeringung As String = "#OrtsbezeichnungBeringung#"
  Public Const TAG_Brief_OrtsbezeichnungWiederfund As String = "#OrtsbezeichnungWiederfund#"
  Public Const TAG_Brief_RingAndSonderkennzeichenWiederfund As String = "#RingAndSonderkennzeichenWiederfund#"
  Public Const TAG_Brief_RingBeringung As String = "#RingBeringung#"
  Public Const TAG_Brief_RingBeringungZentrale As String = "#RingBeringungZentrale#"
  Public Const TAG_Brief_RingHistorie As String = "#RingHistorie#"
  Public Const TAG_Brief_RingWiederfund As String = "#RingWiederfund#"
  Public Const TAG_Brief_RingWiederfundGewechselt As String = "#RingWiederfundGewechselt#"
  Public Const TAG_Brief_RingWiederfundZentrale As String = "#RingWiederfundZentrale#"
  Public Const TAG_Brief_RingWiederfundZusaetzlich As String = "#RingWiederfundZusaetzlich#"
  Public Const TAG_Brief_Ringnummer As String = "#Ringnummer#"
  Public Const TAG_Brief_RingnummerPartnerWiederfund As String = "#RingnummerPartnerWiederfund#"
  Public Const TAG_Brief_SonderkennzeichenBeringung As String = "#SonderkennzeichenBeringung#"
  Public Const TAG_Brief_SonderkennzeichenKomplett As String = "#SonderkennzeichenKomplett#"
  Public Const TAG_Brief_SonderkennzeichenWiederfund As String = "#SonderkennzeichenWiederfund#"
  Public Const TAG_Brief_StatusWiederfund As String = "#StatusWiederfund#"
  Public Const TAG_Brief_Tagesdifferenz As String = "#Tagesdifferenz#"
  Public Const TAG_Brief_TeilfederlaengeBeringung As String = "#TeilfederlaengeBeringung#"
  Public Const TAG_Brief_TeilfederlaengeWiederfund As String = "#TeilfederlaengeWiederfund#"
  Public Const TAG_Brief_VGBeringung As String = "#VGBeringung#"
  Public Const TAG_Brief_VGWiederfund As String = "#VGWiederfund#"
  Public Const TAG_Brief_VeriRingWiederfund As String = "#VeriRingWiederfund#"
  Public Const TAG_Brief_VogelartBeringung As String = "#VogelartBeringung#"
  Public Const TAG_Brief_VogelartWiederfund As String = "#VogelartWiederfund#"
  Public Const TAG_Brief_VogelartWissenschaftlichBeringung As String = "#VogelartWissenschaftlichBeringung#"
  Public Const TAG_Brief_VogelartWissenschaftlichWiederfund As String = "#VogelartWissenschaftlichWiederfund#"
  Public Const TAG_Brief_Vorname As String = "#Vorname#"
End Class
