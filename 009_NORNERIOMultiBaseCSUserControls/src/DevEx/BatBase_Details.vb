' Shows one bat ringing record, or one of its recaptures, in an accordion with four sections: a
' filter, a read-only property grid of details, a list of correction entries and a map.
' Application must be set first; it hands the application to the child controls, builds the
' accordion once and clears the view. LoadData then picks the record to show by GUID, and
' RefreshData redraws grid, map, error list and section headings in that order. Section
' visibility, section expansion, collapsed grid categories and section heights are stored as
' per-application registry settings under RegistryName. The flags _IsBuildingGrid and
' _IsExpandIntern stop changes made by the code itself from being written back as if the user had
' made them.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraVerticalGrid.Events
Imports DevExpress.XtraVerticalGrid.Rows
Imports NetTopologySuite.Geometries

Namespace DevEx

    Partial Public Class BatBase_Details
        Inherits ctlBase

        ''' <summary>
        ''' Base registry section name; RegistryName appends the trimmed RegistryType to it, so
        ''' several instances can keep separate settings.
        ''' </summary>
        Private Const cRegistryName As String = "UserControls.BatBase_Details"
        ''' <summary>
        ''' Prefix for the per-section expansion keys, giving keys such as "Expanded_Filter" or
        ''' "Expanded_Map".
        ''' </summary>
        Private Const cExpandPrefix As String = "Expanded_"

#Region "Variable"

        Private _App As clsApplication = Nothing
        Private _Beringungen As clsBatBaseBeobachtungen
        ''' <summary>
        ''' Cached record for _GUID_Daten, filled lazily by BatBaseBeringung; set to Nothing
        ''' whenever the collection is reloaded or the grid is rebuilt, so the next read fetches it
        ''' again.
        ''' </summary>
        Private _Beringung As clsBatBaseBeobachtung = Nothing
        Private _Ringnummer As String = ""
        ''' <summary>
        ''' GUID of the record being shown: the ringing itself, or a recapture chosen in LoadData.
        ''' </summary>
        Private _GUID_Daten As String = ""
        ''' <summary>
        ''' True only when the loaded collection yields a flight path; SetNewGeometryFromOrt relies
        ''' on it before touching _Beringungen.
        ''' </summary>
        Private _HasGeometry As Boolean = False
        ''' <summary>
        ''' True only while InitControl runs; exposed through LoadingInProgress.
        ''' </summary>
        Private _LoadingInProgress As Boolean = False
        ''' <summary>
        ''' Set once the accordion exists; InitControl then returns early, and OnResize and the
        ''' expand handler ignore events until it is set.
        ''' </summary>
        Private _IsInit As Boolean = False

        Private _RegistryType As String = ""
        ''' <summary>
        ''' Raised while ApplyExpandStatus sets Expanded, so Akkordeon_ExpandStateChanged does not
        ''' save the states it is restoring.
        ''' </summary>
        Private _IsExpandIntern As Boolean = False
        ''' <summary>
        ''' Raised while the grid is cleared or rebuilt, so FocusedRowChanged fired by that work
        ''' does not overwrite the saved collapse state.
        ''' </summary>
        Private _IsBuildingGrid As Boolean = False

        Private ReadOnly _AkkordeonHelfer As New clsAccordion

        '  Akkordeon-Container
        Private _Akkordeon As AccordionControl = Nothing
        ''' <summary>
        ''' Tracks the heights of the four sections; registered in CreateBereichshoehen and applied
        ''' with the current registry name in BereichshoehenAnwenden.
        ''' </summary>
        Private _Bereichshoehen As clsAccordion.clsBereichshoehen = Nothing

        '  Accordion-Gruppen
        Private _grpFilter As AccordionControlElement = Nothing
        Private _grpDetails As AccordionControlElement = Nothing
        Private _grpErrors As AccordionControlElement = Nothing
        Private _grpMap As AccordionControlElement = Nothing

#End Region

#Region "Delegates und Events"

        ''' <summary>
        ''' Forwarded from the embedded filter when the user sets a new filter.
        ''' </summary>
        Public Event SetNewFilter()

        Public Event SortModusChanged()

#End Region

#Region "Konstruktoren"

        Public Sub New()

            ' Dieser Aufruf ist für den Designer erforderlich.
            InitializeComponent()

        End Sub

#End Region

#Region "Public Eigenschaften"

        ''' <summary>
        ''' Filterbereich anzeigen (True) oder verbergen (False).
        ''' </summary>
        ''' <returns>Eigenschaftswert anzeigen</returns>
        Public Property IsShowFilter() As Boolean
            Get
                ' Each visibility switch defaults to True, so a section is shown until it has been
                ' switched off and saved.
                Return LiesSchalter("IsShowFilter", True)
            End Get

            Set(ByVal Value As Boolean)
                SchreibeSchalter("IsShowFilter", Value)
            End Set

        End Property

        ''' <summary>
        ''' Detailbereich anzeigen (True) oder verbergen (False).
        ''' </summary>
        ''' <returns>Eigenschaftswert anzeigen</returns>
        Public Property IsShowDetails() As Boolean
            Get
                Return LiesSchalter("IsShowDetails", True)
            End Get

            Set(ByVal Value As Boolean)
                SchreibeSchalter("IsShowDetails", Value)
            End Set

        End Property

        ''' <summary>
        ''' Fehlerbereich anzeigen (True) oder verbergen (False).
        ''' </summary>
        ''' <returns>Eigenschaftswert anzeigen</returns>
        Public Property IsShowErrors() As Boolean
            Get
                Return LiesSchalter("IsShowErrors", True)
            End Get

            Set(ByVal Value As Boolean)
                SchreibeSchalter("IsShowErrors", Value)
            End Set

        End Property

        ''' <summary>
        ''' Kartenbereich anzeigen (True) oder verbergen (False).
        ''' </summary>
        ''' <returns>Eigenschaftswert anzeigen</returns>
        Public Property IsShowMap() As Boolean
            Get
                Return LiesSchalter("IsShowMap", True)
            End Get

            Set(ByVal Value As Boolean)
                SchreibeSchalter("IsShowMap", Value)
            End Set

        End Property

        ''' <summary>
        ''' Liest einen Sicht-Schalter aus der Registry und gibt True zurück, wenn der Bereich angezeigt werden soll.
        ''' </summary>
        Private Function LiesSchalter(ByVal sSchluessel As String, ByVal bVorgabe As Boolean) As Boolean
            ' Without an application there is no registry access, so the default is returned.
            If _App Is Nothing Then Return bVorgabe

            ' The setting is stored as "1" or "0"; the default is passed in the same form.
            Dim sValue As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, sSchluessel, IIf(bVorgabe, "1", "0"))

            ' A non-numeric stored value falls back to the default instead of reaching CBool.
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then Return bVorgabe

            ' CBool on a numeric string gives False for "0" and True for any other number, so "1"
            ' reads as True.
            Return CBool(sValue)
        End Function

        ''' <summary>
        ''' Schreibt einen Sicht-Schalter in die Registry.
        ''' </summary>
        Private Sub SchreibeSchalter(ByVal sSchluessel As String, ByVal bWert As Boolean)
            If _App Is Nothing Then Exit Sub

            ' Nur speichern wenn sich der Wert geändert hat
            Dim bAlterWert As Boolean = LiesSchalter(sSchluessel, Not bWert)
            ' The old value is read with the opposite of the new one as its default, so a
            ' non-numeric entry counts as different and is always overwritten.
            If bAlterWert = bWert Then Exit Sub

            ' Storing first matters: RefreshData and RefreshDesign read the switch again through
            ' LiesSchalter and must see the new value.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, sSchluessel, IIf(bWert, "1", "0"))

            ' Erstmal das Grid neu aufbauen, bevor die Sichtbarkeit eingestellt wird. Sonst gibt es Gridfehler.
            RefreshData()
            ' Applies the group visibility and the section heights only after the grid has been
            ' rebuilt.
            RefreshDesign()
        End Sub

        ''' <summary>
        ''' Suffix for RegistryName. Set it before Application: the Application setter passes
        ''' RegistryName to the map viewer, and InitControl, which uses the suffix for the
        ''' correction list, runs only once.
        ''' </summary>
        Public Property RegistryType() As String
            Get
                Return _RegistryType
            End Get

            Set(ByVal Value As String)
                _RegistryType = Value
                ' Nothing is stored as an empty string so that RegistryName can call Trim without
                ' a null check.
                If _RegistryType Is Nothing Then _RegistryType = ""
            End Set

        End Property

        Private ReadOnly Property RegistryName() As String
            Get
                ' An empty or blank type gives "UserControls.BatBase_Details"; type "X" gives
                ' "UserControls.BatBase_Details_X".
                If _RegistryType.Trim = "" Then Return cRegistryName Else Return cRegistryName & "_" & _RegistryType.Trim
            End Get
        End Property

        ''' <summary>
        ''' Hidden from the designer's property grid; it exposes the embedded filter control itself.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property Filterbereich() As BatBase_Filter
            Get
                Return Filter
            End Get
        End Property

        ''' <summary>
        ''' Returns the record for GUID_Daten, fetched from the collection only when nothing is
        ''' cached or the cached record has a different GUID. Returns Nothing when no collection is
        ''' loaded.
        ''' </summary>
        Private ReadOnly Property BatBaseBeringung() As clsBatBaseBeobachtung
            Get
                If _Beringungen Is Nothing Then Return Nothing

                If _Beringung Is Nothing Then
                    _Beringung = _Beringungen.BatBaseBeringung(GUID_Daten)
                Else
                    ' GUID_Equal compares the two GUID strings, so a change of GUID_Daten replaces
                    ' the cache on the next read.
                    If Not Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Daten, _Beringung.GUID_Daten) Then
                        _Beringung = _Beringungen.BatBaseBeringung(GUID_Daten)
                    End If
                End If

                Return _Beringung
            End Get
        End Property

        Public ReadOnly Property HasGeometry() As Boolean
            Get
                Return _HasGeometry
            End Get
        End Property

        ''' <summary>
        ''' Hidden from the designer because the application object is only known at run time.
        ''' </summary>
        <Browsable(False)>
        Public Property Application() As clsApplication
            Get
                Return _App
            End Get

            Set(ByVal Value As clsApplication)
                ' Nothing is ignored, so once an application is set it cannot be removed through
                ' this property.
                If Value Is Nothing Then Exit Property

                _App = Value
                Filter.Application = _App
                ' The map viewer receives RegistryName as it is at this moment; a later change of
                ' RegistryType does not reach it.
                MapViewer.SetApplication(_App, RegistryName)
                KorrekturInformationen_List.Application = _App

                ' Builds the accordion on the first call only; later calls return at once because
                ' of _IsInit.
                InitControl()

                ' Starts with an empty view; False skips RefreshMap, though ClearGeometries inside
                ' Clear still redraws the map.
                Clear(False)
            End Set

        End Property

        Public Property Map_ToolBarVisible() As Boolean
            Get
                Return MapViewer.ToolBarVisible
            End Get

            Set(ByVal Value As Boolean)
                MapViewer.ToolBarVisible = Value
            End Set

        End Property

        Public Property Map_StatusBarVisible() As Boolean
            Get
                Return MapViewer.StatusBarVisible
            End Get

            Set(ByVal Value As Boolean)
                MapViewer.StatusBarVisible = Value
            End Set

        End Property

        Public ReadOnly Property Ringnummer() As String
            Get
                Return _Ringnummer
            End Get
        End Property

        Public ReadOnly Property GUID_Daten() As String
            Get
                Return _GUID_Daten
            End Get
        End Property

        ''' <summary>
        ''' Reading Handle makes Windows Forms create the window handle if it does not exist yet.
        ''' </summary>
        Public ReadOnly Property hWnd() As Integer
            Get
                Return CInt(Handle)
            End Get
        End Property

        ''' <summary>
        ''' True only while InitControl is running.
        ''' </summary>
        Public ReadOnly Property LoadingInProgress() As Boolean
            Get
                Return _LoadingInProgress
            End Get
        End Property

#End Region

#Region "Public Methoden"

        ''' <summary>
        ''' Loads a collection holding one ringing and its recaptures. The ringing is shown by
        ''' default; a given GUID is used only when it matches one of the recaptures. Ends with a
        ''' full RefreshData.
        ''' </summary>
        Public Sub LoadData(ByVal Beobachtungen As clsBatBaseBeobachtungen, Optional ByVal GUID_Daten As String = "")
            _Beringungen = Beobachtungen
            ' Drops the cached record so BatBaseBeringung fetches it again from the new
            ' collection.
            _Beringung = Nothing

            ' A collection without a ring number is treated like no collection: everything is
            ' reset in the Else branch.
            If _Beringungen IsNot Nothing AndAlso _Beringungen.Ringnummer.Trim <> "" Then
                _Ringnummer = _Beringungen.Ringnummer
                _GUID_Daten = _Beringungen.Beringung_GUID_Daten

                ' Example: a GUID equal to the ringing's GUID, or one that matches no recapture,
                ' leaves the ringing selected; a GUID equal to recapture 2's GUID selects that
                ' recapture, stored in standard GUID format.
                If GUID_Daten.Trim <> "" Then
                    If Not Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Daten, GUID_Daten) Then
                        For t As Integer = 0 To _Beringungen.Wiederfunde_Count - 1
                            If Standard.Components.clsGlobalFunctions.GUID_Equal(_Beringungen.Wiederfund_GUID_Daten(t), GUID_Daten) Then
                                _GUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)
                                Exit For
                            End If
                        Next
                    End If
                End If
            Else
                ' The collection is dropped too, so later steps see Nothing rather than a
                ' collection without a ring number.
                _Beringungen = Nothing
                _Ringnummer = ""
                _GUID_Daten = ""
            End If

            ' Flugstrecke is called with the same arguments RefreshMap and SetNewGeometryFromOrt
            ' use.
            _HasGeometry = _Beringungen IsNot Nothing AndAlso _Beringungen.Flugstrecke(Nothing, Nothing, False) IsNot Nothing

            ' Runs the grid, map, error and heading refresh, each of which checks its own
            ' visibility switch.
            RefreshData()
        End Sub

        ''' <summary>
        ''' Empties the grid and the map and resets the headings; the map is redrawn at its default
        ''' view only when DoRefreshMap is True.
        ''' </summary>
        Public Sub Clear(ByVal DoRefreshMap As Boolean)
            If _Ringnummer.Trim <> "" Then _Ringnummer = ""
            _Beringungen = Nothing
            _HasGeometry = False

            ' The guard keeps FocusedRowChanged, fired by ClearRows, from saving the collapse
            ' state of an empty grid; Finally resets it even if clearing throws.
            _IsBuildingGrid = True
            Try
                PropertyGridEx.ClearRows()
                PropertyGridEx.Refresh()
            Finally
                _IsBuildingGrid = False
            End Try
            ' ClearGeometries removes the overlays and redraws the map even when DoRefreshMap is
            ' False.
            ClearGeometries()
            If DoRefreshMap Then RefreshMap()

            ' With _Beringungen now Nothing, both headings lose their counts.
            RefreshUeberschriften()
        End Sub

        ''' <summary>
        ''' The grid is built first and the headings last, because RefreshUeberschriften counts the
        ''' grid rows and the rows of the error list.
        ''' </summary>
        Private Sub RefreshData()
            RefreshGrid()
            RefreshMap()
            RefreshErrors()
            RefreshUeberschriften()
        End Sub

        ''' <summary>
        ''' Loads the correction entries for the record shown. It is skipped when the section is
        ''' hidden or no collection with a ring number is loaded.
        ''' </summary>
        Private Sub RefreshErrors()
            If Not IsShowErrors Then Exit Sub
            If _Beringungen Is Nothing Then Exit Sub
            If _Beringungen.Ringnummer.Trim = "" Then Exit Sub

            With KorrekturInformationen_List
                .MaxItems = 0
                If BatBaseBeringung IsNot Nothing Then
                    ' The list is filtered on the GUID of the record shown, so a recapture lists
                    ' its own corrections rather than those of the ringing. When no record
                    ' resolves, the previous WhereClause stays in effect.
                    .WhereClause = "tblKorrekturInformationen.GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(BatBaseBeringung.GUID_Daten, _App.Database.OLEDBConnection, ",", True)
                End If
                .RefreshData(True)
            End With
        End Sub

        ''' <summary>
        ''' Draws the flight path, the ringing point and, for a recapture, its observation point,
        ''' then centres the map on the recapture or otherwise on the ringing point.
        ''' </summary>
        Private Sub RefreshMap()
            ' A Double set to Nothing is 0; 0/0 is later taken to mean that no recapture point was
            ' chosen.
            Dim dX As Double = Nothing
            Dim dY As Double = Nothing

            If Not IsShowMap Then Exit Sub

            With MapViewer
                .SuspendLayout()

                ' Old overlays and the old find marker are removed before anything is added again,
                ' so points never pile up across reloads.
                .ClearOverlays()
                .ClearFundpunkt()

            End With

            If _Beringungen IsNot Nothing Then
                ' The flight path is passed with EPSG 4326, matching the WGS84 coordinates used
                ' below.
                If (_Beringungen.Flugstrecke(Nothing, Nothing, False) IsNot Nothing) Then MapViewer.AddGeometrie("BatBase_Flugstrecke", _Beringungen.Flugstrecke(Nothing, Nothing, False), 4326, Nothing, "")
                If BatBaseBeringung IsNot Nothing Then
                    ' A recapture is shown: its WGS84 point is added as an observation, and the
                    ' map centres on it.
                    If Not Standard.Components.clsGlobalFunctions.GUID_Equal(BatBaseBeringung.GUID_Daten, _Beringungen.Beringung_GUID_Daten) Then
                        MapViewer.AddBeobachtung(BatBaseBeringung.xWGS84, BatBaseBeringung.yWGS84, "", Nothing)
                        dX = BatBaseBeringung.xWGS84
                        dY = BatBaseBeringung.yWGS84
                    End If

                    ' The ringing point is always drawn when present, with the find-point marker.
                    If _Beringungen.HasBeringung Then
                        MapViewer.AddGeometrie("Beringung", _Beringungen.Beringung_Point, 4326, Nothing, "")
                        MapViewer.Overlay("Beringung").Marker = Standard.WebTile.Steuerung.Nadelart.Fundpunkt
                        ' Example: with a recapture at x 8.5, y 47.3 the centre stays there; when
                        ' the ringing itself is shown, dX and dY are still 0 and take the ringing
                        ' point.
                        If dX = 0 And dY = 0 Then
                            dX = _Beringungen.Beringung_Point.X
                            dY = _Beringungen.Beringung_Point.Y
                        End If
                    End If
                End If
            End If

            With MapViewer
                ' With neither point set, this zooms to 0/0.
                .ZoomToPoint(dX, dY)
                .RefreshMap(False, False)

                .ResumeLayout(True)
                .Refresh()
            End With
        End Sub

        ''' <summary>
        ''' Rebuilds the detail grid for the current record and tries to keep the row that had
        ''' focus; if that row is gone, it focuses the first row in sorted order.
        ''' </summary>
        Private Sub RefreshGrid()
            Dim editorRow As EditorRow = Nothing
            Dim sFoundFocus As String = ""

            Dim sFoundPointCategory As String = ""
            Dim sFoundPointTerm As String = ""

            Dim bFocusRestored As Boolean = False

            If Not IsShowDetails Then Exit Sub
            If _App Is Nothing Then Exit Sub

            _IsBuildingGrid = True

            Try
                With PropertyGridEx
                    ' The focused row is remembered by name, because the row objects are discarded
                    ' by ClearRows.
                    If .FocusedRow IsNot Nothing Then sFoundFocus = .FocusedRow.Name & ""

                    .ClearRows()
                    .Font = _App.Optionen.ViewSettings.ListFont
                End With

                ' Exit Sub inside Try still runs Finally, so the flag is reset, but the Refresh
                ' after the block is skipped.
                If _Beringungen Is Nothing Then Exit Sub

                ' Forces BatBaseBeringung to fetch the record again, so the grid never shows a
                ' stale cached copy.
                _Beringung = Nothing
                AddDetailsToGrid(BatBaseBeringung)
                ' Collapses the categories stored in the registry after the rows exist, since the
                ' categories come from the added rows.
                ApplyCollapseStatus()
                ' Restoring focus by name works across records because AddDetailsToGrid adds the
                ' same row set each time, except for the recapture block.
                If sFoundFocus <> "" Then
                    For Each editorRow In PropertyGridEx.ValueRows
                        If editorRow.Name = sFoundFocus Then
                            PropertyGridEx.FocusedRow = editorRow
                            bFocusRestored = True
                            Exit For
                        End If
                    Next
                End If

                ' Erste Zeile aktivieren, falls keine Zeile mit Focus gefunden wurde
                If Not bFocusRestored Then
                    ' Picks the smallest category with the < string comparison, and within it the
                    ' smallest row name; a smaller category resets the chosen name so that only
                    ' names from that category compete.
                    For Each editorRow In PropertyGridEx.ValueRows
                        If editorRow IsNot Nothing Then
                            ' With the categories passed to AddRow, "Allgemeine Angaben" sorts
                            ' before "Koordinate" and "Weitere Angaben" and wins.
                            If (PropertyGridEx.GetCategory(editorRow) < sFoundPointCategory) Or (sFoundPointCategory = "") Then
                                sFoundPointCategory = PropertyGridEx.GetCategory(editorRow)
                                sFoundPointTerm = ""
                            End If

                            If PropertyGridEx.GetCategory(editorRow) = sFoundPointCategory Then
                                If (editorRow.Name < sFoundPointTerm) Or (sFoundPointTerm = "") Then sFoundPointTerm = editorRow.Name
                            End If
                        End If
                    Next

                    ' An empty grid leaves no candidate, and nothing is focused.
                    If sFoundPointTerm.Trim <> "" Then
                        PropertyGridEx.FocusRow(sFoundPointTerm)
                    End If
                End If

            Finally
                _IsBuildingGrid = False
            End Try

            ' Runs only when the rebuild got past the early exit for a missing collection.
            PropertyGridEx.Refresh()
        End Sub

        ''' <summary>
        ''' Adds the record's rows to the grid in the categories general, coordinate, further
        ''' details and, for recaptures, recapture details. Null values become empty strings through
        ''' nz, and ID fields are turned into text with DLookup against their lookup tables.
        ''' </summary>
        Private Sub AddDetailsToGrid(ByVal oBeringung As clsBatBaseBeobachtung)
            Dim SrcCs As Standard.GIS.clsCoordinateSystem = Nothing
            Dim DecCoordinate As Coordinate

            ' Ausgabe der allgemeinen und display-spezifischen Kopfdaten für die gesetzte Ringnummer.
            If oBeringung Is Nothing Then Exit Sub

            ' Allgemeine Angaben
            PropertyGridEx.AddRow("Ringnummer", Standard.Components.clsGlobalFunctions.nz(oBeringung.Ringnummer, ""), True, "Allgemeine Angaben", "", True)
            PropertyGridEx.AddRow("Zentrale", Standard.Components.clsGlobalFunctions.nz(oBeringung.Zentrale_Bezeichnung, ""), True, "Allgemeine Angaben", "", True)
            ' The observer's name is looked up by GUID in tblBeobachter, using the same formatted
            ' GUID form as the correction-list filter.
            PropertyGridEx.AddRow("Beobachter", Standard.Components.clsGlobalFunctions.nz(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Beobachter", "tblBeobachter", "GUID_Beobachter=" & Standard.Components.clsGlobalFunctions.FormatGUID(oBeringung.GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""), True, "Allgemeine Angaben", "", True)
            PropertyGridEx.AddRow("Ortsbezeichnung", Standard.Components.clsGlobalFunctions.nz(oBeringung.Ortsbezeichnung, ""), True, "Allgemeine Angaben", "", True)
            PropertyGridEx.AddRow("Datum", Standard.Components.clsGlobalFunctions.nz(oBeringung.Datum, ""), True, "Allgemeine Angaben", "", True)
            PropertyGridEx.AddRow("Art-Deutsch", Standard.Components.clsGlobalFunctions.nz(oBeringung.Art.Art_Deutsch, ""), True, "Allgemeine Angaben", "", True)
            PropertyGridEx.AddRow("Art-Wissenschaftlich", Standard.Components.clsGlobalFunctions.nz(oBeringung.Art.Art_Wissenschaftlich_Autor, ""), True, "Allgemeine Angaben", "", True)

            ' Koordinaten
            If oBeringung.Fundpunkt IsNot Nothing Then DecCoordinate = oBeringung.Fundpunkt.GetCoordinate(_App.Optionen.ViewSettings.EPSG, SrcCs) Else DecCoordinate = Nothing

            ' Coordinate rows are written only when GetCoordinate returned a coordinate and SrcCs
            ' has been set.
            If DecCoordinate IsNot Nothing AndAlso SrcCs IsNot Nothing Then
                ' Systems with decimals get Y first, each value followed by its degree string; the
                ' True and False arguments tell Y from X.
                If SrcCs.HasDecimals Then
                    Dim sCoord As String
                    sCoord = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(DecCoordinate.Y, True)
                    PropertyGridEx.AddRow(_App.NetObjects.CoordSystems.GetLabelY(SrcCs.EPSG), DecCoordinate.Y & " (" & sCoord & ")", True, "Koordinate", "", True)
                    sCoord = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(DecCoordinate.X, False)
                    PropertyGridEx.AddRow(_App.NetObjects.CoordSystems.GetLabelX(SrcCs.EPSG), DecCoordinate.X & " (" & sCoord & ")", True, "Koordinate", "", True)
                Else
                    ' Other systems get X then Y, rounded to whole units; Math.Round rounds halves
                    ' to even, so 12.5 becomes 12 and 13.5 becomes 14.
                    PropertyGridEx.AddRow(_App.NetObjects.CoordSystems.GetLabelX(SrcCs.EPSG), Math.Round(DecCoordinate.X, 0), True, "Koordinate", "", True)
                    PropertyGridEx.AddRow(_App.NetObjects.CoordSystems.GetLabelY(SrcCs.EPSG), Math.Round(DecCoordinate.Y, 0), True, "Koordinate", "", True)
                End If

                PropertyGridEx.AddRow("Referenzsystem", SrcCs.Name, True, "Koordinate", "", True)
            Else
                ' Without a coordinate, the shared coordinate system is set to the view EPSG only
                ' to label the two placeholder rows.
                _App.NetObjects.CoordSys.FromEPSG(_App.Optionen.ViewSettings.EPSG)
                PropertyGridEx.AddRow(_App.NetObjects.CoordSystems.GetLabelY(_App.NetObjects.CoordSys.EPSG), "keine Koordinate vorhanden", True, "Koordinate", "", True)
                PropertyGridEx.AddRow(_App.NetObjects.CoordSystems.GetLabelX(_App.NetObjects.CoordSys.EPSG), "keine Koordinate vorhanden", True, "Koordinate", "", True)
            End If

            ' Weitere Angaben
            PropertyGridEx.AddRow("Geschlecht", Standard.Components.clsGlobalFunctions.nz(oBeringung.Zusatz.Geschlecht_Text, ""), True, "Weitere Angaben", "", True)
            PropertyGridEx.AddRow("Gewicht (g)", Standard.Components.clsGlobalFunctions.nz(oBeringung.Masse, ""), True, "Weitere Angaben", "", True)
            PropertyGridEx.AddRow("Länge Unterarm (mm)", Standard.Components.clsGlobalFunctions.nz(oBeringung.LenUnterarm, ""), True, "Weitere Angaben", "", True)
            PropertyGridEx.AddRow("Länge 5. Finger (mm)", Standard.Components.clsGlobalFunctions.nz(oBeringung.Len5Finger, ""), True, "Weitere Angaben", "", True)
            ' Lookups by numeric ID are built by plain concatenation, for example "ID_Alter=3".
            PropertyGridEx.AddRow("Alter", Standard.Components.clsGlobalFunctions.nz(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Altersdefinition", "tblAlter", "ID_Alter=" & oBeringung.ID_Alter, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""), True, "Weitere Angaben", "", True)
            PropertyGridEx.AddRow("Reproduktion", Standard.Components.clsGlobalFunctions.nz(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Reproduktion", "tblReproduktion", "ID_Reproduktion=" & oBeringung.ID_Reproduktion, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""), True, "Weitere Angaben", "", True)
            PropertyGridEx.AddRow("Quartiertyp", Standard.Components.clsGlobalFunctions.nz(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Quartiertyp", "tblQuartiertyp", "ID_Quartiertyp=" & oBeringung.ID_Quartiertyp, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""), True, "Weitere Angaben", "", True)
            PropertyGridEx.AddRow("Habitat", Standard.Components.clsGlobalFunctions.nz(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Habitat", "tblHabitat", "ID_Habitat=" & oBeringung.ID_Habitat, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""), True, "Weitere Angaben", "", True)
            ' Biotop, Verletzung, Körperseite and Aktueller Zustand all read ItemValue from
            ' tblUserRefList, each keyed by its own ID_URef.
            PropertyGridEx.AddRow("Biotop", Standard.Components.clsGlobalFunctions.nz(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & oBeringung.Zusatz.ID_Biotop, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""), True, "Weitere Angaben", "", True)
            PropertyGridEx.AddRow("Zustand", Standard.Components.clsGlobalFunctions.nz(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Verhalten", "tblVerhalten", "ID_Verhalten=" & oBeringung.ID_Verhalten, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""), True, "Weitere Angaben", "", True)
            PropertyGridEx.AddRow("Verletzung", Standard.Components.clsGlobalFunctions.nz(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & oBeringung.Zusatz.ID_Verletzung, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""), True, "Weitere Angaben", "", True)
            PropertyGridEx.AddRow("Körperseite", Standard.Components.clsGlobalFunctions.nz(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & oBeringung.Zusatz.ID_Koerperseite, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""), True, "Weitere Angaben", "", True)
            PropertyGridEx.AddRow("Aktueller Zustand", Standard.Components.clsGlobalFunctions.nz(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & oBeringung.Zusatz.ID_AktuellerZustand, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""), True, "Weitere Angaben", "", True)
            PropertyGridEx.AddRow("Bemerkung", Standard.Components.clsGlobalFunctions.nz(oBeringung.Bemerkung, ""), True, "Weitere Angaben", "", True)
            PropertyGridEx.AddRow("Karte gesendet", If(oBeringung.Zusatz.Flag_Benachrichtigt, "Ja", "Nein"), True, "Weitere Angaben", "", True)

            ' Angaben zum Wiederfund
            If oBeringung.Zusatz.Tagesdifferenz > 0 Then
                ' Recapture details are written only when Tagesdifferenz is above 0; the
                ' Flugstrecke and Zeitdifferenz values pass through the application's text
                ' formatters.
                PropertyGridEx.AddRow("Flugrichtung", Standard.Components.clsGlobalFunctions.nz(oBeringung.Zusatz.Flugrichtung, ""), True, "Angaben zum Wiederfund", "", True)
                PropertyGridEx.AddRow("Flugstrecke", _App.NetObjects.Functions.Flugstrecke_Text(Standard.Components.clsGlobalFunctions.nz(oBeringung.Zusatz.Flugstrecke, "")), True, "Angaben zum Wiederfund", "", True)
                PropertyGridEx.AddRow("Tagesdifferenz", Standard.Components.clsGlobalFunctions.nz(oBeringung.Zusatz.Tagesdifferenz, ""), True, "Angaben zum Wiederfund", "", True)
                PropertyGridEx.AddRow("Zeitdifferenz", _App.NetObjects.Functions.Zeitdifferenz_Text(Standard.Components.clsGlobalFunctions.nz(oBeringung.Zusatz.Zeitdifferenz, "")), True, "Angaben zum Wiederfund", "", True)
                PropertyGridEx.AddRow("Flugrichtung (Wiederfund)", Standard.Components.clsGlobalFunctions.nz(oBeringung.Zusatz.WWFlugrichtung, ""), True, "Angaben zum Wiederfund", "", True)
                PropertyGridEx.AddRow("Flugstrecke (Wiederfund)", _App.NetObjects.Functions.Flugstrecke_Text(Standard.Components.clsGlobalFunctions.nz(oBeringung.Zusatz.WWFlugstrecke, "")), True, "Angaben zum Wiederfund", "", True)
                PropertyGridEx.AddRow("Tagesdifferenz (Wiederfund)", Standard.Components.clsGlobalFunctions.nz(oBeringung.Zusatz.WWTagesdifferenz, ""), True, "Angaben zum Wiederfund", "", True)
                PropertyGridEx.AddRow("Zeitdifferenz (Wiederfund)", _App.NetObjects.Functions.Zeitdifferenz_Text(Standard.Components.clsGlobalFunctions.nz(oBeringung.Zusatz.WWZeitdifferenz, "")), True, "Angaben zum Wiederfund", "", True)
            End If
        End Sub

        ''' <summary>
        ''' Stores the names of the collapsed grid categories as one string in the registry, for
        ''' example "Koordinate|Weitere Angaben".
        ''' </summary>
        Private Sub SaveCollapseStatus()
            Dim categories As New List(Of String)
            Dim sb As New Text.StringBuilder()

            If _App Is Nothing Then Exit Sub

            ' Categories are collected once each, trimmed, in the order their rows first appear.
            For Each row As EditorRow In PropertyGridEx.ValueRows
                If Not categories.Contains(PropertyGridEx.GetCategory(row).Trim) Then
                    categories.Add(PropertyGridEx.GetCategory(row).Trim)
                End If
            Next

            ' Only collapsed categories are written, so an empty string means every category is
            ' expanded.
            For Each category As String In categories
                If Not PropertyGridEx.IsCategoryExpanded(category) Then
                    If sb.ToString = "" Then
                        sb.Append(category)
                    Else
                        sb.Append("|" & category)
                    End If
                End If
            Next

            ' Called from FocusedRowChanged; the state is saved on the next change of focus, not
            ' at the moment a category is folded.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "CollapsedCategories", sb.ToString)
        End Sub

        ''' <summary>
        ''' Expands every category, then collapses those named in the registry string. Needs _App to
        ''' be set; RefreshGrid checks this before calling it.
        ''' </summary>
        Private Sub ApplyCollapseStatus()
            Dim collapsedCategoriesData As String
            Dim collapsedCategories() As String
            Dim category As String

            ' Expanding everything first means categories missing from the saved list always end
            ' up open.
            PropertyGridEx.ExpandAll()

            collapsedCategoriesData = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "CollapsedCategories", "")
            If collapsedCategoriesData <> "" Then
                ' A category name containing "|" would be split into two names here.
                collapsedCategories = collapsedCategoriesData.Split("|"c)
                For Each category In collapsedCategories
                    PropertyGridEx.SetCategoryExpanded(category, False)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Redraws only the flight path of the loaded collection and fits the view to it; without a
        ''' path the overlays are simply cleared.
        ''' </summary>
        Public Sub SetNewGeometryFromOrt()
            With MapViewer
                .ClearOverlays()
                .SuspendLayout()

                If _HasGeometry Then
                    .AddGeometrie("BatBase_Flugstrecke", _Beringungen.Flugstrecke(Nothing, Nothing, False), 4326, Nothing, "")
                End If

                ' Zooms to the extent of the overlays added above, not to a single point as
                ' RefreshMap does.
                .ZoomToGeometries()

                .RefreshMap(False, False)
                .ResumeLayout(True)
                .Refresh()
            End With
        End Sub

        ''' <summary>
        ''' Replaces all overlays with a single given geometry in the given EPSG system and fits the
        ''' view to it; Nothing just clears the map.
        ''' </summary>
        Public Sub SetNewGeometry(ByVal Geometry As Geometry, ByVal EPSG As Integer)
            With MapViewer
                .ClearOverlays()
                .SuspendLayout()

                If Geometry IsNot Nothing Then
                    .AddGeometrie("BatBase_Geometrie", Geometry, EPSG, Nothing, "")
                End If

                .ZoomToGeometries()

                .RefreshMap(False, False)
                .ResumeLayout(True)
                .Refresh()

            End With
        End Sub

        ''' <summary>
        ''' Removes every overlay and redraws the map with SuspendLayout and ResumeLayout around the
        ''' work.
        ''' </summary>
        Public Sub ClearGeometries()
            With MapViewer
                .ClearOverlays()
                .SuspendLayout()

                .RefreshMap(False, False)
                .ResumeLayout(True)
                .Refresh()

            End With
        End Sub

#End Region

#Region "Steuerelement-Ereignisbehandlungsroutinen"

        ''' <summary>
        ''' Used as the point at which the grid's collapse state is saved.
        ''' </summary>
        Private Sub PropertyGridEx_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles PropertyGridEx.FocusedRowChanged
            ' Focus changes caused by clearing or rebuilding the grid are ignored, so they cannot
            ' store a half-built state.
            If _IsBuildingGrid Then Exit Sub

            SaveCollapseStatus()
        End Sub

        ''' <summary>
        ''' Wired to a header button in CreateHeaderButtons rather than with Handles.
        ''' </summary>
        Private Sub cmdSetFilter_Click(sender As Object, e As ContextItemClickEventArgs)
            Filter.SetFilter()
        End Sub

        Private Sub cmdClearFilter_Click(sender As Object, e As ContextItemClickEventArgs)
            Filter.ClearFilter()
        End Sub

        ''' <summary>
        ''' Both filter events are passed on unchanged to the host of this control.
        ''' </summary>
        Private Sub Filter_SetNewFilter() Handles Filter.SetNewFilter
            RaiseEvent SetNewFilter()
        End Sub

        Private Sub Filter_SortModusChanged() Handles Filter.SortModusChanged
            RaiseEvent SortModusChanged()
        End Sub

#End Region

#Region "Akkordeon-Steuerung"

        ''' <summary>
        ''' Baut den Akkordeon-Container mit den Bereichen Filter, Details, Fehlerprotokoll und Karte auf.
        ''' </summary>
        Private Sub InitControl()
            ' Runs once and only with an application, since the registry-based settings below need
            ' it.
            If _App Is Nothing Then Exit Sub
            If _IsInit Then Exit Sub

            ' Finally resets the flag even if building the accordion throws.
            _LoadingInProgress = True
            Try
                ' Ab sofort sichtbar
                PropertyGridEx.Visible = True

                ' Same suffix rule as RegistryName but with the base "BatBase_Details", so the
                ' correction list keeps its own settings for each RegistryType.
                Dim sRegistryType As String = "BatBase_Details"
                If _RegistryType.Trim <> "" Then sRegistryType &= "_" & _RegistryType.Trim

                With KorrekturInformationen_List
                    .RegistryType = sRegistryType
                End With

                ' The groups must exist before _IsInit is set and RefreshDesign applies their
                ' visibility.
                CreateAkkordeon()
                _IsInit = True
                RefreshDesign()

                ' Runs last, with _IsExpandIntern set, so restoring the states does not save them
                ' again.
                ApplyExpandStatus()

            Finally
                _LoadingInProgress = False
            End Try

        End Sub

        ''' <summary>
        ''' Builds the accordion through clsAccordion, adds the four groups with their child
        ''' controls, the filter header buttons and the height tracking, then attaches the expand
        ''' handler.
        ''' </summary>
        Private Sub CreateAkkordeon()
            _Akkordeon = _AkkordeonHelfer.ErzeugeAkkordeon(Me)
            _Akkordeon.AccessibleName = "Angaben zur Beringung"
            _Akkordeon.AccessibleDescription = "Bereiche mit Filter und weiteren Angaben zur gewählten Beringung"

            ' The detail, error and map groups start with content seven font lines high; the
            ' filter group gets 0 and is sized later from its desired height.
            Dim iInhHoehe As Integer = Font.Height * 7

            _grpFilter = _AkkordeonHelfer.AddGruppe("BatBase Daten filtern", Filter, eIcons16.Filter, False, 0)
            _grpDetails = _AkkordeonHelfer.AddGruppe("Details zur Beobachtung", PropertyGridEx, eIcons16.Index, True, iInhHoehe)
            _grpErrors = _AkkordeonHelfer.AddGruppe("Fehlerprotokoll", KorrekturInformationen_List, eIcons16.Warning, True, iInhHoehe)
            _grpMap = _AkkordeonHelfer.AddGruppe("Karte", MapViewer, eIcons16.Earth_View, True, iInhHoehe)
            CreateHeaderButtons()
            CreateBereichshoehen()

            ' The handler is attached after every group exists; it also ignores events until
            ' _IsInit is set.
            AddHandler _Akkordeon.ExpandStateChanged, AddressOf Akkordeon_ExpandStateChanged
        End Sub

        Private Sub CreateHeaderButtons()

            ' Each button gets a new GUID and calls the handler passed by AddressOf when clicked.
            _AkkordeonHelfer.AddSmallButton(_grpFilter, "neuen Filter setzen", Guid.NewGuid, 0, eIcons16.Filter, Nothing, "Setzt den Filter mit den gewählten Werten", "Filter setzen", Nothing, "", ContextItemVisibility.Visible, True, AddressOf cmdSetFilter_Click)
            _AkkordeonHelfer.AddSmallButton(_grpFilter, "vorhandenen Filter entfernen", Guid.NewGuid, 0, eIcons16.FilterDelete, Nothing, "Entfernt den Filter und setzt alle Filterwerte zurück", "Filter entfernen", Nothing, "", ContextItemVisibility.Visible, True, AddressOf cmdClearFilter_Click)
        End Sub

        ''' <summary>
        ''' The keys given to Anmelden match the keys used in Bereiche.
        ''' </summary>
        Private Sub CreateBereichshoehen()
            _Bereichshoehen = New clsAccordion.clsBereichshoehen(_AkkordeonHelfer, Nothing)
            _Bereichshoehen.Anmelden("Filter", _grpFilter, False, "")
            _Bereichshoehen.Anmelden("Details", _grpDetails, True, "")
            _Bereichshoehen.Anmelden("Errors", _grpErrors, True, "")
            _Bereichshoehen.Anmelden("Map", _grpMap, True, "")
        End Sub

        ''' <summary>
        ''' The application title and RegistryName are set before Anwenden so the heights use the
        ''' settings of this instance.
        ''' </summary>
        Private Sub BereichshoehenAnwenden()
            If _Bereichshoehen Is Nothing OrElse _App Is Nothing Then Exit Sub

            _Bereichshoehen.AppTitle = _App.Version.AppTitle
            _Bereichshoehen.RegistryName = RegistryName
            _Bereichshoehen.Anwenden(Font, 0)
        End Sub

        ''' <summary>
        ''' Maps the registry keys to the four groups; a new dictionary is built on every call, so
        ''' it always holds the current group fields.
        ''' </summary>
        Private Function Bereiche() As Dictionary(Of String, AccordionControlElement)
            Return New Dictionary(Of String, AccordionControlElement) From {
                {"Filter", _grpFilter},
                {"Details", _grpDetails},
                {"Errors", _grpErrors},
                {"Map", _grpMap}
            }
        End Function

        ''' <summary>
        ''' Shows or hides each group from its registry switch and applies the section heights
        ''' inside one BeginUpdate/EndUpdate pair; Finally keeps the pair balanced on errors.
        ''' </summary>
        Public Sub RefreshDesign()
            If _Akkordeon Is Nothing Then Exit Sub

            _Akkordeon.BeginUpdate()
            Try
                SetGruppeSichtbar(_grpFilter, IsShowFilter)
                SetGruppeSichtbar(_grpDetails, IsShowDetails)
                SetGruppeSichtbar(_grpErrors, IsShowErrors)
                SetGruppeSichtbar(_grpMap, IsShowMap)

                BereichshoehenAnwenden()
            Finally
                _Akkordeon.EndUpdate()
            End Try

            ' Content heights are set after EndUpdate, when the accordion has laid out the new
            ' visibility.
            ApplyInhaltshoehen()
        End Sub

        Private Shared Sub SetGruppeSichtbar(ByVal oGruppe As AccordionControlElement, ByVal bSichtbar As Boolean)
            If oGruppe Is Nothing Then Exit Sub

            oGruppe.Visible = bSichtbar
        End Sub

        ''' <summary>
        ''' Heights are applied now and again, through BeginInvoke, after the messages already
        ''' queued, when the final sizes are known.
        ''' </summary>
        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            ApplyInhaltshoehen()

            If IsHandleCreated Then
                BeginInvoke(New Windows.Forms.MethodInvoker(AddressOf ApplyInhaltshoehen))
            End If
        End Sub

        ''' <summary>
        ''' Before initialisation the groups do not exist yet, so resizing is ignored.
        ''' </summary>
        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)

            If Not _IsInit Then Exit Sub

            ApplyInhaltshoehen()
        End Sub

        ''' <summary>
        ''' Refreshes the headings and the filter height now, then queues the same two steps again
        ''' through BeginInvoke if a handle exists.
        ''' </summary>
        Private Sub ApplyInhaltshoehen()
            RefreshUeberschriften()
            SetzeInhaltshoehen()

            If IsHandleCreated Then
                BeginInvoke(New Windows.Forms.MethodInvoker(Sub()
                                                                RefreshUeberschriften()
                                                                SetzeInhaltshoehen()
                                                            End Sub))
            End If
        End Sub

        ''' <summary>
        ''' Only the filter group is sized here, to the filter's desired height; the other groups
        ''' get their heights through the section-height tracking.
        ''' </summary>
        Private Sub SetzeInhaltshoehen()
            If _Akkordeon Is Nothing Then Exit Sub

            _Akkordeon.BeginUpdate()
            Try
                SetzeInhaltshoehe(_grpFilter, Filter.GewuenschteHoehe)
            Finally
                _Akkordeon.EndUpdate()
            End Try
        End Sub

        ''' <summary>
        ''' Sets the group's content height to the requested height plus the space the container
        ''' keeps outside its client area. Hidden groups, missing containers and heights below 1 are
        ''' skipped.
        ''' </summary>
        Private Shared Sub SetzeInhaltshoehe(ByVal oGruppe As AccordionControlElement, ByVal iHoehe As Integer)
            If oGruppe Is Nothing Then Exit Sub
            If Not oGruppe.Visible Then Exit Sub
            If oGruppe.ContentContainer Is Nothing Then Exit Sub

            ' Scrolling and the resize proxy are switched off on every call, even when the height
            ' is then left unchanged.
            oGruppe.ContentContainer.AutoScroll = False
            oGruppe.ContentContainer.EnableIXtraResizeableControlInterfaceProxy = False
            ' The height is set only while SizeMode is 0.
            If oGruppe.ContentContainer.SizeMode <> 0 Then Exit Sub
            If iHoehe < 1 Then Exit Sub

            ' Example: container height 120 with client height 103 gives 17; a requested 100
            ' becomes 117.
            Dim iScrollBarSpace As Integer = oGruppe.ContentContainer.Height - oGruppe.ContentContainer.ClientSize.Height
            If iScrollBarSpace < 0 Then iScrollBarSpace = 0
            ' An unchanged height is not set again, so no needless relayout happens.
            If iHoehe + iScrollBarSpace = oGruppe.ContentContainer.Height Then Exit Sub
            oGruppe.ContentContainer.Height = iHoehe + iScrollBarSpace
        End Sub

        ''' <summary>
        ''' Counts appear only while a collection is loaded; otherwise both headings show their
        ''' plain titles.
        ''' </summary>
        Private Sub RefreshUeberschriften()
            SetzeUeberschrift(_grpDetails, MitAnzahl("Details zur Beobachtung", If(_Beringungen Is Nothing, 0, PropertyGridEx.RowCount)))
            SetzeUeberschrift(_grpErrors, MitAnzahl("Fehlerprotokoll", If(_Beringungen Is Nothing, 0, KorrekturInformationen_List.NumRows)))
        End Sub

        ''' <summary>
        ''' Appends the count in brackets: 3 gives "Fehlerprotokoll (3)"; 0 or less gives the plain
        ''' title.
        ''' </summary>
        Private Shared Function MitAnzahl(ByVal sTitel As String, ByVal iAnzahl As Integer) As String
            If iAnzahl > 0 Then Return sTitel & " (" & iAnzahl.ToString & ")"

            Return sTitel
        End Function

        Private Shared Sub SetzeUeberschrift(ByVal oGruppe As AccordionControlElement, ByVal sTitel As String)
            If oGruppe Is Nothing Then Exit Sub
            ' Unchanged text is not set again, so no needless redraw happens.
            If oGruppe.Text = sTitel Then Exit Sub

            oGruppe.Text = sTitel
        End Sub

        ''' <summary>
        ''' Liest die zuletzt gespeicherten Aufklapp-Zustände aus der Registry und
        ''' klappt die Gruppen des Akkordeons entsprechend auf oder zu.
        ''' </summary>
        Private Sub ApplyExpandStatus()
            ' Both the groups and the application are needed, since the states come from the
            ' registry.
            If _Akkordeon Is Nothing OrElse _App Is Nothing Then Exit Sub

            _IsExpandIntern = True
            Try
                For Each kvp As KeyValuePair(Of String, AccordionControlElement) In Bereiche()
                    If kvp.Value Is Nothing Then Continue For
                    Dim sValue As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, cExpandPrefix & kvp.Key, "1")
                    ' The default "1" and any non-numeric value give an expanded group; "0"
                    ' collapses it.
                    kvp.Value.Expanded = Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) OrElse CBool(sValue)
                Next
            Finally
                _IsExpandIntern = False
            End Try
        End Sub

        ''' <summary>
        ''' Speichert den aktuellen Aufklapp-Zustand aller Bereiche in der Registry.
        ''' </summary>
        Private Sub SaveExpandStatus()
            ' Writes "1" or "0" for each of the four groups, not only for the one that changed.
            If _App Is Nothing Then Exit Sub

            For Each kvp As KeyValuePair(Of String, AccordionControlElement) In Bereiche()
                If kvp.Value Is Nothing Then Continue For
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, cExpandPrefix & kvp.Key, IIf(kvp.Value.Expanded, "1", "0"))
            Next
        End Sub

        ''' <summary>
        ''' Persists the expansion after a user change and re-fits the content heights to the new
        ''' layout.
        ''' </summary>
        Private Sub Akkordeon_ExpandStateChanged(sender As Object, e As EventArgs)
            If Not _IsInit Then Exit Sub
            ' Changes made by ApplyExpandStatus are skipped, so restoring does not write the
            ' registry again.
            If _IsExpandIntern Then Exit Sub

            SaveExpandStatus()
            ApplyInhaltshoehen()
        End Sub

#End Region

    End Class
End Namespace
