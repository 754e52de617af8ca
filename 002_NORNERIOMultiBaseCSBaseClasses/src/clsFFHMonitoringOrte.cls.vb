' Models FFH monitoring places for one species. clsFFHMonitoringOrte lazily loads a list of place
' GUIDs, either the children of a parent place or all places of one place type filtered by
' species, and it creates a new clsFFHMonitoringOrt for each index read. Each clsFFHMonitoringOrt
' builds its queries from its application, species ID, mode and place GUID, and it lazily caches
' its clsOrt, its child collection, one clsFFHKBSItems and a table of yearly assessments. Changing
' any of those key properties discards the caches, so the next read reloads them. A place's
' ChildOrte passes the place's own GUID as parent, which is how the two classes nest.
Imports System.Text
Imports NORNERIO.Standard.Components

''' <summary>
''' One place of one species. Lazily built members are kept only until one of the four key
''' properties changes.
''' </summary>
Public Class clsFFHMonitoringOrt
    Private _App As clsApplication = Nothing
    Private _GUIDOrt As String = ""
    Private _Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.FFHMonitoring
    Private _ID_Art As Integer
    ''' <summary>
    ''' Cached for a single year only; see the default FFHKBSItems property.
    ''' </summary>
    Private _KBSItems As clsFFHKBSItems = Nothing
    Private _Ort As clsOrt = Nothing
    Private _ChildOrte As clsFFHMonitoringOrte = Nothing
    ''' <summary>
    ''' Holds every yearly row of the four overall-assessment groups for this place and species. It
    ''' is loaded on the first Standardbewertung call and disposed by ClearObjects.
    ''' </summary>
    Private _Standardbewertungen As DataTable = Nothing
    ''' <summary>
    ''' Each key setter calls ClearObjects, because the cached members were built from the old key
    ''' values.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ClearObjects()
        End Set
    End Property
    Public Property Mode As clsEnums.eFFHMode
        Get
            Return _Mode
        End Get
        Set(value As clsEnums.eFFHMode)
            _Mode = value
            ClearObjects()
        End Set
    End Property
    Public Property ID_Art As Integer
        Get
            Return _ID_Art
        End Get
        Set(value As Integer)
            _ID_Art = value
            ClearObjects()
        End Set
    End Property
    Public Property GUID_Ort As String
        Get
            Return _GUIDOrt
        End Get
        Set(value As String)
            _GUIDOrt = value
            ClearObjects()
        End Set
    End Property
    ''' <summary>
    ''' Built with this place's GUID as parent, so the collection lists the places GetChildOrte
    ''' finds below it rather than a species-wide list.
    ''' </summary>
    Public ReadOnly Property ChildOrte As clsFFHMonitoringOrte
        Get
            If _ChildOrte Is Nothing Then
                _ChildOrte = New clsFFHMonitoringOrte(_App, _ID_Art, _Mode, _GUIDOrt)
            End If
            Return _ChildOrte
        End Get
    End Property
    ''' <summary>
    ''' The instance lives until a key property changes.
    ''' </summary>
    Public ReadOnly Property Ort As clsOrt
        Get
            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, _GUIDOrt, False)
            End If
            Return _Ort
        End Get
    End Property
    ''' <summary>
    ''' True when tblDaten has at least one row for the given year and this species, at this place
    ''' or at any of its child places. Both DBMS branches send the same query.
    ''' </summary>
    Public ReadOnly Property HasNachweis(Jahr As Integer) As Boolean
        Get
            Dim Anz As Integer
            Dim AllGUIDs As String
            ' ChildOrte_All_GUIDs is evaluated twice. An empty result means only this place's own
            ' GUID is searched; for example, place A with children "B,C" gives "A,B,C".
            If Me.Ort.ChildOrte_All_GUIDs(False) <> "" Then
                AllGUIDs = _GUIDOrt & "," & Me.Ort.ChildOrte_All_GUIDs(False)
            Else
                AllGUIDs = _GUIDOrt
            End If
            Select Case _App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    Anz = clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT COUNT(*) AS Anzahl FROM tblDaten WHERE Jahr=" & Jahr & " AND ID_Art=" & _ID_Art & " AND GUID_Ort IN (" & clsGlobalFunctions.FormatGUID(AllGUIDs, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                Case Else
                    Anz = clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT COUNT(*) AS Anzahl FROM tblDaten WHERE Jahr=" & Jahr & " AND ID_Art=" & _ID_Art & " AND GUID_Ort IN (" & clsGlobalFunctions.FormatGUID(AllGUIDs, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            End Select
            If Anz > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the Reproduktion text of the highest ID_Wertigkeit recorded in tblDaten for the
    ''' year, this species and this place with its children. Returns an empty string when nothing is
    ''' found.
    ''' </summary>
    Public ReadOnly Property MaxReproduktion(Jahr As Integer) As String
        Get
            Dim Anz As Integer
            Dim AllGUIDs As String
            If Me.Ort.ChildOrte_All_GUIDs(False) <> "" Then
                AllGUIDs = _GUIDOrt & "," & Me.Ort.ChildOrte_All_GUIDs(False)
            Else
                AllGUIDs = _GUIDOrt
            End If
            Select Case _App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    ' The SQL Server branch upper-cases the GUID list before formatting it; the
                    ' other branch passes it unchanged.
                    Anz = clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT MAX(ID_Wertigkeit) FROM tblDaten INNER JOIN tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion WHERE Jahr=" & Jahr & " AND ID_Art=" & _ID_Art & " AND GUID_Ort IN (" & clsGlobalFunctions.FormatGUID(AllGUIDs.ToUpper, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                Case Else
                    Anz = clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT MAX(ID_Wertigkeit) FROM tblDaten INNER JOIN tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion WHERE Jahr=" & Jahr & " AND ID_Art=" & _ID_Art & " AND GUID_Ort IN (" & clsGlobalFunctions.FormatGUID(AllGUIDs, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            End Select
            ' NZ turns a NULL maximum, which the query yields when no row matches, into 0. So both
            ' no data and a maximum of 0 give an empty string.
            If Anz = 0 Then
                Return ""
            Else
                ' The text returned is the row whose ranking equals the highest ranking.
                Return CStr(clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Reproduktion", "tblReproduktion", "ID_Wertigkeit=" & Anz, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
            End If
        End Get
    End Property
    ''' <summary>
    ''' Condenses one group's yearly assessments over a period into one value. It keeps the year
    ''' with the lowest Bewertung_Total among the years that have an assessment GUID.
    ''' </summary>
    Public ReadOnly Property StandardbewertungPeriod(Period As Integer, ID_KBSGruppe As clsEnums.eKBSGruppe) As clsFFHStandardBewertung
        Get
            Dim StdBewPeriod As New clsFFHStandardBewertung
            Dim StdBew As clsFFHStandardBewertung
            Dim J As Integer
            Dim StartJahr As Integer
            Dim EndeJahr As Integer
            Dim Changed As Boolean = False

            ' The year range comes from the period number. If the start year is after the end
            ' year, the loop does not run and the blank result is returned.
            StartJahr = Application.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(Period)
            EndeJahr = Application.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(Period)

            With StdBewPeriod
                .Bewertung_Auto = 0
                .Bewertung_Gutachterlich = 0
                .GUID_Bewertung = ""
                .GUID_User = ""
                .Wert = ""
            End With

            For J = StartJahr To EndeJahr
                Changed = False
                StdBew = Me.Standardbewertung(J, ID_KBSGruppe)
                ' Until a year with an assessment GUID has been copied, every year is copied,
                ' blank ones included. After that, a year replaces the result only if it has a
                ' GUID and a strictly lower total, so ties keep the earlier year. Example: 2019
                ' blank, 2020 total 2 and 2021 total 1 give 2021; if 2021 had total 2, the result
                ' would stay 2020.
                If StdBewPeriod.GUID_Bewertung = "" Then
                    Changed = True
                Else
                    If StdBew.Bewertung_Total < StdBewPeriod.Bewertung_Total Then
                        If StdBew.GUID_Bewertung <> "" Then
                            Changed = True
                        End If
                    End If
                End If
                If Changed Then
                    With StdBewPeriod
                        .Bewertung_Auto = StdBew.Bewertung_Auto
                        .Bewertung_Gutachterlich = StdBew.Bewertung_Gutachterlich
                        .GUID_Bewertung = StdBew.GUID_Bewertung
                        .GUID_User = StdBew.GUID_User
                        .Wert = StdBew.Wert
                    End With
                End If
            Next

            Return StdBewPeriod
        End Get
    End Property
    ''' <summary>
    ''' Looks up one group's assessment for one year. Returns a blank object with zeros and empty
    ''' strings when nothing matches.
    ''' </summary>
    Public ReadOnly Property Standardbewertung(Jahr As Integer, ID_KBSGruppe As clsEnums.eKBSGruppe) As clsFFHStandardBewertung
        Get
            Dim ID_KBS As Integer
            Dim StdBew As New clsFFHStandardBewertung
            Dim qString As String
            Dim dRows() As DataRow
            Dim all As New StringBuilder

            ' The first call loads the rows for all years of the four overall-assessment groups at
            ' once, and later calls filter the cached table in memory. A group outside these four
            ' finds no rows.
            If _Standardbewertungen Is Nothing Then
                all.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen) & ",")
                all.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat) & ",")
                all.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population) & ",")
                all.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Jahr))
                Select Case _App.Database.DBMS
                    Case Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        ' SQL Server compares upper-cased GUIDs on both sides. Only rows with
                        ' Flag_Zeitraum=0 are loaded in either branch.
                        qString = "SELECT GUID_Bewertung AS GUID_Bewertung, Bewertung AS Bewertung, Bewertung_Gutachterlich AS Bewertung_Gutachterlich, Wert AS Wert, GUID_User AS GUID_User, Jahr AS Jahr, ID_KBS AS ID_KBS FROM tblFFHBewertung WHERE UPPER(GUID_Ort)=" & clsGlobalFunctions.FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True).ToUpper & " AND ID_Art=" & _ID_Art & " AND ID_KBS IN (" & all.ToString & ") AND Flag_Zeitraum=0"
                    Case Else
                        qString = "SELECT GUID_Bewertung AS GUID_Bewertung, Bewertung AS Bewertung, Bewertung_Gutachterlich AS Bewertung_Gutachterlich, Wert AS Wert, GUID_User AS GUID_User, Jahr AS Jahr, ID_KBS AS ID_KBS FROM tblFFHBewertung WHERE GUID_Ort=" & clsGlobalFunctions.FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True) & " AND ID_Art=" & _ID_Art & " AND ID_KBS IN (" & all.ToString & ") AND Flag_Zeitraum=0"
                End Select
                _Standardbewertungen = Application.Database.GetDataset(qString).Tables(0)
            End If

            With StdBew
                .Bewertung_Auto = 0
                .Bewertung_Gutachterlich = 0
                .GUID_Bewertung = ""
                .GUID_User = ""
                .Wert = ""
            End With

            If _Standardbewertungen Is Nothing Then Return StdBew

            ID_KBS = _App.NetObjects.Functions.GetIDKBS(ID_KBSGruppe)

            ' If several rows share the same year and group, only the first row returned by Select
            ' is used.
            dRows = _Standardbewertungen.Select("Jahr=" & Jahr & " AND ID_KBS=" & ID_KBS)
            If dRows.Length = 0 Then Return StdBew

            With StdBew
                .Bewertung_Auto = clsGlobalFunctions.NZ(dRows(0).Item("Bewertung"), 0)
                .Bewertung_Gutachterlich = clsGlobalFunctions.NZ(dRows(0).Item("Bewertung_Gutachterlich"), 0)
                ' The GUID columns are converted with ToString before NZ, so a DBNull becomes an
                ' empty string.
                .GUID_Bewertung = clsGlobalFunctions.NZ(dRows(0).Item("GUID_Bewertung").ToString, "")
                .Wert = clsGlobalFunctions.NZ(dRows(0).Item("Wert"), "")
                .GUID_User = clsGlobalFunctions.NZ(dRows(0).Item("GUID_User").ToString, "")
            End With

            Return StdBew
        End Get
    End Property
    ''' <summary>
    ''' Keeps one clsFFHKBSItems for the most recently requested year. Asking for a different year
    ''' replaces it, so alternating between two years rebuilds it on every read.
    ''' </summary>
    Default Public ReadOnly Property FFHKBSItems(Jahr As Integer) As clsFFHKBSItems
        Get
            If _KBSItems Is Nothing Then
                _KBSItems = New clsFFHKBSItems(_App, _GUIDOrt, _ID_Art, Jahr)
            ElseIf _KBSItems.Jahr <> Jahr Then
                _KBSItems = New clsFFHKBSItems(_App, _GUIDOrt, _ID_Art, Jahr)
            End If
            Return _KBSItems
        End Get
    End Property

    Public Sub New(Application As clsApplication, ID_Art As Integer, Mode As clsEnums.eFFHMode, GUID_Ort As String)
        _App = Application
        _GUIDOrt = GUID_Ort
        _ID_Art = ID_Art
        _Mode = Mode
        ClearObjects()
    End Sub
    ''' <summary>
    ''' Resets every lazily built member. The assessment table is disposed before its reference is
    ''' dropped.
    ''' </summary>
    Private Sub ClearObjects()
        _KBSItems = Nothing
        _Ort = Nothing
        _ChildOrte = Nothing
        If Not _Standardbewertungen Is Nothing Then
            _Standardbewertungen.Dispose()
            _Standardbewertungen = Nothing
        End If
    End Sub
End Class
''' <summary>
''' Lazy list of place GUIDs. Count and Item load it on first use, and every key setter discards it.
''' </summary>
Public Class clsFFHMonitoringOrte
    Private _App As clsApplication = Nothing
    Private _ID_Art As Integer = 0
    ''' <summary>
    ''' Not used by FillData when a parent GUID is set; the parent constructor sets it to False.
    ''' </summary>
    Private _IsOnlyArtUGs As Boolean = True
    Private _GUID_Ort_Parent As String = ""
    Private _Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.FFHMonitoring
    ''' <summary>
    ''' Nothing means not yet loaded; an empty list means loaded with no places.
    ''' </summary>
    Private _GUID_UGs As List(Of String) = Nothing
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ClearData()
        End Set
    End Property
    Public Property ID_Art As Integer
        Get
            Return _ID_Art
        End Get
        Set(value As Integer)
            _ID_Art = value
            ClearData()
        End Set
    End Property
    Public Property Mode As clsEnums.eFFHMode
        Get
            Return _Mode
        End Get
        Set(value As clsEnums.eFFHMode)
            _Mode = value
            ClearData()
        End Set
    End Property
    Public Property IsOnlyArtUGs As Boolean
        Get
            Return _IsOnlyArtUGs
        End Get
        Set(value As Boolean)
            _IsOnlyArtUGs = value
            ClearData()
        End Set
    End Property
    Public ReadOnly Property Count As Integer
        Get
            If _GUID_UGs Is Nothing Then FillData()
            Return _GUID_UGs.Count
        End Get
    End Property
    Public Property GUID_Ort_Parent As String
        Get
            Return _GUID_Ort_Parent
        End Get
        Set(value As String)
            ' The value is trimmed, so it must not be Nothing.
            _GUID_Ort_Parent = value.Trim
            ClearData()
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing for an index out of range. Otherwise it creates a new clsFFHMonitoringOrt on
    ''' every call, so two reads of the same index do not share cached data.
    ''' </summary>
    Default Public ReadOnly Property Item(Index As Integer) As clsFFHMonitoringOrt
        Get
            Dim GUID_Ort As String
            If _GUID_UGs Is Nothing Then FillData()

            If Index < 0 Then
                Return Nothing
            ElseIf Index >= Count Then
                Return Nothing
            Else
                GUID_Ort = _GUID_UGs(Index)
                If GUID_Ort.Trim <> "" Then
                    Return New clsFFHMonitoringOrt(_App, _ID_Art, _Mode, GUID_Ort)
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Species-wide list with no parent. IsOnlyArtUGs chooses between places of this species and
    ''' places of any species.
    ''' </summary>
    Public Sub New(Application As clsApplication, ID_Art As Integer, Mode As clsEnums.eFFHMode, IsOnlyArtUGs As Boolean)
        _App = Application
        _ID_Art = ID_Art
        _Mode = Mode
        _IsOnlyArtUGs = IsOnlyArtUGs
        _GUID_Ort_Parent = ""
        ClearData()
    End Sub
    ''' <summary>
    ''' Child list: the parent GUID decides which places are listed, and IsOnlyArtUGs is forced to
    ''' False. Passing a String as fourth argument selects this overload.
    ''' </summary>
    Public Sub New(Application As clsApplication, ID_Art As Integer, Mode As clsEnums.eFFHMode, ParentGUIDOrt As String)
        _App = Application
        _ID_Art = ID_Art
        _Mode = Mode
        _IsOnlyArtUGs = False
        _GUID_Ort_Parent = ParentGUIDOrt
        ClearData()
    End Sub

    ''' <summary>
    ''' The list is created before the guards. With no connection or ID_Art 0 it stays empty, and
    ''' Count returns 0 without retrying until a key setter clears it.
    ''' </summary>
    Private Function FillData() As Boolean
        Dim Ds As DataSet
        Dim GUID_Ort As String
        Dim Tn As String
        _GUID_UGs = New List(Of String)
        If _App.Database.OLEDBConnection Is Nothing Then Return False
        If _ID_Art = 0 Then Return False

        ' With a parent, the list is the comma-separated result of GetChildOrte restricted to
        ' place type 13, with entries trimmed and blanks dropped. Mode is not used in this branch.
        If Not clsGlobalFunctions.GUID_Empty(_GUID_Ort_Parent) Then
            Dim cOrte As String
            Dim vOrte() As String
            cOrte = _App.NetObjects.Functions.GetChildOrte(_GUID_Ort_Parent, _App, "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (13))", False)

            vOrte = cOrte.Split(","c)
            For Each GUID_Ort In vOrte
                If GUID_Ort.Trim <> "" Then _GUID_UGs.Add(GUID_Ort.Trim)
            Next
        Else
            ' Without a parent, FFHManagement mode selects places of type 44 and every other mode
            ' selects type 12, leaving out rows with Flag_Deleted set. IsOnlyArtUGs limits them to
            ' ID_Art_FFH_BfN equal to this species; otherwise any nonzero value qualifies.
            Select Case Mode
                Case clsEnums.eFFHMode.FFHManagement
                    If _IsOnlyArtUGs Then
                        Ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (44)) AND ID_Art_FFH_BfN=" & _ID_Art, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Else
                        Ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (44)) AND ID_Art_FFH_BfN <> 0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    End If
                Case Else
                    If _IsOnlyArtUGs Then
                        Ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12)) AND ID_Art_FFH_BfN=" & _ID_Art, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Else
                        Ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12)) AND ID_Art_FFH_BfN <> 0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    End If
            End Select

            ' Null or blank GUIDs are skipped and the rest are trimmed, so every stored GUID is
            ' non-blank.
            For Each R As DataRow In Ds.Tables(0).Rows
                Tn = clsGlobalFunctions.NZ(R.Item("GUID_Ort"), "").ToString
                If Tn.Trim <> "" Then
                    _GUID_UGs.Add(Tn.Trim)
                End If
            Next
        End If
        Return True
    End Function
    ''' <summary>
    ''' Only drops the list; the next Count or Item call reloads it.
    ''' </summary>
    Private Sub ClearData()
        _GUID_UGs = Nothing
    End Sub
End Class
