' Manages an observation's find point and loads or navigates between observation records inside
' the Monitoring control. The coordinate dialogs return WGS84 values to Set_Fundpunkt, which
' stores them in _Fundpunkt, sets the tolerance combo and then redraws the coordinate text and the
' map. Navigate resolves a target GUID and hands it to LoadData. LoadData first stores the current
' observation, then swaps the GUID fields and calls RefreshData, which fills every field from
' Beobachtung and cascades into the detail, coordinate, map and button refreshes. The methods
' share _Fundpunkt, the GUID fields, _NavigationInProgress and the wait cursor.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports DevExpress.XtraEditors

Namespace DevEx
Partial Public Class Monitoring
    Inherits ctlBase

    ''' <summary>
    ''' Seeds the code dialog with the current _Fundpunkt. Only on OK are the returned coordinates
    ''' written back, and they go through Set_Fundpunkt with its default Minuten tolerance.
    ''' </summary>
    Public Sub ShowCoordsCode()
        Dim tmpfrmCodes As New frmKoordinatenCodes

        With tmpfrmCodes
            .Application = _App
            .xWGS84 = _Fundpunkt.X
            .yWGS84 = _Fundpunkt.Y
            If .ShowDialog(Me) = DialogResult.OK Then
                Set_Fundpunkt(.xWGS84, .yWGS84)
            End If
        End With

        tmpfrmCodes?.Dispose()
    End Sub

    Public Sub ShowRasterAssistent()
        Dim ToleranzResult As clsEnums.eToleranz
        Dim RasterL As Integer = 0
        Dim tmpKoordinaten As New frmKoordinaten

        ' The dialog is already constructed at this point, so it is disposed before leaving. This
        ' happens before the wait cursor is set, so no cursor needs resetting.
        If Not Me.CanEditOrtData Then tmpKoordinaten.Dispose() : Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        With tmpKoordinaten
            .Application = _App
            .xWGS84 = Me.xWGS84
            .yWGS84 = Me.yWGS84
            If .ShowDialog(Me) = DialogResult.OK Then
                Select Case .Result
                    Case frmKoordinaten.Result_frmAssiKoordinaten.Raster
                        ' The tolerance is derived from the length of the raster code. For
                        ' example, "12" has length 2 and gives Raster10km, and a code of six or
                        ' more characters falls to Minuten.
                        RasterL = .Raster.Length
                        ' A single "0" counts as no raster cell and becomes Punkt. Length is
                        ' measured on the untrimmed string, while the "0" test uses the trimmed
                        ' one.
                        If RasterL = 1 And .Raster.Trim = "0" Then RasterL = 0
                        Select Case RasterL
                            Case 0
                                ToleranzResult = clsEnums.eToleranz.xlToleranz_Punkt
                            Case 1
                                ToleranzResult = clsEnums.eToleranz.xlToleranz_Raster100km
                            Case 2
                                ToleranzResult = clsEnums.eToleranz.xlToleranz_Raster10km
                            Case 3
                                ToleranzResult = clsEnums.eToleranz.xlToleranz_Feldbuchnummer
                            Case 4
                                ToleranzResult = clsEnums.eToleranz.xlToleranz_Raster1km
                            Case 5
                                ToleranzResult = clsEnums.eToleranz.xlToleranz_100m
                            Case Else
                                ToleranzResult = clsEnums.eToleranz.xlToleranz_Minuten
                        End Select

                        Set_Fundpunkt(.xWGS84, .yWGS84, ToleranzResult)
                    ' Center and Koordinate results carry no raster, so the default Minuten
                    ' tolerance applies. Any other Result leaves the find point unchanged.
                    Case frmKoordinaten.Result_frmAssiKoordinaten.Center, frmKoordinaten.Result_frmAssiKoordinaten.Koordinate
                        Set_Fundpunkt(.xWGS84, .yWGS84)
                End Select
            End If
        End With

        tmpKoordinaten?.Dispose()

        ' Set_Fundpunkt also clears the cursor on its own, so this reset covers the Cancel path
        ' and results that were not handled.
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Does nothing unless both the observation and its location data are editable.
    ''' </summary>
    Public Sub Set_Fundpunkt(xWGS84 As Double, yWGS84 As Double, Optional Toleranz As clsEnums.eToleranz = clsEnums.eToleranz.xlToleranz_Minuten)
        If Not Me.CanEditBeobachtung Then Exit Sub
        If Not Me.CanEditOrtData Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        Dim tmpToleranz As String = Comboliste(Me.Allgemein.txtToleranz)
        ' A caller passing Keine defers to the tolerance already shown in the combo. If the combo
        ' holds "3", Val gives 3 and CInt sets Toleranz to 3. If it holds empty or non-numeric
        ' text, Val gives 0 and Minuten is used.
        If Toleranz = clsEnums.eToleranz.xlToleranz_Keine And Val(tmpToleranz) = 0 Then
            Toleranz = clsEnums.eToleranz.xlToleranz_Minuten
        ElseIf Toleranz = clsEnums.eToleranz.xlToleranz_Keine And Val(tmpToleranz) <> 0 Then
            Toleranz = CInt(tmpToleranz)
        End If

        ' _Fundpunkt is created lazily. 4326 is the EPSG code for WGS84, which matches the
        ' incoming coordinates.
        If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt
        _Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, 4326)

        ' (0, 0) is treated as "no coordinate", so no place-name lookup is made for it.
        If xWGS84 <> 0 Or yWGS84 <> 0 Then
            ' An existing place name is never overwritten. It is filled only when empty and only
            ' when AutoOrtsbezeichnung is enabled.
            If Me.Allgemein.txtOrtsbezeichnung.Value.Trim = "" Then
                If Me.Optionen.LocalizationSettings.AutoOrtsbezeichnung Then
                    Me.Allgemein.txtOrtsbezeichnung.Value = _App.NetObjects.Functions.GetNameFromCoords(_App, xWGS84, yWGS84, False)
                End If
            End If
        End If

        CheckCombo(Me.Allgemein.txtToleranz, Toleranz)

        ' The coordinate text is refreshed before the map, and both read the find point just
        ' stored.
        RefreshDataFundpunkt()
        RefreshMap()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    Public Function LoadBeobachtung(NewGUID_Daten As String) As Boolean
        Return LoadData(NewGUID_Daten, False)
    End Function

    ''' <summary>
    ''' Before switching records, the current observation is saved. If Store fails, a warning is
    ''' shown and False is returned before any GUID field changes, so the old record stays loaded.
    ''' </summary>
    Private Function LoadData(NewGUID_Daten As String, IsNewBeobachtung As Boolean) As Boolean
        Dim ErrText As String = ""

        If _App Is Nothing Then Return False
        If Me.Beobachtung IsNot Nothing Then
            If Not Store(False, ErrText) Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung nicht gespeichert",
                                    ErrText, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return False
            End If
        End If

        _Beobachtung_New = IsNewBeobachtung
        ' Reads the GUID_Daten property before _GUID_Daten is overwritten, so _GUID_Daten_Last
        ' keeps the previously loaded record.
        _GUID_Daten_Last = GUID_Daten
        _GUID_Daten = NewGUID_Daten

        ' Layout is suspended so that the many field updates in RefreshData and RefreshDesign do
        ' not relayout the control one by one.
        Me.SuspendLayout()

        RefreshData(False)
        RefreshDesign()

        ' Raised only after the fields are refreshed, so handlers see the new record.
        RaiseEvent BeobachtungChanged()

        Me.ResumeLayout(True)

        Return True
    End Function

    ''' <summary>
    ''' _NavigationInProgress rejects re-entrant calls while a move is underway. If Cancel is True
    ''' after the Navigating event, nothing is changed.
    ''' </summary>
    Public Function Navigate(Direction As clsEnums.eNavigation, ID_AddIn As clsEnums.eAddInType, GUID_Ort As String) As Boolean
        Dim Cancel As Boolean = False
        Dim NewGUID_Daten As String = ""

        If NavigationInProgress Then Return False
        RaiseEvent Navigating(Cancel)
        If Cancel Then Return False

        _NavigationInProgress = True

        Me.ID_AddIn = ID_AddIn

        Select Case Direction
            Case clsEnums.eNavigation.First
                NewGUID_Daten = GetGUID_Daten_First(GUID_Ort)
            Case clsEnums.eNavigation.Prev
                ' With no observation loaded, Prev starts at the first record and Next jumps to
                ' the last, because there is no current position to step from.
                If _Beobachtung Is Nothing Then
                    NewGUID_Daten = GetGUID_Daten_First(GUID_Ort)
                Else
                    NewGUID_Daten = GetGUID_Daten_Prev(GUID_Ort)
                End If
            Case clsEnums.eNavigation.Nex
                If _Beobachtung Is Nothing Then
                    NewGUID_Daten = GetGUID_Daten_Last(GUID_Ort)
                Else
                    NewGUID_Daten = GetGUID_Daten_Next(GUID_Ort)
                End If

            Case clsEnums.eNavigation.Last
                NewGUID_Daten = GetGUID_Daten_Last(GUID_Ort)
        End Select

        LoadData(NewGUID_Daten, False)

        ' Focus moves to the date field only when there is a record to edit, meaning either a new
        ' observation or a non-empty GUID.
        If Me.Beobachtung_IsNew Or Me.GUID_Daten.Trim <> "" Then
            Me.Allgemein.txtDatum.Focus()
            Me.Allgemein.txtDatum.SelectAll()
        End If
        _NavigationInProgress = False
        Return True
    End Function

    Public Sub RefreshDataFundpunkt()
        Dim ProjCoordsText As String = ""
        Dim showWGS As Boolean = False
        Dim tmpXWGS84 As Double, tmpYWGS84 As Double

        Dim Koords As New Text.StringBuilder
        Dim CoordsType As Integer = 4326

        tmpXWGS84 = Me.xWGS84
        tmpYWGS84 = Me.yWGS84

        ' Shape info is shown only when the option is on and the application reports it can
        ' deliver it. Otherwise the field is cleared.
        showWGS = Me.Optionen.ViewControlSettingsWolf.IsShapeInformationen
        If showWGS Then showWGS = _App.ShapeInfo.CanGetShapeInfo

        If showWGS Then
            Me.Allgemein.txtShapeInfo.Value = _App.ShapeInfo.GetShapeInfo(tmpXWGS84, tmpYWGS84, True)
        Else
            Me.Allgemein.txtShapeInfo.Value = ""
        End If

        ' For (0, 0) nothing is appended, so the coordinate field ends up empty.
        If tmpXWGS84 <> 0 Or tmpYWGS84 <> 0 Then
            ' When the display system is not WGS84, the temporary copies are projected in place
            ' into that system.
            If _App.Optionen.ViewSettings.EPSG <> clsCoordinateSystems.eKnownEPSGSystems.Geographic_SpatialReferenceSystem_WGS84 Then
                _App.NetObjects.CoordSys.FromEPSG(_App.Optionen.ViewSettings.EPSG)

                ' Points outside the extended WGS84 bounds of the target system are not projected
                ' and are shown as WGS84 with a " (WGS84)" suffix.
                If _App.NetObjects.CoordSys.IsInBoundsExtendedWGS84(tmpXWGS84, tmpYWGS84) Then
                    ' If projection fails, the copies are reloaded from the original WGS84 values,
                    ' because they may already have been altered, and then labelled as WGS84.
                    If Not _App.NetObjects.Projection.ProjectPoint(tmpXWGS84, tmpYWGS84, clsCoordinateSystems.eKnownEPSGSystems.Geographic_SpatialReferenceSystem_WGS84, _App.Optionen.ViewSettings.EPSG) Then
                        CoordsType = 4326
                        ProjCoordsText = " (WGS84)"
                        tmpXWGS84 = Me.xWGS84
                        tmpYWGS84 = Me.yWGS84
                    Else
                        CoordsType = _App.Optionen.ViewSettings.EPSG
                    End If
                Else
                    CoordsType = 4326
                    ProjCoordsText = " (WGS84)"
                End If
            End If

            Select Case CoordsType
                ' These EPSG codes are geographic systems in degrees, so they are formatted as
                ' degree strings. The final flag argument differs between X and Y.
                Case 4178, 4258, 4314, 4326
                    Koords.Append(_App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(tmpXWGS84, _App.Optionen.ViewSettings.Notation, False, False) & "; ")
                    Koords.Append(_App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(tmpYWGS84, _App.Optionen.ViewSettings.Notation, True, False) & ProjCoordsText)
                Case Else
                    ' Systems with decimals are rounded to 8 places, and any period produced by
                    ' ToString is replaced with a comma. For example, 12.3456789012 becomes
                    ' "12,3456789".
                    If _App.NetObjects.CoordSystems.HasDecimals(CoordsType) Then
                        Koords.Append(Math.Round(tmpXWGS84, 8).ToString.Replace(".", ",") & "; ")
                        Koords.Append(Math.Round(tmpYWGS84, 8).ToString.Replace(".", ","))
                    Else
                        ' Math.Round rounds halves to even, so 4512345.5 becomes 4512346 and
                        ' 4512344.5 becomes 4512344.
                        Koords.Append(Math.Round(tmpXWGS84) & "; ")
                        Koords.Append(Math.Round(tmpYWGS84) & ProjCoordsText)
                    End If
            End Select
        End If

        Me.Allgemein.txtKoordinaten.Value = Koords.ToString

        RefreshGeographicItems()
    End Sub

    Private Sub RefreshGeographicItems()
        ' Runs only in the GeographicItems detail mode. In other modes the cursor is left as the
        ' caller set it.
        If Not Me.DetailModusInt = eDetailModus.GeographicItems Then Exit Sub

        With Me.GeographicItems
            .Application = _App
            .RefreshData(xWGS84, yWGS84)
        End With

        ' This clears the wait cursor set by callers such as Set_Fundpunkt before they reach their
        ' own reset. DoEvents lets the UI repaint the refreshed list.
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Public Sub RefreshDetails(Optional ByVal ReloadCombos As Boolean = False)
        If Me.Beobachtung IsNot Nothing Then
            ' Genetik receives the GUID even when it is about to be cleared, so it always points
            ' at the current record.
            Me.Genetik.GUID_Daten = Me.GUID_Daten
            If Me.CanShowGenetikWolf Then
                Me.Genetik.RefreshData(ReloadCombos)
            Else
                Me.Genetik.ClearData()
            End If

            If Me.CanShowAnzahlWolf Then
                Me.Anzahl.Beobachtung = Me.Beobachtung
                Me.Anzahl.RefreshData(False)
            Else
                Me.Anzahl.ClearData()
            End If
        Else
            Me.Genetik.ClearData()
            Me.Anzahl.ClearData()
        End If

        If Me.Beobachtung IsNot Nothing Then
            ' The file viewer is attached to the record's GUID when an observation is loaded. With
            ' no observation it is detached with an empty GUID, and both paths reload it.
            Me.FileViewer.SetGUIDParent(Me.GUID_Daten, True)
            Me.FileViewer.RefreshData()
        Else
            Me.FileViewer.SetGUIDParent("", False)
            Me.FileViewer.RefreshData()
        End If
    End Sub

    Public Sub RefreshData(Optional ByVal ReloadCombos As Boolean = False)
        If Me.Beobachtung IsNot Nothing Then
            ' After the shared combo datasets are refreshed, each combo's cached table is dropped
            ' so the CheckCombo calls below work against fresh data.
            If ReloadCombos Then
                _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Alle)
                Me.Allgemein.txtBeobachter.ClearDataTable()
                Me.Allgemein.txtBestimmer.ClearDataTable()
                Me.Allgemein.txtHerausgabe.ClearDataTable()
                Me.Allgemein.txtVerwendung.ClearDataTable()
                Me.Allgemein.txtQualitaet.ClearDataTable()
                Me.Allgemein.txtNachweissicherheit.ClearDataTable()
                Me.Allgemein.txtNachweissicherheit_Erstbewertung.ClearDataTable()

                Me.Allgemein.txtSammlung.ClearDataTable()
                Me.Allgemein.txtQuelle.ClearDataTable()
                Me.Allgemein.txtHerkunft.ClearDataTable()

                Me.Allgemein.txtTerritorium.ClearDataTable()

                Me.Allgemein.txtToleranz.ClearDataTable()

            End If

            ' A full date is also shown as month/year, so month 3 gives "3/" followed by the year.
            ' Without a date, month and year are shown together if both exist, otherwise the year
            ' alone, otherwise nothing.
            If Me.Beobachtung.Datum.HasValue Then
                Me.Allgemein.txtDatum.EditValue = Me.Beobachtung.Datum.Value
                Me.Allgemein.txtMonat.Value = Me.Beobachtung.Datum.Value.Month & "/" & Me.Beobachtung.Datum.Value.Year
            ElseIf (Me.Beobachtung.Monat.HasValue AndAlso Me.Beobachtung.Jahr.HasValue) Then
                Me.Allgemein.txtDatum.EditValue = Nothing
                Me.Allgemein.txtMonat.Value = Me.Beobachtung.Monat.Value & "/" & Me.Beobachtung.Jahr.Value
            ElseIf Me.Beobachtung.Jahr.HasValue Then
                Me.Allgemein.txtDatum.EditValue = Nothing
                Me.Allgemein.txtMonat.Value = Me.Beobachtung.Jahr.Value
            Else
                Me.Allgemein.txtDatum.EditValue = Nothing
                Me.Allgemein.txtMonat.Value = ""
            End If

            CheckCombo(Me.Allgemein.txtBeobachter, Me.Beobachtung.GUID_Beobachter)
            CheckCombo(Me.Allgemein.txtBestimmer, Me.Beobachtung.GUID_Bestimmer)
            CheckCombo(Me.Allgemein.txtQuelle, Me.Beobachtung.Quelle)
            CheckCombo(Me.Allgemein.txtSammlung, Me.Beobachtung.GUID_Sammlung)
            CheckCombo(Me.Allgemein.txtHerkunft, Me.Beobachtung.GUID_Herkunft)

            CheckCombo(Me.Allgemein.txtQualitaet, Me.Beobachtung.ID_Qualitaet)
            CheckCombo(Me.Allgemein.txtHerausgabe, Me.Beobachtung.ID_Herausgabegenauigkeit)
            CheckCombo(Me.Allgemein.txtVerwendung, Me.Beobachtung.ID_Verwendung)
            CheckCombo(Me.Allgemein.txtNachweissicherheit, Me.Beobachtung.ID_Nachweissicherheit)
            Me.Allgemein.txtWeitereBeobachter.Value = _Beobachtung.Zusatz.WeitereBeobachter
            Me.Allgemein.txtAktenzeichen.Value = _Beobachtung.Zusatz.Aktenzeichen
            CheckCombo(Me.Allgemein.txtNachweissicherheit_Erstbewertung, Me.Beobachtung.Zusatz.ID_Nachweissicherheit_Erstbewertung)

            CheckCombo(Me.Allgemein.txtTerritorium, _Beobachtung.Details.GetDatasetWert(111))

            Me.Allgemein.txtOrtsbezeichnung.Value = _Beobachtung.Ortsbezeichnung

            CheckCombo(Me.Allgemein.txtToleranz, Me.Beobachtung.ID_Toleranz)

            ' The find point is rebuilt from the stored WGS84 coordinates, discarding any unsaved
            ' point.
            If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt
            _Fundpunkt.SetNewFundpunkt(_Beobachtung.xWGS84, _Beobachtung.yWGS84, 4326)

            _GUID_Ort = _Beobachtung.GUID_Ort
            _Flag_Basisort = _Beobachtung.Flag_Basisort

            Me.ID_AddIn = Me.Beobachtung.ID_AddIn
            _ID_AddIn_Daten = Me.Beobachtung.ID_AddIn
        Else
            ' With no observation loaded, the current ID_AddIn becomes the data add-in before the
            ' fields are cleared.
            _ID_AddIn_Daten = ID_AddIn
            ClearData()
        End If

        ' The lock state is recomputed on every refresh from GUID_Daten, which is empty when no
        ' observation is loaded.
        _IsLocked = False
        If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) Then _IsLocked = True

        ' Grid and details refresh before the coordinates, map, buttons and mandatory-field marks,
        ' so those last steps see the fully loaded record.
        RefreshDataGrid(True)

        RefreshDetails(ReloadCombos)

        RefreshDataFundpunkt()
        RefreshMap()

        RefreshButtons()
        Me.Allgemein.RefreshPflichtfelder()
    End Sub

End Class
End Namespace
