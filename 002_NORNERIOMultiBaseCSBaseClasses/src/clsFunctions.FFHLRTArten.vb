' Builds and runs SQL for the Art rows in tblFFHLRTArten that belong to a stored LRT Art list, and
' loads Bewertungen datasets. GetFFHLRTArtBasisSQL reads the list's stored filter fragments from
' tblFFHLRTArtenListen and returns only a FROM/WHERE tail. GetFFHLRTArt and GetFFHLRTArten put
' their own SELECT column list in front of that tail. GetFFHLRTArten keeps its result in the
' shared _DataTable_LRTArten field and disposes the previous table on every call. The two
' Bewertungen methods check their inputs, run SQL from other builders over the OLE DB connection,
' and pass the dataset through check routines before returning it.
Imports System.Text
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Partial Public Class clsFunctions

    Private ReadOnly Property Access As New clsAccess

    ''' <summary>
    ''' Returns "" when ID_LRTArtenliste has no undeleted list row, and callers read "" as "no
    ''' list". Otherwise the string starts at FROM with no SELECT, so a caller must supply the
    ''' column list.
    ''' </summary>
    Private Function GetFFHLRTArtBasisSQL(ByVal App As clsApplication, ByVal ID_LRT As Integer, ByVal ID_LRTArtenliste As Integer, ByVal Jahr As Integer,
                                          ByVal Bundesland As eBundeslaender, ByVal BioGeoReg As clsEnums.eBioGeogrRegion, ByVal ID_Art As Integer) As String
        Dim sqlBuilder As New StringBuilder
        Dim ds As DataSet = Nothing
        Dim ArtWhere As String = ""
        Dim LRTWhere As String = ""
        Dim QueryLRTArten As String = ""
        Dim CheckID_LRT As Boolean = False

        sqlBuilder.Clear()
        sqlBuilder.Append("SELECT Bezeichnung AS Bezeichnung, QueryArten AS QueryArten, QueryLRTArten AS QueryLRTArten, QueryAdditional_ID_LRT AS QueryAdditional_ID_LRT, QueryAdditional_ID_Meer AS QueryAdditional_ID_Meer ")
        sqlBuilder.Append("FROM tblFFHLRTArtenListen ")
        sqlBuilder.Append("WHERE ID_LRTArtenliste=" & ID_LRTArtenliste & " AND Flag_Deleted=0")
        ds = App.Database.GetDataset(sqlBuilder.ToString)
        If ds.Tables(0).Rows.Count = 0 Then
            ds.Dispose()
            ds = Nothing
            Return ""
        End If

        ' The list row holds raw SQL fragments that are pasted unchanged into the WHERE clause
        ' below. NZ turns database nulls into "" or 0, so a missing fragment adds no condition.
        ArtWhere = NZ(ds.Tables(0).Rows(0)("QueryArten"), "")

        LRTWhere = NZ(ds.Tables(0).Rows(0)("QueryLRTArten"), "")

        QueryLRTArten = NZ(ds.Tables(0).Rows(0)("QueryAdditional_ID_LRT"), "")
        ' A value of 0 converts to False. Any nonzero value turns on the ID_Meer filter further
        ' down.
        CheckID_LRT = NZ(ds.Tables(0).Rows(0)("QueryAdditional_ID_Meer"), 0)

        ds.Dispose()
        ds = Nothing

        sqlBuilder.Clear()
        sqlBuilder.Append("FROM tblFFHLRTArten ")
        sqlBuilder.Append("INNER JOIN tblArten ON tblFFHLRTArten.ID_Art = tblArten.ID_Art ")
        sqlBuilder.Append("WHERE ")
        ' The flag column name is built from Bundesland, so every value passed here needs a
        ' matching Flag_ column in tblFFHLRTArten.
        sqlBuilder.Append("tblFFHLRTArten.Flag_Deleted=0 AND Flag_" & Bundesland & "=1 ")
        If ID_Art > 0 Then sqlBuilder.Append("AND tblFFHLRTArten.ID_Art=" & ID_Art & " ")
        If QueryLRTArten.Trim <> "" Then
            ' Rows with ID_LRT 0 apply to every LRT. The extra list must be comma-separated
            ' numbers. For example, ID_LRT 12 and "15,16" give IN (0,12,15,16).
            sqlBuilder.Append("AND tblFFHLRTArten.ID_LRT IN (0," & ID_LRT & "," & QueryLRTArten.Trim() & ")")
        Else
            sqlBuilder.Append("AND tblFFHLRTArten.ID_LRT IN (0," & ID_LRT & ")")
        End If
        ' Each dialect treats a null or 0 bound as open. For example, with Jahr 2020, a row with
        ' JahrVon 2015 and JahrBis null matches, but a row with JahrBis 2019 does not.
        Select Case App.Database.DBMS
            Case eDBMS.eOracle
                sqlBuilder.Append(" AND (tblFFHLRTArten.JahrVon <= " & Jahr & " OR NVL(tblFFHLRTArten.JahrVon,0)=0)")
                sqlBuilder.Append(" AND (tblFFHLRTArten.JahrBis >= " & Jahr & " OR NVL(tblFFHLRTArten.JahrBis,0)=0)")
            Case eDBMS.ePostGreSQL
                sqlBuilder.Append(" AND (tblFFHLRTArten.JahrVon <= " & Jahr & " OR COALESCE(tblFFHLRTArten.JahrVon,0)=0)")
                sqlBuilder.Append(" AND (tblFFHLRTArten.JahrBis >= " & Jahr & " OR COALESCE(tblFFHLRTArten.JahrBis,0)=0)")
            Case eDBMS.eSQLServer
                sqlBuilder.Append(" AND (tblFFHLRTArten.JahrVon <= " & Jahr & " OR ISNULL(tblFFHLRTArten.JahrVon,0)=0)")
                sqlBuilder.Append(" AND (tblFFHLRTArten.JahrBis >= " & Jahr & " OR ISNULL(tblFFHLRTArten.JahrBis,0)=0)")
            Case Else
                ' For any other DBMS, explicit IS NULL tests stand in for a null-replacing
                ' function.
                sqlBuilder.Append(" AND (tblFFHLRTArten.JahrVon <= " & Jahr & " OR tblFFHLRTArten.JahrVon IS NULL OR tblFFHLRTArten.JahrVon = 0)")
                sqlBuilder.Append(" AND (tblFFHLRTArten.JahrBis >= " & Jahr & " OR tblFFHLRTArten.JahrBis IS NULL OR tblFFHLRTArten.JahrBis = 0)")
        End Select

        ' Rows with ID_BioGeoReg 0 apply to all regions.
        sqlBuilder.Append(" AND tblFFHLRTArten.ID_BioGeoReg IN (0," & BioGeoReg & ")")

        If CheckID_LRT Then
            Select Case BioGeoReg
                Case clsEnums.eBioGeogrRegion.Atlantisch
                    sqlBuilder.Append(" AND tblFFHLRTArten.ID_Meer IN (" & clsEnums.eMeer.Ostsee & "," & clsEnums.eMeer.NordAtlantik & ")")
                Case Else
                    sqlBuilder.Append(" AND tblFFHLRTArten.ID_Meer IN (" & clsEnums.eMeer.Ostsee & "," & clsEnums.eMeer.Nordsee & ")")
            End Select
        End If

        If LRTWhere.Trim() <> "" Then sqlBuilder.Append(" AND (" & LRTWhere & ")")

        If ArtWhere.Trim() <> "" Then
            sqlBuilder.Append(" AND tblFFHLRTArten.ID_Art IN (SELECT tblArten.ID_Art FROM tblArten WHERE " & ArtWhere & ")")
        End If

        ' Excludes any Art whose ID appears as ID_Art_Old in tblDeletedArten.
        sqlBuilder.Append(" AND NOT tblFFHLRTArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten)")

        Return sqlBuilder.ToString()
    End Function
    ''' <summary>
    ''' Returns the ID_LRTArt of the first matching row, or 0 when the list is missing or nothing
    ''' matches. There is no ORDER BY, so when several rows match, the database decides which one
    ''' comes first.
    ''' </summary>
    Public Function GetFFHLRTArt(ByVal App As clsApplication, ByVal ID_Art As Integer, ByVal ID_LRT As Integer, ByVal ID_LRTArtenliste As Integer, ByVal Jahr As Integer,
                                ByVal Bundesland As eBundeslaender, ByVal BioGeoReg As clsEnums.eBioGeogrRegion) As Integer
        Dim sqlBuilder As New StringBuilder
        Dim ds As DataSet = Nothing

        ' Deutschland is replaced by Mecklenburg_Vorpommern, so its flag column is the one
        ' queried.
        If Bundesland = eBundeslaender.Deutschland Then Bundesland = eBundeslaender.Mecklenburg_Vorpommern

        sqlBuilder.Clear()
        sqlBuilder.Append("SELECT tblFFHLRTArten.ID_LRTArt AS ID_LRTArt ")
        Dim BasisSQL As String = GetFFHLRTArtBasisSQL(App, ID_LRT, ID_LRTArtenliste, Jahr, Bundesland, BioGeoReg, ID_Art)
        If BasisSQL = "" Then Return 0
        sqlBuilder.Append(BasisSQL)
        ds = App.Database.GetDataset(sqlBuilder.ToString)
        If ds.Tables(0).Rows.Count = 0 Then
            ds.Dispose()
            ds = Nothing
            Return 0
        End If
        ' Assigning to the function name sets the return value before the dataset is disposed.
        GetFFHLRTArt = NZ(ds.Tables(0).Rows(0)("ID_LRTArt"), 0)
        ds.Dispose()
        ds = Nothing
    End Function
    ''' <summary>
    ''' Returns Nothing when either ID is 0. A missing list still returns a table, which has no
    ''' rows. Bezeichnung receives the list's name, or "".
    ''' </summary>
    Public Function GetFFHLRTArten(ByVal App As clsApplication, ByVal ID_LRT As Integer, ByVal ID_LRTArtenliste As Integer, ByVal Jahr As Integer,
                                ByVal Bundesland As eBundeslaender, ByVal BioGeoReg As clsEnums.eBioGeogrRegion, Optional ByRef Bezeichnung As String = "") As DataTable
        Dim sqlBuilder As New StringBuilder
        ' The previous table is disposed even when this call returns early, so callers must not
        ' keep using a table from an earlier call.
        _DataTable_LRTArten?.Dispose()
        _DataTable_LRTArten = Nothing

        ' This is reset before the early returns, so a caller always gets "" when either ID is 0.
        Bezeichnung = ""

        If ID_LRTArtenliste = 0 Then Return Nothing
        If ID_LRT = 0 Then Return Nothing

        If Bundesland = eBundeslaender.Deutschland Then Bundesland = eBundeslaender.Mecklenburg_Vorpommern

        ' The name comes from MemoryData in German, not from the Bezeichnung column of the list
        ' query.
        Bezeichnung = App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.LRTArtenListe, CStr(ID_LRTArtenliste), clsEnums.eSprache.German)

        sqlBuilder.Clear()
        sqlBuilder.Append("SELECT tblFFHLRTArten.ID_Art AS ID_Art, tblFFHLRTArten.ID_LRTArt AS ID_LRTArt, tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Autor AS Autor, tblFFHLRTArten.Anzeigename AS Anzeigename, tblArten.BfN_Code AS BfN_Code ")
        Dim BasisSQL As String = GetFFHLRTArtBasisSQL(App, ID_LRT, ID_LRTArtenliste, Jahr, Bundesland, BioGeoReg, 0)
        ' WHERE 1=0 returns an empty table with the same columns as a normal result, so code that
        ' binds to those columns still works.
        If BasisSQL = "" Then BasisSQL = "FROM tblFFHLRTArten INNER JOIN tblArten ON tblFFHLRTArten.ID_Art = tblArten.ID_Art WHERE 1=0"
        sqlBuilder.Append(BasisSQL)
        _DataTable_LRTArten = App.Database.GetDataset(sqlBuilder.ToString).Tables(0)

        GetFFHLRTArten = _DataTable_LRTArten
    End Function
    ''' <summary>
    ''' Returns Nothing when there is no OLE DB connection, when Jahr, Bundesland or ID_LRT is 0, or
    ''' when GUID_Ort is blank. Otherwise it returns the checked dataset.
    ''' </summary>
    Public Function GetFFHLRTBewertungenDataset(ByVal App As clsApplication, ByVal ID_LRT As Integer, ByVal GUID_Ort As String, ByVal Jahr As Integer,
                                            ByVal Bundesland As eBundeslaender, ByVal CheckBewertungenOnlyBFN As Boolean, ByVal AddParameter As Boolean, ByVal AddZusatzInfo As Boolean,
                                            ByVal UseZusatzInfoTG As Boolean) As DataSet
        Dim SQL As String
        Dim ds As DataSet

        If App.Database.OLEDBConnection Is Nothing Then Return Nothing
        If Jahr = 0 Then Return Nothing
        If Bundesland = 0 Then Return Nothing
        If ID_LRT = 0 Then Return Nothing

        If GUID_Ort.Trim() = "" Then Return Nothing

        SQL = GetFFHLRTBewertungenSQL(App, ID_LRT, GUID_Ort, Jahr, Bundesland, AddParameter, AddZusatzInfo, UseZusatzInfoTG)

        ' The query runs inside the database's current OLE DB transaction, with its configured
        ' command timeout.
        ds = App.NetObjects.Access.GetDataSet(App.Database.OLEDBConnection, SQL, App.Database.CommandTimeOut, False, App.Database.OLEDBTransaction, False, 0)

        ' The general check runs on the dataset before the LRT-specific check, and both work on
        ' the same dataset object that is returned.
        CheckFFHBewertungenDataset(ds, Jahr)
        CheckFFHLRTBewertungen(App, ds, ID_LRT, GUID_Ort, Jahr, CheckBewertungenOnlyBFN)

        Return ds
    End Function
    ''' <summary>
    ''' Mirrors GetFFHLRTBewertungenDataset, but keys on ID_Art and passes ID_Projekt, which
    ''' defaults to 1, to the SQL builder.
    ''' </summary>
    Public Function GetFFHBewertungenDataset(ByVal App As clsApplication, ByVal ID_Art As Integer, ByVal GUID_Ort As String, ByVal Jahr As Integer,
                                            ByVal Bundesland As eBundeslaender, ByVal CheckBewertungenOnlyBFN As Boolean, ByVal AddParameter As Boolean, ByVal AddZusatzInfo As Boolean,
                                            ByVal UseZusatzInfoTG As Boolean, Optional ByVal ID_Projekt As Integer = 1) As DataSet
        Dim SQL As String
        Dim ds As DataSet

        If App.Database.OLEDBConnection Is Nothing Then Return Nothing
        If Jahr = 0 Then Return Nothing
        If Bundesland = 0 Then Return Nothing
        If ID_Art = 0 Then Return Nothing

        If GUID_Ort.Trim() = "" Then Return Nothing

        SQL = GetFFHBewertungenSQL(App, ID_Art, GUID_Ort, Jahr, Bundesland, AddParameter, AddZusatzInfo, UseZusatzInfoTG, ID_Projekt)

        ds = App.NetObjects.Access.GetDataSet(App.Database.OLEDBConnection, SQL, App.Database.CommandTimeOut, False, App.Database.OLEDBTransaction, False, 0)

        CheckFFHBewertungenDataset(ds, Jahr)
        ' Runs after the general dataset check, just as in the LRT variant, but uses the
        ' Art-specific check instead.
        CheckFFHBewertungen(App, ds, ID_Art, GUID_Ort, Jahr, CheckBewertungenOnlyBFN)

        Return ds
    End Function
End Class
