' Holds one bat ringing or recovery record from tblDaten in memory and writes it back through a
' clsBeobachtung instance. ReadFromDatabase first resets every field through ClearData and then
' fills them from a single row, and setting GUID_Daten to a different value triggers that reload.
' Store asks CanStore to reject duplicate ringings or observations for new records. It then copies
' every field onto the reused _Beobachtung, saves it together with the Zusatz details, and for new
' records fills a clsBatBaseDataNotice. Many read-only properties run a fresh lookup on the
' application's OLE DB connection and transaction each time they are read.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsGIS
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Public Class clsBatBaseBeobachtung

#Region "SP 0: Instanzen"

  ''' <summary>
  ''' Created on first use by RingNummerFunctions and reset whenever Application changes, so it is
  ''' always built for the current application.
  ''' </summary>
  Dim _BatBaseFunctions As clsBatBaseFunctions = Nothing
  Dim _App As clsApplication
  ''' <summary>
  ''' Kept across Store calls and pointed at the current GUID_Daten before each save.
  ''' </summary>
  Dim _Beobachtung As clsBeobachtung = Nothing
  ''' <summary>
  ''' Created on the first save of a new record and filled with either the ringing or the recovery
  ''' details.
  ''' </summary>
  Dim _BatBaseDataNotice As clsBatBaseDataNotice = Nothing

  ''' <summary>
  ''' Nullable so that "not measured" stays distinct from zero; ReadFromDatabase leaves these
  ''' Nothing when the column is empty.
  ''' </summary>
  Dim _Masse As System.Nullable(Of Double) = Nothing
  Dim _LenUnterarm As System.Nullable(Of Double) = Nothing
  Dim _Len5Finger As System.Nullable(Of Double) = Nothing

  ''' <summary>
  ''' Lazy caches that are rebuilt on demand; ClearData drops both.
  ''' </summary>
  Dim _Zusatz As clsBeobachtungZusatz = Nothing
  Dim _Art As clsArt = Nothing

#End Region

#Region "SP 1: Felder der Klasse"

  ''' <summary>
  ''' Kept in standard GUID format; an empty value means the record is not yet stored.
  ''' </summary>
  Dim _GUID_Daten As String = ""
  ''' <summary>
  ''' Stored without dots or spaces when it comes from the constructor or SetNewRingnummer.
  ''' </summary>
  Dim _Ringnummer As String = ""
  Dim _GUID_Ort As String = ""
  ''' <summary>
  ''' Filled either from the place (GUID_Ort setter) or from the row; the pair 0/0 is treated as "no
  ''' position" by Point and Fundpunkt.
  ''' </summary>
  Dim _xWGS84 As Double = 0.0
  Dim _yWGS84 As Double = 0.0

  Public Property Datum As System.Nullable(Of Date) = Nothing
  Public Property ID_Art As Integer = 0
  Public Property ID_Alter As Integer = 0
  Public Property ID_Qualitaet As Integer = 0
  Public Property GUID_Beobachter As String = ""
  Public Property Bemerkung As String = ""
  Public Property RefID As Integer = 0

  Public Property ID_Habitat As Integer = 0
  Public Property ID_Verwendung As Integer = 0
  Public Property ID_Reproduktion As Integer = 0
  Public Property ID_Nachweistyp As Integer = eNachweistyp.Beringung
  Public Property ID_Quartiertyp As Integer = 0
  Public Property ID_Verhalten As Integer = 0
  ''' <summary>
  ''' ClearData also resets this to Wiederfund, so a record counts as a recovery unless the caller
  ''' sets Beringung.
  ''' </summary>
  Public Property ID_FundTyp As eFundTyp = eFundTyp.Wiederfund

  Public Property Flag_LastImport As Boolean = False
  Public Property GUID_Import As String = ""

#End Region

#Region "SP 2: Eigenschaften"

  ''' <summary>
  ''' Stored records (non-empty GUID_Daten) always pass; only new records are checked for
  ''' duplicates. Any exception is shown in a message box and yields False.
  ''' </summary>
  Public ReadOnly Property CanStore As Boolean
    Get
      Try
        If GUID_Empty(GUID_Daten) Then
          'Sonst Prüfung, dass kein Fund vorliegt
          Select Case ID_FundTyp
            Case eFundTyp.Beringung
              ' For a new ringing, the count covers matching ring numbers ringed under add-in 13
              ' in both tblDaten and tblTrash, compared case-insensitively with quotes doubled.
              ' One hit in either table blocks the save.
              If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "UPPER(Ringnummer) LIKE '" + Ringnummer.Trim.ToUpper.Replace("'", "''") + "' AND ID_AddIn=13 AND ID_FundTyp=" & CInt(eFundTyp.Beringung), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) +
              _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "UPPER(Ringnummer) LIKE '" + Ringnummer.Trim.ToUpper.Replace("'", "''") + "' AND ID_AddIn=13 AND ID_FundTyp=" & CInt(eFundTyp.Beringung), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return False
            Case Else
              ' Every other find type leaves the duplicate decision to the helper, passing this
              ' record's date, place, observer, species and type.
              If RingNummerFunctions.ExistOtherBeobachtung(_Ringnummer.Trim, CDate(Datum), GUID_Ort, GUID_Beobachter, ID_Art, CInt(ID_FundTyp), _GUID_Daten.Trim) Then Return False
          End Select
        End If
        Return True
      Catch ex As Exception
        MessageBox.Show("clsBatBaseBeringung: CanStore" + vbNewLine + vbNewLine + ex.Message, "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return False
      End Try
    End Get
  End Property

  Private ReadOnly Property RingNummerFunctions As clsBatBaseFunctions
    Get
      ' Built lazily so a record that never needs ring-number logic does not create the helper.
      If _BatBaseFunctions Is Nothing Then _BatBaseFunctions = New clsBatBaseFunctions(_App)
      Return _BatBaseFunctions
    End Get
  End Property

  Public ReadOnly Property xWGS84 As Double
    Get
      Return _xWGS84
    End Get
  End Property

  Public ReadOnly Property yWGS84 As Double
    Get
      Return _yWGS84
    End Get
  End Property

  Public Property GUID_Ort As String
    Get
      Return _GUID_Ort
    End Get
    Set(value As String)
      ' An empty GUID clears the place and both coordinates. Otherwise a clsOrt is loaded to copy
      ' its coordinates, so this setter reads the database.
      If GUID_Empty(value) Then
        _GUID_Ort = ""
        _xWGS84 = 0
        _yWGS84 = 0
      Else
        _GUID_Ort = value
        Dim objOrt As New clsOrt(Application, _GUID_Ort, False)
        _xWGS84 = objOrt.xWGS84
        _yWGS84 = objOrt.yWGS84
      End If
    End Set
  End Property

  Public ReadOnly Property Point As NetTopologySuite.Geometries.Point
    Get
      ' Returns Nothing rather than a point at 0/0.
      If _xWGS84 = 0 AndAlso _yWGS84 = 0 Then Return Nothing
      Return _App.NetObjects.CreatePoint(_xWGS84, _yWGS84)
    End Get
  End Property

  Public Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(value As clsApplication)
      _App = value
      ' Drops the helper so the next access rebuilds it with the new application.
      _BatBaseFunctions = Nothing
    End Set
  End Property

  Public Property GUID_Daten As String
    Get
      Return FormatGUID_Std(_GUID_Daten)
    End Get
    Set(value As String)
      ' Only a real change reloads. ReadFromDatabase clears all fields first, so unsaved edits are
      ' lost, and the cached Zusatz is dropped. ReadFromDatabase assigns this property with the
      ' same value, so it does not recurse.
      If GUID_Equal(GUID_Daten, value) = False Then
        _GUID_Daten = FormatGUID_Std(value)
        ReadFromDatabase()
        _Zusatz = Nothing
      End If
    End Set
  End Property

  Public ReadOnly Property Ringnummer As String
    Get
      Return _Ringnummer
    End Get
  End Property

  Public ReadOnly Property Zentrale As String
    Get
      ' Derived on every read from the trimmed ring number by the helper.
      Return RingNummerFunctions.GetZentrale(_Ringnummer.Trim)
    End Get
  End Property

  Public ReadOnly Property Zentrale_Bezeichnung As String
    Get
      ' Looks up the text for the Zentrale code in user reference list 49 and gives an empty
      ' string when there is none.
      Return CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Description", "tblUserRefList", "ID_UF=49 AND ItemValue='" & Replace(Zentrale, "'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
    End Get
  End Property

  Public Property Masse As System.Nullable(Of Double)
    Get
      Return _Masse
    End Get
    Set(value As System.Nullable(Of Double))
      _Masse = value
    End Set
  End Property

  Public Property LenUnterarm As System.Nullable(Of Double)
    Get
      Return _LenUnterarm
    End Get
    Set(value As System.Nullable(Of Double))
      _LenUnterarm = value
    End Set
  End Property

  Public Property Len5Finger As System.Nullable(Of Double)
    Get
      Return _Len5Finger
    End Get
    Set(value As System.Nullable(Of Double))
      _Len5Finger = value
    End Set
  End Property

  Public Property Zusatz As clsBeobachtungZusatz
    Get
      ' Created on first access for the current GUID; if GUID_Daten has changed since, the
      ' existing object is moved to the new GUID instead of being rebuilt.
      If _Zusatz Is Nothing Then
        _Zusatz = New clsBeobachtungZusatz(_App, GUID_Daten)
      ElseIf _Zusatz.GUID_Daten <> GUID_Daten Then
        _Zusatz.GUID_Daten = GUID_Daten
      End If
      Return _Zusatz

    End Get
    Set(value As clsBeobachtungZusatz)
      _Zusatz = value
    End Set
  End Property

  Public ReadOnly Property Art As clsArt
    Get
      ' Rebuilt whenever ID_Art no longer matches the cached species.
      If _Art Is Nothing Then
        _Art = New clsArt(_App, ID_Art)
      Else
        If _Art.ID_Art <> ID_Art Then _Art = New clsArt(_App, ID_Art)
      End If
      Return _Art
    End Get
  End Property

  Public ReadOnly Property Alter_Kuerzel As String
    Get
      ' Gives an empty string when there is no row for ID_Alter.
      Return CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Kuerzel", "tblAlter", "ID_Alter=" & ID_Alter.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
    End Get
  End Property

  Public ReadOnly Property Beobachter As String
    Get
      Return CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Beobachter", "tblBeobachter", "GUID_Beobachter=" + FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
    End Get
  End Property

  ''' <summary>
  ''' Prefers the members mapped to this observer in tblBeobachterMapping, sorted and joined with ",
  ''' " with blank names skipped; for example, "A", "" and "B" give "A, B". Only without members
  ''' does it fall back to the stored text field.
  ''' </summary>
  Public ReadOnly Property Beringergemeinschaft As String
    Get
      Dim ds As DataSet
      Dim st As New StringBuilder
      Dim ListB As String = ""

      'Alle Beringer die Mitglieder in der Beringergemeinschaft sind auswählen
      ds = _App.Database.GetDataset("SELECT Beobachter AS Beobachter FROM tblBeobachter WHERE GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachterMapping WHERE GUID_ParentBeobachter=" + FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) + ") ORDER BY Beobachter")
      For Each dr As DataRow In ds.Tables(0).Rows
        If NZ(dr("Beobachter"), "").ToString.Trim = "" Then Continue For
        If st.Length > 0 Then st.Append(", ")
        st.Append(NZ(dr("Beobachter"), ""))
      Next dr
      ' The dataset is released before either branch returns.
      If IsNothing(ds) = False Then ds.Dispose()
      ds = Nothing
      If st.Length > 0 Then
        Return st.ToString.Trim()
      Else
        ListB = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Beringergemeinschaft", "tblBeobachter", "GUID_Beobachter=" + FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString.Trim
        ' Removes line breaks and normalises separators. For example, "A,B, C" becomes "A,B,C"
        ' after the first replace and "A, B, C" after the second.
        ListB = ListB.Replace(vbLf, "").Replace(vbCr, "")
        ListB = ListB.Replace(", ", ",")
        ListB = ListB.Replace(",", ", ")
        Return ListB.Trim
      End If
    End Get
  End Property

  Public ReadOnly Property Ortsbezeichnung As String
    Get
      Return CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" + FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
    End Get
  End Property

  Public ReadOnly Property Fundpunkt As clsFundpunkt
    Get
      ' Hands out the application-wide Fundpunkt, reset to these coordinates with SRID 4326 (WGS
      ' 84). A later call anywhere reuses the same object.
      If xWGS84 = 0 And yWGS84 = 0 Then
        Return Nothing
      Else
        _App.NetObjects.Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, 4326)
        Return _App.NetObjects.Fundpunkt
      End If
    End Get
  End Property

#End Region

#Region "SP 3: Konstruktor/Destruktor"

  Public Sub New(ByVal Application As clsApplication)
    _App = Application
    _BatBaseFunctions = Nothing
  End Sub

  ''' <summary>
  ''' A non-blank GUID wins and the ring number is ignored. Otherwise the ring number is kept
  ''' without dots or spaces, e.g. "12.345 6" becomes "123456". ReadFromDatabase then clears the
  ''' fields but keeps it.
  ''' </summary>
  Public Sub New(Application As clsApplication, GUID_Daten As String, Ringnummer As String)
    _App = Application
    _BatBaseFunctions = Nothing
    If GUID_Daten.Trim <> "" Then
      _GUID_Daten = FormatGUID_Std(GUID_Daten)
      _Ringnummer = ""
    Else
      _GUID_Daten = ""
      _Ringnummer = Ringnummer.Replace(".", "").Replace(" ", "").Trim
    End If
    Call ReadFromDatabase()
  End Sub

#End Region

#Region "SP 4: Methoden"

  ''' <summary>
  ''' Resets every field except GUID_Daten and the ring number. GUID_Ort is set through its
  ''' property, which also zeroes the coordinates without a database lookup.
  ''' </summary>
  Private Sub ClearData()
    Datum = Nothing
    ID_Art = 0
    ID_Alter = 0
    ID_Qualitaet = 0
    GUID_Ort = ""
    GUID_Beobachter = ""
    Bemerkung = ""
    RefID = 0
    ID_Habitat = 0
    ID_Verwendung = 0
    ID_Reproduktion = 0
    ID_Nachweistyp = eNachweistyp.Beringung
    ID_Quartiertyp = 0
    ID_Verhalten = 0
    ID_FundTyp = eFundTyp.Wiederfund
    Flag_LastImport = False
    GUID_Import = ""
    _Masse = Nothing
    _LenUnterarm = Nothing
    _Len5Finger = Nothing

    _Zusatz = Nothing
    _Art = Nothing
  End Sub

  ''' <summary>
  ''' Clears first, so an unknown GUID leaves default values but keeps _GUID_Daten. Errors are
  ''' passed on to the caller.
  ''' </summary>
  Public Sub ReadFromDatabase()
    Dim ds As DataSet
    Dim sSQL As New StringBuilder
    Try
      ClearData()
      If _GUID_Daten.Trim = "" Then Exit Sub
      sSQL.Append("SELECT GUID_Daten AS GUID_Daten,ID_FundTyp AS ID_FundTyp,Flag_LastImport AS Flag_LastImport,Ringnummer AS Ringnummer,")
      sSQL.Append("GUID_Beobachter AS GUID_Beobachter,GUID_Ort AS GUID_Ort,ID_Art AS ID_Art,xWGS84 AS xWGS84,yWGS84 AS yWGS84,Datum AS Datum,")
      sSQL.Append("ID_Alter AS ID_Alter,ID_Qualitaet As ID_Qualitaet,Masse AS Masse,LenUnterarm AS LenUnterarm,Len5Finger AS Len5Finger,Bemerkung AS Bemerkung,ID_Verwendung AS ID_Verwendung,GUID_Import AS GUID_Import,")
      sSQL.Append("ID_Reproduktion AS ID_Reproduktion,ID_Nachweistyp AS ID_Nachweistyp,ID_Habitat AS ID_Habitat,ID_Quartiertyp AS ID_Quartiertyp,")
      sSQL.Append("ID_Verhalten AS ID_Verhalten,RefID AS RefID FROM tblDaten WHERE GUID_Daten=" & FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True))
      ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
      If ds.Tables(0).Rows.Count > 0 Then
        ' Assigned through the property with an equal value, so no second reload happens.
        GUID_Daten = FormatGUID_Std(NZ(ds.Tables(0).Rows(0).Item("GUID_Daten"), "").ToString)
        GUID_Import = FormatGUID_Std(NZ(ds.Tables(0).Rows(0).Item("GUID_Import"), "").ToString)
        ID_Alter = CInt(NZ(ds.Tables(0).Rows(0).Item("ID_Alter"), 0))
        ID_Qualitaet = CInt(NZ(ds.Tables(0).Rows(0).Item("ID_Qualitaet"), 0))
        GUID_Beobachter = FormatGUID_Std(NZ(ds.Tables(0).Rows(0).Item("GUID_Beobachter"), "").ToString)
        ' Datum stays Nothing when the column is null.
        Datum = If(IsDBNull(ds.Tables(0).Rows(0).Item("Datum")), Nothing, DirectCast(ds.Tables(0).Rows(0).Item("Datum"), Date?))
        ID_Art = CInt(NZ(ds.Tables(0).Rows(0).Item("ID_Art"), 0))
        ' Measurements are read as text, dots become commas and the result is parsed with CDbl_DE;
        ' for example, "8.5" is passed on as "8,5".
        If NZ(ds.Tables(0).Rows(0).Item("Masse"), "").ToString.Trim <> "" Then Masse = CDbl_DE(ds.Tables(0).Rows(0).Item("Masse").ToString.Replace(".", ","))
        If NZ(ds.Tables(0).Rows(0).Item("LenUnterarm"), "").ToString.Trim <> "" Then LenUnterarm = CDbl_DE(ds.Tables(0).Rows(0).Item("LenUnterarm").ToString.Replace(".", ","))
        If NZ(ds.Tables(0).Rows(0).Item("Len5Finger"), "").ToString.Trim <> "" Then Len5Finger = CDbl_DE(ds.Tables(0).Rows(0).Item("Len5Finger").ToString.Replace(".", ","))
        Bemerkung = CStr(NZ(ds.Tables(0).Rows(0).Item("Bemerkung"), ""))
        ID_Habitat = CInt(NZ(ds.Tables(0).Rows(0).Item("ID_Habitat"), 0))
        ID_Reproduktion = CInt(NZ(ds.Tables(0).Rows(0).Item("ID_Reproduktion"), 0))
        ID_Nachweistyp = CInt(NZ(ds.Tables(0).Rows(0).Item("ID_Nachweistyp"), 0))
        ID_Verwendung = CInt(NZ(ds.Tables(0).Rows(0).Item("ID_Verwendung"), 0))
        ID_Quartiertyp = CInt(NZ(ds.Tables(0).Rows(0).Item("ID_Quartiertyp"), 0))
        ID_Verhalten = CInt(NZ(ds.Tables(0).Rows(0).Item("ID_Verhalten"), 0))
        ID_FundTyp = CType(CInt(NZ(ds.Tables(0).Rows(0).Item("ID_FundTyp"), 0)), eFundTyp)
        Flag_LastImport = CBool(NZ(ds.Tables(0).Rows(0).Item("Flag_LastImport"), 0))
        RefID = CInt(NZ(ds.Tables(0).Rows(0).Item("RefID"), 0))
        ' Private fields are set directly, so the GUID_Ort setter's clsOrt lookup is skipped and
        ' the coordinates come from the row itself.
        _Ringnummer = CStr(NZ(ds.Tables(0).Rows(0).Item("Ringnummer"), "").Trim)
        _xWGS84 = CDbl(NZ(ds.Tables(0).Rows(0).Item("xWGS84"), 0))
        _yWGS84 = CDbl(NZ(ds.Tables(0).Rows(0).Item("yWGS84"), 0))
        _GUID_Ort = FormatGUID_Std(NZ(ds.Tables(0).Rows(0).Item("GUID_Ort"), "").ToString)
        _Art = Nothing
      End If
    Catch ex As Exception
      Throw
    End Try
  End Sub

  ''' <summary>
  ''' Returns False when CanStore refuses, when saving the observation fails, or on any exception,
  ''' which is swallowed. Returns True without writing when nothing has changed.
  ''' </summary>
  Public Function Store(Optional UpdateZusatzData As Boolean = True) As Boolean
    Dim Neu As Boolean = False
    Try
      If CanStore() = False Then Return False
      If _Beobachtung Is Nothing Then
        _Beobachtung = New clsBeobachtung(_App, _GUID_Daten)
      Else
        _Beobachtung.GUID_Daten = _GUID_Daten
      End If
      With _Beobachtung
        .Ringnummer = _Ringnummer.Trim
        .Datum = Datum
        .Masse = Masse
        .LenUnterarm = LenUnterarm
        .Len5Finger = Len5Finger
        .Bemerkung = Bemerkung.Trim
        .GUID_Beobachter = GUID_Beobachter
        .Set_GUID_Ort(GUID_Ort, False)
        .ID_Art = ID_Art
        .ID_Alter = ID_Alter
        .ID_Qualitaet = ID_Qualitaet
        .ID_Reproduktion = ID_Reproduktion
        .ID_Nachweistyp = ID_Nachweistyp
        .ID_Quartiertyp = ID_Quartiertyp
        .ID_Habitat = ID_Habitat
        .ID_Verhalten = ID_Verhalten
        .ID_FundTyp = CInt(ID_FundTyp)
        .Flag_LastImport = Flag_LastImport
        .GUID_Import = GUID_Import
        .RefID = RefID
        ' Fixed GUID that marks the record's database of origin.
        .GUID_Datenbankherkunft = FormatGUID_Std("f9e06d09-cb5e-45cf-bff8-18acdf16f569")
        .AddIn = eAddInType.BatBase
        .Zentrale = RingNummerFunctions.GetZentrale(_Ringnummer.Trim)
        ' New records get a count of exactly 1, unit 4 and Nachweistyp Beringung; this overrides
        ' the value copied above.
        If _GUID_Daten.Trim = "" Then
          .AnzahlMin = 1
          .GenauigkeitAnzahl = eGenauigkeit_Anzahl.Genau
          .ID_Einheit = 4
          .ID_Nachweistyp = eNachweistyp.Beringung
        End If
        ' Reading Zusatz here creates the details object if needed, so its changes also trigger a
        ' save.
        If (.HasChanges Or .HasChangesDetails Or Zusatz.HasChanges) Then
          ' Neu is captured before the GUID is filled in from the saved observation.
          If _GUID_Daten.Trim = "" Then Neu = True
          Store = .Store(True)
          If Store = False Then Return False
          ' A new record takes over the GUID assigned by the save, and the details are moved to it
          ' before they are stored.
          If _GUID_Daten.Trim = "" Then _GUID_Daten = .GUID_Daten
          If Zusatz.GUID_Daten.Trim = "" Then Zusatz.Change_GUID_Daten(.GUID_Daten)
          Zusatz.Store(False)
          If Neu Then
            If _BatBaseDataNotice Is Nothing Then _BatBaseDataNotice = New clsBatBaseDataNotice(_App)
            If ID_FundTyp = eFundTyp.Beringung Then
              _BatBaseDataNotice.Beringung_Datum = .Datum
              _BatBaseDataNotice.Beringung_GUID_Beobachter = .GUID_Beobachter
              _BatBaseDataNotice.Beringung_GUID_Ort = .GUID_Ort
              _BatBaseDataNotice.Beringung_ID_Alter = .ID_Alter
              _BatBaseDataNotice.Beringung_ID_Art = .ID_Art
              _BatBaseDataNotice.Beringung_ID_Quartiertyp = .ID_Quartiertyp
              _BatBaseDataNotice.Beringung_Ringnummer = .Ringnummer
              _BatBaseDataNotice.Beringung_ID_AktuellerZustand = .ID_Verhalten
              _BatBaseDataNotice.Beringung_ID_Biotop = Zusatz.ID_Biotop
              _BatBaseDataNotice.Beringung_ID_Habitat = .ID_Habitat
              _BatBaseDataNotice.Beringung_ID_Reproduktion = .ID_Reproduktion
              _BatBaseDataNotice.Beringung_ID_Geschlecht = CInt(Zusatz.Geschlecht)
            Else
              _BatBaseDataNotice.Wiederfund_Datum = .Datum
              _BatBaseDataNotice.Wiederfund_GUID_Beobachter = .GUID_Beobachter
              _BatBaseDataNotice.Wiederfund_GUID_Ort = .GUID_Ort
              _BatBaseDataNotice.Wiederfund_ID_Quartiertyp = .ID_Quartiertyp
              _BatBaseDataNotice.Wiederfund_ID_Geschlecht = CInt(Zusatz.Geschlecht)
            End If
          End If
          ' Refreshes the additional data for all records with this ring number. On success the
          ' cached Zusatz is dropped, so the next read loads fresh values.
          If UpdateZusatzData Then
            If RingNummerFunctions.UpdateZusatzData("Ringnummer='" & _Ringnummer.Replace("'", "''") & "'", False, True, Nothing) Then Zusatz = Nothing
          End If
        Else
          Store = True
        End If
      End With
    Catch ex As Exception
      Store = False
    End Try
  End Function

  Public Function SetNewRingnummer(NewRingnummer As String) As Boolean
    ' Refused only when the record both has a ring number and is already stored; otherwise the
    ' number is stored without dots or spaces.
    If _Ringnummer.Trim <> "" And _GUID_Daten.Trim <> "" Then
      Return False
    Else
      _Ringnummer = NewRingnummer.Replace(".", "").Replace(" ", "").Trim
      Return True
    End If
  End Function

  Public Function SetNewRingnummerAndClear(NewRingnummer As String) As Boolean
    ' Detaches the object from any stored record, so the next Store creates a new one. ClearData
    ' keeps the new ring number.
    _Ringnummer = NewRingnummer.Replace(".", "").Replace(" ", "").Trim
    _GUID_Daten = ""
    ClearData()
    Return True
  End Function

#End Region

End Class
