' Turns filter expressions written with short field aliases into SQL conditions on real table
' columns, and test-runs such a condition against the database. UpdateWhereClauseSyntax cleans up
' spacing, wildcards and operators, then maps each alias through UpdateWhereClauseSyntaxInt. It
' then hands the text to UpdateWhereClauseTempTables, which qualifies filter flags and filter
' tables with the names held in _App.Database for the current DBMS. Every step is a plain text
' replacement, so the order of the calls decides which pattern sees which text. CheckWhereClause
' wraps a condition in a SELECT, runs it as a scalar query and reports either an error message or
' whether rows matched.
Option Strict Off
Option Explicit On

Imports System.Text
Imports NORNERIO.Standard.BaseClasses.Enums

Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Global
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.PDF
Imports NORNERIO.Standard.Windows

Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip

Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base

Imports Syncfusion.Windows.Forms.Grid

Imports DotSpatial.Data
Imports System.Drawing.Drawing2D
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Grouping
Imports System.Drawing.Printing

Imports Syncfusion.Pdf.Parsing
Imports Syncfusion.DocToPDFConverter
Imports Syncfusion

Imports Syncfusion.Grid
Imports Syncfusion.DocIO.DLS
Imports Syncfusion.Pdf.Grid


Partial Public Class clsBeobachtungenList

#Region "Privat: Funktionen"

	''' <summary>
	''' Qualifies Flag_Filter, Flag_Filter_Ort and the table names tblFilterOrte and tblFilter with
	''' the names in _App.Database.FilterTable and FilterTableOrte. Every match is case-insensitive
	''' through CompareMethod.Text, so the ToLower on the search strings does not change what is
	''' found. A flag name is only rewritten when it follows a space or "(" and is followed by a
	''' space or "="; a flag followed by "&lt;", "&gt;" or "," stays as it is.
	''' </summary>
	Private Function UpdateWhereClauseTempTables(WhereClause As String) As String

		' Padding lets the space-bounded patterns also match a name at the very start or end of
		' the text; the Trim on return removes the padding again.
		WhereClause = " " & WhereClause & " "

		' A DBMS not listed here gets no flag qualification, only the table-name rewrites after
		' the Select.
		Select Case _App.Database.DBMS
			' For Access only Flag_Filter is qualified, always with tblDaten; Flag_Filter_Ort is
			' left unchanged.
			Case eDBMS.eAccess
				WhereClause = Replace(WhereClause, " Flag_Filter ".ToLower, " tblDaten.Flag_Filter ", , , CompareMethod.Text)
				WhereClause = Replace(WhereClause, " Flag_Filter=".ToLower, " tblDaten.Flag_Filter=", , , CompareMethod.Text)
				WhereClause = Replace(WhereClause, "(Flag_Filter ".ToLower, "(tblDaten.Flag_Filter ", , , CompareMethod.Text)
				WhereClause = Replace(WhereClause, "(Flag_Filter=".ToLower, "(tblDaten.Flag_Filter=", , , CompareMethod.Text)

			' SQLite wraps the table names in square brackets. Flag_Filter_Ort becomes the
			' Flag_Filter column of the FilterTableOrte table, so "(Flag_Filter_Ort=1)" turns into
			' "([FilterTableOrte name].Flag_Filter=1)".
			Case eDBMS.eSQLite
				' The Flag_Filter patterns cannot hit Flag_Filter_Ort, because there the next
				' character is an underscore rather than a space or "=".
				WhereClause = Replace(WhereClause, " Flag_Filter ".ToLower, " [" & _App.Database.FilterTable & "].Flag_Filter ", , , CompareMethod.Text)
				WhereClause = Replace(WhereClause, " Flag_Filter=".ToLower, " [" & _App.Database.FilterTable & "].Flag_Filter=", , , CompareMethod.Text)
				WhereClause = Replace(WhereClause, " Flag_Filter_Ort ".ToLower, " [" & _App.Database.FilterTableOrte & "].Flag_Filter ", , , CompareMethod.Text)
				WhereClause = Replace(WhereClause, " Flag_Filter_Ort=".ToLower, " [" & _App.Database.FilterTableOrte & "].Flag_Filter=", , , CompareMethod.Text)

				WhereClause = Replace(WhereClause, "(Flag_Filter ".ToLower, "([" & _App.Database.FilterTable & "].Flag_Filter ", , , CompareMethod.Text)
				WhereClause = Replace(WhereClause, "(Flag_Filter=".ToLower, "([" & _App.Database.FilterTable & "].Flag_Filter=", , , CompareMethod.Text)
				WhereClause = Replace(WhereClause, "(Flag_Filter_Ort ".ToLower, "([" & _App.Database.FilterTableOrte & "].Flag_Filter ", , , CompareMethod.Text)
				WhereClause = Replace(WhereClause, "(Flag_Filter_Ort=".ToLower, "([" & _App.Database.FilterTableOrte & "].Flag_Filter=", , , CompareMethod.Text)

			' PostgreSQL and MySQL get the same mapping as SQLite, but with unbracketed table
			' names.
			Case eDBMS.ePostGreSQL, eDBMS.eMySQL
				WhereClause = Replace(WhereClause, " Flag_Filter ".ToLower, " " & _App.Database.FilterTable & ".Flag_Filter ", , , CompareMethod.Text)
				WhereClause = Replace(WhereClause, " Flag_Filter=".ToLower, " " & _App.Database.FilterTable & ".Flag_Filter=", , , CompareMethod.Text)
				WhereClause = Replace(WhereClause, " Flag_Filter_Ort ".ToLower, " " & _App.Database.FilterTableOrte & ".Flag_Filter ", , , CompareMethod.Text)
				WhereClause = Replace(WhereClause, " Flag_Filter_Ort=".ToLower, " " & _App.Database.FilterTableOrte & ".Flag_Filter=", , , CompareMethod.Text)

				WhereClause = Replace(WhereClause, "(Flag_Filter ".ToLower, "(" & _App.Database.FilterTable & ".Flag_Filter ", , , CompareMethod.Text)
				WhereClause = Replace(WhereClause, "(Flag_Filter=".ToLower, "(" & _App.Database.FilterTable & ".Flag_Filter=", , , CompareMethod.Text)
				WhereClause = Replace(WhereClause, "(Flag_Filter_Ort ".ToLower, "(" & _App.Database.FilterTableOrte & ".Flag_Filter ", , , CompareMethod.Text)
				WhereClause = Replace(WhereClause, "(Flag_Filter_Ort=".ToLower, "(" & _App.Database.FilterTableOrte & ".Flag_Filter=", , , CompareMethod.Text)

		End Select

		' This must run before the tblFilterOrte replacements below, since it matches the literal
		' subquery text; its own "FROM tblFilterOrte)" is then renamed by those lines.
		' UpdateWhereClauseSyntax restores the subquery to exactly this unqualified form before
		' calling here.
		WhereClause = Replace(WhereClause, "(SELECT GUID_Ort FROM tblFilterOrte)".ToLower, "(SELECT " & _App.Database.FilterTableOrte & ".GUID_Ort FROM tblFilterOrte)", , , CompareMethod.Text)

		WhereClause = Replace(WhereClause, " tblFilterOrte ".ToLower, " " & _App.Database.FilterTableOrte & " ", , , CompareMethod.Text)
		WhereClause = Replace(WhereClause, " tblFilterOrte)".ToLower, " " & _App.Database.FilterTableOrte & ")", , , CompareMethod.Text)
		WhereClause = Replace(WhereClause, "(tblFilterOrte ".ToLower, "(" & _App.Database.FilterTableOrte & " ", , , CompareMethod.Text)
		' References with a dot are replaced wherever they occur, without needing a space or
		' parenthesis in front.
		WhereClause = Replace(WhereClause, "tblFilterOrte.", _App.Database.FilterTableOrte & ".", , , CompareMethod.Text)

		' "tblFilterOrte." is not hit here, because after "tblFilter" comes "O" rather than a dot.
		WhereClause = Replace(WhereClause, "tblFilter.", _App.Database.FilterTable & ".", , , CompareMethod.Text)

		' The Trim also drops any other leading or trailing blanks of the input.
		Return WhereClause.Trim

	End Function

	''' <summary>
	''' Replaces SearchString with ReplaceString, case-insensitively, only where it follows a space
	''' or "(" and is followed by a space, "&lt;", "&gt;" or "=". A prefix of a longer name is
	''' therefore left alone: with "Art_w", the text " Art_wissenschaftlich " is not touched because
	''' "i" follows. A name followed by ")" or "," is not rewritten either. The result goes back
	''' through the ByRef parameter.
	''' </summary>
	Private Sub UpdateWhereClauseSyntaxInt(ByRef WhereClause As String, SearchString As String, ReplaceString As String)
		'Erste Fassung (Klammer und vorangestellt ohne Hochkommata...
		WhereClause = Replace(WhereClause, " " & SearchString & " ", " " & ReplaceString & " ", , , CompareMethod.Text)
		' Because "<", ">" and "=" count as terminators, "Anzahl>=5" and "Anzahl<>0" are matched
		' as well as "Anzahl = 5".
		WhereClause = Replace(WhereClause, " " & SearchString & "<", " " & ReplaceString & "<", , , CompareMethod.Text)
		WhereClause = Replace(WhereClause, " " & SearchString & ">", " " & ReplaceString & ">", , , CompareMethod.Text)
		WhereClause = Replace(WhereClause, " " & SearchString & "=", " " & ReplaceString & "=", , , CompareMethod.Text)
		WhereClause = Replace(WhereClause, "(" & SearchString & " ", "(" & ReplaceString & " ", , , CompareMethod.Text)
		WhereClause = Replace(WhereClause, "(" & SearchString & "<", "(" & ReplaceString & "<", , , CompareMethod.Text)
		WhereClause = Replace(WhereClause, "(" & SearchString & ">", "(" & ReplaceString & ">", , , CompareMethod.Text)
		WhereClause = Replace(WhereClause, "(" & SearchString & "=", "(" & ReplaceString & "=", , , CompareMethod.Text)

		' The second block accepts the hyphen spelling too, so for "ID_Art" the text "ID-Art" is
		' also rewritten. String.Replace here is case-sensitive. For a SearchString without "ID_",
		' this block repeats the first one.
		WhereClause = Replace(WhereClause, " " & SearchString.Replace("ID_", "ID-") & " ", " " & ReplaceString & " ", , , CompareMethod.Text)
		WhereClause = Replace(WhereClause, " " & SearchString.Replace("ID_", "ID-") & "<", " " & ReplaceString & "<", , , CompareMethod.Text)
		WhereClause = Replace(WhereClause, " " & SearchString.Replace("ID_", "ID-") & ">", " " & ReplaceString & ">", , , CompareMethod.Text)
		WhereClause = Replace(WhereClause, " " & SearchString.Replace("ID_", "ID-") & "=", " " & ReplaceString & "=", , , CompareMethod.Text)
		WhereClause = Replace(WhereClause, "(" & SearchString.Replace("ID_", "ID-") & " ", "(" & ReplaceString & " ", , , CompareMethod.Text)
		WhereClause = Replace(WhereClause, "(" & SearchString.Replace("ID_", "ID-") & "<", "(" & ReplaceString & "<", , , CompareMethod.Text)
		WhereClause = Replace(WhereClause, "(" & SearchString.Replace("ID_", "ID-") & ">", "(" & ReplaceString & ">", , , CompareMethod.Text)
		WhereClause = Replace(WhereClause, "(" & SearchString.Replace("ID_", "ID-") & "=", "(" & ReplaceString & "=", , , CompareMethod.Text)

	End Sub

	''' <summary>
	''' erweitert ein Filterstatement um aktuelle DB-relevante SYNTAX
	''' </summary>
	''' <param name="WhereClause"></param>
	''' <returns></returns>
	Public Function UpdateWhereClauseSyntax(WhereClause As String) As String

		' Every cleanup and alias step below is a case-insensitive text replacement that sees the
		' output of the steps before it. Replaced names start with a table prefix and a dot, so a
		' later alias such as "Art" no longer finds "tblArten.Art_deutsch".
		If Not WhereClause.StartsWith(" ") Then
			WhereClause = " " & WhereClause
		End If

		'Wildcards
		WhereClause = Replace(WhereClause, "*", "%", , , CompareMethod.Text)

		' This pads the text a second time; together with the prefix above, it can now start with
		' two spaces, which the collapse below reduces.
		WhereClause = " " & WhereClause & " "
		' Line breaks must become spaces before the double-space collapse, so that a name at the
		' start of a new line still has the space the patterns need.
		WhereClause = Replace(WhereClause, vbCrLf, " ", , , CompareMethod.Text)

		' Reversed operators are normalized, so "Anzahl=>5" becomes "Anzahl>=5" and then matches
		' the "Anzahl>" pattern.
		WhereClause = Replace(WhereClause, "=>", ">=", , , CompareMethod.Text)
		WhereClause = Replace(WhereClause, "=<", "<=", , , CompareMethod.Text)

		' This is a single pass: each pair of spaces becomes one, so a run of three spaces ends up
		' as two.
		WhereClause = Replace(WhereClause, "  ", " ", , , CompareMethod.Text)

		'für Lizenz-Userfilter
		UpdateWhereClauseSyntaxInt(WhereClause, "Art LIKE", "tblArten.Art_deutsch LIKE")

		' The short forms that follow cannot match the full name, since each needs a terminator
		' right after it.
		UpdateWhereClauseSyntaxInt(WhereClause, "Art_wissenschaftlich", "tblArten.Art_wissenschaftlich")
		UpdateWhereClauseSyntaxInt(WhereClause, "Art_w", "tblArten.Art_wissenschaftlich")
		UpdateWhereClauseSyntaxInt(WhereClause, "Artw", "tblArten.Art_wissenschaftlich")
		UpdateWhereClauseSyntaxInt(WhereClause, "Artwissenschaftlich", "tblArten.Art_wissenschaftlich")

		UpdateWhereClauseSyntaxInt(WhereClause, "Art_deutsch", "tblArten.Art_deutsch")
		UpdateWhereClauseSyntaxInt(WhereClause, "Art_d", "tblArten.Art_deutsch")
		UpdateWhereClauseSyntaxInt(WhereClause, "Artd", "tblArten.Art_deutsch")
		UpdateWhereClauseSyntaxInt(WhereClause, "Artdeutsch", "tblArten.Art_deutsch")

		' Natura2000, Natura and Natura2K all map to the same column as FFH.
		UpdateWhereClauseSyntaxInt(WhereClause, "Natura2000", "tblArten.FFH")
		UpdateWhereClauseSyntaxInt(WhereClause, "Natura", "tblArten.FFH")
		UpdateWhereClauseSyntaxInt(WhereClause, "Natura2K", "tblArten.FFH")
		UpdateWhereClauseSyntaxInt(WhereClause, "Artengruppe", "tblArtengruppen.Gruppe")
		' The generic "Art" rewrite would also hit " Art " inside the literal "- Nicht
		' eingepflegte Art -", so it is skipped whenever that text occurs. "Art LIKE" is still
		' mapped by the earlier call.
		If Not WhereClause.ToLower.Contains("- Nicht eingepflegte Art -".ToLower) Then
			UpdateWhereClauseSyntaxInt(WhereClause, "Art", "tblArten.Art_deutsch")
		End If
		UpdateWhereClauseSyntaxInt(WhereClause, "Qualität", "tblQualitaet.Qualitaet")
		UpdateWhereClauseSyntaxInt(WhereClause, "Höhe", "tblDaten.Hoehe")
		UpdateWhereClauseSyntaxInt(WhereClause, "Bemerkung", "tblDaten.Bemerkung")
		UpdateWhereClauseSyntaxInt(WhereClause, "Ort", "tblDaten.Ortsbezeichnung")
		UpdateWhereClauseSyntaxInt(WhereClause, "MTB", "tblDaten.MTB")
		UpdateWhereClauseSyntaxInt(WhereClause, "MTBQ", "tblDaten.MTBQ")
		UpdateWhereClauseSyntaxInt(WhereClause, "Anzahl", "tblDaten.Anzahl_Min")
		' Beringer and Beobachter both map to tblBeobachter.Beobachter.
		UpdateWhereClauseSyntaxInt(WhereClause, "Beringer", "tblBeobachter.Beobachter")
		UpdateWhereClauseSyntaxInt(WhereClause, "Beobachter", "tblBeobachter.Beobachter")
		UpdateWhereClauseSyntaxInt(WhereClause, "Bestimmer", "tblBestimmer.Bestimmer")
		UpdateWhereClauseSyntaxInt(WhereClause, "Quelle", "tblDaten.Quelle")

		UpdateWhereClauseSyntaxInt(WhereClause, "GUID_Atlas", "tblDaten.GUID_Atlas")
		UpdateWhereClauseSyntaxInt(WhereClause, "GUID_Bestimmer", "tblDaten.GUID_Bestimmer")
		UpdateWhereClauseSyntaxInt(WhereClause, "GUID_GeprueftVon", "tblDaten.GUID_GeprueftVon")
		UpdateWhereClauseSyntaxInt(WhereClause, "GUID_Beobachter", "tblDaten.GUID_Beobachter")
		UpdateWhereClauseSyntaxInt(WhereClause, "GUID_Daten", "tblDaten.GUID_Daten")
		UpdateWhereClauseSyntaxInt(WhereClause, "GUID_Datenbankherkunft", "tblDaten.GUID_Datenbankherkunft")
		UpdateWhereClauseSyntaxInt(WhereClause, "GUID_Ort", "tblDaten.GUID_Ort")
		' The GUID_Ort rewrite above also qualified the column inside this subquery. This line
		' restores the unqualified form that UpdateWhereClauseTempTables expects and then
		' qualifies with the FilterTableOrte name.
		WhereClause = Replace(WhereClause, "(SELECT tblDaten.GUID_Ort FROM tblFilterOrte)", "(SELECT GUID_Ort FROM tblFilterOrte)", , , CompareMethod.Text)
		UpdateWhereClauseSyntaxInt(WhereClause, "GUID_Sammlung", "tblDaten.GUID_Sammlung")
		UpdateWhereClauseSyntaxInt(WhereClause, "GUID_Herkunft", "tblDaten.GUID_Herkunft")
		UpdateWhereClauseSyntaxInt(WhereClause, "GUID_Datenbankherkunft", "tblDaten.GUID_Datenbankherkunft")
		UpdateWhereClauseSyntaxInt(WhereClause, "GUID_Import", "tblDaten.GUID_Import")

		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Art", "tblDaten.ID_Art")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Artengruppe", "tblArten.ID_Gruppe")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Atlas", "tblDaten.ID_Atlas")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Beobachter", "tblBeobachter.ID_Beobachter")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Besatz", "tblDaten.ID_Besatz")
		' "ID" needs a terminator right after it, so it cannot hit names such as "ID_Art". The
		' resulting tblDaten.ID_Daten is left alone by the ID_Daten line below, because a dot
		' precedes it there.
		UpdateWhereClauseSyntaxInt(WhereClause, "ID", "tblDaten.ID_Daten")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Daten", "tblDaten.ID_Daten")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Einheit", "tblDaten.ID_Einheit")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Fundtyp", "tblDaten.ID_Fundtyp")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Gruppe", "tblArten.ID_Gruppe")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Herkunft", "tblHerkunft.ID_Herkunft")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Kategorie", "tblDaten.ID_Kategorie")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Nachweistyp", "tblDaten.ID_Nachweistyp")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Qualitaet", "tblDaten.ID_Qualitaet")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Qualität", "tblDaten.ID_Qualitaet")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Quartiertyp", "tblDaten.ID_Quartiertyp")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Reproduktion", "tblDaten.ID_Reproduktion")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Revierstatus", "tblDaten.ID_Revierstatus")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Toleranz", "tblDaten.ID_Toleranz")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Verhalten", "tblDaten.ID_Verhalten")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Verwendung", "tblDaten.ID_Verwendung")

		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Substrat", "tblDaten.ID_Substrat")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Substratzustand", "tblDaten.ID_Substratzustand")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Deckungsgrad", "tblDaten.ID_Deckungsgrad")

		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Traegerbaum", "tblDaten.ID_Traegerbaum")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Habitat", "tblDaten.ID_Habitat")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Schicht", "tblDaten.ID_Schicht")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Stadium", "tblDaten.ID_Stadium")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Wuchsstelle", "tblDaten.ID_Wuchsstelle")

		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Alter", "tblDaten.ID_Alter")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_GenauigkeitDatum", "tblDaten.ID_GenauigkeitDatum")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_GenauigkeitAnzahl", "tblDaten.ID_GenauigkeitAnzahl")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_FundTyp", "tblDaten.ID_FundTyp")
		UpdateWhereClauseSyntaxInt(WhereClause, "ID_Nachweissicherheit", "tblDaten.ID_Nachweissicherheit")

		UpdateWhereClauseSyntaxInt(WhereClause, "Ringnummer", "tblDaten.Ringnummer")
		UpdateWhereClauseSyntaxInt(WhereClause, "RingnummerText", "tblDaten.RingnummerText")
		UpdateWhereClauseSyntaxInt(WhereClause, "Ringserie", "tblDaten.Ringserie")
		UpdateWhereClauseSyntaxInt(WhereClause, "Zentrale", "tblDaten.Zentrale")

		' RoteListe and RL both map to the tblArten column named "RL" followed by the value of
		' _App.System.Bundesland.
		UpdateWhereClauseSyntaxInt(WhereClause, "RoteListe", "tblArten.RL" & _App.System.Bundesland)
		UpdateWhereClauseSyntaxInt(WhereClause, "RL", "tblArten.RL" & _App.System.Bundesland)
		UpdateWhereClauseSyntaxInt(WhereClause, "FFH", "tblArten.FFH")
		UpdateWhereClauseSyntaxInt(WhereClause, "BNatschG", "tblArten.BNatschG")
		' The bare alias below does not match after "tblHerkunft." because no space precedes it,
		' so the qualified spelling needs its own call; both end up as tblHerkunft.Erfassungstyp.
		UpdateWhereClauseSyntaxInt(WhereClause, "tblHerkunft.Erfassungstiefe", "tblHerkunft.Erfassungstyp")
		UpdateWhereClauseSyntaxInt(WhereClause, "Erfassungstiefe", "tblHerkunft.Erfassungstyp")
		UpdateWhereClauseSyntaxInt(WhereClause, "Erfassungstyp", "tblHerkunft.Erfassungstyp")

		UpdateWhereClauseSyntaxInt(WhereClause, "Region", "tblDaten.Region")
		UpdateWhereClauseSyntaxInt(WhereClause, "Flag_Service", "tblDaten.Flag_Service")
		UpdateWhereClauseSyntaxInt(WhereClause, "Flag_Basisort", "tblDaten.Flag_Basisort")

		UpdateWhereClauseSyntaxInt(WhereClause, "Ortsbezeichnung", "tblDaten.Ortsbezeichnung")
		UpdateWhereClauseSyntaxInt(WhereClause, "Fundort", "tblDaten.Ortsbezeichnung")
		UpdateWhereClauseSyntaxInt(WhereClause, "Ort", "tblDaten.Ortsbezeichnung")
		UpdateWhereClauseSyntaxInt(WhereClause, "Biotop", "tblDaten.Biotop")
		UpdateWhereClauseSyntaxInt(WhereClause, "Datum", "tblDaten.Datum")
		UpdateWhereClauseSyntaxInt(WhereClause, "Date_Changed", "tblDaten.Date_Changed")
		UpdateWhereClauseSyntaxInt(WhereClause, "Date_Create", "tblDaten.Date_Create")
		UpdateWhereClauseSyntaxInt(WhereClause, "Date_Insert", "tblDaten.Date_Insert")

		UpdateWhereClauseSyntaxInt(WhereClause, "Raster", "tblDaten.Raster")
		UpdateWhereClauseSyntaxInt(WhereClause, "LAEARaster", "tblDaten.LAEARaster")
		UpdateWhereClauseSyntaxInt(WhereClause, "LAEACellCode", "tblDaten.LAEACellCode")
		UpdateWhereClauseSyntaxInt(WhereClause, "LAEA1CellCode", "tblDaten.LAEA1CellCode")

		' These search strings include a quoted value, so they only match with single quotes and a
		' terminator after the closing quote: " Quadrant='SO' " becomes " tblDaten.MTBQ=4 ".
		' Double quotes are turned into single quotes only at the end, too late for these
		' patterns.
		UpdateWhereClauseSyntaxInt(WhereClause, "Quadrant='NW'", "tblDaten.MTBQ=1")
		UpdateWhereClauseSyntaxInt(WhereClause, "Quadrant='NO'", "tblDaten.MTBQ=2")
		UpdateWhereClauseSyntaxInt(WhereClause, "Quadrant='SW'", "tblDaten.MTBQ=3")
		UpdateWhereClauseSyntaxInt(WhereClause, "Quadrant='SO'", "tblDaten.MTBQ=4")

		UpdateWhereClauseSyntaxInt(WhereClause, "xWGS84", "tblDaten.xWGS84")
		UpdateWhereClauseSyntaxInt(WhereClause, "yWGS84", "tblDaten.yWGS84")

		' Filter becomes an unqualified Flag_Filter here, and UpdateWhereClauseTempTables adds the
		' table for the current DBMS, so this must run before that call. Export stays an
		' unqualified Flag_Export.
		UpdateWhereClauseSyntaxInt(WhereClause, "Filter", "Flag_Filter")
		UpdateWhereClauseSyntaxInt(WhereClause, "Export", "Flag_Export")

		UpdateWhereClauseSyntaxInt(WhereClause, "Flag_LastImport", "tblDaten.Flag_LastImport")
		UpdateWhereClauseSyntaxInt(WhereClause, "LastImport", "tblDaten.Flag_LastImport")
		' Flag_Beringung becomes a condition on tblDaten.ID_FundTyp. The spaced spellings need
		' their own calls because the spaces are part of the search string: " Flag_Beringung = 1 "
		' becomes " tblDaten.ID_FundTyp = 540 ".
		UpdateWhereClauseSyntaxInt(WhereClause, "Flag_Beringung=0", "tblDaten.ID_FundTyp <> 540")
		UpdateWhereClauseSyntaxInt(WhereClause, "Flag_Beringung=1", "tblDaten.ID_FundTyp = 540")
		UpdateWhereClauseSyntaxInt(WhereClause, "Flag_Beringung = 0", "tblDaten.ID_FundTyp <> 540")
		UpdateWhereClauseSyntaxInt(WhereClause, "Flag_Beringung = 1", "tblDaten.ID_FundTyp = 540")
		UpdateWhereClauseSyntaxInt(WhereClause, "tblDaten.Flag_Beringung=0", "tblDaten.ID_FundTyp <> 540")
		UpdateWhereClauseSyntaxInt(WhereClause, "tblDaten.Flag_Beringung=1", "tblDaten.ID_FundTyp = 540")
		UpdateWhereClauseSyntaxInt(WhereClause, "tblDaten.Flag_Beringung = 0", "tblDaten.ID_FundTyp <> 540")
		UpdateWhereClauseSyntaxInt(WhereClause, "tblDaten.Flag_Beringung = 1", "tblDaten.ID_FundTyp = 540")

		' The Toleranz column depends on the application edition. The earlier ID_Toleranz result
		' is not hit here because an underscore precedes the name.
		Select Case _App.Version.AppEdition
			Case clsEnums.eAppEdition.BirdBase
				UpdateWhereClauseSyntaxInt(WhereClause, "Toleranz", "tblToleranz.BirdBase")
			Case Else
				UpdateWhereClauseSyntaxInt(WhereClause, "Toleranz", "tblToleranz.Toleranz")
		End Select

		' This must follow all alias rewrites, since they produce the unqualified Flag_Filter and
		' the subquery that it qualifies; it also trims the result.
		WhereClause = UpdateWhereClauseTempTables(WhereClause)

		' This runs last, so every double-quoted value reaches the SQL as a single-quoted string
		' literal.
		WhereClause = Replace(WhereClause, """", "'", , , CompareMethod.Text)

		Return WhereClause

	End Function

#End Region

#Region "Privat: Test-Funktionen"

	''' <summary>
	''' Returns an empty string when the filter is blank or the query ran; HasRecords then tells
	''' whether anything matched. On failure it returns the translated error text and puts the
	''' failing SQL in sExceptionSQL. A blank filter returns before HasRecords is touched.
	''' </summary>
	Public Function CheckWhereClause(sWhereClause As String, nFilterModus As eFilterModus, Optional ByRef HasRecords As Boolean = False, Optional sOrderClause As String = "", Optional ByRef sExceptionSQL As String = "") As String

		Dim sSQL As New StringBuilder

		'Felder müssen unterschieden werden, wenn Nebentabellen abgefragt werden sollen
		'Soll doch einfach die Anzahl der gefundenen beobachtungen zurückgeben...
		If sWhereClause.Trim = "" Then Return ""

		' With an order clause, the query selects the constant 1 per matching row and the ORDER BY
		' is appended; without one, it counts all matches.
		If sOrderClause.Trim <> "" Then
			sSQL.Append("SELECT 1 ")
		Else
			sSQL.Append("SELECT COUNT(*) ")
		End If
		' The trash replacements below act on the whole text built here, join part and condition
		' included.
		sSQL.Append(Me.GetJoinSQL(nFilterModus))
		sSQL.Append(" WHERE " & Me.GetSQLWhereClause(sWhereClause, nFilterModus))

		If sOrderClause.Trim <> "" Then _
			sSQL.Append(" ORDER BY " & sOrderClause)

		' HasRecords is reset before running, so a failed query leaves it False.
		HasRecords = False

		'Leider erfordert die Methode ExcuteScalar Dim rc = _App.NetObjects.Access.ExecuteScalar(...
		'mindestens eine Variable auf der Left-Hand-Side :-(
		If nFilterModus = eFilterModus.Papierkorb Then
			' In trash mode, every "tblDaten." reference and the "FROM tblDaten" text are pointed
			' at tblTrash. StringBuilder.Replace is case-sensitive, so other spellings stay
			' unchanged.
			sSQL.Replace("tblDaten.", "tblTrash.")
			sSQL.Replace("FROM tblDaten", "FROM tblTrash")
		End If

		Try
			' With Option Strict Off, the scalar is converted implicitly to Integer; this
			' conversion is inside the Try as well.
			Dim rc As Integer = _App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, sSQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
			' With COUNT(*) this is the number of matches: 3 sets HasRecords, while 0 leaves it
			' False.
			If rc > 0 Then HasRecords = True
			Return ""

		Catch ex As Exception

			'Mit Fehlermeldung abbrechen...
			sExceptionSQL = Standard.Components.clsGlobalFunctions.GetExceptionSQL(ex)
			' Any exception from building the command, running it or converting the scalar ends
			' here; a non-empty return is the caller's only sign of failure.
			Return _App.NetObjects.Access.TranslateOracleError(ex.Message)

		End Try

	End Function

#End Region

End Class
