' Converts incoming bird observation records into clsBirdBaseBeobachtung objects, either from the
' child elements of an XML node or from one fixed-width text line of a known file type. The line
' path strips EURING 2000+ separators, then passes the line and the same observation to a fixed
' sequence of ReadLine_ helpers; any helper returning False marks the result as failed.
' ReadLine_Bemerkungen gathers remark columns into one CRLF-joined Bemerkung text and also derives
' wing length and find state from certain columns. Both entry points clear LastErrors first and
' return the object when all steps succeed or Force is set, otherwise Nothing.
' GetRingnummern_ICora and GetNestverweise turn comma-separated ring lists and nest reference
' ranges into lists.
Imports System.Drawing.Printing
Imports System.Net.Cache
Imports System.Text
Imports System.Xml.XPath
Imports NORNERIO.MultiBaseCS
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports ICSharpCode.SharpZipLib
Imports NetTopologySuite.Geometries

Partial Public Class clsConverter_BirdBase

#Region "Methoden"


    ''' <summary>
    ''' Every XML element is optional; a missing or unparsable element leaves that property at the
    ''' value the new observation starts with. The method returns Nothing when oItem is Nothing.
    ''' </summary>
    Public Function XMLItemToBeobachtung(ByVal oItem As XPathNodeIterator, ByVal Force As Boolean) As clsBirdBaseBeobachtung

        Dim oBeobachtung As clsBirdBaseBeobachtung

        Dim bIsOk As Boolean = True
        Dim sValue As String
        Dim dXwgs84 As Double = 0
        Dim dYwgs84 As Double = 0

        Dim sRingnummer As String = ""
        Dim sZentrale As String = ""
        Dim sRingserie As String = ""

        Dim sBemerkung As New StringBuilder

        ' LastErrors is cleared before the Nothing check, so even an early Nothing result leaves
        ' no errors from an earlier call.
        LastErrors.Clear()

        If oItem Is Nothing Then Return Nothing

        oBeobachtung = New clsBirdBaseBeobachtung(Application)

        ' The message GUID goes to GUID_Daten_Insert, and only when IsGUID accepts it.
        If Not oItem.Current.SelectSingleNode("GUID_Meldung") Is Nothing Then
            sValue = oItem.Current.SelectSingleNode("GUID_Meldung").InnerXml.Trim
            If IsGUID(sValue) Then oBeobachtung.GUID_Daten_Insert = sValue
        End If

        If Not oItem.Current.SelectSingleNode("GUID_Beobachter") Is Nothing Then
            sValue = oItem.Current.SelectSingleNode("GUID_Beobachter").InnerXml.Trim
            If IsGUID(sValue) Then
                ' The observer GUID is taken only when tblBeobachter already holds a row with it,
                ' counted on the application's connection, timeout and open transaction. An
                ' unknown observer leaves GUID_Beobachter unset instead of failing the record.
                If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(sValue, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
                    oBeobachtung.GUID_Beobachter = sValue
                End If
            End If
        End If

        ' Each ID element is assigned only when IsNumber accepts its trimmed text, so an empty or
        ' text value keeps the default ID.
        If Not oItem.Current.SelectSingleNode("ID_GenauigkeitDatum") Is Nothing Then
            sValue = oItem.Current.SelectSingleNode("ID_GenauigkeitDatum").InnerXml.Trim
            If IsNumber(sValue) Then oBeobachtung.ID_GenauigkeitDatum = CInt(sValue)
        End If

        If Not oItem.Current.SelectSingleNode("ID_Art") Is Nothing Then
            sValue = oItem.Current.SelectSingleNode("ID_Art").InnerXml.Trim
            If IsNumber(sValue) Then oBeobachtung.ID_Art = sValue
        End If

        If Not oItem.Current.SelectSingleNode("ID_Geschlecht") Is Nothing Then
            sValue = oItem.Current.SelectSingleNode("ID_Geschlecht").InnerXml.Trim
            If IsNumber(sValue) Then oBeobachtung.ID_Geschlecht = sValue
        End If

        If Not oItem.Current.SelectSingleNode("ID_Fundzustand") Is Nothing Then
            sValue = oItem.Current.SelectSingleNode("ID_Fundzustand").InnerXml.Trim
            If IsNumber(sValue) Then oBeobachtung.ID_Fundzustand = sValue
        End If

        If Not oItem.Current.SelectSingleNode("ID_ArtSonderkennzeichen") Is Nothing Then
            sValue = oItem.Current.SelectSingleNode("ID_ArtSonderkennzeichen").InnerXml.Trim
            If IsNumber(sValue) Then oBeobachtung.ID_ArtSonderkennzeichen = sValue
        End If

        If Not oItem.Current.SelectSingleNode("ID_InhaltSonderkennzeichen") Is Nothing Then
            sValue = oItem.Current.SelectSingleNode("ID_InhaltSonderkennzeichen").InnerXml.Trim
            If IsNumber(sValue) Then oBeobachtung.ID_InhaltSonderkennzeichen = sValue
        End If

        If Not oItem.Current.SelectSingleNode("ID_Fundtyp") Is Nothing Then
            sValue = oItem.Current.SelectSingleNode("ID_Fundtyp").InnerXml.Trim
            If IsNumber(sValue) Then oBeobachtung.ID_FundTyp = sValue
        End If

        If Not oItem.Current.SelectSingleNode("ID_BStatus_1") Is Nothing Then
            sValue = oItem.Current.SelectSingleNode("ID_BStatus_1").InnerXml.Trim
            If IsNumber(sValue) Then oBeobachtung.ID_BStatus_1 = sValue
        End If

        If Not oItem.Current.SelectSingleNode("ID_BStatus_2") Is Nothing Then
            sValue = oItem.Current.SelectSingleNode("ID_BStatus_2").InnerXml.Trim
            If IsNumber(sValue) Then oBeobachtung.ID_BStatus_2 = sValue
        End If

        If Not oItem.Current.SelectSingleNode("ID_BStatus_3") Is Nothing Then
            sValue = oItem.Current.SelectSingleNode("ID_BStatus_3").InnerXml.Trim
            If IsNumber(sValue) Then oBeobachtung.ID_BStatus_3 = sValue
        End If

        If Not oItem.Current.SelectSingleNode("ID_Fundursache") Is Nothing Then
            sValue = oItem.Current.SelectSingleNode("ID_Fundursache").InnerXml.Trim
            If IsNumber(sValue) Then oBeobachtung.ID_Fundursache = sValue
        End If

        If Not oItem.Current.SelectSingleNode("Ortsbezeichnung") Is Nothing Then
            ' InnerXml keeps markup and entity escapes, so "&amp;" is stored as written.
            sValue = oItem.Current.SelectSingleNode("Ortsbezeichnung").InnerXml.Trim
            ' A blank place name never overwrites, so the reference place name can still be filled
            ' in further down.
            If sValue.Trim <> "" Then oBeobachtung.Ortsbezeichnung = sValue
        End If

        If Not oItem.Current.SelectSingleNode("Datum") Is Nothing Then
            sValue = oItem.Current.SelectSingleNode("Datum").InnerXml.Trim
            ' IsDate and CDate parse using the current culture's date rules.
            If IsDate(sValue) Then oBeobachtung.Datum = CDate(sValue)
        End If

        If Not oItem.Current.SelectSingleNode("xWGS84") Is Nothing Then
            sValue = oItem.Current.SelectSingleNode("xWGS84").InnerXml.Trim
            ' Coordinates stay 0 when their element is missing or not numeric, and 0 is what the
            ' location step below treats as absent.
            If IsNumber(sValue) Then dXwgs84 = CDbl_DE(sValue)
        End If

        If Not oItem.Current.SelectSingleNode("yWGS84") Is Nothing Then
            sValue = oItem.Current.SelectSingleNode("yWGS84").InnerXml.Trim
            If IsNumber(sValue) Then dYwgs84 = CDbl_DE(sValue)
        End If

        ' The location step runs when either coordinate is nonzero, so a point at exactly 0,0
        ' counts as having no coordinates. The nearest reference place is looked up, and the
        ' observation stores that place plus the distance and angle from it to the actual point.
        If dXwgs84 <> 0 Or dYwgs84 <> 0 Then

            ' The current GUID_Ort is handed in before being replaced by the returned GUID.
            Dim sGuid As String = Functions.GetNearGUID_Ort(dXwgs84, dYwgs84, oBeobachtung.GUID_Ort, False, False)

            oBeobachtung.GUID_Ort = sGuid

            Dim oCoord As Coordinate = Mapping_Euring.Get_Referenzort_Coordinate(sGuid)

            ' The reference place's name is used only when the XML gave no place name.
            If oBeobachtung.Ortsbezeichnung.Trim = "" Then oBeobachtung.Ortsbezeichnung = Mapping_Euring.Get_Ortsbezeichnung(sGuid)

            Dim dLength As Double = Application.NetObjects.GISFunctions.GetLengthFromWGS84(oCoord.X, oCoord.Y, dXwgs84, dYwgs84)

            Dim dAngle As Double

            ' The angle is computed only for a positive distance; a point lying on the reference
            ' place keeps angle 0.
            If dLength > 0 Then dAngle = Application.NetObjects.GISFunctions.GetAngle(oCoord.X, oCoord.Y, dXwgs84, dYwgs84)

            oBeobachtung.Vector_Meter = dLength
            oBeobachtung.Vector_Grad = dAngle
            oBeobachtung.xWGS84 = dXwgs84
            oBeobachtung.yWGS84 = dYwgs84

            ' Every record with coordinates gets the GrobeFeinkoordinaten tolerance.
            oBeobachtung.ID_Toleranz = BaseClasses.clsEnums.eToleranz.GrobeFeinkoordinaten

        End If

        ' Ring parts are read as raw trimmed text without checks and assigned even when empty, so
        ' missing elements set them to "".
        If Not oItem.Current.SelectSingleNode("Ringnummer") Is Nothing Then
            sRingnummer = oItem.Current.SelectSingleNode("Ringnummer").InnerXml.Trim
        End If

        If Not oItem.Current.SelectSingleNode("Zentrale") Is Nothing Then
            sZentrale = oItem.Current.SelectSingleNode("Zentrale").InnerXml.Trim
        End If

        If Not oItem.Current.SelectSingleNode("Ringserie") Is Nothing Then
            sRingserie = oItem.Current.SelectSingleNode("Ringserie").InnerXml.Trim
        End If

        oBeobachtung.Zentrale = sZentrale
        oBeobachtung.Ringserie = sRingserie
        oBeobachtung.Ringnummer = sRingnummer

        ' Ringbeschriftung, Ortsbeschreibung and Bemerkung are merged in this fixed order, each
        ' with its label, separated by CRLF. Example: Ringbeschriftung "AB12" and Bemerkung "juv."
        ' give "Ringbeschriftung: AB12" CRLF "Bemerkung: juv.".
        If Not oItem.Current.SelectSingleNode("Ringbeschriftung") Is Nothing Then
            sValue = oItem.Current.SelectSingleNode("Ringbeschriftung").InnerXml.Trim
            If sValue.Trim <> "" Then
                If sBemerkung.Length > 0 Then sBemerkung.Append(vbCrLf)
                sBemerkung.Append("Ringbeschriftung: " & sValue)
            End If
        End If

        If Not oItem.Current.SelectSingleNode("Ortsbeschreibung") Is Nothing Then
            sValue = oItem.Current.SelectSingleNode("Ortsbeschreibung").InnerXml.Trim
            If sValue.Trim <> "" Then
                If sBemerkung.Length > 0 Then sBemerkung.Append(vbCrLf)
                sBemerkung.Append("Ortsbeschreibung: " & sValue)
            End If
        End If

        If Not oItem.Current.SelectSingleNode("Bemerkung") Is Nothing Then
            sValue = oItem.Current.SelectSingleNode("Bemerkung").InnerXml.Trim
            If sValue.Trim <> "" Then
                If sBemerkung.Length > 0 Then sBemerkung.Append(vbCrLf)
                sBemerkung.Append("Bemerkung: " & sValue)
            End If
        End If

        ' Bemerkung is always overwritten, with an empty string when none of the three elements
        ' has text.
        oBeobachtung.Bemerkung = sBemerkung.ToString

        If bIsOk Or Force Then Return oBeobachtung

        Return Nothing

    End Function

    ''' <summary>
    ''' Parses one line of the given file type; a blank line gives Nothing. sLine must not be
    ''' Nothing, because it is trimmed before any check.
    ''' </summary>
    Public Function LineToBeobachtung(ByVal sLine As String, ByVal ID_FileType As clsEnums.eTypeBirdBaseSDF, ByVal Force As Boolean, ByVal LineNumber As Integer) As clsBirdBaseBeobachtung

        Dim oBeobachtung As clsBirdBaseBeobachtung

        oBeobachtung = New clsBirdBaseBeobachtung(Application)

        Dim bIsOk As Boolean = True

        LastErrors.Clear()

        If sLine.Trim = "" Then Return Nothing

        oBeobachtung = New clsBirdBaseBeobachtung(Application)

        With oBeobachtung

            ' The import-wide observer and find type are set before the helpers run, so a helper
            ' that assigns these properties takes precedence.
            .GUID_Beobachter = GUID_Beobachter
            .ID_FundTyp = ID_Fundtyp

        End With

        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                ' All '|' characters are removed, so the column positions used for EURING 2000+
                ' apply to the stripped text, for example position 95 for remarks in
                ' ReadLine_Bemerkungen.
                sLine = sLine.Replace("|", "")
        End Select

        ' Every helper runs even after an earlier one fails, so all of them can contribute to
        ' LastErrors; a single False clears bIsOk for good.
        If ReadLine_Ringnummer(sLine, oBeobachtung, ID_FileType) = False Then bIsOk = False
        If ReadLine_ZUS_UMB(sLine, oBeobachtung, ID_FileType) = False Then bIsOk = False
        If ReadLine_Art(sLine, oBeobachtung, ID_FileType) = False Then bIsOk = False
        If ReadLine_Daten(sLine, oBeobachtung, ID_FileType) = False Then bIsOk = False
        If ReadLine_Status(sLine, oBeobachtung, ID_FileType) = False Then bIsOk = False
        If ReadLine_Datum(sLine, oBeobachtung, ID_FileType) = False Then bIsOk = False
        If ReadLine_Ort(sLine, oBeobachtung, ID_FileType) = False Then bIsOk = False
        If ReadLine_Bemerkungen(sLine, oBeobachtung, ID_FileType) = False Then bIsOk = False
        If ReadLine_Nestverweise(sLine, oBeobachtung, ID_FileType) = False Then bIsOk = False

        Select Case ID_FileType

            ' For enum values 1 to 3, 6 and 7 with find type 541, find state and find cause
            ' default to 403 and 328 only while they are still 0, so values set by the helpers are
            ' kept.
            Case 1 To 3, 6, 7

                If oBeobachtung.ID_FundTyp = 541 Then
                    If oBeobachtung.ID_Fundzustand = 0 Then oBeobachtung.ID_Fundzustand = 403
                    If oBeobachtung.ID_Fundursache = 0 Then oBeobachtung.ID_Fundursache = 328
                End If

        End Select

        ' With Force, a partly filled observation is returned even though a helper reported
        ' failure.
        If bIsOk Or Force Then
            Return oBeobachtung
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Builds the remark text from up to four per-type column blocks, joined by CRLF, and
    ''' overwrites Bemerkung with it. It also reads wing length and, for
    ''' GreifswalderOie_Wiederfunde, find state and cause from keywords. It always returns True, so
    ''' it never makes a line fail.
    ''' </summary>
    Private Function ReadLine_Bemerkungen(ByVal sLine As String, ByRef oBeobachtung As clsBirdBaseBeobachtung, ByVal ID_FileType As clsEnums.eTypeBirdBaseSDF) As Boolean

        Dim sValue As String
        Dim sBemerkung As New StringBuilder
        Dim iPos As Integer
        Dim iPosEnd As Integer

        sValue = ""

        ' Bemerkungen 1
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sValue = GetLineText(sLine, 167, 30)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sValue = GetLineText(sLine, 192, 30)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sValue = GetLineText(sLine, 108, 60)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sValue = GetLineText(sLine, 135, 60)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sValue = GetLineText(sLine, 96, 60)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sValue = GetLineText(sLine, 96, 60)
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                sValue = GetLineText(sLine, 95, 1000)
        End Select

        If sValue.Trim <> "" Then

            Select Case ID_FileType

                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen

                    ' For BeriHidd_Beringungen, coded entries such as "N:…;" are cut out of the
                    ' remark. Each pass finds the first prefix and appends ';' if the text lacks
                    ' one, so the end search always succeeds; it then removes prefix through ';'.
                    ' Each pass removes the prefix itself, so every loop ends. Example: "ok N:12;
                    ' E:3" becomes "ok E:3;" here and "ok " in the E: loop.
                    Do While sValue.Contains("N:")
                        iPos = sValue.IndexOf("N:")
                        If sValue.EndsWith(";") = False Then sValue = sValue & ";"
                        iPosEnd = sValue.IndexOf(";", iPos)
                        sValue = sValue.Substring(0, iPos) & sValue.Substring(iPosEnd + 1).Trim
                    Loop

                    Do While sValue.Contains("N2:")
                        iPos = sValue.IndexOf("N2:")
                        If sValue.EndsWith(";") = False Then sValue = sValue & ";"
                        iPosEnd = sValue.IndexOf(";", iPos)
                        sValue = sValue.Substring(0, iPos) & sValue.Substring(iPosEnd + 1).Trim
                    Loop

                    Do While sValue.Contains("N3:")
                        iPos = sValue.IndexOf("N3:")
                        If sValue.EndsWith(";") = False Then sValue = sValue & ";"
                        iPosEnd = sValue.IndexOf(";", iPos)
                        sValue = sValue.Substring(0, iPos) & sValue.Substring(iPosEnd + 1).Trim
                    Loop

                    Do While sValue.Contains("E:")
                        iPos = sValue.IndexOf("E:")
                        If sValue.EndsWith(";") = False Then sValue = sValue & ";"
                        iPosEnd = sValue.IndexOf(";", iPos)
                        sValue = sValue.Substring(0, iPos) & sValue.Substring(iPosEnd + 1).Trim
                    Loop

                    Do While sValue.Contains("E2:")
                        iPos = sValue.IndexOf("E2:")
                        If sValue.EndsWith(";") = False Then sValue = sValue & ";"
                        iPosEnd = sValue.IndexOf(";", iPos)
                        sValue = sValue.Substring(0, iPos) & sValue.Substring(iPosEnd + 1).Trim
                    Loop

                    Do While sValue.Contains("E3:")
                        iPos = sValue.IndexOf("E3:")
                        If sValue.EndsWith(";") = False Then sValue = sValue & ";"
                        iPosEnd = sValue.IndexOf(";", iPos)
                        sValue = sValue.Substring(0, iPos) & sValue.Substring(iPosEnd + 1).Trim
                    Loop

                    Do While sValue.Contains("P:")
                        iPos = sValue.IndexOf("P:")
                        If sValue.EndsWith(";") = False Then sValue = sValue & ";"
                        iPosEnd = sValue.IndexOf(";", iPos)
                        sValue = sValue.Substring(0, iPos) & sValue.Substring(iPosEnd + 1).Trim
                    Loop

                    Do While sValue.Contains("J:")
                        iPos = sValue.IndexOf("J:")
                        If sValue.EndsWith(";") = False Then sValue = sValue & ";"
                        iPosEnd = sValue.IndexOf(";", iPos)
                        sValue = sValue.Substring(0, iPos) & sValue.Substring(iPosEnd + 1).Trim
                    Loop

                    Do While sValue.Contains("J2:")
                        iPos = sValue.IndexOf("J2:")
                        If sValue.EndsWith(";") = False Then sValue = sValue & ";"
                        iPosEnd = sValue.IndexOf(";", iPos)
                        sValue = sValue.Substring(0, iPos) & sValue.Substring(iPosEnd + 1).Trim
                    Loop

                    Do While sValue.Contains("J3:")
                        iPos = sValue.IndexOf("J3:")
                        If sValue.EndsWith(";") = False Then sValue = sValue & ";"
                        iPosEnd = sValue.IndexOf(";", iPos)
                        sValue = sValue.Substring(0, iPos) & sValue.Substring(iPosEnd + 1).Trim
                    Loop

                    Do While sValue.Contains("K:")
                        iPos = sValue.IndexOf("K:")
                        If sValue.EndsWith(";") = False Then sValue = sValue & ";"
                        iPosEnd = sValue.IndexOf(";", iPos)
                        sValue = sValue.Substring(0, iPos) & sValue.Substring(iPosEnd + 1).Trim
                    Loop

                    Do While sValue.Contains("K2:")
                        iPos = sValue.IndexOf("K2:")
                        If sValue.EndsWith(";") = False Then sValue = sValue & ";"
                        iPosEnd = sValue.IndexOf(";", iPos)
                        sValue = sValue.Substring(0, iPos) & sValue.Substring(iPosEnd + 1).Trim
                    Loop

                    Do While sValue.Contains("K3:")
                        iPos = sValue.IndexOf("K3:")
                        If sValue.EndsWith(";") = False Then sValue = sValue & ";"
                        iPosEnd = sValue.IndexOf(";", iPos)
                        sValue = sValue.Substring(0, iPos) & sValue.Substring(iPosEnd + 1).Trim
                    Loop

            End Select

            ' All blocks are joined by the same rule: CRLF only between non-empty parts, never
            ' leading.
            If sBemerkung.Length > 0 Then sBemerkung.Append(vbCrLf)
            sBemerkung.Append(sValue)

        End If

        sValue = ""

        ' Feldnummern 1
        Select Case ID_FileType

            ' Only BeriHidd_4_Wiederfunde has the two 30-character field-number blocks at 222 and
            ' 252; they are appended as raw text.
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sValue = GetLineText(sLine, 222, 30)

        End Select

        If sValue.Trim <> "" Then
            If sBemerkung.Length > 0 Then sBemerkung.Append(vbCrLf)
            sBemerkung.Append(sValue)
        End If

        ' Feldnummern 2
        sValue = ""
        Select Case ID_FileType

            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sValue = GetLineText(sLine, 252, 30)

        End Select

        If sValue.Trim <> "" Then
            If sBemerkung.Length > 0 Then sBemerkung.Append(vbCrLf)
            sBemerkung.Append(sValue)
        End If

        ' freie Felder 
        sValue = ""

        ' Free fields are 250 characters of "number#value" entries separated by '|'. Empty entries
        ' and entries without '#' are skipped, and text after a second '#' is ignored. Example:
        ' "12#abc|x|7#" yields "Feldnummer:  12, Feldwert: abc" and "Feldnummer:  7, Feldwert: ".
        Select Case ID_FileType

            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sValue = GetLineText(sLine, 197, 250)

            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sValue = GetLineText(sLine, 305, 250)

            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sValue = GetLineText(sLine, 234, 250)

            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sValue = GetLineText(sLine, 267, 250)

        End Select

        If sValue.Trim <> "" Then

            Dim oValues As String()
            Dim oValuePair As String()

            oValues = sValue.Split("|")

            For Each sValue In oValues

                If sValue.Trim = "" Then Continue For

                If sValue.Contains("#") = False Then Continue For

                oValuePair = sValue.Split("#")

                If oValuePair.Length < 2 Then Continue For

                If sBemerkung.Length > 0 Then sBemerkung.Append(vbCrLf)

                sBemerkung.Append("Feldnummer:  " & oValuePair(0) & ", Feldwert: " & oValuePair(1))

            Next

        End If

        ' Bemerkungen zwei
        sValue = ""

        ' For both GreifswalderOie types, the same 96/60 columns as the first block are split at
        ' ';'. An entry starting with "F:" in any letter case sets Fluegellaenge when the rest is
        ' numeric, e.g. " f:72 " gives "72". The entry also stays in the remark text from the
        ' first block.
        Select Case ID_FileType

            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sValue = GetLineText(sLine, 96, 60)

            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sValue = GetLineText(sLine, 96, 60)

        End Select

        If sValue.Trim <> "" Then
            Dim oValues() As String

            oValues = sValue.Split(";")

            For Each sValue In oValues

                If sValue.Trim = "" Then Continue For

                If sValue.Trim.ToUpper.StartsWith("F:") Then

                    sValue = sValue.Trim.Substring(2)

                    If IsNumber(sValue) Then oBeobachtung.Fluegellaenge = CDbl_DE(sValue)

                End If

            Next

        End If

        ' Bemerkung is written here; the keyword step below changes only the two ID fields.
        oBeobachtung.Bemerkung = sBemerkung.ToString

        sValue = ""
        ' For GreifswalderOie_Wiederfunde, the text from column 95 is lowercased with spaces
        ' turned into underscores and tested against keywords in fixed order; the first match wins
        ' and no match changes nothing. Example: "Tot im Netz" becomes "tot_im_netz" and gives
        ' 399/328. "tot durch Scheibenanflug" matches TOT_DURCH first and gets 356, not 369.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sValue = GetLineText(sLine, 95, 60)
        End Select
        If sValue.Trim <> "" Then

            If sValue.Trim.ToLower.Replace(" ", "_").Contains("TOT_IM_INSELHOF".ToLower) Then
                oBeobachtung.ID_Fundzustand = 399 'langfristig tot
                oBeobachtung.ID_Fundursache = 349 'Inselhof
            ElseIf sValue.Trim.ToLower.Replace(" ", "_").Contains("TOT_IM_NETZ".ToLower) Then
                oBeobachtung.ID_Fundzustand = 399 'langfristig tot
                oBeobachtung.ID_Fundursache = 328 'gefangen und getötet
            ElseIf sValue.Trim.ToLower.Replace(" ", "_").Contains("TOT_IM_BEUTEL".ToLower) Then
                oBeobachtung.ID_Fundzustand = 399 'langfristig tot
                oBeobachtung.ID_Fundursache = 328 'gefangen und getötet
            ElseIf sValue.Trim.ToLower.Replace(" ", "_").Contains("TOT_DURCH".ToLower) Then 'wenn danach "Fang" steht, ist es vermutlich ein Fangtod.
                oBeobachtung.ID_Fundzustand = 399 'langfristig tot
                oBeobachtung.ID_Fundursache = 356 'nicht aufgeklaert, plausibel
            ElseIf sValue.Trim.ToLower.Replace(" ", "_").Contains("LÄNGER_TOT".ToLower) Then
                oBeobachtung.ID_Fundzustand = 400 'sehr lange tot
                oBeobachtung.ID_Fundursache = 349 'Inselhof
            ElseIf sValue.Trim.ToLower.Replace(" ", "_").Contains("LANGE_TOT".ToLower) Then
                oBeobachtung.ID_Fundzustand = 400 'sehr lange tot
                oBeobachtung.ID_Fundursache = 349 'Inselhof
            ElseIf sValue.Trim.ToLower.Replace(" ", "_").Contains("SCHEIBENANFLUG".ToLower) Then
                oBeobachtung.ID_Fundzustand = 399 'langfristig tot
                oBeobachtung.ID_Fundursache = 369 'Scheibenanflug 
            End If

        End If

        ' There is no failure path, so remark parsing never clears bIsOk in LineToBeobachtung.
        Return True

    End Function


    ''' <summary>
    ''' Splits a comma-separated ring list into ring objects, skipping empty entries and the
    ''' placeholders "no metal", "unknown" and "number?". Each entry is split at single spaces, and
    ''' every part is uppercased. Two parts mean series and number under the given Zentrale; three
    ''' or more mean Zentrale, series and number, with any extra parts ignored; a single token is
    ''' skipped. Example: "DEW AB 12345, XY 678" gives (DEW, AB, 12345) and (Zentrale, XY, 678).
    ''' Empty input gives an empty list.
    ''' </summary>
    Private Function GetRingnummern_ICora(ByVal sValue As String, ByVal Zentrale As String) As List(Of clsBirdBaseRingnummer)

        Dim oRingnummern As New List(Of clsBirdBaseRingnummer)

        If sValue.Trim = "" Then Return oRingnummern

        Dim oRingnummer As clsBirdBaseRingnummer

        Dim oValues() As String = sValue.Trim.Split(",")
        Dim oTempClass As String()

        For Each sValue In oValues

            Select Case sValue.ToString.Trim.ToLower
                Case "no metal", "unknown", "", "number?"
                    Continue For
                Case Else
            End Select

            ' Double spaces produce empty parts, so "AB  123" becomes three parts and is read as
            ' Zentrale "AB", series "" and number "123".
            oTempClass = sValue.Trim.Split(" ")

            If oTempClass.Length < 2 Then Continue For
            oRingnummer = New clsBirdBaseRingnummer(Application)

            If oTempClass.Length = 2 Then
                'Ohne Zentrale.
                oRingnummer.SetDataWithZentrale(Zentrale, oTempClass(0).Trim.ToUpper, oTempClass(1).Trim.ToUpper)

            Else
                oRingnummer.SetDataWithZentrale(oTempClass(0).Trim.ToUpper, oTempClass(1).Trim.ToUpper, oTempClass(2).Trim.ToUpper)
            End If

            oRingnummern.Add(oRingnummer)

        Next

        Return oRingnummern

    End Function

    ''' <summary>
    ''' Expands nest references into full ring numbers. Commas and '+' both separate entries; each
    ''' entry is handled as empty (skipped), a range "a-b", a plain number, or other text kept as
    ''' is.
    ''' </summary>
    Private Function GetNestverweise(ByVal sValue As String, ByVal sRingserie As String, ByVal sRingnummer As String) As List(Of String)

        Dim oNeue As New List(Of String)

        sValue = sValue.Replace(",", "+")

        Dim oNestverweise() As String = sValue.Split("+")
        Dim oTempClass As String()
        Dim sStart As String
        Dim sEnde As String

        For Each sValue In oNestverweise

            If sValue.Trim = "" Then
            ElseIf sValue.Trim.Contains("-") Then

                oTempClass = sValue.Trim.Split("-")

                If oTempClass.Length < 2 Then Return oNeue

                ' A non-numeric base ring number stops processing and returns the list so far, so
                ' later entries are dropped.
                If IsNumber(sRingnummer) = False Then Return oNeue

                sStart = oTempClass(0).Trim
                sEnde = oTempClass(1).Trim

                ' A non-numeric bound loses leading characters until the rest is numeric, and CInt
                ' then drops leading zeros. Example: "AB012" is tried as "B012", then "012", which
                ' becomes "12".
                If IsNumber(sStart) = False Then

                    For t As Integer = 1 To sStart.Length - 1
                        If IsNumber(sStart.Substring(t)) = True Then
                            sStart = sStart.Substring(t)
                            sStart = CInt(sStart).ToString
                            Exit For
                        End If
                    Next

                End If

                If IsNumber(sEnde) = False Then

                    For t As Integer = 1 To sEnde.Length - 1
                        If IsNumber(sEnde.Substring(t)) = True Then
                            sEnde = sEnde.Substring(t)
                            sEnde = CInt(sEnde).ToString
                            Exit For
                        End If
                    Next

                End If

                ' Bounds shorter than the base ring number borrow its leading digits. Example:
                ' base "4512345" with range "47-52" expands from 4512347 to 4512352.
                If sStart.Length < sRingnummer.Length Then sStart = sRingnummer.Substring(0, sRingnummer.Length - sStart.Length) & sStart
                If sEnde.Length < sRingnummer.Length Then sEnde = sRingnummer.Substring(0, sRingnummer.Length - sEnde.Length) & sEnde

                ' Each number is widened to 7 characters with '0' by SetLineText and prefixed with
                ' the series. A start above the end adds nothing. Once the list holds 101 items it
                ' is returned at once, and the remaining entries are dropped.
                For i As Integer = CInt(sStart) To CInt(sEnde)

                    oNeue.Add(sRingserie & SetLineText(i.ToString, 7, True, "0"))

                    If oNeue.Count > 100 Then Return oNeue

                Next

            ElseIf IsNumber(sValue.Trim) Then

                ' For a plain number, a numeric series is cut off the front when the number starts
                ' with it. Otherwise CInt drops leading zeros. Example: series "90" and "9012345"
                ' give "12345", which is then widened and prefixed with "90".
                If IsNumber(sRingserie) AndAlso sValue.Trim.StartsWith(sRingserie) Then
                    sStart = sValue.Trim.Substring(sRingserie.Length)
                Else
                    sStart = CInt(sValue.Trim).ToString
                End If

                oNeue.Add(sRingserie & SetLineText(sStart.ToString, 7, True, "0"))
            Else
                ' Text entries that are neither ranges nor numbers are kept trimmed, without the
                ' series prefix.
                oNeue.Add(sValue.Trim)
            End If

        Next

        Return oNeue

    End Function


#End Region

End Class
