' Helpers on the partial clsFunctions for one location and its child geometries, plus upkeep of
' the map tile cache. GetBiberrevierLetzterBegang scans the tblDaten rows of a location and its
' child geometries and returns the latest date found, formatted to the precision it has.
' GetBiberrevierItems loads the visible child geometries of a location into the shared field
' _DataTable_Biberrevierdetails and prunes them by validity date, status and detail id. Each call
' replaces that field, so only the latest result stays alive. GMap_DataMaintenance trims the
' GMapNETcache table by age and row count in the SQL dialect of the cache database, at most once a
' day unless forced, with the last run kept as ticks in the registry.
Imports NORNERIO.MultiBaseCS.BaseClasses.Styles
Imports NORNERIO.MultiBaseCS.BaseClasses.Enums
Imports System
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Text
Imports DotSpatial.Symbology
Imports DotSpatial.Controls
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries
Imports System.Net.Mail
Imports System.IO.Path
Imports System.Data.Common
Imports NORNERIO.MultiBaseCS.BaseClasses.Delegates
Imports NORNERIO.MultiBaseCS.BaseClasses.Interfaces
Imports NORNERIO.Standard.PDF
Imports DevExpress.Skins
Imports System.Web.UI
Imports System.Linq
Imports System.Web
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Security

Partial Public Class clsFunctions

  ''' <summary>
  ''' Returns "" when the GUID is empty, no rows match or no row has a usable year, month or day;
  ''' otherwise the latest date as "dd.MM.yyyy", "MM/yyyy" or "yyyy".
  ''' </summary>
  Public Function GetBiberrevierLetzterBegang(ByVal Application As clsApplication, GUID_Ort As String) As String
    Dim SQL As StringBuilder = New StringBuilder()
    Dim DS As DataSet
    Dim strReturn As String
    Dim Day As Integer = 0
    Dim Month As Integer = 0
    Dim Year As Integer = 0

    If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) = True Then Return ""

    SQL.Append("SELECT Datum AS Datum, Monat AS Monat, Jahr AS Jahr FROM tblDaten ")
    SQL.Append("LEFT OUTER JOIN tblGeometrie ON tblDaten.GUID_Ort=tblGeometrie.GUID_Ort ")
    SQL.Append("WHERE ")
    SQL.Append("tblDaten.ID_AddIn=" & 1 & " AND ")
    ' Rows count if they belong to the location itself or to any geometry whose parent is that
    ' location; the GUID is formatted for the open OLE DB connection.
    SQL.Append("(tblDaten.GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " OR tblGeometrie.GUID_Parent=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & ") ")
    ' Every row is evaluated below and the latest visit by year, month and day is kept.
    SQL.Append("ORDER BY Datum DESC, Monat DESC, Jahr DESC")

    DS = Application.Database.GetDataset(SQL.ToString)
    If DS Is Nothing = True Then Return ""
    If DS.Tables(0).Rows.Count = 0 Then Return ""

    ' Each row is turned into a sortable key year*10000 + month*100 + day, e.g. 5 March 2021 gives
    ' 20210305, and only a strictly larger key replaces the current best, so on ties the first row
    ' read wins.
    For Each Row As DataRow In DS.Tables(0).Rows
      Dim rowDay As Integer = 0
      Dim rowMonth As Integer = 0
      Dim rowYear As Integer = 0
      ' A parsable Datum supplies all three parts; otherwise only Monat and Jahr are read and the
      ' day stays 0, so a row with Monat 7 and Jahr 2021 gives 20210700 and beats 20210305.
      If IsDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Row("Datum"), "")) Then
        rowDay = CDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Row("Datum"), "")).Day
        rowMonth = CDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Row("Datum"), "")).Month
        rowYear = CDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Row("Datum"), "")).Year
      Else
        rowMonth = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Row("Monat"), 0)
        rowYear = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Row("Jahr"), 0)
      End If
      ' CLng makes the key arithmetic Long; the running best starts at 0/0/0, so the first row
      ' with any non-zero part is taken.
      If CLng(rowYear) * 10000 + rowMonth * 100 + rowDay > CLng(Year) * 10000 + Month * 100 + Day Then
        Day = rowDay
        Month = rowMonth
        Year = rowYear
      End If
    Next
    DS.Dispose()
    DS = Nothing
    If (Day = 0) AndAlso (Month = 0) AndAlso (Year = 0) Then Return ""
    ' The day decides the format, e.g. 5/3/2021 gives "05.03.2021", 0/7/2021 gives "07/2021" and
    ' 0/0/2021 gives "2021".
    If (Day > 0) Then strReturn = Day.ToString("00") & "." & Month.ToString("00") & "." & Year.ToString("0000") Else If (Month > 0) Then strReturn = Month.ToString("00") & "/" & Year.ToString("0000") Else strReturn = Year.ToString("0000")
    Return strReturn
  End Function

  ''' <summary>
  ''' Gibt alle Biberrevierdetails zurück
  ''' </summary>
  Public Function GetBiberrevierItems(ByVal Application As clsApplication, ByVal GUID_Ort As String, ByVal Datum As Date?, ByVal ShowAllItems As Boolean, ExcludeDruckbereich As Boolean) As DataTable
    ' With Datum set, only details valid on that date are kept; unless ShowAllItems, only status
    ' 584 or 582; with ExcludeDruckbereich, detail 1516 is dropped.
    Dim SQL As StringBuilder = New StringBuilder()
    Dim DS As DataSet
    Dim DateFrom As Date
    Dim DateUntil As Date

    ' The table from the previous call is disposed here, so a caller must not keep using an
    ' earlier result after calling again.
    If Not _DataTable_Biberrevierdetails Is Nothing Then
      _DataTable_Biberrevierdetails.Dispose()
      _DataTable_Biberrevierdetails = Nothing
    End If

    ' An empty GUID is replaced by Guid.Empty so the query still runs, matching only geometries
    ' whose parent is that empty GUID.
    If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then GUID_Ort = System.Guid.Empty.ToString
    SQL.Append("SELECT tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung, tblGeometrie.Bemerkung AS Bemerkung, tblGeometrie.xWGS84 AS xWGS84, tblGeometrie.yWGS84 AS yWGS84, tblGeometrie.WKB AS WKB,")
    SQL.Append("tblGeometrie.ID_Biberrevierdetail AS ID_Biberrevierdetail, tblGeometrie.Nummer AS Nummer, tblGeometrie.Gueltig_Ab AS Gueltig_Ab, tblGeometrie.ID_Status AS ID_Status, ")
    SQL.Append("tblGeometrie.Gueltig_Bis AS Gueltig_Bis, tblGeometrie.Geometrietyp AS Geometrietyp, tblGeometrie.GUID_Ort AS GUID_Ort, ")
    SQL.Append("tabOrtstatus.ItemValue AS Ortsstatus, ")
    SQL.Append("tabBiberrevierdetail.ItemValue AS Biberrevierdetail ")
    SQL.Append("FROM tblGeometrie ")
    SQL.Append("LEFT OUTER JOIN tblUserRefList tabOrtstatus ON tblGeometrie.ID_Status=tabOrtstatus.ID_URef ")
    SQL.Append("LEFT OUTER JOIN tblUserRefList tabBiberrevierdetail ON tblGeometrie.ID_Biberrevierdetail=tabBiberrevierdetail.ID_URef ")
    SQL.Append("WHERE GUID_Parent=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " AND tblGeometrie.Flag_Deleted=0 AND tblGeometrie.Flag_Visible=1 ")
    SQL.Append("ORDER BY ID_Biberrevierdetail")
    DS = Application.Database.GetDataset(SQL.ToString)
    ' If the dataset is missing, the field has already been cleared and Nothing is returned.
    If DS Is Nothing Then Return Nothing
    _DataTable_Biberrevierdetails = DS.Tables(0)

    ' Walks backwards because RemoveAt shifts the following rows down; a forward loop would skip
    ' rows.
    For i As Integer = _DataTable_Biberrevierdetails.Rows.Count - 1 To 0 Step -1
      If Datum.HasValue Then
        ' A null Gueltig_Ab becomes Date.MinValue through CDate(Nothing) and is then treated as 1
        ' Jan 1753, so the detail has no start limit.
        DateFrom = CDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataTable_Biberrevierdetails.Rows(i)("Gueltig_Ab"), Nothing))
        If DateFrom = Date.MinValue Then DateFrom = New Date(1753, 1, 1)
        DateUntil = CDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataTable_Biberrevierdetails.Rows(i)("Gueltig_Bis"), Nothing))
        ' A missing end date counts as today, so for a Datum after today an open-ended detail is
        ' removed.
        If DateUntil = Date.MinValue Then DateUntil = Now.Date
        ' Both bounds are inclusive: a detail valid from 1 May to 31 May stays for Datum 31 May.
        If DateFrom > Datum.Value OrElse DateUntil < Datum.Value Then
          _DataTable_Biberrevierdetails.Rows.RemoveAt(i)
          Continue For
        End If
      End If
      If Not ShowAllItems Then
        If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataTable_Biberrevierdetails.Rows(i)("ID_Status"), 0) <> 584 AndAlso NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataTable_Biberrevierdetails.Rows(i)("ID_Status"), 0) <> 582 Then
          _DataTable_Biberrevierdetails.Rows.RemoveAt(i)
          Continue For
        End If
      End If
      If ExcludeDruckbereich Then
        If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataTable_Biberrevierdetails.Rows(i)("ID_Biberrevierdetail"), 0) = 1516 Then
          _DataTable_Biberrevierdetails.Rows.RemoveAt(i)
          Continue For
        End If
      End If
    Next i

    DS.Dispose()
    DS = Nothing

    Return _DataTable_Biberrevierdetails
  End Function

  ''' <summary>
  ''' Returns False only when no tile cache connection exists; every other path returns True.
  ''' </summary>
  Public Function GMap_DataMaintenance(ByVal Application As clsApplication, Optional Force As Boolean = False) As Boolean
    Dim SQL As String
    Dim rc As Boolean = True
    Dim DBConnection As Object = Nothing
    Dim lastdatamaintenance As String
    Dim span As TimeSpan

    ' Without Force, a stored run less than a whole day ago (span.Days = 0) ends the call, e.g. 23
    ' hours ago skips and 25 hours runs; a non-numeric setting lets maintenance run.
    If Force = False Then
      lastdatamaintenance = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastGMapDataMaintenance", "0")
      If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(lastdatamaintenance) Then
        Dim ticks As Long = Now.Ticks - CLng(lastdatamaintenance)
        span = New TimeSpan(ticks)
        If span.Days = 0 Then Return True
      End If
    End If

    DBConnection = Application.Map.GMap_Cache_Connection
    If DBConnection Is Nothing Then Return False

    Application.NetObjects.Access.OpenConnection(DBConnection)

    ' Each branch uses its own date functions and row limiting; any other DBMS runs nothing but
    ' still gets a new timestamp below.
    Select Case Application.NetObjects.Access.DBMS(DBConnection)
      Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact
        ' Only this branch checks that InsertDate exists and that a limit is set; the Oracle and
        ' PostgreSQL branches always run their UPDATE.
        If Application.NetObjects.Access.ExistField(DBConnection, "GMapNETcache", "InsertDate", Nothing) = True Then
          If Application.Optionen.LocalizationSettings.GMap_MaxKachelAge > 0 OrElse Application.Optionen.LocalizationSettings.GMap_MaxKachelCount > 0 Then
            Application.ClearErrorInfos()
            ' Rows without InsertDate are stamped with the current time first, so they are counted
            ' by the deletions instead of being skipped by comparisons with NULL.
            SQL = "UPDATE GMapNETcache SET InsertDate=GETDATE() WHERE InsertDate IS NULL"
            ' The statement is stored before each Execute so error reporting can show which SQL
            ' was running.
            Application.ErrorDebugInfo = SQL
            Application.NetObjects.Access.Execute(DBConnection, SQL, Application.Database.CommandTimeOut, Nothing, True)
            If Application.Optionen.LocalizationSettings.GMap_MaxKachelAge > 0 AndAlso Application.Map.GMap_UseDataMaintenance Then
              ' DATEDIFF counts day boundaries, so with GMap_MaxKachelAge 30 a tile is removed on
              ' the 31st calendar day after insertion.
              SQL = "DELETE FROM GMapNETcache WHERE DATEDIFF(day, InsertDate, getdate()) > " & Application.Optionen.LocalizationSettings.GMap_MaxKachelAge
              Application.ErrorDebugInfo = SQL
              Application.NetObjects.Access.Execute(DBConnection, SQL, Application.Database.CommandTimeOut, Nothing, True)
            End If
            If Application.Optionen.LocalizationSettings.GMap_MaxKachelCount > 0 AndAlso Application.Map.GMap_UseDataMaintenance Then
              ' The oldest InsertDate among the newest N rows is the cut-off and only strictly
              ' older rows go, so ties at the cut-off survive and more than N rows may remain.
              SQL = "DELETE FROM GMapNETcache WHERE InsertDate < (SELECT MIN (A.insertdate) FROM (SELECT TOP " & Application.Optionen.LocalizationSettings.GMap_MaxKachelCount & " insertdate FROM gmapnetcache ORDER BY insertdate DESC) A)"
              Application.ErrorDebugInfo = SQL
              Application.NetObjects.Access.Execute(DBConnection, SQL, Application.Database.CommandTimeOut, Nothing, True)
            End If
          End If
        End If

      Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
        Application.ClearErrorInfos()
        SQL = "UPDATE GMapNETcache SET InsertDate=SYSDATE WHERE InsertDate IS NULL"
        Application.ErrorDebugInfo = SQL
        Application.NetObjects.Access.Execute(DBConnection, SQL, Application.Database.CommandTimeOut, Nothing, True)
        If Application.Optionen.LocalizationSettings.GMap_MaxKachelAge > 0 AndAlso Application.Map.GMap_UseDataMaintenance Then
          SQL = "DELETE FROM GMapNETcache WHERE SYSDATE-InsertDate > " & Application.Optionen.LocalizationSettings.GMap_MaxKachelAge
          Application.ErrorDebugInfo = SQL
          Application.NetObjects.Access.Execute(DBConnection, SQL, Application.Database.CommandTimeOut, Nothing, True)
        End If

        If Application.Optionen.LocalizationSettings.GMap_MaxKachelCount > 0 AndAlso Application.Map.GMap_UseDataMaintenance Then
          ' ROWNUM is applied to an already ordered subquery, so it picks the newest N dates as
          ' TOP does for SQL Server.
          SQL = "DELETE FROM GMapNETcache WHERE InsertDate < (SELECT MIN (B.InsertDate) FROM (SELECT A.InsertDate FROM (SELECT InsertDate FROM GMAPNETCACHE ORDER BY InsertDate DESC) A WHERE ROWNUM <= " & Application.Optionen.LocalizationSettings.GMap_MaxKachelCount & ") B)"
          Application.ErrorDebugInfo = SQL
          Application.NetObjects.Access.Execute(DBConnection, SQL, Application.Database.CommandTimeOut, Nothing, True)
        End If

      Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
        Application.ClearErrorInfos()
        ' Identifiers are double-quoted because PostgreSQL folds unquoted names to lower case and
        ' would not find the mixed-case table and column.
        SQL = "UPDATE " & Chr(34) & "GMapNETcache" & Chr(34) & " SET " & Chr(34) & "InsertDate" & Chr(34) & "=CURRENT_DATE WHERE " & Chr(34) & "InsertDate" & Chr(34) & " IS NULL"
        Application.ErrorDebugInfo = SQL
        Application.NetObjects.Access.Execute(DBConnection, SQL, Application.Database.CommandTimeOut, Nothing, True)
        If Application.Optionen.LocalizationSettings.GMap_MaxKachelAge > 0 AndAlso Application.Map.GMap_UseDataMaintenance Then
          ' CURRENT_DATE minus a date gives whole days, matching the day-based GMap_MaxKachelAge.
          SQL = "DELETE FROM " & Chr(34) & "GMapNETcache" & Chr(34) & " WHERE CURRENT_DATE-" & Chr(34) & "InsertDate" & Chr(34) & " > " & Application.Optionen.LocalizationSettings.GMap_MaxKachelAge
          Application.ErrorDebugInfo = SQL
          Application.NetObjects.Access.Execute(DBConnection, SQL, Application.Database.CommandTimeOut, Nothing, True)
        End If

        If Application.Optionen.LocalizationSettings.GMap_MaxKachelCount > 0 AndAlso Application.Map.GMap_UseDataMaintenance Then
          SQL = "DELETE FROM " & Chr(34) & "GMapNETcache" & Chr(34) & " WHERE " & Chr(34) & "InsertDate" & Chr(34) & " < (SELECT MIN(A.""InsertDate"") FROM (SELECT " & Chr(34) & "InsertDate" & Chr(34) & " FROM " & Chr(34) & "GMapNETcache" & Chr(34) & " ORDER BY " & Chr(34) & "InsertDate" & Chr(34) & " DESC LIMIT " & Application.Optionen.LocalizationSettings.GMap_MaxKachelCount & ") A)"
          Application.ErrorDebugInfo = SQL
          Application.NetObjects.Access.Execute(DBConnection, SQL, Application.Database.CommandTimeOut, Nothing, True)
        End If

    End Select

    ' The timestamp is written after the statements even when no branch or limit applied, which
    ' starts the one-day wait again.
    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastGMapDataMaintenance", CStr(Now.Ticks))

    If DBConnection Is Nothing Then
    Else
      DBConnection.Close()
    End If

    ' rc is never changed, so this always returns True.
    Return rc

  End Function

End Class
