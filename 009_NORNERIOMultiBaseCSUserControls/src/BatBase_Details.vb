' Shows one bat ringing record from a collection of observations: a property grid of categorised
' fields, a map with the flight path and markers, and a list of correction entries. The
' Application setter must run first. It hands the application to the map viewer and the correction
' list, restores splitter positions and clears the control. LoadData then picks which observation
' to show, either the ringing itself or one of its recoveries, and calls RefreshGrid. RefreshGrid
' fills the grid, then redraws the map and the error list, restores collapsed categories and
' reselects a row. Pane visibility, collapsed categories and splitter positions are kept as
' registry settings under cRegistryName.
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.GIS

Public Class BatBase_Details
    ''' <summary>
    ''' Registry section for every setting this control stores. It is also passed to the map viewer
    ''' in the Application setter.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.BatBase_Details"

    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' The loaded collection. LoadData and Clear set it to Nothing when the ring number is blank or
    ''' the control is cleared, and most refresh methods exit early on Nothing.
    ''' </summary>
    Private _Beringungen As BaseClasses.clsBatBaseBeobachtungen
    ''' <summary>
    ''' Cached result of BatBaseBeringung. LoadData and RefreshGrid reset it to Nothing so that it
    ''' is looked up again in the current collection.
    ''' </summary>
    Private _Beringung As BaseClasses.clsBatBaseBeobachtung = Nothing

    Private _Ringnummer As String = ""

    ''' <summary>
    ''' GUID of the observation on display. This is the ringing record's own GUID unless LoadData
    ''' matched the requested GUID to a recovery.
    ''' </summary>
    Private _GUID_Daten As String = ""

    ''' <summary>
    ''' Set by RefreshGrid from whether the collection has a flight path. SetNewGeometryFromOrt
    ''' reads it to decide whether to draw that path.
    ''' </summary>
    Private _HasGeometry As Boolean = False

    Private _IsFormLoaded As Boolean = False
    ''' <summary>
    ''' True while InitControl assigns splitter distances. This stops the SplitterMoved handlers
    ''' from writing those same values straight back to the registry.
    ''' </summary>
    Private _LoadingInProgress As Boolean = False

    Event Add_Detail(ByVal GUID_Ort As String)

    ''' <summary>
    ''' Resolves the observation lazily and keeps it cached. It looks the observation up again
    ''' whenever the cached GUID no longer equals _GUID_Daten, so changing _GUID_Daten alone is
    ''' enough to switch records.
    ''' </summary>
    Private ReadOnly Property BatBaseBeringung As BaseClasses.clsBatBaseBeobachtung
        Get
            If _Beringungen Is Nothing Then Return Nothing
            If _Beringung Is Nothing Then
                _Beringung = _Beringungen.BatBaseBeringung(_GUID_Daten)
            Else
                If GUID_Equal(_GUID_Daten, _Beringung.GUID_Daten) = False Then
                    _Beringung = _Beringungen.BatBaseBeringung(_GUID_Daten)
                End If
            End If
            Return _Beringung
        End Get
    End Property

    Public ReadOnly Property HasGeometry As Boolean
        Get
            Return _HasGeometry
        End Get
    End Property

    Public Property IsShowMap As Boolean
        Get
            ' The setting is stored as the string "1" or "0" with a default of "1". A non-numeric
            ' value yields True, so the map shows unless the value is a number that CBool turns
            ' into False, such as "0".
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowMap", "1")) = False Then Return True
            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowMap", "1"))
        End Get
        Set(ByVal value As Boolean)
            ' An unchanged value exits with no registry write and no redraw. The value is saved
            ' before RefreshMap runs because RefreshMap reads IsShowMap back and exits if it is
            ' False.
            If value = IsShowMap Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowMap", IIf(value = True, "1", "0"))
            RefreshMap()
            RefreshButtons()
        End Set
    End Property
    Public Property IsShowErrors As Boolean
        Get
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowErrors", "1")) = False Then Return True
            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowErrors", "1"))
        End Get
        Set(ByVal value As Boolean)
            ' RefreshButtons runs before RefreshErrors, so the error pane is uncollapsed before
            ' its list is requeried. RefreshErrors itself exits when the new value is False.
            If value = IsShowErrors Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowErrors", IIf(value = True, "1", "0"))
            RefreshButtons()
            RefreshErrors()
        End Set
    End Property

    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            ' Nothing is ignored, so the current application stays. The map viewer and the
            ' correction list get the application before InitControl and Clear, which depend on
            ' them.
            If value Is Nothing Then Exit Property
            _App = value

            GMapViewer.SetApplication(_App, cRegistryName)

            KorrekturInformationen_List.Application = _App

            InitControl()

            ' False here empties the grid and overlays without re-centring the map.
            Clear(False)
        End Set
    End Property
    Public Property GMap_ToolBarVisible As Boolean
        Get
            Return GMapViewer.ToolBarVisible
        End Get
        Set(ByVal value As Boolean)
            GMapViewer.ToolBarVisible = value
        End Set
    End Property
    Public Property GMap_StatusBarVisible As Boolean
        Get
            Return GMapViewer.StatusBarVisible
        End Get
        Set(ByVal value As Boolean)
            GMapViewer.StatusBarVisible = value
        End Set
    End Property

    Public ReadOnly Property Ringnummer As String
        Get
            Return _Ringnummer
        End Get
    End Property
    Public ReadOnly Property GUID_Daten As String
        Get
            Return _GUID_Daten
        End Get
    End Property


    Public ReadOnly Property hWnd As Integer
        Get
            Return CInt(Me.Handle)
        End Get
    End Property

    Public ReadOnly Property LoadingInProgress As Boolean
        Get
            Return _LoadingInProgress
        End Get
    End Property

    Private Sub RefreshErrors()
        ' Does nothing while the error pane is hidden or no ring is loaded. Turning the pane back
        ' on through IsShowErrors triggers the query.
        If IsShowErrors = False Then Exit Sub
        If _Beringungen Is Nothing Then Exit Sub
        If _Beringungen.Ringnummer.Trim = "" Then Exit Sub

        With KorrekturInformationen_List
            .MaxItems = 0
            ' When no observation resolves, WhereClause and the heading keep whatever they held
            ' before the list is refreshed.
            If Not BatBaseBeringung Is Nothing Then
                ' Limits the correction list to entries whose GUID_Daten equals the shown
                ' observation's GUID, formatted for the OLEDB connection.
                .WhereClause = ("tblKorrekturInformationen.GUID_Daten=" & FormatGUID(BatBaseBeringung.GUID_Daten, _App.Database.OLEDBConnection, ",", True))
                HeaderErrors.Values.Heading = "Fehlerprotokoll"
            End If
            .RefreshData(True)
        End With
    End Sub


    ''' <summary>
    ''' Redraws the map from scratch. It draws the flight path, a marker for the shown observation
    ''' when that is a recovery, and a red overlay at the ringing point. It then centres on the
    ''' recovery if one was marked, otherwise on the ringing point, otherwise on (0, 0).
    ''' </summary>
    Private Sub RefreshMap()
        Dim xWGS84 As Double = 0.0
        Dim yWGS84 As Double = 0.0

        If IsShowMap = False Then Exit Sub

        With GMapViewer
            .SuspendLayout()
            .ClearOverlays()
            .ClearFundpunkt()
        End With

        If Not _Beringungen Is Nothing Then

            If Not _Beringungen.Flugstrecke() Is Nothing Then
                GMapViewer.AddGeometrie("BatBase_Flugstrecke", _Beringungen.Flugstrecke(), 4326)
            End If

            If Not BatBaseBeringung Is Nothing Then
                ' No separate marker when the shown record is the ringing itself, because the
                ' ringing location is drawn below as the red "Beringung" overlay.
                If GUID_Equal(BatBaseBeringung.GUID_Daten, _Beringungen.Beringung_GUID_Daten) = False Then

                    GMapViewer.AddBeobachtung(BatBaseBeringung.xWGS84, BatBaseBeringung.yWGS84)
                    xWGS84 = BatBaseBeringung.xWGS84
                    yWGS84 = BatBaseBeringung.yWGS84

                End If
            End If

            If _Beringungen.HasBeringung() Then
                GMapViewer.AddGeometrie("Beringung", _Beringungen.Beringung_Point, 4326)
                GMapViewer.Overlay("Beringung").Marker = GMap.NET.WindowsForms.Markers.GMarkerGoogleType.red
                ' Example: showing the ringing record leaves xWGS84 and yWGS84 at 0.0 from the
                ' step above, so the map centres on Beringung_Point instead.
                If xWGS84 = 0.0 And yWGS84 = 0.0 Then
                    xWGS84 = _Beringungen.Beringung_Point.X
                    yWGS84 = _Beringungen.Beringung_Point.Y
                End If
            End If

        End If

        With GMapViewer
            ' With no collection loaded, both values are still 0.0, so the map zooms to (0, 0).
            .ZoomToPoint(xWGS84, yWGS84)
            .RefreshMap(False)
            .ResumeLayout(True)
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Beobachtungen must not be Nothing because its Ringnummer is read at once. By default the
    ''' ringing record is shown. A passed GUID is used only if it equals one of the recoveries; for
    ''' example, a GUID found at recovery index 2 is shown, while a GUID matching no recovery is
    ''' ignored.
    ''' </summary>
    Public Sub LoadData(ByVal Beobachtungen As BaseClasses.clsBatBaseBeobachtungen, Optional ByVal GUID_Daten As String = "")

        _Beringungen = Beobachtungen
        ' Clearing the cache makes BatBaseBeringung look the record up in the new collection even
        ' if the GUID is the same as before.
        _Beringung = Nothing

        If _Beringungen.Ringnummer.Trim <> "" Then

            _Ringnummer = _Beringungen.Ringnummer
            _GUID_Daten = _Beringungen.Beringung_GUID_Daten

            If GUID_Daten.Trim = "" = False Then
                If GUID_Equal(_GUID_Daten, GUID_Daten) = False Then
                    For I As Integer = 0 To _Beringungen.Wiederfunde_Count - 1
                        If GUID_Equal(_Beringungen.Wiederfund_GUID_Daten(I), GUID_Daten) Then
                            ' The matched GUID is stored in the form FormatGUID_Std returns, so
                            ' later GUID_Equal checks compare against that form.
                            _GUID_Daten = FormatGUID_Std(GUID_Daten)
                            Exit For
                        End If
                    Next
                End If
            End If
        Else
            ' A blank ring number counts as no data, and RefreshGrid then only empties the grid.
            ' _Ringnummer and _GUID_Daten keep their previous values in this case.
            _Beringungen = Nothing
        End If

        RefreshGrid()
    End Sub

    ''' <summary>
    ''' Resets the ring number, drops the collection and clears _HasGeometry, but _GUID_Daten keeps its
    ''' last value. Overlays are always removed. DoRefreshMap also re-centres the empty map.
    ''' </summary>
    Public Sub Clear(ByVal DoRefreshMap As Boolean)
        If _Ringnummer.Trim = "" = False Then
            _Ringnummer = ""
        End If
        _Beringungen = Nothing
        _HasGeometry = False

        PropertyGridEx.Items.Clear()
        PropertyGridEx.Refresh()

        ClearGeometries()

        If DoRefreshMap = True Then RefreshMap()

        RefreshButtons()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid for the current observation and redraws the map and the error list. It
    ''' tries to keep the same field selected as before, and otherwise selects the first field by
    ''' category and name.
    ''' </summary>
    Private Sub RefreshGrid()

        Dim itm As NORNERIO.Standard.PropertyGridEx.CustomProperty = Nothing
        Dim FirstGridItem As GridItem = Nothing
        Dim FirstCategory As String = ""
        Dim FirstName As String = ""
        Dim IsSelected As Boolean

        ' First clear existing data
        With PropertyGridEx
            .Items.Clear()
            .Font = _App.Optionen.ViewSettings.ListFont
        End With

        ' With no collection, the grid stays empty and the map and error list are not redrawn
        ' here.
        If _Beringungen Is Nothing Then
            _HasGeometry = False
            Exit Sub
        End If

        ' Forces BatBaseBeringung to look the record up again against the current _GUID_Daten.
        _Beringung = Nothing

        ' The selected item is remembered only by its label, so the same field can be selected
        ' again for the new record.
        If Not PropertyGridEx.SelectedGridItem Is Nothing Then FirstGridItem = PropertyGridEx.SelectedGridItem

        PropertyGridEx.ShowCustomProperties = True
        PropertyGridEx.Font = _App.Optionen.ViewSettings.ListFont

        If _Beringungen.Flugstrecke() Is Nothing Then
            _HasGeometry = False
        Else
            _HasGeometry = True
        End If


        ' AddDetailsToGrid returns without adding anything when no observation resolves.
        AddDetailsToGrid(BatBaseBeringung)

        With PropertyGridEx
            RefreshMap()
            RefreshErrors()
            ' Collapse state is applied only after the items exist, because it works on their
            ' categories.
            ApplyCollapseStatus()

            IsSelected = False
            If Not FirstGridItem Is Nothing Then
                For Each gritem As Object In .Items
                    ' The new items are CustomProperty objects, never the old GridItem, so they
                    ' are matched by name.
                    If TypeOf gritem Is NORNERIO.Standard.PropertyGridEx.CustomProperty AndAlso CType(gritem, NORNERIO.Standard.PropertyGridEx.CustomProperty).Name = FirstGridItem.Label Then
                        .SelectPropertyGridItem(FirstGridItem.Label)
                        IsSelected = True
                        Exit For
                    End If
                Next
            End If

            ' Fallback: pick the smallest category and, within it, the smallest name. The
            ' categories are prefixed "A:" to "D:", so "A: Allgemeine Angaben" wins. Of its names
            ' "Art-Deutsch", "Art-Wissenschaftlich", "Beobachter", "Datum", "Ortsbezeichnung",
            ' "Ringnummer" and "Zentrale", the first one, "Art-Deutsch", is selected.
            If IsSelected = False Then

                FirstGridItem = Nothing

                ' Get what is supposed to be the first one
                For Each item In .Items
                    itm = TryCast(item, NORNERIO.Standard.PropertyGridEx.CustomProperty)
                    If Not itm Is Nothing Then
                        If itm.Category < FirstCategory Or FirstCategory = "" Then
                            FirstCategory = itm.Category
                            ' A smaller category resets FirstName, so a name from the previously
                            ' chosen category is not carried over.
                            FirstName = ""
                        End If
                        If itm.Category = FirstCategory Then
                            If itm.Name < FirstName Or FirstName = "" Then FirstName = itm.Name
                        End If
                    End If
                Next

                If FirstName.Trim <> "" Then PropertyGridEx.SelectPropertyGridItem(FirstName)
            End If

            RefreshButtons()
            PropertyGridEx.ShowCustomProperties = True
            PropertyGridEx.Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Adds the fields in four categories. Section A holds general data, B the coordinates, C
    ''' further details, and D recovery data. ID fields become readable text through DLookup against
    ''' lookup tables, and NZ turns Nothing into an empty string.
    ''' </summary>
    Private Sub AddDetailsToGrid(ByVal oBeringung As BaseClasses.clsBatBaseBeobachtung)

        Dim objGeo As clsCoordinateSystem = Nothing
        Dim Coord As NetTopologySuite.Geometries.Coordinate

        If oBeringung Is Nothing Then Exit Sub

        PropertyGridEx.Items.Add("Ringnummer", NZ(oBeringung.Ringnummer, ""), True, "A: Allgemeine Angaben", "", True)
        PropertyGridEx.Items.Add("Zentrale", NZ(oBeringung.Zentrale_Bezeichnung, ""), True, "A: Allgemeine Angaben", "", True)
        PropertyGridEx.Items.Add("Beobachter", NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Beobachter", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(oBeringung.GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""), True, "A: Allgemeine Angaben", "", True)
        PropertyGridEx.Items.Add("Ortsbezeichnung", NZ(oBeringung.Ortsbezeichnung, ""), True, "A: Allgemeine Angaben", "", True)
        PropertyGridEx.Items.Add("Datum", NZ(oBeringung.Datum, ""), True, "A: Allgemeine Angaben", "", True)
        PropertyGridEx.Items.Add("Art-Deutsch", NZ(oBeringung.Art.Art_Deutsch, ""), True, "A: Allgemeine Angaben", "", True)
        PropertyGridEx.Items.Add("Art-Wissenschaftlich", NZ(oBeringung.Art.Art_Wissenschaftlich_Autor, ""), True, "A: Allgemeine Angaben", "", True)

        If Not oBeringung.Fundpunkt Is Nothing Then

            ' Transforms the find point into the EPSG chosen in the view settings and fills objGeo
            ' with the target coordinate system, whose properties drive the branch below.
            Coord = oBeringung.Fundpunkt.GetCoordinate(CInt(Application.Optionen.ViewSettings.EPSG), objGeo)

            ' Systems with decimal values show each axis as the number followed by the text from
            ' Dezimalgrad2GradString_Ex, with Y listed first. Other systems show both axes rounded
            ' to whole units, X first; for example, 3456789.6 shows as 3456790.
            If objGeo.HasDecimals Then

                Dim aString As String = (_App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(Coord.Y, True))
                PropertyGridEx.Items.Add(_App.NetObjects.CoordSystems.GetLabelY(objGeo.EPSG), CStr(Coord.Y) & " (" & aString & ")", True, "B: Koordinate", "", True)

                aString = (_App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(Coord.X, False))
                PropertyGridEx.Items.Add(_App.NetObjects.CoordSystems.GetLabelX(objGeo.EPSG), CStr(Coord.X) & " (" & aString & ")", True, "B: Koordinate", "", True)

            Else
                PropertyGridEx.Items.Add(_App.NetObjects.CoordSystems.GetLabelX(objGeo.EPSG), Math.Round(Coord.X, 0), True, "B: Koordinate", "", True)
                PropertyGridEx.Items.Add(_App.NetObjects.CoordSystems.GetLabelY(objGeo.EPSG), Math.Round(Coord.Y, 0), True, "B: Koordinate", "", True)

            End If
            PropertyGridEx.Items.Add("Referenzsystem", objGeo.Name, True, "B: Koordinate", "", True)
        Else
            ' With no point, the coordinate system is set from the view EPSG only to get its axis
            ' labels for the placeholder rows.
            _App.NetObjects.CoordSys.FromEPSG(CInt(_App.Optionen.ViewSettings.EPSG))
            PropertyGridEx.Items.Add(_App.NetObjects.CoordSystems.GetLabelY(_App.NetObjects.CoordSys.EPSG), "keine Koordinate vorhanden", True, "B: Koordinate", "", True)
            PropertyGridEx.Items.Add(_App.NetObjects.CoordSystems.GetLabelX(_App.NetObjects.CoordSys.EPSG), "keine Koordinate vorhanden", True, "B: Koordinate", "", True)
        End If

        ' C: Weitere Angaben
        PropertyGridEx.Items.Add("Geschlecht", NZ(oBeringung.Zusatz.Geschlecht_Text, ""), True, "C: Weitere Angaben", "", True)
        PropertyGridEx.Items.Add("Gewicht (g)", NZ(oBeringung.Masse, ""), True, "C: Weitere Angaben", "", True)
        PropertyGridEx.Items.Add("Länge Unterarm (mm)", NZ(oBeringung.LenUnterarm, ""), True, "C: Weitere Angaben", "", True)
        PropertyGridEx.Items.Add("Länge 5. Finger (mm)", NZ(oBeringung.Len5Finger, ""), True, "C: Weitere Angaben", "", True)
        ' Each lookup appends the numeric ID directly to the criteria, so a missing match leaves
        ' an empty string through NZ.
        PropertyGridEx.Items.Add("Alter", NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Altersdefinition", "tblAlter", "ID_Alter=" & oBeringung.ID_Alter, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""), True, "C: Weitere Angaben", "", True)
        PropertyGridEx.Items.Add("Reproduktion", NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Reproduktion", "tblReproduktion", "ID_Reproduktion=" & oBeringung.ID_Reproduktion, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""), True, "C: Weitere Angaben", "", True)
        PropertyGridEx.Items.Add("Quartiertyp", NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Quartiertyp", "tblQuartiertyp", "ID_Quartiertyp=" & oBeringung.ID_Quartiertyp, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""), True, "C: Weitere Angaben", "", True)
        PropertyGridEx.Items.Add("Habitat", NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Habitat", "tblHabitat", "ID_Habitat=" & oBeringung.ID_Habitat, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""), True, "C: Weitere Angaben", "", True)
        PropertyGridEx.Items.Add("Biotop", NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & oBeringung.Zusatz.ID_Biotop, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""), True, "C: Weitere Angaben", "", True)
        PropertyGridEx.Items.Add("Zustand", NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Verhalten", "tblVerhalten", "ID_Verhalten=" & oBeringung.ID_Verhalten, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""), True, "C: Weitere Angaben", "", True)
        PropertyGridEx.Items.Add("Verletzung", NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & oBeringung.Zusatz.ID_Verletzung, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""), True, "C: Weitere Angaben", "", True)
        PropertyGridEx.Items.Add("Körperseite", NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & oBeringung.Zusatz.ID_Koerperseite, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""), True, "C: Weitere Angaben", "", True)
        PropertyGridEx.Items.Add("Aktueller Zustand", NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & oBeringung.Zusatz.ID_AktuellerZustand, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""), True, "C: Weitere Angaben", "", True)
        PropertyGridEx.Items.Add("Bemerkung", NZ(oBeringung.Bemerkung, ""), True, "C: Weitere Angaben", "", True)
        PropertyGridEx.Items.Add("Kartegesendet", NZ(oBeringung.Zusatz.Flag_Benachrichtigt, ""), True, "C: Weitere Angaben", "", True)

        ' Section D is added only when Tagesdifferenz is greater than 0. Records with 0 or less
        ' get no recovery rows.
        If oBeringung.Zusatz.Tagesdifferenz > 0 Then

            ' D: Angaben zum Wiederfund
            PropertyGridEx.Items.Add("Flugrichtung", NZ(oBeringung.Zusatz.Flugrichtung, ""), True, "D: Angaben zum Wiederfund", "", True)
            PropertyGridEx.Items.Add("Flugstrecke", _App.NetObjects.Functions.Flugstrecke_Text(CStr(NZ(oBeringung.Zusatz.Flugstrecke, ""))), True, "D: Angaben zum Wiederfund", "", True)
            PropertyGridEx.Items.Add("Tagesdifferenz", NZ(oBeringung.Zusatz.Tagesdifferenz, ""), True, "D: Angaben zum Wiederfund", "", True)
            PropertyGridEx.Items.Add("Zeitdifferenz", _App.NetObjects.Functions.Zeitdifferenz_Text(CStr(NZ(oBeringung.Zusatz.Zeitdifferenz, ""))), True, "D: Angaben zum Wiederfund", "", True)
            PropertyGridEx.Items.Add("Flugrichtung (Wiederfund)", NZ(oBeringung.Zusatz.WWFlugrichtung, ""), True, "D: Angaben zum Wiederfund", "", True)
            PropertyGridEx.Items.Add("Flugstrecke (Wiederfund)", _App.NetObjects.Functions.Flugstrecke_Text(CStr(NZ(oBeringung.Zusatz.WWFlugstrecke, ""))), True, "D: Angaben zum Wiederfund", "", True)
            PropertyGridEx.Items.Add("Tagesdifferenz (Wiederfund)", NZ(oBeringung.Zusatz.WWTagesdifferenz, ""), True, "D: Angaben zum Wiederfund", "", True)
            PropertyGridEx.Items.Add("Zeitdifferenz (Wiederfund)", _App.NetObjects.Functions.Zeitdifferenz_Text(CStr(NZ(oBeringung.Zusatz.WWZeitdifferenz, ""))), True, "D: Angaben zum Wiederfund", "", True)
        End If
    End Sub

    ''' <summary>
    ''' Saves the names of the collapsed categories, joined by "|", for example "B: Koordinate|D:
    ''' Angaben zum Wiederfund". An empty string means every category is expanded. Category names
    ''' are trimmed and taken only once each.
    ''' </summary>
    Private Sub SaveCollapseStatus()

        Dim catList As New List(Of String)
        Dim cControls As New NORNERIO.Standard.Components.clsControls
        Dim StringCollector As New System.Text.StringBuilder

        For Each item As NORNERIO.Standard.PropertyGridEx.CustomProperty In PropertyGridEx.Items
            If catList.Contains(item.Category.Trim) = False Then catList.Add(item.Category.Trim)
        Next

        For Each category As String In catList
            If cControls.IsCategoryExpanded(PropertyGridEx, category) = False Then
                If StringCollector.ToString = "" Then
                    StringCollector.Append(category)
                Else
                    StringCollector.Append("|" & category)
                End If
            End If
        Next

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "CollapsedCategories", StringCollector.ToString)
    End Sub

    ''' <summary>
    ''' Expands everything first and then collapses each saved category. When nothing is stored, the
    ''' grid stays fully expanded.
    ''' </summary>
    Private Sub ApplyCollapseStatus()
        Dim collapsedCats As String

        Dim CollapsedCatArray() As String
        Dim cControls As New NORNERIO.Standard.Components.clsControls

        PropertyGridEx.ExpandAllGridItems()

        collapsedCats = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "CollapsedCategories", "")

        If collapsedCats <> "" Then
            CollapsedCatArray = collapsedCats.Split("|"c)
            For Each cat As String In CollapsedCatArray
                cControls.ExpandCategory(PropertyGridEx, cat, False)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Restores both splitter positions. When none are saved, the defaults are the container height
    ''' minus 300 and minus 200; a height of 800 gives 500 and 600. The button icons are set, and
    ''' the button states are synced.
    ''' </summary>
    Private Sub InitControl()
        Dim Value As Integer

        If _App Is Nothing Then Exit Sub

        _LoadingInProgress = True
        With _App.NetObjects.Registry

            Value = CInt(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterDistance", CStr(SplitContainer.Height - 300)))
            SplitContainer.SplitterDistance = Value

            Value = CInt(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterDistanceDetails", CStr(SplitContainerDetails.Height - 200)))
            SplitContainerDetails.SplitterDistance = Value

        End With
        PropertyGridEx.Visible = True

        cmdShowMap.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Icons16_Anmeldung)
        cmdShowErrors.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Icons16_Korrekturinformationen)

        RefreshButtons()

        _LoadingInProgress = False
    End Sub

    ''' <summary>
    ''' The right-hand panel collapses only when both the map and the error pane are hidden. Within
    ''' SplitContainerDetails, Panel1 follows IsShowErrors and Panel2 follows IsShowMap. The check
    ''' buttons mirror the two settings.
    ''' </summary>
    Private Sub RefreshButtons()
        If IsShowErrors OrElse IsShowMap Then
            SplitContainer.Panel2Collapsed = False
        Else
            SplitContainer.Panel2Collapsed = True
        End If

        SplitContainerDetails.Panel1Collapsed = IsShowErrors = False
        SplitContainerDetails.Panel2Collapsed = IsShowMap = False

        If IsShowMap = True Then
            cmdShowMap.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
        Else
            cmdShowMap.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
        End If
        If IsShowErrors = True Then
            cmdShowErrors.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
        Else
            cmdShowErrors.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Collapse state is written to the registry each time the grid selection changes.
    ''' </summary>
    Private Sub PropertyGridEx_SelectedGridItemChanged(ByVal sender As Object, ByVal e As SelectedGridItemChangedEventArgs) Handles PropertyGridEx.SelectedGridItemChanged
        SaveCollapseStatus()
    End Sub

    ''' <summary>
    ''' Redraws only the collection's flight path and zooms to it, with no observation markers. When
    ''' _HasGeometry is True, _Beringungen must still be loaded.
    ''' </summary>
    Public Sub SetNewGeometryFromOrt()
        With GMapViewer
            .ClearOverlays()
            .SuspendLayout()
            If _HasGeometry = True Then
                .AddGeometrie("BatBase_Flugstrecke", _Beringungen.Flugstrecke(), 4326)
            End If
            .ZoomToGeometries()
            .RefreshMap(False)
            .ResumeLayout(True)
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Replaces all overlays with one given geometry in the EPSG supplied. A Nothing geometry just
    ''' leaves the map cleared.
    ''' </summary>
    Public Sub SetNewGeometry(ByVal Geometry As NetTopologySuite.Geometries.Geometry, ByVal EPSG As Integer)
        With GMapViewer
            .ClearOverlays()
            .SuspendLayout()
            If Geometry Is Nothing = False Then
                .AddGeometrie("BatBase_Geometrie", Geometry, EPSG, Nothing, "")
            End If
            .ZoomToGeometries()
            .RefreshMap(False, False)
            .ResumeLayout(True)
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Removes all overlays and redraws without changing the zoom.
    ''' </summary>
    Public Sub ClearGeometries()
        With GMapViewer
            .ClearOverlays()
            .SuspendLayout()
            .RefreshMap(False, False)
            .ResumeLayout(True)
            .Refresh()
        End With
    End Sub


    ''' <summary>
    ''' The IsShowMap setter stores the toggled value and updates the map and the buttons.
    ''' </summary>
    Private Sub cmdShowMap_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdShowMap.Click
        IsShowMap = Not IsShowMap
    End Sub

    Private Sub cmdShowErrors_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdShowErrors.Click
        IsShowErrors = Not IsShowErrors
    End Sub

    ''' <summary>
    ''' Skipped while InitControl applies stored values, so the restore does not write them back to
    ''' the registry.
    ''' </summary>
    Private Sub SplitContainer_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs) Handles SplitContainer.SplitterMoved
        If _LoadingInProgress Then Exit Sub
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", CStr(SplitContainer.SplitterDistance))
    End Sub

    ''' <summary>
    ''' Handles SplitContainerDetails. It stores its position under "SplitterDistanceDetails", the
    ''' key InitControl reads back.
    ''' </summary>
    Private Sub SplitContainerErrors_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs) Handles SplitContainerDetails.SplitterMoved
        If _LoadingInProgress Then Exit Sub
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistanceDetails", CStr(SplitContainerDetails.SplitterDistance))
    End Sub
End Class
