' Turns rows of imported tables into clsBirdBaseBeobachtung objects: DataRowItemToBeobachtung
' picks a converter by file type, and the converters split ring strings into Zentrale, Ringserie
' and Ringnummer before filling the observation. ParseRingnummer_Buntfußsturmschwalbe splits a
' letter prefix from a number. ParseRingnummer_Zwergseeschwalbe tokenises the text, infers a
' series for home-Zentrale rings from a leading digit or a tblRinge lookup, and rejects Zentrale
' codes with an empty GUID. The Buntfußsturmschwalbe converter clears LastErrors, reports each
' rejected row through AddError with its line number, and stores the place lookup in class fields
' so the lookup runs only while the stored GUID is empty.
Option Explicit On
Option Strict On

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Assistents

Imports System.Text
Imports NetTopologySuite.Geometries

Partial Public Class clsConverter_BirdBase

    ''' <summary>
    ''' Dispatches one row to the converter for its file type. Both variants of a family share one
    ''' converter. The Larus converter also receives ID_FileType to tell its four variants apart,
    ''' and only some converters get LineNumber for their error messages.
    ''' </summary>
    Public Function DataRowItemToBeobachtung(ByVal oRow As System.Data.DataRow, ByVal ID_FileType As clsEnums.eTypeBirdBaseSDF, ByVal Force As Boolean, ByVal LineNumber As Integer) As clsBirdBaseBeobachtung

        Select Case ID_FileType

            Case clsEnums.eTypeBirdBaseSDF.ICora_CSV
                Return DataRowItemToBeobachtung_ICora(oRow, Force)

            Case clsEnums.eTypeBirdBaseSDF.Geese_Beringungen_XLSX
                Return DataRowItemToBeobachtung_Geese(oRow, Force)

            Case clsEnums.eTypeBirdBaseSDF.Geese_Wiederfunde_XLSX
                Return DataRowItemToBeobachtung_Geese(oRow, Force)

            Case clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX
                Return DataRowItemToBeobachtung_Larus(oRow, Force, ID_FileType)

            Case clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX
                Return DataRowItemToBeobachtung_Larus(oRow, Force, ID_FileType)

            Case clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX
                Return DataRowItemToBeobachtung_Larus(oRow, Force, ID_FileType)

            Case clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX
                Return DataRowItemToBeobachtung_Larus(oRow, Force, ID_FileType)

            Case clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV
                Return DataRowItemToBeobachtung_Larus_Klein(oRow, Force, LineNumber)

            Case clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV
                Return DataRowItemToBeobachtung_Larus_Klein(oRow, Force, LineNumber)

            Case clsEnums.eTypeBirdBaseSDF.Mandarinente_Wiederfunde_XLSX
                Return DataRowItemToBeobachtung_Mandarinente(oRow, Force, LineNumber)

            Case clsEnums.eTypeBirdBaseSDF.Grosstrappe_Wiederfunde_XLSX
                Return DataRowItemToBeobachtung_Grosstrappe(oRow, Force, LineNumber)

            Case clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX
                Return DataRowItemToBeobachtung_Zwergseeschwalbe(oRow, Force, LineNumber)

            Case clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX
                Return DataRowItemToBeobachtung_Buntfußsturmschwalbe(oRow, Force, LineNumber)

            ' Unhandled file types yield Nothing, which is the same result a converter returns for
            ' a rejected row.
            Case Else
                Return Nothing

        End Select

    End Function

    ''' <summary>
    ''' Compares two ring triples ignoring surrounding blanks and letter case, so " deh " matches
    ''' "DEH". It returns at the first part that differs.
    ''' </summary>
    Private Function IsRingnummerEqual(ByVal Zentrale1 As String, ByVal Ringserie1 As String, ByVal Ringnummer1 As String, ByVal Zentrale2 As String, ByVal Ringserie2 As String, ByVal Ringnummer2 As String) As Boolean

        If Zentrale1.Trim.ToUpper <> Zentrale2.Trim.ToUpper Then
            Return False
        End If

        If Ringserie1.Trim.ToUpper <> Ringserie2.Trim.ToUpper Then
            Return False
        End If

        If Ringnummer1.Trim.ToUpper <> Ringnummer2.Trim.ToUpper Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Splits a ring such as "AB 00123" into Zentrale "DEH", the leading non-digit characters as
    ''' Ringserie, and the rest as Ringnummer. It returns False when the series or a numeric number
    ''' is missing.
    ''' </summary>
    Private Function ParseRingnummer_Buntfußsturmschwalbe(ByVal sRingnummer As String, ByRef Zentrale As String, ByRef Ringserie As String, ByRef Ringnummer As String) As Boolean

        Zentrale = ""
        Ringserie = ""
        Ringnummer = ""

        If sRingnummer.Trim = "" Then
            Return False
        End If

        ' Zentrale is fixed to "DEH" for every input. The loop collects characters up to the first
        ' digit, so "AB 00123" yields Ringserie "AB " with its trailing space kept.
        Zentrale = "DEH"
        For Each c As Char In sRingnummer
            If Char.IsDigit(c) Then
                Exit For
            Else
                Ringserie = Ringserie & c
            End If
        Next

        ' A ring that starts with a digit has no prefix and is rejected here.
        If Ringserie.Trim = "" Then
            Return False
        End If

        ' Removes every occurrence of the series text, case-insensitively via ToUpper, so "AB
        ' 00123" leaves "00123".
        Ringnummer = sRingnummer.ToUpper.Replace(Ringserie.ToUpper, "").Trim

        ' CLng drops leading zeros: "00123" becomes "123". Non-numeric leftovers, such as a second
        ' letter block after digits, make the parse fail.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Ringnummer) Then
            Ringnummer = CLng(Ringnummer).ToString
            Return True
        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' Parses free-text rings of the form "&lt;Zentrale&gt; [&lt;series&gt;] &lt;number&gt;", with
    ''' dots allowed as separators. Example: "DEH S 12345" gives Zentrale "DEH", Ringserie "S",
    ''' Ringnummer "12345".
    ''' </summary>
    Private Function ParseRingnummer_Zwergseeschwalbe(ByVal sRingnummer As String, ByRef Zentrale As String, ByRef Ringserie As String, ByRef Ringnummer As String) As Boolean

        Zentrale = ""
        Ringserie = ""
        Ringnummer = ""

        If sRingnummer.Trim = "" Then
            Return False
        End If

        ' Placeholder entries that carry no ring are rejected before tokenising. The comparison
        ' ignores case and outer blanks.
        If sRingnummer.Trim.ToLower = "Nonring".ToLower Then
            Return False
        End If

        If sRingnummer.Trim.ToLower = "-".ToLower Then
            Return False
        End If

        If sRingnummer.Trim.ToLower = "*".ToLower Then
            Return False
        End If

        If sRingnummer.Trim.ToLower = "+     x".ToLower Then
            Return False
        End If

        If sRingnummer.Trim.ToLower = "÷/MR *".ToLower Then
            Return False
        End If


        ' Dots count as separators, so "DEH.S.12345" splits the same as "DEH S 12345". Empty
        ' tokens from repeated blanks are skipped below.
        sRingnummer = sRingnummer.Replace(".", " ")
        Dim oStringList() As String = sRingnummer.Split(New Char() {" "c})

        For Each sText As String In oStringList
            If sText.Trim = "" Then
                ' ignorieren
            Else
                ' The first non-empty token is always taken as the Zentrale code, upper-cased.
                If Zentrale.Trim = "" Then

                    Zentrale = sText.Trim.ToUpper
                Else

                    ' After the Zentrale, a token starting with a non-digit becomes the series. A
                    ' later such token overwrites an earlier one, as long as no number has been
                    ' seen yet.
                    If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sText.Substring(0, 1)) Then
                        Ringserie = sText.Trim.ToUpper
                    Else
                        ' The first token starting with a digit is the number. The loop ends
                        ' there, so any text after it is ignored.
                        If Ringnummer.Trim = "" Then
                            Ringnummer = sText.Trim.ToLower
                            ' After ToLower, this removes the letters a–z, so "12345b" becomes
                            ' "12345". Letters outside that range remain.
                            For i As Integer = 97 To 122 'ASCII-Code für a bis z
                                Ringnummer = Ringnummer.Replace(Chr(i), "")
                            Next

                            Exit For
                        End If
                    End If
                End If
            End If
        Next

        ' Home-Zentrale rings without a series get one derived from the number; other Zentrale
        ' codes get the series "k.A.".
        If Application.NetObjects.BirdBaseZentralen.ZentraleByCode(Zentrale).IsHomeZentrale Then
            ' deutsche Ringe

            If Ringserie.Trim = "" Then
                ' A leading 7 sets series "S0" but keeps the digit in the number.
                If Ringnummer.StartsWith("7") Then
                    Ringserie = "S0"
                End If
                ' A leading 8 or 9 is the series itself and is stripped. Example: "912345" becomes
                ' Ringserie "09" and Ringnummer "12345", and leading zeros left after the digit
                ' are then dropped by CLng.
                If Ringnummer.StartsWith("8") Then
                    Ringserie = "08"
                    Ringnummer = Ringnummer.Substring(1)
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Ringnummer) Then
                        Ringnummer = CLng(Ringnummer).ToString
                    End If
                ElseIf Ringnummer.StartsWith("9") Then
                    Ringserie = "09"
                    Ringnummer = Ringnummer.Substring(1)
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Ringnummer) Then
                        Ringnummer = CLng(Ringnummer).ToString
                    End If
                End If
            End If
            ' If no series could be derived, the ring table is searched for the exact number.
            ' Quotes are doubled for the SQL literal.
            If Ringserie.Trim = "" Then
                Dim oDataSet As DataSet

                oDataSet = Application.Database.GetDataset("SELECT Ringserie AS Ringserie FROM tblRinge INNER JOIN tblRingserien ON tblRinge.GUID_Ringserie=tblRingserien.GUID_Ringserie WHERE Ringnummer = '" & Ringnummer.Replace("'", "''") & "'")
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    Dim sDeutscheRingserie = CStr(Standard.Components.clsGlobalFunctions.NZ(oRow("Ringserie"), "")).Trim.ToUpper

                    ' Only the six listed series are accepted. When several rows match, the last
                    ' accepted one wins; with no match the series stays empty, and the parse still
                    ' succeeds.
                    If Not (sDeutscheRingserie = "S0" OrElse sDeutscheRingserie = "OA" OrElse sDeutscheRingserie = "08" OrElse sDeutscheRingserie = "09" OrElse sDeutscheRingserie = "OB" OrElse sDeutscheRingserie = "OC") Then
                        ' keine deutsche Ringserie
                    Else
                        Ringserie = CStr(Standard.Components.clsGlobalFunctions.NZ(oRow("Ringserie"), "")).Trim.ToUpper
                    End If
                Next
            End If

        Else

            ' A Zentrale code whose lookup yields an empty GUID is unknown, so the ring is
            ' rejected.
            If Standard.Components.clsGlobalFunctions.GUID_Empty(Application.NetObjects.BirdBaseZentralen.ZentraleByCode(Zentrale).GUID_Zentrale) Then
                Return False
            End If

            ' Foreign rings get the fixed series "k.A."; the number is normalised only when it is
            ' numeric.
            Ringserie = "k.A."
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Ringnummer) Then
                Ringnummer = CLng(Ringnummer).ToString
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Normalises a colour code list such as "rø-gr:bl" into "RT/GN/BL". Colons and dashes both
    ''' separate entries, and empty input returns "".
    ''' </summary>
    Private Function ParseFarbringe_Zwergseeschwalbe(ByVal InputText As String) As String

        Const Delimiter As String = "/"
        Dim oSB As New StringBuilder

        If InputText.Trim = "" Then
            Return ""
        End If

        ' Colons become dashes so a single Split handles both separators. Empty pieces from
        ' doubled separators are dropped.
        InputText = InputText.Replace(":", "-")
        Dim oStringList() As String = InputText.Split(New Char() {"-"c})

        Dim sFarbring As String

        For Each sText As String In oStringList
            If sText.Trim = "" Then
                ' ignorieren
            Else

                ' Known two-letter codes map to fixed output codes, compared case-insensitively
                ' after trimming.
                Select Case sText.Trim.ToLower
                    Case "rø" : sFarbring = "RT"
                    Case "gr" : sFarbring = "GN"
                    Case "gu" : sFarbring = "GE"
                    Case "bl" : sFarbring = "BL"
                    Case "so" : sFarbring = "SW"
                    Case "hv" : sFarbring = "WS"
                    Case "mr" : sFarbring = "MET"
                    ' Unknown codes pass through upper-cased, so no entry is lost.
                    Case Else
                        sFarbring = sText.Trim.ToUpper
                End Select

                ' The delimiter goes only between entries, never before the first one.
                If oSB.Length > 0 Then
                    oSB.Append(Delimiter)
                End If

                oSB.Append(sFarbring)
            End If
        Next

        Return oSB.ToString

    End Function

    ''' <summary>
    ''' Builds one Wiederfund observation from a row. Rows without a valid first ring, year or day
    ''' are rejected with an error that carries the line number.
    ''' </summary>
    Private Function DataRowItemToBeobachtung_Buntfußsturmschwalbe(ByVal oRow As System.Data.DataRow, ByVal Force As Boolean, ByVal LineNumber As Integer) As clsBirdBaseBeobachtung

        Dim oBeobachtung As New clsBirdBaseBeobachtung(Me.Application)
        Dim oRingnummer As clsBirdBaseRingnummer
        Dim oSb As New System.Text.StringBuilder

        Dim sRingnummer_first As String = ""
        Dim sRingnummer_present As String = ""
        Dim sRecovery As String = ""

        Dim bRecordOK As Boolean = True

        Dim Zentrale_alt As String = ""
        Dim Ringserie_alt As String = ""
        Dim Ringnummer_alt As String = ""

        Dim Year As Integer = 0
        Dim DayOfYear As Integer = 0

        Dim WGS84 As Coordinate
        Dim _Data_Buntfußsturmschwalbe_Zentrale As String = ""
        Dim _Data_Buntfußsturmschwalbe_Ringserie As String = ""
        Dim _Data_Buntfußsturmschwalbe_Ringnummer As String = ""

        ' Errors are reset per row, so LastErrors describes only the current row after the call.
        Me.LastErrors.Clear()

        If oRow Is Nothing Then
            Return Nothing
        End If

        oBeobachtung = New clsBirdBaseBeobachtung(Me.Application)

        ' Fixed defaults for every record of this file type; the row does not override them.
        With oBeobachtung
            .ID_FundTyp = BaseClasses.clsEnums.eFundTyp.Wiederfund
            .GUID_Beobachter = Me.GUID_Beobachter
            .GUID_Datenbankherkunft = "{0866db8c-4cdd-479b-9469-9d4949dc6ae9}"

            .ID_BStatus_2 = 456
            .ID_Fundzustand = 403
            .ID_Fundursache = 328
            .ID_Alter = 24
            .ID_Art = 1060633
        End With

        ' The column is optional. A missing column, DBNull or blank value all lead to the same
        ' rejection.
        If oRow.Table.Columns.Contains("first ring") Then sRingnummer_first = Standard.Components.clsGlobalFunctions.NZ(oRow("first ring"), "").ToString.Trim
        If sRingnummer_first.Trim = "" Then
            AddError("Keine Ringnummer vorhanden (wird übersprungen).", "", True, "Zeile: " & LineNumber)
            Return Nothing
        End If

        If Not ParseRingnummer_Buntfußsturmschwalbe(sRingnummer_first, _Data_Buntfußsturmschwalbe_Zentrale, _Data_Buntfußsturmschwalbe_Ringserie, _Data_Buntfußsturmschwalbe_Ringnummer) Then
            AddError("Keine gültige Ringnummer vorhanden (wird übersprungen).", "Ringnummer: " & sRingnummer_first, True, "Zeile: " & LineNumber)
            Return Nothing
        End If

        oBeobachtung.Zentrale = _Data_Buntfußsturmschwalbe_Zentrale
        oBeobachtung.Ringserie = _Data_Buntfußsturmschwalbe_Ringserie
        oBeobachtung.Ringnummer = _Data_Buntfußsturmschwalbe_Ringnummer

        ' The reference number has the form "W|<Zentrale> <Ringserie> <Ringnummer>", for example
        ' "W|DEH AB  123" when the series kept its trailing space.
        oBeobachtung.Beobachtung.ReferenzNr = "W|" & _Data_Buntfußsturmschwalbe_Zentrale & " " & _Data_Buntfußsturmschwalbe_Ringserie & " " & _Data_Buntfußsturmschwalbe_Ringnummer

        ' The place is looked up from a fixed coordinate pair only while the class field holds an
        ' empty GUID. Later rows reuse the stored GUID, name and WGS84 values.
        If Standard.Components.clsGlobalFunctions.GUID_Empty(_Data_Buntfußsturmschwalbe_GUID_Ort) Then

            _Data_Buntfußsturmschwalbe_GUID_Ort = Me.Functions.GetNearGUID_Ort(-58.66666666, -62.233333333, "", False, False)
            WGS84 = Me.Mapping_Euring.Get_Referenzort_Coordinate(_Data_Buntfußsturmschwalbe_GUID_Ort)

            _Data_Buntfußsturmschwalbe_Ortsbezeichnung = Me.Mapping_Euring.Get_Ortsbezeichnung(_Data_Buntfußsturmschwalbe_GUID_Ort)
            _Data_Buntfußsturmschwalbe_xWGS84 = WGS84.X
            _Data_Buntfußsturmschwalbe_yWGS84 = WGS84.Y

        End If

        oBeobachtung.GUID_Ort = _Data_Buntfußsturmschwalbe_GUID_Ort
        oBeobachtung.Ortsbezeichnung = _Data_Buntfußsturmschwalbe_Ortsbezeichnung

        ' No distance or direction is computed; the location tolerance is set to the 25 km class.
        oBeobachtung.Vector_Meter = 0
        oBeobachtung.Vector_Grad = 0

        oBeobachtung.xWGS84 = _Data_Buntfußsturmschwalbe_xWGS84
        oBeobachtung.yWGS84 = _Data_Buntfußsturmschwalbe_yWGS84

        oBeobachtung.ID_Toleranz = BaseClasses.clsEnums.eToleranz.bis_25_km

        ' The "WF" default applies when the column is absent. An empty cell overwrites it with "",
        ' and only "UMB" changes the outcome.
        sRecovery = "WF"

        If oRow.Table.Columns.Contains("recovery") Then sRecovery = Standard.Components.clsGlobalFunctions.NZ(oRow("recovery"), "").ToString.Trim
        ' On rebanding, the "present ring" must parse as well. It is attached as a Vorberingung
        ' alias, and the record type becomes Umberingung.
        If sRecovery.Trim.ToUpper = "UMB" Then

            ' Umberingung
            If oRow.Table.Columns.Contains("present ring") Then sRingnummer_present = Standard.Components.clsGlobalFunctions.NZ(oRow("present ring"), "").ToString.Trim
            If sRingnummer_present.Trim = "" Then
                AddError("Keine Ringnummer (Umberingung) vorhanden (wird übersprungen).", "", True, "Zeile: " & LineNumber)
                Return Nothing
            End If

            If Not ParseRingnummer_Buntfußsturmschwalbe(sRingnummer_present, Zentrale_alt, Ringserie_alt, Ringnummer_alt) Then
                AddError("Keine gültige Ringnummer (Umberingung) vorhanden (wird übersprungen).", "Ringnummer: " & sRingnummer_present, True, "Zeile: " & LineNumber)
                Return Nothing
            End If

            oRingnummer = New clsBirdBaseRingnummer(Me.Application)

            oRingnummer.SetDataWithZentrale(Zentrale_alt, Ringserie_alt, Ringnummer_alt)
            oBeobachtung.ID_FundTyp = BaseClasses.clsEnums.eFundTyp.Umberingung
            oBeobachtung.AddAlias(oRingnummer, BaseClasses.clsEnums.eAliasTyp.Vorberingung)

        End If

        ' sRecovery is reused as a scratch buffer for each column read below, so it is cleared
        ' before every read.
        sRecovery = ""

        If oRow.Table.Columns.Contains("season") Then sRecovery = Standard.Components.clsGlobalFunctions.NZ(oRow("season"), "").ToString.Trim
        ' The season must be numeric; it becomes the year of the date built below.
        If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sRecovery) Then

            AddError("Keine gültige Angabe für das Jahr vorhanden (wird übersprungen).", "Ringnummer: " & sRingnummer_first, True, "Zeile: " & LineNumber)
            Return Nothing
        End If
        Year = CInt(sRecovery)

        sRecovery = ""
        ' If both spellings exist, the "day 1" column is read last and wins.
        If oRow.Table.Columns.Contains("day1") Then sRecovery = Standard.Components.clsGlobalFunctions.NZ(oRow("day1"), "").ToString.Trim
        If oRow.Table.Columns.Contains("day 1") Then sRecovery = Standard.Components.clsGlobalFunctions.NZ(oRow("day 1"), "").ToString.Trim

        If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sRecovery) Then

            AddError("Keine gültige Angabe für den Tag vorhanden (wird übersprungen).", "Ringnummer: " & sRingnummer_first, True, "Zeile: " & LineNumber)
            Return Nothing
        End If

        ' The day is a day-of-year count, not a day of the month.
        DayOfYear = CInt(sRecovery)

        ' Adds DayOfYear−1 days to January 1, so day 1 is January 1 and day 32 is February 1. Day
        ' 0 moves into the previous year, and values past the year's end roll into the next year.
        oBeobachtung.Datum = DateAdd(DateInterval.Day, DayOfYear - 1, New Date(Year, 1, 1))

        oBeobachtung.ID_GenauigkeitDatum = BaseClasses.clsEnums.eGenauigkeit_Datum.GenauesDatum

        sRecovery = ""
        ' Four spellings of the mass column are tried, and the last one present wins. Non-numeric
        ' mass leaves Gewicht unset, and the wing value is handled the same way.
        If oRow.Table.Columns.Contains("mass(Day1)") Then sRecovery = Standard.Components.clsGlobalFunctions.NZ(oRow("mass(Day1)"), "").ToString.Trim
        If oRow.Table.Columns.Contains("mass(Day 1)") Then sRecovery = Standard.Components.clsGlobalFunctions.NZ(oRow("mass(Day 1)"), "").ToString.Trim
        If oRow.Table.Columns.Contains("mass (Day1)") Then sRecovery = Standard.Components.clsGlobalFunctions.NZ(oRow("mass (Day1)"), "").ToString.Trim
        If oRow.Table.Columns.Contains("mass (Day 1)") Then sRecovery = Standard.Components.clsGlobalFunctions.NZ(oRow("mass (Day 1)"), "").ToString.Trim
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sRecovery) Then oBeobachtung.Gewicht = CInt(sRecovery)

        sRecovery = ""
        If oRow.Table.Columns.Contains("wing") Then sRecovery = Standard.Components.clsGlobalFunctions.NZ(oRow("wing"), "").ToString.Trim
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sRecovery) Then oBeobachtung.Fluegellaenge = CInt(sRecovery)

        sRecovery = ""
        ' "gen." beats "gen", and "sex" is read only when both are empty or absent.
        If oRow.Table.Columns.Contains("gen") Then sRecovery = Standard.Components.clsGlobalFunctions.NZ(oRow("gen"), "").ToString.Trim
        If oRow.Table.Columns.Contains("gen.") Then sRecovery = Standard.Components.clsGlobalFunctions.NZ(oRow("gen."), "").ToString.Trim
        If sRecovery.Trim = "" Then
            If oRow.Table.Columns.Contains("sex") Then sRecovery = Standard.Components.clsGlobalFunctions.NZ(oRow("sex"), "").ToString.Trim
        End If

        ' "f" or "w" means female and "m" means male; any other value leaves ID_Geschlecht at its
        ' default.
        Select Case sRecovery.Trim.ToLower
            Case "f", "w" : oBeobachtung.ID_Geschlecht = BaseClasses.clsEnums.eGeschlecht.weiblich
            Case "m" : oBeobachtung.ID_Geschlecht = BaseClasses.clsEnums.eGeschlecht.Maennlich
        End Select

        sRecovery = ""
        If oRow.Table.Columns.Contains("remarks/treatment") Then sRecovery = Standard.Components.clsGlobalFunctions.NZ(oRow("remarks/treatment"), "").ToString.Trim
        ' Each non-empty note gets a label, and notes are joined with CRLF without a leading
        ' break.
        If sRecovery.Trim <> "" Then
            If oSb.Length > 0 Then oSb.Append(vbCrLf)
            oSb.Append("Bemerkungen: " & sRecovery)
        End If

        sRecovery = ""
        If oRow.Table.Columns.Contains("nest") Then sRecovery = Standard.Components.clsGlobalFunctions.NZ(oRow("nest"), "").ToString.Trim
        If sRecovery.Trim <> "" Then
            If oSb.Length > 0 Then oSb.Append(vbCrLf)
            oSb.Append("Nest: " & sRecovery)
        End If

        sRecovery = ""
        If oRow.Table.Columns.Contains("nest/bem") Then sRecovery = Standard.Components.clsGlobalFunctions.NZ(oRow("nest/bem"), "").ToString.Trim
        If sRecovery.Trim <> "" Then
            If oSb.Length > 0 Then oSb.Append(vbCrLf)
            oSb.Append("Nest (Bemerkungen): " & sRecovery)
        End If

        oBeobachtung.Bemerkung = oSb.ToString

        ' The observation is returned when bRecordOK is True, or when Force is set; otherwise the
        ' result is Nothing.
        Return If(bRecordOK = True, oBeobachtung, If(Force = True, oBeobachtung, Nothing))

    End Function

End Class
