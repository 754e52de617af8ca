' Loads and caches assessment data for one GUID_Ort, Jahr and ID_LRT, and turns it into tables for
' display. Every setter that changes a key or an option calls ClearData, which disposes all four
' cached objects. The read-only properties then refill them lazily on first access: FillDataset
' and FillDatasetGesamtbewertungen query the database, DataTable delegates to
' CreateFFHLRTDataTable, and DataTableGesamtbewertungen is built here from both datasets. Loading
' is skipped while Jahr, ID_LRT or Bundesland is 0, GUID_Ort is blank or there is no OLEDB
' connection. In that case Dataset returns Nothing and DataTableGesamtbewertungen returns a table
' with columns but no rows.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports System.Text
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components


Public Class clsFFHKBSLRTItems

  ' Member Variables
  Private _App As New clsApplication           ' MultiBaseCS-Application
  ''' <summary>
  ''' Raw result of GetFFHLRTBewertungenDataset, of which only Tables(0) is read; Nothing means
  ''' either not loaded yet or the load guards failed.
  ''' </summary>
  Private _Dataset As DataSet = Nothing
  ''' <summary>
  ''' Holds only the tblFFHLRTBewertung rows of the yearly overall assessment group, read by
  ''' AddGesamtbewertung.
  ''' </summary>
  Private _DatasetGesamtbewertungen As DataSet = Nothing
  ''' <summary>
  ''' Built from _Dataset by CreateFFHLRTDataTable on the first DataTable read; ClearDataTable drops
  ''' it without touching the datasets.
  ''' </summary>
  Private _DataTable As DataTable = Nothing
  Private _DataTableGesamtbewertungen As DataTable = Nothing
  ''' <summary>
  ''' Integer fields initialised to Nothing hold 0, and the loaders treat 0 as unset, so nothing is
  ''' queried until Jahr and ID_LRT are non-zero.
  ''' </summary>
  Private _Jahr As Integer = Nothing             ' MultiBaseCS-Jahr
  Private _GUID_Ort As String = ""                        ' MultiBaseCS-GUID_Ort
  Private _ID_LRT As Integer = Nothing                         ' ID_LRT
  ''' <summary>
  ''' Changing it clears the caches, but the loaders only test it against 0.
  ''' </summary>
  Private _Bundesland As eBundeslaender = eBundeslaender.Thüringen
  ' #4 Sollen die Elemente mit einem Zusatzinfo (SQL) angezeigt werden?
  Private _UseZusatzInfo_TG As Boolean = False
  Private _AddZusatzInfo As Boolean = False
  ' #6 Sollen die Parameter angezeigt werden?
  Private _AddParameter As Boolean = True
  ' #7 Sollen leere Parameter angezeigt werden?
  Private _AddEmptyParameter As Boolean = True

  ' Properties
  Public Property Application() As clsApplication
    Set(ByVal Value As clsApplication)
      ' Unlike the other setters, this clears the caches even when the same instance is assigned
      ' again.
      _App = Value
      ClearData()
    End Set
    Get
      Application = _App
    End Get
  End Property

  Public Property Jahr() As Integer
    Set(ByVal Value As Integer)
      If _Jahr <> Value Then
        _Jahr = Value
        ClearData()
      End If
    End Set
    Get
      Jahr = _Jahr
    End Get
  End Property
  Private ReadOnly Property Jahr_Bewertung As Integer
    Get
      Jahr_Bewertung = _Jahr
    End Get
  End Property
  Public Property GUID_Ort() As String
    Set(Value As String)
      ' Compares trimmed values, so changing " abc" to "abc" keeps the caches; the stored value is
      ' always the trimmed one.
      If Not (_GUID_Ort.Trim = Value.Trim) Then
        _GUID_Ort = Value.Trim
        ClearData()
      End If
    End Set
    Get
      GUID_Ort = _GUID_Ort
    End Get
  End Property
  Public Property ID_LRT() As Integer
    Set(Value As Integer)
      If _ID_LRT <> Value Then
        _ID_LRT = Value
        ClearData()
      End If
    End Set
    Get
      ID_LRT = _ID_LRT
    End Get
  End Property
  Public Property AddEmptyParameter As Boolean
    Get
      Return _AddEmptyParameter
    End Get
    Set(ByVal value As Boolean)
      If _AddEmptyParameter <> value Then
        _AddEmptyParameter = value
        ClearData()
      End If
    End Set
  End Property
  Public Property AddParameter As Boolean
    Get
      Return _AddParameter
    End Get
    Set(ByVal value As Boolean)
      ' The option flags shape the query or the built table, so any change must drop the caches
      ' for the next read to use the new value.
      If _AddParameter <> value Then
        _AddParameter = value
        ClearData()
      End If
    End Set
  End Property
  Public Property AddZusatzInfo As Boolean
    Get
      Return _AddZusatzInfo
    End Get
    Set(ByVal value As Boolean)
      If _AddZusatzInfo <> value Then
        _AddZusatzInfo = value
        ClearData()
      End If
    End Set
  End Property
  Public Property UseZusatzInfoTG() As Boolean
    Set(ByVal Value As Boolean)
      If _UseZusatzInfo_TG <> Value Then
        _UseZusatzInfo_TG = Value
        ClearData()
      End If
    End Set
    Get
      UseZusatzInfoTG = _UseZusatzInfo_TG
    End Get
  End Property
  Public Property Bundesland() As eBundeslaender
    Set(ByVal Value As eBundeslaender)
      If _Bundesland <> Value Then
        _Bundesland = Value
        ClearData()
      End If
    End Set
    Get
      Bundesland = _Bundesland
    End Get
  End Property

  Public ReadOnly Property Dataset_Items() As Integer
    Get
      If _Dataset Is Nothing Then FillDataset()
      ' Second check covers failed load guards: with Jahr = 0, FillDataset leaves _Dataset Nothing
      ' and the count is 0 instead of an exception.
      If _Dataset Is Nothing Then Return 0
      Dataset_Items = _Dataset.Tables(0).Rows.Count
    End Get
  End Property
  Public ReadOnly Property Dataset() As DataSet
    Get
      ' Can still return Nothing when the load guards fail, so callers must check.
      If _Dataset Is Nothing Then FillDataset()
      Dataset = _Dataset
    End Get
  End Property
  Public ReadOnly Property DatasetGesamtbewertungen As DataSet
    Get
      If _DatasetGesamtbewertungen Is Nothing Then FillDatasetGesamtbewertungen()
      Return _DatasetGesamtbewertungen
    End Get
  End Property
  Public ReadOnly Property DataTable() As DataTable
    Get
      If _Dataset Is Nothing Then FillDataset()
      If _DataTable Is Nothing Then
        ' The last argument is the negation of AddEmptyParameter, so the default True passes
        ' False; _Dataset is handed over as loaded, possibly Nothing.
        _DataTable = Application.NetObjects.Functions.CreateFFHLRTDataTable(Application, _Dataset, Jahr, If(AddEmptyParameter = False, True, False))
      End If
      DataTable = _DataTable
    End Get
  End Property
  Public ReadOnly Property DataTableGesamtbewertungen As DataTable
    Get
      ' Both datasets are loaded first because CreateDataTableGesamtbewertungen reads _Dataset and
      ' AddGesamtbewertung reads _DatasetGesamtbewertungen.
      If _Dataset Is Nothing Then FillDataset()
      If _DatasetGesamtbewertungen Is Nothing Then FillDatasetGesamtbewertungen()
      If _DataTableGesamtbewertungen Is Nothing Then
        CreateDataTableGesamtbewertungen()
      End If
      DataTableGesamtbewertungen = _DataTableGesamtbewertungen
    End Get
  End Property

  Public Sub New(ByVal Application As clsApplication)
    _App = Application
  End Sub
  Public Sub New(ByVal Application As clsApplication, ByVal GUID_Ort As String, ByVal ID_LRT As Integer, ByVal Jahr As Integer)
    ' Assigns the fields directly, bypassing the setters, so GUID_Ort is stored untrimmed here;
    ' ClearData then resets the still empty caches.
    _App = Application
    _GUID_Ort = GUID_Ort
    _ID_LRT = ID_LRT
    _Jahr = Jahr
    ClearData()
  End Sub
  ''' <summary>
  ''' Drops only the two derived tables, without disposing them, and keeps both datasets, so the
  ''' next read rebuilds the tables from cached data without a query.
  ''' </summary>
  Public Sub ClearDataTable()
    _DataTable = Nothing
    _DataTableGesamtbewertungen = Nothing
  End Sub
  ''' <summary>
  ''' Disposes each object before releasing it, so a table obtained earlier by a caller is disposed
  ''' after any key or option change.
  ''' </summary>
  Public Sub ClearData()
    If _Dataset IsNot Nothing Then _Dataset.Dispose()
    _Dataset = Nothing
    If _DatasetGesamtbewertungen IsNot Nothing Then _DatasetGesamtbewertungen.Dispose()
    _DatasetGesamtbewertungen = Nothing
    If _DataTable IsNot Nothing Then _DataTable.Dispose()
    _DataTable = Nothing
    If _DataTableGesamtbewertungen IsNot Nothing Then _DataTableGesamtbewertungen.Dispose()
    _DataTableGesamtbewertungen = Nothing
  End Sub
  ''' <summary>
  ''' Builds the summary grid: a fixed 19-column schema, one row per _Dataset row whose ID_KBSLRT
  ''' belongs to one of three Gesamtbewertung groups, then one appended row for the yearly overall
  ''' assessment.
  ''' </summary>
  Private Sub CreateDataTableGesamtbewertungen()
    Dim Row As DataRow
    Dim ID_KBSLRT As Integer = 0

    _DataTableGesamtbewertungen = New DataTable
    With _DataTableGesamtbewertungen
      .Columns.Add(New DataColumn("ID_KBSLRT", Type.GetType("System.Int32")))
      .Columns.Add(New DataColumn("A_Bedeutung", Type.GetType("System.String")))
      .Columns.Add(New DataColumn("B_Bedeutung", Type.GetType("System.String")))
      .Columns.Add(New DataColumn("C_Bedeutung", Type.GetType("System.String")))
      .Columns.Add(New DataColumn("A", Type.GetType("System.String")))
      .Columns.Add(New DataColumn("B", Type.GetType("System.String")))
      .Columns.Add(New DataColumn("C", Type.GetType("System.String")))
      .Columns.Add(New DataColumn("Kriterium_Info", Type.GetType("System.String")))
      .Columns.Add(New DataColumn("Kriterium", Type.GetType("System.String")))
      .Columns.Add(New DataColumn("Bewertung_DB", Type.GetType("System.Int32")))
      .Columns.Add(New DataColumn("Bewertung_Grid", Type.GetType("System.Int32")))
      .Columns.Add(New DataColumn("Bewertung_Text", Type.GetType("System.String")))
      .Columns.Add(New DataColumn("Bewertung_Gutachterlich_DB", Type.GetType("System.Int32")))
      .Columns.Add(New DataColumn("Bewertung_Gutachterlich_Grid", Type.GetType("System.Int32")))
      .Columns.Add(New DataColumn("Bewertung_Gutachterlich_Text", Type.GetType("System.String")))
      .Columns.Add(New DataColumn("Img_Gutachterlich_Begruendung", Type.GetType("System.Byte[]")))
      .Columns.Add(New DataColumn("Img_Status", Type.GetType("System.Byte[]")))
      .Columns.Add(New DataColumn("Gutachterlich_Begruendung_DB", Type.GetType("System.String")))
      .Columns.Add(New DataColumn("Gutachterlich_Begruendung_Grid", Type.GetType("System.String")))
    End With
    ' Without data the table keeps its schema but has no rows, and the yearly row added at the end
    ' is not appended either.
    If _Dataset Is Nothing Then Exit Sub
    If _Dataset.Tables(0).Rows.Count = 0 Then Exit Sub

    For Each DSRow As DataRow In _Dataset.Tables(0).Rows
      ID_KBSLRT = clsGlobalFunctions.NZ(DSRow("ID_KBSLRT"), 0)
      Select Case ID_KBSLRT
        ' The empty case keeps rows of the three listed groups; Case Else skips every other ID, so
        ' each kept row maps to one of these three groups.
        Case _App.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen),
             _App.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Arteninventar),
             _App.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen)
        Case Else
          Continue For
      End Select
      Row = _DataTableGesamtbewertungen.NewRow
      With Row
        .Item("ID_KBSLRT") = ID_KBSLRT
        .Item("A_Bedeutung") = "hervorragend"
        .Item("B_Bedeutung") = "gut"
        .Item("C_Bedeutung") = "mittel bis schlecht"
        .Item("A") = clsGlobalFunctions.NZ(DSRow("A"), "")
        .Item("B") = clsGlobalFunctions.NZ(DSRow("B"), "")
        .Item("C") = clsGlobalFunctions.NZ(DSRow("C"), "")

        .Item("Kriterium_Info") = clsGlobalFunctions.NZ(DSRow("Kriterium_Info"), "")
        .Item("Kriterium") = clsGlobalFunctions.NZ(DSRow("Kriterium"), "")
        .Item("Bewertung_DB") = clsGlobalFunctions.NZ(DSRow("Bewertung"), 0)
        ' Grades 1, 2 and 3 become A, B and C, while 0 and any other value show "---"; e.g.
        ' Bewertung 2 gives Bewertung_DB 2 and Bewertung_Text "B".
        Select Case clsGlobalFunctions.NZ(DSRow("Bewertung"), 0)
          Case 1
            .Item("Bewertung_Text") = "A"
          Case 2
            .Item("Bewertung_Text") = "B"
          Case 3
            .Item("Bewertung_Text") = "C"
          Case Else
            .Item("Bewertung_Text") = "---"
        End Select
        ' The Grid columns start as copies of the DB columns; the two image columns are left unset
        ' here.
        .Item("Bewertung_Grid") = .Item("Bewertung_DB")
        .Item("Bewertung_Gutachterlich_DB") = clsGlobalFunctions.NZ(DSRow("Bewertung_Gutachterlich"), 0)
        Select Case clsGlobalFunctions.NZ(DSRow("Bewertung_Gutachterlich"), 0)
          Case 1
            .Item("Bewertung_Gutachterlich_Text") = "A"
          Case 2
            .Item("Bewertung_Gutachterlich_Text") = "B"
          Case 3
            .Item("Bewertung_Gutachterlich_Text") = "C"
          Case Else
            .Item("Bewertung_Gutachterlich_Text") = "---"
        End Select
        .Item("Bewertung_Gutachterlich_Grid") = .Item("Bewertung_Gutachterlich_DB")
        .Item("Gutachterlich_Begruendung_DB") = clsGlobalFunctions.NZ(DSRow("Gutachterlich_Begruendung"), "")
        .Item("Gutachterlich_Begruendung_Grid") = .Item("Gutachterlich_Begruendung_DB")

      End With
      _DataTableGesamtbewertungen.Rows.Add(Row)
    Next

    ' Appended after the loop, so the yearly row comes last; it reads _DatasetGesamtbewertungen,
    ' which the DataTableGesamtbewertungen getter has loaded beforehand.
    AddGesamtbewertung(_App.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Jahr))

  End Sub

  ''' <summary>
  ''' Adds one summary row for ID_KBSLRT, taking its grades from a matching row in
  ''' _DatasetGesamtbewertungen, or using 0 and "---" when none exists. A, B and C carry the grade
  ''' meanings themselves rather than criteria text.
  ''' </summary>
  Private Sub AddGesamtbewertung(ByVal ID_KBSLRT As Integer)
    Dim Row As DataRow
    Dim FotoRow As DataRow = Nothing
    Dim Rows() As DataRow

    Rows = _DatasetGesamtbewertungen.Tables(0).Select("ID_KBSLRT=" & ID_KBSLRT)
    ' If several rows match, only Rows(0) is used.
    If Rows.Length > 0 Then FotoRow = Rows(0)
    Row = _DataTableGesamtbewertungen.NewRow
    With Row
      .Item("ID_KBSLRT") = ID_KBSLRT
      .Item("A_Bedeutung") = "hervorragend"
      .Item("B_Bedeutung") = "gut"
      .Item("C_Bedeutung") = "mittel bis schlecht"
      .Item("A") = "hervorragend"
      .Item("B") = "gut"
      .Item("C") = "mittel bis schlecht"
      ' Only the yearly group gets Kriterium texts; for any other ID both columns stay DBNull.
      Select Case ID_KBSLRT
        Case _App.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Jahr)
          .Item("Kriterium") = "Gesamtbewertung Untersuchungsgebiet"
          .Item("Kriterium_Info") = "Aggregation der Gesamtbewertung für das Untersuchungsgebiet."
      End Select
      If FotoRow IsNot Nothing Then
        .Item("Bewertung_DB") = clsGlobalFunctions.NZ(FotoRow("Bewertung"), 0)
        ' Same 1/2/3 to A/B/C mapping as in CreateDataTableGesamtbewertungen, so any change to the
        ' grade scale must be made in both places.
        Select Case clsGlobalFunctions.NZ(FotoRow("Bewertung"), 0)
          Case 1
            .Item("Bewertung_Text") = "A"
          Case 2
            .Item("Bewertung_Text") = "B"
          Case 3
            .Item("Bewertung_Text") = "C"
          Case Else
            .Item("Bewertung_Text") = "---"
        End Select
        .Item("Bewertung_Grid") = .Item("Bewertung_DB")
        .Item("Bewertung_Gutachterlich_DB") = clsGlobalFunctions.NZ(FotoRow("Bewertung_Gutachterlich"), 0)
        Select Case clsGlobalFunctions.NZ(FotoRow("Bewertung_Gutachterlich"), 0)
          Case 1
            .Item("Bewertung_Gutachterlich_Text") = "A"
          Case 2
            .Item("Bewertung_Gutachterlich_Text") = "B"
          Case 3
            .Item("Bewertung_Gutachterlich_Text") = "C"
          Case Else
            .Item("Bewertung_Gutachterlich_Text") = "---"
        End Select
        .Item("Bewertung_Gutachterlich_Grid") = .Item("Bewertung_Gutachterlich_DB")
        .Item("Gutachterlich_Begruendung_DB") = clsGlobalFunctions.NZ(FotoRow("Gutachterlich_Begruendung"), "")
        .Item("Gutachterlich_Begruendung_Grid") = clsGlobalFunctions.NZ(FotoRow("Gutachterlich_Begruendung"), "")
      Else
        ' Without a stored overall assessment the row still appears, showing 0 and "---" for both
        ' grades and empty reasons.
        .Item("Bewertung_DB") = 0
        .Item("Bewertung_Text") = "---"
        .Item("Bewertung_Grid") = .Item("Bewertung_DB")
        .Item("Bewertung_Gutachterlich_DB") = 0
        .Item("Bewertung_Gutachterlich_Text") = "---"
        .Item("Bewertung_Gutachterlich_Grid") = .Item("Bewertung_DB")
        .Item("Gutachterlich_Begruendung_DB") = ""
        .Item("Gutachterlich_Begruendung_Grid") = ""
      End If

    End With
    _DataTableGesamtbewertungen.Rows.Add(Row)

  End Sub
  ''' <summary>
  ''' Fills _Dataset through GetFFHLRTBewertungenDataset; the guards leave it Nothing whenever any
  ''' key is unset.
  ''' </summary>
  Private Sub FillDataset()
    If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
    ' Comparing with Nothing means comparing with 0 here, and the same holds for Bundesland and
    ' ID_LRT.
    If Jahr = Nothing Then Exit Sub
    If Bundesland = Nothing Then Exit Sub
    If ID_LRT = Nothing Then Exit Sub
    If GUID_Ort.Trim = "" Then Exit Sub

    ' Bundesland only gates the load, while the state argument comes from _App.System.Bundesland;
    ' the three option flags are forwarded, which is why their setters clear the caches.
    _Dataset = _App.NetObjects.Functions.GetFFHLRTBewertungenDataset(_App, ID_LRT, GUID_Ort, Jahr, _App.System.Bundesland, True, AddParameter, AddZusatzInfo, UseZusatzInfoTG)
  End Sub
  ''' <summary>
  ''' Reads only the yearly overall assessment rows of tblFFHLRTBewertung for the same key, behind
  ''' the same guards as FillDataset.
  ''' </summary>
  Private Sub FillDatasetGesamtbewertungen()
    Dim Where As String = ""
    Dim ListOfIDKartierbogen As New StringBuilder

    If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
    If Jahr = Nothing Then Exit Sub
    If Bundesland = Nothing Then Exit Sub
    If ID_LRT = Nothing Then Exit Sub
    If GUID_Ort.Trim = "" Then Exit Sub

    ' The IN list holds a single ID, the same one AddGesamtbewertung later selects.
    ListOfIDKartierbogen.Append(_App.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Jahr))

    ' E.g. Jahr 2020 and ID_LRT 5 give "... AND tblFFHLRTBewertung.Jahr=2020 AND
    ' tblFFHLRTBewertung.ID_LRT=5 AND tblFFHLRTBewertung.ID_KBSLRT IN (n)", with n the yearly
    ' group ID; FormatGUID formats the GUID for this connection.
    Where = "tblFFHLRTBewertung.GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND tblFFHLRTBewertung.Jahr=" & Jahr_Bewertung & " AND tblFFHLRTBewertung.ID_LRT=" & ID_LRT & " AND tblFFHLRTBewertung.ID_KBSLRT IN (" & ListOfIDKartierbogen.ToString & ")"
    _DatasetGesamtbewertungen = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblFFHLRTBewertung WHERE " & Where & " ORDER BY tblFFHLRTBewertung.ID_KBSLRT DESC", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
  End Sub
End Class
