' Loads one observation into the editor and applies later edits to its place and species.
' RefreshData pushes _Beobachtung into the child panels Allgemein, Bemerkungen, Ort and Art in a
' fixed order, logging the seconds spent on each stage, and then resets the lock state, the undo
' history and the map timer. The place methods (SearchOrt, Set_Fundpunkt, Set_GUID_Ort,
' Set_GUID_Ort_Data, CoordsPaste) write into the shared fields _Fundpunkt, _GUID_Ort and
' _Flag_Basisort. They then go through RefreshDataOrt or RefreshDataFundpunkt, which feed the Ort
' panel, raise FundpunktChanged and redraw the detail info. The combo methods either reload shared
' datasets in _App.NetObjects.ComboBoxDatasets or ask a child panel to rebind its own combo.
' UnDoLastItem writes one stored value back, and GUID_Ort entries are replayed through
' Set_GUID_Ort.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables

Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS

Imports NetTopologySuite.Geometries
Imports DevExpress.XtraLayout
Imports System.Windows.Forms
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Extensions
Namespace DevEx
    Partial Public Class Beobachtung
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

        ''' <summary>
        ''' Refresh der Beobachtungsdaten
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub RefreshData(Optional ReloadCombos As Boolean = False)

            Dim bolRetry As Boolean = False
            Dim bData As Boolean = False
            Dim sSynonyme As String = ""
            Dim sNummer As String = ""
            Dim dTimeStart As Date

            ' dTimeStart is reset after every log entry, so each entry reports only the duration
            ' of the stage just finished, not the total since the call began.
            dTimeStart = Now

            If ReloadCombos Then

                ' When ReloadCombos is set, the shared observation datasets are refreshed and the
                ' DataTables held by Allgemein, Ort and Art are cleared before any panel is
                ' refreshed below.
                _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachtung)
                Allgemein.ClearDataTables()
                Ort.ClearDataTables()
                Art.ClearDataTables()
                ' The elapsed milliseconds are divided by 1000 and rounded to four places, e.g.
                ' 1234.56789 ms is logged as 1.2346 sec.
                AddApplicationLog("Beobachtung", "RefreshData", "Reset Combos", "Zeitverbrauch: " & Math.Round((Now - dTimeStart).TotalMilliseconds / 1000, 4).ToString & " sec")
                dTimeStart = Now
            End If

            ' Daten anbinden
            If Not _Beobachtung Is Nothing Then

                ' The wait cursor is set only when a record exists, but the reset at the end of
                ' the method runs in both cases.
                Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                ' Allgemeine Daten

                ' Beobachtungsdatensatz an ctlAllgemein übergeben und Daten aktualisieren
                Allgemein.Beobachtung = _Beobachtung
                ' Each panel receives the record and the new-record flag before its own
                ' RefreshData runs; Art below follows the same order.
                Allgemein.IsNeueBeobachtung = Beobachtung_IsNew
                Allgemein.RefreshData()

                Bemerkungen.Beobachtung = _Beobachtung
                Bemerkungen.RefreshData()

                AddApplicationLog("Beobachtung", "RefreshData", "Allgemeine Daten", "Zeitverbrauch: " & Math.Round((Now - dTimeStart).TotalMilliseconds / 1000, 4).ToString & " sec")
                dTimeStart = Now

                ' Literaturangaben anzeigen
                RefreshDataLiteratur()
                AddApplicationLog("Beobachtung", "RefreshData", "Literaturangaben", "Zeitverbrauch: " & Math.Round((Now - dTimeStart).TotalMilliseconds / 1000, 4).ToString & " sec")
                dTimeStart = Now

                ' Fundpunktinformationen anbinden
                If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt
                If _Fundpunkt.X <> _Beobachtung.xWGS84 OrElse _Fundpunkt.Y <> _Beobachtung.yWGS84 Then
                    _Fundpunkt.SetNewFundpunkt(_Beobachtung.xWGS84, _Beobachtung.yWGS84, 4326)
                End If

                ' The linked place and the base-place flag are copied into this control's own
                ' fields, which Set_GUID_Ort and Set_GUID_Ort_Data later overwrite.
                _GUID_Ort = _Beobachtung.GUID_Ort
                _Flag_Basisort = _Beobachtung.Flag_Basisort

                ' Synonyms and number are read from tblGeometrie only when a place is linked and
                ' the IsSynonymeNummer option is on. NZ turns a missing value into an empty
                ' string, so the Ort panel always receives strings.
                If GUID_Empty(_Beobachtung.GUID_Ort) = False AndAlso Optionen.ViewControlSettings.IsSynonymeNummer = True Then
                    sNummer = NZ(Application.Database.DLookup("Nummer", "tblGeometrie", "GUID_Ort=" & FormatGUID(_Beobachtung.GUID_Ort, _App.Database.OLEDBConnection, ",", True)), "")
                    sSynonyme = NZ(Application.Database.DLookup("Synonyme", "tblGeometrie", "GUID_Ort=" & FormatGUID(_Beobachtung.GUID_Ort, _App.Database.OLEDBConnection, ",", True)), "")
                Else
                    sNummer = ""
                    sSynonyme = ""
                End If

                ' RefreshDataOrt also raises FundpunktChanged and calls RefreshDetailInfos and
                ' RefreshEnabled, so these already run once here, before the species data is
                ' bound.
                RefreshDataOrt(_Beobachtung.Ortsbezeichnung, _Beobachtung.xWGS84, _Beobachtung.yWGS84,
                                _Beobachtung.ID_Toleranz, _Beobachtung.MTB, _Beobachtung.MTBQ_Text, _Beobachtung.Raster, _Beobachtung.LAEACellCode, _Beobachtung.LAEARaster,
                                    _Beobachtung.LAEA1CellCode, _Beobachtung.Region, _Beobachtung.Hoehe, _Beobachtung.Biotop, sSynonyme, sNummer)

                AddApplicationLog("Beobachtung", "RefreshData", "Ortsinformationen", "Zeitverbrauch: " & Math.Round((Now - dTimeStart).TotalMilliseconds / 1000, 4).ToString & " sec")
                dTimeStart = Now

                ' Artspezifische Daten anbinden
                Art.Beobachtung = _Beobachtung
                ' Art is refreshed after Ort, so the place data is already bound when the species
                ' panel loads.
                Art.IsNeueBeobachtung = Beobachtung_IsNew
                Art.RefreshData()

                AddApplicationLog("Beobachtung", "RefreshData", "Artspezifische Angaben", "Zeitverbrauch: " & Math.Round((Now - dTimeStart).TotalMilliseconds / 1000, 4).ToString & " sec")
                dTimeStart = Now

                ' Artdetails / Karte anzeigen
                RefreshDetailInfos(0)

                AddApplicationLog("Beobachtung", "RefreshData", "RefreshDetailInfos", "Zeitverbrauch: " & Math.Round((Now - dTimeStart).TotalMilliseconds / 1000, 4).ToString & " sec")
                dTimeStart = Now

                ' The reference-item check runs only after Art.RefreshData and RefreshDetailInfos
                ' have completed.
                Art.SetCheckRefItemsValid()

                AddApplicationLog("Beobachtung", "RefreshData", "SetCheckRefItemsValid", "Zeitverbrauch: " & Math.Round((Now - dTimeStart).TotalMilliseconds / 1000, 4).ToString & " sec")
                dTimeStart = Now

                ' The lock flag is recomputed on every refresh, so a lock seen on a previously
                ' loaded record does not carry over to this one.
                _IsLocked = False
                If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) Then _IsLocked = True

                ' The undo items under cRegistryName are cleared, so UnDoLastItem cannot restore
                ' values that belong to the record shown before.
                _UnDo.ClearItems(cRegistryName)

                ' RefreshEnabled runs after _IsLocked is set, so the enabled state reflects the
                ' lock just determined.
                RefreshEnabled()
                RefreshBackColors()

                ' Stopping, setting Interval and starting again restarts the countdown, so several
                ' refreshes within one interval lead to a single timer tick rather than several.
                _TimerMap.Stop()
                _TimerMap.Interval = TimerMapInterval
                _TimerMap.Start()

                AddApplicationLog("Beobachtung", "RefreshData", "RefreshEnabled", "Zeitverbrauch: " & Math.Round((Now - dTimeStart).TotalMilliseconds / 1000, 4).ToString & " sec")
                dTimeStart = Now

            End If

            ' This reset runs even when no record was loaded.
            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Sub

        ''' <summary>
        ''' The preview is given the current point, the linked place and the tile-map setting before
        ''' it is asked to redraw.
        ''' </summary>
        Public Sub RefreshMap(Optional ForcePadding As Boolean = False)

            Fundpunktvorschau.Fundpunkt = _Fundpunkt
            Fundpunktvorschau.GUID_Ort = GUID_Ort
            Fundpunktvorschau.IsShowWebTileMap = IsShowWebTileMap
            Fundpunktvorschau.RefreshMap()

        End Sub

        ''' <summary>
        ''' Form zur Suche / Auswahl einer Art öffnen
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SearchArt()
            Dim Form As frmSearchArt
            Dim ID_Art As Integer = 0
            Dim New_ID_Art As Integer = 0

            ' Without edit permission the dialog is never opened.
            If Not CanEditBeobachtung Then Exit Sub

            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' One search form is created, registered in _App.Objects and fetched from there on
            ' every call. Because that same instance is reused, every filter property below is set
            ' again each time so that values from an earlier use do not remain.
            If Not _App.Objects.Exists(clsApplication_Objects.eObjects.frmSearchArt) Then

                Form = New frmSearchArt(_App)
                _App.Objects.AddObject(NORNERIO.MultiBaseCS.BaseClasses.clsApplication_Objects.eObjects.frmSearchArt, Form)

            End If

            Form = _App.Objects.GetObject(clsApplication_Objects.eObjects.frmSearchArt)

            With Form
                .UseFilterArtentyp = True
                .CanSearchChilds = False
                ' The search starts in the record's category and is locked to it, so only species
                ' of that category can be chosen.
                .Kategorie_Init = _Beobachtung.ID_Kategorie
                .Kategorie_Locked = True
                .Include_DummyArt = False
                .Include_Negativnachweis = False
                .Include_NichtKartiert = False
                .Root_SystemCode = ""
                ' Root_Gruppe is reset to 0 on each call and is set to _New_ID_Gruppe only for a
                ' new record with a positive group. For example, a new record with _New_ID_Gruppe
                ' = 12 opens the tree at group 12, while an existing record always starts at 0.
                .Root_Gruppe = 0
                If Beobachtung_IsNew Then
                    If _New_ID_Gruppe > 0 Then .Root_Gruppe = _New_ID_Gruppe
                End If
                .MultiSelect = False
                .RefreshForm()

                ' The wait cursor is cleared before the modal dialog so that it is not shown while
                ' the user is choosing.
                Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

                If .ShowDialog(_App.System.MainWindow) = Windows.Forms.DialogResult.OK Then

                    ' Picking the species the Art panel already holds leaves ID_Art at 0. That
                    ' case is handled like a cancelled dialog, and nothing below changes.
                    If .Selected_ID_Art <> Art.ID_Art Then
                        ID_Art = .Selected_ID_Art

                    End If

                End If
            End With

            ' ID_Art is 0 here after Cancel, after any result other than OK, or when the same
            ' species was picked again.
            If ID_Art = 0 Then
                Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Else

                ' Plausibilitätskontrolle für selektierte Art aufrufen
                New_ID_Art = _App.NetObjects.Functions.CheckSelectedArt(_App, ID_Art)
                ' CheckSelectedArt may return a different ID, which then replaces the user's
                ' choice before it is written to the combos.
                If New_ID_Art <> ID_Art Then ID_Art = New_ID_Art

                ' The new species is written to the main species combo and then to the extended
                ' species combo, after which the detail info, colours and design are redrawn for
                ' it.
                Art.CheckCombo(Art.FeldArt, ID_Art)

                Art.CheckComboArtExtended(ID_Art, "")

                RefreshDetailInfos(0)

                ' Farbe neu zuweisen
                RefreshBackColors()
                RefreshDesign()

                Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            End If

        End Sub

        ' ------------------------- Methoden: Ort abfragen --------------------

        ''' <summary>
        ''' Suchfenster für Ort(daten) öffnen
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SearchOrt()

            ' This local variable hides the GUID_Ort property for the rest of this method; the
            ' checks below refer to the value picked in the dialog.
            Dim GUID_Ort As String = ""

            ' Suchmaske öffnen
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
            ' Both a missing database connection and missing edit permission end the call before
            ' the dialog opens.
            If Not CanEditBeobachtung Then Exit Sub

            With SearchOrte
                .IsShowVerknuepfungsmodus = True
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ' A place is taken only when exactly one is selected; zero or several
                    ' selections leave GUID_Ort blank, and nothing is changed.
                    If .Selected_GUIDs_Ort.Count = 1 Then GUID_Ort = .Selected_GUIDs_Ort(0).ToString
                End If
            End With

            If Not GUID_Ort.Trim = "" Then
                ' The mode chosen in the dialog decides the action. TransferBasisort calls
                ' Set_GUID_Ort with the flag False, TransferWeitererOrt calls it with the flag
                ' True, and both pass Force so the update runs even if the same place is already
                ' linked. TransferDaten copies the place's data without linking it.
                Select Case SearchOrte.Verknuepfungsmodus
                    Case eVerknuepfungsmodus.None
                        ' Fehler
                    Case eVerknuepfungsmodus.TransferBasisort
                        Set_GUID_Ort(GUID_Ort, False, True)
                    Case eVerknuepfungsmodus.TransferWeitererOrt
                        Set_GUID_Ort(GUID_Ort, True, True)
                    Case eVerknuepfungsmodus.TransferDaten
                        Set_GUID_Ort_Data(GUID_Ort)
                End Select
            End If
        End Sub

        ''' <summary>
        ''' Koordinaten verarbeiten
        ''' </summary>
        ''' <param name="xWGS84">Koordinate: Longitude</param>
        ''' <param name="yWGS84">Koordinate: Latitude</param>
        ''' <param name="Toleranz">Toleranz</param>
        ''' <param name="RasterLength">Rasterlänge</param>
        ''' <remarks></remarks>
        Public Sub Set_Fundpunkt(xWGS84 As Double, yWGS84 As Double, Optional Toleranz As clsEnums.eToleranz = eToleranz.Exact, Optional RasterLength As Integer = 5)

            Dim iElevation As Int32
            Dim bCoordsChanged As Boolean = False

            ' Coordinates are applied only when both the observation and its place data may be
            ' edited.
            If Not CanEditBeobachtung Then Exit Sub
            If Not CanEditOrtData Then Exit Sub
            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Toleranz bestimmen
            If Toleranz = eToleranz.None AndAlso Ort.Toleranz = 0 Then
                Toleranz = eToleranz.Exact
            End If
            If Toleranz = eToleranz.None AndAlso Ort.Toleranz <> 0 Then
                Toleranz = Ort.Toleranz
            End If

            If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt

            ' Objektkoordinaten wurden verändert
            If _Fundpunkt.X <> xWGS84 Or _Fundpunkt.Y <> yWGS84 Then
                ' Objektkoordinaten wurden verändert
                _Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, 4326)
                ' This flag decides at the end whether the map timer is restarted, so setting the
                ' same coordinates again does not schedule a redraw.
                bCoordsChanged = True
            End If
            ' Die Werte könnten an der Funktion SetNewFundpunkt sicherlich verändert werden, deshalb hier erneut den Wert vergleichen:
            xWGS84 = _Fundpunkt.X
            yWGS84 = _Fundpunkt.Y

            ' A point at (0,0) counts as having no coordinates, so automatic naming, elevation and
            ' shape lookups are skipped. RefreshDataFundpunkt and the tolerance and raster steps
            ' below still run.
            If xWGS84 <> 0 OrElse yWGS84 <> 0 Then

                ' A place name is generated only when the name field is blank and the
                ' AutoOrtsbezeichnung option is on, so a name the user typed is never overwritten.
                If Ort.Ortsbezeichnung.Trim = "" Then
                    ' Bezeichnung automatikch vergeben
                    If Optionen.LocalizationSettings.AutoOrtsbezeichnung Then Ort.Ortsbezeichnung = _App.NetObjects.Functions.GetNameFromCoords(_App, xWGS84, yWGS84, False)
                End If

                If Ort.Hoehe.Trim = "" Then

                    ' Höhe abfragen
                    If Optionen.LocalizationSettings.AutoHoehe Then
                        iElevation = _App.NetObjects.MultiBaseCSAPI.GetElevation(xWGS84, yWGS84)
                        ' Only elevations above -1000 are written; a value of -1000 or lower
                        ' leaves the height field blank.
                        If iElevation > -1000 Then
                            Ort.Hoehe = iElevation
                        End If
                    End If

                End If

                ' Region bestimmen
                Select Case Optionen.Actions.ShapeInfoStdField
                    Case eShapeInfoStdField.None
                        ' Nichts machen
                    Case eShapeInfoStdField.Merkmal
                        ' Shape info is written only to the one field chosen by ShapeInfoStdField,
                        ' and only when that field is blank and CanGetShapeInfo is true. Merkmal
                        ' is written straight into _Beobachtung, while Region goes to the Ort
                        ' panel.
                        If _Beobachtung.Merkmal.Trim = "" Then
                            If _App.ShapeInfo.CanGetShapeInfo Then
                                _Beobachtung.Merkmal = _App.ShapeInfo.GetShapeInfo(xWGS84, yWGS84, False)
                            End If
                        End If
                    Case eShapeInfoStdField.Region
                        If Ort.Region.Trim = "" Then
                            If _App.ShapeInfo.CanGetShapeInfo Then
                                Ort.Region = _App.ShapeInfo.GetShapeInfo(xWGS84, yWGS84, False)
                            End If
                        End If
                End Select

            End If

            ' The point is passed on with the values read back from _Fundpunkt, and tolerance and
            ' raster length are applied afterwards, so they act on the refreshed point.
            RefreshDataFundpunkt(xWGS84, yWGS84)
            Ort.SetToleranz(Toleranz)
            Ort.SetRasterAngaben(RasterLength)

            ' Prüfen ob Felder gesperrt oder freigegeben werden dürfen
            RefreshEnabled()

            ' The map redraw is scheduled only when SetNewFundpunkt was called above.
            If bCoordsChanged Then
                ' Karte aktualisieren
                _TimerMap.Stop()
                _TimerMap.Interval = TimerMapInterval
                _TimerMap.Start()
            End If

            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        End Sub

        ''' <summary>
        ''' The ReLoadCombo methods reload a shared dataset in ComboBoxDatasets, while the
        ''' RefreshCombo methods below only ask a child panel to rebind its combo.
        ''' </summary>
        Public Sub ReLoadCombo_Beobachter()
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
        End Sub

        Public Sub ReLoadCombo_Sammlung()
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Sammlung)
        End Sub

        Public Sub ReLoadCombo_Herkunft()
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
        End Sub

        ''' <summary>
        ''' Delegates to Allgemein, which holds the observer combo.
        ''' </summary>
        Public Sub RefreshCombo_Beobachter()
            Allgemein.RefreshCombo_Beobachter()
        End Sub

        Public Sub RefreshCombo_Arten()
            ' Without a loaded record there is no species combo to rebind, so the call returns at
            ' once.
            If _Beobachtung Is Nothing Then Exit Sub
            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Art.RefreshCombo_Arten()
            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Sub

        Public Sub RefreshCombo_Sammlung()
            Allgemein.RefreshCombo_Sammlung()
        End Sub

        Public Sub RefreshCombo_Herkunft()
            Allgemein.RefreshCombo_Herkunft()
        End Sub

        Public Sub ReLoadCombos()
            ' The species dataset depends on the record's category and is reloaded only when a
            ' record is loaded; every other dataset below is reloaded regardless.
            If Not _Beobachtung Is Nothing Then _App.NetObjects.ComboBoxDatasets.RefreshArten(_Beobachtung.ID_Kategorie)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Bestimmer)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Sammlung)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Nachweis)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Status)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Quelle)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Geschlecht)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Stadium)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Verhalten)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Projekt)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Methode)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Einheit)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beleg)
            _App.NetObjects.ComboBoxDatasets.Refresh(cRandWurzel)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Habitat)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Substrat)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Wirt)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Wirtspflanze)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Haeufigkeit)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Lebensraum)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Biotoptyp)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Gefaehrdung)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Jahreszeit)
        End Sub

        ''' <summary>
        ''' Letzte Änderung rückgängig machen
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub UnDoLastItem()

            Dim oFeld As Object = Nothing
            Dim oZusatz As Object = Nothing
            ' The newest undo item is removed as it is read. oFeld receives the control or key
            ' that was changed, and oZusatz receives extra data, such as the base-place flag
            ' stored by Set_GUID_Ort.
            Dim oWert As Object = _UnDo.GetAndRemoveUnDoItem(cRegistryName, oFeld, oZusatz)

            ' If the stack is empty or the item has no target, nothing is restored.
            If oWert Is Nothing Then Exit Sub
            If oFeld Is Nothing Then Exit Sub

            ' UnDoInProgress stays True while the old value is written back below and is cleared
            ' only after the write.
            _UnDo.UnDoInProgress = True
            _UnDoLetztesFeld = Nothing

            ' The target type decides how the value is restored. A date edit gets its text parsed
            ' back into a date. Text controls get the string as it is. Remarks also raise
            ' BeobachtungChanged. The key "GUID_Ort" is replayed through Set_GUID_Ort without
            ' Force, so it takes effect only while the observation may be edited.
            If TypeOf oFeld Is DevExpress.XtraEditors.DateEdit Then
                CType(oFeld, DevExpress.XtraEditors.DateEdit).EditValue = DatumOderNichts(CStr(oWert))
            ElseIf TypeOf oFeld Is NORNERIO.Standard.Controls.DevEx.FilterTextBox Then
                CType(oFeld, NORNERIO.Standard.Controls.DevEx.FilterTextBox).Value = CStr(oWert)
            ElseIf TypeOf oFeld Is NORNERIO.Standard.Controls.DevEx.Eingabe Then
                CType(oFeld, NORNERIO.Standard.Controls.DevEx.Eingabe).Value = CStr(oWert)
            ElseIf TypeOf oFeld Is Beobachtung_Bemerkungen Then
                CType(oFeld, Beobachtung_Bemerkungen).Wert = CStr(oWert)
                RaiseEvent BeobachtungChanged()
            ElseIf TypeOf oFeld Is String Then
                Select Case oFeld.ToString
                    Case "GUID_Ort"
                        ' The stored Boolean restores the earlier base-place flag; if oZusatz is
                        ' not a Boolean, the current flag is kept.
                        Set_GUID_Ort(CStr(oWert), If(TypeOf oZusatz Is Boolean, CBool(oZusatz), Flag_Basisort), False)
                End Select
            End If

            _UnDo.UnDoInProgress = False

        End Sub

        ''' <summary>
        ''' Blank text, or text that Date.TryParse rejects under the current culture, gives Nothing,
        ''' which clears the date edit instead of raising an error.
        ''' </summary>
        Private Function DatumOderNichts(sWert As String) As Object
            If sWert.Trim = "" Then
                Return Nothing
            Else
                Dim dDatum As Date
                If Not Date.TryParse(sWert, dDatum) Then
                    Return Nothing
                Else
                    Return dDatum
                End If
            End If
        End Function

        ''' <summary>
        ''' Fundpunktdaten aktualisieren
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub RefreshDataFundpunkt(Optional xWGS84 As Double = 0, Optional yWGS84 As Double = 0)

            ' The Ort panel receives the arguments as passed, even (0,0).
            Ort.Fundpunkt = _Fundpunkt
            Ort.RefreshDataFundpunkt(xWGS84, yWGS84)

            ' When both arguments are 0, for example on a call without arguments, the event
            ' reports _Fundpunkt's coordinates instead, so listeners still get the stored point.
            If xWGS84 = 0 AndAlso yWGS84 = 0 AndAlso _Fundpunkt IsNot Nothing Then
                xWGS84 = _Fundpunkt.X
                yWGS84 = _Fundpunkt.Y
            End If

            RaiseEvent FundpunktChanged(xWGS84, yWGS84)

            RefreshDetailInfos(0)

        End Sub

        Private Sub RefreshDataOrt(Ortsbezeichnung As String, xWGS84 As Double, yWGS84 As Double, ID_Toleranz As Integer,
                                   TK25Raster As Integer?, TK25Quadrant_Text As String, TK25RasterValue As String,
                                   LAEACellCode As Integer?, LAEARasterValue As String, LAEA1CellCode As Integer?,
                                   Region As String, Hoehe As Integer?, Biotop As String, Synonyme As String, Nummer As String)

            ' The panel is given the point and the record before its RefreshDataOrt runs.
            ' Afterwards the event reports the coordinates that were passed in, and the detail
            ' info and enabled state are refreshed.
            Ort.Fundpunkt = _Fundpunkt
            Ort.Beobachtung = _Beobachtung
            Ort.RefreshDataOrt(Ortsbezeichnung, xWGS84, yWGS84, ID_Toleranz, TK25Raster, TK25Quadrant_Text, TK25RasterValue,
                               LAEACellCode, LAEARasterValue, LAEA1CellCode, Region, Hoehe, Biotop, Synonyme, Nummer)

            RaiseEvent FundpunktChanged(xWGS84, yWGS84)

            RefreshDetailInfos(0)
            RefreshEnabled()

        End Sub

        ''' <summary>
        ''' Ortsdaten übernehmen, ohne den Ort zu verknüpfen
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Set_GUID_Ort_Data(GUID_Ort As String)

            Dim oOrt As clsOrt
            Dim bCoordsChanged As Boolean = False

            If _Beobachtung Is Nothing Then Exit Sub
            If Not CanEditBeobachtung Then Exit Sub

            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' The link is cleared first, so the place's data is copied into the observation while
            ' no place stays linked to it.
            _GUID_Ort = ""
            _Flag_Basisort = False

            oOrt = New clsOrt(_App, GUID_Ort, False)

            If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt
            ' The point is moved to the place's coordinates only if they differ. That result later
            ' decides whether the map timer restarts.
            If _Fundpunkt.X <> oOrt.xWGS84 Or _Fundpunkt.Y <> oOrt.yWGS84 Then
                _Fundpunkt.SetNewFundpunkt(oOrt.xWGS84, oOrt.yWGS84, 4326)
                bCoordsChanged = True
            End If

            ' The TK25 grid values come from the place's own point, while the other raster, LAEA
            ' and text values come from the place object itself.
            RefreshDataOrt(oOrt.Ortsbezeichnung, oOrt.xWGS84, oOrt.yWGS84, oOrt.ID_Toleranz, oOrt.Fundpunkt.TK25Raster, oOrt.Fundpunkt.TK25Quadrant_Text,
                           oOrt.Raster, oOrt.LAEACellCode, oOrt.LAEARaster, oOrt.LAEA1CellCode, oOrt.Region, oOrt.Hoehe, oOrt.Biotop, oOrt.Synonyme, oOrt.Nummer)

            If bCoordsChanged Then
                ' Karte aktualisieren
                _TimerMap.Stop()
                _TimerMap.Interval = TimerMapInterval
                _TimerMap.Start()
            End If

            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        End Sub

        ''' <summary>
        ''' Ort mit der Beobachtung verknüpfen
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Set_GUID_Ort(New_GUID_Ort As String, New_Flag_Basisort As Boolean, Optional Force As Boolean = False)

            Dim oOrt As clsOrt
            Dim bCoordsChanged As Boolean = False
            Dim bChanged As Boolean = False
            Dim bKeepOrtsdaten As Boolean = False

            If _Beobachtung Is Nothing Then Exit Sub
            ' Force skips the edit-permission check; SearchOrt uses it, while the undo path does
            ' not.
            If Not CanEditBeobachtung AndAlso Not Force Then Exit Sub

            ' A change is either a different place, compared with GUID_Equal, or a different
            ' base-place flag.
            If Not GUID_Equal(GUID_Ort, New_GUID_Ort) Then bChanged = True
            If Flag_Basisort <> New_Flag_Basisort Then bChanged = True

            ' With nothing changed and no Force, only the enabled state is refreshed and no undo
            ' item is written.
            If Not bChanged And Not Force Then
                RefreshEnabled()
            Else

                ' The old place and flag are pushed onto the undo stack before they are
                ' overwritten; UnDoLastItem reads them back as the value and the extra data.
                If _UnDo.AddItem(cRegistryName, "GUID_Ort", GUID_Ort, Flag_Basisort) Then _UnDoLetztesFeld = Nothing

                Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                ' The GUID is stored in the form FormatGUID_Std produces, so the GUID_Empty check
                ' and later comparisons work on that form.
                _GUID_Ort = FormatGUID_Std(New_GUID_Ort)
                _Flag_Basisort = New_Flag_Basisort

                ' Unlinking clears only the synonyms and number; coordinates, name and the other
                ' place fields stay as they are.
                If GUID_Empty(GUID_Ort) Then

                    Ort.SetSynonymeNummer("")
                    RefreshEnabled()
                    RefreshDetailInfos(0)

                    Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

                Else

                    oOrt = New clsOrt(_App, GUID_Ort, False)

                    If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt

                    ' Vorhandene Ortsinformationen prüfen
                    If New_Flag_Basisort Then
                        ' For a base place, the user is asked only if the observation already
                        ' holds place data (a non-zero point, a name, biotope or region, or a
                        ' tolerance above 0) and that data differs from the place's data. For
                        ' example, an observation at (0,0) with blank texts and tolerance 0 takes
                        ' the place's data without a question.
                        If Not (_Fundpunkt.X = 0 AndAlso _Fundpunkt.Y = 0 AndAlso Ort.Ortsbezeichnung.Trim = "" AndAlso Ort.Biotop.Trim = "" AndAlso Ort.Region.Trim = "") OrElse CInt(Ort.Toleranz) > 0 Then
                            ' Name and region are compared without case or surrounding spaces. A
                            ' different biotope alone is enough to trigger the question.
                            If Not (_Fundpunkt.X = oOrt.xWGS84 AndAlso _Fundpunkt.Y = oOrt.yWGS84 AndAlso Ort.Ortsbezeichnung.Trim.ToLower = oOrt.Ortsbezeichnung.Trim.ToLower AndAlso CInt(Ort.Toleranz) = oOrt.ID_Toleranz AndAlso Ort.Region.Trim.ToLower = oOrt.Region.Trim.ToLower) OrElse Ort.Biotop.Trim.ToLower <> oOrt.Biotop.Trim.ToLower Then
                                If NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Ortsinformationen ersetzen?",
                                        "Diese Beobachtung besitzt bereits Ortsinformationen, die von denen des ausgewählten Ortes abweichen." & vbCrLf & vbCrLf & "Möchten Sie die Ortsinformationen des ausgewählten Ortes übernehmen?",
                                        _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then bKeepOrtsdaten = True
                            End If
                        End If
                    End If

                    ' Answering No keeps the new link but leaves the existing place data, the
                    ' point and the map untouched.
                    If Not bKeepOrtsdaten Then

                        If _Fundpunkt.X <> oOrt.xWGS84 Or _Fundpunkt.Y <> oOrt.yWGS84 Then
                            _Fundpunkt.SetNewFundpunkt(oOrt.xWGS84, oOrt.yWGS84, 4326)
                            bCoordsChanged = True
                        End If

                        RefreshDataOrt(oOrt.Ortsbezeichnung, oOrt.xWGS84, oOrt.yWGS84, oOrt.ID_Toleranz, oOrt.Fundpunkt.TK25Raster, oOrt.Fundpunkt.TK25Quadrant_Text,
                                       oOrt.Raster, oOrt.LAEACellCode, oOrt.LAEARaster, oOrt.LAEA1CellCode, oOrt.Region, oOrt.Hoehe, oOrt.Biotop, oOrt.Synonyme, oOrt.Nummer)
                    Else
                        RefreshEnabled()
                    End If

                    If bCoordsChanged Then
                        ' Karte aktualisieren
                        _TimerMap.Stop()
                        _TimerMap.Interval = TimerMapInterval
                        _TimerMap.Start()
                    End If

                    ' The map is opened only for a base place whose data was taken over, and only
                    ' when the IsOpenMapAfterSetBasisOrt option is on. The cursor is reset before
                    ' the event is raised, so it is already normal while the event's handlers run.
                    If _Flag_Basisort AndAlso Optionen.LocalizationSettings.IsOpenMapAfterSetBasisOrt AndAlso Not bKeepOrtsdaten Then
                        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                        RaiseEvent ShowInMap(0, 0, oOrt.GUID_Ort, CanEditBeobachtung)
                    End If

                    Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

                End If

            End If

        End Sub

        ''' <summary>
        ''' Koordinaten aus der Zwischenablage einfügen
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub CoordsPaste()

            Dim sText As String
            Dim xWGS84, yWGS84 As Double

            If _Beobachtung Is Nothing Then Exit Sub
            If Not CanEditBeobachtung Then Exit Sub
            If Not CanEditOrtData Then Exit Sub

            ' Clipboard text that String2Dezimalgrad cannot read as coordinates is ignored.
            ' Readable text is applied as an exact point with raster length 5, through the same
            ' permission checks as Set_Fundpunkt.
            sText = My.Computer.Clipboard.GetText

            If NORNERIO.Standard.GIS.clsFunctions.String2Dezimalgrad(sText, xWGS84, yWGS84) Then
                Set_Fundpunkt(xWGS84, yWGS84, eToleranz.Exact, 5)
            End If

        End Sub

    End Class
End Namespace
