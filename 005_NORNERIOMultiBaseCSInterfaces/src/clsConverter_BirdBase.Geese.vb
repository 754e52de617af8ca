' Converts one DataRow from a goose ring-reading table into a clsBirdBaseBeobachtung, or returns
' Nothing when the row is absent or its ringing scheme cannot be accepted. The function first
' resolves the scheme against the BirdBase Zentralen. It then maps species, sex, measurements,
' location and date onto the observation, reading optional columns only when the row's table has
' them. Values without a field of their own are gathered in a remarks builder, which is joined
' after the reader's name into Bemerkung at the end. Errors go to LastErrors, which is cleared on
' each call, and lookups rely on Mapping_Euring, Mapping_Geese, Functions and the Application's
' GIS helpers.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NetTopologySuite.Geometries

Partial Public Class clsConverter_BirdBase

    Private Function DataRowItemToBeobachtung_Geese(oRow As DataRow, [Force] As Boolean) As clsBirdBaseBeobachtung

        Dim oBeobachtung As New clsBirdBaseBeobachtung(Application)
        Dim sbBemerkung As New Text.StringBuilder
        Dim sbBemerkungKompletten As New Text.StringBuilder
        Dim bRingnummerIsPasst As Boolean = True
        Dim sRingnummer As String = ""
        Dim sScheme As String = ""
        Dim sRingserie As String = ""
        Dim sID_Art As String = ""
        Dim sID_Art_Euring As String = ""
        Dim sSubART As String = ""
        Dim iID_Art As Integer = 0
        Dim dVector_Length As Double = 0.0
        Dim dAngle As Double = 0.0
        Dim dXWGS84 As Double = 0.0
        Dim dYWGS84 As Double = 0.0
        Dim sGUID_Ort As String = ""

        ' LastErrors is cleared before the null check, so even a Nothing row leaves no errors from
        ' a previous call behind.
        LastErrors.Clear()

        If (oRow Is Nothing) Then Return Nothing

        oBeobachtung = New clsBirdBaseBeobachtung(Application)
        With oBeobachtung
            .ID_FundTyp = ID_Fundtyp
        End With

        'Erstellen einer Beobachtungs-Referenznummer
        oBeobachtung.Beobachtung.ReferenzNr = NZ(oRow("row_id"), "")
        oBeobachtung.Beobachtung.GUID_Datenbankherkunft = "{AB3A8B51-3A1A-4B56-B618-1B023E5379A7}"

        'Herausfinden der Zentrale
        sScheme = NZ(oRow("SCHEME"), "")
        ' A scheme code with no matching Zentrale gives an empty GUID; the error is recorded but
        ' conversion is not stopped here.
        If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Application.NetObjects.BirdBaseZentralen.ZentraleByCode(sScheme).GUID_Zentrale)) Then
            AddError("Keine gültige Zentrale vorhanden.", "SCHEME: " & sScheme, False, "")
        End If

        'Kann nur eine Nicht-Homezentrale bedeuten, demzufolge darf der Ring nur übertragen werden, wenn die Option w. z.
        If (Not Application.NetObjects.BirdBaseZentralen.ZentraleByCode(sScheme).IsHomeZentrale) Then
            ' Rows of the home Zentrale return Nothing. Rows of other Zentralen also return
            ' Nothing unless this option is set, in which case Ringserie becomes k.A. and the ring
            ' number comes from the metal-ring column.
            If (Application.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen) Then
                sRingserie = "k.A."
                If (oRow.Table.Columns.Contains("METAL")) Then sRingnummer = NZ(oRow("METAL"), "")
                ' Read after METAL, so METAL_RNG wins when the table has both columns.
                If (oRow.Table.Columns.Contains("METAL_RNG")) Then sRingnummer = NZ(oRow("METAL_RNG"), "")
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If

        oBeobachtung.Zentrale = sScheme
        oBeobachtung.Ringserie = sRingserie
        oBeobachtung.Ringnummer = sRingnummer

        iID_Art = 0

        sID_Art = NZ(oRow("SUB_EURING"), "").ToString.Trim
        sID_Art_Euring = NZ(oRow("EURING"), "").ToString.Trim

        ' SUB_EURING is tried first, and EURING only when the sub code is empty or maps to 0.
        ' Example: an empty SUB_EURING and an EURING code that maps to 0 leave ID_Art unset and
        ' add "Euring: " plus that code to the remarks.
        If (Not sID_Art = "") Then iID_Art = Mapping_Euring.Get_ID_Art(sID_Art)
        If (Not sID_Art_Euring = "") And (iID_Art = 0) Then
            iID_Art = Mapping_Euring.Get_ID_Art(sID_Art_Euring)
        End If

        If (iID_Art = 0) Then
            If (sbBemerkungKompletten.Length > 0) Then sbBemerkungKompletten.Append(vbNewLine)
            sbBemerkungKompletten.Append("Euring: " & sID_Art_Euring)
        Else
            oBeobachtung.ID_Art = iID_Art
        End If

        If (oRow.Table.Columns.Contains("SEX_RNG")) Then
            sID_Art = NZ(oRow("SEX_RNG"), "").ToString.Trim
            ' The sex code is compared upper-cased, so f, w and m match too; any other value
            ' leaves ID_Geschlecht as the constructor set it.
            Select Case sID_Art.ToUpper
                Case "F", "W"
                    oBeobachtung.ID_Geschlecht = clsEnums.eGeschlecht.Weiblich
                Case "M"
                    oBeobachtung.ID_Geschlecht = clsEnums.eGeschlecht.Maennlich
            End Select
        End If

        If (oRow.Table.Columns.Contains("YEAR_BIRTH")) Then
            sSubART = NZ(oRow("YEAR_BIRTH"), "").ToString.Trim
            If (Not sSubART.Trim = "") Then
                If (sbBemerkungKompletten.Length > 0) Then sbBemerkungKompletten.Append(vbNewLine)
                sbBemerkungKompletten.Append("Geburtsjahr: " & sSubART)
            End If
        End If
        If (oRow.Table.Columns.Contains("DEATH_DATE")) Then
            sSubART = NZ(oRow("DEATH_DATE"), "").ToString.Trim
            If (Not sSubART.Trim = "") Then
                If (sbBemerkungKompletten.Length > 0) Then sbBemerkungKompletten.Append(vbNewLine)
                sbBemerkungKompletten.Append("Todesdatum: " & sSubART)
            End If
        End If

        If (oRow.Table.Columns.Contains("WING_LENGTH")) Then
            sSubART = CStr(NZ(oRow("WING_LENGTH"), ""))
            ' A decimal point is turned into a comma before CDbl_DE, so 1450.5 arrives as 1450,5.
            ' Only values above zero are stored, and WEIGHT and TARSUS follow the same rule.
            If (IsNumber(sSubART.Trim)) Then If (CDbl_DE(sSubART.Trim.Replace(".", ",")) > 0.0) Then oBeobachtung.Fluegellaenge = CDbl_DE(sSubART.Trim.Replace(".", ","))
        End If

        If (oRow.Table.Columns.Contains("WEIGHT")) Then
            sSubART = CStr(NZ(oRow("WEIGHT"), ""))
            If (IsNumber(sSubART.Trim)) Then If (CDbl_DE(sSubART.Trim.Replace(".", ",")) > 0.0) Then oBeobachtung.Gewicht = CDbl_DE(sSubART.Trim.Replace(".", ","))
        End If

        If (oRow.Table.Columns.Contains("TARSUS")) Then
            sSubART = CStr(NZ(oRow("TARSUS"), ""))
            If (IsNumber(sSubART.Trim)) Then If (CDbl_DE(sSubART.Trim.Replace(".", ",")) > 0.0) Then oBeobachtung.Teilfederlaenge = CDbl_DE(sSubART.Trim.Replace(".", ","))
        End If

        If (oRow.Table.Columns.Contains("AGE")) Then
            sSubART = NZ(oRow("AGE"), "").ToString.Trim
            If (Not sSubART.Trim = "") Then
                If (sbBemerkungKompletten.Length > 0) Then sbBemerkungKompletten.Append(vbNewLine)
                sbBemerkungKompletten.Append("Alter: " & sSubART)
            End If
        End If

        If (oRow.Table.Columns.Contains("LOCATION")) Then
            sSubART = NZ(oRow("LOCATION"), "").ToString.Trim
            If (Not sSubART.Trim = "") Then
                oBeobachtung.Ortsbezeichnung = sSubART
            End If
        End If

        sSubART = CStr(NZ(oRow("LATITUDE"), ""))
        ' LATITUDE fills the Y coordinate and LONGITUDE the X coordinate; text that IsNumber
        ' rejects leaves the value at 0.
        If (IsNumber(sSubART.Replace(".", ","))) Then dYWGS84 = CDbl_DE(sSubART.Replace(".", ","))

        sSubART = CStr(NZ(oRow("LONGITUDE"), ""))
        If (IsNumber(sSubART.Replace(".", ","))) Then dXWGS84 = CDbl_DE(sSubART.Replace(".", ","))

        ' A row is located only when at least one coordinate is nonzero, so a point at exactly 0,0
        ' is treated as having no position.
        If (dXWGS84 <> 0.0) Or (dYWGS84 <> 0.0) Then

            'Ermitteln GUID_Ort 
            sGUID_Ort = Functions.GetNearGUID_Ort(dXWGS84, dYWGS84, oBeobachtung.GUID_Ort, False, False)
            ' The nearest reference place replaces GUID_Ort, and its stored coordinate becomes the
            ' origin for the distance and angle below.
            oBeobachtung.GUID_Ort = sGUID_Ort

            Dim p As Coordinate
            Dim l As Double
            p = Mapping_Euring.Get_Referenzort_Coordinate(sGUID_Ort)

            ' A LOCATION text from the row is kept; only an empty name is filled from the
            ' reference place.
            If (oBeobachtung.Ortsbezeichnung.Trim = "") Then
                oBeobachtung.Ortsbezeichnung = Mapping_Euring.Get_Ortsbezeichnung(sGUID_Ort)
            End If

            l = Application.NetObjects.GISFunctions.GetLengthFromWGS84(p.X, p.Y, dXWGS84, dYWGS84)
            ' The angle is computed only for a nonzero distance and otherwise stays 0.0, so an
            ' observation lying on the reference point gets Vector_Grad 0.
            If (l > 0.0) Then dAngle = Application.NetObjects.GISFunctions.GetAngle(p.X, p.Y, dXWGS84, dYWGS84)
            dVector_Length = l

            oBeobachtung.Vector_Meter = dVector_Length
            oBeobachtung.Vector_Grad = dAngle

            oBeobachtung.xWGS84 = dXWGS84
            oBeobachtung.yWGS84 = dYWGS84

            'Toleranz
            oBeobachtung.ID_Toleranz = clsEnums.eToleranz.Metergenau

        End If

        sSubART = ""

        If (oRow.Table.Columns.Contains("OBS_Date")) Then
            ' Dashes become dots, so a year-month-day value written with dashes reaches IsDate
            ' with dots instead.
            sSubART = NZ(oRow("OBS_Date"), "").ToString.Trim.Replace("-", ".")
        End If

        If (oRow.Table.Columns.Contains("OBS_Time")) Then
            sID_Art_Euring = NZ(oRow("OBS_Time"), "").ToString.Trim
        End If

        ' The Export Worksheet columns are read last, so they override OBS_Date and OBS_Time when
        ' both kinds exist.
        If (oRow.Table.Columns.Contains("Export Worksheet_obs_OBS_DATE")) Then
            sSubART = NZ(oRow("Export Worksheet_obs_OBS_DATE"), "").ToString.Trim.Replace("-", ".")
        End If

        If (oRow.Table.Columns.Contains("Export Worksheet_obs_OBS_Time")) Then
            sID_Art_Euring = NZ(oRow("Export Worksheet_obs_OBS_Time"), "").ToString.Trim
        End If

        ' Date and time are tried together first, then the date alone; if both fail, Datum is left
        ' unchanged. If neither time column exists, sID_Art_Euring still holds the EURING code
        ' read above, so the combined test includes that code.
        If (IsDate(sSubART & " " & sID_Art_Euring)) Then
            oBeobachtung.Datum = CDate(sSubART & " " & sID_Art_Euring)
        ElseIf (IsDate(sSubART)) Then
            oBeobachtung.Datum = CDate(sSubART)
        End If

        If (oRow.Table.Columns.Contains("HABITAT_C")) Then
            sSubART = NZ(oRow("HABITAT_C"), "").ToString.Trim
            If (Not sSubART.Trim = "") Then
                If (sbBemerkungKompletten.Length > 0) Then sbBemerkungKompletten.Append(vbNewLine)
                sbBemerkungKompletten.Append("Habitat: " & sSubART)
            End If
        End If

        ' Cleared so that a HABITAT_C value is not taken for an observer name when no observer
        ' column exists.
        sSubART = ""

        If (oRow.Table.Columns.Contains("OBSERVER")) Then
            sSubART = CStr(NZ(oRow("OBSERVER"), ""))
        End If
        If (oRow.Table.Columns.Contains("Export Worksheet_obs_OBSERVER")) Then
            sSubART = CStr(NZ(oRow("Export Worksheet_obs_OBSERVER"), ""))
        End If

        ' The observer GUID comes from the converter's GUID_Beobachter; the row's name is kept
        ' only as text and as the Ableser user detail.
        oBeobachtung.GUID_Beobachter = GUID_Beobachter

        If (Not sSubART.Trim = "") Then
            ' The raw name goes through Mapping_Geese before it is stored in both places.
            sSubART = Mapping_Geese.Get_BeobachterName(sSubART)
            If (sbBemerkung.Length > 0) Then sbBemerkung.Append(vbNewLine)
            sbBemerkung.Append("Ableser: " & sSubART)
            oBeobachtung.Beobachtung.Add_UserDetail("Ableser", sSubART)
        End If

        ' The reader line comes first, followed by the collected Euring, birth year, death date,
        ' age and habitat lines, each separated by a line break.
        If (sbBemerkungKompletten.Length > 0) Then
            If (sbBemerkung.Length > 0) Then sbBemerkung.Append(vbNewLine)
            sbBemerkung.Append(sbBemerkungKompletten.ToString)
        End If

        oBeobachtung.Bemerkung = sbBemerkung.ToString

        If (bRingnummerIsPasst Or [Force]) Then Return oBeobachtung

        Return Nothing

    End Function

End Class
