' Copies the location-derived attributes of an observation (grid cells, WGS84 coordinates, raster
' labels, biotope, region, place name, tolerance ID and height) from the tblGeometrie row of its
' location into the observation's own fields. SetDataFromOrt runs one query keyed on _GUID_Ort and
' reads only the first returned row. Each column is compared with the current field, and the field
' is assigned only on a real difference. Any such assignment sets _HasChanges_AutoData, so the
' flag marks whether the location data actually changed the observation. ReloadData passes the
' current _GUID_Daten back through the GUID_Daten property, so what it reloads depends on that
' property's setter.
Imports System.Data.OleDb
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS.Analysis
Imports ComponentFunctions = NORNERIO.Standard.Components.clsGlobalFunctions
Imports BaseFunctions = NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Partial Public Class clsBeobachtung


#Region "Private Member"

#End Region


#Region "Public Events"


#End Region

    ''' <summary>
    ''' holt sich die Altdaten (Mtb, MtbQ, xWGS84, yWGS84, Raster, LAEaCsellCode, LAEA1CellCode, LAEaRaster, Biotop, Region, Ortsbezeichnung, ID_Toleranz, Hoehe) aus dem Ort
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetDataFromOrt()
        ' Without a location GUID there is nothing to copy, so every field and
        ' _HasChanges_AutoData keep their current values.
        If _GUID_Ort.Trim = "" Then Exit Sub
        ' A locked observation is never overwritten from its location.
        If IsLocked Then Exit Sub

        Dim dsOrt As DataSet
        Dim strSQL As String


        '                                          0  1       2     3           4            5           6      7       8         9        10         11                    12
        strSQL = "SELECT MTB AS MTB, MTBQ AS MTBQ, Raster AS Raster, LAEACellCode AS LAEACellCode, LAEA1CellCode AS LAEA1CellCode, LAEARaster AS LAEARaster, Biotop AS Biotop, xWGS84 AS xWGS84, yWGS84 AS yWGS84, Region AS Region, ID_Toleranz AS ID_Toleranz, Ortsbezeichnung AS Ortsbezeichnung, Hoehe AS Hoehe FROM tblGeometrie WHERE GUID_Ort=" & ComponentFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True)
        ' The query runs on the application's connection and passes its current OLEDB transaction
        ' and command timeout.
        dsOrt = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        ' A missing dataset or a location without a geometry row leaves the observation unchanged
        ' rather than clearing it.
        If dsOrt Is Nothing Then Exit Sub
        If dsOrt.Tables(0).Rows.Count = 0 Then Exit Sub

        ' Only row 0 is read, even if several rows share the location GUID. A non-numeric value
        ' such as DBNull clears the field. A numeric value is assigned only if the field is empty
        ' or differs. For example, _MTB = 5820 with column 5820 leaves the flag alone, while a
        ' DBNull column sets _MTB to Nothing and the flag to True.
        If BaseFunctions.IsNumber(dsOrt.Tables(0).Rows(0)("MTB")) = True Then
            ' The Nothing check must come first: comparing a Nothing nullable with <> yields
            ' Nothing, which If treats as False, so a first value would otherwise never be stored.
            If _MTB Is Nothing Then
                _MTB = CInt(dsOrt.Tables(0).Rows(0)("MTB"))
                _HasChanges_AutoData = True
            Else
                If _MTB <> CInt(dsOrt.Tables(0).Rows(0)("MTB")) Then
                    _MTB = CInt(dsOrt.Tables(0).Rows(0)("MTB"))
                    _HasChanges_AutoData = True
                End If
            End If
        Else
            If Not _MTB Is Nothing Then
                _MTB = Nothing
                _HasChanges_AutoData = True
            End If
        End If


        ' Same nullable handling as MTB, applied to the quadrant number.
        If BaseFunctions.IsNumber(dsOrt.Tables(0).Rows(0)("MTBQ")) = True Then
            If _MTBQ Is Nothing Then
                _MTBQ = CInt(dsOrt.Tables(0).Rows(0)("MTBQ"))
                _HasChanges_AutoData = True
            Else
                If _MTBQ <> CInt(dsOrt.Tables(0).Rows(0)("MTBQ")) Then
                    _MTBQ = CInt(dsOrt.Tables(0).Rows(0)("MTBQ"))
                    _HasChanges_AutoData = True
                End If
            End If
        Else
            If Not _MTBQ Is Nothing Then
                _MTBQ = Nothing
                _HasChanges_AutoData = True
            End If
        End If

        ' Same nullable handling, applied to the LAEA cell code.
        If BaseFunctions.IsNumber(dsOrt.Tables(0).Rows(0)("LAEACellCode")) = True Then
            If _LAEACellCode Is Nothing Then
                _LAEACellCode = CInt(dsOrt.Tables(0).Rows(0)("LAEACellCode"))
                _HasChanges_AutoData = True
            Else
                If _LAEACellCode <> CInt(dsOrt.Tables(0).Rows(0)("LAEACellCode")) Then
                    _LAEACellCode = CInt(dsOrt.Tables(0).Rows(0)("LAEACellCode"))
                    _HasChanges_AutoData = True
                End If
            End If
        Else
            If Not _LAEACellCode Is Nothing Then
                _LAEACellCode = Nothing
                _HasChanges_AutoData = True
            End If
        End If

        ' Same nullable handling, applied to the LAEA1 cell code.
        If BaseFunctions.IsNumber(dsOrt.Tables(0).Rows(0)("LAEA1CellCode")) = True Then
            If _LAEA1CellCode Is Nothing Then
                _LAEA1CellCode = CInt(dsOrt.Tables(0).Rows(0)("LAEA1CellCode"))
                _HasChanges_AutoData = True
            Else
                If _LAEA1CellCode <> CInt(dsOrt.Tables(0).Rows(0)("LAEA1CellCode")) Then
                    _LAEA1CellCode = CInt(dsOrt.Tables(0).Rows(0)("LAEA1CellCode"))
                    _HasChanges_AutoData = True
                End If
            End If
        Else
            If Not _LAEA1CellCode Is Nothing Then
                _LAEA1CellCode = Nothing
                _HasChanges_AutoData = True
            End If
        End If

        ' Coordinates are tested for presence with NZ mapping DBNull to an empty string, not with
        ' IsNumber. The stored value is converted with CDbl.
        If ComponentFunctions.NZ(dsOrt.Tables(0).Rows(0)("xWGS84"), "").ToString.Trim <> "" Then
            If _xWGS84 <> dsOrt.Tables(0).Rows(0)("xWGS84") Then
                _xWGS84 = CDbl(dsOrt.Tables(0).Rows(0)("xWGS84"))
                _HasChanges_AutoData = True
            End If
        Else
            If _xWGS84 <> Nothing Then
                _xWGS84 = Nothing
                _HasChanges_AutoData = True
            End If
        End If

        ' Same presence test and CDbl conversion as xWGS84.
        If ComponentFunctions.NZ(dsOrt.Tables(0).Rows(0)("yWGS84"), "").ToString.Trim <> "" Then
            If _yWGS84 <> dsOrt.Tables(0).Rows(0)("yWGS84") Then
                _yWGS84 = CDbl(dsOrt.Tables(0).Rows(0)("yWGS84"))
                _HasChanges_AutoData = True
            End If
        Else
            If _yWGS84 <> Nothing Then
                _yWGS84 = Nothing
                _HasChanges_AutoData = True
            End If
        End If

        ' Text columns are compared after trimming both sides, with DBNull read as an empty
        ' string. Null versus empty, or differing surrounding spaces, therefore never count as a
        ' change, and the stored value is always trimmed.
        If _Raster.Trim <> ComponentFunctions.NZ(dsOrt.Tables(0).Rows(0)("Raster"), "").ToString.Trim Then
            _Raster = ComponentFunctions.NZ(dsOrt.Tables(0).Rows(0)("Raster"), "").ToString.Trim
            _HasChanges_AutoData = True
        End If

        If _LAEARaster.Trim <> ComponentFunctions.NZ(dsOrt.Tables(0).Rows(0)("LAEARaster"), "").ToString.Trim Then
            _LAEARaster = ComponentFunctions.NZ(dsOrt.Tables(0).Rows(0)("LAEARaster"), "").ToString.Trim
            _HasChanges_AutoData = True
        End If

        If _Biotop.Trim <> ComponentFunctions.NZ(dsOrt.Tables(0).Rows(0)("Biotop"), "").ToString.Trim Then
            _Biotop = ComponentFunctions.NZ(dsOrt.Tables(0).Rows(0)("Biotop"), "").ToString.Trim
            _HasChanges_AutoData = True
        End If

        If _Region.Trim <> ComponentFunctions.NZ(dsOrt.Tables(0).Rows(0)("Region"), "").ToString.Trim Then
            _Region = ComponentFunctions.NZ(dsOrt.Tables(0).Rows(0)("Region"), "").ToString.Trim
            _HasChanges_AutoData = True
        End If

        If _Ortsbezeichnung.Trim <> ComponentFunctions.NZ(dsOrt.Tables(0).Rows(0)("Ortsbezeichnung"), "").ToString.Trim Then
            _Ortsbezeichnung = ComponentFunctions.NZ(dsOrt.Tables(0).Rows(0)("Ortsbezeichnung"), "").ToString.Trim
            _HasChanges_AutoData = True
        End If


        ' ID_Toleranz is passed through NZ before the numeric test, so a DBNull column is handled
        ' as the empty string and falls into the clearing branch.
        If BaseFunctions.IsNumber(ComponentFunctions.NZ(dsOrt.Tables(0).Rows(0)("ID_Toleranz"), "")) = True Then
            If _ID_Toleranz <> CInt(dsOrt.Tables(0).Rows(0)("ID_Toleranz")) Then
                _ID_Toleranz = CInt(dsOrt.Tables(0).Rows(0)("ID_Toleranz"))
                _HasChanges_AutoData = True
            End If
        Else
            If _ID_Toleranz <> Nothing Then
                _ID_Toleranz = Nothing
                _HasChanges_AutoData = True
            End If
        End If


        ' Same nullable handling as MTB. If the column holds a fraction, CInt rounds to the
        ' nearest integer with ties to even, so 312.5 becomes 312 and 313.5 becomes 314.
        If BaseFunctions.IsNumber(dsOrt.Tables(0).Rows(0)("Hoehe")) = True Then
            If _Hoehe Is Nothing Then
                _Hoehe = CInt(dsOrt.Tables(0).Rows(0)("Hoehe"))
                _HasChanges_AutoData = True
            Else
                If _Hoehe <> CInt(dsOrt.Tables(0).Rows(0)("Hoehe")) Then
                    _Hoehe = CInt(dsOrt.Tables(0).Rows(0)("Hoehe"))
                    _HasChanges_AutoData = True
                End If
            End If
        Else
            If Not _Hoehe Is Nothing Then
                _Hoehe = Nothing
                _HasChanges_AutoData = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lädt die Daten der Beobachtung neu.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReloadData()
        ' Assigning the field's own value to the property routes through the GUID_Daten setter,
        ' which is what performs the reload.
        GUID_Daten = _GUID_Daten
    End Sub


End Class
