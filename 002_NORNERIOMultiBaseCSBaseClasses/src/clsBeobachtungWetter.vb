' Holds the weather values for one data record, keyed by GUID_Daten, and keeps them in step with
' one row of tblDatenWetter. The constructor resets every field and then loads the row. The
' property setters trim and shorten text, skip values that Is_Equal reports as unchanged, and
' otherwise set the shared _HasChanges flag. Store reads that flag and writes the fields back,
' choosing INSERT or UPDATE by counting existing rows for the key. All database work goes through
' the connection, transaction, timeout and helpers held by Application, so Application must be set
' before any read or write.
Option Explicit On
Option Strict Off
Option Infer Off

Imports System.Text
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.Tables

''' <summary>
''' Repräsentiert die Wetterdaten zu einem Einzeldatensatz (1 : 1). Enthält Wetterbedingungen zum Zeitpunkt der Aufnahme.
''' </summary>
Public Class clsBeobachtungWetter
	''' <summary>
	''' Supplies the OLE DB connection, the open transaction, the command timeout and the
	''' Access/Query helpers. The constructor assigns it before the first ReadFromDatabase, which
	''' dereferences it straight away.
	''' </summary>
	Public Property Application As clsApplication

	''' <summary>
	''' The key shared by ReadFromDatabase and Store. Both stop early while it is an empty string.
	''' </summary>
	Private _GUID_Daten As String = ""
	Public Property GUID_Daten As String
		Get
			' Every read passes through FormatGUID_Std, so callers always see the standardised
			' form, whatever form was stored.
			Return FormatGUID_Std(_GUID_Daten)
		End Get
		Set(GuidDaten As String)
			' If there are unsaved edits and no key yet, a non-empty key is only attached. The
			' edits survive, and the next Store writes them under that key. In every other case
			' the key is replaced and the row is reloaded, which discards unsaved edits.
			If _HasChanges And _GUID_Daten.Trim = "" And GuidDaten.Trim <> "" Then
				_GUID_Daten = FormatGUID_Std(GuidDaten.Trim)
			Else
				_GUID_Daten = FormatGUID_Std(GuidDaten.Trim)
				' ReadFromDatabase begins with ClearData. If no row exists for the new key, every
				' value ends up empty and _HasChanges is False.
				Call ReadFromDatabase()
			End If
		End Set
	End Property

	''' <summary>
	''' Set by any setter that sees a different value, and by MarkAsChanged, Uebernehmen and
	''' Change_GUID_Daten. Cleared by ClearData, a completed ReadFromDatabase and a successful
	''' Store. While it is False, Store returns True without touching the database.
	''' </summary>
	Private _HasChanges As Boolean = False
	Public ReadOnly Property HasChanges As Boolean
		Get
			Return _HasChanges
		End Get
	End Property

	Private _WetterBezug As String = ""
	Public Property WetterBezug As String
		Get
			Return _WetterBezug
		End Get
		Set(Bezug As String)
			' The value is trimmed and then cut to 10 characters, the same limit ReadFromDatabase
			' applies with Left. For example, "  Tagesmittel " is trimmed to "Tagesmittel" (11
			' characters) and stored as "Tagesmitte".
			If Bezug.Trim.Length > 10 Then Bezug = Bezug.Trim.Substring(0, 10)
			' The comparison uses the trimmed value, so re-assigning the current text with extra
			' spaces does not set _HasChanges.
			If Is_Equal(WetterBezug, Bezug.Trim) Then Exit Property
			_HasChanges = True
			_WetterBezug = Bezug.Trim
		End Set
	End Property

	Private _WetterZeit As Date? = Nothing
	Public Property WetterZeit As Date?
		Get
			Return _WetterZeit
		End Get
		Set(Zeit As Date?)
			' All the nullable properties follow this pattern. Nothing is a valid value, and
			' assigning Nothing over a stored value counts as a change whenever Is_Equal reports a
			' difference.
			If Is_Equal(WetterZeit, Zeit) Then Exit Property
			_HasChanges = True
			_WetterZeit = Zeit
		End Set
	End Property

	Private _Temperatur As Double? = Nothing
	Public Property Temperatur As Double?
		Get
			Return _Temperatur
		End Get
		Set(Grad As Double?)
			If Is_Equal(Temperatur, Grad) Then Exit Property
			_HasChanges = True
			_Temperatur = Grad
		End Set
	End Property

	Private _TemperaturMin As Double? = Nothing
	Public Property TemperaturMin As Double?
		Get
			Return _TemperaturMin
		End Get
		Set(Grad As Double?)
			If Is_Equal(TemperaturMin, Grad) Then Exit Property
			_HasChanges = True
			_TemperaturMin = Grad
		End Set
	End Property

	Private _TemperaturMax As Double? = Nothing
	Public Property TemperaturMax As Double?
		Get
			Return _TemperaturMax
		End Get
		Set(Grad As Double?)
			If Is_Equal(TemperaturMax, Grad) Then Exit Property
			_HasChanges = True
			_TemperaturMax = Grad
		End Set
	End Property

	Private _Taupunkt As Double? = Nothing
	Public Property Taupunkt As Double?
		Get
			Return _Taupunkt
		End Get
		Set(Grad As Double?)
			If Is_Equal(Taupunkt, Grad) Then Exit Property
			_HasChanges = True
			_Taupunkt = Grad
		End Set
	End Property

	Private _Niederschlag As Double? = Nothing
	Public Property Niederschlag As Double?
		Get
			Return _Niederschlag
		End Get
		Set(Daten As Double?)
			If Is_Equal(Niederschlag, Daten) Then Exit Property
			_HasChanges = True
			_Niederschlag = Daten
		End Set
	End Property

	Private _Wind As Double? = Nothing
	Public Property Wind As Double?
		Get
			Return _Wind
		End Get
		Set(Daten As Double?)
			If Is_Equal(Wind, Daten) Then Exit Property
			_HasChanges = True
			_Wind = Daten
		End Set
	End Property

	Private _WindRichtung As Integer? = Nothing
	Public Property WindRichtung As Integer?
		Get
			Return _WindRichtung
		End Get
		Set(Daten As Integer?)
			If Is_Equal(WindRichtung, Daten) Then Exit Property
			_HasChanges = True
			_WindRichtung = Daten
		End Set
	End Property

	Private _WindMax As Double? = Nothing
	Public Property WindMax As Double?
		Get
			Return _WindMax
		End Get
		Set(Daten As Double?)
			If Is_Equal(WindMax, Daten) Then Exit Property
			_HasChanges = True
			_WindMax = Daten
		End Set
	End Property

	Private _WindMaxRichtung As Integer? = Nothing
	Public Property WindMaxRichtung As Integer?
		Get
			Return _WindMaxRichtung
		End Get
		Set(Daten As Integer?)
			If Is_Equal(WindMaxRichtung, Daten) Then Exit Property
			_HasChanges = True
			_WindMaxRichtung = Daten
		End Set
	End Property

	Private _Sonnenschein As Double? = Nothing
	Public Property Sonnenschein As Double?
		Get
			Return _Sonnenschein
		End Get
		Set(Stunden As Double?)
			If Is_Equal(Sonnenschein, Stunden) Then Exit Property
			_HasChanges = True
			_Sonnenschein = Stunden
		End Set
	End Property

	Private _Globalstrahlung As Double? = Nothing
	Public Property Globalstrahlung As Double?
		Get
			Return _Globalstrahlung
		End Get
		Set(Energie As Double?)
			If Is_Equal(Globalstrahlung, Energie) Then Exit Property
			_HasChanges = True
			_Globalstrahlung = Energie
		End Set
	End Property

	Private _Luftfeuchte As Integer? = Nothing
	Public Property Luftfeuchte As Integer?
		Get
			Return _Luftfeuchte
		End Get
		Set(Prozent As Integer?)
			If Is_Equal(Luftfeuchte, Prozent) Then Exit Property
			_HasChanges = True
			_Luftfeuchte = Prozent
		End Set
	End Property

	Private _Luftdruck As Double? = Nothing
	Public Property Luftdruck As Double?
		Get
			Return _Luftdruck
		End Get
		Set(Druck As Double?)
			If Is_Equal(Luftdruck, Druck) Then Exit Property
			_HasChanges = True
			_Luftdruck = Druck
		End Set
	End Property

	Private _Bedeckung As Integer? = Nothing
	Public Property Bedeckung As Integer?
		Get
			Return _Bedeckung
		End Get
		Set(Prozent As Integer?)
			If Is_Equal(Bedeckung, Prozent) Then Exit Property
			_HasChanges = True
			_Bedeckung = Prozent
		End Set
	End Property

	Private _Sichtweite As Integer? = Nothing
	Public Property Sichtweite As Integer?
		Get
			Return _Sichtweite
		End Get
		Set(Meter As Integer?)
			If Is_Equal(Sichtweite, Meter) Then Exit Property
			_HasChanges = True
			_Sichtweite = Meter
		End Set
	End Property

	Private _Wetterzustand As String = ""
	Public Property Wetterzustand As String
		Get
			Return _Wetterzustand
		End Get
		Set(Text As String)
			' Cut to 29 characters, matching the Left(…, 29) used when this column is loaded.
			If Text.Trim.Length > 29 Then Text = Text.Trim.Substring(0, 29)
			If Is_Equal(Wetterzustand, Text.Trim) Then Exit Property
			_HasChanges = True
			_Wetterzustand = Text.Trim
		End Set
	End Property

	Private _WetterIcon As String = ""
	Public Property WetterIcon As String
		Get
			Return _WetterIcon
		End Get
		Set(Text As String)
			' The limit is 20 characters, matching the load in ReadFromDatabase.
			If Text.Trim.Length > 20 Then Text = Text.Trim.Substring(0, 20)
			If Is_Equal(WetterIcon, Text.Trim) Then Exit Property
			_HasChanges = True
			_WetterIcon = Text.Trim
		End Set
	End Property

	Private _WetterStation As String = ""
	Public Property WetterStation As String
		Get
			Return _WetterStation
		End Get
		Set(Text As String)
			' The setter caps this at 255 characters, but ReadFromDatabase loads the column uncut.
			' A loaded value is therefore only shortened if it is assigned again.
			If Text.Trim.Length > 255 Then Text = Text.Trim.Substring(0, 255)
			If Is_Equal(WetterStation, Text.Trim) Then Exit Property
			_HasChanges = True
			_WetterStation = Text.Trim
		End Set
	End Property

	Private _WetterStationID As String = ""
	Public Property WetterStationID As String
		Get
			Return _WetterStationID
		End Get
		Set(Text As String)
			If Text.Trim.Length > 10 Then Text = Text.Trim.Substring(0, 10)
			If Is_Equal(WetterStationID, Text.Trim) Then Exit Property
			_HasChanges = True
			_WetterStationID = Text.Trim
		End Set
	End Property

	Private _WetterStationWMO As String = ""
	Public Property WetterStationWMO As String
		Get
			Return _WetterStationWMO
		End Get
		Set(Text As String)
			If Text.Trim.Length > 10 Then Text = Text.Trim.Substring(0, 10)
			If Is_Equal(WetterStationWMO, Text.Trim) Then Exit Property
			_HasChanges = True
			_WetterStationWMO = Text.Trim
		End Set
	End Property

	Private _WetterStationHoehe As Double? = Nothing
	Public Property WetterStationHoehe As Double?
		Get
			Return _WetterStationHoehe
		End Get
		Set(M As Double?)
			If Is_Equal(WetterStationHoehe, M) Then Exit Property
			_HasChanges = True
			_WetterStationHoehe = M
		End Set
	End Property

	Private _WetterStationLat As Double? = Nothing
	Public Property WetterStationLat As Double?
		Get
			Return _WetterStationLat
		End Get
		Set(Grad As Double?)
			If Is_Equal(WetterStationLat, Grad) Then Exit Property
			_HasChanges = True
			_WetterStationLat = Grad
		End Set
	End Property

	Private _WetterStationLon As Double? = Nothing
	Public Property WetterStationLon As Double?
		Get
			Return _WetterStationLon
		End Get
		Set(Grad As Double?)
			If Is_Equal(WetterStationLon, Grad) Then Exit Property
			_HasChanges = True
			_WetterStationLon = Grad
		End Set
	End Property

	Private _WetterStationDistanz As Integer? = Nothing
	Public Property WetterStationDistanz As Integer?
		Get
			Return _WetterStationDistanz
		End Get
		Set(M As Integer?)
			If Is_Equal(WetterStationDistanz, M) Then Exit Property
			_HasChanges = True
			_WetterStationDistanz = M
		End Set
	End Property

	Private _WetterMesstyp As String = ""
	Public Property WetterMesstyp As String
		Get
			Return _WetterMesstyp
		End Get
		Set(Text As String)
			' Cut to 12 characters, the same length applied on load.
			If Text.Trim.Length > 12 Then Text = Text.Trim.Substring(0, 12)
			If Is_Equal(WetterMesstyp, Text.Trim) Then Exit Property
			_HasChanges = True
			_WetterMesstyp = Text.Trim
		End Set
	End Property

	Private _WetterQuelle As String = ""
	Public Property WetterQuelle As String
		Get
			Return _WetterQuelle
		End Get
		Set(Text As String)
			' Like WetterStation, this is capped here but read in full from the database.
			If Text.Trim.Length > 255 Then Text = Text.Trim.Substring(0, 255)
			If Is_Equal(WetterQuelle, Text.Trim) Then Exit Property
			_HasChanges = True
			_WetterQuelle = Text.Trim
		End Set
	End Property

#Region "Konstruktor - Public Functions"
	''' <summary>
	''' Application is assigned first because ReadFromDatabase reads its Database members. The key
	''' goes straight into the backing field, which skips the setter's reload and flag logic; the
	''' explicit ReadFromDatabase call then does the single load.
	''' </summary>
	Public Sub New(ByVal Application As clsApplication, ByVal GUID_Daten As String)
		Me.Application = Application

		_GUID_Daten = FormatGUID_Std(GUID_Daten)

		' ReadFromDatabase clears the fields again itself. This call ensures the object is reset
		' before anything else runs.
		Call ClearData()
		Call ReadFromDatabase()
	End Sub

	''' <summary>
	''' Forces Store to write even when no setter saw a difference. An example is creating the row
	''' for a key that has none yet.
	''' </summary>
	Public Sub MarkAsChanged()
		_HasChanges = True
	End Sub

	''' <summary>
	''' Copies every field of a udtWetterData through the public setters, so trimming, shortening
	''' and the equality check apply. Text fields go through NZ with "" first, so a missing text
	''' arrives as an empty string rather than Nothing.
	''' </summary>
	Public Sub Uebernehmen(Daten As clsMultiBaseCSAPI.udtWetterData)
		WetterBezug = NZ(Daten.WetterBezug, "")
		WetterZeit = Daten.WetterZeit
		WetterIcon = NZ(Daten.WetterIcon, "")
		WetterMesstyp = NZ(Daten.WetterMesstyp, "")
		WetterQuelle = NZ(Daten.WetterQuelle, "")
		WetterStation = NZ(Daten.WetterStation, "")
		WetterStationID = NZ(Daten.WetterStationID, "")
		WetterStationWMO = NZ(Daten.WetterStationWMO, "")
		WetterStationHoehe = Daten.WetterStationHoehe
		WetterStationLat = Daten.WetterStationLat
		WetterStationLon = Daten.WetterStationLon
		WetterStationDistanz = Daten.WetterStationDistanz

		Wetterzustand = NZ(Daten.Wetterzustand, "")
		Temperatur = Daten.Temperatur
		TemperaturMin = Daten.TemperaturMin
		TemperaturMax = Daten.TemperaturMax
		Taupunkt = Daten.Taupunkt
		Niederschlag = Daten.Niederschlag
		Wind = Daten.Wind
		WindRichtung = Daten.WindRichtung
		WindMax = Daten.WindMax
		WindMaxRichtung = Daten.WindMaxRichtung
		Sonnenschein = Daten.Sonnenschein
		Globalstrahlung = Daten.Globalstrahlung
		Luftfeuchte = Daten.Luftfeuchte
		Luftdruck = Daten.Luftdruck
		Bedeckung = Daten.Bedeckung
		Sichtweite = Daten.Sichtweite

		' Without this call, taking over data identical to the current values would leave
		' _HasChanges False. Store would then skip the write, even if no row exists yet.
		Me.MarkAsChanged()
	End Sub

	''' <summary>
	''' Moves the current values to another key without reloading. An empty or blank key returns
	''' False and changes nothing. A key that GUID_Equal matches to the current one returns True
	''' without setting the flag.
	''' </summary>
	Public Function Change_GUID_Daten(ByVal NewGUID_Daten As String) As Boolean
		If NewGUID_Daten.Trim = "" Then Return False
		If GUID_Equal(NewGUID_Daten, _GUID_Daten) Then Return True

		' The new key is stored as given, not passed through FormatGUID_Std; the getter still
		' standardises it on read. Setting _HasChanges makes the next Store count rows under the
		' new key and INSERT the values there if none exist.
		_GUID_Daten = NewGUID_Daten
		_HasChanges = True

		Return True
	End Function

	''' <summary>
	''' Clearing first means every early exit leaves an empty object with _HasChanges False. The
	''' early exits are a missing connection, an empty key, or an empty result. Only the first
	''' returned row is used.
	''' </summary>
	Private Sub ReadFromDatabase()
		Call ClearData()

		If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
		If _GUID_Daten = "" Then Exit Sub

		' The connection is opened on demand and is not closed again here.
		If Application.Database.OLEDBConnection.State = ConnectionState.Closed Then Application.Database.OLEDBConnection.Open()

		' The key is formatted for this connection by FormatGUID. The query is run with the
		' application's current transaction passed in, the same one Store uses for its row count.
		Dim DS As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblDatenWetter WHERE GUID_Daten=" & FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

		If DS Is Nothing Then Exit Sub
		If DS.Tables.Count = 0 Then Exit Sub
		If DS.Tables(0).Rows.Count = 0 Then Exit Sub

		' Values are written to the backing fields directly. This keeps the setters' change
		' tracking out of the load, so loading never marks the object as changed.
		_WetterBezug = Left(NZ(DS.Tables(0).Rows(0).Item("WetterBezug"), "").ToString, 10)
		' NZ with Nothing as the fallback feeds a nullable Date; the next line handles the default
		' Date that can come out of it.
		_WetterZeit = NZ(DS.Tables(0).Rows(0).Item("WetterZeit"), Nothing)
		' NZ with Nothing can return the default Date instead of no value, and this line turns
		' that back into no time. The comparison with Date.MinValue does not depend on the current
		' culture.
		If _WetterZeit.HasValue AndAlso _WetterZeit.Value = Date.MinValue Then _WetterZeit = Nothing
		' DBValueToNullableDouble and DBValueToNullableInteger turn each column value into the
		' nullable type of its field.
		_Temperatur = DBValueToNullableDouble(DS.Tables(0).Rows(0).Item("Temperatur"))
		_TemperaturMin = DBValueToNullableDouble(DS.Tables(0).Rows(0).Item("TemperaturMin"))
		_TemperaturMax = DBValueToNullableDouble(DS.Tables(0).Rows(0).Item("TemperaturMax"))
		_Taupunkt = DBValueToNullableDouble(DS.Tables(0).Rows(0).Item("Taupunkt"))
		_Niederschlag = DBValueToNullableDouble(DS.Tables(0).Rows(0).Item("Niederschlag"))
		_Wind = DBValueToNullableDouble(DS.Tables(0).Rows(0).Item("Wind"))
		_WindRichtung = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("WindRichtung"))
		_WindMax = DBValueToNullableDouble(DS.Tables(0).Rows(0).Item("WindMax"))
		_WindMaxRichtung = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("WindMaxRichtung"))
		_Sonnenschein = DBValueToNullableDouble(DS.Tables(0).Rows(0).Item("Sonnenschein"))
		_Globalstrahlung = DBValueToNullableDouble(DS.Tables(0).Rows(0).Item("Globalstrahlung"))
		_Luftfeuchte = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Luftfeuchte"))
		_Luftdruck = DBValueToNullableDouble(DS.Tables(0).Rows(0).Item("Luftdruck"))
		_Bedeckung = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Bedeckung"))
		_Sichtweite = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Sichtweite"))
		_Wetterzustand = Left(NZ(DS.Tables(0).Rows(0).Item("Wetterzustand"), "").ToString, 29)
		_WetterIcon = Left(NZ(DS.Tables(0).Rows(0).Item("WetterIcon"), "").ToString, 20)
		' WetterStation and WetterQuelle are read without Left, unlike the other text columns.
		_WetterStation = NZ(DS.Tables(0).Rows(0).Item("WetterStation"), "").ToString
		_WetterStationID = Left(NZ(DS.Tables(0).Rows(0).Item("WetterStationID"), "").ToString, 10)
		_WetterStationWMO = Left(NZ(DS.Tables(0).Rows(0).Item("WetterStationWMO"), "").ToString, 10)
		_WetterStationHoehe = DBValueToNullableDouble(DS.Tables(0).Rows(0).Item("WetterStationHoehe"))
		_WetterStationLat = DBValueToNullableDouble(DS.Tables(0).Rows(0).Item("WetterStationLat"))
		_WetterStationLon = DBValueToNullableDouble(DS.Tables(0).Rows(0).Item("WetterStationLon"))
		_WetterStationDistanz = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("WetterStationDistanz"))
		_WetterMesstyp = Left(NZ(DS.Tables(0).Rows(0).Item("WetterMesstyp"), "").ToString, 12)
		_WetterQuelle = NZ(DS.Tables(0).Rows(0).Item("WetterQuelle"), "").ToString

		' Reached only when a row was found, so a fresh load always ends with no pending changes.
		_HasChanges = False
	End Sub

	''' <summary>
	''' Resets every weather field to its declared default: "" for text and Nothing for the nullable
	''' values. The key and Application are left alone, so a reload after ClearData still knows
	''' which row to fetch.
	''' </summary>
	Private Sub ClearData()
		_WetterBezug = ""
		_WetterZeit = Nothing
		_Temperatur = Nothing
		_TemperaturMin = Nothing
		_TemperaturMax = Nothing
		_Taupunkt = Nothing
		_Niederschlag = Nothing
		_Wind = Nothing
		_WindRichtung = Nothing
		_WindMax = Nothing
		_WindMaxRichtung = Nothing
		_Sonnenschein = Nothing
		_Globalstrahlung = Nothing
		_Luftfeuchte = Nothing
		_Luftdruck = Nothing
		_Bedeckung = Nothing
		_Sichtweite = Nothing
		_Wetterzustand = ""
		_WetterIcon = ""
		_WetterStation = ""
		_WetterStationID = ""
		_WetterStationWMO = ""
		_WetterStationHoehe = Nothing
		_WetterStationLat = Nothing
		_WetterStationLon = Nothing
		_WetterStationDistanz = Nothing
		_WetterMesstyp = ""
		_WetterQuelle = ""

		_HasChanges = False
	End Sub
#End Region

#Region "Public Functions"
	''' <summary>
	''' Returns False when there is no connection or no key. Returns True without writing when
	''' nothing changed. Otherwise it builds one INSERT or UPDATE with the columns in the same order
	''' in both branches, executes it, and reports whether any row was affected.
	''' </summary>
	Public Function Store(Optional ByVal UpdateChangeDate As Boolean = True) As Boolean
		Dim Statement As StringBuilder = New StringBuilder
		Dim datNull As String

		If Application.Database.OLEDBConnection Is Nothing Then Return False
		If _HasChanges = False Then Return True
		If _GUID_Daten = "" Then Return False

		' A WetterZeit with a value is rendered by FormatDate for this connection. Without one,
		' the literal NULL is written. The same datNull text is used by both the INSERT and the
		' UPDATE.
		If IsDate(_WetterZeit) Then
			datNull = FormatDate(_WetterZeit, Application.Database.OLEDBConnection, False)
		Else
			datNull = "NULL"
		End If

		' The DCount runs with the key formatted exactly as in the WHERE clause below and inside
		' the same transaction. Zero rows selects the INSERT, which is the only branch that writes
		' GUID_Daten itself.
		If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDatenWetter", "GUID_Daten=" & FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) = 0 Then
			Statement.Append("INSERT INTO tblDatenWetter (")

			Statement.Append("GUID_Daten,")
			Statement.Append("WetterBezug,WetterZeit,")
			Statement.Append("Temperatur,TemperaturMin,TemperaturMax,Taupunkt,Niederschlag,")
			Statement.Append("Wind,WindRichtung,WindMax,WindMaxRichtung,")
			Statement.Append("Sonnenschein,Globalstrahlung,Luftfeuchte,Luftdruck,Bedeckung,Sichtweite,")
			Statement.Append("Wetterzustand,WetterIcon,")
			Statement.Append("WetterStation,WetterStationID,WetterStationWMO,")
			Statement.Append("WetterStationHoehe,WetterStationLat,WetterStationLon,WetterStationDistanz,")
			Statement.Append("WetterMesstyp,WetterQuelle")

			Statement.Append(") VALUES (")

			Statement.Append(FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True) & ",")
			Statement.Append(FormatValue(_WetterBezug, True, True, "", Nothing, False, False, False) & "," & datNull & ",")
			' Decimal values are turned to text with the current culture, and any comma is swapped
			' for a dot. For example, 12.5 under a German culture gives "12,5", which becomes
			' "12.5". A nullable with no value gives "" from ToString, and that empty text is what
			' FormatValue receives.
			Statement.Append(FormatValue(_Temperatur.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) & "," & FormatValue(_TemperaturMin.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) & "," & FormatValue(_TemperaturMax.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) & "," &
							 FormatValue(_Taupunkt.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) & "," & FormatValue(_Niederschlag.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) & ",")
			' WindRichtung and WindMaxRichtung are integers, so their text never holds a decimal
			' comma and needs no Replace.
			Statement.Append(FormatValue(_Wind.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) & "," & FormatValue(_WindRichtung.ToString, False, True, "", Nothing, False, False, False) & "," & FormatValue(_WindMax.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) & "," & FormatValue(_WindMaxRichtung.ToString, False, True, "", Nothing, False, False, False) & ",")
			' Luftfeuchte, Bedeckung and Sichtweite are integers as well and are passed without
			' Replace. The Double fields around them get the comma swap.
			Statement.Append(FormatValue(_Sonnenschein.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) & "," & FormatValue(_Globalstrahlung.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) & "," & FormatValue(_Luftfeuchte.ToString, False, True, "", Nothing, False, False, False) & "," & FormatValue(_Luftdruck.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) & "," &
							 FormatValue(_Bedeckung.ToString, False, True, "", Nothing, False, False, False) & "," & FormatValue(_Sichtweite.ToString, False, True, "", Nothing, False, False, False) & ",")
			Statement.Append(FormatValue(_Wetterzustand, True, True, "", Nothing, False, False, False) & "," & FormatValue(_WetterIcon, True, True, "", Nothing, False, False, False) & ",")
			Statement.Append(FormatValue(_WetterStation, True, True, "", Nothing, False, False, False) & "," & FormatValue(_WetterStationID, True, True, "", Nothing, False, False, False) & "," & FormatValue(_WetterStationWMO, True, True, "", Nothing, False, False, False) & ",")
			Statement.Append(FormatValue(_WetterStationHoehe.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) & "," & FormatValue(_WetterStationLat.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) & "," & FormatValue(_WetterStationLon.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) & "," & FormatValue(_WetterStationDistanz.ToString, False, True, "", Nothing, False, False, False) & ",")
			Statement.Append(FormatValue(_WetterMesstyp, True, True, "", Nothing, False, False, False) & "," & FormatValue(_WetterQuelle, True, True, "", Nothing, False, False, False))

			Statement.Append(")")
			Application.NetObjects.Query.InitQuery(Statement.ToString)
		Else
			' The UPDATE sets every column except GUID_Daten, which only appears in the WHERE
			' clause.
			Statement.Append("UPDATE tblDatenWetter SET ")

			Statement.Append("WetterBezug=" & FormatValue(_WetterBezug, True, True, "", Nothing, False, False, False) & ",WetterZeit=" & datNull & ",")
			Statement.Append("Temperatur=" & FormatValue(_Temperatur.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) & ",TemperaturMin=" & FormatValue(_TemperaturMin.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) &
							 ",TemperaturMax=" & FormatValue(_TemperaturMax.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) & ",Taupunkt=" & FormatValue(_Taupunkt.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) &
							 ",Niederschlag=" & FormatValue(_Niederschlag.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) & ",")
			Statement.Append("Wind=" & FormatValue(_Wind.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) & ",WindRichtung=" & FormatValue(_WindRichtung.ToString, False, True, "", Nothing, False, False, False) & ",WindMax=" & FormatValue(_WindMax.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) &
							 ",WindMaxRichtung=" & FormatValue(_WindMaxRichtung.ToString, False, True, "", Nothing, False, False, False) & ",")
			Statement.Append("Sonnenschein=" & FormatValue(_Sonnenschein.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) & ",Globalstrahlung=" & FormatValue(_Globalstrahlung.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) &
							 ",Luftfeuchte=" & FormatValue(_Luftfeuchte.ToString, False, True, "", Nothing, False, False, False) & ",Luftdruck=" & FormatValue(_Luftdruck.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) &
							 ",Bedeckung=" & FormatValue(_Bedeckung.ToString, False, True, "", Nothing, False, False, False) & ",Sichtweite=" & FormatValue(_Sichtweite.ToString, False, True, "", Nothing, False, False, False) & ",")
			Statement.Append("Wetterzustand=" & FormatValue(_Wetterzustand, True, True, "", Nothing, False, False, False) & ",WetterIcon=" & FormatValue(_WetterIcon, True, True, "", Nothing, False, False, False) & ",")
			Statement.Append("WetterStation=" & FormatValue(_WetterStation, True, True, "", Nothing, False, False, False) & ",WetterStationID=" & FormatValue(_WetterStationID, True, True, "", Nothing, False, False, False) &
							 ",WetterStationWMO=" & FormatValue(_WetterStationWMO, True, True, "", Nothing, False, False, False) & ",")
			Statement.Append("WetterStationHoehe=" & FormatValue(_WetterStationHoehe.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) & ",WetterStationLat=" & FormatValue(_WetterStationLat.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) &
							 ",WetterStationLon=" & FormatValue(_WetterStationLon.ToString.Replace(",", "."), False, True, "", Nothing, False, False, False) & ",WetterStationDistanz=" & FormatValue(_WetterStationDistanz.ToString, False, True, "", Nothing, False, False, False) & ",")
			Statement.Append("WetterMesstyp=" & FormatValue(_WetterMesstyp, True, True, "", Nothing, False, False, False) & ",WetterQuelle=" & FormatValue(_WetterQuelle, True, True, "", Nothing, False, False, False))

			' The key is formatted here exactly as in the DCount and in ReadFromDatabase, so all
			' three address the same row.
			Statement.Append(" WHERE GUID_Daten=" & FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True))
			Application.NetObjects.Query.InitQuery(Statement.ToString)
		End If

		' Success means at least one affected row. If no row was affected, Store returns False and
		' _HasChanges stays True, so a later Store tries the write again.
		If Application.NetObjects.Query.ExecuteNonQuery > 0 Then
			If UpdateChangeDate Then
				' When UpdateChangeDate is True, the change date of the rows with this key in
				' tblDaten and tblTrash is updated too. Passing False skips both calls but still
				' clears the flag.
				Call clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblDaten, _GUID_Daten, "")
				Call clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblTrash, _GUID_Daten, "")
			End If

			_HasChanges = False
		Else
			Return False
		End If

		Return True
	End Function
#End Region
End Class
