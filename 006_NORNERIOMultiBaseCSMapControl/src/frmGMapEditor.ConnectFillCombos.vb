' Sets up the editor form's tile cache connections and fills its drop-downs and statistics grid.
' The constructor builds the list of valid map providers first, because the layer drop-downs are
' filled from that list. Assigning Application opens the server cache over OLE DB and the local
' SQLite cache file, then refreshes the data. FillPropertys reads one open connection, preferring
' the server one, and lists tile counts and oldest and newest dates, overall and per map type.
' Most errors are swallowed or shown in the status label rather than raised.
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.DATA
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS

Partial Public Class frmGMapEditor
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    Public WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager

    ''' <summary>
    ''' Rows shown in the property grid; FillPropertys clears and refills this list on each call.
    ''' </summary>
    Private _PropertyItems As New clsPropertyGridItems()
    ''' <summary>
    ''' Starts as NoWork; nothing in this file changes it.
    ''' </summary>
    Private _WorkStatus As eWorkStatus = eWorkStatus.NoWork

    Public Property Application() As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Application = _App
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            ' A Nothing value is ignored, so the previous application, its connections and the
            ' shown data stay as they were.
            If value Is Nothing Then Exit Property
            _App = value
            ' Me.KryptonManager = _App.System.KryptonManager (002 clsApplication_System carries no KryptonManager)
            ' Connections are built before RefreshData, so the refresh sees the current sources.
            ConnectDatabase()
            RefreshData()
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' An empty text hides the status label until a message arrives.
        ShowStatus("")
        ' Must run before FillCombos, whose layer lists are built from _ValidMaps. If the order
        ' were reversed, the loop over a Nothing collection would throw, the error would be
        ' swallowed, and the layer lists would stay empty.
        InsertValidMaps()
        FillCombos()
        pgrStatus.Visible = False
    End Sub

    ''' <summary>
    ''' Opens the server cache over OLE DB and the local SQLite cache file, each only when its
    ''' setting is not blank. Mono has no OLE DB: its OleDbConnection constructor throws, and the
    ''' finaliser of that half-made object throws again and ends the program. Under Mono the server
    ''' cache is therefore left out and the form uses the local cache file.
    ''' </summary>
    Private Sub ConnectDatabase()
        ' Any failure outside the inner Open, such as a missing parameter, is swallowed without a
        ' message, and the connection fields may then keep their earlier values.
        Try
            If Application.Parameter.ConnectionStringWebTileServer.Value.Trim <> "" AndAlso Type.GetType("Mono.Runtime") Is Nothing Then
                _OLEDBConnectionGMAP = New System.Data.OleDb.OleDbConnection
                ' String.Replace is case-sensitive, so only this exact text is rewritten: "Data
                ' Source=srv;Integrated Security=True" becomes "Provider=SQLOLEDB.1;Persist
                ' Security Info=False;Data Source=srv;Integrated Security=SSPI".
                _OLEDBConnectionGMAP.ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;" & _
                                                        Application.Parameter.ConnectionStringWebTileServer.Value.Replace("Integrated Security=True", "Integrated Security=SSPI")
                Try
                    _OLEDBConnectionGMAP.Open()
                Catch ex As System.Exception
                    ' A connection that fails to open is disposed and cleared, so FillPropertys
                    ' treats the server cache as absent and falls back to the local file if that
                    ' is open. The reason is shown in the status label.
                    _OLEDBConnectionGMAP.Dispose()
                    _OLEDBConnectionGMAP = Nothing
                    ShowStatus(ex.Message)
                End Try
            Else
                _OLEDBConnectionGMAP = Nothing
            End If

            If Application.Parameter.WebTileFileCache.Value.Trim <> "" Then
                ' The setting is a folder written without a closing separator (its default and the
                ' folder choice), so the cache file "TileDBv5\en\Data.gmdb" is joined with one:
                ' "C:\Cache" gives "C:\Cache\TileDBv5\en\Data.gmdb". The same path is shown in
                ' FillPropertys and must stay in step.
                _SQLiteConnection = _App.NetObjects.Access.ConnectDatabase(IO.Path.Combine(Application.Parameter.WebTileFileCache.Value, "TileDBv5", "en", "Data.gmdb"), "", True, False)
                ' Both connections can end up open; FillPropertys then reads only the server one.
                If _SQLiteConnection IsNot Nothing Then _SQLiteConnection.Open()
            Else
                _SQLiteConnection = Nothing
            End If

        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub FillCombos()
        ' If _ValidMaps is Nothing, the layer loops throw and the swallowed error leaves those
        ' lists empty, while the zoom lists are already filled.
        Try
            ' Zoom steps 1 through 17 use the number as both value and text, with sorting turned
            ' off for these lists.
            With cboLoadData_ZoomStep
                .Clear()
                .IsSorted = False
                For i As Integer = 1 To 17
                    .AddItem(i, i.ToString)
                Next i
            End With

            With cboExportData_ZoomStep_Min
                .Clear()
                .IsSorted = False
                For i As Integer = 1 To 17
                    .AddItem(i, i.ToString)
                Next i
            End With

            With cboExportData_ZoomStep_Max
                .Clear()
                .IsSorted = False
                For i As Integer = 1 To 17
                    .AddItem(i, i.ToString)
                Next i
            End With

            ' Each layer entry has the provider's DbId as its value and, as its text, the name
            ' with underscores turned into spaces and then trimmed. For example, "Some_Map_" shows
            ' as "Some Map". FillPropertys uses the same text for its per-map category names.
            With cboLoadData_Layer
                .Clear()
                .IsSorted = True
                For Each rMap As GMapProvider In _ValidMaps
                    .AddItem(rMap.DbId, rMap.Name.Replace("_", " ").Trim)
                Next rMap
            End With

            With cboExportData_Layer
                .Clear()
                .IsSorted = True
                For Each rMap As GMapProvider In _ValidMaps
                    .AddItem(rMap.DbId, rMap.Name.Replace("_", " ").Trim)
                Next rMap
            End With

        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub FillPropertys()
        Dim rControls As New clsControls
        Dim rTableName As String = ""
        Dim rDateField As String = ""
        Dim rSourceConnection As Object = Nothing
        Try
            PropertyGrid.SuspendLayout()
            _PropertyItems.Clear()


            '=========================================================================================================
            '== Datenbankverbindungen prüfen und laden
            '== 
            If _OLEDBConnectionGMAP Is Nothing And _SQLiteConnection Is Nothing Then
                ' With neither cache open, the grid stays empty after the clear above. Layout is
                ' resumed here because the ResumeLayout calls further down are not reached.
                PropertyGrid.ResumeLayout()
                Exit Sub
            End If

            _PropertyItems.Clear()

            '=========================================================================================================
            '== Allgemeine Verbindungseigenschaften
            '== 
            If _OLEDBConnectionGMAP IsNot Nothing Then
                ' The server cache wins when both connections are open.
                _PropertyItems.Add(New clsPropertyGridItem("Allgemeine Daten", "Verbindung", Application.Map.GMap_ServerCacheConnectionStringText, GetType(System.String), True, True, "Verbindungszeichenfolge der Datenbankverbindung"))
                rTableName = "GMapNETcache"
                ' The date column is optional here: without InsertDate in GMapNETcache, rDateField
                ' stays blank and the date rows are left out.
                If _App.NetObjects.Access.ExistField(_OLEDBConnectionGMAP, "GMapNETcache", "InsertDate", Nothing) Then
                    rDateField = "InsertDate"
                End If
                rSourceConnection = _OLEDBConnectionGMAP

            ElseIf _SQLiteConnection IsNot Nothing Then
                ' The local cache sets CacheTime without checking that the column exists.
                _PropertyItems.Add(New clsPropertyGridItem("Allgemeine Daten", "Datenbank", IO.Path.Combine(Application.Parameter.WebTileFileCache.Value, "TileDBv5", "en", "Data.gmdb"), GetType(System.String), True, True, "Pfad zur Cache-Datenbank für WebTileServer-Kartenkacheln"))
                rTableName = "Tiles"
                rDateField = "CacheTime"
                rSourceConnection = _SQLiteConnection
            End If

            ' If the count returns Nothing, ToString throws. The catch below then resumes layout
            ' and shows the message, and the rows added so far stay in the list.
            _PropertyItems.Add(New clsPropertyGridItem("Allgemeine Daten", "Kacheln", ((_App.NetObjects.Access.ExecuteScalar(rSourceConnection, ("SELECT COUNT(*) FROM " & rTableName), 0, Nothing))).ToString, GetType(System.String), True, True, "Anzahl der Kacheln in der Datenbank"))
            If rDateField <> "" Then
                _PropertyItems.Add(New clsPropertyGridItem("Allgemeine Daten", "Datum älteste", _App.NetObjects.Access.ExecuteScalar(rSourceConnection, ("SELECT MIN(" & rDateField & ") FROM " & rTableName), 0, Nothing), GetType(System.DateTime), True, True, "Datum der ältesten Kachel in der Datenbank"))
                _PropertyItems.Add(New clsPropertyGridItem("Allgemeine Daten", "Datum jüngste", _App.NetObjects.Access.ExecuteScalar(rSourceConnection, ("SELECT MAX(" & rDateField & ") FROM " & rTableName), 0, Nothing), GetType(System.DateTime), True, True, "Datum der jüngsten Kachel in der Datenbank"))
            End If

            '=========================================================================================================
            '== Kartenspezifische Verbindungseigenschaften
            '== 
            For Each rMap As GMapProvider In _ValidMaps
                ' Each provider gets its own category, named like its combo entry. The filter
                ' appends the numeric DbId, so DbId 24 on the local cache gives "SELECT COUNT(*)
                ' FROM Tiles WHERE Type=24".
                _PropertyItems.Add(New clsPropertyGridItem(rMap.Name.Replace("_", " ").Trim, _
                                                           "Kacheln", _
                                                           ((_App.NetObjects.Access.ExecuteScalar(rSourceConnection, "SELECT COUNT(*) FROM " & rTableName & " WHERE Type=" & rMap.DbId, 0, Nothing))).ToString, _
                                                           GetType(System.String), _
                                                           True, _
                                                           True, _
                                                           "Anzahl der Kacheln für den jeweiligen Kartentyp in der Datenbank"))
                If rDateField <> "" Then
                    ' These are the same MIN and MAX queries as the overall rows, limited to this
                    ' map type.
                    _PropertyItems.Add(New clsPropertyGridItem(rMap.Name.Replace("_", " ").Trim, _
                                                               "Datum älteste", _
                                                               _App.NetObjects.Access.ExecuteScalar(rSourceConnection, ("SELECT MIN(" & rDateField & ") FROM " & rTableName & " WHERE Type=" & rMap.DbId), 0, Nothing), _
                                                               GetType(System.DateTime), _
                                                               True, _
                                                               True, _
                                                               "Datum der ältesten Kachel für den jeweiligen Kartentyp in der Datenbank"))
                    _PropertyItems.Add(New clsPropertyGridItem(rMap.Name.Replace("_", " ").Trim, _
                                                               "Datum jüngste", _
                                                               _App.NetObjects.Access.ExecuteScalar(rSourceConnection, ("SELECT MAX(" & rDateField & ") FROM " & rTableName & " WHERE Type=" & rMap.DbId), 0, Nothing), _
                                                               GetType(System.DateTime), _
                                                               True, _
                                                               True, _
                                                               "Datum der jüngsten Kachel für den jeweiligen Kartentyp in der Datenbank"))
                End If
            Next rMap

            ' Everything is collapsed first, so that only the overall category is opened.
            PropertyGrid.CollapseAllGridItems()
            rControls.ExpandCategory(PropertyGrid, "Allgemeine Daten", True)

            PropertyGrid.ResumeLayout()
            PropertyGrid.Refresh()
        Catch ex As System.Exception
            PropertyGrid.ResumeLayout()
            ShowStatus(ex.Message)
        End Try
    End Sub

    Private Sub InsertValidMaps()
        Try
            ' A new Collection is built on each call, keyed by each provider's description. A
            ' repeated description makes Add throw, and the swallowed error leaves only the
            ' providers added before it.
            _ValidMaps = New Collection
            For Each rMap As GMapProvider In clsGMapMaps.ValidMapProvidersSorted().Values
                _ValidMaps.Add(rMap, clsGMapMaps.GetDescription(rMap), Nothing, Nothing)
            Next rMap

        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub ShowStatus(ByVal StatusText As String)
        ' Nothing compares equal to "" in Visual Basic, so a Nothing text also hides the label.
        If StatusText = "" Then
            lblStatus.Visible = False
        Else
            lblStatus.Visible = True
            lblStatus.Text = StatusText
            ' Repainting the strip shows the text at once, even while the caller keeps the UI
            ' thread busy.
            StatusStrip.Refresh()
        End If
    End Sub

End Class
