' Loads the monitoring parameters of one monitoring type, joined with the values stored for one
' data record, into editable DataTables, and writes edited rows back to tblMonitoringDaten.
' Loading is lazy. Reading DataTable, DataTableExtented or Count calls FillMonitoringDaten while
' the cached table is Nothing, and that call builds both tables in one pass. Setting Application,
' GUID_Daten or ID_MonitoringTyp calls Reset, which disposes both caches so the next read reloads.
' Rows of type Extended_Wolf_GangArt end up only in the extended table, and all other rows only in
' the main one. StoreDataTable inserts or updates rows and then resets, while DeleteItem removes
' one stored value by its GUID.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports System.Data.OleDb
Imports NORNERIO.MultiBaseCS
Imports System.Text

Public Class clsMonitoringDaten

#Region "Declarations"

    ''' <summary>
    ''' Application context that supplies the connection, transaction, command timeout, DBMS and the
    ''' Access helpers (DLookup, DMax) that every query here uses.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Kept as the caller set it; the GUID_Daten getter returns it normalised through
    ''' FormatGUID_Std.
    ''' </summary>
    Private _GUID_Daten As String = ""
    ''' <summary>
    ''' Selects which parameters are loaded. While it stays Unbekannt, FillMonitoringDaten builds no
    ''' tables unless it can read a type from tblDaten.
    ''' </summary>
    Private _ID_MonitoringTyp As clsEnums.eAddInType = clsEnums.eAddInType.Unbekannt
    ''' <summary>
    ''' Cached main table; Nothing means not loaded yet or discarded by Reset.
    ''' </summary>
    Private _DataTable As DataTable = Nothing
    ''' <summary>
    ''' Cached table holding only Extended_Wolf_GangArt rows; it is filled in the same pass as
    ''' _DataTable.
    ''' </summary>
    Private _DataTableExtended As DataTable = Nothing

#End Region

#Region "Properties"

    ''' <summary>
    ''' Changing the application discards the cached tables, so tables read through the previous
    ''' database are not reused.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            Me._App = value
            Reset()
        End Set
    End Property


    Public Property GUID_Daten() As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
        End Get
        Set(value As String)
            ' Compares with GUID_Equal rather than string equality, so the same GUID in a
            ' different format keeps the cache instead of forcing a reload.
            If Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Daten, value) = True Then
                Exit Property
            End If
            _GUID_Daten = value
            Reset()
        End Set
    End Property

    Public Property ID_MonitoringTyp() As clsEnums.eAddInType
        Get
            Return _ID_MonitoringTyp
        End Get
        Set(value As clsEnums.eAddInType)
            ' Setting the same type again returns early and keeps the loaded tables.
            If _ID_MonitoringTyp = value Then
                Exit Property
            End If
            _ID_MonitoringTyp = value
            Reset()
        End Set
    End Property

    ''' <summary>
    ''' Sums the rows of both tables, which together hold every prepared row. Reading it triggers a
    ''' load, and it returns 0 when no type can be determined, because both tables then stay
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Dim iCount As Integer = 0

            If Not DataTable Is Nothing Then
                iCount += DataTable.Rows.Count
            End If

            If Not DataTableExtented Is Nothing Then
                iCount += DataTableExtented.Rows.Count
            End If

            Count = iCount
        End Get
    End Property


    Public ReadOnly Property DataTable() As DataTable
        Get
            ' The fill builds both tables at once, so reading DataTable and then DataTableExtented
            ' costs a single query. While the type stays Unbekannt, each read tries the load
            ' again.
            If _DataTable Is Nothing Then
                FillMonitoringDaten()
            End If
            DataTable = _DataTable
        End Get
    End Property


    Public ReadOnly Property DataTableExtented() As DataTable
        Get
            ' Same lazy load as DataTable; either getter fills both caches.
            If _DataTableExtended Is Nothing Then
                FillMonitoringDaten()
            End If
            DataTableExtented = _DataTableExtended
        End Get
    End Property

#End Region

#Region "Constructor / Destructor"

    Public Sub New(ByVal Application As clsApplication)

        ' Assigns the field directly without Reset; no tables are cached at construction anyway.
        _App = Application

    End Sub

#End Region

#Region "Functions / Subs"

    ''' <summary>
    ''' Disposes and clears both cached tables; the next property read reloads them from the
    ''' database. The property setters and StoreDataTable call it.
    ''' </summary>
    Public Sub Reset()

        If Not _DataTable Is Nothing Then
            _DataTable.Dispose()
            _DataTable = Nothing
        End If

        If Not _DataTableExtended Is Nothing Then
            _DataTableExtended.Dispose()
            _DataTableExtended = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Monitoring-Items komplett in eine Tabelle übertragen
    ''' </summary>
    Private Sub FillMonitoringDaten()

        Dim strSQL As New Text.StringBuilder

        Dim iTMP As Integer = 0
        Dim iID_AddIn As Integer
        Dim liUsedParameters As New List(Of Integer)
        Dim iWert_Long As Integer

        ' Only the Case Else branch exists, so whenever a data GUID is set, the type is looked up
        ' as ID_AddIn in tblDaten.
        Select Case _ID_MonitoringTyp
            ' set aside: eAddInType has no Excavation or Task in this version (types of another program)
            'Case clsEnums.eAddInType.Excavation, clsEnums.eAddInType.Task

            Case Else
                If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) = False Then
                    iID_AddIn = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_AddIn", "tblDaten", "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                    ' A positive ID_AddIn overwrites the field directly, without going through the
                    ' setter and Reset. If the caller set type 2 but the tblDaten row holds 5, the
                    ' parameters of type 5 are loaded.
                    If iID_AddIn > 0 Then
                        _ID_MonitoringTyp = CType(iID_AddIn, clsEnums.eAddInType)
                    End If
                End If
        End Select

        ' Without a type, nothing is loaded and both caches stay Nothing.
        If _ID_MonitoringTyp = clsEnums.eAddInType.Unbekannt Then
            Exit Sub
        End If

        'Tabellenkonstruktionsabfrage angepasst, da Access (ADODB) Probleme mit dem geänderten Verhalten des LEFT OUTER JOIN hatte -> Vorher: LEFT JOIN ... ON not (...)
        strSQL.Append("SELECT 0 AS Zeile, tblMonitoringParameter.ID_Parameter AS ID_Parameter, tblMonitoringParameter.ID_Datentyp AS ID_Datentyp, tblMonitoringParameter.Parameter AS Parameter, ")
        ' These constant columns (Zeile, Eingabe_1 to 5, CreateNewItem, CanDelete, CanAdd) exist
        ' only so the result table has slots for values set in the loop below. The '' values yield
        ' text columns and the 0 values numeric ones.
        strSQL.Append("'' AS Eingabe_1, '' AS Eingabe_2, '' AS Eingabe_3, '' AS Eingabe_4, '' AS Eingabe_5, '' AS CreateNewItem, 0 AS CanDelete, 0 AS CanAdd, ")
        strSQL.Append("tblMonitoringParameter.Parameter_Info AS Parameter_Info, tblMonitoringParameter.Einheit AS Einheit, tblMonitoringParameter.Flag_Deprecated AS Flag_Deprecated, tblMonitoringDaten.GUID_MonitoringDaten AS GUID_MonitoringDaten, ")
        strSQL.Append("tblMonitoringDaten.ID_Referenz AS ID_Referenz, tblMonitoringDaten.Wert AS Wert, tblMonitoringDaten.Wert_Long AS Wert_Long, tblMonitoringDaten.Data_1 AS Data_1, tblMonitoringDaten.Data_2 AS Data_2, ")
        strSQL.Append("tblMonitoringDaten.Data_3 AS Data_3, tblMonitoringDaten.Data_4 AS Data_4, ")
        strSQL.Append("tblMonitoringDaten.ID_Data_1 AS ID_Data_1, tblMonitoringDaten.ID_Data_2 AS ID_Data_2, tblMonitoringDaten.ID_Data_3 AS ID_Data_3, ")
        strSQL.Append("tblMonitoringDaten.ID_Data_4 AS ID_Data_4, tblMonitoringDaten.ID_Data_5 AS ID_Data_5 ")
        strSQL.Append("FROM tblMonitoringParameter ")
        ' The GUID_Daten condition sits in the ON clause rather than in WHERE. Every parameter of
        ' the type therefore appears even without a stored value, with null data columns, and a
        ' parameter with several stored values yields one row per value.
        strSQL.Append("LEFT OUTER JOIN tblMonitoringDaten ON tblMonitoringParameter.ID_Parameter = tblMonitoringDaten.ID_Parameter AND ")
        strSQL.Append("tblMonitoringDaten.GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True) & " ")
        ' ID_Sort fixes the row order, and with it the Zeile numbers assigned below.
        strSQL.Append("WHERE tblMonitoringParameter.ID_MonitoringTyp=" & CStr(ID_MonitoringTyp) & " ")
        strSQL.Append("ORDER BY ID_Sort")

        _DataTable = _App.Database.GetDataset(strSQL.ToString).Tables(0)

        ' Walks backwards so that RemoveAt does not shift rows not yet visited. It drops
        ' deprecated parameters that have no stored value, while deprecated parameters with data
        ' stay visible.
        For iRow As Integer = _DataTable.Rows.Count - 1 To 0 Step -1
            If CBool(Standard.Components.clsGlobalFunctions.NZ(_DataTable.Rows(iRow).Item("Flag_Deprecated"), 0)) = True Then
                If Standard.Components.clsGlobalFunctions.GUID_Empty(Standard.Components.clsGlobalFunctions.NZ(_DataTable.Rows(iRow).Item("GUID_MonitoringDaten"), "").ToString) = True Then
                    _DataTable.Rows.RemoveAt(iRow)
                End If
            End If
        Next iRow

        ' Numbering runs after the removal, so Zeile stays consecutive: four remaining rows get 1,
        ' 2, 3, 4 in ID_Sort order.
        For Each objROW As DataRow In _DataTable.Rows
            iTMP += 1
            objROW("Zeile") = iTMP

            If Standard.Components.clsGlobalFunctions.NZ(objROW("Einheit"), "").ToString.Trim <> "" Then
                objROW("Parameter") = Standard.Components.clsGlobalFunctions.NZ(objROW("Parameter"), "").ToString.Trim & " (" & Standard.Components.clsGlobalFunctions.NZ(objROW("Einheit"), "").ToString.Trim & ")"
            End If

            If CBool(Standard.Components.clsGlobalFunctions.NZ(objROW("Flag_Deprecated"), 0)) = True Then
                objROW("Parameter") = Standard.Components.clsGlobalFunctions.NZ(objROW("Parameter"), "").ToString.Trim & " (veraltet)"
            End If

            ' For multi-value types, the first row seen for an ID_Parameter gets CanAdd=1 and
            ' CanDelete=0, and every later row with the same ID gets CanAdd=0 and CanDelete=1. The
            ' list spans the whole table, so the rows need not be adjacent: a parameter with three
            ' stored values gives one addable row and two deletable ones.
            Select Case CType(Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Datentyp"), 0), clsEnums.eMonitoringDataType)
                Case clsEnums.eMonitoringDataType.Auswahlliste_Mehrfach, clsEnums.eMonitoringDataType.Auswahlliste_Mehrfach_Bemerkung_Zahl, clsEnums.eMonitoringDataType.Auswahlliste_Mehrfach, clsEnums.eMonitoringDataType.Extended_Wolf_GangArt
                    If liUsedParameters.Contains(CType(Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Parameter"), 0), Integer)) = True Then
                        objROW("CanAdd") = 0
                        objROW("CanDelete") = 1
                    Else
                        liUsedParameters.Add(CType(Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Parameter"), 0), Integer))
                        objROW("CanAdd") = 1
                        objROW("CanDelete") = 0
                    End If
                ' Single-value types can be neither added nor deleted.
                Case Else
                    objROW("CanAdd") = 0
                    objROW("CanDelete") = 0
            End Select

            Select Case CType(Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Datentyp"), 0), clsEnums.eMonitoringDataType)
                ' Spreads the stored values into the Eingabe columns for editing: selection lists
                ' and yes/no types put the reference ID in Eingabe_1 and the Wert text in
                ' Eingabe_2. "----" fills every unused column.
                Case clsEnums.eMonitoringDataType.Auswahlliste_Mehrfach, clsEnums.eMonitoringDataType.Auswahlliste_Einfach, clsEnums.eMonitoringDataType.Auswahlliste_Mehrfach_Bemerkung_Zahl, clsEnums.eMonitoringDataType.Auswahlliste_Einfach_Bemerkung_Zahl
                    objROW("Eingabe_1") = Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Referenz"), 0).ToString
                    objROW("Eingabe_2") = Standard.Components.clsGlobalFunctions.NZ(objROW("Wert"), "").ToString
                    objROW("Eingabe_3") = "----"
                    objROW("Eingabe_4") = "----"
                    objROW("Eingabe_5") = "----"
                Case clsEnums.eMonitoringDataType.JaNein, clsEnums.eMonitoringDataType.JaNein_Bemerkung_Zahl
                    objROW("Eingabe_1") = Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Referenz"), 0).ToString
                    objROW("Eingabe_2") = Standard.Components.clsGlobalFunctions.NZ(objROW("Wert"), "").ToString
                    objROW("Eingabe_3") = "----"
                    objROW("Eingabe_4") = "----"
                    objROW("Eingabe_5") = "----"
                Case clsEnums.eMonitoringDataType.Text
                    objROW("Eingabe_1") = Standard.Components.clsGlobalFunctions.NZ(objROW("Wert"), "").ToString
                    objROW("Eingabe_2") = "----"
                    objROW("Eingabe_3") = "----"
                    objROW("Eingabe_4") = "----"
                    objROW("Eingabe_5") = "----"
                ' Prefers Wert_Long. When that is 0 and Wert has text, it uses the number
                ' NumberFromString returns for Wert. Only a positive result is shown, and zero or
                ' a negative number leaves Eingabe_1 empty; Wert itself is still shown in
                ' Eingabe_2.
                Case clsEnums.eMonitoringDataType.Zahl
                    iWert_Long = Standard.Components.clsGlobalFunctions.NZ(objROW("Wert_Long"), 0)
                    If iWert_Long = 0 And Standard.Components.clsGlobalFunctions.NZ(objROW("Wert"), "").ToString.Trim <> "" Then
                        iWert_Long = Standard.Components.clsGlobalFunctions.NumberFromString(Standard.Components.clsGlobalFunctions.NZ(objROW("Wert"), "").ToString.Trim)
                    End If
                    If iWert_Long > 0 Then
                        objROW("Eingabe_1") = iWert_Long
                    Else
                        objROW("Eingabe_1") = ""
                    End If
                    objROW("Eingabe_2") = Standard.Components.clsGlobalFunctions.NZ(objROW("Wert"), "").ToString
                    objROW("Eingabe_3") = "----"
                    objROW("Eingabe_4") = "----"
                    objROW("Eingabe_5") = "----"

                ' The two extended types read different source columns: Wolf GangArt uses the text
                ' columns Data_1 to 4, Fischotter Losung uses the ID columns ID_Data_1 to 5. A
                ' type not listed here keeps the '' placeholders from the query.
                Case clsEnums.eMonitoringDataType.Extended_Wolf_GangArt
                    objROW("Eingabe_1") = Standard.Components.clsGlobalFunctions.NZ(objROW("Data_1"), 0).ToString
                    objROW("Eingabe_2") = Standard.Components.clsGlobalFunctions.NZ(objROW("Data_2"), 0).ToString
                    objROW("Eingabe_3") = Standard.Components.clsGlobalFunctions.NZ(objROW("Data_3"), 0).ToString
                    objROW("Eingabe_4") = Standard.Components.clsGlobalFunctions.NZ(objROW("Data_4"), 0).ToString
                    objROW("Eingabe_5") = "----"

                Case clsEnums.eMonitoringDataType.Extended_Fischotter_Losung
                    objROW("Eingabe_1") = Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Data_1"), 0).ToString
                    objROW("Eingabe_2") = Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Data_2"), 0).ToString
                    objROW("Eingabe_3") = Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Data_3"), 0).ToString
                    objROW("Eingabe_4") = Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Data_4"), 0).ToString
                    objROW("Eingabe_5") = Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Data_5"), 0).ToString

            End Select

        Next

        ' Copied after all preparation, so both tables share the same columns and the same
        ' computed values before they are split.
        _DataTableExtended = _DataTable.Copy

        Dim iTmpDataType As Object

        ' Removes Wolf GangArt rows from the main table; the next loop keeps only those rows in
        ' the extended table, so every prepared row lands in exactly one of the two.
        For iTMP = _DataTable.Rows.Count - 1 To 0 Step -1
            iTmpDataType = Standard.Components.clsGlobalFunctions.NZ(_DataTable.Rows(iTMP).Item("ID_Datentyp"), 0)
            If iTmpDataType = clsEnums.eMonitoringDataType.Extended_Wolf_GangArt Then
                _DataTable.Rows.RemoveAt(iTMP)
            End If
        Next iTMP

        For iTMP = _DataTableExtended.Rows.Count - 1 To 0 Step -1
            iTmpDataType = Standard.Components.clsGlobalFunctions.NZ(_DataTableExtended.Rows(iTMP).Item("ID_Datentyp"), 0)
            If iTmpDataType <> clsEnums.eMonitoringDataType.Extended_Wolf_GangArt Then
                _DataTableExtended.Rows.RemoveAt(iTMP)
            End If
        Next iTMP


    End Sub

    ''' <summary>
    ''' Writes every row of oTable. A row without GUID_MonitoringDaten is inserted if it has
    ''' content, and any other row is updated by its GUID. It reads only the columns Wert,
    ''' Wert_Long, ID_Referenz, Data_1 to 4 and ID_Data_1 to 5, not the Eingabe columns. The
    ''' parameter GUID_Daten is used for inserts, while the monitoring type comes from the property.
    ''' </summary>
    Public Function StoreDataTable(ByVal oTable As DataTable, ByVal GUID_Daten As String) As Boolean

        Dim strSQL As New Text.StringBuilder

        ' -1 marks that the current maximum ID has not been read yet in this call.
        Dim iMaxID As Integer = -1
        Dim strGUID_MonitoringDaten As String
        Dim iID_Parameter As Integer
        Dim iID_Referenz As Integer
        Dim strWert As String
        Dim iWert_Long As Integer
        Dim strData_1 As String
        Dim strData_2 As String
        Dim strData_3 As String
        Dim strData_4 As String
        Dim iID_Data_1 As Integer = 0
        Dim iID_Data_2 As Integer = 0
        Dim iID_Data_3 As Integer = 0
        Dim iID_Data_4 As Integer = 0
        Dim iID_Data_5 As Integer = 0
        Dim strDate As String

        Dim bStore As Boolean

        ' One timestamp, formatted for the connection, is shared by every statement of this call.
        strDate = Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, True)

        For Each objROW As DataRow In oTable.Rows
            strGUID_MonitoringDaten = Standard.Components.clsGlobalFunctions.NZ(objROW("GUID_MonitoringDaten"), "").ToString
            iID_Parameter = CType(Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Parameter"), 0), Integer)
            iID_Referenz = CType(Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Referenz"), 0), Integer)
            strWert = CType(Standard.Components.clsGlobalFunctions.NZ(objROW("Wert"), ""), String)
            iWert_Long = CType(Standard.Components.clsGlobalFunctions.NZ(objROW("Wert_Long"), 0), Integer)
            strData_1 = CType(Standard.Components.clsGlobalFunctions.NZ(objROW("Data_1"), ""), String)
            strData_2 = CType(Standard.Components.clsGlobalFunctions.NZ(objROW("Data_2"), ""), String)
            strData_3 = CType(Standard.Components.clsGlobalFunctions.NZ(objROW("Data_3"), ""), String)
            strData_4 = CType(Standard.Components.clsGlobalFunctions.NZ(objROW("Data_4"), ""), String)

            If Standard.Components.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Data_1"), 0)) = True Then
                iID_Data_1 = CType(Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Data_1"), 0), Integer)
            End If
            If Standard.Components.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Data_2"), 0)) = True Then
                iID_Data_2 = CType(Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Data_2"), 0), Integer)
            End If
            If Standard.Components.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Data_3"), 0)) = True Then
                iID_Data_3 = CType(Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Data_3"), 0), Integer)
            End If
            If Standard.Components.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Data_4"), 0)) = True Then
                iID_Data_4 = CType(Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Data_4"), 0), Integer)
            End If
            If Standard.Components.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Data_5"), 0)) = True Then
                iID_Data_5 = CType(Standard.Components.clsGlobalFunctions.NZ(objROW("ID_Data_5"), 0), Integer)
            End If


            strSQL.Clear()

            ' A row counts as new when its GUID is empty. It is stored only if some text field is
            ' non-blank or some ID or Wert_Long value is positive; a row with only blanks and
            ' zeros is skipped.
            If Standard.Components.clsGlobalFunctions.GUID_Empty(strGUID_MonitoringDaten) = True Then
                'Item wurde neu angefügt
                'NULL Daten sind hinsichtlich Stored nicht zu berücksichtigen und wenn überhaupt kein Inhalt existiert, kein Neue-Datensatz anlegen

                bStore = False
                If strWert.Trim <> "" Then bStore = True
                If strData_1.Trim <> "" Then bStore = True
                If strData_2.Trim <> "" Then bStore = True
                If strData_3.Trim <> "" Then bStore = True
                If strData_4.Trim <> "" Then bStore = True

                If iID_Referenz > 0 Then bStore = True
                If iID_Data_1 > 0 Then
                    bStore = True
                End If
                If iID_Data_2 > 0 Then
                    bStore = True
                End If
                If iID_Data_3 > 0 Then
                    bStore = True

                End If
                If iID_Data_4 > 0 Then
                    bStore = True

                End If
                If iID_Data_5 > 0 Then
                    bStore = True

                End If

                If iWert_Long > 0 Then bStore = True

                If bStore = False Then Continue For

                ' DMax is queried once, on the first insert, within the current transaction, and
                ' later IDs are counted up locally. If the maximum is 41, the new rows get 42, 43
                ' and so on.
                If iMaxID < 0 Then
                    iMaxID = CType(Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_MonitoringDaten", "tblMonitoringDaten", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0), Integer)
                End If
                iMaxID = iMaxID + 1

                strSQL.Append("INSERT INTO tblMonitoringDaten (ID_MonitoringDaten,GUID_MonitoringDaten,GUID_Daten,ID_Monitoringtyp,ID_Parameter,")
                strSQL.Append("ID_Referenz,Wert,Wert_Long,Data_1,Data_2,Data_3,Data_4,ID_Data_1,ID_Data_2,ID_Data_3,ID_Data_4,ID_Data_5,Flag_Service,Date_Create,Date_Insert,Date_Changed) VALUES (")
                ' Each insert gets a freshly generated GUID_MonitoringDaten. Flag_Service is
                ' written as 0, and Date_Create, Date_Insert and Date_Changed all receive the same
                ' timestamp.
                strSQL.Append(CStr(iMaxID) & "," & Standard.Components.clsGlobalFunctions.FormatGUID(System.Guid.NewGuid.ToString, _App.Database.OLEDBConnection, ",", True) & "," & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True) & ",")
                strSQL.Append(CStr(ID_MonitoringTyp) & "," & CStr(iID_Parameter) & "," & CStr(iID_Referenz) & "," & Standard.Components.clsGlobalFunctions.FormatValue(strWert, True, True, "", _App.Database.DBMS, False, False, False) & "," & Standard.Components.clsGlobalFunctions.FormatValue(iWert_Long, False, True, "0", _App.Database.DBMS, False, False, False) & "," & Standard.Components.clsGlobalFunctions.FormatValue(strData_1, True, True, "", _App.Database.DBMS, False, False, False) & ",")
                strSQL.Append(Standard.Components.clsGlobalFunctions.FormatValue(strData_2, True, True, "", _App.Database.DBMS, False, False, False) & "," & Standard.Components.clsGlobalFunctions.FormatValue(strData_3, True, True, "", _App.Database.DBMS, False, False, False) & "," & Standard.Components.clsGlobalFunctions.FormatValue(strData_4, True, True, "", _App.Database.DBMS, False, False, False) & "," & Standard.Components.clsGlobalFunctions.FormatValue(iID_Data_1, False, True, "0", _App.Database.DBMS, False, False, False) & "," & Standard.Components.clsGlobalFunctions.FormatValue(iID_Data_2, False, True, "0", _App.Database.DBMS, False, False, False) & ",")
                strSQL.Append(Standard.Components.clsGlobalFunctions.FormatValue(iID_Data_3, False, True, "0", _App.Database.DBMS, False, False, False) & "," & Standard.Components.clsGlobalFunctions.FormatValue(iID_Data_4, False, True, "0", _App.Database.DBMS, False, False, False) & "," & Standard.Components.clsGlobalFunctions.FormatValue(iID_Data_5, False, True, "0", _App.Database.DBMS, False, False, False) & ",0," & strDate & "," & strDate & "," & strDate & ")")
            Else
                'Item wurde bereits erzeugt

                strSQL.Append("UPDATE tblMonitoringDaten SET ")
                ' An update rewrites only the value columns and Date_Changed. GUID_Daten,
                ' ID_Parameter, the type and Date_Create stay as stored.
                strSQL.Append("ID_Referenz=" & CStr(iID_Referenz) & ",Wert=" & Standard.Components.clsGlobalFunctions.FormatValue(strWert, True, True, "", _App.Database.DBMS, False, False, False) & ",Wert_Long=" & Standard.Components.clsGlobalFunctions.FormatValue(iWert_Long, False, True, "0", _App.Database.DBMS, False, False, False) & ",Data_1=" & Standard.Components.clsGlobalFunctions.FormatValue(strData_1, True, True, "", _App.Database.DBMS, False, False, False) & ", Data_2=" & Standard.Components.clsGlobalFunctions.FormatValue(strData_2, True, True, "", _App.Database.DBMS, False, False, False) & ", ")
                strSQL.Append("Data_3=" & Standard.Components.clsGlobalFunctions.FormatValue(strData_3, True, True, "", _App.Database.DBMS, False, False, False) & ",Data_4=" & Standard.Components.clsGlobalFunctions.FormatValue(strData_4, True, True, "", _App.Database.DBMS, False, False, False) & ",ID_Data_1=" & Standard.Components.clsGlobalFunctions.FormatValue(iID_Data_1, False, True, "0", _App.Database.DBMS, False, False, False) & ",ID_Data_2=" & Standard.Components.clsGlobalFunctions.FormatValue(iID_Data_2, False, True, "0", _App.Database.DBMS, False, False, False) & ",ID_Data_3=" & Standard.Components.clsGlobalFunctions.FormatValue(iID_Data_3, False, True, "0", _App.Database.DBMS, False, False, False) & ",ID_Data_4=" & Standard.Components.clsGlobalFunctions.FormatValue(iID_Data_4, False, True, "0", _App.Database.DBMS, False, False, False) & ",ID_Data_5=" & Standard.Components.clsGlobalFunctions.FormatValue(iID_Data_5, False, True, "0", _App.Database.DBMS, False, False, False) & ",Date_Changed=" & strDate & " ")
                strSQL.Append("WHERE GUID_MonitoringDaten=" & Standard.Components.clsGlobalFunctions.FormatGUID(strGUID_MonitoringDaten, _App.Database.OLEDBConnection, ",", True))

            End If

            ' Runs one statement per row that is stored.
            _App.Database.Execute(strSQL.ToString)

        Next

        ' Clears the caches so the next read shows the stored state, including the GUIDs of newly
        ' inserted rows.
        Reset()

        ' The shown code returns True on every path that completes.
        Return True

    End Function


    ''' <summary>
    ''' Deletes one stored value, then registers its normalised GUID with InsertToDeletedRecords.
    ''' The cached tables are not reset here, so they still show the row until the next Reset.
    ''' </summary>
    Public Sub DeleteItem(ByVal GUID_MonitoringDaten As String)
        _App.Database.Execute("DELETE FROM tblMonitoringDaten WHERE GUID_MonitoringDaten=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_MonitoringDaten, _App.Database.OLEDBConnection, ",", True))
        clsGlobalFunctions.InsertToDeletedRecords(_App, Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_MonitoringDaten), 0)
    End Sub

#End Region

End Class
