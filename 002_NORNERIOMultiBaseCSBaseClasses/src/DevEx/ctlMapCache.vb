' Options page that lists the WebTileServer map cache per tile layer and lets the user delete
' cached tiles. FillGrid reads one row per tile type from the cache connection, names it from the
' registered web tile services and binds it to the grid; LoadData and the refresh header button
' both end there. The grid's context menu routes through Menu_Clicked to DeleteKacheln or
' DeleteZoomKacheln, which act on the selected rows, build one DELETE per statement with
' LoeschAnweisung for the storage's SQL dialect, and then call FillGrid again. The header button
' needs App, so it is created by the Application constructor or later by LoadData.
Imports System.Collections.Generic
Imports NORNERIO.MultiBaseCS.BaseClasses.Enums
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.WebTile
Imports NORNERIO.Standard.WebTile.Kacheln
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Namespace DevEx
''' <summary>
''' UserControl für die Anzeige und Bereinigung des WebTileServer-Kartencaches
''' </summary>
''' <remarks></remarks>
Public Class ctlMapCache
    Inherits ctlOptionsseite

    Private ReadOnly _MenuHelfer As New clsContextMenu
    Private _ContextMenu As DXPopupMenu = Nothing
    ''' <summary>
    ''' Stays Nothing until a header button is created; its non-Nothing value is what stops
    ''' ErzeugeKopfschaltflaeche from adding a second button and a second click handler.
    ''' </summary>
    Private _cmdRefresh As ButtonsPanelControl.GroupBoxButton = Nothing

#Region "Context Menu"
    ''' <summary>
    ''' Action numbers stored with each menu entry and matched again in Menu_Clicked; the three
    ''' values must stay distinct.
    ''' </summary>
    Private Const cCMenu_DeleteItems As Integer = 100001
    Private Const cCMenu_DeleteOldItems As Integer = 100002
    Private Const cCMenu_DeleteZoomItems As Integer = 100003
    ''' <summary>
    ''' Age limit in days for old tiles, spliced into every dialect's condition in LoeschAnweisung.
    ''' The menu text in ContextMenu_Init spells out 90 by itself and does not follow a change here.
    ''' </summary>
    Private Const cAlteKachelnTage As Integer = 90
#End Region

#Region "Properties"
    Public Overrides ReadOnly Property Titel() As String
      Get
        Return "WebTileServer Kartencache"
      End Get
    End Property

    Public Overrides ReadOnly Property Symbol() As eIcons32
      Get
        Return eIcons32.itGeoserver
      End Get
    End Property

    Protected Overrides ReadOnly Property LaedtBeimZuweisen As Boolean
      Get
        Return False
      End Get
    End Property


#End Region

#Region "Init"
    ''' <summary>
    ''' Erzeugt ein neues UserControl.
    ''' </summary>
    Public Sub New()
      InitializeComponent()
      ' The context menu is attached here, so it exists even when the control is created without
      ' an application.
      ContextMenu_Init()
    End Sub

    Public Sub New(ByVal Application As clsApplication)
      Me.New()
      Me.Application = Application
      ' Chaining to New() first means InitializeComponent has run before the button is added to
      ' grpGitter.
      ErzeugeKopfschaltflaeche()
    End Sub

    Private Sub ErzeugeKopfschaltflaeche()
      ' Without App there is no image source yet; LoadData calls this again once App is set.
      If (App Is Nothing) Then
        Exit Sub
                ElseIf (Not _cmdRefresh Is Nothing) Then
                    Exit Sub
                End If

                _cmdRefresh = New ButtonsPanelControl.GroupBoxButton()
                With _cmdRefresh
                    .Caption = "Kachelübersicht aktualisieren"
                    .UseCaption = False
                    .UseImage = True
                    .Visible = True
                    .ImageOptions.Image = App.NetObjects.RessourcenFiles.GetImage(eIcons16.itRefresh)
                End With
                ' Clearing the header buttons first leaves the refresh button as the only custom
                ' button on the group.
                With grpGitter.CustomHeaderButtons
                    .Clear()
                    .Add(_cmdRefresh)
                End With
                AddHandler grpGitter.CustomButtonClick, AddressOf HeaderButton_Click
        End Sub

        Private Sub HeaderButton_Click(sender As Object, e As BaseButtonEventArgs)
            ' Reacts only to its own refresh button, compared by reference.
            If (e.Button Is _cmdRefresh) Then
                FillGrid()
            End If
        End Sub

    ''' <summary>
    ''' Aktualisiert die Übersicht des Kartencaches.
    ''' </summary>
    Public Overrides Sub LoadData()
      'Alle Daten neu laden
      ErzeugeKopfschaltflaeche()
      FillGrid()
    End Sub

    Private Sub ContextMenu_Init()
      _ContextMenu = _MenuHelfer.MenueAnlegen(DataGridView)
            _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_DeleteItems, "Alle Kacheln löschen", Nothing, _
                                    "Löscht alle Kacheln.", AddressOf Menu_Clicked)
            _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_DeleteOldItems, "Alle alten Kacheln löschen", Nothing, _
                                       "Löscht alle Kacheln, die älter als 90 Tage sind.", AddressOf Menu_Clicked)
            _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_DeleteZoomItems, "Kacheln für Zoomstufe löschen", Nothing,
                                       "Löscht alle Kacheln für eine bestimmte Zoomstufe.", AddressOf Menu_Clicked)

            DataGridView.ContextMenuDev = _ContextMenu

        End Sub

        ''' <summary>
        ''' The action number is taken from the Tag of the clicked DXMenuItem; any other sender, or
        ''' a Tag that is not a number, ends the handler without doing anything, and unknown numbers
        ''' fall through the Select.
        ''' </summary>
        Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim intAction As Object = Nothing

            If TypeOf sender Is DXMenuItem Then
                intAction = CType(sender, DXMenuItem).Tag
            End If

            If Not IsNumber(intAction) Then Exit Sub

            Select Case CInt(intAction)
                Case cCMenu_DeleteItems
                    DeleteKacheln(False)
                Case cCMenu_DeleteOldItems
                    DeleteKacheln(True)
                Case cCMenu_DeleteZoomItems
                    DeleteZoomKacheln()
            End Select

        End Sub

        ''' <summary>
        ''' Asks for one zoom level or a range and deletes those levels for every selected layer.
        ''' Example: "12" gives 12 to 12, "10-14" gives 10 to 14, "5-" gives 5 to 30, "-3" gives 0
        ''' to 3 and "-" alone gives 0 to 30. Input without a dash that is not a number ends before
        ''' anything is deleted.
        ''' </summary>
        Private Sub DeleteZoomKacheln()

            Dim Strings() As String
            Dim strVon As Integer = -1
            Dim strBis As Integer = -1
            Dim strSQL As String = ""

            Using Eingabe As New frmInput
                With Eingabe
                    .Text = "Zoomstufe löschen"
                    .HeaderText = "Welche Zoomstufe möchten Sie löschen?"
                    .IsHeaderVisible = True
                    .Caption = "Zoomstufe"
                    .IsShowCaption = True
                    .InputType = frmInput.eInputType.Textbox
                    ' Digits and dash only, at most five characters, so each parsed part stays
                    ' within Integer range for CInt.
                    .AllowedChars = "0123456789-"
                    .MaxLength = 5
                    .Value = ""
                End With
                If Eingabe.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
                If CStr(Eingabe.Value).Contains("-") Then
                    Strings = CStr(Eingabe.Value).Split("-"c)
                    ' Input with more than one dash deletes nothing.
                    If Strings.Count = 2 Then
                        If IsNumber(Strings(0).Trim) Then strVon = CInt(Strings(0).Trim)
                        If IsNumber(Strings(1).Trim) Then strBis = CInt(Strings(1).Trim)
                    End If
                    If Strings.Count <> 2 Then Exit Sub
                ElseIf IsNumber(Eingabe.Value) Then
                    strVon = CInt(Eingabe.Value)
                    strBis = CInt(Eingabe.Value)
                Else
                    Exit Sub
                End If
            End Using
            ' -1 marks a side of the range left empty or not numeric; the defaults 0 and 30 then
            ' stand in for it.
            If strBis = -1 Then strBis = 30
            If strVon = -1 Then strVon = 0

            'Kacheln der selektierten Zeilen löschen
            For Each Row As DataRowView In Me.DataGridView.AusgewaehlteZeilen
                ' One DELETE per layer and zoom level, so a range of n levels over m selected rows
                ' sends n times m statements. Unlike DeleteKacheln there is no confirmation dialog
                ' and no wait cursor.
                For i As Integer = strVon To strBis
                    strSQL = LoeschAnweisung(CInt(NZ(Row("Type"), 0)), i, False)
                    ' An empty statement means the storage is not a DatenbankSpeicher, so nothing
                    ' is executed.
                    If strSQL.Length > 0 Then App.NetObjects.Access.Execute(App.Map.GMap_Cache_Connection, strSQL, 180, Nothing, False)
                Next
            Next

            'Aktualisiere die Übersicht
            FillGrid()

        End Sub

        ''' <summary>
        ''' Deletes all tiles, or with DeleteOnlyOldItems only those older than cAlteKachelnTage,
        ''' for each selected layer. With nothing selected it returns at once; otherwise it asks for
        ''' confirmation with singular or plural wording and stops on any answer but Yes.
        ''' </summary>
        Private Sub DeleteKacheln(ByVal DeleteOnlyOldItems As Boolean)

            Dim strSQL As String = ""

            'Meldungsabfrage mit Benutzer komplettieren/bestätigen
            If DeleteOnlyOldItems Then
                Select Case DataGridView.AnzahlAusgewaehlt
                    Case 0
                        Exit Sub
                    Case 1
                        If clsTaskDialog.ZeigeMeldung(Nothing, "Alte Kacheln löschen?", "Möchten Sie die alten Kacheln für den ausgewählten Layer wirklich löschen?", App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
                    Case Else
                        If clsTaskDialog.ZeigeMeldung(Nothing, "Alte Kacheln löschen?", "Möchten Sie die alten Kacheln für die ausgewählten Layer wirklich löschen?", App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
                End Select
            Else
                Select Case DataGridView.AnzahlAusgewaehlt
                    Case 0
                        Exit Sub
                    Case 1
                        If clsTaskDialog.ZeigeMeldung(Nothing, "Kacheln löschen?", "Möchten Sie die Kacheln für den ausgewählten Layer wirklich löschen?", App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
                    Case Else
                        If clsTaskDialog.ZeigeMeldung(Nothing, "Kacheln löschen?", "Möchten Sie die Kacheln für die ausgewählten Layer wirklich löschen?", App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
                End Select
            End If

            'Starte die Löschaktion
            Me.UseWaitCursor = True
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            ' DoEvents lets the wait cursor appear before the blocking loop of statements starts.
            System.Windows.Forms.Application.DoEvents()

            'Selektierte Zeilen löschen
            For Each Row As DataRowView In Me.DataGridView.AusgewaehlteZeilen
                ' Zoom -1 tells LoeschAnweisung to add no zoom filter, so all zoom levels of the
                ' layer are deleted.
                strSQL = LoeschAnweisung(CInt(NZ(Row("Type"), 0)), -1, DeleteOnlyOldItems)
                If strSQL.Length > 0 Then App.NetObjects.Access.Execute(App.Map.GMap_Cache_Connection, strSQL, 180, Nothing, False)
            Next

            Me.UseWaitCursor = False
            Me.Cursor = Windows.Forms.Cursors.Default
            ' Restores the normal cursor before FillGrid reloads, so the refreshed grid is shown
            ' with the default cursor.
            System.Windows.Forms.Application.DoEvents()

            'Aktualisiere die Übersicht
            FillGrid()

        End Sub

        ''' <summary>
        ''' Builds the DELETE text for one tile type, optionally restricted to a zoom level when
        ''' Zoom &gt;= 0 and to tiles older than cAlteKachelnTage. Quoting follows the dialect:
        ''' upper-case names for Oracle, double quotes for PostgreSQL, bare names for SQLite and
        ''' brackets otherwise. Example: SQLite, Typ 5, Zoom 12, NurAlte True gives DELETE FROM
        ''' GMapNETcache WHERE Type=5 AND Zoom=12 AND InsertDate &lt; datetime('now', 'localtime',
        ''' '-90 days').
        ''' </summary>
        Private Function LoeschAnweisung(ByVal Typ As Integer, ByVal Zoom As Integer, ByVal NurAlte As Boolean) As String
            Dim strSpeicher As DatenbankSpeicher = TryCast(App.Map.WebTile_Speicher, DatenbankSpeicher)
            ' Returns an empty string when the web tile storage is not a DatenbankSpeicher; both
            ' callers skip execution in that case.
            If (strSpeicher Is Nothing) Then Return ""

            Dim objDialekt As SqlDialekt = strSpeicher.Dialekt
            Dim strTabelle As String
            Dim strTypeColumn As String
            Dim strZoomColumn As String
            Dim strCondition As String

            ' The dialect objects are compared by reference with Is, so a dialect matching none of
            ' the three gets the bracket syntax.
            If (objDialekt Is SqlDialekt.Oracle) Then
                strTabelle = "GMAPNETCACHE"
                strTypeColumn = "TYPE"
                strZoomColumn = "ZOOM"
                strCondition = "SYSDATE - INSERTDATE > " & cAlteKachelnTage
            ElseIf (objDialekt Is SqlDialekt.PostgreSql) Then
                strTabelle = """GMapNETcache"""
                strTypeColumn = """Type"""
                strZoomColumn = """Zoom"""
                strCondition = "CURRENT_DATE - ""InsertDate"" > " & cAlteKachelnTage
            ElseIf objDialekt Is SqlDialekt.Sqlite Then
                strTabelle = "GMapNETcache"
                strTypeColumn = "Type"
                strZoomColumn = "Zoom"
                ' SQLite compares against a computed cutoff timestamp, while Oracle subtracts
                ' dates and PostgreSQL and the bracket branch compare a day difference with the
                ' limit.
                strCondition = "InsertDate < datetime('now', 'localtime', '-" & cAlteKachelnTage & " days')"
            Else
                strTabelle = "[GMapNETcache]"
                strTypeColumn = "[Type]"
                strZoomColumn = "[Zoom]"
                strCondition = "DATEDIFF(day, [InsertDate], GETDATE()) > " & cAlteKachelnTage
            End If

            ' Typ and Zoom are integers, so they are concatenated without quoting.
            Dim strSql As String = "DELETE FROM " & strTabelle & " WHERE " & strTypeColumn & "=" & Typ
            If Zoom >= 0 Then strSql &= " AND " & strZoomColumn & "=" & Zoom
            If NurAlte Then strSql &= " AND " & strCondition

            Return strSql

        End Function


#End Region

#Region "Fill Grid"
    ''' <summary>
    ''' Reloads the overview and returns True once the grid is bound; returns False when App is
    ''' missing, the map cache is not in use, or the query yields no DataSet, the last case after an
    ''' error message. Each row is one tile type with its tile count and the age in days of its
    ''' oldest tile.
    ''' </summary>
    Public Function FillGrid() As Boolean

      Dim strSQL As String
      Dim objWebTile As clsWebTileDienste
      Dim objTypes As SortedList(Of String, Provider.WebTileProvider)
      Dim objTable As DataSet = Nothing
      Dim strMsg As String = ""
      Dim intType As Integer = 0
      Dim intTileDateWithZoom As Integer = 0
      Dim strName As String = ""

            If (App Is Nothing) Then Return False
            App.Map.GMap_Cache_Reset()

            If (Not App.Map.GMap_IsCacheUsed) Then Return False

            ' The query syntax is chosen from the connection's eDBMS: PostgreSQL needs quoted
            ' mixed-case names, every other DBMS gets bare names. This choice is separate from the
            ' Dialekt that LoeschAnweisung uses.
            Dim strDBMS As eDBMS = App.NetObjects.Access.DBMS(App.Map.GMap_Cache_Connection)
            Select Case strDBMS
                Case eDBMS.ePostGreSQL
                    ' Caption and MaxKachelalter are placeholder columns filled per row below;
                    ' MIN(Type) within GROUP BY Type just yields the group's type.
                    strSQL = "SELECT '' AS Caption, COUNT(*) AS Tiles, MIN(""InsertDate"") AS Min_InsertDate, 0 AS MaxKachelalter, MIN(""Type"") AS Type FROM ""GMapNETcache"" GROUP BY ""Type"""
                Case Else
                    strSQL = "SELECT '' AS Caption, COUNT(*) AS Tiles, MIN(InsertDate) AS Min_InsertDate, 0 AS MaxKachelalter, MIN(Type) AS Type FROM GMapNETcache GROUP BY Type"
            End Select
            Dim strSpeicher = TryCast(App.Map.WebTile_Speicher, DatenbankSpeicher)
            If (strSpeicher IsNot Nothing) Then
                ' The header shows the storage dialect only when the storage is a
                ' DatenbankSpeicher; otherwise the previous text stays.
                Root.Text = $"WebTileServer Kartencache ({strSpeicher.Dialekt.Name})"
            End If

            objTable = App.NetObjects.Access.GetDataSet(App.Map.GMap_Cache_Connection, strSQL, 180)

            If objTable Is Nothing Then
                App.ShowMsgBox_Error("Kartencache konnte nicht gelesen werden", strMsg)
                Return False
            Else
                objWebTile = App.NetObjects.GetWebTileDienste
                objTypes = objWebTile.DiensteSortiert()
            End If

            For Each objRow As DataRow In objTable.Tables(0).Rows
                intType = CInt(NZ(objRow("Type"), 0))

                ' Falls back to the type number as text when no registered web tile service has
                ' that Nummer; the first matching service wins.
                strName = CStr(intType)

                For Each oLayer As Provider.WebTileProvider In objTypes.Values
                    If oLayer.Nummer = intType Then
                        strName = oLayer.Name
                        Exit For
                    End If
                Next

                objRow("Caption") = strName

                ' Age in whole days from the oldest insert date to now, so a group whose oldest
                ' tile is 10 days old shows 10. Rows without a date keep the 0 from the query.
                If IsDate(objRow("Min_InsertDate")) Then
                    intTileDateWithZoom = DateDiff(DateInterval.Day, CDate(objRow("Min_InsertDate")), Now)
                    objRow("MaxKachelalter") = intTileDateWithZoom
                End If
            Next

            ' The raw date is only needed for the age and is dropped before binding; Type stays in
            ' the table, hidden below, because the delete actions read Row("Type").
            objTable.Tables(0).Columns.Remove("Min_InsertDate")

            'Daten aufbereiten und anzeigen
            With Me.DataGridView
                .BreiteAusfuellen = Standard.Controls.DevEx.GridEx.eBreiteAusfuellen.Nie
                .IsReadOnly = True
                .IsCanEditCell = False
                .AllowDrop = False
                .AllowUserResizeRows = False
                .AllowUserResizeColumns = True
                .AllowUserEditColumnPositions = False
                .ShowRowHeaders = False
                .BildlaufSenkrecht = Standard.Controls.DevEx.GridEx.eBildlauf.BeiBedarf
                .BildlaufWaagerecht = Standard.Controls.DevEx.GridEx.eBildlauf.Aus
                .ListItemSize = App.Optionen.ViewSettings.ListItemSize
                .ListItemFont = App.Optionen.ViewSettings.ListItemFont
                ' The column settings below name columns of the bound table, so they follow
                ' SetDataSource.
                .SetDataSource(objTable.Tables(0), False)
                .SpalteSichtbar("Type") = False
                .SpalteFuellgewicht("Caption") = 5
                .SpalteFuellgewicht("Tiles") = 2
                .SpalteFuellgewicht("MaxKachelalter") = 3
                .SpalteAusrichtung("Tiles") = HorizontalAlignment.Right
                .SpalteAusrichtung("MaxKachelalter") = HorizontalAlignment.Right
                .SpalteUeberschrift("Caption") = "Bezeichnung"
                .SpalteUeberschrift("Tiles") = "Kacheln"
                .SpalteUeberschrift("MaxKachelalter") = "max. Kachelalter (Tage)"


                .Visible = True
                .SortierungAufheben()
                .SortierenNach("Caption", False)
                ' Leaves no row selected after every refresh, so each delete action needs a fresh
                ' selection.
                .AuswahlLeeren() 'kurz nach SortierenNach!!!
            End With
            Return True
    End Function

    ''' <summary>
    ''' Right-click prepares the selection the context menu works on: a row under the pointer that
    ''' is not yet selected gets selected, an already selected row keeps the current
    ''' multi-selection, and a click outside any row clears the selection so the delete actions find
    ''' nothing to do.
    ''' </summary>
    Private Sub DataGridView_MausTasteGedrueckt(e As MouseEventArgs) Handles DataGridView.MausTasteGedrueckt
      If e.Button = MouseButtons.Right Then

        Dim AktZeile As Integer = DataGridView.ZeileAnPunkt(e.Location)

        If AktZeile < 0 Then
          DataGridView.AuswahlLeeren()
        Else
          If Not DataGridView.ZeileIstAusgewaehlt(AktZeile) Then DataGridView.ZeileAuswaehlen(AktZeile)
        End If

      End If

    End Sub
#End Region

End Class
End Namespace
