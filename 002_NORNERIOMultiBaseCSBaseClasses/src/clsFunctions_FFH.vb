Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.GeoTools.clsCoordinateTransformations
Imports NORNERIO.MultiBaseCS.BaseClasses.clsFunctions_Tagebuch
Imports NORNERIO.MultiBaseCS.BaseClasses.clsFunctions_GIS
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses.clsFunctions_FFH
Imports NORNERIO.MultiBaseCS.BaseClasses.clsFunctions_FFH_Checks
Imports iTextSharp.text.pdf.draw
Imports NORNERIO.MultiBaseCS.BaseClasses.Schwellenwertparameter


Partial Public Class clsFunctions


	''' <summary>
	''' Teste, ob DataRow der Tabelle Bewertung_FFH_LRT leer ist. Dabei werden die Spalten Bewertung, Bewertung_Gutachterlich, Wert, Wert_String, Wert_Long, Wert_Double und Gutachterlich_Begruendung berücksichtigt.
	''' </summary>
	''' <returns>Boolean</returns>
	Public Function IsEmptyFFHLRTBewertung(ByVal oRow As DataRow) As Boolean
		'leere Zeile in Bewertung_FFH_LRT
		If oRow Is Nothing Then
			' A missing row counts as empty, so callers get True instead of an exception.
			Return True
		ElseIf CInt(NZ(oRow("Bewertung"), 0)) > 0 Then
			' Only positive numbers count as filled. Zero or a negative value in Bewertung,
			' Bewertung_Gutachterlich, Wert_Long or Wert_Double leaves the row empty, e.g.
			' Wert_Double = -0.5.
			Return False

		ElseIf CInt(NZ(oRow("Bewertung_Gutachterlich"), 0)) > 0 Then
			Return False

		ElseIf NZ(oRow("Wert"), "").ToString.Trim <> "" Then
			' Text made only of blanks counts as empty because of Trim.
			Return False

		ElseIf NZ(oRow("Wert_String"), "").ToString.Trim <> "" Then
			Return False

		ElseIf CInt(NZ(oRow("Wert_Long"), 0)) > 0 Then
			Return False

		ElseIf CDbl_DE(NZ(oRow("Wert_Double"), 0)) > 0 Then
			Return False

		ElseIf NZ(oRow("Gutachterlich_Begruendung"), "").ToString.Trim <> "" Then
			Return False
		Else
			' Each column is read by name, so a row lacking one of the seven columns throws
			' before reaching this.
			Return True
		End If
	End Function

	''' <summary>
	''' Teste, ob DataRow der Tabelle Bewertung_FFH leer ist. Dabei werden die Spalten Bewertung, Bewertung_Gutachterlich, Wert, Wert_String, Wert_Long, Wert_Double und Gutachterlich_Begruendung berücksichtigt.
	''' </summary>
	''' <returns>Boolean</returns>
	Public Function IsEmptyFFHBewertung(ByVal oRow As DataRow) As Boolean
		'leere Zeile in Bewertung_FFH
		If oRow Is Nothing Then
			' Bewertung_FFH rows follow the same rules as IsEmptyFFHLRTBewertung.
			Return True
		ElseIf CInt(NZ(oRow("Bewertung"), 0)) > 0 Then
			Return False

		ElseIf CInt(NZ(oRow("Bewertung_Gutachterlich"), 0)) > 0 Then
			Return False

		ElseIf NZ(oRow("Wert"), "").ToString.Trim <> "" Then
			Return False

		ElseIf NZ(oRow("Wert_String"), "").ToString.Trim <> "" Then
			Return False

		ElseIf CInt(NZ(oRow("Wert_Long"), 0)) > 0 Then
			Return False

		ElseIf CDbl_DE(NZ(oRow("Wert_Double"), 0)) > 0 Then
			Return False

		ElseIf NZ(oRow("Gutachterlich_Begruendung"), "").ToString.Trim <> "" Then
			Return False
		Else
			Return True
		End If
	End Function


End Class
