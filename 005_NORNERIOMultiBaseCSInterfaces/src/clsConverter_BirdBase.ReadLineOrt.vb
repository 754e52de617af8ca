' Pulls the location part of one fixed-width BirdBase/SDF or EURING record into a
' clsBirdBaseBeobachtung, reading each column at an offset that depends on the file type. It works
' in stages: it resolves the site GUID from a numeric ID or from district key plus place name,
' parses latitude and longitude, then sets the observation's coordinates and its vector from the
' site's reference point. It then checks that vector against the distance and direction written in
' the file and sets the accuracy (tolerance) class. Every problem found is reported through
' AddError, and parsing goes on so that one call can report several problems.
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NetTopologySuite.Geometries


Partial Public Class clsConverter_BirdBase

#Region " Funktionen für das einlesen der SDF Dateien "

    ''' <summary>
    ''' Returns True only if no error was reported. It writes GUID_Ort, Ortsbezeichnung, xWGS84,
    ''' yWGS84, Vector_Meter, Vector_Grad and ID_Toleranz on the passed observation, so the caller
    ''' must hand in the observation for the same record. Column offsets are paired with lengths in
    ''' GetLineText, and a file type with no Case in a Select leaves that field empty.
    ''' </summary>
    Private Function ReadLine_Ort(ByVal sLine As String, ByRef oBeobachtung As NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseBeobachtung, ByVal ID_FileType As clsEnums.eTypeBirdBaseSDF) As Boolean
        ' Break is never set to True in this method, so each "Tmp = Tmp And Break" makes the
        ' result False while the remaining checks still run.
        Dim Break As Boolean = False
        Dim s As String
        Dim sOrtsbezeichnung As String
        Dim sKreisschluessel As String
        ' Starts True and becomes False after the first reported error; later errors cannot turn
        ' it back to True.
        Dim Tmp As Boolean = True

        Dim Grad_B As Integer
        Dim Min_B As Integer
        Dim Sek_B As Integer
        Dim iDir_B As Integer
        Dim yBreite As Double
        Dim Grad_L As Integer
        Dim Min_L As Integer
        Dim Sek_L As Integer
        Dim iDir_L As Integer
        Dim xLänge As Double
        Dim sWert As String
        Dim lId_Ort As String
        Dim lId_ortList As List(Of String)
        Dim xCoordGeom As Coordinate
        Dim Coordinate As Coordinate
        Dim Length As Double
        Dim Angle As Double = 0

        ' A result of zero from the reference site's tolerance lookup is taken below to mean no
        ' usable value.
        Dim ID_Toleranz As Integer = clsEnums.eToleranzNumeric.unbekannt
        Dim Vektor_KM As Integer = 0
        Dim Vektor_Grad_Name As String = ""
        Dim Vektor_Grad As Double = 0.0
        Dim sVektor_Grad_Name_berechnet As String
        ' Set when the computed vector differs from the file's vector by more than 1 km or more
        ' than 60 degrees.
        Dim bVekorKorrektur As Boolean
        ' Set only when several candidate sites share the district key and place name and none
        ' matches the coordinates. It stops a second "site not found" error for the same record.
        Dim bMehrereOrteGefunden As Boolean = False
        ' True when the point was projected from the file's distance and direction rather than
        ' read as coordinates. The tolerance stage then takes the reference site's accuracy
        ' instead of the file's code.
        Dim bGeometriefehler As Boolean
        Dim s_ext As New Text.StringBuilder

#Region "Ort identifizieren - GUID"
        ' lId_Ort is a GUID string; an empty string means "not resolved yet", tested with
        ' GUID_Empty throughout.
        lId_Ort = ""
        xCoordGeom = Nothing
        bGeometriefehler = False

        'ID_Ort ermitteln
        sWert = ""
        ' Only the two BeriHidd_4 layouts carry a numeric site ID. For every other type sWert
        ' stays empty, and the site is found later by district key and name or by coordinates.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sWert = clsGlobalFunctions.GetLineText(sLine, 87, 9)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sWert = clsGlobalFunctions.GetLineText(sLine, 62, 9)
        End Select

        ' The numeric site ID of the source data is translated to this program's site GUID through
        ' the BirdBase mapping.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sWert.Trim) Then
            Dim lId_OrtBirdsData As Integer = CInt(sWert.Trim)
            lId_Ort = Mapping_BirdBase.Get_GUID_Ort(lId_OrtBirdsData)
        End If
#End Region

#Region "Ortsbezeichnung einlesen"

        'Ortsbezeichnung
        sOrtsbezeichnung = ""
        ' The place-name width is 22 characters in the older layouts and 40 in the BeriHidd_4
        ' layouts. EURING has no place-name column here.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sOrtsbezeichnung = clsGlobalFunctions.GetLineText(sLine, 93, 22)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sOrtsbezeichnung = clsGlobalFunctions.GetLineText(sLine, 100, 40)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sOrtsbezeichnung = clsGlobalFunctions.GetLineText(sLine, 66, 22)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sOrtsbezeichnung = clsGlobalFunctions.GetLineText(sLine, 75, 40)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                sOrtsbezeichnung = clsGlobalFunctions.GetLineText(sLine, 79, 22)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sOrtsbezeichnung = clsGlobalFunctions.GetLineText(sLine, 58, 22)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sOrtsbezeichnung = clsGlobalFunctions.GetLineText(sLine, 58, 22)

        End Select
        ' EURING records are exempt because they have no place-name column. For all other types a
        ' blank name is an error, but parsing continues.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
            Case Else
                If sOrtsbezeichnung.Trim = "" Then
                    AddError("Keine Ortsbezeichnung vorhanden.", "", False, "")
                    Tmp = Tmp And Break
                End If
        End Select


#End Region

#Region "Kreisschluessel einlesen"

        'Kreisschlüssel
        sKreisschluessel = ""
        ' The district key is 4 characters in every layout that has one, and EURING has none.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sKreisschluessel = clsGlobalFunctions.GetLineText(sLine, 89, 4)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sKreisschluessel = clsGlobalFunctions.GetLineText(sLine, 96, 4)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sKreisschluessel = clsGlobalFunctions.GetLineText(sLine, 62, 4)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sKreisschluessel = clsGlobalFunctions.GetLineText(sLine, 71, 4)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                sKreisschluessel = clsGlobalFunctions.GetLineText(sLine, 75, 4)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sKreisschluessel = clsGlobalFunctions.GetLineText(sLine, 54, 4)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sKreisschluessel = clsGlobalFunctions.GetLineText(sLine, 54, 4)
        End Select
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
            Case Else
                If sKreisschluessel.Trim = "" Then
                    AddError("Kein Kreisschlüssel vorhanden.", "", False, "")
                    Tmp = Tmp And Break
                End If
        End Select
#End Region

#Region "Koordinate einlesen"
        'Breite
        Grad_B = 0
        Min_B = 0
        Sek_B = 0
        s = ""
        ' Latitude is read as separate degree, minute and second fields plus a hemisphere
        ' character. EURING takes its sign at 61 and its digits at 62, 64 and 66.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                s = clsGlobalFunctions.GetLineText(sLine, 119, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                s = clsGlobalFunctions.GetLineText(sLine, 144, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                s = clsGlobalFunctions.GetLineText(sLine, 92, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                s = clsGlobalFunctions.GetLineText(sLine, 119, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                s = clsGlobalFunctions.GetLineText(sLine, 105, 2)
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                s = clsGlobalFunctions.GetLineText(sLine, 62, 2)
        End Select
        ' A blank field keeps the component at 0. A non-numeric field or one out of range is
        ' reported and also leaves it at 0, so the coordinate is still built from the remaining
        ' parts.
        If s.Trim <> "" Then
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s.Trim) Then
                AddError("Keine gültige Gradangabe für die Breite vorhanden.", "Wert: " & s.Trim, True, "")
                Tmp = Tmp And Break
            Else
                ' Latitude degrees above 90 are rejected. There is no lower-bound check here
                ' because the hemisphere is carried by the separate sign field.
                If CInt(s.Trim) > 90 Then
                    AddError("Keine gültige Gradangabe für die Breite vorhanden.", "Wert: " & s.Trim, True, "")
                    Tmp = Tmp And Break
                Else
                    Grad_B = CInt(s.Trim)
                End If
            End If
        End If
        s = ""
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                s = clsGlobalFunctions.GetLineText(sLine, 121, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                s = clsGlobalFunctions.GetLineText(sLine, 146, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                s = clsGlobalFunctions.GetLineText(sLine, 94, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                s = clsGlobalFunctions.GetLineText(sLine, 121, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                s = clsGlobalFunctions.GetLineText(sLine, 107, 2)
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                s = clsGlobalFunctions.GetLineText(sLine, 64, 2)
        End Select
        If s.Trim <> "" Then
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s.Trim) Then
                AddError("Keine gültige Minutenangabe für die Breite vorhanden.", "Wert: " & s.Trim, True, "")
                Tmp = Tmp And Break
            Else
                ' Minutes and seconds must be 0–59. For example, "60" is reported and the
                ' component stays 0.
                If CInt(s.Trim) > 59 Then
                    AddError("Keine gültige Minutenangabe für die Breite vorhanden.", "Wert: " & s.Trim, True, "")
                    Tmp = Tmp And Break
                Else
                    Min_B = CInt(s.Trim)
                End If
            End If
        End If
        s = ""
        ' BeriHidd_Wiederfunde_DOS has no latitude-seconds column, so Sek_B stays 0 for that type.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                s = clsGlobalFunctions.GetLineText(sLine, 123, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                s = clsGlobalFunctions.GetLineText(sLine, 148, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                s = clsGlobalFunctions.GetLineText(sLine, 96, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                s = clsGlobalFunctions.GetLineText(sLine, 123, 2)
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                s = clsGlobalFunctions.GetLineText(sLine, 66, 2)
        End Select
        If s.Trim <> "" Then
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s.Trim) Then
                AddError("Keine gültige Sekundenangabe für die Breite vorhanden.", "Wert: " & s.Trim, True, "")
                Tmp = Tmp And Break
            Else
                If CInt(s.Trim) > 59 Then
                    AddError("Keine gültige Sekundenangabe für die Breite vorhanden.", "Wert: " & s.Trim, True, "")
                    Tmp = Tmp And Break
                Else
                    Sek_B = CInt(s.Trim)
                End If
            End If
        End If
        s = ""
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                s = clsGlobalFunctions.GetLineText(sLine, 125, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                s = clsGlobalFunctions.GetLineText(sLine, 150, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                s = clsGlobalFunctions.GetLineText(sLine, 98, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                s = clsGlobalFunctions.GetLineText(sLine, 125, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                s = clsGlobalFunctions.GetLineText(sLine, 109, 1)
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                s = clsGlobalFunctions.GetLineText(sLine, 61, 1)
        End Select
        ' Only "S" or "-" gives a southern latitude. Any other character, including blank, is
        ' treated as north.
        Select Case s.Trim.ToUpper
            Case "S", "-"
                iDir_B = -1
            Case Else
                iDir_B = 1
        End Select
        yBreite = 0.0
        ' When degrees, minutes and seconds are all 0, yBreite stays 0.0. Later code reads 0.0 as
        ' "no coordinate given", so an exact equator or prime-meridian value cannot be told apart
        ' from a missing one.
        If Grad_B <> 0 Or Min_B <> 0 Or Sek_B <> 0 Then
            yBreite = Application.NetObjects.GISFunctions.Grad2Dezimalgrad_Ex(Grad_B, Min_B, Sek_B, 0.0)
            yBreite *= iDir_B
        End If

        'Länge
        Grad_L = 0
        Min_L = 0
        Sek_L = 0
        s = ""
        ' Longitude uses a 3-character degree field. In EURING it follows its sign at 68 and
        ' starts at 69, ahead of the minutes at 72.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                s = clsGlobalFunctions.GetLineText(sLine, 126, 3)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                s = clsGlobalFunctions.GetLineText(sLine, 151, 3)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                s = clsGlobalFunctions.GetLineText(sLine, 99, 3)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                s = clsGlobalFunctions.GetLineText(sLine, 126, 3)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                s = clsGlobalFunctions.GetLineText(sLine, 110, 3)
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                s = clsGlobalFunctions.GetLineText(sLine, 69, 3)
        End Select
        If s.Trim <> "" Then
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s.Trim) Then
                AddError("Keine gültige Gradangabe für die Länge vorhanden.", "Wert: " & s.Trim, True, "")
                Tmp = Tmp And Break
            Else
                ' Longitude degrees above 180 are rejected. Minutes and seconds below use the same
                ' 0–59 rule as latitude.
                If CInt(s.Trim) > 180 Then
                    AddError("Keine gültige Gradangabe für die Länge vorhanden.", "Wert: " & s.Trim, True, "")
                    Tmp = Tmp And Break
                Else
                    Grad_L = CInt(s.Trim)
                End If
            End If
        End If

        s = ""
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                s = clsGlobalFunctions.GetLineText(sLine, 129, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                s = clsGlobalFunctions.GetLineText(sLine, 154, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                s = clsGlobalFunctions.GetLineText(sLine, 102, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                s = clsGlobalFunctions.GetLineText(sLine, 129, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                s = clsGlobalFunctions.GetLineText(sLine, 113, 2)
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                s = clsGlobalFunctions.GetLineText(sLine, 72, 2)
        End Select
        If s.Trim <> "" Then
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s.Trim) Then
                AddError("Keine gültige Minutenangabe für die Länge vorhanden.", "Wert: " & s.Trim, True, "")
                Tmp = Tmp And Break
            Else
                If CInt(s.Trim) > 59 Then
                    AddError("Keine gültige Minutenangabe für die Länge vorhanden.", "Wert: " & s.Trim, True, "")
                    Tmp = Tmp And Break
                Else
                    Min_L = CInt(s.Trim)
                End If
            End If
        End If
        s = ""
        ' As with latitude, the DOS layout has no seconds column for longitude.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                s = clsGlobalFunctions.GetLineText(sLine, 131, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                s = clsGlobalFunctions.GetLineText(sLine, 156, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                s = clsGlobalFunctions.GetLineText(sLine, 104, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                s = clsGlobalFunctions.GetLineText(sLine, 131, 2)
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                s = clsGlobalFunctions.GetLineText(sLine, 74, 2)
        End Select
        If s.Trim <> "" Then
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s.Trim) Then
                AddError("Keine gültige Sekundenangabe für die Länge vorhanden.", "Wert: " & s.Trim, True, "")
                Tmp = Tmp And Break
            Else
                If CInt(s.Trim) > 59 Then
                    AddError("Keine gültige Sekundenangabe für die Länge vorhanden.", "Wert: " & s.Trim, True, "")
                    Tmp = Tmp And Break
                Else
                    Sek_L = CInt(s.Trim)
                End If
            End If
        End If
        s = ""
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                s = clsGlobalFunctions.GetLineText(sLine, 133, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                s = clsGlobalFunctions.GetLineText(sLine, 158, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                s = clsGlobalFunctions.GetLineText(sLine, 106, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                s = clsGlobalFunctions.GetLineText(sLine, 133, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                s = clsGlobalFunctions.GetLineText(sLine, 115, 1)
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                s = clsGlobalFunctions.GetLineText(sLine, 68, 1)
        End Select
        ' Only "W" or "-" gives a western longitude. For example, degrees 13, minutes 30 and "W"
        ' produce a negative xLänge.
        Select Case s.Trim.ToUpper
            Case "W", "-"
                iDir_L = -1
            Case Else
                iDir_L = 1
        End Select
        xLänge = 0.0

        ' xLänge stays 0.0 unless at least one component is non-zero, which matches the latitude
        ' rule above.
        If Grad_L <> 0 Or Min_L <> 0 Or Sek_L <> 0 Then
            xLänge = Application.NetObjects.GISFunctions.Grad2Dezimalgrad_Ex(Grad_L, Min_L, Sek_L, 0.0)
            xLänge *= iDir_L
        End If

        ' The fallback lookup by district key and place name runs only when the numeric ID did not
        ' resolve a site and both fields are non-blank.
        If clsGlobalFunctions.GUID_Empty(lId_Ort) Then
            If sOrtsbezeichnung.Trim <> "" And sKreisschluessel.Trim <> "" Then
                lId_ortList = Mapping_BirdBase.Get_GUID_Ort(sKreisschluessel, sOrtsbezeichnung)

                ' A single hit is taken directly. With no hit, lId_Ort stays empty and the "site
                ' not present" error is raised further down for non-EURING types.
                Select Case lId_ortList.Count
                    Case 0
                        lId_Ort = ""
                    Case 1
                        lId_Ort = lId_ortList(0)
                    ' With several sites sharing key and name, the one whose stored WGS84 point
                    ' equals the parsed coordinates is chosen. The loop reuses s as its variable.
                    Case Else
                        lId_Ort = ""

                        'zusätzlich die Koordinaten prüfen
                        For Each s In lId_ortList
                            ' DLookup reads the site's xWGS84/yWGS84 from tblGeometrie, and NZ
                            ' turns a missing value into 0.
                            Dim x As Double = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "xWGS84", "tblGeometrie", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(s, Application.Database.OLEDBConnection, ",", True), 0, Nothing, True), 0)
                            Dim y As Double = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "yWGS84", "tblGeometrie", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(s, Application.Database.OLEDBConnection, ",", True), 0, Nothing, True), 0)

                            ' Both differences are rounded to 4 decimals, so a difference of
                            ' 0.00004 degrees (13.12349 against 13.12345) counts as equal. The
                            ' first matching candidate wins.
                            If Math.Round(xLänge - x, 4) = 0 And Math.Round(yBreite - y, 4) = 0 Then
                                lId_Ort = s
                                Exit For
                            End If
                        Next
                        ' No candidate matched the coordinates, so the record stays without a site
                        ' and the ambiguity is reported once here.
                        If lId_Ort = "" Then
                            bMehrereOrteGefunden = True
                            AddError("Es wurden mehrere Orte mit den angegebenen Daten gefunden.", "Kreisschluessel: " & sKreisschluessel & ", Ortsbezeichnung: " & sOrtsbezeichnung, False, "")
                            Tmp = Tmp And Break
                        End If
                End Select
            End If
        End If

        ' For the BirdBase layouts a resolved site must have a reference coordinate, because the
        ' coordinate and vector stage below depends on xCoordGeom.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
            Case Else

                If Not clsGlobalFunctions.GUID_Empty(lId_Ort) Then
                    oBeobachtung.GUID_Ort = lId_Ort
                    xCoordGeom = Mapping_BirdBase.Get_Referenzort_Coordinate(lId_Ort)
                    If xCoordGeom Is Nothing Then

                        AddError("Die Koordinate für den Ort konnte nicht ermittelt werden.", "Kreisschluessel: " & sKreisschluessel & ", Ortsbezeichnung: " & sOrtsbezeichnung, False, "")
                        Tmp = Tmp And Break
                    End If
                ElseIf bMehrereOrteGefunden = False Then
                    AddError("Der angegebene Ort ist nicht vorhanden.", "Kreisschluessel: " & sKreisschluessel & ", Ortsbezeichnung: " & sOrtsbezeichnung, False, "")
                    Tmp = Tmp And Break

                End If
        End Select

        ' EURING records with no resolved site fall back to the nearest known site, but only if
        ' the file gave a non-zero coordinate and the observation has no GUID_Ort yet.
        If clsGlobalFunctions.GUID_Empty(lId_Ort) Then
            Select Case ID_FileType
                Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                    'Ort nicht zu identifizieren, Koordinaten aber vorhanden, Ort anhand Koordinaten suchen
                    If (xLänge <> 0 Or yBreite <> 0) And clsGlobalFunctions.GUID_Empty(oBeobachtung.GUID_Ort) Then
                        ' Here the reference coordinate and the place name come from the EURING
                        ' mapping, and the name is filled in only when the observation has none.
                        lId_Ort = Functions.GetNearGUID_Ort(xLänge, yBreite, oBeobachtung.GUID_Ort, False, False)
                        oBeobachtung.GUID_Ort = lId_Ort
                        xCoordGeom = Mapping_Euring.Get_Referenzort_Coordinate(lId_Ort)
                        If oBeobachtung.Ortsbezeichnung.Trim = "" Then
                            oBeobachtung.Ortsbezeichnung = Mapping_Euring.Get_Ortsbezeichnung(lId_Ort)
                        End If

                    End If
            End Select
        End If
#End Region
#Region " Normalisierungsvektor (entfernung / richtung) in beiden Formaten"
        Dim nValue As Integer
        ' The distance (km) and direction fields describe the offset of the find point from the
        ' site's reference point. EURING and BeriHidd_Wiederfunde_DOS have neither column.
        sWert = ""
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sWert = clsGlobalFunctions.GetLineText(sLine, 115, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sWert = clsGlobalFunctions.GetLineText(sLine, 140, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sWert = clsGlobalFunctions.GetLineText(sLine, 88, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sWert = clsGlobalFunctions.GetLineText(sLine, 115, 2)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sWert = clsGlobalFunctions.GetLineText(sLine, 80, 2)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sWert = clsGlobalFunctions.GetLineText(sLine, 80, 2)
        End Select
        ' A distance of "0" is treated like a blank field, so Vektor_KM stays 0 and no offset is
        ' applied.
        If sWert.Trim <> "" And sWert.Trim <> "0" Then
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sWert.Trim) Then
                ' CDbl_DE returns a Double that is stored in an Integer, so any fractional
                ' kilometre value is rounded.
                Vektor_KM = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(sWert.Trim)
            End If
        End If
        sWert = ""
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sWert = clsGlobalFunctions.GetLineText(sLine, 117, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sWert = clsGlobalFunctions.GetLineText(sLine, 90, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sWert = clsGlobalFunctions.GetLineText(sLine, 117, 2)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sWert = clsGlobalFunctions.GetLineText(sLine, 82, 2)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sWert = clsGlobalFunctions.GetLineText(sLine, 82, 2)
        End Select
        ' BeriHidd_4_Wiederfunde has no direction column, so a distance read for that type never
        ' leads to a projected point.
        If sWert.Trim <> "" Then
            ' Zeros are stripped from the 2-character field before the direction text is turned
            ' into degrees, so "0N" is looked up as "N".
            sWert = sWert.Replace("0", "")
            Vektor_Grad_Name = sWert.Trim
            Vektor_Grad = Application.NetObjects.GISFunctions.GetDirectionValue(Vektor_Grad_Name)
        End If

        ' Without a reference coordinate, only records that lack both a site point and a file
        ' coordinate are handled here. A record with its own coordinate but no site leaves
        ' xWGS84/yWGS84 as they were.
        If xCoordGeom Is Nothing Then
            If xLänge = 0.0 And yBreite = 0.0 Then
                Select Case ID_FileType
                    Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                    Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                    ' Greifswalder Oie records may have neither a site point nor a coordinate
                    ' without an error being raised.
                    Case Else
                        If sOrtsbezeichnung.Trim = "" Then
                            AddError("Keine gültige Angabe für Koordinate oder eine Ortsbezeichnung vorhanden.", "", False, "")
                            Tmp = Tmp And Break
                        Else
                            ' With only a name, the observation is kept without a site. The
                            ' district key is appended, giving for example "Name (Kreis: 1234)",
                            ' and the coordinates are set to 0.
                            lId_Ort = ""
                            oBeobachtung.GUID_Ort = ""
                            oBeobachtung.Ortsbezeichnung = sOrtsbezeichnung & " (Kreis: " & sKreisschluessel & ")"
                            oBeobachtung.xWGS84 = 0.0
                            oBeobachtung.yWGS84 = 0.0
                        End If
                End Select
            End If
        Else
            ' Without a coordinate in the file, the point is either projected from the site's
            ' reference point or taken to be that reference point.
            If xLänge = 0.0 And yBreite = 0.0 Then
                ' Without a direction field Vektor_Grad_Name stays empty, so the site's reference
                ' point is used instead of an offset point.
                If Vektor_KM > 0 And Vektor_Grad > -180 And Vektor_Grad_Name.Trim <> "" Then
                    ' Kilometres are converted to metres, so a 5 km vector is passed as 5000 to
                    ' GetVectorPoint.
                    Coordinate = Application.NetObjects.GISFunctions.GetVectorPoint(xCoordGeom.X, xCoordGeom.Y, Vektor_Grad, Vektor_KM * 1000)
                    xLänge = Coordinate.X
                    yBreite = Coordinate.Y

                    oBeobachtung.Vector_Meter = Vektor_KM * 1000
                    oBeobachtung.Vector_Grad = Vektor_Grad
                    ' Marks the point as derived, which makes the tolerance stage use the
                    ' reference site's accuracy.
                    bGeometriefehler = True
                Else
                    xLänge = xCoordGeom.X
                    yBreite = xCoordGeom.Y
                    oBeobachtung.Vector_Meter = 0
                    oBeobachtung.Vector_Grad = 0
                End If
            Else
                ' With a coordinate in the file, the stored vector runs from the reference point
                ' to that coordinate. The angle is computed only for a non-zero length and
                ' otherwise stays 0.
                Length = Application.NetObjects.GISFunctions.GetLengthFromWGS84(xCoordGeom.X, xCoordGeom.Y, xLänge, yBreite)
                If Length > 0 Then
                    Angle = Application.NetObjects.GISFunctions.GetAngle(xCoordGeom.X, xCoordGeom.Y, xLänge, yBreite)
                End If

                ' Both values are rounded to whole metres and degrees before they are stored.
                oBeobachtung.Vector_Meter = CInt(Length)
                oBeobachtung.Vector_Grad = CInt(Angle)
            End If
            oBeobachtung.xWGS84 = xLänge
            oBeobachtung.yWGS84 = yBreite
        End If


        'Normalisierungsvektor berechnen 
        If Vektor_Grad_Name.Trim <> "" And
        Vektor_KM > 0 And
           (xLänge <> 0 Or yBreite <> 0) And
            Not clsGlobalFunctions.GUID_Empty(lId_Ort) Then
            ' The comparison runs only when the file gave both distance and direction, a
            ' coordinate exists and a site was resolved. nValue is the computed distance in km,
            ' e.g. 3400 m gives 3.
            Select Case oBeobachtung.Vector_Meter
                Case 0
                    nValue = 0
                Case Is > 1000
                    nValue = CInt(Math.Round(oBeobachtung.Vector_Meter / 1000, 0))
                Case Else
                    nValue = 1 'Setzt den Wert auf 1 damit es keine Abweichung gibt bei "Test auf Abweichung" (2 KM Abweichung)
            End Select

            sVektor_Grad_Name_berechnet = Application.NetObjects.GISFunctions.GetDirectionText(CDbl(oBeobachtung.Vector_Grad), False)

            bVekorKorrektur = False

            ' The distance counts as deviating only by more than 1 km. With file 5 km and computed
            ' 3 km, |3−5| = 2 flags it.
            If Math.Abs(nValue - Vektor_KM) > 1 Then
                bVekorKorrektur = True
            End If


            ' Angles above 180 become a − 360, e.g. 270 → 180−270 = −90 → −180−(−90) = −90. This
            ' puts both angles in the same range before they are compared.
            If oBeobachtung.Vector_Grad > 180 Then
                oBeobachtung.Vector_Grad = 180 - oBeobachtung.Vector_Grad
                oBeobachtung.Vector_Grad = -180 - oBeobachtung.Vector_Grad
            End If
            If Vektor_Grad > 180 Then
                Vektor_Grad = 180 - Vektor_Grad
                Vektor_Grad = -180 - Vektor_Grad
            End If

            ' The direction check is skipped when the computed distance is 0. Otherwise a
            ' difference above 60 degrees flags a deviation.
            If nValue > 0 And Vektor_KM > 0 Then
                If Math.Abs(Vektor_Grad - oBeobachtung.Vector_Grad) > 60 Then    'Tolleranz von 60 grad
                    bVekorKorrektur = True
                End If
            End If


            ' The detail text puts the file's "km direction" next to the computed value so that
            ' both can be seen in the error.
            If bVekorKorrektur Then


                s_ext.Clear()
                If Vektor_KM = 0 Then
                    s_ext.Append("Importdatei: keine Entferungskorrektur")
                Else
                    s_ext.Append("Importdatei: " & CStr(Vektor_KM) & " km " & Vektor_Grad_Name.Trim.ToUpper)
                End If
                If nValue = 0 Then
                    s_ext.Append(", ermittelt: keine Entferungskorrektur")
                Else
                    s_ext.Append(", ermittelt: " & CStr(nValue) & " km " & sVektor_Grad_Name_berechnet.Trim.ToUpper)
                End If

                AddError("Der Richtungsvektor in der Importdatei weicht von dem ermittelten Richtungsvektor ab.", s_ext.ToString, True, "")
                Tmp = Tmp And Break

            End If
        End If

#End Region

#Region " Genauigkeit des Fundpunktes (Toleranz) "
        ' Reset first, so a Top50 marker or a later lookup alone decides the tolerance for this
        ' record.
        oBeobachtung.ID_Toleranz = clsEnums.eToleranz.unbekannt
        sWert = ""
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sWert = clsGlobalFunctions.GetLineText(sLine, 167, 30)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sWert = clsGlobalFunctions.GetLineText(sLine, 192, 90)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sWert = clsGlobalFunctions.GetLineText(sLine, 108, 60)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sWert = clsGlobalFunctions.GetLineText(sLine, 135, 60)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sWert = clsGlobalFunctions.GetLineText(sLine, 96, 60)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sWert = clsGlobalFunctions.GetLineText(sLine, 96, 60)

            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                sWert = clsGlobalFunctions.GetLineText(sLine, 95, 1000)

        End Select

        ' The search ignores case and looks anywhere in the remarks column, so "Top50" or "TOP50"
        ' anywhere in the field sets the class.
        If sWert.ToLower.Contains("TOP50".ToLower) Then
            oBeobachtung.ID_Toleranz = clsEnums.eToleranz.Top50
        End If

        ' A tolerance code is looked at only when no Top50 marker was found and the value is still
        ' 0.
        If oBeobachtung.ID_Toleranz = 0 Then
            sWert = ""
            ' Only these layouts carry a one-character accuracy code. For the other types sWert
            ' stays empty and the reference site's tolerance is used.
            Select Case ID_FileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    sWert = clsGlobalFunctions.GetLineText(sLine, 107, 1)
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    sWert = clsGlobalFunctions.GetLineText(sLine, 134, 1)
                Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                    sWert = clsGlobalFunctions.GetLineText(sLine, 95, 1)
                Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                    sWert = clsGlobalFunctions.GetLineText(sLine, 95, 1)
                Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                    sWert = clsGlobalFunctions.GetLineText(sLine, 76, 1)

            End Select

            ' A projected point or a missing code falls back to the reference site's stored
            ' tolerance. Without a resolved site ID_Toleranz keeps its initial value, which leads
            ' to the zero check below.
            If sWert.Trim = "" Or bGeometriefehler Then
                If Not clsGlobalFunctions.GUID_Empty(lId_Ort) Then
                    ID_Toleranz = _Mapping_BirdBase.Get_Referenzort_ID_Toleranz(lId_Ort)

                End If
                If ID_Toleranz = 0 Then
                    AddError("Keine gültige Angabe für Genauigkeit (Fundpunkt) vorhanden.", "Genauigkeit: " & sWert, True, "")
                    Tmp = Tmp And Break
                Else
                    oBeobachtung.ID_Toleranz = ID_Toleranz
                End If
            Else
                ' A code of "0" is neither mapped nor reported, so the observation keeps the
                ' tolerance it had at this point.
                If sWert.Trim <> "" And sWert.Trim <> "0" Then
                    Select Case ID_FileType
                        Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                            ID_Toleranz = Mapping_Euring.Get_ID_Toleranz(sWert)
                        Case Else
                            ID_Toleranz = Application.NetObjects.BirdBaseMapping.Get_ID_Toleranz(sWert)
                    End Select

                    If ID_Toleranz = 0 Then
                        AddError("Keine gültige Angabe für Genauigkeit (Fundpunkt) vorhanden.", "Genauigkeit: " & sWert, True, "")
                        Tmp = Tmp And Break
                    Else
                        oBeobachtung.ID_Toleranz = ID_Toleranz
                    End If
                End If
            End If
        End If

#End Region

        ' False after any reported error, even though the observation may already hold partial
        ' location data written above.
        Return Tmp
    End Function

#End Region
End Class
