' Lists survey areas for one LRT id and mode, and reads their assessment data from
' tblFFHLRTBewertung. clsFFHLRTMonitoring holds the selection and lazily builds
' clsFFHLRTMonitoringOrte collections. A collection loads its area GUIDs on the first Count or
' Item read and caches LRT area values per area and year. Item hands out clsFFHLRTMonitoringOrt
' objects, which in turn lazily load their place, child areas, KBS items for one year and cached
' overall assessments. Every property setter in all three classes drops the cached objects, so the
' next read reloads them with the new values.
Option Explicit On
Imports NORNERIO.Standard.Components
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.Standard.BaseClasses.Enums
Imports DevExpress.XtraPrinting
Imports NORNERIO.Standard.BaseClasses
Imports System.Transactions

''' <summary>
''' Holds the selection (application, LRT id, mode, year) and serves two area collections, each
''' created on first read and dropped whenever any setter runs.
''' </summary>
Public Class clsFFHLRTMonitoring

#Region "Private variables"

    Private _App As clsApplication = Nothing
    Private _ID_LRT As Integer = 0
    ''' <summary>
    ''' Set to 0 by the constructor; it is not handed to the collections, yet setting it still drops
    ''' them.
    ''' </summary>
    Private _Jahr As Integer = 0
    Private _Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.FFHMonitoring

    ''' <summary>
    ''' Cached collection built with IsOnlyLRTUGs = True, so it holds only areas whose
    ''' ID_LRT_FFH_BfN equals _ID_LRT.
    ''' </summary>
    Private _FFHUGsLRT As clsFFHLRTMonitoringOrte = Nothing
    ''' <summary>
    ''' Cached collection built with IsOnlyLRTUGs = False, so it holds every non-deleted area of the
    ''' mode's type with a nonzero LRT id.
    ''' </summary>
    Private _FFHUGsAll As clsFFHLRTMonitoringOrte = Nothing

#End Region

#Region "Properties"

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ' Clearing here makes the next FFHUGs_LRT or FFHUGs_All read rebuild against the new
            ' value.
            ClearObjects()
        End Set
    End Property

    Public Property Mode() As clsEnums.eFFHMode
        Get
            Return _Mode
        End Get
        Set(ByVal value As clsEnums.eFFHMode)
            _Mode = value
            ClearObjects()
        End Set
    End Property

    Public Property ID_LRT() As Integer
        Get
            Return _ID_LRT
        End Get
        Set(ByVal value As Integer)
            _ID_LRT = value
            ClearObjects()
        End Set
    End Property

    Public Property Jahr() As Integer
        Get
            Return _Jahr
        End Get
        Set(value As Integer)
            _Jahr = value
            ClearObjects()
        End Set
    End Property

    Public ReadOnly Property FFHUGs_LRT() As clsFFHLRTMonitoringOrte
        Get
            ' Compares the database path seen through the cached collection's application with the
            ' current application's path; on a mismatch both caches are dropped so the collection
            ' is rebuilt.
            If Not _FFHUGsLRT Is Nothing AndAlso _FFHUGsLRT.Application.Database.DataBasePath <> _App.Database.DataBasePath Then
                ClearObjects()
            End If
            ' Creating the collection does not query anything; its GUID list is loaded on its
            ' first Count or Item read.
            If _FFHUGsLRT Is Nothing Then _FFHUGsLRT = New clsFFHLRTMonitoringOrte(_App, _ID_LRT, _Mode, True)

            Return _FFHUGsLRT
        End Get
    End Property

    Public ReadOnly Property FFHUGs_All() As clsFFHLRTMonitoringOrte
        Get
            ' Same database path check as FFHUGs_LRT; a mismatch drops both cached collections,
            ' not only this one.
            If Not _FFHUGsAll Is Nothing AndAlso _FFHUGsAll.Application.Database.DataBasePath <> _App.Database.DataBasePath Then
                ClearObjects()
            End If
            If _FFHUGsAll Is Nothing Then _FFHUGsAll = New clsFFHLRTMonitoringOrte(_App, _ID_LRT, _Mode, False)

            Return _FFHUGsAll
        End Get
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' No database access happens here; the year starts at 0 and the collections are built on first
    ''' read.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal ID_LRT As Integer, ByVal Mode As clsEnums.eFFHMode)

        _App = Application
        _ID_LRT = ID_LRT
        _Mode = Mode
        _Jahr = 0

        ClearObjects()
    End Sub

#End Region
#Region "Private functions"

    ''' <summary>
    ''' Only dereferences the two collections; nothing is disposed.
    ''' </summary>
    Private Sub ClearObjects()
        _FFHUGsLRT = Nothing : _FFHUGsAll = Nothing

    End Sub


#End Region

End Class
''' <summary>
''' One area identified by its GUID within an LRT and mode; its place, child areas, KBS items and
''' overall assessments are each loaded on first read and dropped by any setter.
''' </summary>
Public Class clsFFHLRTMonitoringOrt

#Region "Private variables"

    Private _GUIDOrt As String = ""
    Private _Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.FFHMonitoring
    Private _ID_LRT As Integer
    Private _App As clsApplication

    Private _KBSItems As clsFFHKBSLRTItems = Nothing
    Private _Ort As clsOrt = Nothing
    Private _ChildOrte As clsFFHLRTMonitoringOrte = Nothing
    ''' <summary>
    ''' Holds the rows of tblFFHLRTBewertung for this area and LRT in the four overall assessment
    ''' groups, for every year; later calls only filter it in memory.
    ''' </summary>
    Private _Standardbewertungen As DataTable = Nothing
#End Region

#Region "Properties"

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ClearObjects()
        End Set
    End Property

    Public Property Mode() As clsEnums.eFFHMode
        Get
            Return _Mode
        End Get
        Set(ByVal value As clsEnums.eFFHMode)
            _Mode = value
            ClearObjects()
        End Set
    End Property

    Public Property ID_LRT() As Integer
        Get
            Return _ID_LRT
        End Get
        Set(ByVal value As Integer)
            _ID_LRT = value
            ClearObjects()
        End Set
    End Property


    Public Property GUID_Ort() As String
        Get
            Return _GUIDOrt
        End Get
        Set(ByVal value As String)
            _GUIDOrt = value
            ClearObjects()
        End Set
    End Property

    Public ReadOnly Property ChildOrte() As clsFFHLRTMonitoringOrte
        Get
            If _ChildOrte Is Nothing Then
                ' Passing the area's GUID as a String selects the collection constructor that
                ' loads child areas through GetChildOrte instead of the LRT query.
                _ChildOrte = New clsFFHLRTMonitoringOrte(_App, _ID_LRT, _Mode, _GUIDOrt)
            End If
            Return _ChildOrte
        End Get
    End Property

    Public ReadOnly Property Ort() As clsOrt
        Get
            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, _GUIDOrt, False)
            End If
            Return _Ort
        End Get
    End Property


    ''' <summary>
    ''' Only one year's items are kept: a request for another year replaces them, so reading 2019,
    ''' 2019, then 2020 builds the items twice.
    ''' </summary>
    Default Public ReadOnly Property FFHKBSLRTItems(ByVal Jahr As Integer) As clsFFHKBSLRTItems
        Get
            If _KBSItems Is Nothing Then
                _KBSItems = New clsFFHKBSLRTItems(_App, _GUIDOrt, _ID_LRT, Jahr)
            ElseIf Not _KBSItems.Jahr = Jahr Then
                _KBSItems = New clsFFHKBSLRTItems(_App, _GUIDOrt, _ID_LRT, Jahr)
            End If
            Return _KBSItems
        End Get
    End Property

    Public ReadOnly Property StandardbewertungPeriod(ByVal Period As Integer, ByVal ID_KBSLRTGruppe As clsEnums.eKBSLRTGruppe) As clsFFHStandardBewertung
        Get
            Dim FFHStandardBewertung As New clsFFHStandardBewertung
            ' Turns the period number into its end year through the application function, then
            ' delegates to Standardbewertung for that year and group.
            Dim Jahr As Integer = Application.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(Period)

            FFHStandardBewertung = Standardbewertung(Jahr, ID_KBSLRTGruppe)
            Return FFHStandardBewertung
        End Get
    End Property
    ''' <summary>
    ''' The first call loads all years of the four overall groups at once; each call then filters
    ''' that table by year and group. A group whose KBS id is not among the four finds no rows and
    ''' gets the defaults.
    ''' </summary>
    Public ReadOnly Property Standardbewertung(ByVal Jahr As Integer, ByVal ID_KBSLRTGruppe As clsEnums.eKBSLRTGruppe) As clsFFHStandardBewertung
        Get
            Dim cmdText As String
            Dim ID_KBSLRT As Integer
            Dim FFHStandardBewertung As New clsFFHStandardBewertung
            Dim Rows() As DataRow
            Dim ID_KBSLRTs As New StringBuilder
            If _Standardbewertungen Is Nothing Then

                ' Builds the IN list from the four group ids, with commas between them only; ids
                ' 1, 2, 3 and 4 would give "1,2,3,4".
                ID_KBSLRTs.Append(_App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen) & ",")
                ID_KBSLRTs.Append(_App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar) & ",")
                ID_KBSLRTs.Append(_App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen) & ",")
                ID_KBSLRTs.Append(_App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr))

                ' On Oracle both the GUID column and the formatted literal are upper-cased, so the
                ' match ignores case; other systems compare the GUID as stored.
                Select Case _App.Database.DBMS
                    Case eDBMS.eOracle
                        cmdText = "SELECT GUID_Bewertung AS GUID_Bewertung, Bewertung AS Bewertung, Bewertung_Gutachterlich AS Bewertung_Gutachterlich, Wert AS Wert, GUID_User AS GUID_User, Jahr AS Jahr, ID_KBSLRT AS ID_KBSLRT " & _
                            "FROM tblFFHLRTBewertung " & _
                            "WHERE UPPER(GUID_Ort)=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True).ToUpper & " AND ID_LRT=" & _ID_LRT & " AND ID_KBSLRT IN (" & ID_KBSLRTs.ToString & ")"
                    Case Else
                        cmdText = "SELECT GUID_Bewertung AS GUID_Bewertung, Bewertung AS Bewertung, Bewertung_Gutachterlich AS Bewertung_Gutachterlich, Wert AS Wert, GUID_User AS GUID_User, Jahr AS Jahr, ID_KBSLRT AS ID_KBSLRT " & _
                            "FROM tblFFHLRTBewertung " & _
                            "WHERE GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True) & " AND ID_LRT=" & _ID_LRT & " AND ID_KBSLRT IN (" & ID_KBSLRTs.ToString & ")"
                End Select

                ' Only the first table of the result is kept; it stays cached until ClearObjects
                ' disposes it.
                _Standardbewertungen = _App.Database.GetDataset(cmdText).Tables(0)
            End If
            ' These zeros and empty strings are what the caller receives when no matching row
            ' exists.
            With FFHStandardBewertung
                .Bewertung_Auto = 0
                .Bewertung_Gutachterlich = 0
                .GUID_Bewertung = ""
                .GUID_User = ""
                .Wert = ""
            End With
            If _Standardbewertungen Is Nothing Then
                Return FFHStandardBewertung
            Else
                ID_KBSLRT = _App.NetObjects.Functions.GetIDKBSLRT(ID_KBSLRTGruppe)
                ' DataTable.Select filters on year and KBS id; if several rows match, only the
                ' first one is used.
                Rows = _Standardbewertungen.Select("Jahr=" & Jahr & " AND ID_KBSLRT=" & ID_KBSLRT)
                If Rows.Length = 0 Then
                    Return FFHStandardBewertung
                Else
                    With FFHStandardBewertung
                        ' NZ turns a database null into the given default before conversion; the
                        ' Bewertung column fills Bewertung_Auto.
                        .Bewertung_Auto = CInt(Standard.Components.clsGlobalFunctions.NZ(Rows(0)("Bewertung"), 0))
                        .Bewertung_Gutachterlich = CInt(Standard.Components.clsGlobalFunctions.NZ(Rows(0)("Bewertung_Gutachterlich"), 0))
                        .GUID_Bewertung = CStr(Standard.Components.clsGlobalFunctions.NZ(Rows(0)("GUID_Bewertung").ToString, ""))
                        .Wert = CStr(Standard.Components.clsGlobalFunctions.NZ(Rows(0)("Wert"), ""))
                        .GUID_User = CStr(Standard.Components.clsGlobalFunctions.NZ(Rows(0)("GUID_User").ToString, ""))
                    End With
                    Return FFHStandardBewertung

                End If
            End If
        End Get
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Nothing is loaded here; every related object is built on first access.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal ID_LRT As Integer, ByVal Mode As clsEnums.eFFHMode, ByVal GUID_Ort As String)

        _App = Application
        _GUIDOrt = GUID_Ort
        _ID_LRT = ID_LRT
        _Mode = Mode

        ClearObjects()
    End Sub

#End Region

#Region "Private functions"

    ''' <summary>
    ''' The cached assessment table is disposed as well as dereferenced, so it is requeried on the
    ''' next Standardbewertung call.
    ''' </summary>
    Private Sub ClearObjects()
        _KBSItems = Nothing
        _Ort = Nothing
        _ChildOrte = Nothing
        If _Standardbewertungen Is Nothing = False Then
            _Standardbewertungen.Dispose()
            _Standardbewertungen = Nothing
        End If
    End Sub


#End Region

End Class
''' <summary>
''' Lazily loaded list of area GUIDs, chosen either as children of a parent area or by LRT id and
''' mode, plus a cache of LRT area values for those areas.
''' </summary>
Public Class clsFFHLRTMonitoringOrte

#Region "Private variables"

    Private _App As clsApplication = Nothing
    Private _ID_LRT As Integer = 0
    Private _IsOnlyLRTUGs As Boolean = True
    Private _GUID_Ort_Parent As String = ""
    Private _Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.FFHMonitoring
    ''' <summary>
    ''' Key is the standardised GUID, a hyphen and the year, e.g. "&lt;guid&gt;-2018"; the value is
    ''' the Wert_Double area for that area and year.
    ''' </summary>
    Private _LRTArea As New Dictionary(Of String, Double) 'LRTArea(Orte.GUID_Ort-Jahr) = Wert_Double
    ''' <summary>
    ''' Nothing means not loaded yet; Count and Item call FillData in that case.
    ''' </summary>
    Private _GUID_UGs As List(Of String) = Nothing
#End Region

#Region "Properties"

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ClearData()
        End Set
    End Property

    Public Property ID_LRT() As Integer
        Get
            Return _ID_LRT
        End Get
        Set(ByVal value As Integer)
            _ID_LRT = value
            ClearData()
        End Set
    End Property
    Public Property Mode() As clsEnums.eFFHMode
        Get
            Return _Mode
        End Get
        Set(ByVal value As clsEnums.eFFHMode)
            _Mode = value
            ClearData()
        End Set
    End Property

    Public Property IsOnlyLRTUGs() As Boolean
        Get
            Return _IsOnlyLRTUGs
        End Get
        Set(ByVal value As Boolean)
            _IsOnlyLRTUGs = value
            ClearData()
        End Set
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            If _GUID_UGs Is Nothing Then FillData()
            Return _GUID_UGs.Count
        End Get
    End Property
    Public Property GUID_Ort_Parent() As String
        Get
            Return _GUID_Ort_Parent
        End Get
        Set(ByVal value As String)
            ' Trimmed before storing; when GUID_Empty reports the parent as empty, FillData uses
            ' the LRT query instead of the child lookup.
            _GUID_Ort_Parent = value.Trim
            ClearData()
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing for an index outside 0 to Count - 1 or for a blank GUID; each call builds a
    ''' new area object, so two reads of the same index share no cached data.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As clsFFHLRTMonitoringOrt
        Get
            Dim GUIDOrt As String

            If _GUID_UGs Is Nothing Then FillData()
            If Index < 0 OrElse Index >= Count Then Return Nothing
            GUIDOrt = _GUID_UGs.Item(Index)
            If GUIDOrt.Trim = "" Then
                Return Nothing
            Else
                Return New clsFFHLRTMonitoringOrt(_App, _ID_LRT, _Mode, GUIDOrt)
            End If
        End Get
    End Property
#End Region

#Region "Constructor"

    ''' <summary>
    ''' The Boolean last argument selects this overload; with no parent, FillData selects areas by
    ''' LRT id and mode.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal ID_LRT As Integer, ByVal Mode As clsEnums.eFFHMode, ByVal IsOnlyLRTUGs As Boolean)

        _App = Application
        _ID_LRT = ID_LRT
        _Mode = Mode
        _IsOnlyLRTUGs = IsOnlyLRTUGs
        _GUID_Ort_Parent = ""
        ClearData()
    End Sub


    Public Sub New(ByVal Application As clsApplication, ByVal ID_LRT As Integer, ByVal Mode As clsEnums.eFFHMode, ByVal ParentGUIDOrt As String)

        _App = Application
        _ID_LRT = ID_LRT
        _Mode = Mode
        ' Child collections never apply the LRT equality filter; the parent GUID alone decides
        ' which areas are listed.
        _IsOnlyLRTUGs = False
        _GUID_Ort_Parent = ParentGUIDOrt
        ClearData()
    End Sub

#End Region

#Region "Private functions"

    ''' <summary>
    ''' Returns False and leaves an empty list when there is no connection or the LRT id is 0; Count
    ''' is then 0, and the list is not reloaded until ClearData runs.
    ''' </summary>
    Private Function FillData() As Boolean
        Dim ds As DataSet = Nothing
        Dim GUID_Ort As String
        Dim lst As String
        Dim Orte() As String
        Dim sb As New StringBuilder

        _GUID_UGs = New List(Of String)
        If _App.Database.OLEDBConnection Is Nothing Then
            Return False
        ElseIf _ID_LRT = 0 Then
            Return False
        Else
            If GUID_Empty(_GUID_Ort_Parent) = False Then
                ' The child lookup returns one comma-separated string restricted by a subquery on
                ' tblGeometrieOrtstypen; it is split, each part is trimmed and blank parts are
                ' dropped.
                lst = _App.NetObjects.Functions.GetChildOrte(_GUID_Ort_Parent, _App, "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (13))", False)
                Orte = lst.Split(","c)
                For Each ort As String In Orte
                    If ort.Trim <> "" Then _GUID_UGs.Add(ort.Trim)
                Next
            Else
                ' Management mode and all other modes differ only in the Ortstyp id of the
                ' subquery; within each, IsOnlyLRTUGs chooses equality with _ID_LRT or any nonzero
                ' LRT id.
                Select Case Mode
                    Case clsEnums.eFFHMode.FFHManagement
                        If _IsOnlyLRTUGs = True Then
                            ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (" & 44 & _
                                                                   ")) AND ID_LRT_FFH_BfN=" & _ID_LRT, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        Else
                            ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (" & 44 & _
                                                                  ")) AND ID_LRT_FFH_BfN <> 0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        End If
                    Case Else
                        If _IsOnlyLRTUGs = True Then
                            ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (" & 12 & _
                                                                   ")) AND ID_LRT_FFH_BfN=" & _ID_LRT, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        Else
                            ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (" & 12 & _
                                                                  ")) AND ID_LRT_FFH_BfN <> 0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        End If
                End Select
                ' On this path ds is always assigned by one of the four queries above.
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    GUID_Ort = NZ(ds.Tables(0).Rows(i).Item("GUID_Ort"), "").ToString
                    If GUID_Ort.Trim <> "" Then _GUID_UGs.Add(GUID_Ort.Trim)
                Next
            End If
            ' On the child path ds stays Nothing, so only a query result is disposed here.
            If ds Is Nothing = False Then
                ds.Dispose() : ds = Nothing
            End If

            '_GUID_UGs enthält jetzt alle möglichen oder ausgewählten UGs
            _LRTArea.Clear()
            ' Formatted GUIDs are collected into an IN list that is sent when its length passes
            ' MaxQueryLength or at the last GUID. The length is checked after appending: with a
            ' limit of 100 and 40-character GUIDs, the third GUID brings the list to 122
            ' characters, and that list is sent. An empty GUID list sends no query.
            For i As Integer = 0 To _GUID_UGs.Count - 1
                If sb.Length > 0 Then sb.Append(",")
                sb.Append(FormatGUID(_GUID_UGs.Item(i), _App.Database.DBMS, ",", True))
                If sb.Length > _App.Database.MaxQueryLength OrElse i = _GUID_UGs.Count - 1 Then
                    ds = _App.Database.GetDataset("SELECT Wert_Double AS Wert_Double, Jahr AS Jahr, GUID_Ort AS GUID_Ort FROM tblFFHLRTBewertung WHERE GUID_Ort IN (" & sb.ToString & ") AND ID_KBSLRT=" & _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Zusatzinfo_LRT_Flaeche))
                    For Each Row As DataRow In ds.Tables(0).Rows
                        ' Rows with a null or zero area or year are skipped; when a key repeats,
                        ' the first row read is kept.
                        If NZ(Row.Item("Wert_Double"), 0) = 0 Then Continue For
                        If NZ(Row.Item("Jahr"), 0) = 0 Then Continue For
                        lst = CStr(FormatGUID_Std(NZ(Row.Item("GUID_Ort"), "").ToString) & "-" & NZ(Row.Item("Jahr"), 0))
                        If _LRTArea.ContainsKey(lst) Then Continue For
                        _LRTArea.Add(lst, CDbl(NZ(Row.Item("Wert_Double"), 0)))
                    Next
                    ' Clearing the builder starts the next batch without a leading comma, because
                    ' the comma is added only when the builder is not empty.
                    sb.Clear()
                End If
            Next
            Return True
        End If
    End Function
    ''' <summary>
    ''' Drops the GUID list and the area cache together, so both are rebuilt by the next FillData.
    ''' </summary>
    Private Sub ClearData()
        _GUID_UGs = Nothing
        _LRTArea.Clear()
    End Sub
#End Region

#Region "Public Function"
    ''' <summary>
    ''' Reads only the cache filled by FillData, so it returns 0 before the first Count or Item read
    ''' as well as for areas or years without a stored area. The key is built with the same
    ''' FormatGUID_Std formatting that FillData uses.
    ''' </summary>
    Public Function GetLRTArea(ByVal GUID_Ort As String, ByVal Jahr As Integer) As Double
        Dim lst As String = FormatGUID_Std(GUID_Ort) & "-" & Jahr

        If _LRTArea.ContainsKey(lst) Then
            Return _LRTArea.Item(lst)
        Else
            Return 0
        End If
    End Function
#End Region
End Class
