' Loads an observer record and its related data from the database. The first two constructors
' locate the record by GUID or by ID and then call ReadFromDatabase; the third looks the ID up by
' trimmed name before doing so. The three Fill methods each rebuild one SortedList, keyed by a row
' GUID, from a query filtered on this record's GUID_Beobachter, and clear the matching deleted
' list only when the query returned a DataSet. GetDataTableRingbestandAbgeschrieben groups this
' observer's lost rings into series through clsBeobachterRingausgabeSerien and lays them out two
' per row in a report table that ends with a total.
Option Explicit On

Imports System.Data.OleDb
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class clsBeobachter

#Region " Member Variables "


#End Region

#Region " Methods "

#Region " Init / Clear / SetData "

  Public Sub New(ByVal Application As clsApplication, ByVal GUID_Beobachter As String)

    _App = Application

    ' The GUID is normalised with FormatGUID_Std and the ID is zeroed, so the GUID is the only key
    ' filled in when ReadFromDatabase runs.
    _GUID_Beobachter = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Beobachter)
    _ID_Beobachter = 0

    ReadFromDatabase()

  End Sub

  Public Sub New(ByVal Application As clsApplication, ByVal ID_Beobachter As Integer)

    _App = Application

    _ID_Beobachter = ID_Beobachter
    ' The GUID is blanked, so the ID is the only key filled in when ReadFromDatabase runs.
    _GUID_Beobachter = ""

    ReadFromDatabase()

  End Sub

  Public Sub New(ByVal Application As clsApplication, ByVal Beobachter As String, ByVal Vorname As String, ByVal Nachname As String)

    _App = Application

    ' Fields are cleared first, so a name that is not found yields a record holding only the
    ' passed names.
    ClearData()

    ' Access and SQL Server compare UPPER on both sides, so an input of " Meier " (trimmed to
    ' "Meier") matches a stored "MEIER ". Other DBMS compare the trimmed column without UPPER.
    ' Rows with Flag_Deleted=1 never match. If the scalar comes back as Nothing, CInt yields 0.
    Select Case _App.Database.DBMS
      Case Enums.eDBMS.eAccess, Enums.eDBMS.eSQLServer
        _ID_Beobachter = CInt(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT ID_Beobachter AS ID_Beobachter FROM tblBeobachter WHERE RTRIM(LTRIM(UPPER(Beobachter)))=" &
                                                                                                      "UPPER(" & Standard.Components.clsGlobalFunctions.FormatValue(Beobachter.Trim, True, True, "", _App.Database.DBMS, False, False, False) & ") AND NOT Flag_Deleted=1",
                                                                                                      _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True))
      Case Else
        _ID_Beobachter = CInt(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT ID_Beobachter AS ID_Beobachter FROM tblBeobachter WHERE RTRIM(LTRIM(Beobachter))=" &
                                                                                                      Standard.Components.clsGlobalFunctions.FormatValue(Beobachter.Trim, True, True, "", _App.Database.DBMS, False, False, False) & " AND NOT Flag_Deleted=1",
                                                                                                      _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True))
    End Select

    _GUID_Beobachter = ""

    ' With no match the passed names are stored trimmed through the properties. With a match,
    ' ReadFromDatabase loads the found record and the passed first and last names are not used.
    If ID_Beobachter = 0 Then
      Me.Beobachter = Beobachter.Trim()
      Me.Vorname = Vorname.Trim()
      Me.Nachname = Nachname.Trim()
    Else
      ReadFromDatabase()
    End If

  End Sub

  Public Sub OptimizeBeobachterName()

    ' Rewrites the stored name from the current field value and assigns it back through the
    ' property setter.
    Me.Beobachter = _App.NetObjects.Functions.OptimizeBeobachterName(_Beobachter)

  End Sub

#End Region

#Region " Beobachter Mapping "

  ''' <summary>
  ''' Loads the mappings in which this observer is the parent, together with each child's name.
  ''' </summary>
  Private Sub FillBeobachterMapping()

    Dim SQL As New System.Text.StringBuilder
    Dim DataSet As DataSet = Nothing
    Dim DataRow As DataRow
    Dim Mapping As clsBeobachterMapping

    SQL.Append("SELECT tblBeobachterMapping.GUID_Mapping AS GUID_Mapping, tblBeobachterMapping.GUID_Beobachter AS GUID_Beobachter, tblBeobachter.Beobachter AS Beobachter ")
    SQL.Append("FROM tblBeobachterMapping INNER JOIN tblBeobachter ON tblBeobachterMapping.GUID_Beobachter = tblBeobachter.GUID_Beobachter ")
    SQL.Append("WHERE GUID_ParentBeobachter=" & Standard.Components.clsGlobalFunctions.FormatGUID(Me.GUID_Beobachter, _App.Database.OLEDBConnection, ",", True))

    ' The list is replaced before querying, so the early return below leaves an empty list rather
    ' than stale entries.
    _BeobachterMapping = New SortedList(Of String, clsBeobachterMapping)

    DataSet = _App.Database.GetDataset(SQL.ToString)

    ' Returning here skips clearing _BeobachterMappingDeleted, so pending deletions survive a
    ' query that returned no DataSet.
    If DataSet Is Nothing Then Return

    For Each DataRow In DataSet.Tables(0).Rows

      Mapping = New clsBeobachterMapping(_App)
      With Mapping
        ' Argument order is mapping GUID, child GUID, parent GUID (this record), child name,
        ' parent name.
        .SetData(NZ(DataRow("GUID_Mapping").ToString, ""),
                 NZ(DataRow("GUID_Beobachter").ToString, ""), Me.GUID_Beobachter,
                 NZ(DataRow("Beobachter").ToString, ""), Me.Beobachter)
      End With
      ' SortedList.Add throws ArgumentException on a duplicate key, so each GUID_Mapping must
      ' occur once in the result.
      _BeobachterMapping.Add(NZ(DataRow("GUID_Mapping").ToString, ""), Mapping)

    Next

    _BeobachterMappingDeleted.Clear()

  End Sub

  ''' <summary>
  ''' Mirror of FillBeobachterMapping: joins on GUID_ParentBeobachter to list the groups this
  ''' observer belongs to as a child.
  ''' </summary>
  Private Sub FillBeobachterGruppen()

    Dim SQL As New System.Text.StringBuilder
    Dim DataSet As DataSet = Nothing
    Dim DataRow As DataRow
    Dim Mapping As clsBeobachterMapping

    SQL.Append("SELECT tblBeobachterMapping.GUID_Mapping AS GUID_Mapping, tblBeobachterMapping.GUID_ParentBeobachter AS GUID_ParentBeobachter, tblBeobachter.Beobachter AS Beobachter ")
    SQL.Append("FROM tblBeobachterMapping INNER JOIN tblBeobachter ON tblBeobachterMapping.GUID_ParentBeobachter = tblBeobachter.GUID_Beobachter ")
    SQL.Append("WHERE tblBeobachterMapping.GUID_Beobachter=" & Standard.Components.clsGlobalFunctions.FormatGUID(Me.GUID_Beobachter, _App.Database.OLEDBConnection, ",", True))

    _BeobachterGruppen = New SortedList(Of String, clsBeobachterMapping)

    DataSet = _App.Database.GetDataset(SQL.ToString)

    If DataSet Is Nothing Then Return

    For Each DataRow In DataSet.Tables(0).Rows

      Mapping = New clsBeobachterMapping(_App)
      With Mapping
        ' Here this record fills the child slots and the joined row fills the parent slots, the
        ' reverse of FillBeobachterMapping.
        .SetData(NZ(DataRow("GUID_Mapping").ToString, ""),
                 Me.GUID_Beobachter, NZ(DataRow("GUID_ParentBeobachter").ToString, ""),
                 Me.Beobachter, NZ(DataRow("Beobachter").ToString, ""))
      End With
      _BeobachterGruppen.Add(NZ(DataRow("GUID_Mapping").ToString, ""), Mapping)

    Next

    _BeobachterGruppenDeleted.Clear()

  End Sub

#End Region

#Region " Beobachter Lizenzen "

  ''' <summary>
  ''' Rebuilds the licence list for this observer, keyed by GUID_BeobachterLizenz.
  ''' </summary>
  Private Sub FillBeobachterLizenzen()

    Dim SQL As New System.Text.StringBuilder
    Dim DataSet As DataSet = Nothing
    Dim DataRow As DataRow
    Dim Lizenz As clsBeobachterLizenz

    SQL.Append("SELECT tblBeobachterLizenzen.GUID_BeobachterLizenz AS GUID_BeobachterLizenz, tblBeobachterLizenzen.GUID_Beobachter AS GUID_Beobachter, ")
    SQL.Append("tblBeobachterLizenzen.Datum_Start AS Datum_Start, tblBeobachterLizenzen.Datum_Ende AS Datum_Ende, ")
    SQL.Append("tblBeobachterLizenzen.ID_Bundesland AS ID_Bundesland, tblBeobachterLizenzen.Bemerkung AS Bemerkung ")
    SQL.Append("FROM tblBeobachterLizenzen ")
    SQL.Append("WHERE tblBeobachterLizenzen.GUID_Beobachter=" & Standard.Components.clsGlobalFunctions.FormatGUID(Me.GUID_Beobachter, _App.Database.OLEDBConnection, ",", True))

    _BeobachterLizenzen = New SortedList(Of String, clsBeobachterLizenz)

    DataSet = _App.Database.GetDataset(SQL.ToString)

    If DataSet Is Nothing Then Return

    For Each DataRow In DataSet.Tables(0).Rows

      Lizenz = New clsBeobachterLizenz(_App)
      With Lizenz
        ' Null start or end dates arrive as Nothing, a null ID_Bundesland becomes 0 before the
        ' enum cast, and a null Bemerkung becomes an empty string.
        .SetData(NZ(DataRow("GUID_BeobachterLizenz").ToString, ""), Me.GUID_Beobachter,
                 Standard.Components.clsGlobalFunctions.DBValueToNullableDate(DataRow("Datum_Start"), True),
                 Standard.Components.clsGlobalFunctions.DBValueToNullableDate(DataRow("Datum_Ende"), True),
                 CType(NZ(DataRow("ID_Bundesland"), 0), Enums.eBundeslaender),
                 NZ(DataRow("Bemerkung").ToString, ""))
      End With
      _BeobachterLizenzen.Add(NZ(DataRow("GUID_BeobachterLizenz").ToString, ""), Lizenz)

    Next

    _BeobachterLizenzenDeleted.Clear()

  End Sub

#End Region

#Region " Beobachter Ring Bestände "
#Region " Abgeschrieben "
  Private Function GetDataTableRingbestandAbgeschrieben() As DataTable
    Dim Beobachter As New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachterRingausgabeSerien
    Dim SQL As New System.Text.StringBuilder
    Dim DataSet As DataSet
    Dim DataRow As DataRow
    Dim Ringserie As String
    Dim Ringnummer As String
    Dim Ausgabedatum As Date?
    Dim ID_Ringverwendung As Integer
    Dim DataTable As DataTable
    Dim LZ_DataRow As DataRow
    Dim Index As Integer
    Dim RowIndex As Integer
    Dim RingserieText As String
    Dim NewDataRowResult As DataRow
    Dim RowFilled As Boolean
    Dim SumRingnummer As Integer = 0

    ' Tabelle erzeugen 
    If _BeobachterRingausgabeAbgeschriebenTable IsNot Nothing Then
      ' Any table from an earlier call is disposed before a new one is built, since the field
      ' holds the last result.
      _BeobachterRingausgabeAbgeschriebenTable.Dispose()
      _BeobachterRingausgabeAbgeschriebenTable = Nothing
    End If

    ' Daten einlesen

    SQL.Append("SELECT " &
               "Ringserie AS Ringserie," &
               "Ringnummer AS Ringnummer," &
               "Date_Ausgabe AS Date_Ausgabe, " &
               "ID_Ringverwendung AS ID_Ringverwendung ")
    SQL.Append("FROM tblRinge ")
    SQL.Append("INNER JOIN tblRingserien ON tblRingserien.GUID_Ringserie = tblRinge.GUID_Ringserie ")
    ' Only rings whose ID_Ringverwendung equals eRingverwendung.Verloren are read. The ORDER BY
    ' sets the order in which rings reach AddRing.
    SQL.Append("WHERE GUID_Beobachter=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & " AND ID_Ringverwendung = " & clsEnums.eRingverwendung.Verloren & " ")
    SQL.Append("ORDER BY Ringserie,Ringnummer,Date_Ausgabe")

    DataSet = _App.Database.GetDataset(SQL.ToString)
    For Each DataRow In DataSet.Tables(0).Rows

      Ringserie = NZ(DataRow("Ringserie"), "").ToString.Trim
      Ringnummer = NZ(DataRow("Ringnummer"), "").ToString.Trim
      Ausgabedatum = Standard.Components.clsGlobalFunctions.DBValueToNullableDate(DataRow("Date_Ausgabe"), True)
      ID_Ringverwendung = CType(NZ(DataRow("ID_Ringverwendung"), 0), Integer)

      ' Rings without an issue date are skipped. CInt on Ringnummer throws InvalidCastException
      ' for non-numeric text.
      If Ausgabedatum Is Nothing Then
        Continue For
      Else
        Beobachter.AddRing(Ringserie, CInt(Ringnummer), Ausgabedatum.Value, ID_Ringverwendung)
      End If

    Next

    ' Columns Spalte1–3 form the left block and Spalte4–6 the right block; SpalteLeer and
    ' SpalteLeer2 are never written here.
    _BeobachterRingausgabeAbgeschriebenTable = New DataTable
    _BeobachterRingausgabeAbgeschriebenTable.Columns.Add("Spalte1", Type.GetType("System.String"))
    _BeobachterRingausgabeAbgeschriebenTable.Columns.Add("Spalte2", Type.GetType("System.Int32"))
    _BeobachterRingausgabeAbgeschriebenTable.Columns.Add("Spalte3", Type.GetType("System.String"))
    _BeobachterRingausgabeAbgeschriebenTable.Columns.Add("SpalteLeer", Type.GetType("System.String"))
    _BeobachterRingausgabeAbgeschriebenTable.Columns.Add("SpalteLeer2", Type.GetType("System.String"))
    _BeobachterRingausgabeAbgeschriebenTable.Columns.Add("Spalte4", Type.GetType("System.String"))
    _BeobachterRingausgabeAbgeschriebenTable.Columns.Add("Spalte5", Type.GetType("System.Int32"))
    _BeobachterRingausgabeAbgeschriebenTable.Columns.Add("Spalte6", Type.GetType("System.String"))

    DataTable = Beobachter.DataTable_Abgeschrieben
    ' Durch die Datatable durchgehen und neue LZ Tabelle erstellen
    Index = 0
    ' Index walks even rows and RowIndex odd rows, so series 0 and 1 share output row one, series
    ' 2 and 3 share row two, and so on.
    RowIndex = 1
    Do

      NewDataRowResult = _BeobachterRingausgabeAbgeschriebenTable.NewRow
      RowFilled = False

      If Index <= (DataTable.Rows.Count - 1) Then

        LZ_DataRow = DataTable.Rows(Index)
        ' Series text is the first and last ring of the series, each formatted by
        ' GetBirdBaseRingnummerText, joined by "-".
        RingserieText = _App.NetObjects.Functions.GetBirdBaseRingnummerText(CStr(LZ_DataRow("Ringserie")), CStr(LZ_DataRow("MinRingnummer"))) & "-" &
                        _App.NetObjects.Functions.GetBirdBaseRingnummerText(CStr(LZ_DataRow("Ringserie")), CStr(LZ_DataRow("MaxRingnummer")))
        NewDataRowResult("Spalte1") = RingserieText
        NewDataRowResult("Spalte2") = LZ_DataRow("Anzahl")
        ' The date is written as dd.MM.yyyy only when the value parses as a date; otherwise the
        ' cell is empty.
        If IsDate(LZ_DataRow("Ausgabedatum").ToString.Trim) Then
          NewDataRowResult("Spalte3") = CDate(LZ_DataRow("Ausgabedatum").ToString.Trim).ToString("dd.MM.yyyy")
        Else
          NewDataRowResult("Spalte3") = ""
        End If
        ' The total adds Anzahl from both blocks, so it counts every ring across all series.
        SumRingnummer += LZ_DataRow("Anzahl")
        RowFilled = True

      End If

      If RowIndex <= (DataTable.Rows.Count - 1) Then

        LZ_DataRow = DataTable.Rows(RowIndex)
        RingserieText = _App.NetObjects.Functions.GetBirdBaseRingnummerText(CStr(LZ_DataRow("Ringserie")), CStr(LZ_DataRow("MinRingnummer"))) & "-" &
                        _App.NetObjects.Functions.GetBirdBaseRingnummerText(CStr(LZ_DataRow("Ringserie")), CStr(LZ_DataRow("MaxRingnummer")))
        NewDataRowResult("Spalte4") = RingserieText
        NewDataRowResult("Spalte5") = LZ_DataRow("Anzahl")
        If IsDate(LZ_DataRow("Ausgabedatum").ToString.Trim) Then
          NewDataRowResult("Spalte6") = CDate(LZ_DataRow("Ausgabedatum").ToString.Trim).ToString("dd.MM.yyyy")
        Else
          NewDataRowResult("Spalte6") = ""
        End If
        SumRingnummer += LZ_DataRow("Anzahl")
        RowFilled = True

      End If

      ' The loop ends on the first pass where neither index has a series. With three series this
      ' gives two rows, the second with an empty right block. With none, only the spacer and total
      ' rows follow.
      If RowFilled = True Then
        _BeobachterRingausgabeAbgeschriebenTable.Rows.Add(NewDataRowResult)
      Else
        Exit Do
      End If

      Index += 2
      RowIndex += 2

    Loop

    ' Leerzeile
    NewDataRowResult = _BeobachterRingausgabeAbgeschriebenTable.NewRow
    ' A single space marks the spacer row.
    NewDataRowResult("Spalte1") = " "
    _BeobachterRingausgabeAbgeschriebenTable.Rows.Add(NewDataRowResult)

    ' Weitere Ringausgabeinformationen
    NewDataRowResult = _BeobachterRingausgabeAbgeschriebenTable.NewRow
    ' The total goes into the right block; the integer sum is stored in the string column Spalte6.
    NewDataRowResult("Spalte4") = "Anzahl abgeschrieben:"
    NewDataRowResult("Spalte6") = SumRingnummer
    _BeobachterRingausgabeAbgeschriebenTable.Rows.Add(NewDataRowResult)

    ' The same table stays in the field, so the next call disposes it before rebuilding.
    Return _BeobachterRingausgabeAbgeschriebenTable
  End Function
#End Region

#End Region


#End Region

End Class
