' Keeps per-user choices about which input values to carry over into the next new record, plus the
' remembered values themselves, in a settings store reached through _App.NetObjects.Registry under
' one application title and one section. The class has 23 Boolean flags, which are read by
' LoadData and written by Store. It also has one indexed Data property that reads and writes each
' field value directly in the store, with no in-memory copy. LoadData runs whenever an application
' object is supplied, through the constructor or the Application setter, so the flags reflect
' stored settings as soon as one is attached.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Public Class clsNewDataPreserveFields

	''' <summary>
	''' The title and section together address every key this class reads or writes, so changing
	''' either hides all previously saved flags and values.
	''' </summary>
	Private Const cAppTitle = "MultiBaseCS"
	Private Const cSection = "NewDataPreserveFields"

	''' <summary>
	''' Supplies the settings store; LoadData and Store do nothing while it is Nothing.
	''' </summary>
	Dim _App As clsApplication


#Region "Inner classes"

	''' <summary>
	''' The numeric value of each member becomes part of the storage key, so inserting or reordering
	''' members remaps existing stored values to different fields.
	''' </summary>
	Enum eDataField
		Datum = 1
		MonatJahr
		GUID_Beobachter
		GUID_Bestimmer
		GUID_Ort
		Flag_Basisort
		xWGS84
		yWGS84
		Ortsbezeichnung
		Region
		Hoehe
		Biotop 'Schlüssel_Biotop
		ID_Toleranz
		GUID_Herkunft
		GUID_Sammlung
		WeitereBeobachter
		Quelle
		ID_Art
		ID_Art_Negativnachweis
		ID_Art_NichtKartiert
		DummyArt
		ID_Nachweistyp
		ID_Verhalten
		ID_Reproduktion
		ID_Einheit
		ID_Genauigkeit_Anzahl
		Anzahl_Min
		Anzahl_Max
		Bemerkung
		ID_Genauigkeit_Datum
		ID_Substrat
		ID_Substratzustand
		ID_Traegerbaum
		ID_Deckungsgrad
		ID_Quartiertyp
	End Enum

#End Region

#Region "Properties"

	''' <summary>
	''' Each flag starts False and is replaced by the stored value when LoadData runs; changes stay
	''' in memory until Store is called.
	''' </summary>
	Public Property IsPreserveDatum As Boolean = False
	Public Property IsPreserveBeobachter As Boolean = False
	Public Property IsPreserveOrtsdaten As Boolean = False
	Public Property IsPreserveOrtsbezeichnung As Boolean = False
	Public Property IsPreserveRegion As Boolean = False
	Public Property IsPreserveBiotop As Boolean = False
	Public Property IsPreserveBestimmer As Boolean = False
	Public Property IsPreserveWeitereBeobachter As Boolean = False
	Public Property IsPreserveSammlung As Boolean = False
	Public Property IsPreserveHerkunft As Boolean = False
	Public Property IsPreserveQuelle As Boolean = False
	Public Property IsPreserveArt As Boolean = False
	Public Property IsPreserveNachweistyp As Boolean = False
	Public Property IsPreserveVerhalten As Boolean = False
	Public Property IsPreserveReproduktion As Boolean = False
	Public Property IsPreserveQuartiertyp As Boolean = False
	Public Property IsPreserveAnzahl As Boolean = False
	Public Property IsPreserveEinheit As Boolean = False
	Public Property IsPreserveBemerkung As Boolean = False
	Public Property IsPreserveSubstrat As Boolean = False
	Public Property IsPreserveSubstratzustand As Boolean = False
	Public Property IsPreserveTraegerbaum As Boolean = False
	Public Property IsPreserveDeckungsgrad As Boolean = False

	''' <summary>
	''' The key is "Data_" plus the field number, with "_" and the category number appended unless
	''' the category is Alle. For example, GUID_Ort (5) with Alle uses "Data_5", while any other
	''' category uses "Data_5_" followed by that category's number.
	''' </summary>
	Default Public Property Data(Field As eDataField, Optional ByVal Kategorie As eKategorie = eKategorie.Alle) As String
		Get
			If Kategorie = eKategorie.Alle Then
				' A missing key yields an empty string; values are trimmed on read as well as on
				' write.
				Return CStr(_App.NetObjects.Registry.Get34uAppSetting(cAppTitle, cSection, "Data_" & CInt(Field), "")).Trim
			Else
				Return CStr(_App.NetObjects.Registry.Get34uAppSetting(cAppTitle, cSection, "Data_" & CInt(Field) & "_" & CInt(Kategorie), "")).Trim
			End If
		End Get
		Set(value As String)
			If Kategorie = eKategorie.Alle Then
				' Writes go straight to the store, so there is no separate save step for field
				' values, unlike the flags.
				_App.NetObjects.Registry.Save34uAppSetting(cAppTitle, cSection, "Data_" & CInt(Field), value.Trim)
			Else
				_App.NetObjects.Registry.Save34uAppSetting(cAppTitle, cSection, "Data_" & CInt(Field) & "_" & CInt(Kategorie), value.Trim)
			End If

		End Set
	End Property

	''' <summary>
	''' Assigning a new application reloads every flag from that application's store, which discards
	''' any unsaved in-memory flag changes.
	''' </summary>
	Public Property Application As clsApplication
		Get
			Return _App
		End Get
		Set(value As clsApplication)
			_App = value
			LoadData()
		End Set
	End Property

#End Region

#Region "Public functions"

	''' <summary>
	''' Writes an empty string to each field's key without a category suffix. Category-specific keys
	''' such as "Data_5_" plus a category number are left as they are.
	''' </summary>
	Public Sub ClearData()
		' Walks every member of eDataField, so a newly added member is cleared without changes
		' here.
		For Each FieldID As eDataField In [Enum].GetValues(GetType(eDataField))
			_App.NetObjects.Registry.Save34uAppSetting(cAppTitle, cSection, "Data_" & CInt(FieldID), "")
		Next
	End Sub

#End Region

#Region "Private functions"

	''' <summary>
	''' Reads each flag from the store, passing the flag's current value as the fallback so a
	''' missing key leaves the flag unchanged.
	''' </summary>
	Private Sub LoadData()

		If _App Is Nothing Then Exit Sub

		With _App.NetObjects.Registry

			' The fallback is written by CStr as "True" or "False", while Store writes "1" or "0".
			' CBool accepts both forms, so either a fresh or a saved value parses.
			IsPreserveDatum = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveDatum", CStr(IsPreserveDatum)))
			IsPreserveBeobachter = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveBeobachter", CStr(IsPreserveBeobachter)))
			IsPreserveBestimmer = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveBestimmer", CStr(IsPreserveBestimmer)))
			IsPreserveOrtsdaten = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveOrtsdaten", CStr(IsPreserveOrtsdaten)))
			IsPreserveOrtsbezeichnung = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveOrtsbezeichnung", CStr(IsPreserveOrtsbezeichnung)))
			IsPreserveBiotop = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveBiotop", CStr(IsPreserveBiotop)))
			IsPreserveRegion = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveRegion", CStr(IsPreserveRegion)))
			IsPreserveWeitereBeobachter = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveWeitereBeobachter", CStr(IsPreserveWeitereBeobachter)))
			IsPreserveSammlung = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveSammlung", CStr(IsPreserveSammlung)))
			IsPreserveHerkunft = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveHerkunft", CStr(IsPreserveHerkunft)))
			IsPreserveQuelle = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveQuelle", CStr(IsPreserveQuelle)))
			IsPreserveArt = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveArt", CStr(IsPreserveArt)))
			IsPreserveNachweistyp = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveNachweistyp", CStr(IsPreserveNachweistyp)))
			IsPreserveVerhalten = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveVerhalten", CStr(IsPreserveVerhalten)))
			IsPreserveReproduktion = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveReproduktion", CStr(IsPreserveReproduktion)))
			IsPreserveQuartiertyp = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveQuartiertyp", CStr(IsPreserveQuartiertyp)))
			IsPreserveAnzahl = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveAnzahl", CStr(IsPreserveAnzahl)))
			IsPreserveEinheit = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveEinheit", CStr(IsPreserveEinheit)))
			IsPreserveBemerkung = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveBemerkung", CStr(IsPreserveBemerkung)))
			IsPreserveSubstrat = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveSubstrat", CStr(IsPreserveSubstrat)))
			IsPreserveSubstratzustand = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveSubstratzustand", CStr(IsPreserveSubstratzustand)))
			IsPreserveTraegerbaum = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveTraegerbaum", CStr(IsPreserveTraegerbaum)))
			IsPreserveDeckungsgrad = CBool(.Get34uAppSetting(cAppTitle, cSection, "IsPreserveDeckungsgrad", CStr(IsPreserveDeckungsgrad)))

		End With

	End Sub

	''' <summary>
	''' Persists all 23 flags. It must be called explicitly after changing them, because only Data
	''' writes through immediately.
	''' </summary>
	Public Sub Store()

		If _App Is Nothing Then Exit Sub

		With _App.NetObjects.Registry

			' Stored as "1" or "0"; LoadData turns these back into True or False with CBool.
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveDatum", CStr(IIf(IsPreserveDatum, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveBeobachter", CStr(IIf(IsPreserveBeobachter, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveBestimmer", CStr(IIf(IsPreserveBestimmer, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveOrtsdaten", CStr(IIf(IsPreserveOrtsdaten, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveOrtsbezeichnung", CStr(IIf(IsPreserveOrtsbezeichnung, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveBiotop", CStr(IIf(IsPreserveBiotop, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveRegion", CStr(IIf(IsPreserveRegion, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveWeitereBeobachter", CStr(IIf(IsPreserveWeitereBeobachter, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveSammlung", CStr(IIf(IsPreserveSammlung, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveHerkunft", CStr(IIf(IsPreserveHerkunft, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveQuelle", CStr(IIf(IsPreserveQuelle, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveArt", CStr(IIf(IsPreserveArt, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveNachweistyp", CStr(IIf(IsPreserveNachweistyp, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveVerhalten", CStr(IIf(IsPreserveVerhalten, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveReproduktion", CStr(IIf(IsPreserveReproduktion, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveQuartiertyp", CStr(IIf(IsPreserveQuartiertyp, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveAnzahl", CStr(IIf(IsPreserveAnzahl, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveEinheit", CStr(IIf(IsPreserveEinheit, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveBemerkung", CStr(IIf(IsPreserveBemerkung, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveSubstrat", CStr(IIf(IsPreserveSubstrat, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveSubstratzustand", CStr(IIf(IsPreserveSubstratzustand, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveTraegerbaum", CStr(IIf(IsPreserveTraegerbaum, "1", "0")))
			.Save34uAppSetting(cAppTitle, cSection, "IsPreserveDeckungsgrad", CStr(IIf(IsPreserveDeckungsgrad, "1", "0")))

		End With

	End Sub

#End Region

#Region "Ctor"

	''' <summary>
	''' Loads the stored flags immediately. If Nothing is passed, the flags keep their False
	''' defaults until an application is assigned.
	''' </summary>
	Public Sub New(Application As clsApplication)
		_App = Application
		LoadData()
	End Sub


#End Region

End Class
