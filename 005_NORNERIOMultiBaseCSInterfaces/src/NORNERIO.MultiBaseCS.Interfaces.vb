' Converts between internal integer IDs and EURING code strings, and resolves location GUIDs to a
' name, a WGS84 coordinate and a place code. Assigning Application, which the constructor does,
' runs InitMapping. InitMapping rebuilds every dictionary: the code lists from tblArten, tblAlter
' and tblUserRefList, plus the fixed Geschlecht and Toleranz pairs. The Get_*_Euring functions
' look up an ID by key, and the Get_ID_* functions scan the values for the first exact match; both
' return a fixed default instead of throwing. Location data is not preloaded: it is cached on
' first request under FormatGUID_Std of the GUID.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NetTopologySuite.Geometries

Public Class clsMapping_EURing

	'Private Fields
	'==================================================================================================================================================================================================================================
	Private _App As clsApplication

	''' <summary>
	''' Each of these maps goes from an internal integer ID to a non-empty EURING code. They are
	''' filled once in InitMapping and only read afterwards, so the reverse lookups must scan the
	''' values.
	''' </summary>
	Private _Mapping_Arten As Dictionary(Of Integer, String)
	Private _Mapping_VerifikationRingNummer As Dictionary(Of Integer, String)
	Private _Mapping_Fundtyp As Dictionary(Of Integer, String)
	Private _Mapping_Sonderkennzeichen_Art As Dictionary(Of Integer, String)
	''' <summary>
	''' The only map keyed by the code itself. It holds just "M" and "F", and the lookup is
	''' case-sensitive.
	''' </summary>
	Private _Mapping_Geschlecht As Dictionary(Of String, clsEnums.eGeschlecht)
	Private _Mapping_Alter As Dictionary(Of Integer, String)
	Private _Mapping_Genauigkeit_Datum As Dictionary(Of Integer, String)
	''' <summary>
	''' Fixed in code rather than loaded: ID 1 gives "0" and ID 4 gives "1".
	''' </summary>
	Private _Mapping_Toleranz As Dictionary(Of Integer, String)
	Private _Mapping_Fundursache As Dictionary(Of Integer, String)
	Private _Mapping_Fundzustand As Dictionary(Of Integer, String)

	''' <summary>
	''' These three location caches start empty and grow per GUID on demand. All use FormatGUID_Std
	''' of the GUID as key, so the same place written in different GUID formats shares one entry.
	''' </summary>
	Private _Mapping_Referenzort_Koordinaten As Dictionary(Of String, Coordinate)
	Private _Mapping_Referenzort As Dictionary(Of String, String)
	''' <summary>
	''' Stores the result of Get_PlaceCode even when it is empty, so a place with no region mapping
	''' is not searched again unless Force is passed.
	''' </summary>
	Private _Mapping_Referenzort_PlaceCode As Dictionary(Of String, String)


	'Properties
	'==================================================================================================================================================================================================================================
	Public Property Application() As clsApplication
		Get
			Return _App
		End Get
		Set(ByVal value As clsApplication)
			_App = value
			' Every assignment replaces all dictionaries, which also discards the cached place
			' names, coordinates and place codes.
			InitMapping()
		End Set
	End Property


	'Constructor
	'==================================================================================================================================================================================================================================
	Public Sub New(Application As clsApplication)
		' Goes through the property rather than the field so that InitMapping runs and the maps
		' are ready as soon as the object exists.
		Me.Application = Application
	End Sub


	'Private Methods
	'==================================================================================================================================================================================================================================
	Private Sub AddMappingReferenzort(GUID_Ort As String)
		' Reads the name and WGS84 coordinates of one place from tblGeometrie and adds them to
		' both location caches under the same standardized key. Any exception, such as a failed
		' lookup or a key already present, is swallowed, and callers then see the key as missing.
		' A missing name becomes "" and a missing coordinate becomes 0.
		Dim Ortsbezeichnung As String = ""

		Try

			'Ortsbezeichnung
			Ortsbezeichnung = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")

			' Dots are turned into commas before CDbl_DE parses the text, so the decimal separator
			' is a comma whether Double.ToString produced "8.5" or "8,5".
			Dim xWGS84 As Double = CDbl_DE(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "xWGS84", "tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0).ToString.Replace(".", ","))
			Dim yWGS84 As Double = CDbl_DE(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "yWGS84", "tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0).ToString.Replace(".", ","))

			'Mapping Dictionary
			_Mapping_Referenzort.Add(FormatGUID_Std(GUID_Ort), Ortsbezeichnung.Trim)
			' xWGS84 becomes the Coordinate's X and yWGS84 its Y. The name is added first, so if
			' this second Add throws, the name cache keeps the entry while the coordinate cache
			' does not.
			_Mapping_Referenzort_Koordinaten.Add(FormatGUID_Std(GUID_Ort), New NetTopologySuite.Geometries.Coordinate(xWGS84, yWGS84))

		Catch ex As Exception

		End Try

	End Sub


	'Public Methods
	'==================================================================================================================================================================================================================================
	Public Function Get_PlaceCode(GUID_Ort As String, Force As Boolean) As String
		' Picks one EURING place code for a location from its region mappings, in up to four
		' passes that stop at the first one yielding a key. The passes are: valid EuringRegion
		' mappings, then valid EURing_SF mappings, then EuringRegion regardless of IsValid, then
		' EURing_SF regardless of IsValid. A null GUID fails on Trim and ends in the catch,
		' returning "".
		Dim RegionMappingsEuring As List(Of clsRegionMappingDaten) = Nothing
		Dim RegionMappingsEuring_SF As List(Of clsRegionMappingDaten) = Nothing
		Dim SchlüsselBisher As String = ""
		Dim Schlüssel As String = ""

		Try

			'keinen Ort angegeben...
			If GUID_Ort.Trim = "" Then Return ""


			'Mapping leer...
			If _Mapping_Referenzort_PlaceCode Is Nothing Then Return ""


			'Bereits im Dictionary enthalten...
			If _Mapping_Referenzort_PlaceCode.ContainsKey(FormatGUID_Std(GUID_Ort)) Then

				' Force only matters when a cached value exists; an uncached GUID is computed the
				' same way either way.
				If Force = False Then

					'Kein neu ermitteln des Place Codes
					Return _Mapping_Referenzort_PlaceCode(FormatGUID_Std(GUID_Ort))

				Else

					'Neu ermitteln
					_Mapping_Referenzort_PlaceCode.Remove(FormatGUID_Std(GUID_Ort))
					' Clears the region-mapping data held by NetObjects.Functions, so the
					' following MappingRegionen_Get calls read it afresh instead of reusing stale
					' results.
					_App.NetObjects.Functions.MappingRegionen_Clear()

				End If

			End If


			' Fetched once and reused by the third pass, which repeats the scan without the
			' IsValid filter.
			RegionMappingsEuring = _App.NetObjects.Functions.MappingRegionen_Get(_App, GUID_Ort, clsEnums.eRegionTyp.EuringRegion, False)

			'Place Codes der Sprache 'EURING' ermitteln
			For i = 0 To RegionMappingsEuring.Count - 1

				Schlüssel = ""
				If RegionMappingsEuring(i).Euring.Trim <> "" Then Schlüssel = RegionMappingsEuring(i).Euring.Trim.ToUpper

				' In EuringRegion mappings, Kuerzel is the fallback key when Euring is empty. The
				' EURing_SF passes use Euring alone.
				If Schlüssel.Trim = "" And RegionMappingsEuring(i).Kuerzel.Trim <> "" Then Schlüssel = RegionMappingsEuring(i).Kuerzel.Trim.ToUpper
				If Schlüssel.Trim = "" Then Continue For

				'gültige Mappings
				If RegionMappingsEuring(i).IsValid = True Then

					'Bisherigen Schlüsselwert überschreiben
					If SchlüsselBisher.Trim = "" Then
						SchlüsselBisher = Schlüssel
					Else
						' Keeps the longest key, counting characters without hyphens. For example,
						' "A-BC" (3) replaces "AB" (2). "AB-" does not replace an earlier "AB",
						' because both count 2 and the comparison is strict, so on a tie the first
						' candidate stays.
						If Schlüssel.Replace("-", "").Trim.Length > SchlüsselBisher.Replace("-", "").Trim.Length Then SchlüsselBisher = Schlüssel
					End If

				End If

			Next i

			'Place Codes der Sprache 'EURing_SF' ermitteln
			If SchlüsselBisher.Trim = "" Then

				' Only fetched when the first pass found nothing, so RegionMappingsEuring_SF stays
				' Nothing whenever the EuringRegion pass succeeds.
				RegionMappingsEuring_SF = _App.NetObjects.Functions.MappingRegionen_Get(_App, GUID_Ort, clsEnums.eRegionTyp.EURing_SF, False)

				For i = 0 To RegionMappingsEuring_SF.Count - 1

					Schlüssel = ""
					If RegionMappingsEuring_SF(i).Euring.Trim <> "" Then Schlüssel = RegionMappingsEuring_SF(i).Euring.Trim.ToUpper

					If Schlüssel.Trim = "" Then Continue For

					'gültige Mappings
					If RegionMappingsEuring_SF(i).IsValid = True Then

						'Bisherigen Schlüsselwert überschreiben
						If SchlüsselBisher.Trim = "" Then
							SchlüsselBisher = Schlüssel
						Else
							If Schlüssel.Replace("-", "").Trim.Length > SchlüsselBisher.Replace("-", "").Trim.Length Then SchlüsselBisher = Schlüssel
						End If

					End If

				Next i

			End If

			'Place Codes der Sprache 'EURing' mit dem längsten Schlüssel aber ohne Filter auf gültiges Datum ermitteln
			If SchlüsselBisher.Trim = "" Then

				' Same key choice as the first pass, with the IsValid filter dropped so a mapping
				' outside its validity still yields a code when nothing valid exists.
				For i = 0 To RegionMappingsEuring.Count - 1

					Schlüssel = ""
					If RegionMappingsEuring(i).Euring.Trim <> "" Then Schlüssel = RegionMappingsEuring(i).Euring.Trim.ToUpper

					If Schlüssel.Trim = "" And RegionMappingsEuring(i).Kuerzel.Trim <> "" Then Schlüssel = RegionMappingsEuring(i).Kuerzel.Trim.ToUpper
					If Schlüssel.Trim = "" Then Continue For

					'Bisherigen Schlüsselwert überschreiben
					If SchlüsselBisher.Trim = "" Then
						SchlüsselBisher = Schlüssel
					Else
						If Schlüssel.Replace("-", "").Trim.Length > SchlüsselBisher.Replace("-", "").Trim.Length Then SchlüsselBisher = Schlüssel
					End If

				Next i

			End If

			'Place Codes der Sprache 'EURing_SF' mit dem längsten Schlüssel aber ohne Filter auf gültiges Datum ermitteln
			If SchlüsselBisher.Trim = "" Then

                ' Last fallback. It takes any EURing_SF mapping with a non-empty Euring, whatever
                ' its validity.
                If Not RegionMappingsEuring_SF Is Nothing Then

                    For i = 0 To RegionMappingsEuring_SF.Count - 1

                        Schlüssel = ""
                        If RegionMappingsEuring_SF(i).Euring.Trim <> "" Then Schlüssel = RegionMappingsEuring_SF(i).Euring.Trim.ToUpper

                        If Schlüssel.Trim = "" Then Continue For

                        'Bisherigen Schlüsselwert überschreiben
                        If SchlüsselBisher.Trim = "" Then
                            SchlüsselBisher = Schlüssel
                        Else
                            If Schlüssel.Replace("-", "").Trim.Length > SchlüsselBisher.Replace("-", "").Trim.Length Then SchlüsselBisher = Schlüssel
                        End If

                    Next i

                End If

			End If

			' Ampersands in the chosen code are written as hyphens: "A&B" is returned and cached
			' as "A-B".
			SchlüsselBisher = SchlüsselBisher.Replace("&", "-")

			' When Force removed the old entry, this Add stores the recomputed value in its place.
			' An empty result is cached as well.
			_Mapping_Referenzort_PlaceCode.Add(FormatGUID_Std(GUID_Ort), SchlüsselBisher)

			Return SchlüsselBisher

		Catch ex As Exception

			' Any failure, including a failed region lookup, yields "" and leaves nothing cached
			' for this GUID.
			Return ""

		End Try

	End Function

	''' <summary>
	''' Returns the cached WGS84 coordinate for a place, loading it through AddMappingReferenzort on
	''' the first request. It returns Nothing when tblGeometrie has no usable row or any step
	''' throws.
	''' </summary>
	Public Function Get_Referenzort_Coordinate(GUID_Ort As String) As Coordinate

		Try

			' Unlike Get_Ortsbezeichnung, there is no check for an empty GUID, so an empty string
			' goes straight to the database lookup.
			If _Mapping_Referenzort_Koordinaten.ContainsKey(FormatGUID_Std(GUID_Ort)) = False Then AddMappingReferenzort(GUID_Ort)

			If _Mapping_Referenzort_Koordinaten.ContainsKey(FormatGUID_Std(GUID_Ort)) = True Then Return _Mapping_Referenzort_Koordinaten(FormatGUID_Std(GUID_Ort))

			' Reached when loading failed; nothing is cached, so the next call tries the database
			' again.
			Return Nothing

		Catch ex As Exception

			Return Nothing

		End Try

	End Function

	''' <summary>
	''' Returns the trimmed place name from the location cache, loading name and coordinates
	''' together on first use. An empty GUID, a failed load or an exception gives "".
	''' </summary>
	Public Function Get_Ortsbezeichnung(GUID_Ort As String) As String
		Dim Ortsbezeichnung As String = ""

		Try

			'keinen Ort angegeben...
			If GUID_Ort.Trim = "" Then Return ""


			'Mapping leer...
			If _Mapping_Referenzort Is Nothing Then Return ""


			' A single load fills both caches, so a later Get_Referenzort_Coordinate for the same
			' place is answered without another query.
			If _Mapping_Referenzort.ContainsKey(FormatGUID_Std(GUID_Ort)) = False Then AddMappingReferenzort(GUID_Ort)

			If _Mapping_Referenzort.ContainsKey(FormatGUID_Std(GUID_Ort)) = True Then Return _Mapping_Referenzort(FormatGUID_Std(GUID_Ort))

			Return ""

		Catch ex As Exception

			Return ""

		End Try

	End Function

	''' <summary>
	''' Rebuilds all mappings from scratch. A single Try covers every step, so if any query or Add
	''' throws, the dictionaries filled before that point keep their entries. Every later one,
	''' including the fixed Geschlecht and Toleranz pairs, stays empty but non-null.
	''' </summary>
	Private Sub InitMapping()
		Dim ds As DataSet

		Try

			' All dictionaries are created before any query runs, so after a failed load the
			' getters find empty maps and return their defaults rather than hitting Nothing.
			_Mapping_Arten = New Dictionary(Of Integer, String)
			_Mapping_VerifikationRingNummer = New Dictionary(Of Integer, String)
            _Mapping_Geschlecht = New Dictionary(Of String, clsEnums.eGeschlecht)
            _Mapping_Referenzort = New Dictionary(Of String, String)
            _Mapping_Referenzort_Koordinaten = New Dictionary(Of String, Coordinate)
            _Mapping_Referenzort_PlaceCode = New Dictionary(Of String, String)

			_Mapping_Fundtyp = New Dictionary(Of Integer, String)
			_Mapping_Sonderkennzeichen_Art = New Dictionary(Of Integer, String)
			_Mapping_Alter = New Dictionary(Of Integer, String)
			_Mapping_Genauigkeit_Datum = New Dictionary(Of Integer, String)
			_Mapping_Toleranz = New Dictionary(Of Integer, String)
			_Mapping_Fundursache = New Dictionary(Of Integer, String)
			_Mapping_Fundzustand = New Dictionary(Of Integer, String)


			'Art
			ds = _App.Database.GetDataset("SELECT ID_Art AS ID_Art,Euring AS Euring FROM tblArten WHERE NOT Euring IS NULL AND Euring <> ''")
			' There is no duplicate check here, so a repeated ID_Art throws on Add and ends the
			' whole initialisation in the catch.
			For Each dr As DataRow In ds.Tables(0).Rows
				_Mapping_Arten.Add(NZ(dr.Item("ID_Art"), 0), NZ(dr.Item("Euring"), ""))
			Next


			'Verifikation Ring-Nummer
			ds = _App.Database.GetDataset("SELECT ID_URef AS ID_URef,Euring AS Euring FROM tblUserRefList WHERE ID_UF=86 AND NOT Euring IS NULL AND Euring <> ''")
			For Each dr As DataRow In ds.Tables(0).Rows
				' Each code list in tblUserRefList is selected by its ID_UF value. A repeated
				' ID_URef is skipped, so the first row returned for that ID wins.
				If _Mapping_VerifikationRingNummer.ContainsKey(NZ(dr.Item("ID_URef"), "")) = True Then Continue For
				_Mapping_VerifikationRingNummer.Add(NZ(dr.Item("ID_URef"), 0), NZ(dr.Item("Euring"), ""))
			Next


			'Fundtyp
			ds = _App.Database.GetDataset("SELECT ID_URef AS ID_URef,Euring AS Euring FROM tblUserRefList WHERE ID_UF=66 AND NOT Euring IS NULL AND Euring <> ''")
			For Each dr As DataRow In ds.Tables(0).Rows
				If _Mapping_Fundtyp.ContainsKey(NZ(dr.Item("ID_URef"), "")) = True Then Continue For
				_Mapping_Fundtyp.Add(NZ(dr.Item("ID_URef"), 0), NZ(dr.Item("Euring"), ""))
			Next


			'Sonderkennzeichen Art
			ds = _App.Database.GetDataset("SELECT ID_URef AS ID_URef,Euring AS Euring FROM tblUserRefList WHERE ID_UF=83 AND NOT Euring IS NULL AND Euring <> ''")
			For Each dr As DataRow In ds.Tables(0).Rows
				If _Mapping_Sonderkennzeichen_Art.ContainsKey(NZ(dr.Item("ID_URef"), "")) = True Then Continue For
				_Mapping_Sonderkennzeichen_Art.Add(NZ(dr.Item("ID_URef"), 0), NZ(dr.Item("Euring"), ""))
			Next


			'Genauigkeit Datum
			ds = _App.Database.GetDataset("SELECT ID_URef AS ID_URef,Euring AS Euring FROM tblUserRefList WHERE ID_UF=65 AND NOT Euring IS NULL AND Euring <> ''")
			For Each dr As DataRow In ds.Tables(0).Rows
				If _Mapping_Genauigkeit_Datum.ContainsKey(NZ(dr.Item("ID_URef"), "")) = True Then Continue For
				_Mapping_Genauigkeit_Datum.Add(NZ(dr.Item("ID_URef"), 0), NZ(dr.Item("Euring"), ""))
			Next


			'Fundursache
			ds = _App.Database.GetDataset("SELECT ID_URef AS ID_URef,Euring AS Euring FROM tblUserRefList WHERE ID_UF=72 AND NOT Euring IS NULL AND Euring <> ''")
			For Each dr As DataRow In ds.Tables(0).Rows
				If _Mapping_Fundursache.ContainsKey(NZ(dr.Item("ID_URef"), "")) = True Then Continue For
				_Mapping_Fundursache.Add(NZ(dr.Item("ID_URef"), 0), NZ(dr.Item("Euring"), ""))
			Next


			'Fundzustand
			ds = _App.Database.GetDataset("SELECT ID_URef AS ID_URef,Euring AS Euring FROM tblUserRefList WHERE ID_UF=73 AND NOT Euring IS NULL AND Euring <> ''")
			For Each dr As DataRow In ds.Tables(0).Rows
				If _Mapping_Fundzustand.ContainsKey(NZ(dr.Item("ID_URef"), "")) = True Then Continue For
				_Mapping_Fundzustand.Add(NZ(dr.Item("ID_URef"), 0), NZ(dr.Item("Euring"), ""))
			Next


			'Alter
			ds = _App.Database.GetDataset("SELECT ID_Alter AS ID_Alter,Euring AS Euring FROM tblAlter WHERE NOT Euring IS NULL AND Euring <> ''")
			For Each dr As DataRow In ds.Tables(0).Rows
				' Like tblArten, this loop has no duplicate check.
				_Mapping_Alter.Add(NZ(dr.Item("ID_Alter"), 0), NZ(dr.Item("Euring"), ""))
			Next


			' Added only after every database step has succeeded. If any query failed,
			' Get_ID_Geschlecht always returns Unbekannt and Get_Geschlecht_Euring always returns
			' "U".
			_Mapping_Geschlecht.Add("M", clsEnums.eGeschlecht.Maennlich)
			_Mapping_Geschlecht.Add("F", clsEnums.eGeschlecht.Weiblich)


			'Toleranz
			_Mapping_Toleranz.Add(1, "0")
			' ID 1 and any unmapped ID both produce "0" in Get_Toleranz_Euring, so "0" alone does
			' not tell which case occurred.
			_Mapping_Toleranz.Add(4, "1")


		Catch ex As Exception

		End Try

	End Sub


	'Get_Art_Euring
	'==================================================================================================================================================================================================================================
	Public Function Get_Art_Euring(ID_Art As Integer) As String

		Try

			' An ID of 0, an unknown ID and any exception all give the string "0".
			If ID_Art = 0 Then Return "0"
			If _Mapping_Arten Is Nothing Then Return "0"
			If _Mapping_Arten.ContainsKey(ID_Art) = True Then Return _Mapping_Arten(ID_Art)

			Return "0"

		Catch ex As Exception

			Return "0"

		End Try

	End Function


	'Get_ID_Art
	'==================================================================================================================================================================================================================================
	Public Function Get_ID_Art(Art_Euring As String) As Integer

		Try

			If Art_Euring = "" Then Return 0
			If _Mapping_Arten Is Nothing Then Return 0

			' Left-pads short codes to five characters so they can match the stored codes: "12"
			' becomes "00012", "123" becomes "00123" and "1234" becomes "01234". The checks run in
			' this order, so an already padded value does not match a later length test. A
			' one-character code is not padded.
			If Art_Euring.Length = 2 Then Art_Euring = "000" & Art_Euring
            If Art_Euring.Length = 3 Then Art_Euring = "00" & Art_Euring
            If Art_Euring.Length = 4 Then Art_Euring = "0" & Art_Euring

            ' A linear scan that returns the first ID whose stored code is exactly equal, case
            ' included. If several IDs share a code, the one found first in dictionary enumeration
            ' order is returned.
            For Each kvp As KeyValuePair(Of Integer, String) In _Mapping_Arten

				If kvp.Value = Art_Euring Then Return kvp.Key

			Next

			Return 0

		Catch ex As Exception

			Return 0

		End Try

	End Function


	'Get_VerifikationRingNummer_Euring
	'==================================================================================================================================================================================================================================
	Public Function Get_VerifikationRingNummer_Euring(ID_VerifikationRing As Integer) As String

		Try

			If ID_VerifikationRing = 0 Then Return "0"
			If _Mapping_VerifikationRingNummer Is Nothing Then Return "0"
			If _Mapping_VerifikationRingNummer.ContainsKey(ID_VerifikationRing) = True Then Return _Mapping_VerifikationRingNummer(ID_VerifikationRing)

			Return "0"

		Catch ex As Exception

			Return "0"

		End Try

	End Function


	'Get_ID_VerifikationRing
	'==================================================================================================================================================================================================================================
	Public Function Get_ID_VerifikationRing(VerifikationRingNummer_Euring As String) As Integer

		Try

			' Compared as given, with no trimming, padding or case folding.
			If VerifikationRingNummer_Euring = "" Then Return 0
			If _Mapping_VerifikationRingNummer Is Nothing Then Return 0

			For Each kvp As KeyValuePair(Of Integer, String) In _Mapping_VerifikationRingNummer

				If kvp.Value = VerifikationRingNummer_Euring Then Return kvp.Key

			Next

			Return 0

		Catch ex As Exception

			Return 0

		End Try

	End Function


	'Get_Fundtyp_Euring
	'==================================================================================================================================================================================================================================
	Public Function Get_Fundtyp_Euring(ID_Fundtyp As Integer) As String

		Try

			If ID_Fundtyp = 0 Then Return "0"
			If _Mapping_Fundtyp Is Nothing Then Return "0"
			If _Mapping_Fundtyp.ContainsKey(ID_Fundtyp) = True Then Return _Mapping_Fundtyp(ID_Fundtyp)

			Return "0"

		Catch ex As Exception

			Return "0"

		End Try

	End Function


	'Get_ID_Fundtyp
	'==================================================================================================================================================================================================================================
	Public Function Get_ID_Fundtyp(Fundtyp_Euring As String) As Integer

		Try

			If Fundtyp_Euring = "" Then Return 0
			If _Mapping_Fundtyp Is Nothing Then Return 0

			For Each kvp As KeyValuePair(Of Integer, String) In _Mapping_Fundtyp

				If kvp.Value = Fundtyp_Euring Then Return kvp.Key

			Next

			Return 0

		Catch ex As Exception

			Return 0

		End Try

	End Function


	'Get_Sonderkennzeichen_Art_Euring
	'==================================================================================================================================================================================================================================
	Public Function Get_Sonderkennzeichen_Art_Euring(ID_Sonderkennzeichen_Art As Integer) As String

		Try

			' Unlike the other forward lookups, this one uses "ZZ" as the default for 0, an
			' unknown ID or an error.
			If ID_Sonderkennzeichen_Art = 0 Then Return "ZZ"
			If _Mapping_Sonderkennzeichen_Art Is Nothing Then Return "ZZ"

			Select Case ID_Sonderkennzeichen_Art
				' ID 493 returns "OM" before the dictionary is consulted, whatever the table holds
				' for it.
				Case 493 : Return "OM"

			End Select

			If _Mapping_Sonderkennzeichen_Art.ContainsKey(ID_Sonderkennzeichen_Art) = True Then

				' A one-character stored code is extended with "C", so a stored "A" is returned as
				' "AC".
				If _Mapping_Sonderkennzeichen_Art(ID_Sonderkennzeichen_Art).Length = 1 Then Return _Mapping_Sonderkennzeichen_Art(ID_Sonderkennzeichen_Art) & "C"

				Return _Mapping_Sonderkennzeichen_Art(ID_Sonderkennzeichen_Art)

			End If

			Return "ZZ"

		Catch ex As Exception

			Return "ZZ"

		End Try

	End Function


	'Get_ID_Sonderkennzeichen_Art
	'==================================================================================================================================================================================================================================
	Public Function Get_ID_Sonderkennzeichen_Art(Sonderkennzeichen_Art_Euring As String) As Integer

		Try

			If Sonderkennzeichen_Art_Euring = "" Then Return 0
			If _Mapping_Sonderkennzeichen_Art Is Nothing Then Return 0

			' Compares against the stored codes, not against this class's forward output. An "AC"
			' produced from a stored "A" therefore does not map back, and "OM" resolves only if
			' some row stores it.
			For Each kvp As KeyValuePair(Of Integer, String) In _Mapping_Sonderkennzeichen_Art

				If kvp.Value = Sonderkennzeichen_Art_Euring Then Return kvp.Key

			Next

			Return 0

		Catch ex As Exception

			Return 0

		End Try

	End Function


	'Get_ID_Geschlecht
	'==================================================================================================================================================================================================================================
	Public Function Get_ID_Geschlecht(Geschlecht_Euring As String) As clsEnums.eGeschlecht
		Dim ID_Geschlecht As clsEnums.eGeschlecht = clsEnums.eGeschlecht.Unbekannt

		Try

			' Only an exact "M" or "F" is recognised. Lowercase, "U" or anything else gives
			' Unbekannt, and Nothing makes ContainsKey throw, which also ends in Unbekannt.
			If _Mapping_Geschlecht Is Nothing Then Return ID_Geschlecht

			If _Mapping_Geschlecht.ContainsKey(Geschlecht_Euring) = True Then Return _Mapping_Geschlecht(Geschlecht_Euring)

			Return ID_Geschlecht

		Catch ex As Exception

			Return clsEnums.eGeschlecht.Unbekannt

		End Try

	End Function


	'Get_Geschlecht_Euring
	'==================================================================================================================================================================================================================================
	Public Function Get_Geschlecht_Euring(ID_Geschlecht As clsEnums.eGeschlecht) As String

		Try

			' Returns "" rather than "U" when the dictionary does not exist at all.
			If _Mapping_Geschlecht Is Nothing Then Return ""
			' An enum value with no mapping, including Undefiniert, gives "U".
			If _Mapping_Geschlecht.ContainsValue(ID_Geschlecht) = False Then Return "U"

			' Only values that the ContainsValue check above has already found reach this loop, so
			' it returns "M" or "F".
			For Each kvp As KeyValuePair(Of String, clsEnums.eGeschlecht) In _Mapping_Geschlecht

				If kvp.Value = ID_Geschlecht Then Return kvp.Key

			Next

			Return "U"

		Catch ex As Exception

			Return "U"

		End Try

	End Function


	'Get_Alter_Euring
	'==================================================================================================================================================================================================================================
	Public Function Get_Alter_Euring(ID_Alter As Integer) As String

		Try

			' An ID of 0, an unmapped ID and any exception all return "0".
			If ID_Alter = 0 Then Return "0"
			If _Mapping_Alter Is Nothing Then Return "0"
			If _Mapping_Alter.ContainsKey(ID_Alter) = True Then Return _Mapping_Alter(ID_Alter)

			Return "0"

		Catch ex As Exception

			Return "0"

		End Try

	End Function


	'Get_ID_Alter
	'==================================================================================================================================================================================================================================
	Public Function Get_ID_Alter(Alter_Euring As String) As Integer

		Try

			If Alter_Euring = "" Then Return 0
			If _Mapping_Alter Is Nothing Then Return 0

			' Exact, case-sensitive match against the stored codes. Unlike Get_ID_Art, the input
			' is not padded.
			For Each kvp As KeyValuePair(Of Integer, String) In _Mapping_Alter

				If kvp.Value = Alter_Euring Then Return kvp.Key

			Next

			Return 0

		Catch ex As Exception

			Return 0

		End Try

	End Function


	'Get_Genauigkeit_Datum_Euring
	'==================================================================================================================================================================================================================================
	Public Function Get_Genauigkeit_Datum_Euring(ID_Genauigkeit_Datum As Integer) As String

		Try

			' An ID of 0, an unmapped ID and any exception all return "0".
			If ID_Genauigkeit_Datum = 0 Then Return "0"
			If _Mapping_Genauigkeit_Datum Is Nothing Then Return "0"
			If _Mapping_Genauigkeit_Datum.ContainsKey(ID_Genauigkeit_Datum) = True Then Return _Mapping_Genauigkeit_Datum(ID_Genauigkeit_Datum)

			Return "0"

		Catch ex As Exception

			Return "0"

		End Try

	End Function


	'Get_ID_Genauigkeit_Datum
	'==================================================================================================================================================================================================================================
	Public Function Get_ID_Genauigkeit_Datum(Genauigkeit_Datum_Euring As String) As Integer

		Try

			If Genauigkeit_Datum_Euring = "" Then Return 0
			If _Mapping_Genauigkeit_Datum Is Nothing Then Return 0

			For Each kvp As KeyValuePair(Of Integer, String) In _Mapping_Genauigkeit_Datum

				If kvp.Value = Genauigkeit_Datum_Euring Then Return kvp.Key

			Next

			Return 0

		Catch ex As Exception

			Return 0

		End Try

	End Function


	'Get_Toleranz_Euring
	'==================================================================================================================================================================================================================================
	Public Function Get_Toleranz_Euring(ID_Toleranz As Integer) As String

		Try

			If ID_Toleranz = 0 Then Return "0"
			If _Mapping_Toleranz Is Nothing Then Return "0"
			' Example: 4 gives "1", while 1, 0 and unknown IDs such as 2 all give "0".
			If _Mapping_Toleranz.ContainsKey(ID_Toleranz) = True Then Return _Mapping_Toleranz(ID_Toleranz)

			Return "0"

		Catch ex As Exception

			Return "0"

		End Try

	End Function


	'Get_ID_Toleranz
	'==================================================================================================================================================================================================================================
	Public Function Get_ID_Toleranz(Toleranz_Euring As String) As Integer

		Try

			If Toleranz_Euring = "" Then Return 0
			If _Mapping_Toleranz Is Nothing Then Return 0

			For Each kvp As KeyValuePair(Of Integer, String) In _Mapping_Toleranz

				' Reverses the fixed pairs: "0" gives 1, "1" gives 4, and any other text gives 0.
				If kvp.Value = Toleranz_Euring Then Return kvp.Key

			Next

			Return 0

		Catch ex As Exception

			Return 0

		End Try

	End Function


	'Get_Fundzustand_Euring
	'==================================================================================================================================================================================================================================
	Public Function Get_Fundzustand_Euring(ID_Fundzustand As Integer) As String

		Try

			' An ID of 0, an unmapped ID and any exception all return "0".
			If ID_Fundzustand = 0 Then Return "0"
			If _Mapping_Fundzustand Is Nothing Then Return "0"
			If _Mapping_Fundzustand.ContainsKey(ID_Fundzustand) = True Then Return _Mapping_Fundzustand(ID_Fundzustand)

			Return "0"

		Catch ex As Exception

			Return "0"

		End Try

	End Function


	'Get_ID_Fundzustand
	'==================================================================================================================================================================================================================================
	Public Function Get_ID_Fundzustand(Fundzustand_Euring As String) As Integer

		Try

			If Fundzustand_Euring = "" Then Return 0
			If _Mapping_Fundzustand Is Nothing Then Return 0

			For Each kvp As KeyValuePair(Of Integer, String) In _Mapping_Fundzustand

				' Exact, case-sensitive match against the stored codes; the first matching ID
				' found is returned.
				If kvp.Value = Fundzustand_Euring Then Return kvp.Key

			Next

			Return 0

		Catch ex As Exception

			Return 0

		End Try

	End Function


	'Get_Fundursache_Euring
	'==================================================================================================================================================================================================================================
	Public Function Get_Fundursache_Euring(ID_Fundursache As Integer) As String

		Try

			' An ID of 0, an unmapped ID and any exception all return "0".
			If ID_Fundursache = 0 Then Return "0"
			If _Mapping_Fundursache Is Nothing Then Return "0"
			If _Mapping_Fundursache.ContainsKey(ID_Fundursache) = True Then Return _Mapping_Fundursache(ID_Fundursache)

			Return "0"

		Catch ex As Exception

			Return "0"

		End Try

	End Function


	'Get_ID_Fundursache
	'==================================================================================================================================================================================================================================
	Public Function Get_ID_Fundursache(Fundursache_Euring As String) As Integer

		Try

			If Fundursache_Euring = "" Then Return 0
			If _Mapping_Fundursache Is Nothing Then Return 0

			For Each kvp As KeyValuePair(Of Integer, String) In _Mapping_Fundursache

				' Exact, case-sensitive match against the stored codes. No match returns 0, the
				' same value used for empty input.
				If kvp.Value = Fundursache_Euring Then Return kvp.Key

			Next

			Return 0

		Catch ex As Exception

			Return 0

		End Try

	End Function


End Class
