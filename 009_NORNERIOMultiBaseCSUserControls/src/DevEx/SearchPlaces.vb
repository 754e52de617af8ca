' A place-search panel that looks up a place by name and reports the WGS84 coordinates of the
' chosen row through OrtSelect. In Bundesland or Deutschland mode, typing in txtSearch queries
' tblOrtssuche in the application database after a 500 ms pause. In Weltweit mode, a geocoding API
' is called, but only on Enter, the Search button or a change of search type. Setting Application
' triggers InitControl, which builds the toolbar once and restores the last search type from the
' registry. SetNewSearchType then swaps the visible grid and menu checks, and SetFilterText
' reloads that grid, reports the hit count and preselects the row whose name equals the search
' text.
Namespace DevEx
Public Class SearchPlaces
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Raised with the xWGS84 and yWGS84 values of the chosen row. It comes from Enter in a grid,
    ''' Enter in the search box in database mode, or a double-click on a row.
    ''' </summary>
    Event OrtSelect(ByVal xWGS84 As Double, ByVal yWGS84 As Double)
    ''' <summary>
    ''' Raised by the Close toolbar button and by Escape in either grid or the search box; nothing
    ''' in this class hides the control itself.
    ''' </summary>
    Event CloseSearch()

    ''' <summary>
    ''' These values are the item ids handed to clsBars and read back in Menu_Clicked through GetId,
    ''' so each must stay unique.
    ''' </summary>
    Private Enum eBars
        SearchType = 1
        SearchBL = 2
        SearchDL = 3
        SearchWorld = 4
        Search = 5
        Close = 6
        Status = 7
    End Enum

    ''' <summary>
    ''' The integer value is stored as text under MapControl_LastPlaceSearchType, so renumbering
    ''' would change what an existing stored setting restores.
    ''' </summary>
    Public Enum eSearchType As Integer
        Bundesland = 1
        Deutschland = 2
        Weltweit = 3
    End Enum

    ''' <summary>
    ''' Set only at the end of a successful InitControl, so an early exit for a missing application
    ''' leaves initialisation open for a later assignment.
    ''' </summary>
    Private _IsInit As Boolean = False
    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Result of the last database query, replaced on every Bundesland or Deutschland search and
    ''' disposed by ClearData.
    ''' </summary>
    Private _DataSet_Ortssuche As DataSet = Nothing
    ''' <summary>
    ''' Table built from geocoding results, rebuilt from scratch on every worldwide search.
    ''' </summary>
    Private _DataTable_Orte_Weltweit As DataTable = Nothing
    Private _SearchType As eSearchType = eSearchType.Deutschland
    ''' <summary>
    ''' Stays Nothing until BuildBars runs, which happens only after an application has been
    ''' assigned.
    ''' </summary>
    Private _Bars As Standard.DevEx.clsBars

    Public Sub New()
        InitializeComponent()

        ' The footers show the hit text that TrefferMelden writes, since the status bar itself is
        ' hidden.
        DataGridView.FusszeileSichtbar = True
        DataGridViewWorld.FusszeileSichtbar = True

    End Sub

    <ComponentModel.Browsable(False),
     ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    Public Property Application As BaseClasses.clsApplication
        Set(value As BaseClasses.clsApplication)
            _App = value

            ' On later assignments InitControl exits at once, so only _SearchType is reread below,
            ' without calling SetNewSearchType.
            Call InitControl()

            If _App IsNot Nothing Then
                _SearchType = CType(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "MapControl_LastPlaceSearchType", CStr(eSearchType.Deutschland)), Integer)
            End If

        End Set
        Get
            Return _App
        End Get
    End Property

    Sub InitControl()
        ' A second call after success does nothing, so the toolbar and the restored search type
        ' are applied only once.
        If _IsInit = True Then Exit Sub

        If _App Is Nothing Then Exit Sub

        ' BuildBars must come first, because SetNewSearchType writes toolbar captions through
        ' _Bars.
        Call BuildBars()
        ' The stored text is converted with CType, so a non-numeric value throws an
        ' InvalidCastException. When nothing is stored, the default is the text of Deutschland,
        ' "2".
        _SearchType = CType(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "MapControl_LastPlaceSearchType", CStr(eSearchType.Deutschland)), Integer)

        Call SetNewSearchType(_SearchType)

        _IsInit = True

    End Sub

    Private Sub BuildBars()
        ' Idempotent, so repeated calls never create a second set of bars.
        If _Bars IsNot Nothing Then Exit Sub

        _Bars = New Standard.DevEx.clsBars(Me, components)

        With _Bars

            ' Bars registrieren
            Dim mBar As DevExpress.XtraBars.Bar = .CreateToolBar
            Dim mStatusBar As DevExpress.XtraBars.Bar = .CreateStatusBar
            ' The status bar stays hidden, but TrefferMelden still writes its caption alongside
            ' the visible grid footer.
            mStatusBar.Visible = False

            ' Menüs erstellen
            Dim SearchTypeItem As DevExpress.XtraBars.BarSubItem = .AddSubMenu(mBar, "Deutschlandweite Suche", eBars.SearchType, "ST", False, "Bereich der Ortssuche wählen")
            .AddMenuCheck(SearchTypeItem, "bundeslandweite Suche", eBars.SearchBL, AddressOf Menu_Clicked, , "Nur im aktuellen Bundesland suchen")
            .AddMenuCheck(SearchTypeItem, "deutschlandweite Suche", eBars.SearchDL, AddressOf Menu_Clicked, , "In ganz Deutschland suchen")
            .AddMenuCheck(SearchTypeItem, "weltweite Suche", eBars.SearchWorld, AddressOf Menu_Clicked, , "Weltweit suchen (über den Geocoding-Dienst)")
            ' RefreshButtons shows this button only in Weltweit mode, because database modes
            ' search while typing.
            .AddButton(mBar, "Orte suchen", eBars.Search, Standard.RessourcenFiles.eIcons16.Suche, , , AddressOf Menu_Clicked, , "Weltweite Ortssuche starten", , True)
            .AddButton(mBar, "Ortssuche schließen", eBars.Close, Standard.RessourcenFiles.eIcons16.Close, , , AddressOf Menu_Clicked, , "Die Ortssuche ausblenden", , True)

            .AddStatus(mStatusBar, eBars.Status, 0, True, , "Anzahl der gefundenen Orte")

        End With

    End Sub

    ''' <summary>
    ''' Requires _Bars to exist, so it may only run after InitControl. It does not persist the
    ''' choice; only SelectSearchType writes the registry.
    ''' </summary>
    Public Sub SetNewSearchType(SearchType As eSearchType)
        _SearchType = SearchType

        ' A value outside the enum, for example 4 read from the registry, matches no case. Grid
        ' and caption then stay unchanged, and RefreshButtons unchecks all three menu entries and
        ' hides Search.
        Select Case _SearchType
            Case eSearchType.Bundesland
                Call SetzeListeSichtbar(False)
                _Bars.Caption(eBars.SearchType) = "Bundeslandweite Suche"
            Case eSearchType.Deutschland
                Call SetzeListeSichtbar(False)
                _Bars.Caption(eBars.SearchType) = "Deutschlandweite Suche"
            Case eSearchType.Weltweit
                Call SetzeListeSichtbar(True)
                _Bars.Caption(eBars.SearchType) = "Weltweite Suche"
        End Select

        Call RefreshButtons()

    End Sub

    Private Sub SetzeListeSichtbar(bWeltweit As Boolean)

        ' BeginUpdate and EndUpdate batch the two visibility changes, so the layout is
        ' recalculated once.
        LayoutMain.BeginUpdate()

        If bWeltweit Then
            itemGrid.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            itemGridWorld.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            itemGridWorld.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            itemGrid.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End If

        LayoutMain.EndUpdate()

    End Sub

    Private Sub RefreshButtons()

        If _Bars Is Nothing Then Exit Sub

        _Bars.IsChecked(eBars.SearchBL) = (_SearchType = eSearchType.Bundesland)
        _Bars.IsChecked(eBars.SearchDL) = (_SearchType = eSearchType.Deutschland)
        _Bars.IsChecked(eBars.SearchWorld) = (_SearchType = eSearchType.Weltweit)
        ' Hidden in database modes because txtSearch edits already start the query through the
        ' timer.
        _Bars.IsVisible(eBars.Search) = (_SearchType = eSearchType.Weltweit)

        If _App IsNot Nothing Then
            ' When the application's Bundesland is the Deutschland value, the Bundesland entry is
            ' hidden; LoadData falls back to Deutschland in that case.
            _Bars.IsVisible(eBars.SearchBL) = (Not _App.System.Bundesland = Standard.BaseClasses.Enums.eBundeslaender.Deutschland)
        End If

    End Sub

    ''' <summary>
    ''' Each field is set to Nothing after disposing, so repeated calls skip already released data.
    ''' </summary>
    Public Sub ClearData()

        If _DataSet_Ortssuche IsNot Nothing Then
            _DataSet_Ortssuche.Dispose()
            _DataSet_Ortssuche = Nothing
        End If

        If _DataTable_Orte_Weltweit IsNot Nothing Then
            _DataTable_Orte_Weltweit.Dispose()
            _DataTable_Orte_Weltweit = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Builds the WHERE addition and loads at most 100 rows ordered by Name. SetFilterText calls it
    ''' only in Bundesland or Deutschland mode, so mW stays empty only for other types.
    ''' </summary>
    Private Sub SetDataSet_Ortssuche(Optional FilterText As String = "")

        Dim mW As String = ""
        ' Quotes are doubled so the text stays inside the SQL literal, for example O'Neill becomes
        ' O''Neill.
        Dim mFilterText As String = FilterText.Replace("'", "''")
        ' MySQL treats a backslash as an escape character both in string literals and in LIKE
        ' patterns, so each backslash becomes four to match one literal backslash.
        If _App.Database.DBMS = Standard.BaseClasses.Enums.eDBMS.eMySQL Then mFilterText = mFilterText.Replace("\", "\\\\")

        '** Where-Statement aufbauen

        Select Case _SearchType
            Case eSearchType.Bundesland
                ' Blank or whitespace text adds no LIKE condition, so the first 100 places by Name
                ' are returned.
                If mFilterText.Trim <> "" Then
                    ' Both sides are uppercased for a case-insensitive contains match: "berl"
                    ' becomes LIKE '%BERL%'. Land is fixed to 1, and Bundesland comes from the
                    ' application's System.Bundesland.
                    mW = " AND UPPER(Name) LIKE '%" & mFilterText.ToUpper & "%' AND Land = " & 1 & " AND Bundesland = " & _App.System.Bundesland
                Else
                    mW = " AND Land = " & 1 & " AND Bundesland = " & _App.System.Bundesland
                End If
            Case eSearchType.Deutschland
                If mFilterText.Trim <> "" Then
                    mW = " AND UPPER(Name) LIKE '%" & mFilterText.ToUpper & "%' AND Land = " & 1
                Else
                    mW = " AND Land = " & 1
                End If
        End Select

        '** Daten laden

        Select Case _App.Database.DBMS
            ' ROWNUM is applied in the outer query after the inner ORDER BY, so ROWNUM < 101
            ' yields the first 100 names in order.
            Case Standard.BaseClasses.Enums.eDBMS.eOracle

                _DataSet_Ortssuche = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                       "SELECT * FROM (" &
                                                                       "SELECT ID_Ortssuche AS ID_Ortssuche, Land AS Land, " &
                                                                       "Bundesland AS Bundesland, Name AS Name, " &
                                                                       "Province AS Province, xWGS84 AS xWGS84, " &
                                                                       "yWGS84 AS yWGS84 " &
                                                                       "FROM tblOrtssuche " &
                                                                       "WHERE Flag_Visible=1 AND Flag_Deleted=0" & mW &
                                                                       " ORDER BY Name) A WHERE ROWNUM < 101",
                                                                       _App.Database.CommandTimeOut, False,
                                                                       _App.Database.OLEDBTransaction)

            ' LIMIT 100 gives the same 100-row cap as the other branches.
            Case Standard.BaseClasses.Enums.eDBMS.eMySQL, Standard.BaseClasses.Enums.eDBMS.ePostGreSQL

                _DataSet_Ortssuche = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                       "SELECT ID_Ortssuche AS ID_Ortssuche, Land AS Land, " &
                                                                       "Bundesland AS Bundesland, Name AS Name, " &
                                                                       "Province AS Province, xWGS84 AS xWGS84, " &
                                                                       "yWGS84 AS yWGS84 " &
                                                                       "FROM tblOrtssuche " &
                                                                       "WHERE Flag_Visible=1 AND Flag_Deleted=0" & mW &
                                                                       " ORDER BY Name LIMIT 100",
                                                                       _App.Database.CommandTimeOut, False,
                                                                       _App.Database.OLEDBTransaction)

            ' Any other DBMS gets the TOP 100 syntax.
            Case Else

                _DataSet_Ortssuche = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                       "SELECT TOP 100 ID_Ortssuche AS ID_Ortssuche, Land AS Land, " &
                                                                       "Bundesland AS Bundesland, Name AS Name, " &
                                                                       "Province AS Province, xWGS84 AS xWGS84, " &
                                                                       "yWGS84 AS yWGS84 " &
                                                                       "FROM tblOrtssuche " &
                                                                       "WHERE Flag_Visible=1 AND Flag_Deleted=0" & mW &
                                                                       " ORDER BY Name",
                                                                       _App.Database.CommandTimeOut, False,
                                                                       _App.Database.OLEDBTransaction)
        End Select

    End Sub

    ''' <summary>
    ''' Reloads for the current text and never starts in Weltweit mode. Weltweit, or Bundesland
    ''' without a usable Bundesland, is switched to Deutschland without writing the registry.
    ''' </summary>
    Public Sub LoadData()

        Call ClearData()

        ' ClearData runs first, so cached data is released even when no application is set.
        If Application Is Nothing Then Exit Sub

        Select Case _SearchType
            Case eSearchType.Bundesland
                Select Case _App.System.Bundesland
                    Case Standard.BaseClasses.Enums.eBundeslaender.Deutschland
                        ' Bundeslandweite Suche nicht möglich
                        Call SetNewSearchType(eSearchType.Deutschland)
                End Select
            Case eSearchType.Weltweit
                Call SetNewSearchType(eSearchType.Deutschland)
        End Select

        Call RefreshButtons()

        DataGridView.ShowColumnHeaders = True
        ' The search text is kept, so reopening shows results for the previous term.
        Call SetFilterText(txtSearch.Text)
        DataGridViewWorld.Refresh()
        DataGridView.Refresh()
        txtSearch.Focus()

    End Sub

    Public Sub SetFocus()
        txtSearch.Focus()
    End Sub

    ''' <summary>
    ''' Each step is guarded with Column_Contains because this also runs from DataSourceChanged. It
    ''' hides the key and coordinate columns and splits the width 50/50 between Name and Province.
    ''' </summary>
    Private Sub ConfigureOrtssucheColumns()
        With DataGridView

            If .Column_Contains("ID_Ortssuche") Then
                .SpalteSichtbar("ID_Ortssuche") = False
            End If

            If .Column_Contains("Land") Then
                .SpalteSichtbar("Land") = False
            End If

            If .Column_Contains("Bundesland") Then
                .SpalteSichtbar("Bundesland") = False
            End If

            If .Column_Contains("xWGS84") Then
                .SpalteSichtbar("xWGS84") = False
            End If

            If .Column_Contains("yWGS84") Then
                .SpalteSichtbar("yWGS84") = False
            End If

            If .Column_Contains("Province") Then
                .SpalteUeberschrift("Province") = "Landkreis/Provinz"
            End If

            If .Column_Contains("Name") Then
                .SpalteUeberschrift("Name") = "Name"
            End If

            If .Column_Contains("Name") Then
                .SpalteFuellgewicht("Name") = 50
            End If

            If .Column_Contains("Province") Then
                .SpalteFuellgewicht("Province") = 50
            End If

        End With

    End Sub

    ''' <summary>
    ''' Writes the same text to the hidden status caption and to the footer of the given grid.
    ''' </summary>
    Private Sub TrefferMelden(Gitter As Standard.Controls.DevEx.GridEx, Text As String)

        _Bars.Caption(eBars.Status) = Text
        Gitter.Fusszeilentext = Text

    End Sub

    ''' <summary>
    ''' Refreshes only the grid of the active search type; the other grid keeps its last content.
    ''' </summary>
    Private Sub SetFilterText(Value As String)

        Select Case _SearchType
            Case eSearchType.Bundesland, eSearchType.Deutschland

                '** Deutschlandweite Suche

                DataGridView.BeginUpdate()
                Call SetDataSet_Ortssuche(Value)

                DataGridView.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                DataGridView.ListItemFont = _App.Optionen.ViewSettings.ListItemFont
                DataGridView.SetDataSource(_DataSet_Ortssuche.Tables(0))

                ' 100 is the query cap, so exactly 100 rows means more may exist and is shown as
                ' ">= 100 Orte". Other counts use the grid's AnzahlZeilen.
                Select Case _DataSet_Ortssuche.Tables(0).Rows.Count
                    Case 0
                        Call TrefferMelden(DataGridView, "keine Treffer")
                    Case 1
                        Call TrefferMelden(DataGridView, "1 Ort")
                    Case 100
                        Call TrefferMelden(DataGridView, ">= 100 Orte")
                    Case Else
                        Call TrefferMelden(DataGridView, DataGridView.AnzahlZeilen.ToString & " Orte")
                End Select

                Call ConfigureOrtssucheColumns()

                ' Sorting happens before GleichnamigeZeile so the returned index refers to the
                ' sorted order.
                DataGridView.SortierungAufheben()
                DataGridView.SortierenNach("Name")

                ' Returns 0 when no name matches exactly, so the first row is selected instead.
                Dim mR As Integer = GleichnamigeZeile(DataGridView, Value)
                If DataGridView.AnzahlZeilen > 0 Then
                    DataGridView.ZeileAuswaehlen(mR)
                End If

                ' Scrolling waits until EndUpdate has applied the new rows.
                DataGridView.EndUpdate(True)
                If DataGridView.AnzahlZeilen > 0 Then
                    DataGridView.ZuZeileScrollen(mR)
                End If


            Case eSearchType.Weltweit

                '** Weltweite Suche

                DataGridViewWorld.BeginUpdate()

                If _DataTable_Orte_Weltweit IsNot Nothing Then
                    _DataTable_Orte_Weltweit.Dispose()
                    _DataTable_Orte_Weltweit = Nothing
                End If

                _DataTable_Orte_Weltweit = New DataTable
                _DataTable_Orte_Weltweit.Columns.Add(New DataColumn("Name", Type.GetType("System.String")))
                _DataTable_Orte_Weltweit.Columns.Add(New DataColumn("xWGS84", Type.GetType("System.Double")))
                _DataTable_Orte_Weltweit.Columns.Add(New DataColumn("yWGS84", Type.GetType("System.Double")))

                ' Blank text binds the empty three-column table and clears the hit text without
                ' calling the API.
                If Value.Trim = "" Then
                    DataGridViewWorld.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                    DataGridViewWorld.ListItemFont = _App.Optionen.ViewSettings.ListItemFont
                    DataGridViewWorld.SetDataSource(_DataTable_Orte_Weltweit)
                    Call TrefferMelden(DataGridViewWorld, "")
                    DataGridViewWorld.EndUpdate(True)
                    Exit Select
                End If

                Me.Cursor = Cursors.WaitCursor
                Me.UseWaitCursor = True

                Call TrefferMelden(DataGridViewWorld, "Suche Orte...")

                ' The second argument, 30, is passed along with the name to the geocoding call.
                Dim mList As List(Of NORNERIO.ZalveLia.BaseClasses.clsZalveLiaAPI.udtGeoItemData) = _App.NetObjects.MultiBaseCSAPI.GeocodingPlaces_GetCoordsFromName(Value, 30)

                ' This path resets the wait cursor itself, because Exit Select skips the reset at
                ' the end of the branch.
                If (mList Is Nothing) OrElse (mList.Count = 0) Then
                    DataGridViewWorld.SetDataSource(_DataTable_Orte_Weltweit)
                    Call TrefferMelden(DataGridViewWorld, "keine Treffer")
                    DataGridViewWorld.EndUpdate(True)
                    Me.Cursor = Cursors.Default
                    Me.UseWaitCursor = False
                    Exit Select
                End If

                For Each mData As NORNERIO.ZalveLia.BaseClasses.clsZalveLiaAPI.udtGeoItemData In mList
                    Dim mDataRow As DataRow = _DataTable_Orte_Weltweit.NewRow
                    With mDataRow
                        .Item("Name") = mData.name
                        .Item("xWGS84") = mData.xWGS84
                        .Item("yWGS84") = mData.yWGS84
                    End With
                    _DataTable_Orte_Weltweit.Rows.Add(mDataRow)
                Next

                DataGridViewWorld.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                DataGridViewWorld.ListItemFont = _App.Optionen.ViewSettings.ListItemFont
                DataGridViewWorld.SetDataSource(_DataTable_Orte_Weltweit)

                Select Case _DataTable_Orte_Weltweit.Rows.Count
                    Case 0
                        Call TrefferMelden(DataGridViewWorld, "keine Treffer")
                    Case 1
                        Call TrefferMelden(DataGridViewWorld, "1 Ort")
                    Case Else
                        Call TrefferMelden(DataGridViewWorld, DataGridViewWorld.AnzahlZeilen.ToString & " Orte")
                End Select

                ' The coordinates stay in the table for SelectOrt but are hidden from view.
                DataGridViewWorld.SpalteSichtbar("xWGS84") = False
                DataGridViewWorld.SpalteSichtbar("yWGS84") = False

                DataGridViewWorld.SortierungAufheben()
                DataGridViewWorld.SortierenNach("Name")

                Dim mR As Integer = GleichnamigeZeile(DataGridViewWorld, Value)
                If DataGridViewWorld.AnzahlZeilen > 0 Then
                    DataGridViewWorld.ZeileAuswaehlen(mR)
                End If

                DataGridViewWorld.EndUpdate(True)

                If DataGridViewWorld.AnzahlZeilen > 0 Then
                    DataGridViewWorld.ZuZeileScrollen(mR)
                End If

                Me.Cursor = Cursors.Default
                Me.UseWaitCursor = False

        End Select

    End Sub

    ''' <summary>
    ''' Returns the index of the first row whose trimmed Name equals the trimmed term, ignoring case
    ''' under the current culture, or 0. For example, "halle" against sorted rows Hallbergmoos,
    ''' Halle, Hallenberg returns 1.
    ''' </summary>
    Private Function GleichnamigeZeile(Gitter As Standard.Controls.DevEx.GridEx, Suchbegriff As String) As Integer

        Dim mSuchbegriff As String = If(Suchbegriff, "").Trim

        ' Nothing or blank input returns 0 without scanning rows.
        If mSuchbegriff = "" Then Return 0

        For i As Integer = 0 To Gitter.AnzahlZeilen - 1
            Dim mName As Object = Standard.Components.clsGlobalFunctions.NZ(Gitter.Wert(i, "Name"), "")
            If String.Equals(CStr(mName).Trim, mSuchbegriff, StringComparison.CurrentCultureIgnoreCase) Then
                Return i
            End If
        Next

        Return 0

    End Function

    ''' <summary>
    ''' A negative index or one at or beyond the row count is ignored, so no event is raised for an
    ''' empty grid.
    ''' </summary>
    Private Sub SelectOrt(Gitter As Standard.Controls.DevEx.GridEx, RowIndex As Integer)

        If Gitter Is Nothing Then Exit Sub

        If RowIndex < 0 Then Exit Sub
        If RowIndex >= Gitter.AnzahlZeilen Then Exit Sub

        ' Coordinates come from the hidden xWGS84 and yWGS84 columns of the given row.
        Dim mXWGS84 As Double = Standard.Components.clsGlobalFunctions.NZ(Gitter.Wert(RowIndex, "xWGS84"), 0)
        Dim mYWGS84 As Double = Standard.Components.clsGlobalFunctions.NZ(Gitter.Wert(RowIndex, "yWGS84"), 0)
        RaiseEvent OrtSelect(mXWGS84, mYWGS84)

    End Sub

    ''' <summary>
    ''' Persists the new type, then reruns the search with the current text. In Weltweit mode this
    ''' calls the geocoding API at once when the text is not blank.
    ''' </summary>
    Private Sub SelectSearchType(SearchType As eSearchType)

        Call SetNewSearchType(SearchType)
        _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "MapControl_LastPlaceSearchType", CStr(_SearchType))
        ' Repaints the switched layout before the search, which may take a while for the API call.
        Refresh()
        SetFilterText(txtSearch.Text.Trim)

    End Sub

    Private Function AktuellesGitter() As Standard.Controls.DevEx.GridEx

        If _SearchType = eSearchType.Weltweit Then
            Return DataGridViewWorld
        Else
            Return DataGridView
        End If

    End Function

    ''' <summary>
    ''' Moves the selection one row up or down and stops at either end. For example, with 5 rows at
    ''' index 4, a step of +1 leaves it at 4. A single row is simply selected, and an empty grid is
    ''' untouched.
    ''' </summary>
    Private Sub AuswahlVerschieben(iSchritt As Integer)

        With AktuellesGitter()
            If .AnzahlZeilen > 1 Then
                Dim mIndex As Integer = .AusgewaehlterZeilenindex(0)
                If iSchritt < 0 AndAlso mIndex > 0 Then
                    .ZeileAuswaehlen(mIndex - 1)
                ElseIf iSchritt > 0 AndAlso mIndex < .AnzahlZeilen - 1 Then
                    .ZeileAuswaehlen(mIndex + 1)
                End If
            ElseIf .AnzahlZeilen = 1 Then
                .ZeileAuswaehlen(0)
            End If
        End With

        ' The caret goes to the end of the text so further typing appends rather than replaces.
        txtSearch.SelectionStart = txtSearch.Text.Length
        txtSearch.ScrollToCaret()

        ' In Weltweit mode focus moves to the grid, so further keys reach DataGridView_KeyDown.
        ' Database modes keep focus in the text box.
        If _SearchType = eSearchType.Weltweit Then DataGridViewWorld.Focus()

    End Sub

#Region "Kontextmenü"

    Private Sub Menu_Clicked(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        ' GetId returns the eBars value given when each item was created in BuildBars.
        Select Case Standard.DevEx.clsBars.GetId(e)
            Case eBars.SearchBL
                Call SelectSearchType(eSearchType.Bundesland)
            Case eBars.SearchDL
                Call SelectSearchType(eSearchType.Deutschland)
            Case eBars.SearchWorld
                Call SelectSearchType(eSearchType.Weltweit)
            Case eBars.Search
                Call SetFilterText(txtSearch.Text.Trim)
            Case eBars.Close
                RaiseEvent CloseSearch()
        End Select
    End Sub

#End Region

#Region "Eventhandling"

    ''' <summary>
    ''' One handler serves both grids; sender decides which grid's selection is used.
    ''' </summary>
    Private Sub DataGridView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView.KeyDown, DataGridViewWorld.KeyDown

        Dim mGitter As Standard.Controls.DevEx.GridEx = TryCast(sender, Standard.Controls.DevEx.GridEx)
        If mGitter Is Nothing Then Exit Sub
        Select Case e.KeyValue

            Case 13  ' Enter
                ' Enter is marked handled only when a row is selected, so otherwise the grid keeps
                ' its default Enter behaviour.
                If mGitter.AnzahlAusgewaehlt > 0 Then
                    Call SelectOrt(mGitter, mGitter.AusgewaehlterZeilenindex(0))
                    e.Handled = True
                End If

            Case 27  ' Escape
                RaiseEvent CloseSearch()

            ' Tab sends focus back to the search box so the user can refine the term.
            Case 9   ' Tab
                txtSearch.Focus()

        End Select

    End Sub

    Private Sub txtSuchbegriff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyDown

        Select Case e.KeyValue
            Case 13
                ' In database modes a running timer means the grid still shows results for older
                ' text, so Enter first searches now. Only without a pending search does it choose
                ' the selected row.
                Select Case _SearchType
                    Case eSearchType.Bundesland, eSearchType.Deutschland
                        If Timer.Enabled Then
                            Timer.Stop()
                            Timer.Enabled = False
                            Call SetFilterText(txtSearch.Text.Trim)
                        Else
                            SelectOrt(DataGridView, DataGridView.AusgewaehlterZeilenindex(0))
                        End If
                    Case eSearchType.Weltweit
                        ' In Weltweit mode Enter always starts a new geocoding search instead of
                        ' choosing a row.
                        Call SetFilterText(txtSearch.Text.Trim)
                    Case Else
                End Select
            Case 27   ' Escape
                RaiseEvent CloseSearch()
            Case 38   ' Hoch
                Call AuswahlVerschieben(-1)
            Case 40   ' Runter
                Call AuswahlVerschieben(1)
        End Select

    End Sub

    Private Sub txtSuchbegriff_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        Select Case _SearchType
            ' Each keystroke restarts the timer, so the query runs once, 500 ms after the last
            ' change, instead of on every character.
            Case eSearchType.Bundesland, eSearchType.Deutschland

                With Timer
                    .Stop()
                    .Interval = 500
                    .Enabled = True
                    .Start()
                End With

            ' Typing alone never calls the geocoding API; only Enter, the Search button or a
            ' change of type does.
            Case eSearchType.Weltweit
        End Select
    End Sub

    ''' <summary>
    ''' Column settings are reapplied whenever a new table is bound.
    ''' </summary>
    Private Sub DataGridView_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView.DataSourceChanged
        Call ConfigureOrtssucheColumns()
    End Sub

    Private Sub DataGridView_CellDoubleClick(Button As Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles DataGridView.CellDoubleClick
        Call SelectOrt(DataGridView, RowIndex)
    End Sub

    Private Sub DataGridViewWorld_CellDoubleClick(Button As Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles DataGridViewWorld.CellDoubleClick
        Call SelectOrt(DataGridViewWorld, RowIndex)
    End Sub

    ''' <summary>
    ''' The timer is stopped first so it fires only once per pause in typing.
    ''' </summary>
    Private Sub Timer_Tick(sender As Object, e As EventArgs) Handles Timer.Tick
        With Timer
            .Stop()
            .Enabled = False
        End With
        SetFilterText(txtSearch.Text.Trim)
    End Sub

#End Region

End Class
End Namespace
