' Steps through records of tblDaten one at a time under a user filter and one of three sort
' orders, and counts the records the filter admits. SetFilter stores the filter and sort choice
' and refreshes a cached count. WhereClause turns the stored filter into an SQL condition, which
' GetFilterCount and the four navigation functions embed in a RingnummerText IN (...) subquery.
' Get_First and Get_Last need only the filter; Get_Next and Get_Prev also read the caller-set
' current ring number and, in the two date orders, the matching current date. Each navigation call
' builds SQL for the connected DBMS, runs it, and wraps the first returned row in a new
' clsBirdBaseRingnummer, or returns Nothing.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports System.Text

''' <summary>
''' Holds the filter and sort state for one navigation session, plus the application object that
''' supplies the connection, transaction, timeout and DBMS kind used by every query. The filter
''' fields change only through SetFilter. The current-position fields are public and are never
''' advanced by the navigation functions. A caller stepping through records must therefore copy each
''' result, and its date, back into Current_Ringnummer and the matching current date before the next
''' Get_Next or Get_Prev.
''' </summary>
Public Class clsBirdBaseDataFilter

#Region "CONSTRUCTOR/INIT"
    ''' <summary>
    ''' Application object passed in or set later through Application. It may be Nothing:
    ''' GetFilterCount then returns 0, and every Get_ function returns Nothing instead of querying.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Only stores the reference. No query runs until SetFilter, a count property or a Get_
    ''' function is called, so the filter starts with the defaults declared on the fields below.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
    End Sub
#End Region

#Region "SORT-PROPERTIES"
    ''' <summary>
    ''' Sort order used by the Get_ functions. The default Ringnummer mode, and any value other than
    ''' Beringungsdatum and Erfassungsdatum, falls into the Case Else branches, which order by
    ''' RingnummerText alone.
    ''' </summary>
    Private _Sort_Modus As eBatBaseSortModus = eBatBaseSortModus.Ringnummer
    ''' <summary>
    ''' Current Datum position for Beringungsdatum order, compared against in Get_Next and Get_Prev.
    ''' The Beringungsdatum branches of all four Get_ functions replace Nothing here with the fixed
    ''' default date literal and keep that value in the field afterwards.
    ''' </summary>
    Private _Sort_Current_Datum As Nullable(Of Date) = Nothing
    ''' <summary>
    ''' Current Date_Create position for Erfassungsdatum order. The Erfassungsdatum branches of all
    ''' four Get_ functions replace Nothing here with the same fixed default date literal.
    ''' </summary>
    Private _Sort_Current_Date_Create As Nullable(Of Date) = Nothing
    ''' <summary>
    ''' Current ring number. Get_Next and Get_Prev compare its string form with RingnummerText, and
    ''' both return Nothing while it is Nothing, so a caller sets it, for example from the result of
    ''' Get_First or Get_Last, before stepping.
    ''' </summary>
    Private _Sort_Current_Ringnummer As clsBirdBaseRingnummer = Nothing

    ''' <summary>
    ''' Read-only here; the sort mode changes only through SetFilter, which also recounts.
    ''' </summary>
    Public ReadOnly Property Sort_Modus() As eBatBaseSortModus
        Get
            Return _Sort_Modus
        End Get
    End Property
    ''' <summary>
    ''' Setting this runs no query and does not recount. It only moves the position from which the
    ''' next Get_Next or Get_Prev starts in Beringungsdatum order.
    ''' </summary>
    Public Property Current_Datum() As Nullable(Of Date)
        Get
            Return _Sort_Current_Datum
        End Get
        Set(ByVal value As Nullable(Of Date))
            _Sort_Current_Datum = value
        End Set
    End Property
    ''' <summary>
    ''' The navigation results are new class instances, so assigning one here stores a reference to
    ''' that object. Later changes made through that reference also move the position used by
    ''' Get_Next and Get_Prev.
    ''' </summary>
    Public Property Current_Ringnummer() As clsBirdBaseRingnummer
        Get
            Return _Sort_Current_Ringnummer
        End Get
        Set(ByVal value As clsBirdBaseRingnummer)
            _Sort_Current_Ringnummer = value
        End Set
    End Property
    ''' <summary>
    ''' Position for Erfassungsdatum order. Like Current_Datum, the queries only read it; the caller
    ''' keeps it in step with the record named by Current_Ringnummer.
    ''' </summary>
    Public Property Current_Date_Create() As Nullable(Of Date)
        Get
            Return _Sort_Current_Date_Create
        End Get
        Set(ByVal value As Nullable(Of Date))
            _Sort_Current_Date_Create = value
        End Set
    End Property
#End Region

#Region "FILTER-PROPERTIES"
    ''' <summary>
    ''' The default mode adds no ID_FundTyp condition in WhereClause, so only the optional Ort,
    ''' Beobachter and ID_Art filters restrict the subquery.
    ''' </summary>
    Private _Filter_Modus As eBatBaseFilterModus = eBatBaseFilterModus.BeringungenUndWiederfunde
    ''' <summary>
    ''' A blank string means no GUID_Beobachter condition. WhereClause calls Trim on it, so it must
    ''' not be Nothing; SetFilter stores whatever value it is given.
    ''' </summary>
    Private _Filter_GUID_Beobachter As String = ""
    ''' <summary>
    ''' Same rules as the Beobachter filter: blank means no GUID_Ort condition, and Nothing would
    ''' fail at Trim in WhereClause.
    ''' </summary>
    Private _Filter_GUID_Ort As String = ""
    ''' <summary>
    ''' Only values above zero add an ID_Art condition. Zero and negative numbers leave ID_Art
    ''' unfiltered.
    ''' </summary>
    Private _Filter_ID_Art As Integer = 0
    Public ReadOnly Property Filter_Modus() As eBatBaseFilterModus
        Get
            Return _Filter_Modus
        End Get
    End Property
    Public ReadOnly Property Filter_ID_Art() As Integer
        Get
            Return _Filter_ID_Art
        End Get
    End Property
    Public ReadOnly Property Filter_GUID_Ort() As String
        Get
            Return _Filter_GUID_Ort
        End Get
    End Property
    Public ReadOnly Property Filter_GUID_Beobachter() As String
        Get
            Return _Filter_GUID_Beobachter
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Replacing the application object changes the connection used by later queries but does not
    ''' refresh _Filter_Count. The cached count keeps its earlier value until SetFilter or
    ''' CountInFilter(True) runs.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the user-filter condition from the four filter fields on every read. It joins the
    ''' parts with And and wraps the whole in parentheses, or returns an empty string when no part
    ''' applies. Example: mode Beringungen with ID_Art 7 appends (ID_FundTyp=540), then And
    ''' (ID_Art=7), giving ((ID_FundTyp=540) And (ID_Art=7)). It touches _App.Database only when a
    ''' GUID filter is set, and every caller checks _App and its connection before reading it.
    ''' </summary>
    Private ReadOnly Property WhereClause() As String
        Get
            Dim s As New StringBuilder
            Select  _Filter_Modus 
                ' No condition: rows with any ID_FundTyp value pass this part.
                Case eBatBaseFilterModus.BeringungenUndWiederfunde

                ' The builder is still empty when the mode is examined, so the first branch opens
                ' the clause, here and in the Beringungen case.
                Case eBatBaseFilterModus.Wiederfunde
                    If s.ToString.Trim = "" Then
                        s.Append("(ID_FundTyp <> " & 540 & ") ")
                    Else
                        s.Append("And (ID_FundTyp <>" & 540 & ") ")
                    End If
                ' Keeps only ID_FundTyp 540 rows in the subquery. The outer navigation queries add
                ' the same equality, so in this mode both levels agree.
                Case eBatBaseFilterModus.Beringungen
                    If s.ToString.Trim = "" Then
                        s.Append("(ID_FundTyp=" & 540 & ") ")
                    Else
                        s.Append("And (ID_FundTyp=" & 540 & ") ")
                    End If
            End Select  

            ' The GUID passes through FormatGUID together with the active OLE DB connection. The
            ' formatted result is inserted exactly as returned, with no quotes added here.
            If _Filter_GUID_Ort.Trim <> "" Then
                If s.ToString.Trim = "" Then
                    s.Append("(GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_Filter_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") ")
                Else
                    s.Append("And (GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_Filter_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") ")
                End If
            End If

            ' Same pattern for GUID_Beobachter. Any earlier part, such as a mode condition or the
            ' Ort filter, makes this one start with And.
            If _Filter_GUID_Beobachter.Trim <> "" Then
                If s.ToString.Trim = "" Then
                    s.Append("(GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_Filter_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ") ")
                Else
                    s.Append("And (GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_Filter_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ") ")
                End If
            End If

            ' Example: with no mode condition and no GUIDs, ID_Art 12 yields (ID_Art=12), and the
            ' final step wraps it as ((ID_Art=12)).
            If _Filter_ID_Art > 0 Then
                If s.ToString.Trim = "" Then
                    s.Append("(ID_Art=" & _Filter_ID_Art & ") ")
                Else
                    s.Append("And (ID_Art=" & _Filter_ID_Art & ") ")
                End If
            End If


            ' An empty builder yields an empty string. Every caller tests the result with Trim
            ' before adding AND, so no dangling AND reaches the SQL. A non-empty result is trimmed
            ' of the trailing space each part ends with before it is wrapped.
            Return If(s.ToString() <> "", "(" & s.ToString.Trim & ")", "")
        End Get
    End Property

    ''' <summary>
    ''' Cached result of the last count. It starts at 0 and is refreshed only by SetFilter and by
    ''' CountInFilter(True), so it can be stale after records change or after Application is
    ''' replaced.
    ''' </summary>
    Private _Filter_Count As Integer = 0
    ''' <summary>
    ''' By default this is a cheap read of the cached count. Passing True reruns the COUNT query,
    ''' stores the result and returns it.
    ''' </summary>
    Public ReadOnly Property CountInFilter(Optional ByVal ForceCount As Boolean = False) As Integer
        Get
            If ForceCount Then
                _Filter_Count = GetFilterCount()
            End If
            Return _Filter_Count
        End Get
    End Property
    ''' <summary>
    ''' Runs the COUNT query on every read. Unlike CountInFilter(True), it does not store the result
    ''' in _Filter_Count.
    ''' </summary>
    Public ReadOnly Property CountFilterProperies() As Integer
        Get
            Return GetFilterCount()
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 without querying when there is no application or connection, so a zero result does
    ''' not by itself mean the filter matched nothing. Any error from the database call propagates
    ''' to the caller.
    ''' </summary>
    Private Function GetFilterCount() As Integer
        Dim s As New StringBuilder
        If _App Is Nothing Then
            Return 0
        Else
            If _App.Database.OLEDBConnection Is Nothing Then
                Return 0
            Else
                Dim strW As String = WhereClause()
                ' Rows whose three ring parts concatenate to an empty string are not counted.
                ' The count requires ID_AddIn 14 and ID_FundTyp 540 in the outer query and applies
                ' the user filter through a RingnummerText subquery, as navigation does.
                s.Append("SELECT COUNT(*) FROM tblDaten WHERE NOT tblDaten.Zentrale + tblDaten.Ringserie + tblDaten.Ringnummer='' ")
                s.Append("AND ID_AddIn=" & 14 & " ")
                s.Append("AND ID_FundTyp=" & 540 & " ")
                ' With no user filter, the IN subquery is left out entirely and every
                ' outer-qualifying row counts. With a filter such as ((ID_Art=7)), a row counts
                ' when its RingnummerText occurs on any ID_AddIn 14 row meeting that condition,
                ' including rows of another ID_FundTyp.
                If strW.Trim <> "" Then
                    s.Append("AND RingnummerText IN (SELECT RingnummerText FROM tblDaten WHERE ID_AddIn=" & 14 & " AND " & strW & ")")
                End If
                ' CInt turns the scalar result into the Integer return value; a count beyond
                ' Integer range would raise an overflow here.
                Return CInt(NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, s.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
            End If
        End If
    End Function
    ''' <summary>
    ''' Replaces the whole filter and sort state in one call. Any optional argument left out resets
    ''' its filter to 0 or an empty string, so narrowing by ID_Art alone clears an earlier GUID_Ort.
    ''' The current-position fields are left untouched, so a caller usually restarts with Get_First
    ''' or Get_Last. It returns True whenever it completes.
    ''' </summary>
    Public Function SetFilter(ByVal FilterModus As eBatBaseFilterModus, ByVal SortModus As eBatBaseSortModus, Optional ByVal ID_Art As Integer = 0, Optional ByVal GUID_Ort As String = "", Optional ByVal GUID_Beobachter As String = "") As Boolean
        _Filter_Modus = FilterModus
        _Sort_Modus = SortModus
        _Filter_GUID_Beobachter = GUID_Beobachter
        _Filter_GUID_Ort = GUID_Ort
        _Filter_ID_Art = ID_Art
        ' The count runs immediately with the new values, so each SetFilter costs one query. A
        ' database error here propagates out of SetFilter after the fields have already been
        ' replaced.
        _Filter_Count = GetFilterCount()
        Return True
    End Function


    ''' <summary>
    ''' Returns the first record in the current sort order among ID_FundTyp 540 rows whose
    ''' RingnummerText passes the ring-part and user-filter subquery. The DBMS branches differ in
    ''' how the result is cut to one row. The Oracle and MySQL branches also test the three ring
    ''' parts only for NULL, not for empty strings. Ties on a date are broken by RingnummerText.
    ''' </summary>
    Public Function Get_First() As clsBirdBaseRingnummer
        Dim ret As clsBirdBaseRingnummer
        Dim ds As DataSet
        Dim strSQL As String
        Dim strAddWhere As String = ""

        ' Both guards return Nothing, the same value as an empty result, so a caller cannot tell a
        ' missing connection from a filter with no matches.
        If _App Is Nothing Then Return Nothing
        If _App.Database.OLEDBConnection Is Nothing Then Return Nothing

        ' The filter text is built once, with its GUID formatting, and shared by whichever branch
        ' runs.
        strAddWhere = WhereClause

        Select Case _Sort_Modus
            Case eBatBaseSortModus.Beringungsdatum
                Select Case _App.Database.DBMS
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                        ' Only the stored field changes here. The query text built below contains
                        ' no date; the stored value is what a later Get_Next or Get_Prev will
                        ' read.
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Datum = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        ' Oracle assigns ROWNUM before ORDER BY within the same query. The ordered
                        ' query is therefore wrapped in an outer SELECT, and ROWNUM < 2 keeps the
                        ' single first row of the sorted result.
                        strSQL = "SELECT * FROM (" & strSQL & " ORDER BY Datum,RingnummerText) WHERE ROWNUM < 2"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Datum = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        ' MySQL has no TOP, so LIMIT 1 after the ORDER BY returns one row.
                        strSQL += " ORDER BY Datum,RingnummerText LIMIT 1"

                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Datum = #1900-1-1#
                        ' SQL Server takes the parenthesised TOP (1) form and, like the default
                        ' branch, excludes empty ring parts in the subquery as well as NULL ones.
                        strSQL = "SELECT TOP (1) Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Datum,RingnummerText"
                    Case Else
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Datum = #1900-1-1#
                        strSQL = "SELECT TOP 1 Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Datum,RingnummerText"
                End Select
                ' Only the first row of the first table is read; each of the per-DBMS queries asks
                ' for at most one row.
                ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                If ds.Tables(0).Rows.Count = 0 Then
                    Return Nothing
                Else
                    ' Each call returns a new object carrying only Zentrale, Ringserie and
                    ' Ringnummer. The selected Datum column is not copied, so a caller going on to
                    ' Get_Next in a date order must set Current_Datum itself.
                    ret = New clsBirdBaseRingnummer(_App)
                    With ret
                        .Zentrale = NZ(ds.Tables(0).Rows(0)("Zentrale"), "")
                        .Ringserie = NZ(ds.Tables(0).Rows(0)("Ringserie"), "")
                        .Ringnummer = NZ(ds.Tables(0).Rows(0)("Ringnummer"), "")
                    End With
                    Return ret
                End If
            ' Erfassungsdatum order mirrors the Beringungsdatum branch, with Date_Create in place
            ' of Datum in ORDER BY. The select list still returns Datum, so Date_Create is used
            ' only for ordering.
            Case eBatBaseSortModus.Erfassungsdatum
                Select Case _App.Database.DBMS
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                        If _Sort_Current_Date_Create Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL = "SELECT * FROM (" & strSQL & " ORDER BY Date_Create,RingnummerText) WHERE ROWNUM < 2"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                        If _Sort_Current_Date_Create Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        ' Ascending Date_Create, then RingnummerText, so among rows created on the
                        ' earliest Date_Create the lowest ring text comes first.
                        strSQL += " ORDER BY Date_Create,RingnummerText LIMIT 1"

                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        If _Sort_Current_Date_Create Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT TOP (1) Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Date_Create,RingnummerText"
                    Case Else
                        If _Sort_Current_Date_Create Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT TOP 1 Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Date_Create,RingnummerText"
                End Select
                ' Same single-row read and object construction as the Beringungsdatum branch.
                ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                If ds.Tables(0).Rows.Count = 0 Then
                    Return Nothing
                Else
                    ret = New clsBirdBaseRingnummer(_App)
                    With ret
                        .Zentrale = NZ(ds.Tables(0).Rows(0)("Zentrale"), "")
                        .Ringserie = NZ(ds.Tables(0).Rows(0)("Ringserie"), "")
                        .Ringnummer = NZ(ds.Tables(0).Rows(0)("Ringnummer"), "")
                    End With
                    Return ret
                End If

            ' Ringnummer order and any other sort mode: rows are ordered by RingnummerText alone,
            ' so rows sharing a RingnummerText have no defined order among themselves.
            Case Else
                Select Case _App.Database.DBMS
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        ' The same ROWNUM wrapper as above, here with RingnummerText as the only
                        ' sort key.
                        strSQL = "SELECT * FROM (" & strSQL & " ORDER BY RingnummerText) WHERE ROWNUM < 2"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY RingnummerText LIMIT 1"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT TOP (1) Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY RingnummerText"
                    Case Else
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT TOP 1 Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY RingnummerText"
                End Select
                ' The result again carries only the three ring parts, which is all that
                ' Ringnummer-order stepping needs from it.
                ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                If ds.Tables(0).Rows.Count = 0 Then
                    Return Nothing
                Else
                    ret = New clsBirdBaseRingnummer(_App)
                    With ret
                        .Zentrale = NZ(ds.Tables(0).Rows(0)("Zentrale"), "")
                        .Ringserie = NZ(ds.Tables(0).Rows(0)("Ringserie"), "")
                        .Ringnummer = NZ(ds.Tables(0).Rows(0)("Ringnummer"), "")
                    End With
                    Return ret
                End If
        End Select
    End Function
    ''' <summary>
    ''' Reverses every ORDER BY of Get_First with DESC on both the date and RingnummerText, so it
    ''' returns the row Get_First's ordering would reach last. Filter, subquery and DBMS handling
    ''' are the same as in Get_First.
    ''' </summary>
    Public Function Get_Last() As clsBirdBaseRingnummer
        Dim ret As clsBirdBaseRingnummer
        Dim ds As DataSet
        Dim strSQL As String
        Dim strAddWhere As String = ""

        If _App Is Nothing Then Return Nothing
        If _App.Database.OLEDBConnection Is Nothing Then Return Nothing

        strAddWhere = WhereClause

        Select Case _Sort_Modus
            Case eBatBaseSortModus.Beringungsdatum
                Select Case _App.Database.DBMS
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Datum = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        ' Both keys descend, so among rows on the latest Datum the highest
                        ' RingnummerText is chosen. This matches the tie order that Get_Prev steps
                        ' back through.
                        strSQL = "SELECT * FROM (" & strSQL & " ORDER BY Datum DESC,RingnummerText DESC) WHERE ROWNUM < 2"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Datum = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Datum DESC,RingnummerText DESC LIMIT 1"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Datum = #1900-1-1#
                        strSQL = "SELECT TOP (1) Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Datum DESC,RingnummerText DESC"
                    Case Else
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Datum = #1900-1-1#
                        strSQL = "SELECT TOP 1 Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Datum DESC,RingnummerText DESC"
                End Select
                ' Nothing here means no row passes the filter at all, since Get_Last applies no
                ' position condition.
                ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                If ds.Tables(0).Rows.Count = 0 Then
                    Return Nothing
                Else
                    ret = New clsBirdBaseRingnummer(_App)
                    With ret
                        .Zentrale = NZ(ds.Tables(0).Rows(0)("Zentrale"), "")
                        .Ringserie = NZ(ds.Tables(0).Rows(0)("Ringserie"), "")
                        .Ringnummer = NZ(ds.Tables(0).Rows(0)("Ringnummer"), "")
                    End With
                    Return ret
                End If
            Case eBatBaseSortModus.Erfassungsdatum
                Select Case _App.Database.DBMS
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                        If _Sort_Current_Date_Create Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL = "SELECT * FROM (" & strSQL & " ORDER BY Date_Create DESC,RingnummerText DESC) WHERE ROWNUM < 2"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                        If _Sort_Current_Date_Create Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Date_Create DESC,RingnummerText DESC LIMIT 1"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        If _Sort_Current_Date_Create Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT TOP (1) Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Date_Create DESC,RingnummerText DESC"
                    Case Else
                        If _Sort_Current_Date_Create Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT TOP 1 Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Date_Create DESC,RingnummerText DESC"
                End Select
                ' Same read as the other branches; the Date_Create of the found row is not
                ' returned, so Current_Date_Create must be set separately.
                ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                If ds.Tables(0).Rows.Count = 0 Then
                    Return Nothing
                Else
                    ret = New clsBirdBaseRingnummer(_App)
                    With ret
                        .Zentrale = NZ(ds.Tables(0).Rows(0)("Zentrale"), "")
                        .Ringserie = NZ(ds.Tables(0).Rows(0)("Ringserie"), "")
                        .Ringnummer = NZ(ds.Tables(0).Rows(0)("Ringnummer"), "")
                    End With
                    Return ret
                End If

            ' Ringnummer order: the highest RingnummerText wins. No current date is consulted or
            ' defaulted in these branches.
            Case Else
                Select Case _App.Database.DBMS
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        ' The ROWNUM wrapper again keeps the first row of the descending order,
                        ' which is the largest ring text.
                        strSQL = "SELECT * FROM (" & strSQL & " ORDER BY RingnummerText DESC) WHERE ROWNUM < 2"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY RingnummerText DESC LIMIT 1"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        strSQL = "SELECT TOP (1) Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY RingnummerText DESC"
                    Case Else
                        strSQL = "SELECT TOP 1 Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY RingnummerText DESC"
                End Select
                ' Only the ring parts of the last row are returned; its dates are not.
                ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                If ds.Tables(0).Rows.Count = 0 Then
                    Return Nothing
                Else
                    ret = New clsBirdBaseRingnummer(_App)
                    With ret
                        .Zentrale = NZ(ds.Tables(0).Rows(0)("Zentrale"), "")
                        .Ringserie = NZ(ds.Tables(0).Rows(0)("Ringserie"), "")
                        .Ringnummer = NZ(ds.Tables(0).Rows(0)("Ringnummer"), "")
                    End With
                    Return ret
                End If
        End Select
    End Function
    ''' <summary>
    ''' Returns the record just after the current position in the active sort order. It uses a
    ''' keyset comparison instead of an offset: the query asks for rows beyond the current key and
    ''' keeps the smallest. It returns Nothing when there is no application, connection or current
    ''' ring number, or when the current record is the last one.
    ''' </summary>
    Public Function Get_Next() As clsBirdBaseRingnummer
        Dim ret As clsBirdBaseRingnummer
        Dim ds As DataSet
        Dim strSQL As String = ""
        Dim strAddWhere As String = ""

        If _App Is Nothing Then Return Nothing
        If _App.Database.OLEDBConnection Is Nothing Then Return Nothing
        ' Without a current ring number there is no key to compare against. Callers supply one
        ' through Current_Ringnummer, typically taken from Get_First.
        If _Sort_Current_Ringnummer Is Nothing Then Return Nothing

        strAddWhere = WhereClause

        ' Each date order uses its own current date field alongside the ring number. Current_Datum
        ' must match the current record in Beringungsdatum order, and Current_Date_Create in
        ' Erfassungsdatum order; otherwise stepping resumes from the wrong place.
        Select Case _Sort_Modus
            Case eBatBaseSortModus.Beringungsdatum
                Select Case _App.Database.DBMS
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Datum = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        ' A row is later when it has the same Datum and a greater RingnummerText,
                        ' or any later Datum. Example with rows (D1, A2), (D1, A5), (D2, A1) and
                        ' current (D1, A2): the result is (D1, A5), and from (D1, A5) the only
                        ' later row is (D2, A1). Single quotes in the ring text are doubled inside
                        ' the quoted literal, and both date literals come from FormatDate called
                        ' with the active connection.
                        strSQL += " AND ((Datum=" & FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & " AND RingnummerText > '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "') OR Datum > " & FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & ")"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        ' ROWNUM is applied outside the ORDER BY so that the smallest qualifying
                        ' key, rather than an arbitrary row, is returned.
                        strSQL = "SELECT * FROM (" & strSQL & " ORDER BY Datum,RingnummerText) WHERE ROWNUM < 2"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Datum = #1900-1-1#
                        strSQL = "SELECT TOP (1) Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        ' The comparisons are strict, so a second row with exactly the same Datum
                        ' and RingnummerText as the current one is never returned. The key pair
                        ' must be unique for stepping to visit every row.
                        strSQL += " AND ((Datum=" & FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & " AND RingnummerText > '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "') OR Datum > " & FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & ")"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Datum,RingnummerText"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Datum = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        ' Same keyset condition for MySQL. LIMIT 1 after the ascending ORDER BY
                        ' keeps the nearest following key.
                        strSQL += " AND ((Datum=" & FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & " AND RingnummerText > '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "') OR Datum > " & FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & ")"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Datum,RingnummerText LIMIT 1"
                    ' Any DBMS not matched above gets the
                    ' TOP 1 form.
                    Case Else
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Datum = #1900-1-1#
                        strSQL = "SELECT TOP 1 Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND ((Datum=" & FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & " AND RingnummerText > '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "') OR Datum > " & FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & ")"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Datum,RingnummerText"
                End Select
                ' Returning Nothing signals the end of the sequence. The position fields keep
                ' their values, so calling Get_Next again returns Nothing again.
                ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                If ds.Tables(0).Rows.Count = 0 Then
                    Return Nothing
                Else
                    ret = New clsBirdBaseRingnummer(_App)
                    With ret
                        .Zentrale = NZ(ds.Tables(0).Rows(0)("Zentrale"), "")
                        .Ringserie = NZ(ds.Tables(0).Rows(0)("Ringserie"), "")
                        .Ringnummer = NZ(ds.Tables(0).Rows(0)("Ringnummer"), "")
                    End With
                    Return ret
                End If
            ' Same keyset step on Date_Create: a row is later when its Date_Create is greater, or
            ' equal with a greater RingnummerText. Current_Date_Create must hold the Date_Create
            ' of the current record, which the returned object does not carry.
            Case eBatBaseSortModus.Erfassungsdatum
                Select Case _App.Database.DBMS
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                        If _Sort_Current_Date_Create Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        ' Rows created on the same Date_Create as the current one follow it only
                        ' when their RingnummerText is larger.
                        strSQL += " AND ((Date_Create=" & FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, False) & " AND RingnummerText > '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "') OR Date_Create > " & FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, False) & ")"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL = "SELECT * FROM (" & strSQL & " ORDER BY Date_Create,RingnummerText) WHERE ROWNUM < 2"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                        If _Sort_Current_Date_Create Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND ((Date_Create=" & FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, False) & " AND RingnummerText > '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "') OR Date_Create > " & FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, False) & ")"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Date_Create,RingnummerText LIMIT 1"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        If _Sort_Current_Date_Create Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT TOP (1) Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND ((Date_Create=" & FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, False) & " AND RingnummerText > '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "') OR Date_Create > " & FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, False) & ")"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Date_Create,RingnummerText"
                    Case Else
                        If _Sort_Current_Date_Create Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT TOP 1 Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND ((Date_Create=" & FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, False) & " AND RingnummerText > '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "') OR Date_Create > " & FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, False) & ")"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Date_Create,RingnummerText"
                End Select
                ' The found row's Date_Create is not read back, so the caller must obtain it
                ' elsewhere to keep Current_Date_Create in step.
                ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                If ds.Tables(0).Rows.Count = 0 Then
                    Return Nothing
                Else
                    ret = New clsBirdBaseRingnummer(_App)
                    With ret
                        .Zentrale = NZ(ds.Tables(0).Rows(0)("Zentrale"), "")
                        .Ringserie = NZ(ds.Tables(0).Rows(0)("Ringserie"), "")
                        .Ringnummer = NZ(ds.Tables(0).Rows(0)("Ringnummer"), "")
                    End With
                    Return ret
                End If
            ' Ringnummer order needs only RingnummerText greater than the current text, so the SQL
            ' uses neither current date. The comparison follows the database's string ordering, so
            ' under ordinary character-by-character comparison 'A10' comes before 'A9'.
            Case Else
                Select Case _App.Database.DBMS
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        ' Quotes are doubled so that a ring number containing an apostrophe still
                        ' forms one string literal.
                        strSQL += " AND RingnummerText > '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "'"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        ' The wrapper keeps the smallest RingnummerText above the current one.
                        strSQL = "SELECT * FROM (" & strSQL & " ORDER BY RingnummerText) WHERE ROWNUM < 2"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText > '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "'"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY RingnummerText LIMIT 1"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT TOP (1) Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText > '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "'"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY RingnummerText"
                    Case Else
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT TOP 1 Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText > '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "'"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY RingnummerText"
                End Select
                ' Nothing means no qualifying row has a larger RingnummerText than the current
                ' one.
                ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                If ds.Tables(0).Rows.Count = 0 Then
                    Return Nothing
                Else
                    ret = New clsBirdBaseRingnummer(_App)
                    With ret
                        .Zentrale = NZ(ds.Tables(0).Rows(0)("Zentrale"), "")
                        .Ringserie = NZ(ds.Tables(0).Rows(0)("Ringserie"), "")
                        .Ringnummer = NZ(ds.Tables(0).Rows(0)("Ringnummer"), "")
                    End With
                    Return ret
                End If
        End Select
    End Function
    ''' <summary>
    ''' Mirror of Get_Next: the comparisons flip to less-than and both ORDER BY keys descend, so the
    ''' query keeps the largest key below the current one. Guards and return values are the same as
    ''' in Get_Next.
    ''' </summary>
    Public Function Get_Prev() As clsBirdBaseRingnummer
        Dim ret As clsBirdBaseRingnummer
        Dim ds As DataSet
        Dim strSQL As String = ""
        Dim strAddWhere As String = ""

        If _App Is Nothing Then Return Nothing
        If _App.Database.OLEDBConnection Is Nothing Then Return Nothing
        ' As in Get_Next, Nothing is returned before any query when no current ring number has
        ' been set.
        If _Sort_Current_Ringnummer Is Nothing Then Return Nothing

        strAddWhere = WhereClause

        Select Case _Sort_Modus
            Case eBatBaseSortModus.Beringungsdatum
                Select Case _App.Database.DBMS
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Datum = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        ' With rows (D1, A2), (D1, A5), (D2, A1) and current (D2, A1), no row on
                        ' D2 has a smaller text. The earlier-date part yields (D1, A2) and (D1,
                        ' A5), and the descending order picks (D1, A5).
                        strSQL += " AND ((Datum=" & FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & " AND RingnummerText < '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "') OR Datum < " & FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & ")"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        ' The descending order inside the ROWNUM wrapper makes the first row the
                        ' nearest earlier key rather than the earliest key overall.
                        strSQL = "SELECT * FROM (" & strSQL & " ORDER BY Datum DESC,RingnummerText DESC) WHERE ROWNUM < 2"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Datum = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND ((Datum=" & FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & " AND RingnummerText < '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "') OR Datum < " & FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & ")"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Datum DESC,RingnummerText DESC LIMIT 1"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Datum = #1900-1-1#
                        strSQL = "SELECT TOP (1) Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND ((Datum=" & FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & " AND RingnummerText < '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "') OR Datum < " & FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & ")"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Datum DESC,RingnummerText DESC"
                    Case Else
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Datum = #1900-1-1#
                        strSQL = "SELECT TOP 1 Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND ((Datum=" & FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & " AND RingnummerText < '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "') OR Datum < " & FormatDate(_Sort_Current_Datum, _App.Database.OLEDBConnection, False) & ")"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Datum DESC,RingnummerText DESC"
                End Select
                ' Nothing here means the current record is first in Beringungsdatum order under
                ' the active filter.
                ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                If ds.Tables(0).Rows.Count = 0 Then
                    Return Nothing
                Else
                    ret = New clsBirdBaseRingnummer(_App)
                    With ret
                        .Zentrale = NZ(ds.Tables(0).Rows(0)("Zentrale"), "")
                        .Ringserie = NZ(ds.Tables(0).Rows(0)("Ringserie"), "")
                        .Ringnummer = NZ(ds.Tables(0).Rows(0)("Ringnummer"), "")
                    End With
                    Return ret
                End If
            ' Same backward step on Date_Create; Current_Date_Create must still be kept in step by
            ' the caller.
            Case eBatBaseSortModus.Erfassungsdatum
                Select Case _App.Database.DBMS
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                        If _Sort_Current_Date_Create Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        ' Rows created on the same Date_Create as the current one come before it
                        ' only when their RingnummerText is smaller.
                        strSQL += " AND ((Date_Create=" & FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, False) & " AND RingnummerText < '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "') OR Date_Create < " & FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, False) & ")"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL = "SELECT * FROM (" & strSQL & " ORDER BY Date_Create DESC,RingnummerText DESC) WHERE ROWNUM < 2"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                        If _Sort_Current_Date_Create Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND ((Date_Create=" & FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, False) & " AND RingnummerText < '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "') OR Date_Create < " & FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, False) & ")"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Date_Create DESC,RingnummerText DESC LIMIT 1"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        If _Sort_Current_Date_Create Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT TOP (1) Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND ((Date_Create=" & FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, False) & " AND RingnummerText < '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "') OR Date_Create < " & FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, False) & ")"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Date_Create DESC,RingnummerText DESC"
                    Case Else
                        If _Sort_Current_Date_Create Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT TOP 1 Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND ((Date_Create=" & FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, False) & " AND RingnummerText < '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "') OR Date_Create < " & FormatDate(_Sort_Current_Date_Create, _App.Database.OLEDBConnection, False) & ")"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY Date_Create DESC,RingnummerText DESC"
                End Select
                ' The returned ring parts identify the previous record, but its Date_Create has to
                ' be supplied to Current_Date_Create separately before stepping again.
                ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                If ds.Tables(0).Rows.Count = 0 Then
                    Return Nothing
                Else
                    ret = New clsBirdBaseRingnummer(_App)
                    With ret
                        .Zentrale = NZ(ds.Tables(0).Rows(0)("Zentrale"), "")
                        .Ringserie = NZ(ds.Tables(0).Rows(0)("Ringserie"), "")
                        .Ringnummer = NZ(ds.Tables(0).Rows(0)("Ringnummer"), "")
                    End With
                    Return ret
                End If
            ' Ringnummer order backward: the largest RingnummerText below the current text, with
            ' no date involved.
            Case Else
                Select Case _App.Database.DBMS
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        ' From current text A5, with texts A1, A2, A5 and A7 present, the
                        ' candidates are A1 and A2, and the descending order returns A2.
                        strSQL += " AND RingnummerText < '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "'"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        ' The outer SELECT with ROWNUM < 2 keeps the first row of the descending
                        ' order, which is the nearest smaller ring text.
                        strSQL = "SELECT * FROM (" & strSQL & " ORDER BY RingnummerText DESC) WHERE ROWNUM < 2"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText < '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "'"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"
                        strSQL += " ORDER BY RingnummerText DESC LIMIT 1"
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT TOP (1) Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText < '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "'"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"

                        strSQL += " ORDER BY RingnummerText DESC"
                    Case Else
                        If _Sort_Current_Datum Is Nothing Then _Sort_Current_Date_Create = #1900-1-1#
                        strSQL = "SELECT TOP 1 Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,Datum AS Datum FROM tblDaten WHERE ID_FundTyp=" & 540
                        strSQL += " AND RingnummerText < '" & _Sort_Current_Ringnummer.ToString.Replace("'", "''") & "'"
                        strSQL += " AND RingnummerText IN ("
                        strSQL += "SELECT RingnummerText FROM tblDaten WHERE NOT Ringnummer IS NULL AND NOT Zentrale IS NULL AND NOT Ringserie IS NULL AND Ringnummer <> '' AND Zentrale <> '' AND Ringserie <> '' AND ID_AddIn=" & 14
                        If strAddWhere.Trim <> "" Then strSQL += " AND " & strAddWhere
                        strSQL += ")"

                        strSQL += " ORDER BY RingnummerText DESC"
                End Select
                ' Nothing means no qualifying row has a smaller RingnummerText than the current
                ' one.
                ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                If ds.Tables(0).Rows.Count = 0 Then
                    Return Nothing
                Else
                    ret = New clsBirdBaseRingnummer(_App)
                    With ret
                        .Zentrale = NZ(ds.Tables(0).Rows(0)("Zentrale"), "")
                        .Ringserie = NZ(ds.Tables(0).Rows(0)("Ringserie"), "")
                        .Ringnummer = NZ(ds.Tables(0).Rows(0)("Ringnummer"), "")
                    End With
                    Return ret
                End If
        End Select
    End Function
End Class
