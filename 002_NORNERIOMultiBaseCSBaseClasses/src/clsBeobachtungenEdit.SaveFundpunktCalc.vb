' Writes location-derived fields for a set of observation records whose GUIDs arrive as a
' ready-made SQL list. SaveFundpunkt takes the point held in New_Fundpunkt and writes its
' coordinates, TK25 and LAEA grid codes and tolerance to tblDaten and tblTrash with one statement.
' The Calc methods instead read rows from tblDaten, derive one value per row (place name, parent
' species, elevation) and save it through SaveDataToDataBase. Every method reports affected rows
' through Last_Update_Count. SaveDataToDataBase also overwrites that field, so the loops add it to
' a local total after each call and store the total at the end.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports System.Text

Partial Public Class clsBeobachtungenEdit

#Region "Member"


#End Region

#Region "Methoden"


    ''' <summary>
    ''' Rasterkennungen für Fundpunkte bearbeiten
    ''' </summary>
    Private Function SaveFundpunkt(ByVal GUIDs As String, ByVal DateChanged As String) As Boolean
        Dim vSQL As New StringBuilder
        Dim vSQLUpdate As String
        Dim Raster As String = ""
        Dim MTBQ As String = "NULL"
        Dim PrecisionName As String = ""
        Dim LAEARaster As String = ""
        Dim PrecisionLAEA10 As String = ""
        Dim MTB_LAEA1 As String = ""
        ' Tolerances that the Select below does not list keep index 5.
        Dim RasterIndex As Integer = 5

        ' Reset first so that an early False return reports no updated rows.
        Last_Update_Count = 0

        If New_Fundpunkt Is Nothing Then Return False
        ' A point at exactly 0/0 counts as no point, and nothing is written.
        If New_Fundpunkt.X = 0 And New_Fundpunkt.Y = 0 Then Return False

        ' Maps the tolerance to an index into the Fundpunkt precision names and LAEA raster
        ' values. Raster_4tel_Quadrant, for example, gives 2, and both lookups below then read
        ' entry 2.
        Select Case New_Fundpunkt.Toleranz
            Case clsEnums.eToleranz.ungenau
                RasterIndex = 0
            Case clsEnums.eToleranz.Raster_MTB
                RasterIndex = 0
            Case clsEnums.eToleranz.Raster_TK25_Quadrant_ungenau
                RasterIndex = 1
            Case clsEnums.eToleranz.Raster_Quadrant
                RasterIndex = 1
            Case clsEnums.eToleranz.Raster_4tel_Quadrant
                RasterIndex = 2
            Case clsEnums.eToleranz.Raster_16tel_Quadrant
                RasterIndex = 3
            Case clsEnums.eToleranz.genau_500_bis_1000_m
                RasterIndex = 4
            Case Else
                RasterIndex = 5
        End Select

        Raster = New_Fundpunkt.TK25Raster
        PrecisionLAEA10 = New_Fundpunkt.LAEA10CellCode
        MTB_LAEA1 = New_Fundpunkt.LAEA1CellCode

        ' A TK25 code of "0" means no grid, so MTB and MTBQ get the SQL literal NULL and no
        ' precision name is written.
        If Raster = "0" Then
            Raster = "NULL"
            MTBQ = "NULL"
            PrecisionName = ""
        Else
            ' Raster_TK25_Quadrant_ungenau shares index 1 with Raster_Quadrant but gets neither a
            ' precision name nor an MTBQ.
            Select Case New_Fundpunkt.Toleranz
                Case clsEnums.eToleranz.Raster_TK25_Quadrant_ungenau
                    PrecisionName = ""
                    MTBQ = "NULL"
                Case Else
                    PrecisionName = _App.NetObjects.Fundpunkt(RasterIndex)
                    If PrecisionName.Length > 0 Then
                        ' MTBQ is the first character of the precision name and is written
                        ' unquoted, unlike Raster, which goes through FormatValue.
                        MTBQ = PrecisionName.Substring(0, 1)
                    End If
            End Select
        End If

        ' The same "0" convention applies to the 10 km LAEA cell code, which then gets the literal
        ' NULL and no LAEA raster value.
        If PrecisionLAEA10 = "0" Then
            PrecisionLAEA10 = "NULL"
            LAEARaster = ""
        Else
            Select Case New_Fundpunkt.Toleranz
                Case clsEnums.eToleranz.Raster_TK25_Quadrant_ungenau
                    LAEARaster = ""
                Case Else
                    LAEARaster = _App.NetObjects.Fundpunkt.LAEA10RasterValue(RasterIndex)
            End Select
        End If

        ' The 1 km cell code has no raster value of its own and only needs the "0" to NULL
        ' mapping.
        If MTB_LAEA1 = "0" Then MTB_LAEA1 = "NULL"


        ' A lookup result of "0" or "NULL" (any case, surrounding blanks ignored) is normalized to
        ' empty, so FormatValue treats it the same as no value.
        If PrecisionName.Trim = "0" Then PrecisionName = ""
        If LAEARaster.Trim = "0" Then LAEARaster = ""
        If PrecisionName.Trim.ToUpper = "NULL" Then PrecisionName = ""
        If LAEARaster.Trim.ToUpper = "NULL" Then LAEARaster = ""


        ' InvariantCulture keeps a dot as decimal separator whatever the UI culture, so 8.25
        ' cannot turn into "8,25" and break the value list. GUIDs and DateChanged are concatenated
        ' unchanged and must already be SQL literals.
        vSQL.Append("UPDATE #TABELLE# SET xWGS84=" & New_Fundpunkt.X.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", yWGS84=" & New_Fundpunkt.Y.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", ")
        vSQL.Append("MTB=" & Raster & ", MTBQ=" & MTBQ & ", Raster=" & FormatValue(PrecisionName) & ", ")
        vSQL.Append("LAEACellCode=" & PrecisionLAEA10 & ", LAEARaster=" & FormatValue(LAEARaster) & ", LAEA1CellCode=" & MTB_LAEA1 & ", ")
        ' The tolerance is stored as its integer enum value.
        vSQL.Append("ID_Toleranz=" & CStr(CInt(New_Fundpunkt.Toleranz)) & ", ")
        vSQL.Append("Date_Changed=" & DateChanged & " WHERE GUID_Daten IN (" & GUIDs & ")")

        ' #TABELLE# is a placeholder that is replaced per table, so the identical update reaches
        ' both tblDaten and tblTrash.
        vSQLUpdate = vSQL.ToString

        ' Both statements run on the shared connection and transaction. The count is the sum over
        ' both tables.
        Last_Update_Count = _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, vSQLUpdate.Replace("#TABELLE#", "tblDaten"), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        Last_Update_Count = Last_Update_Count + _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, vSQLUpdate.Replace("#TABELLE#", "tblTrash"), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

        ' Returns True once both statements have run, whatever the number of rows they changed.
        Return True

    End Function

    Private Function CalcOrtsbezeichnung(ByVal GUIDs As String, ByVal DateChanged As String) As Boolean

        Dim vSQL As String
        Dim ds As DataSet
        Dim Ortsbezeichnung As String = ""
        Dim vRet As Boolean = True
        Dim YieldedCount As Integer = 0
        Dim Log_Replace_GUID As String = ""


        ' Reads only tblDaten. Records that exist only in tblTrash are not renamed.
        vSQL = "SELECT GUID_Daten AS GUID_Daten, xWGS84 AS xWGS84, yWGS84 As yWGS84 FROM tblDaten WHERE GUID_Daten IN (" & GUIDs & ")"
        ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, vSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        For Each r As DataRow In ds.Tables(0).Rows
            If _SaveDataCancelRequested Then Exit For
            ' Rows without coordinates or GUID are skipped before the progress step, so they raise
            ' no progress event.
            If NZ(r("xWGS84"), 0) = 0 And NZ(r("yWGS84"), 0) = 0 Then Continue For
            If NZ(r("GUID_Daten").ToString, "") = "" Then Continue For
            Log_Replace_GUID = FormatGUID(NZ(r("GUID_Daten").ToString, ""), _App.Database.OLEDBConnection)

            ' Coordinates are converted with CDbl_DE before the place name is looked up.
            Ortsbezeichnung = _App.NetObjects.Functions.GetNameFromCoords(_App, CDbl_DE(NZ(r("xWGS84"), 0)), CDbl_DE(NZ(r("yWGS84"), 0)), False)

            ' An empty or blank name leaves the record unchanged, but the row still counts for
            ' progress.
            If Ortsbezeichnung.Trim <> "" Then
                If SaveDataToDataBase(clsEnums.eEditDataField.Ortsbezeichnung, Ortsbezeichnung, FormatGUID(NZ(r("GUID_Daten").ToString, ""), _App.Database.OLEDBConnection), DateChanged, "", "", "") Then
                    ' Last_Update_Count was just set by SaveDataToDataBase, so it is added here
                    ' before the next row's call overwrites it.
                    YieldedCount = YieldedCount + Last_Update_Count
                    If Application.Optionen.Options.IsLogForDaten Then
                        StoreLogForDaten(New List(Of String) From {Log_Replace_GUID}, clsEnums.eEditDataField.Ortsbezeichnung, Ortsbezeichnung)
                    End If
                End If
            End If
            RaiseEvent Progress_PerformProgressStep()
        Next

        ' Replaces the count left by the last single save with the total over all rows.
        Last_Update_Count = YieldedCount
        Return vRet

    End Function

    Private Function CalcArtValid(ByVal GUIDs As String, ByVal DateChanged As String) As Boolean

        Dim vSQL As String
        Dim ds As DataSet
        Dim GUID As String = ""
        Dim YieldedCount As Integer = 0
        Dim vRet As Boolean = True

        ' Selects only records whose species has ID_TaxaStatus 2. The join supplies each species'
        ' ID_Parent.
        vSQL = "SELECT GUID_Daten AS GUID_Daten, ID_Parent AS ID_Parent FROM tblDaten LEFT OUTER JOIN tblArten ON tblDaten.ID_Art = tblArten.ID_Art WHERE GUID_Daten IN (" & GUIDs & ") AND ID_TaxaStatus=2"
        ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, vSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        For Each r As DataRow In ds.Tables(0).Rows
            If _SaveDataCancelRequested Then Exit For

            ' A null or zero parent leaves the species as it is, and no progress step is raised.
            If NZ(r("ID_Parent"), 0) = 0 Then Continue For

            If NZ(r("GUID_Daten").ToString, "") = "" Then Continue For
            GUID = FormatGUID(NZ(r("GUID_Daten").ToString, ""), _App.Database.OLEDBConnection)

            ' The record's species is replaced by the parent ID. The fixed list "1,2,3,4,5,6,7" is
            ' passed through to SaveDataToDataBase unchanged.
            If SaveDataToDataBase(clsEnums.eEditDataField.Art, CStr(NZ(r("ID_Parent"), 0)), GUID, DateChanged, "1,2,3,4,5,6,7", "", "") Then
                YieldedCount = YieldedCount + Last_Update_Count
                If Application.Optionen.Options.IsLogForDaten Then
                    StoreLogForDaten(New List(Of String) From {GUID}, clsEnums.eEditDataField.Art, CStr(NZ(r("ID_Parent"), 0)))
                End If
            End If
            RaiseEvent Progress_PerformProgressStep()
        Next

        ' Total of rows changed over the whole loop, matching the other Calc methods.
        Last_Update_Count = YieldedCount

        Return vRet

    End Function

    Private Function CalcHoehe(ByVal GUIDs As String, ByVal DateChanged As String) As Boolean

        Dim vHoehe As Integer
        Dim vSQL As String
        Dim ds As DataSet
        Dim YieldedCount As Integer = 0
        Dim vRet As Boolean = True
        Dim Log_Replace_GUID As String = ""

        ' Like CalcOrtsbezeichnung, reads coordinates only from tblDaten.
        vSQL = "SELECT GUID_Daten AS GUID_Daten, xWGS84 AS xWGS84, yWGS84 As yWGS84 FROM tblDaten WHERE GUID_Daten IN (" & GUIDs & ")"
        ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, vSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        For Each r As DataRow In ds.Tables(0).Rows
            If _SaveDataCancelRequested Then Exit For
            If NZ(r("xWGS84"), 0) = 0 And NZ(r("yWGS84"), 0) = 0 Then Continue For
            If NZ(r("GUID_Daten").ToString, "") = "" Then Continue For
            Log_Replace_GUID = FormatGUID(NZ(r("GUID_Daten").ToString, ""), _App.Database.OLEDBConnection)
            ' Asks MultiBaseCSAPI for the elevation at the converted coordinates.
            vHoehe = _App.NetObjects.MultiBaseCSAPI.GetElevation(CDbl_DE(NZ(r("xWGS84"), 0)), CDbl_DE(NZ(r("yWGS84"), 0)))
            ' Results of -1000 or below are not saved. -999 is written, -1000 is skipped, and the
            ' row still raises its progress step.
            If vHoehe > -1000 Then
                ' The formatted GUID from the log variable is also the save target, so the value
                ' is stored and logged for the same record.
                If SaveDataToDataBase(clsEnums.eEditDataField.Hoehe, CStr(vHoehe), Log_Replace_GUID, DateChanged, "", "", "") Then
                    YieldedCount = YieldedCount + Last_Update_Count
                    If Application.Optionen.Options.IsLogForDaten Then
                        StoreLogForDaten(New List(Of String) From {Log_Replace_GUID}, clsEnums.eEditDataField.Hoehe, CStr(vHoehe))
                    End If
                End If
            End If
            RaiseEvent Progress_PerformProgressStep()
        Next
        ' Total over all saved rows, or the count up to the point where a cancel request ended the
        ' loop.
        Last_Update_Count = YieldedCount
        Return vRet

    End Function

#End Region

End Class
