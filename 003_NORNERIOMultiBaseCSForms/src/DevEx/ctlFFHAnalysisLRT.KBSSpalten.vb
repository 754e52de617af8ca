' Assigns each KBS row a column number so that rows linked through a predecessor id or a mapping
' id within the same group share one column, provided their year ranges do not overlap.
' KBSVorbereiten must run first: it marks predecessor keys that several rows claim for overlapping
' years. KBSSpalte then resolves and caches each KBS id, using dictionaries keyed by "group|id".
' KBSHatSpalte checks the resulting column name against the table and otherwise falls back to
' data-type rules.
Option Explicit On

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors
Imports DevExpress.XtraWizard
Imports Microsoft.Web.WebView2.WinForms

Namespace DevEx

Partial Public Class ctlFFHAnalysisLRT
	Inherits ctlBase


#Region "Dim's"

#End Region

#Region "IContentUserControl"

#Region "Properties"


	''' <summary>
	''' Results are cached per KBS id, so the first call for an id fixes its column for later calls.
	''' </summary>
	Private Function KBSSpalte(oRow As DataRow) As String

		Dim nKBS As Integer = NZ(oRow("ID_KBSLRT"), 0)
		Dim nSpalte As Integer = 0

		' A missing or non-positive id is returned as its own column, for example 0.
		If (nKBS < 1) Then Return nKBS

		If (_KBSSpalte.TryGetValue(nKBS, nSpalte)) Then Return nSpalte

		Dim sPrefixe As String = KBSFeld(oRow, "ID_KBSLRTGruppe") & "|"
		Dim nVon As Integer = KBSFeld(oRow, "JahrVon")
		' A JahrBis of 0 or a missing JahrBis means an open end.
		Dim nBis As Integer = If(KBSFeld(oRow, "JahrBis") > 0, KBSFeld(oRow, "JahrBis"), Integer.MaxValue)
		Dim nKBSMap As Integer = If(_KBSVorgaengerMapping, KBSFeld(oRow, "ID_Mapping"), nKBS)
		Dim nPrev As Integer = KBSFeld(oRow, "ID_KBSLRT_Prev")

		' An ambiguous predecessor key is ignored, so this row cannot join a column that several
		' overlapping successors claim.
		If (nPrev > 0 AndAlso _KBSMehrdeutig.Contains(sPrefixe & nPrev)) Then nPrev = 0

		' The empty branches keep the nSpalte that TryGetValue filled in. The predecessor's column
		' is tried first, then the column registered under this row's mapping id.
		If (nPrev > 0 AndAlso _KBSKennung.TryGetValue(sPrefixe & nPrev, nSpalte) AndAlso KBSNacheinander(nSpalte, nVon, nBis)) Then
		ElseIf (nKBSMap > 0 AndAlso _KBSVorgaenger.TryGetValue(sPrefixe & nKBSMap, nSpalte) AndAlso KBSNacheinander(nSpalte, nVon, nBis)) Then
		Else
			nSpalte = nKBS
			' A new column takes the KBS id as its number and starts an empty list of year ranges.
			_KBSGueltigkeiten(nSpalte) = New List(Of Integer())
		End If

		_KBSGueltigkeiten(nSpalte).Add({nVon, nBis})
		' The first registration wins. A later row whose predecessor equals nKBSMap finds this
		' column through _KBSKennung.
		If (nKBSMap > 0 AndAlso Not _KBSKennung.ContainsKey(sPrefixe & nKBSMap)) Then _KBSKennung.Add(sPrefixe & nKBSMap, nSpalte)
		If (nPrev > 0 AndAlso Not _KBSVorgaenger.ContainsKey(sPrefixe & nPrev)) Then _KBSVorgaenger.Add(sPrefixe & nPrev, nSpalte)
		_KBSSpalte.Add(nKBS, nSpalte)

		Return nSpalte

	End Function


	''' <summary>
	''' Returns True when the range overlaps none of the column's stored ranges, with inclusive
	''' bounds. For a stored range of 2010–2015, 2015–2020 gives False and 2016–2020 gives True.
	''' </summary>
	Private Function KBSNacheinander(nSpalte As Integer, nVon As Integer, nBis As Integer) As Boolean

		For Each oP In _KBSGueltigkeiten(nSpalte)
			If (nVon <= oP(1) AndAlso nBis >= oP(0)) Then Return False
		Next

		Return True

	End Function


	Private Sub KBSVorbereiten(oRows As IEnumerable(Of DataRow))

		Dim oAllPaths As New Dictionary(Of String, Dictionary(Of Integer, Integer()))

		_KBSMehrdeutig.Clear()

		For Each oRow As DataRow In oRows

			Dim nKBS As Integer = KBSFeld(oRow, "ID_KBSLRT")
			Dim nPrev As Integer = KBSFeld(oRow, "ID_KBSLRT_Prev")

			If (nKBS < 1 OrElse nPrev < 1) Then Continue For

			Dim sPrefixe As String = KBSFeld(oRow, "ID_KBSLRTGruppe") & "|" & nPrev

			If (Not oAllPaths.ContainsKey(sPrefixe)) Then oAllPaths.Add(sPrefixe, New Dictionary(Of Integer, Integer()))

			' A repeated KBS id under the same key overwrites its earlier range.
			oAllPaths(sPrefixe)(nKBS) = {KBSFeld(oRow, "JahrVon"), If(KBSFeld(oRow, "JahrBis") > 0, KBSFeld(oRow, "JahrBis"), Integer.MaxValue)}

		Next

		For Each oE As KeyValuePair(Of String, Dictionary(Of Integer, Integer())) In oAllPaths

			Dim oP As List(Of Integer()) = oE.Value.Values.ToList

			For i As Integer = 0 To oP.Count - 2
				For ii = i + 1 To oP.Count - 1
					If (oP(i)(0) <= oP(ii)(1) AndAlso oP(ii)(0) <= oP(i)(1)) Then _KBSMehrdeutig.Add(oE.Key)
				Next
			Next

		Next

	End Sub


	''' <summary>
	''' An explicit entry in the value or rating set overrides _KBSAngelegt. Only ids found in
	''' neither set fall back to the data type.
	''' </summary>
	Private Function KBSHatSpalte(oDataTable As DataTable, oRow As DataRow, bWert As Boolean) As Boolean

		Dim nKBS As Integer = NZ(oRow("ID_KBSLRT"), 0)

		If (Not oDataTable.Columns.Contains(If(bWert, "FFH_Parameter_Wert_", "FFH_Parameter_") & KBSSpalte(oRow))) Then Return False

		If ((If(bWert, _KBSMitWert, _KBSMitBewertung)).Contains(nKBS)) Then Return True
		If (_KBSAngelegt.Contains(nKBS)) Then Return False

		Dim nType As Integer = NZ(oRow("ID_DataType"), 0)

		Return If(bWert, KBSTypMitWert(nType), KBSTypMitBewertung(nType))

	End Function


	Private Shared Function KBSTypMitWert(nDataType As Integer) As Boolean
		Select Case nDataType
			Case 1, 2, 3, 5, 7, 10, 13, 16, 18, 19, 20, 21, 23, 24, 25, 26 : Return True
			Case Else : Return False
		End Select

	End Function


	Private Shared Function KBSTypMitBewertung(nDataType As Integer) As Boolean
		Select Case nDataType
			Case 1 To 5, 23 To 26 : Return True
			Case Else
				Return False
		End Select
	End Function


	Private Shared Function KBSFeld(oRow As DataRow, sFeld As String) As Integer
		' A missing or non-numeric field yields 0, which callers treat as absent.
		If (Not oRow.Table.Columns.Contains(sFeld)) Then Return 0
		If (Not IsNumber(NZ(oRow(sFeld), ""))) Then Return 0
		Return NZ(oRow(sFeld), 0)
	End Function


	Private Function BerichtszeitraumText(Jahr As Integer) As String
		Return CStr(_App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr) + 1) & " - " & CStr(_App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr) + 1)
	End Function

#End Region

#End Region

End Class

End Namespace
