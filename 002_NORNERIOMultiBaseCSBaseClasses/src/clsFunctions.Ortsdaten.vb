' Keeps the place data copied into observations in step with the place: UpdateOrtsdaten reads one
' tblGeometrie row into a udtOrtsdaten and hands it to UpdateOrtsdatenInt, which sets the same
' thirteen columns in tblDaten and then in tblTrash through the caller's clsDBQuery.
' UpdateOrtsdatenInt catches failures and returns False, so callers must check the result.
Imports NORNERIO.Standard.Components

Partial Public Class clsFunctions

    ''' <summary>
    ''' Copies the place data into the observations of that place (tblDaten and tblTrash) that are
    ''' not a base place (Flag_Basisort=0) and not locked (tblLockStatus, ID_Entity=1), the rows
    ''' clsDataMaintenance.DoWork_Ortsinformationen selects. False when there is no connection or the update fails.
    ''' </summary>
    Public Function UpdateOrtsdatenInt(Database As clsApplication_Database, Query As clsDBQuery, oData As udtOrtsdaten) As Boolean
        If Database Is Nothing OrElse Database.OLEDBConnection Is Nothing OrElse Query Is Nothing Then Return False
        If clsGlobalFunctions.GUID_Empty(oData.GUID_Ort) Then Return False
        ' Oracle names parameters with a colon and other systems with @, and the SET list uses the
        ' same prefix, so for example Ortsbezeichnung=@Ortsbezeichnung matches the parameter added
        ' below.
        Dim P As String = If(Database.DBMS = eDBMS.eOracle, ":", "@")
        ' Fields and Values are paired by index, so a new column must go into both arrays at the
        ' same position.
        Dim Fields() As String = {"Ortsbezeichnung", "MTB", "MTBQ", "Region", "Raster", "LAEACellCode", "LAEA1CellCode", "LAEARaster", "Biotop", "Hoehe", "ID_Toleranz", "xWGS84", "yWGS84"}
        ' Text fields fall back to "", while nullable numbers stay Nothing and become DBNull
        ' below, so a place without MTB clears that column in its observations.
        Dim Values() As Object = {If(oData.Ortsbezeichnung, ""), oData.MTB, oData.MTBQ, If(oData.Region, ""), If(oData.Raster, ""), oData.LAEACellCode, oData.LAEA1CellCode,
                                  If(oData.LAEARaster, ""), If(oData.Biotop, ""), oData.Hoehe, oData.ID_Toleranz, oData.xWGS84, oData.yWGS84}
        Try
            For Each sTable As String In {"tblDaten", "tblTrash"}
                ' The place GUID enters the SQL as a literal through FormatGUID; only the field
                ' values are parameters.
                Query.InitQuery("UPDATE " & sTable & " SET " & String.Join(",", Fields.Select(Function(f) f & "=" & P & f)) &
                                " WHERE GUID_Ort=" & clsGlobalFunctions.FormatGUID(oData.GUID_Ort, Database.OLEDBConnection, ",", True) &
                                " AND Flag_Basisort=0 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                ' Parameters are added in the order of the SET list.
                For i As Integer = 0 To Fields.Length - 1
                    Query.AddParameterWithValue(Fields(i), If(Values(i), DBNull.Value))
                Next
                Query.ExecuteNonQuery()
            Next
            Return True
        Catch ex As Exception
            ' A failure in tblTrash after tblDaten succeeded also gives False; the tblDaten update
            ' is not undone here.
            Return False
        End Try
    End Function

    ''' <summary>Reads the place from tblGeometrie and copies its data into its observations (UpdateOrtsdatenInt).</summary>
    Public Function UpdateOrtsdaten(Database As clsApplication_Database, Access As clsAccess, Query As clsDBQuery, GUID_Ort As String) As Boolean
        If Database Is Nothing OrElse Database.OLEDBConnection Is Nothing OrElse clsGlobalFunctions.GUID_Empty(GUID_Ort) Then Return False
        ' The open transaction is passed, so the read takes part in it.
        Dim DS As DataSet = Access.GetDataSet(Database.OLEDBConnection, "SELECT GUID_Ort, Ortsbezeichnung, MTB, MTBQ, Raster, LAEACellCode, LAEA1CellCode, LAEARaster, Region, Biotop, Hoehe, ID_Toleranz, xWGS84, yWGS84 FROM tblGeometrie WHERE GUID_Ort=" &
                                              clsGlobalFunctions.FormatGUID(GUID_Ort, Database.OLEDBConnection, ",", True), Database.CommandTimeOut, False, Database.OLEDBTransaction, True, 0)
        ' An unknown place gives False and no observation is touched.
        If DS Is Nothing OrElse DS.Tables.Count = 0 OrElse DS.Tables(0).Rows.Count = 0 Then Return False
        Dim R As DataRow = DS.Tables(0).Rows(0)
        ' ID_Toleranz becomes 0 when null, while the other numeric columns stay nullable.
        Dim oData As New udtOrtsdaten With {
            .GUID_Ort = clsGlobalFunctions.NZ(R.Item("GUID_Ort"), "").ToString,
            .Ortsbezeichnung = clsGlobalFunctions.NZ(R.Item("Ortsbezeichnung"), "").ToString,
            .MTB = clsGlobalFunctions.DBValueToNullableInteger(R.Item("MTB")),
            .MTBQ = clsGlobalFunctions.DBValueToNullableInteger(R.Item("MTBQ")),
            .Region = clsGlobalFunctions.NZ(R.Item("Region"), "").ToString,
            .Raster = clsGlobalFunctions.NZ(R.Item("Raster"), "").ToString,
            .LAEACellCode = clsGlobalFunctions.DBValueToNullableInteger(R.Item("LAEACellCode")),
            .LAEA1CellCode = clsGlobalFunctions.DBValueToNullableInteger(R.Item("LAEA1CellCode")),
            .LAEARaster = clsGlobalFunctions.NZ(R.Item("LAEARaster"), "").ToString,
            .Biotop = clsGlobalFunctions.NZ(R.Item("Biotop"), "").ToString,
            .Hoehe = clsGlobalFunctions.DBValueToNullableInteger(R.Item("Hoehe")),
            .ID_Toleranz = CInt(clsGlobalFunctions.NZ(R.Item("ID_Toleranz"), 0)),
            .xWGS84 = clsGlobalFunctions.DBValueToNullableDouble(R.Item("xWGS84")),
            .yWGS84 = clsGlobalFunctions.DBValueToNullableDouble(R.Item("yWGS84"))}
        Return UpdateOrtsdatenInt(Database, Query, oData)
    End Function

End Class
