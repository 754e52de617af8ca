' Validates one location row by checking GUID_Ort and the WGS84 longitude and latitude ranges,
' building a geometry from stored WKB or from the coordinates, optionally measuring that
' geometry's distance to the state boundary, and finally running the user checks of mode Orte.
' Each problem is appended to the shared _Errors list as a clsCheck_MBCS_Item of table
' tblGeometrie, and no check stops the row, so one row can yield several entries. The state test
' reads _Bundesland_Geom, _Bundesland_PROJ4 and the Check_LocationInBundesland settings, which
' must be set before rows are checked, and the user checks receive the same GUID and geometry
' built here.
#Region "Imports"

Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.Interfaces.clsCheck_MBCS_Functions_Locations_Funds

#End Region

Partial Public Class clsCheck_MBCS
#Region "Properties"

#End Region



#Region "3. DataContext für die Abgleichfunktionen"

    ''' <summary>
    ''' The row must provide the columns GUID_Ort, xWGS84, yWGS84 and WKB, because each is read by
    ''' name without a check that the column exists.
    ''' </summary>
    Private Sub Do_CheckOrte_Row(oRow As DataRow)

        Dim oGeom As Geometry = Nothing
        Dim oGeom_Copy As Geometry
        Dim strActGUID As String
        Dim strRead As String
        Dim readAccuracy As Double
        Dim bLn_WGS84 As Boolean
        Dim bLt_WGS84 As Boolean
        Dim lnWGS84_Value As Double = 0
        Dim ltWGS84_Value As Double = 0

        ' *** GUID_Ort extrahieren *** 
        strRead = NZ(oRow("GUID_Ort"), "").ToString.Trim
        ' An invalid GUID is only recorded and processing goes on, so the later checks still run
        ' and use the formatted form of the same invalid text as their key.
        If Not (IsGUID(strRead)) Then
            _Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Keine gültige Angabe für GUID_Ort vorhanden.",
                                                     .TableName = "tblGeometrie",
                                                     .ErrorFieldName = "GUID_Ort",
                                                     .ErrorFieldValue = strRead,
                                                     .KeyFieldName = "GUID_Ort",
                                                     .KeyValue = strRead,
                                                     .Type = eCheckMBCSItemType.RequiredFields})
        End If
        ' Every later error uses this formatted value as KeyValue, while the GUID error above
        ' reports the raw trimmed text.
        strActGUID = FormatGUID_Std(strRead)


        ' *** xWGS84 extrahieren *** 
        bLn_WGS84 = False
        ' An empty or non-numeric value raises no error and only leaves bLn_WGS84 False, so no
        ' point is built from the coordinates; only a numeric value outside the range is reported.
        strRead = NZ(oRow("xWGS84"), "").ToString.Trim
        If IsNumber(strRead) Then
            lnWGS84_Value = CDbl_DE(strRead)
            ' The bounds are inclusive, so -180 and 180 are accepted, while 180.5 adds an error
            ' and leaves the flag False.
            If lnWGS84_Value < -180 Or lnWGS84_Value > 180 Then
                _Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Keine gültige Angabe für xWGS84 vorhanden.",
                                                         .TableName = "tblGeometrie",
                                                         .ErrorFieldName = "xWGS84",
                                                         .ErrorFieldValue = strRead,
                                                         .KeyFieldName = "GUID_Ort",
                                                         .KeyValue = strActGUID,
                                                         .Type = eCheckMBCSItemType.RequiredFields})

            Else
                bLn_WGS84 = True
            End If
        End If

        ' *** yWGS84 extrahieren *** 
        bLt_WGS84 = False
        strRead = NZ(oRow("yWGS84"), "").ToString.Trim
        If IsNumber(strRead) Then
            ltWGS84_Value = CDbl_DE(strRead)
            ' Latitude uses inclusive bounds of -90 to 90, so 90 passes and 91 is reported.
            If ltWGS84_Value < -90 Or ltWGS84_Value > 90 Then
                _Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Keine gültige Angabe für yWGS84 vorhanden.",
                                                         .TableName = "tblGeometrie",
                                                         .ErrorFieldName = "yWGS84",
                                                         .ErrorFieldValue = strRead,
                                                         .KeyFieldName = "GUID_Ort",
                                                         .KeyValue = strActGUID,
                                                         .Type = eCheckMBCSItemType.RequiredFields})
            Else
                bLt_WGS84 = True
            End If
        End If

        ' *** geogr. Breite und Länge als Punktgeometrie *** 
        If NZ(oRow("WKB"), "").ToString.Trim <> "" Then
            ' The emptiness test runs on the field's text, but the raw field value is what gets
            ' converted into a geometry.
            oGeom = GIS.clsFunctions.BinaryToGeometry(oRow("WKB"))
        End If

        ' Stored WKB takes precedence over the coordinates. A pair of exactly 0/0, or a coordinate
        ' that is empty, not numeric or out of range, produces no point, so the state and
        ' user checks get Nothing.
        If oGeom Is Nothing And bLn_WGS84 And bLt_WGS84 And (lnWGS84_Value <> 0 Or ltWGS84_Value <> 0) Then oGeom = Application.NetObjects.CreatePoint(lnWGS84_Value, ltWGS84_Value)


        ' *** Prüfung: Liegt die Koordinate im Bundesland? (für Custom Versionen falls gewünscht)
        If Not oGeom Is Nothing And Check_LocationInBundesland = True And Not _Bundesland_Geom Is Nothing Then

            ' The geometry is projected on a copy so that oGeom stays in WGS84 for the user checks
            ' below.
            oGeom_Copy = oGeom.Copy
            ' If the projection returns False, the state check is skipped for this row and no
            ' error is recorded.
            If Application.NetObjects.Projection.ProjectGeometry(oGeom_Copy, GIS.clsCoordinateSystems.Proj4_WGS84, _Bundesland_PROJ4) = True Then

                ' NaN in the projected geometry's text marks coordinates the projection could not
                ' transform; -1 serves as the marker because a real distance is never negative.
                If oGeom_Copy.ToString.Contains("NaN") = True Then
                    readAccuracy = -1
                Else
                    ' The distance is 0 when the point lies on or inside the state geometry. It is
                    ' measured in the units of _Bundesland_PROJ4, and the messages below divide it
                    ' by 1000 and label it km.
                    readAccuracy = _Bundesland_Geom.Distance(oGeom_Copy)
                End If


                ' Example with a buffer of 5000: a distance of 7500 takes the outer Else and
                ' reports "größer als 5.0 km" with the value "7.5 km", while 12000 reports the
                ' fixed 10 km text. With a buffer of 20000, only distances over 20000 reach this
                ' branch, and they get the custom text.
                If readAccuracy > Check_LocationInBundesland_Puffer Then
                    If readAccuracy > 10000 Then
                        ' The message shows the buffer only when it exceeds 10 km and otherwise
                        ' shows the fixed 10 km; the measured distance is reported in either case.
                        If Check_LocationInBundesland_Puffer > 10000 Then

                            ' Custom Bemaßung vorhanden
                            _Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Abstand zum Bundesland größer als " & (Check_LocationInBundesland_Puffer / 1000).ToString("0.0") & " km",
                                                                     .TableName = "tblGeometrie",
                                                                     .ErrorFieldName = "WKB",
                                                                     .ErrorFieldValue = (readAccuracy / 1000).ToString("0.0") & " km",
                                                                     .KeyFieldName = "GUID_Ort",
                                                                     .KeyValue = strActGUID,
                                                                     .Type = eCheckMBCSItemType.PlaceNotInTheState})


                            ' Standard Bemaßung 
                        Else
                            _Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Abstand zum Bundesland größer als 10 km",
                                                                     .TableName = "tblGeometrie",
                                                                     .ErrorFieldName = "WKB",
                                                                     .ErrorFieldValue = (readAccuracy / 1000).ToString("0.0") & " km",
                                                                     .KeyFieldName = "GUID_Ort",
                                                                     .KeyValue = strActGUID,
                                                                     .Type = eCheckMBCSItemType.PlaceNotInTheState})

                        End If
                    Else

                        ' Custom Bemaßung vorhanden
                        _Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Abstand zum Bundesland größer als " & (Check_LocationInBundesland_Puffer / 1000).ToString("0.0") & " km",
                                                                 .TableName = "tblGeometrie",
                                                                 .ErrorFieldName = "WKB",
                                                                 .ErrorFieldValue = (readAccuracy / 1000).ToString("0.0") & " km",
                                                                 .KeyFieldName = "GUID_Ort",
                                                                 .KeyValue = strActGUID,
                                                                 .Type = eCheckMBCSItemType.PlaceNotInTheState})
                    End If

                ElseIf readAccuracy = -1 Then
                    ' This branch is reached only when -1 did not already exceed the buffer, so it
                    ' requires a buffer of -1 or more.
                    _Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Abstand zum Bundesland nicht berechenbar",
                                                             .TableName = "tblGeometrie",
                                                             .ErrorFieldName = "WKB",
                                                             .ErrorFieldValue = "? km",
                                                             .KeyFieldName = "GUID_Ort",
                                                             .KeyValue = strActGUID,
                                                             .Type = eCheckMBCSItemType.PlaceNotInTheState})
                End If

            End If

        End If


        ' ** User Checks anwenden
        If Check_UserChecks = True Then
            For Each oCheck As clsUserCheck In User_Checks
                ' Only checks whose SpecialFunction is zero or negative are applied per row here,
                ' and checks with a positive value are skipped in this loop.
                If oCheck.SpecialFunction <= 0 Then
                    Select Case oCheck.Modus
                        Case clsUserCheck.eModus.Orte

                            ' oGeom can be Nothing at this point, when there is no WKB and the
                            ' coordinates are missing, invalid or exactly 0/0.
                            Do_CheckOrte_Row_UserCheck(oCheck, oRow, strActGUID, oGeom)

                    End Select
                End If
            Next
        End If

    End Sub

#End Region

End Class
