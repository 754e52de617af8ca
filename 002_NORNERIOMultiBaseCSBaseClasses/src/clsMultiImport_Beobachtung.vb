' Holds one observation record being gathered for transfer into a MultiBase database, together
' with its lists of detail values and counts and a lazily built clsMultiImport_Zusatz. Callers
' construct it with a clsApplication, which every lookup and conversion goes through, then fill it
' through setters that trim and cut strings to fixed lengths and through parsers such as
' SetNewAnzahl and the SetNewFundpunkt family. The location setters share the single Fundpunkt
' object held by Application.NetObjects, so each one loads it and copies its results straight
' away. Date, month and year are kept consistent with each other, and each of the three species
' marker methods clears the other two markers. ClearData resets the record, and every constructor
' runs it before assigning identity values.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Diagnostics.CodeAnalysis

''' <summary>
''' Klasse zum Übertragen von Daten in eine DB
''' </summary>
Public Class clsMultiImport_Beobachtung
    ''' <summary>
    ''' Cache for the Zusatz property. It is rebuilt whenever it belongs to a different GUID_Daten,
    ''' and ClearData drops it.
    ''' </summary>
    Private _Zusatz As clsMultiImport_Zusatz = Nothing
	''' <summary>
	''' Identity of this record. Each constructor sets it after ClearData has emptied it, and it is
	''' passed on to clsMultiImport_Zusatz.
	''' </summary>
	Private _GUID_Daten As String = ""

    ''' <summary>
    ''' GUID fields are stored in two ways: some setters format on write, while others only trim.
    ''' Every getter applies FormatGUID_Std on read, so callers see one form either way.
    ''' </summary>
    Private _GUID_User As String = ""
    Private _GUID_Group As String = ""
    Private _GUID_Ort As String = ""
    Private _GUID_Kasten As String = ""
    Private _GUID_Beobachter As String = ""
    Private _GUID_Bestimmer As String = ""
	Private _GUID_GeprueftVon As String = ""
    Private _GUID_Herkunft As String = ""
	Private _GUID_Sammlung As String = ""
	Private _GUID_Datenbankherkunft As String = ""
	Private _GUID_Literatur As String = ""
    Private _GUID_Atlas As String = ""
    Private _GUID_Import As String = ""

    Private _ID_Kategorie As Integer = 0
    ''' <summary>
    ''' Written by the ID_Art setter and by SetID_Art. It is also written by the three marker
    ''' methods, which fetch an ID for the category through Application.NetObjects.Functions.
    ''' </summary>
    Private _ID_Art As Integer = 0
    ''' <summary>
    ''' Kennzeichnung einer Beobachtungsdaten-Datenbank um zu erkennen, welche Daten bereits in einem vorherigen Import in eine MultiBase-Datenbank
    ''' übertragen wurden
    ''' </summary>
	Private _DBHerkunft As String = ""
    Private _Ortsbezeichnung As String = ""
	Private _Geprueft_Info As String = ""
	Private _Zentrale As String = ""
	Private _Datum_GeprueftAm As Date? = Nothing
	''' <summary>
	''' Datum, Monat and Jahr are linked. Setting Datum overwrites both others, and setting either
	''' of the others drops Datum when it no longer matches.
	''' </summary>
	Private _Datum As Date? = Nothing
	Private _Monat As Integer? = Nothing
	Private _Jahr As Integer? = Nothing

	Private _AnzahlDetails As String = ""
	''' <summary>
	''' A StringBuilder lets Add_Bemerkung and Add_Leerzeile_Bemerkung append. The Bemerkung getter
	''' trims the whole text on read.
	''' </summary>
	Private _Bemerkung As New Text.StringBuilder
    Private _Merkmal As String = ""
    Private _Raster As String = ""
    Private _LAEARaster As String = ""
    Private _Biotop As String = ""
    Private _ReferenzNr As String = ""
    Private _Flag_Basisort As Boolean = False
	''' <summary>
	''' Stored untrimmed by its setter and trimmed only on read.
	''' </summary>
	Private _sDBHerkunft As String = ""
    Private _Quelle As String = ""
    Private _Ringnummer As String = ""
    Private _RingnummerText As String = ""
    Private _Ringserie As String = ""
    Private _Qualitaet As String = ""
    Private _Schicht As String = ""
    Private _Deckungsgrad As String = ""
    Private _Atlas As String = ""

    Private _Region As String = ""

    Private _Erfassungsname As String = ""

    ''' <summary>
    ''' Free text for a dummy species. The ID_Art setter clears it unless the new ID still counts as
    ''' a dummy species.
    ''' </summary>
    Private _Detail_DummyArt As String = ""

    ''' <summary>
    ''' Every lookup in this class goes through Application, so it must be set before any Set method
    ''' or Zusatz is used. Each constructor sets it first.
    ''' </summary>
    Property Application As clsApplication = Nothing
    ''' <summary>
    ''' The list reference is fixed, but its contents are filled by Add_Detail and Add_Anzahl and
    ''' emptied by ClearData.
    ''' </summary>
    Public ReadOnly Property Details As New List(Of clsMultiImport_Detail)
    Public ReadOnly Property Anzahlen As New List(Of clsMultiImport_Anzahl)

	''' <summary>
	''' Backing integers for the enum-typed properties below. Both views share this storage, so
	''' writing the enum or the ID changes the other.
	''' </summary>
	Property ID_Nachweissicherheit As Integer = 0
	Property ID_Nachweissicherheit_Erst As Integer = 0
	Property ID_AddIn As Integer = 0
	Property ID_FundTyp As Integer = 0
	Property ID_GenauigkeitDatum As Integer = 0
	Property ID_GenauigkeitAnzahl As Integer = 0

    Property ID_Daten As Integer = 0
    Property ID_Alter As Integer = 0
    Property ID_Toleranz As Integer = 0
    Property ID_Qualitaet As Integer = 0
    Property ID_Verhalten As Integer = 0
    Property ID_Reproduktion As Integer = 0
    Property ID_Habitat As Integer = 0
    Property ID_Material As Integer = 0
    Property ID_Besatz As Integer = 0
    Property ID_Revierstatus As Integer = 0
    Property ID_Einheit As Integer = 0
    Property ID_Verwendung As Integer = 0
    Property ID_Herausgabegenauigkeit As Integer = 0
    Property ID_Quartiertyp As Integer = 0
    Property ID_Stadium As Integer = 0
    Property ID_Substratzustand As Integer = 0
    Property ID_Traegerbaum As Integer = 0
    Property ID_Nachweistyp As Integer = 0
    Property ID_Wuchsstelle As Integer = 0
    Property ID_Substrat As Integer = 0
    Property ID_Schicht As Integer = 0
    Property ID_Deckungsgrad As Integer = 0

    Property Vector_Grad As Integer? = Nothing
    Property Vector_Meter As Integer? = Nothing

    Property AnzahlMax As Integer? = Nothing
    Property AnzahlMin As Integer? = Nothing
    Property Hoehe As Integer? = Nothing
    ''' <summary>
    ''' The 0 initial values do not survive construction: each constructor calls ClearData, which
    ''' sets MTB, MTBQ, LAEACellCode and LAEA1CellCode to Nothing.
    ''' </summary>
    Property MTB As Integer? = 0
    Property LAEACellCode As Integer? = 0
    Property LAEA1CellCode As Integer? = 0
    Property MTBQ As Integer? = 0

    ''' <summary>
    ''' Written only by the SetNewFundpunkt methods from the shared Fundpunkt object. ClearData
    ''' resets them to 0.
    ''' </summary>
    Property xWGS84 As Double = 0
    Property yWGS84 As Double = 0

    Property RefID As Integer = 0

    Property Flag As Boolean = False
    Property Flag_Export As Boolean = False
    Property Flag_Filter As Boolean = False

    Property AnzahlMaennlich As Integer? = Nothing
    Property AnzahlWeiblich As Integer? = Nothing
    Property AnzahlJuvenil As Integer? = Nothing
    Property AnzahlAdult As Integer? = Nothing
    Property AnzahlNichtBluehend As Integer? = Nothing
    Property AnzahlBluehend As Integer? = Nothing
    Property Allochthonie As Boolean = False
    Property Flag_LastImport As Boolean = False
    Property Flag_Service As Boolean = False
    Property Flag_Aggregiert As Boolean = False

    ''' <summary>
    ''' Beobachtungsdaten sind Negativnachweise --> ID entpricht dem entsprechenden Eintrag in der Tabelle tartArtNegativnachweis
    ''' </summary>
    Property ID_Art_Negativnachweis As Integer = 0
    ''' <summary>
    ''' Beobachtungsdaten sind Dummyarten --> ID entpricht dem Eintrag in der Tabelle tartArtDummy für die entsprechende Dummy-Art
    ''' </summary>
    Property ID_Art_NichtKartiert As Integer = 0


    Property LenUnterarm As Double? = Nothing
    Property Len5Finger As Double? = Nothing
    Property LenDaumen As Double? = Nothing
    Property Masse As Double? = Nothing
    Property AnzahlTFJuvenil As Integer? = Nothing
    Property AnzahlTFAdult As Integer? = Nothing
    Property AnzahlGeschJuvenil As Integer? = Nothing
    Property AnzahlGeschAdult As Integer? = Nothing
    Property AnzahlGeschGesamt As Integer? = Nothing
    Property AnzahlWFWeibl As Integer? = Nothing
    Property AnzahlWFMaennl As Integer? = Nothing
    Property Anzahl_1 As Integer? = Nothing
    Property Anzahl_2 As Integer? = Nothing
    Property Anzahl_3 As Integer? = Nothing
    Property Anzahl_4 As Integer? = Nothing
    Property Anzahl_5 As Integer? = Nothing
    Property Anzahl_6 As Integer? = Nothing
    Property Anzahl_7 As Integer? = Nothing
    Property Anzahl_8 As Integer? = Nothing
    Property Anzahl_9 As Integer? = Nothing
    Property Anzahl_10 As Integer? = Nothing
    Property Anzahl_11 As Integer? = Nothing
    Property Anzahl_12 As Integer? = Nothing
    Property Masse_kg_gesamt As Double? = Nothing

    Public ReadOnly Property Zusatz As clsMultiImport_Zusatz
        Get

            ' Built on first read from Application and the current _GUID_Daten. If the cached
            ' object holds a different GUID, compared through GUID_Equal, a fresh one replaces it,
            ' so the returned object always matches _GUID_Daten at the time of the read.
            If _Zusatz Is Nothing Then
                _Zusatz = New clsMultiImport_Zusatz(Application, _GUID_Daten)
            Else
                If GUID_Equal(_GUID_Daten, _Zusatz.GUID_Daten) = False Then
                    _Zusatz = New clsMultiImport_Zusatz(Application, _GUID_Daten)
                End If
            End If
            
            Return _Zusatz

        End Get
    End Property

    Public ReadOnly Property GUID_Daten As String
        Get
            ' Formatted on every read, while the stored value keeps whatever form the constructor
            ' received.
            Return FormatGUID_Std(_GUID_Daten)
        End Get
    End Property

    Public Property GUID_Group As String
        Get
            Return FormatGUID_Std(_GUID_Group)
        End Get
        Set(value As String)
            ' Formatted on write and again on read. The value must not be Nothing, because Trim is
            ' called on it directly.
            _GUID_Group = FormatGUID_Std(value.Trim)
        End Set
    End Property

    Public ReadOnly Property GUID_Ort As String
        Get
            ' Read-only here. SetGUID_Ort writes it together with Flag_Basisort and stores it
            ' unformatted.
            Return FormatGUID_Std(_GUID_Ort)
        End Get
    End Property


    Public Property GUID_Kasten As String
        Get
            Return FormatGUID_Std(_GUID_Kasten)
        End Get
        Set(value As String)
            _GUID_Kasten = FormatGUID_Std(value.Trim)
        End Set
    End Property


    Public ReadOnly Property Flag_Basisort As Boolean
        Get
            Return _Flag_Basisort
        End Get
    End Property


    Public Property GUID_Import As String
        Get
            Return FormatGUID_Std(_GUID_Import)
        End Get
        Set(value As String)
            _GUID_Import = FormatGUID_Std(value.Trim)
        End Set
    End Property

    Public Property Nachweissicherheit As clsEnums.eNachweissicherheit
		Get
			' SetNewAnzahl also writes ID_Nachweissicherheit when the count text holds c1, c2 or
			' c3.
			Return ID_Nachweissicherheit
		End Get
		Set(value As clsEnums.eNachweissicherheit)
			ID_Nachweissicherheit = value
		End Set
	End Property

    Public Property Nachweissicherheit_Erstbewertung As clsEnums.eNachweissicherheit
        Get
            Return ID_Nachweissicherheit_Erst
        End Get
        Set(value As clsEnums.eNachweissicherheit)
            ID_Nachweissicherheit_Erst = value
        End Set
    End Property

    Public Property AddIn As clsEnums.eAddInType
		Get
			Return ID_AddIn
		End Get
		Set(value As clsEnums.eAddInType)
			ID_AddIn = value
		End Set
	End Property

	Public Property FundTyp As clsEnums.eFundTyp
		Get
			Return ID_FundTyp
		End Get
		Set(value As clsEnums.eFundTyp)
			ID_FundTyp = value
		End Set
	End Property

	Public Property GenauigkeitAnzahl As clsEnums.eGenauigkeit_Anzahl
		Get
			Return ID_GenauigkeitAnzahl
		End Get
		Set(value As clsEnums.eGenauigkeit_Anzahl)
			ID_GenauigkeitAnzahl = value
		End Set
	End Property


	Public Property ID_Kategorie As clsEnums.eKategorie
		Get
			' Enum view of _ID_Kategorie, which SetID_Art and the marker methods also write.
			Return _ID_Kategorie
		End Get
		Set(value As clsEnums.eKategorie)
			_ID_Kategorie = value
		End Set
	End Property

    ''' <summary>
    ''' Marks the record as a dummy species of the given category. The species ID comes from
    ''' Get_ID_Art_DummyArt and DummyArt is kept as free text. Both other marker IDs are zeroed, so
    ''' only this marker is set.
    ''' </summary>
    Public Sub SetDummyArt(ID_Kategorie As Integer, DummyArt As String)
        _ID_Art = Application.NetObjects.Functions.Get_ID_Art_DummyArt(ID_Kategorie)
        _ID_Kategorie = ID_Kategorie
        _Detail_DummyArt = DummyArt
        ID_Art_Negativnachweis = 0
        ID_Art_NichtKartiert = 0
    End Sub

    ''' <summary>
    ''' Same pattern for NichtKartiert. The species ID comes from Get_ID_Art_NichtKartiert, and the
    ''' parameter shadows the property, so it is stored through Me. The dummy text and the
    ''' Negativnachweis marker are cleared.
    ''' </summary>
    Public Sub SetNichtKartiert(ID_Kategorie As Integer, ID_Art_NichtKartiert As Integer)
            _ID_Art = Application.NetObjects.Functions.Get_ID_Art_NichtKartiert(ID_Kategorie)
            _ID_Kategorie = ID_Kategorie
            Me.ID_Art_NichtKartiert = ID_Art_NichtKartiert
            ID_Art_Negativnachweis = 0
            _Detail_DummyArt = ""
    End Sub

    ''' <summary>
    ''' Same pattern for a Negativnachweis. The species ID comes from Get_ID_Art_NegativNachweis,
    ''' the parameter is kept in ID_Art_Negativnachweis, and the other two markers are cleared.
    ''' </summary>
    Public Sub SetNegativnachweis(ID_Kategorie As Integer, ID_Art_Negativnachweis As Integer)
        _ID_Art = Application.NetObjects.Functions.Get_ID_Art_NegativNachweis(ID_Kategorie)
        _ID_Kategorie = ID_Kategorie
        Me.ID_Art_Negativnachweis = ID_Art_Negativnachweis
        ID_Art_NichtKartiert = 0
        _Detail_DummyArt = ""
    End Sub


	Public Property ID_Art As Integer
		Get
			Return _ID_Art
		End Get
		Set(value As Integer)
			_ID_Art = value
            ' A direct set leaves the category and the marker IDs as they are. Only the dummy text
            ' is cleared, and only when IsDummyArt, judged on the new ID, is False.
            If IsDummyArt = False Then
                _Detail_DummyArt = ""
            End If
        End Set
	End Property
    ''' <summary>
    ''' Sets the species and takes its category from ArtData, so New_ID_Art must be known there.
    ''' Unlike the ID_Art setter, it leaves Detail_DummyArt untouched.
    ''' </summary>
    Public Sub SetID_Art(New_ID_Art As Integer)
        _ID_Art = New_ID_Art
        _ID_Kategorie = Application.NetObjects.ArtData.ArtData(New_ID_Art).ID_Kategorie
    End Sub


	Public Property GUID_Beobachter As String
		Get
			Return FormatGUID_Std(_GUID_Beobachter)
		End Get
		Set(value As String)
            ' Stored trimmed but unformatted, after NZ with an empty default, and the getter
            ' formats on each read. The same handling applies to the GUID properties down to
            ' GUID_Literatur.
            _GUID_Beobachter = NZ(value, "").Trim
		End Set
	End Property

	Public Property GUID_GeprueftVon As String
		Get
			Return FormatGUID_Std(_GUID_GeprueftVon)
		End Get
		Set(value As String)
            _GUID_GeprueftVon = (NZ(value, "")).Trim
		End Set
	End Property


    Public Property GUID_Herkunft As String
        Get
            Return FormatGUID_Std(_GUID_Herkunft)
        End Get
		Set(value As String)
            _GUID_Herkunft = (NZ(value, "")).Trim
		End Set
	End Property

    Public Property GUID_Bestimmer As String
        Get
            Return FormatGUID_Std(_GUID_Bestimmer)
        End Get
		Set(value As String)
            _GUID_Bestimmer = (NZ(value, "")).Trim
        End Set
	End Property

	Public Property GUID_Sammlung As String
		Get
			Return FormatGUID_Std(_GUID_Sammlung)
		End Get
		Set(value As String)
            _GUID_Sammlung = (NZ(value, "")).Trim
        End Set
	End Property

	Public Property GUID_Datenbankherkunft As String
		Get
			Return FormatGUID_Std(_GUID_Datenbankherkunft)
		End Get
		Set(value As String)
            _GUID_Datenbankherkunft = (NZ(value, "")).Trim
        End Set
	End Property
	Public Property GUID_Literatur As String
		Get
			Return FormatGUID_Std(_GUID_Literatur)
		End Get
		Set(value As String)
            _GUID_Literatur = (NZ(value, "")).Trim
        End Set
	End Property
	
    Public ReadOnly Property IsDummyArt() As Boolean
        Get
            ' Both checks look only at the current ID_Art through clsGlobalFunctions, not at the
            ' marker IDs.
            Return clsGlobalFunctions.IsDummyArt(ID_Art)
        End Get
    End Property

    Public ReadOnly Property IsNegativnachweis() As Boolean
        Get
            Return clsGlobalFunctions.IsNegativnachweis(ID_Art)
        End Get
    End Property

	Public Property GUID_Atlas As String
		Get
			Return FormatGUID_Std(_GUID_Atlas)
		End Get
		Set(value As String)
			' Only trimmed on write, with FormatGUID_Std applied on read. The value must not be
			' Nothing.
			_GUID_Atlas = value.Trim
		End Set
	End Property

	Public Property Ortsbezeichnung As String
		Get
			Return _Ortsbezeichnung.Trim
		End Get
		Set(value As String)
			_Ortsbezeichnung = value.Trim
            ' Trimming comes before the cut, so the 255-character limit counts only the inner text
            ' and surrounding blanks never use it up.
            If _Ortsbezeichnung.Length > 255 Then _Ortsbezeichnung = _Ortsbezeichnung.Substring(0, 255)
        End Set
	End Property


	Public Property Zentrale As String
		Get
			Return _Zentrale.Trim
		End Get
		Set(value As String)
			_Zentrale = value.Trim
            ' The limit here is 5 characters, so "  ABCDEFG " is stored as "ABCDE". Ringserie
            ' below follows the same rule.
            If _Zentrale.Length > 5 Then _Zentrale = _Zentrale.Substring(0, 5)
        End Set
	End Property

	Public Property Ringserie As String
		Get
			Return _Ringserie.Trim
		End Get
		Set(value As String)
			_Ringserie = value.Trim
            If _Ringserie.Length > 5 Then _Ringserie = _Ringserie.Substring(0, 5)
        End Set
	End Property

	Public Property RingnummerText As String
		Get
			Return _RingnummerText.Trim
		End Get
		Set(value As String)
			_RingnummerText = value.Trim
            If _RingnummerText.Length > 255 Then _RingnummerText = _RingnummerText.Substring(0, 255)
        End Set
	End Property

	Public Property Region As String
		Get
			' Returned as stored, since the setter has already trimmed it.
			Return _Region
		End Get
		Set(value As String)
			_Region = value.Trim
            If _Region.Length > 255 Then _Region = _Region.Substring(0, 255)
        End Set
	End Property

	Public ReadOnly Property MTBQ_Text() As String
		Get
			' MTBQ values 1 to 4 map to these labels, so MTBQ 3 gives "SW". A value of 0, Nothing
			' or any other number falls to Case Else and gives an empty string.
			Select Case MTBQ
				Case 1
					Return "NW"
				Case 2
					Return "NO"
				Case 3
					Return "SW"
				Case 4
					Return "SO"
				Case Else
					Return ""
			End Select
		End Get
	End Property


	Public Property Datum_GeprueftAm As Date?
		Get
			Return _Datum_GeprueftAm
		End Get
		Set(value As Date?)
            _Datum_GeprueftAm = value
        End Set
	End Property

	Public Property Datum As Date?
		Get
			Return _Datum
		End Get
		Set(value As Date?)
			_Datum = value

			' Dates before the year 1753 are dropped. For example, 1700-05-01 leaves Datum, Monat
			' and Jahr all Nothing.
			If _Datum Is Nothing = False Then
				If _Datum.Value.Year < 1753 Then
					_Datum = Nothing
				End If
			End If

			' Month and year are always derived from the stored date, so setting Datum after Monat
			' or Jahr overwrites them. Set Datum first when the separate values are meant to
			' stand.
			If _Datum Is Nothing = False Then
				_Monat = _Datum.Value.Month
				_Jahr = _Datum.Value.Year
			Else
				_Monat = Nothing
				_Jahr = Nothing
			End If
		End Set
	End Property

	Public Property Monat As Integer?
		Get
			Return _Monat
		End Get
		Set(value As Integer?)
			_Monat = value

			' A differing month clears the date but keeps Jahr. With Datum 2020-06-15, Monat = 7
			' leaves Datum Nothing, Monat 7 and Jahr 2020. Setting Nothing keeps the date, because
			' the comparison then yields Nothing, which If treats as False.
			If _Datum Is Nothing = False Then
				If _Datum.Value.Month <> _Monat Then
					_Datum = Nothing
				End If
			End If
		End Set
	End Property

	Public Property Jahr As Integer?
		Get
			Return _Jahr
		End Get
		Set(value As Integer?)
			_Jahr = value

			' The same rule applies to the year. With Datum 2020-06-15, Jahr = 2021 clears Datum
			' and keeps Monat 6.
			If _Datum Is Nothing = False Then
				If _Datum.Value.Year <> _Jahr Then
					_Datum = Nothing
				End If
			End If
		End Set
	End Property

	Public Property AnzahlDetails As String
		Get
			Return _AnzahlDetails
		End Get
		Set(value As String)
            ' Square brackets become round ones before trimming and the 255-character cut, so "[3]
            ' Nester" becomes "(3) Nester". The value must not be Nothing.
            value = value.Replace("[", "(")
            value = value.Replace("]", ")")
			_AnzahlDetails = value.Trim
            If _AnzahlDetails.Length > 255 Then _AnzahlDetails = _AnzahlDetails.Substring(0, 255)
		End Set
	End Property

	Public Property Bemerkung As String
		Get
			Return _Bemerkung.ToString.Trim
		End Get
		Set(value As String)
			' Replaces the whole text, including anything built up by Add_Bemerkung.
			_Bemerkung.Clear()
			_Bemerkung.Append(value.Trim)
		End Set
	End Property

	Public Property Geprueft_Info As String
		Get
			Return _Geprueft_Info.Trim
		End Get
		Set(value As String)
			_Geprueft_Info = value.Trim
            If _Geprueft_Info.Length > 255 Then _Geprueft_Info = _Geprueft_Info.Substring(0, 255)

        End Set
	End Property

	Public Property Merkmal As String
		Get
			Return _Merkmal.Trim
		End Get
		Set(value As String)
			_Merkmal = value.Trim
            If _Merkmal.Length > 255 Then _Merkmal = _Merkmal.Substring(0, 255)
        End Set
	End Property

    Public Property Erfassungsname As String
        Get
            Return _Erfassungsname.Trim
        End Get
        Set(value As String)
            _Erfassungsname = value.Trim
            If _Erfassungsname.Length > 255 Then _Erfassungsname = _Erfassungsname.Substring(0, 255)
        End Set
    End Property


	Public Property Biotop As String
		Get
			Return _Biotop.Trim
		End Get
		Set(value As String)
			_Biotop = value.Trim
            If _Biotop.Length > 255 Then _Biotop = _Biotop.Substring(0, 255)
        End Set
	End Property

	Public Property Raster As String
		Get
			Return _Raster.Trim
		End Get
		Set(value As String)
			_Raster = value.Trim
            ' Raster and LAEARaster allow 10 characters. The SetNewFundpunkt methods write the
            ' backing fields directly, so this cut is not applied to their results.
            If _Raster.Length > 10 Then _Raster = _Raster.Substring(0, 10)
        End Set
	End Property

    Public Property LAEARaster As String
        Get
            Return _LAEARaster.Trim
        End Get
        Set(value As String)
            _LAEARaster = value.Trim
            If _LAEARaster.Length > 10 Then _LAEARaster = _LAEARaster.Substring(0, 10)
        End Set
    End Property


    Public Property ReferenzNr As String
		Get
			Return _ReferenzNr.Trim
		End Get
		Set(value As String)
			_ReferenzNr = value.Trim
            If _ReferenzNr.Length > 255 Then _ReferenzNr = _ReferenzNr.Substring(0, 255)
        End Set
	End Property

	Public Property GUID_User As String
		Get
			Return FormatGUID_Std(_GUID_User)
		End Get
		Set(value As String)
			_GUID_User = FormatGUID_Std(value.Trim)
		End Set
	End Property

	Public Property sDBHerkunft As String
		Get
			Return _sDBHerkunft.Trim
		End Get
		Set(value As String)
            ' Stored as given and only cut to 255, so leading blanks count toward the limit. The
            ' getter trims on read.
            _sDBHerkunft = value
            If _sDBHerkunft.Length > 255 Then _sDBHerkunft = _sDBHerkunft.Substring(0, 255)
        End Set
	End Property

	Public Property Quelle As String
		Get
            Return _Quelle
		End Get
		Set(value As String)
            ' Not trimmed on write or on read; only the 255-character cut applies.
            _Quelle = value
            If _Quelle.Length > 255 Then _Quelle = _Quelle.Substring(0, 255)
        End Set
	End Property

    Public Property Detail_DummyArt As String
        Get
            Return _Detail_DummyArt
        End Get
        Set(value As String)
            ' Direct write, with no check against IsDummyArt.
            _Detail_DummyArt = value
        End Set
    End Property

	Public Property Ringnummer As String
		Get
			Return _Ringnummer
		End Get
		Set(value As String)
			_Ringnummer = value.Trim
            If _Ringnummer.Length > 255 Then _Ringnummer = _Ringnummer.Substring(0, 255)
		End Set
	End Property

    ''' <summary>
    ''' ClearData runs first because it empties _GUID_Daten. The new random GUID is assigned
    ''' afterwards.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        Me.Application = Application

		ClearData()
		_GUID_Daten = System.Guid.NewGuid.ToString
	End Sub

    ''' <summary>
    ''' Also records the origin GUID, formatted, and RefID. Both are set after ClearData, which
    ''' would otherwise reset them.
    ''' </summary>
    Public Sub New(Application As clsApplication, ByVal GUID_DBHerkunft As String, RefID As Integer)
        Me.Application = Application

        ClearData()
        _GUID_Daten = System.Guid.NewGuid.ToString
        _GUID_Herkunft = FormatGUID_Std(GUID_DBHerkunft)
        Me.RefID = RefID
    End Sub

    ''' <summary>
    ''' Keeps the caller's GUID as given. GUID_Daten formats it on read, and Zusatz is built for it.
    ''' </summary>
    Public Sub New(Application As clsApplication, ByVal GUID_Daten As String)
        Me.Application = Application

        ClearData()
        _GUID_Daten = GUID_Daten
    End Sub

    ''' <summary>
    ''' Public, so an existing instance can also be emptied. It clears _GUID_Daten as well, which
    ''' only the constructors set, so after an outside call the record has an empty identity that no
    ''' member here sets again.
    ''' </summary>
    Public Sub ClearData()
		MTB = Nothing
		MTBQ = Nothing
        LAEACellCode = Nothing
        LAEA1CellCode = Nothing

        ID_Toleranz = 0

		_GUID_Daten = ""
		_ID_Kategorie = 0
		_Ortsbezeichnung = ""
		_Monat = Nothing
		_Jahr = Nothing
		_Datum = Nothing
		_Datum_GeprueftAm = Nothing
		_ID_Art = 0
		_GUID_Beobachter = ""
		_GUID_Herkunft = ""
		_AnzahlDetails = ""
		_Merkmal = ""
        _Raster = ""
        _LAEARaster = ""
		_Biotop = ""
		_Geprueft_Info = ""
		_GUID_GeprueftVon = ""
		_GUID_Bestimmer = ""
		_GUID_Sammlung = ""
		_GUID_Datenbankherkunft = ""
		_GUID_Literatur = ""
		_GUID_User = ""
        _GUID_Group = ""
        _GUID_Ort = ""
        _GUID_Kasten = ""
        _GUID_Atlas = ""

        _Flag_Basisort = False
		_sDBHerkunft = ""
        _ReferenzNr = ""
        _Region = ""
        _Quelle = ""
        _Ringnummer = ""
        _Zentrale = ""

        _Detail_DummyArt = ""

        _RingnummerText = ""
		_Ringserie = ""
        _GUID_Import = ""
        _Erfassungsname = ""

        _Zusatz = Nothing

		' Field and auto-property initializers run before the constructor body, so _Bemerkung,
		' Details and Anzahlen already exist when a constructor calls ClearData.
		_Bemerkung?.Clear()
		ID_Verhalten = 0
		ID_Daten = 0
		ID_Reproduktion = 0
		ID_Nachweistyp = 0
		ID_Einheit = 0
		AnzahlMaennlich = Nothing
		AnzahlWeiblich = Nothing
		AnzahlBluehend = Nothing
		AnzahlNichtBluehend = Nothing
		Allochthonie = False
		RefID = 0
		Flag = False
        Flag_Export = False
        Flag_Filter = False
        Flag_LastImport = False
		Hoehe = Nothing
		ID_Qualitaet = 0
		xWGS84 = 0
		yWGS84 = 0
		ID_AddIn = 0
		ID_Schicht = 0
		ID_Deckungsgrad = 0
		AnzahlJuvenil = Nothing
		AnzahlAdult = Nothing
		LenUnterarm = Nothing
		Len5Finger = Nothing
		LenDaumen = Nothing
		Masse = Nothing
		ID_Habitat = 0
		ID_Material = 0
		ID_Besatz = 0
		ID_Revierstatus = 0
		Flag_Service = False
		Flag_Aggregiert = False
		AnzahlTFJuvenil = Nothing
		AnzahlTFAdult = Nothing
		AnzahlGeschJuvenil = Nothing
		AnzahlGeschAdult = Nothing
		AnzahlGeschGesamt = Nothing
		AnzahlWFMaennl = Nothing
        AnzahlWFWeibl = Nothing
		ID_Verwendung = 0
		ID_Herausgabegenauigkeit = 0

		Anzahl_1 = Nothing
		Anzahl_2 = Nothing
		Anzahl_3 = Nothing
		Anzahl_4 = Nothing
		Anzahl_5 = Nothing
		Anzahl_6 = Nothing
		Anzahl_7 = Nothing
		Anzahl_8 = Nothing
		Anzahl_9 = Nothing
		Anzahl_10 = Nothing
		Anzahl_11 = Nothing
		Anzahl_12 = Nothing
		Masse_kg_gesamt = Nothing
		ID_Quartiertyp = 0
		ID_Stadium = 0
		ID_Substrat = 0
		ID_Substratzustand = 0
		ID_Traegerbaum = 0
		ID_Wuchsstelle = 0
		ID_Alter = 0
        ID_Art_Negativnachweis = 0
        ID_Art_NichtKartiert = 0

        AnzahlMax = Nothing
		AnzahlMin = Nothing
        Vector_Grad = Nothing
        Vector_Meter = Nothing

        ID_GenauigkeitAnzahl = 0
        ID_GenauigkeitDatum = 0
		ID_FundTyp = 0

        ' Details and Anzahlen are emptied, and both evidence levels are reset.
        ID_Nachweissicherheit = 0
        ID_Nachweissicherheit_Erst = 0
        Details?.Clear()
        Anzahlen?.Clear()
    End Sub

    ''' <summary>
    ''' Any nonzero ID counts, negative values included.
    ''' </summary>
    Private Function IsValid_IDArt() As Boolean
        If _ID_Art = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Appends without looking for an existing entry of the same ID_AnzahlTyp, so repeated calls
    ''' give repeated entries.
    ''' </summary>
    Public Sub Add_Anzahl(ID_AnzahlTyp As Integer, Anzahl As Integer)
        Dim NewDetail As New clsMultiImport_Anzahl(Application)
        With NewDetail
            .ID_AnzahlTyp = ID_AnzahlTyp
            .Anzahl = Anzahl
        End With
        Anzahlen.Add(NewDetail)
    End Sub


    ''' <summary>
    ''' Appends one detail value; as with Add_Anzahl, duplicates are kept.
    ''' </summary>
    Public Sub Add_Detail(ID_UF As Integer, UserItem As String, Wert As String)
        Dim NewDetail As New clsMultiImport_Detail(Application)
        With NewDetail
            .ID_UF = ID_UF
            .UserItem = UserItem
            .Wert = Wert
        End With
        Details.Add(NewDetail)

    End Sub
    ''' <summary>
    ''' Overwrites the minimum, maximum and precision together, takes the values as given and always
    ''' returns True.
    ''' </summary>
    Public Function SetNewAnzahl(Anzahl_Min As Integer, Anzahl_Max As Integer, GenauigkeitAnzahl As clsEnums.eGenauigkeit_Anzahl) As Boolean
        AnzahlMin = Anzahl_Min
        AnzahlMax = Anzahl_Max
        ID_GenauigkeitAnzahl = GenauigkeitAnzahl
        Return True
    End Function

    ''' <summary>
    ''' The only way to set GUID_Ort and Flag_Basisort. Both are stored as given, without trimming
    ''' or formatting.
    ''' </summary>
    Public Sub SetGUID_Ort(ByVal New_GUID_Ort As String, ByVal New_Flag_Basisort As Boolean)
        _GUID_Ort = New_GUID_Ort
        _Flag_Basisort = New_Flag_Basisort
    End Sub

    ''' <summary>
    ''' Parses free count text into AnzahlMin, AnzahlMax and ID_GenauigkeitAnzahl, trying cases in
    ''' this order: plain integer, c1 to c3, range, minimum, estimate. Every False return happens
    ''' before any field is written, so a rejected text leaves the record unchanged. The parameter
    ''' is ByVal, so edits to it stay local.
    ''' </summary>
    Public Function SetNewAnzahl(ByVal New_Anzahl As String) As Boolean
        'Prüfen, ob Anzahl eine Zahl ist
        If IsNumber(New_Anzahl.Trim) = True And New_Anzahl.Contains(",") = False AndAlso New_Anzahl.Contains(".") = False Then
            'Anzeige für: Ja, Anzahl 'genau'
            AnzahlMin = New_Anzahl.Trim
            ' "12" lands here, giving AnzahlMin 12, no maximum and precision genau. Text
            ' containing a comma or point, such as "2,5", is passed on to the other branches.
            AnzahlMax = Nothing
            ID_GenauigkeitAnzahl = clsEnums.eGenauigkeit_Anzahl.genau
            Return True
        Else
            'Anzahl ist keine Zahl

            'C1-C3
            If New_Anzahl.ToLower.Contains("c1") = True Then
                ' The c codes are checked before ranges, so "c1" wins even in text such as "c1-2".
                ' In that case the count is cleared and ID_Nachweissicherheit is set instead.
                AnzahlMin = Nothing
                AnzahlMax = Nothing
                ID_GenauigkeitAnzahl = clsEnums.eGenauigkeit_Anzahl.Keine_Angaben
                ID_Nachweissicherheit = clsEnums.eNachweissicherheit.c1
                Return True

            ElseIf New_Anzahl.ToLower.Contains("c2") = True Then
                AnzahlMin = Nothing
                AnzahlMax = Nothing
                ID_GenauigkeitAnzahl = clsEnums.eGenauigkeit_Anzahl.Keine_Angaben
                ID_Nachweissicherheit = clsEnums.eNachweissicherheit.c2
                Return True
            ElseIf New_Anzahl.ToLower.Contains("c3") = True Then
                AnzahlMin = Nothing
                AnzahlMax = Nothing
                ID_GenauigkeitAnzahl = clsEnums.eGenauigkeit_Anzahl.Keine_Angaben
                ID_Nachweissicherheit = clsEnums.eNachweissicherheit.c3
                Return True

                'Bereiche
            ElseIf New_Anzahl.Contains("-") = True Or New_Anzahl.ToLower.Contains("bis") = True Then
                ' "bis" is lowercased and turned into "-", so "5 bis 10" becomes "5 - 10" and
                ' splits into "5 " and " 10". Text such as "3-5-7" gives three parts and is
                ' rejected.
                New_Anzahl = New_Anzahl.ToLower.Replace("bis", "-") 'Wandeln "bis" nach "-"
                Dim sAnzahl() As String = New_Anzahl.Trim.Split("-"c)

                If sAnzahl.Length <> 2 Then
                    'Anzahl hat keine 2 Zahlen --> Format nicht gültig
                    Return False
                ElseIf IsNumber(sAnzahl(0)) = False Then
                    'Erste Zahl ist keine Zahl
                    Return False
                ElseIf IsNumber(sAnzahl(1)) = False Then
                    'zweite Zahl ist keine Zahl
                    Return False
                ElseIf sAnzahl(0).Contains(",") = True Then
                    'erste Zahl hat Komma
                    Return False
                ElseIf sAnzahl(1).Contains(",") = True Then
                    'zweite Zahl hat Komma
                    Return False
                ElseIf sAnzahl(0).Contains(".") = True Then
                    'erste Zahl hat Punkt
                    Return False
                ElseIf sAnzahl(1).Contains(".") = True Then
                    'zweite Zahl hat Punkt
                    Return False
                Else
                    'Anzeige für: Ja, Anzahl 'Bereich'
                    AnzahlMin = CInt(sAnzahl(0))
                    ' Both parts must pass IsNumber and contain no comma or point. "5-10" ends
                    ' here with AnzahlMin 5, AnzahlMax 10 and precision Bereich.
                    AnzahlMax = CInt(sAnzahl(1))
                    ID_GenauigkeitAnzahl = clsEnums.eGenauigkeit_Anzahl.Bereich
                    Return True
                End If
                'MinMax
            ElseIf New_Anzahl.Contains(">") = True Or New_Anzahl.ToLower.Contains("mehr als") = True Or New_Anzahl.ToLower.Contains("über") = True Then
                ' Lowercasing comes right after removing ">" and before the word removals, so
                ' "Mehr als" and "Über" in any case are stripped. Both ">20" and "über 20" give
                ' AnzahlMin 20 with precision Minimum.
                New_Anzahl = New_Anzahl.Replace(">", "").Trim.ToLower 'Zeichen > entfernen
                New_Anzahl = New_Anzahl.Replace("mehr als", "").Trim 'Text mehr als entfernen
                New_Anzahl = New_Anzahl.Replace("über", "").Trim 'Text über entfernen

                If IsNumber(New_Anzahl.Trim) = False Then
                    'Zahl ist keine Zahl
                    Return False
                ElseIf New_Anzahl.Contains(",") = True Then
                    'Zahl hat Komma
                    Return False
                ElseIf New_Anzahl.Contains(".") = True Then
                    'Zahl hat Punkt
                    Return False
                Else
                    'Anzeige für: Ja, Anzahl 'mindestens'
                    AnzahlMin = CInt(New_Anzahl.Trim)
                    AnzahlMax = Nothing
                    ID_GenauigkeitAnzahl = clsEnums.eGenauigkeit_Anzahl.Minimum
                    Return True
                End If
                'Anzahl ca.
            ElseIf New_Anzahl.ToLower.Contains("ca") = True Then
                ' "ca." is removed before "ca"; otherwise "ca.12" would keep its point and fail
                ' the point check. "ca. 30" gives AnzahlMin 30 with precision Schaetzung.
                New_Anzahl = New_Anzahl.ToLower.Replace("ca.", "").Trim 'Zeichen ca. entfernen
                New_Anzahl = New_Anzahl.Replace("ca", "").Trim 'Zeichen ca entfernen

                If IsNumber(New_Anzahl.Trim) = False Then
                    'Zahl ist keine Zahl
                    Return False
                ElseIf New_Anzahl.Contains(",") = True Then
                    'Zahl hat Komma
                    Return False
                ElseIf New_Anzahl.Contains(".") = True Then
                    'Zahl hat Punkt
                    Return False
                Else
                    'Anzeige für: Ja, Anzahl 'ca.'
                    AnzahlMin = CInt(New_Anzahl.Trim)
                    AnzahlMax = Nothing
                    ID_GenauigkeitAnzahl = clsEnums.eGenauigkeit_Anzahl.Schaetzung
                    Return True
                End If

            Else
                ' Text that matches none of the patterns, such as "viele", returns False.
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Loads the shared Fundpunkt object from the point and its EPSG code. It then copies the WGS84
    ''' coordinates, tolerance, grid codes and raster strings into this record. All reads follow the
    ''' load directly, because the next load by any caller replaces Fundpunkt's values.
    ''' </summary>
    Public Function SetNewFundpunkt(NewX As Double, NewY As Double, EPSG As Integer, Optional NewToleranz As clsEnums.eToleranz? = Nothing) As Boolean

        'Fundpunkt berechnen
        Application.NetObjects.Fundpunkt.SetNewFundpunkt(NewX, NewY, EPSG)

        If Application.NetObjects.Fundpunkt.HasCoordinates Then
            xWGS84 = Application.NetObjects.Fundpunkt.X
            yWGS84 = Application.NetObjects.Fundpunkt.Y
            ' Fundpunkt's own tolerance is used unless NewToleranz is passed. The override is
            ' applied before the Select below, so it also decides the raster depth.
            ID_Toleranz = Application.NetObjects.Fundpunkt.Toleranz

            If NewToleranz.HasValue Then
                ID_Toleranz = NewToleranz.Value
            End If

            MTBQ = Application.NetObjects.Fundpunkt.TK25Quadrant
            MTB = Application.NetObjects.Fundpunkt.TK25Raster
            LAEACellCode = Application.NetObjects.Fundpunkt.LAEA10CellCode
            LAEA1CellCode = Application.NetObjects.Fundpunkt.LAEA1CellCode


            ' The tolerance picks the depth passed to the Fundpunkt indexer and to
            ' LAEA10RasterValue. Values 8 and 9 clear both rasters, 6 and 7 use depth 1, 5 uses 2,
            ' 4 uses 3, 3 uses 4, and anything else, 0 included, uses 5. For example, tolerance 5
            ' stores Fundpunkt(2) and LAEA10RasterValue(2).
            Select Case ID_Toleranz
                Case 9
                    _Raster = ""
                    _LAEARaster = ""
                Case 8
                    _Raster = ""
                    _LAEARaster = ""
                Case 7
                    _Raster = Application.NetObjects.Fundpunkt(1)
                    _LAEARaster = Application.NetObjects.Fundpunkt.LAEA10RasterValue(1)
                Case 6
                    _Raster = Application.NetObjects.Fundpunkt(1)
                    _LAEARaster = Application.NetObjects.Fundpunkt.LAEA10RasterValue(1)
                Case 5
                    _Raster = Application.NetObjects.Fundpunkt(2)
                    _LAEARaster = Application.NetObjects.Fundpunkt.LAEA10RasterValue(2)
                Case 4
                    _Raster = Application.NetObjects.Fundpunkt(3)
                    _LAEARaster = Application.NetObjects.Fundpunkt.LAEA10RasterValue(3)
                Case 3
                    _Raster = Application.NetObjects.Fundpunkt(4)
                    _LAEARaster = Application.NetObjects.Fundpunkt.LAEA10RasterValue(4)
                Case Else
                    _Raster = Application.NetObjects.Fundpunkt(5)
                    _LAEARaster = Application.NetObjects.Fundpunkt.LAEA10RasterValue(5)
            End Select
            Return True
        Else
            ' Without coordinates, nothing on this record is changed.
            Return False
        End If
    End Function

    ''' <summary>
    ''' Loads Fundpunkt from the MTB and a numeric raster string, passing 0 for non-numeric text.
    ''' NewRaster must not be Nothing, since its Length is read below.
    ''' </summary>
    Public Function SetNewFundpunktTK25(NewMTB As Integer, NewRaster As String) As Boolean

        If IsNumber(NewRaster) = True Then
            Application.NetObjects.Fundpunkt.SetNewFundpunktTK25(NewMTB, CInt(NewRaster))
        Else
            Application.NetObjects.Fundpunkt.SetNewFundpunktTK25(NewMTB, 0)
        End If

        If Application.NetObjects.Fundpunkt.HasCoordinates Then
            xWGS84 = Application.NetObjects.Fundpunkt.X
            yWGS84 = Application.NetObjects.Fundpunkt.Y
            ID_Toleranz = Application.NetObjects.Fundpunkt.Toleranz
            ' MTB keeps the caller's value rather than Fundpunkt's. MTBQ comes from Fundpunkt only
            ' when the raster text was numeric.
            MTB = NewMTB

            If IsNumber(NewRaster) = True Then
                MTBQ = Application.NetObjects.Fundpunkt.TK25Quadrant
            Else
                MTBQ = Nothing
            End If
            ' The raster text is stored as given, and its length sets the LAEA depth, so "24"
            ' gives LAEA10RasterValue(2).
            _Raster = NewRaster

            LAEACellCode = Application.NetObjects.Fundpunkt.LAEA10CellCode
            _LAEARaster = Application.NetObjects.Fundpunkt.LAEA10RasterValue(NewRaster.Length)

            LAEA1CellCode = Application.NetObjects.Fundpunkt.LAEA1CellCode
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Mirrors SetNewFundpunktTK25 for LAEA input. Here LAEARaster keeps the caller's text, while
    ''' MTB and the TK25 raster come from Fundpunkt.
    ''' </summary>
    Public Function SetNewFundpunktLAEA(NewLAEA As Integer, NewRaster As String) As Boolean

        If IsNumber(NewRaster) = True Then
            Application.NetObjects.Fundpunkt.SetNewFundpunktLAEA(NewLAEA, CInt(NewRaster))
        Else
            Application.NetObjects.Fundpunkt.SetNewFundpunktLAEA(NewLAEA, 0)
        End If

        If Application.NetObjects.Fundpunkt.HasCoordinates Then
            xWGS84 = Application.NetObjects.Fundpunkt.X
            yWGS84 = Application.NetObjects.Fundpunkt.Y
            ID_Toleranz = Application.NetObjects.Fundpunkt.Toleranz

            MTB = Application.NetObjects.Fundpunkt.TK25Raster

            If IsNumber(NewRaster) = True Then
                MTBQ = Application.NetObjects.Fundpunkt.TK25Quadrant
            Else
                MTBQ = Nothing
            End If
            ' The depth for the Fundpunkt indexer is the length of the LAEA text, so "3" asks for
            ' Fundpunkt(1).
            _Raster = Application.NetObjects.Fundpunkt(NewRaster.Length)

            LAEACellCode = Application.NetObjects.Fundpunkt.LAEA10CellCode
            _LAEARaster = NewRaster

            LAEA1CellCode = Application.NetObjects.Fundpunkt.LAEA1CellCode
            Return True
        Else
            Return False
        End If

    End Function

	''' <summary>
	''' Appends a line break only when text already exists. The next Add_Bemerkung adds its own
	''' break, so together they leave an empty line between entries.
	''' </summary>
	Public Sub Add_Leerzeile_Bemerkung()
		If _Bemerkung.Length > 0 Then _Bemerkung.Append(vbNewLine)
	End Sub

	''' <summary>
	''' Appends one trimmed entry on its own line, with Praefix in front. The entry is skipped when
	''' prefix plus text, ignoring case, already occurs anywhere in the text, so adding "nest" after
	''' "Nest gefunden" changes nothing. sText and Praefix must not be Nothing.
	''' </summary>
	Public Sub Add_Bemerkung(ByVal sText As String, Optional Praefix As String = "")
		If sText.Trim = "" Then Exit Sub

		If _Bemerkung.Length = 0 Then
			_Bemerkung.Append(Praefix & sText.Trim)
		Else
			If _Bemerkung.ToString.Trim.ToLower.Contains(Praefix.ToLower & sText.Trim.ToLower) = False Then
				_Bemerkung.Append(vbNewLine & Praefix & sText.Trim)
			End If
		End If
	End Sub

	Public Sub Reset_Bemerkung()
		_Bemerkung.Clear()
	End Sub

	''' <summary>
	''' Joins place texts with ", ", skipping only a text equal to the whole current value. "Wald"
	''' then "Wald" stays "Wald", but "Wald, See" then "Wald" becomes "Wald, See, Wald". The
	''' appended part is not trimmed, and the setter's 255-character cut does not apply here.
	''' </summary>
	Public Sub Add_Ortsbezeichnung(ByVal sText As String)
		If sText.Trim = "" Then Exit Sub

		If _Ortsbezeichnung = "" Then
			_Ortsbezeichnung = sText.Trim
		Else
			If _Ortsbezeichnung.Trim <> sText.Trim Then
				_Ortsbezeichnung = _Ortsbezeichnung & ", " & sText
			End If
		End If
	End Sub

	Public Sub Reset_Ortsbezeichnung()
		_Ortsbezeichnung = ""
	End Sub


    ''' <summary>
    ''' Joins count notes with ", " and keeps duplicates. Unlike the AnzahlDetails setter, it
    ''' neither swaps brackets nor cuts to 255 characters.
    ''' </summary>
    Public Sub Add_AnzahlDetails(ByVal sText As String)
        If sText.Trim = "" Then Exit Sub

        If _AnzahlDetails = "" Then
            _AnzahlDetails = sText.Trim
        Else

            _AnzahlDetails = _AnzahlDetails & ", " & sText.Trim
        End If
    End Sub

End Class
