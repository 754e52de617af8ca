Partial Public Class clsFunctions

    ' The session the functions were made for (set by clsApplication_NetObjects.Functions); used by
    ' the look-ups below that callers make without handing the session in.
    Friend Property App As clsApplication = Nothing

    Private _IDKBS As New Dictionary(Of String, Integer)

    ''' <summary>
    ''' The criterion ID (tblFFHKBS.ID_KBS) of a fixed criteria group. The overall ratings
    ''' (Gesamtbewertung_*) have no row in tblFFHKBS and are stored under the fixed IDs -1, -2, -3, -4;
    ''' the additional-information groups are the tblFFHKBS rows of that ID_KBSGruppe.
    ''' </summary>
    Public Function GetIDKBS(ByVal Gruppe As clsEnums.eKBSGruppe) As Integer
        Return GetIDKBSGruppe("tblFFHKBS", "ID_KBS", "ID_KBSGruppe", CInt(Gruppe), Gruppe <= clsEnums.eKBSGruppe.Gesamtbewertung_Jahr)
    End Function

    ''' <summary>As GetIDKBS, for the habitat-type criteria (tblFFHKBSLRT.ID_KBSLRT).</summary>
    Public Function GetIDKBSLRT(ByVal Gruppe As clsEnums.eKBSLRTGruppe) As Integer
        Return GetIDKBSGruppe("tblFFHKBSLRT", "ID_KBSLRT", "ID_KBSLRTGruppe", CInt(Gruppe), Gruppe <= clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr)
    End Function

    Private Function GetIDKBSGruppe(Table As String, KeyField As String, GroupField As String, Gruppe As Integer, IsGesamtbewertung As Boolean) As Integer
        If IsGesamtbewertung Then Return -Gruppe
        Dim sKey As String = Table & ":" & Gruppe
        If _IDKBS.ContainsKey(sKey) Then Return _IDKBS(sKey)
        If App Is Nothing OrElse App.Database.OLEDBConnection Is Nothing Then Return -Gruppe
        Dim ID As Integer = CInt(NZ(ScalarParam(App.Database.OLEDBConnection, App.Database.OLEDBTransaction, "SELECT MIN(" & KeyField & ") FROM " & Table & " WHERE " & GroupField & "={0}", Gruppe), -Gruppe))
        _IDKBS(sKey) = ID
        Return ID
    End Function

    ''' <summary>
    ''' The rating 1 (A), 2 (B) or 3 (C) of a measured value against the limits for A and C. Where the
    ''' A limit is above the C limit, higher values are better; otherwise lower values are better.
    ''' Values between the limits are B.
    ''' </summary>
    Public Function GetFFHBewertung(ByVal Wert As Double, ByVal Grenze_A As Double, ByVal Grenze_C As Double) As Integer
        If Grenze_A >= Grenze_C Then
            If Wert >= Grenze_A Then Return 1
            If Wert <= Grenze_C Then Return 3
        Else
            If Wert <= Grenze_A Then Return 1
            If Wert >= Grenze_C Then Return 3
        End If
        Return 2
    End Function

    ''' <summary>The FFH place type of a place (12 and 44 survey areas, 13 sub-area), 0 if it has none of them.</summary>
    Public Function GetFFHIDOrtstyp(ByVal App As clsApplication, ByVal GUID_Ort As String) As Integer
        If App.Database.OLEDBConnection Is Nothing OrElse NZ(GUID_Ort, "").ToString.Trim = "" Then Return 0
        Return CInt(NZ(ScalarParam(App.Database.OLEDBConnection, App.Database.OLEDBTransaction,
                                   "SELECT MIN(ID_Ortstyp) FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12,13,44) AND GUID_Ort=" & SqlLit(FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True))), 0))
    End Function

    ''' <summary>The BfN site ID in the form it is compared in: without blanks.</summary>
    Public Function GetFFHIDOrtBfN(ByVal ID_Ort_FFH_BfN As String) As String
        Return System.Text.RegularExpressions.Regex.Replace(NZ(ID_Ort_FFH_BfN, "").ToString, "\s", "")
    End Function

    ''' <summary>First year of the six-year FFH reporting period (2001-2006, 2007-2012, ...) that holds Jahr.</summary>
    Public Function GetFFHDataPeriodStartJahr(ByVal Jahr As Integer) As Integer
        Return 2001 + CInt(Math.Floor((Jahr - 2001) / 6.0)) * 6
    End Function

    ''' <summary>Last year of the FFH reporting period that holds Jahr.</summary>
    Public Function GetFFHDataPeriodEndJahr(ByVal Jahr As Integer) As Integer
        Return GetFFHDataPeriodStartJahr(Jahr) + 5
    End Function

    ''' <summary>The years of the reporting period of Jahr as a list for SQL IN (...).</summary>
    Public Function GetFFHDataPeriodJahrInSQL(ByVal Jahr As Integer) As String
        Dim iStart As Integer = GetFFHDataPeriodStartJahr(Jahr)
        Return String.Join(",", Enumerable.Range(iStart, 6))
    End Function

    ''' <summary>
    ''' GetFFHRowStatusMsg for a row of a habitat-type assessment: "OK" for a complete row, else what is
    ''' missing. The criterion is ID_KBSLRT; IDs_KBSLRT_Filled are the criteria filled in the assessment.
    ''' </summary>
    Public Function GetFFHLRTRowStatusMsg(ByVal oRow As DataRow, ByVal IDs_KBSLRT_Filled As List(Of Integer)) As String
        If oRow.Table.Columns.Contains("ID_KBS") Then Return GetFFHRowStatusMsg(oRow, IDs_KBSLRT_Filled)
        Dim oCopy As DataTable = oRow.Table.Clone()
        oCopy.Columns.Add("ID_KBS", GetType(Integer))
        Dim oNew As DataRow = oCopy.NewRow()
        oNew.ItemArray = oRow.ItemArray.Concat({NZ(oRow.Item("ID_KBSLRT"), 0)}).ToArray()
        oCopy.Rows.Add(oNew)
        Return GetFFHRowStatusMsg(oNew, IDs_KBSLRT_Filled)
    End Function

    ''' <summary>Grid counterpart of GetFFHLRTRowStatusMsg: reads the displayed *_Grid cells as GetFFHRowStatusMsg does, with ID_KBSLRT as the criterion.</summary>
    Public Function GetFFHLRTRowStatusMsg(ByVal oRow As DataGridViewRow, ByVal IDs_KBSLRT_Filled As List(Of Integer)) As String
        If GetFFHRowStatusIsFilled(oRow) = True Then Return "OK"
        Dim IDs_Required As List(Of Integer) = GetIDs_Required(CStr(NZ(oRow.Cells("IDs_Required").Value, "")))
        Dim iBewertung As Integer = CInt(NZ(oRow.Cells("Bewertung_Grid").Value, 0))
        Dim iBewertung_Gutachterlich As Integer = CInt(NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0))
        Dim ID_KBSLRT As Integer = CInt(NZ(oRow.Cells("ID_KBSLRT").Value, 0))
        Dim eDataType As eFFHDataType = CInt(NZ(oRow.Cells("ID_DataType").Value, 0))
        Dim bFlag_Begruendung As Boolean = CBool(NZ(oRow.Cells("Flag_Begruendung").Value, 0))
        Dim sWert_String As String = NZ(oRow.Cells("Wert_Grid").Value, "").ToString.Trim.Replace("- keine Auswahl -", "")
        Dim sBemerkung As String = NZ(oRow.Cells("Bemerkung_Grid").Value, "").ToString.Trim
        Dim sGutachterlich_Begruendung As String = NZ(oRow.Cells("Gutachterlich_Begruendung_Grid").Value, "").ToString.Trim
        If NZ(oRow.Cells("Einheit").Value, "").ToString.Trim <> "" Then sWert_String = sWert_String.Replace(NZ(oRow.Cells("Einheit").Value, "").ToString.Trim, "").Trim
        Select Case eDataType
            Case eFFHDataType.DT_Prozent, eFFHDataType.DT_Prozent_ohne_Bewertung
                sWert_String = sWert_String.Replace("%", "").Trim
        End Select
        Return GetFFHRowStatusMsgInt(IDs_KBSLRT_Filled, IDs_Required, ID_KBSLRT, eDataType, sWert_String, sBemerkung, iBewertung, iBewertung_Gutachterlich, sGutachterlich_Begruendung, bFlag_Begruendung)
    End Function

    ''' <summary>The biogeographic region named in a BfN site code (ALP, ATL, KON; a later one wins), else Nicht_Erkannt.</summary>
    Public Function GetFFHBioReg(ByVal ID_Ort_FFH_BfN As String) As clsEnums.eBioGeogrRegion
        Dim sCode As String = NZ(ID_Ort_FFH_BfN, "").ToString.ToUpper
        Dim eRegion As clsEnums.eBioGeogrRegion = clsEnums.eBioGeogrRegion.Nicht_Erkannt
        If sCode.Contains("ALP") Then eRegion = clsEnums.eBioGeogrRegion.Alpin
        If sCode.Contains("ATL") Then eRegion = clsEnums.eBioGeogrRegion.Atlantisch
        If sCode.Contains("KON") Then eRegion = clsEnums.eBioGeogrRegion.Kontinental
        Return eRegion
    End Function

    ''' <summary>The state whose two-letter abbreviation (BW, BY, ... TH) stands as a part of a BfN site code (parts split at _ - and blanks); 0 when none does.</summary>
    Public Function GetBundeslandFromFFHCode(ByVal ID_Ort_FFH_BfN As String) As eBundeslaender
        Dim oCodes As New Dictionary(Of String, eBundeslaender) From {
            {"BW", eBundeslaender.Baden_Wuerttemberg}, {"BY", eBundeslaender.Bayern}, {"BE", eBundeslaender.Berlin}, {"BB", eBundeslaender.Brandenburg},
            {"HB", eBundeslaender.Bremen}, {"HH", eBundeslaender.Hamburg}, {"HE", eBundeslaender.Hessen}, {"MV", eBundeslaender.Mecklenburg_Vorpommern},
            {"NI", eBundeslaender.Niedersachsen}, {"NW", eBundeslaender.Nordrhein_Westfalen}, {"RP", eBundeslaender.Rheinland_Pfalz}, {"SL", eBundeslaender.Saarland},
            {"SN", eBundeslaender.Sachsen}, {"ST", eBundeslaender.Sachsen_Anhalt}, {"SH", eBundeslaender.Schleswig_Holstein}, {"TH", eBundeslaender.Thüringen}}
        For Each sPart As String In NZ(ID_Ort_FFH_BfN, "").ToString.ToUpper.Split({"_"c, "-"c, " "c}, StringSplitOptions.RemoveEmptyEntries)
            If oCodes.ContainsKey(sPart) Then Return oCodes(sPart)
        Next
        Return 0
    End Function

End Class
