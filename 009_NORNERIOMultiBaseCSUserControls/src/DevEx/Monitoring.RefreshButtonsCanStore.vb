' Controls the layout, edit rights and save checks of the monitoring view for one observation.
' RefreshDesign shows at most one detail panel according to DetailModusInt and calls
' Allgemein.RefreshDesign and RefreshButtons inside a LayoutMain update block, then sets panel
' heights through UebernehmeHoehen. RefreshButtons derives read-only states, header button
' availability and the group title from CanEditBeobachtung, CanEditOrtData, the date and the data
' ID. ShowInMap and RefreshMap send the find point and the location geometry to a map dialog or to
' the inline viewer. CanStore collects German messages for missing required fields and reports
' whether saving may go ahead.
Imports DevExpress.XtraEditors.Repository
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Controls.DevEx

Imports NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen

Namespace DevEx
Partial Public Class Monitoring
    Inherits Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Counted in text lines and multiplied by Font.Height in UebernehmeHoehen, so a 13-pixel font
    ''' gives the detail panel at least 260 pixels.
    ''' </summary>
    Private Const cZeilenMindesthoeheOben As Integer = 20   ' in Zeilenanzahl

#Region "Kopfschaltflächen"

    ''' <summary>
    ''' Keys that identify header buttons, passed together with their owning group to Freigeben,
    ''' Zeigen and ZustandSetzen.
    ''' </summary>
    Private Const cKnopf_RasterAssi As String = "RasterAssi"
    Private Const cKnopf_CoordsCode As String = "CoordsCode"
    Private Const cKnopf_SearchOrt As String = "SearchOrt"
    Private Const cKnopf_ShowInMap As String = "ShowInMap"
    Private Const cKnopf_GotoEinzeldatensatz As String = "GotoEinzeldatensatz"

    ''' <summary>
    ''' File buttons in grpWeitere, which RefreshButtons shows only in the BilderUndDokumente detail
    ''' mode.
    ''' </summary>
    Private Const cKnopf_Files_Add As String = "FilesAdd"
    Private Const cKnopf_Files_Select As String = "FilesSelect"
    Private Const cKnopf_Files_Zip As String = "FilesZip"

    ''' <summary>
    ''' Toggle button in grpDaten whose pressed state RefreshButtons keeps in line with
    ''' IsShowParameterInfos.
    ''' </summary>
    Private Const cKnopf_ParameterInfos As String = "ParameterInfos"

#End Region


#Region "Hilfsroutinen zur Anzeige von Elementen"

    ''' <summary>
    ''' CanAdd takes priority over CanDelete, and NZ turns a null cell into 0. When neither flag is
    ''' 1, the CreateNewItem cell keeps its previous text.
    ''' </summary>
    Private Sub SchaltflaechentextSetzen(Zeilennummer As Integer)

        If CInt(NZ(DataGridMonitoring.Wert(Zeilennummer, "CanAdd"), 0)) = 1 Then
            DataGridMonitoring.Wert(Zeilennummer, "CreateNewItem") = "  +"
        ElseIf CInt(NZ(DataGridMonitoring.Wert(Zeilennummer, "CanDelete"), 0)) = 1 Then
            DataGridMonitoring.Wert(Zeilennummer, "CreateNewItem") = "  -"
        End If
    End Sub

    ''' <summary>
    ''' Die Karte wird aktualisiert und der Ort als Überblick angezeigt.
    ''' </summary>
    Private Sub RefreshMap()

        Dim oGeometry As Geometry = Nothing

        ' When the viewer is hidden, nothing is cleared or redrawn.
        If MapViewer.Visible = False Then
            Exit Sub
        End If

        With MapViewer
            ' Layout stays suspended while overlays are cleared and re-added, and resumes after
            ' the map refresh below.
            .SuspendLayout()
            .ClearOverlays()
        End With

        ' Without a geometry, Nothing is passed, so the viewer gets only the coordinate point.
        If HasGeometry Then
            oGeometry = _Ort.Geometry
        End If
        MapViewer.AddBeobachtung(xWGS84, yWGS84, GUID_Ort, oGeometry)

        ' Zooms after the overlay is added, so the view fits the new point and geometry.
        MapViewer.ZoomToGeometries()

        With MapViewer
            .RefreshMap(False, False)

            .ResumeLayout(True)
            .Refresh()
        End With
    End Sub

#End Region

#Region "Aktionen"


    ''' <summary>
    ''' Closes the grid's current edit and then reloads it through RefreshDataGrid(True). The result
    ''' is always True.
    ''' </summary>
    Public Function CancelDataGridChanges() As Boolean
        DataGridMonitoring.BearbeitungAbschliessen()
        RefreshDataGrid(True)

        Return True
    End Function


#End Region

#Region "Parameter-Infos"

    Private Sub RefreshInfoData(Zeilennummer As Integer)

        ' A negative row number means no row is selected, so the info bar is emptied instead of
        ' being read from the grid.
        If Zeilennummer < 0 Then
            InfoLabelBar.Clear()
            Exit Sub
        End If

        With InfoLabelBar
            ' Null cells become empty strings through NZ.
            .Title = NZ(DataGridMonitoring.Wert(Zeilennummer, "Parameter"), "")
            .InfoText = NZ(DataGridMonitoring.Wert(Zeilennummer, "Parameter_Info"), "")
        End With
    End Sub

#End Region


    Public Sub RefreshDesign()

        ' Without an application object the layout is left untouched, which is why OnLoad also
        ' checks _App.
        If _App Is Nothing Then Exit Sub

        LayoutMain.BeginUpdate()


        ' All five detail items are hidden first, so at most one is visible afterwards. A mode not
        ' listed in the Select Case leaves all of them hidden and the group caption unchanged.
        itemMap.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        itemGeo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        itemFiles.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        itemGenetik.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        itemAnzahl.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

        Select Case DetailModusInt
            Case eDetailModus.MapViewer
                itemMap.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                grpWeitere.Text = "Übersichtskarte"
            Case eDetailModus.GeographicItems
                itemGeo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                grpWeitere.Text = "Geographische Elemente"
            Case eDetailModus.GenetikWolf
                itemGenetik.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                grpWeitere.Text = "Genetik"
            Case eDetailModus.AnzahlWolf
                itemAnzahl.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                grpWeitere.Text = "Anzahl"
            Case eDetailModus.BilderUndDokumente
                itemFiles.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                grpWeitere.Text = "Bilder und Dokumente"
        End Select

        Allgemein.RefreshDesign()

        RefreshButtons()

        LayoutMain.EndUpdate()

        ' Heights are applied once now. When a window handle exists, a second pass is queued on
        ' the message loop, so it runs after the current layout pass has been processed.
        UebernehmeHoehen()
        If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf UebernehmeHoehen))

    End Sub

    Private Sub UebernehmeHoehen()

        Dim iHoehe As Integer

        LayoutMain.BeginUpdate()

        ' Called before GewuenschteHoehe is read in the next line.
        Allgemein.MeldeInhaltshoehe()
        ' For example, a desired height of 300 and a font height of 13 give Max(300, 260) = 300.
        ' All five detail items get the same height because only one of them is visible at a time.
        iHoehe = Math.Max(Allgemein.GewuenschteHoehe, Font.Height * cZeilenMindesthoeheOben)
        SetzeFesteHoehe(itemMap, iHoehe)
        SetzeFesteHoehe(itemGeo, iHoehe)
        SetzeFesteHoehe(itemFiles, iHoehe)
        SetzeFesteHoehe(itemGenetik, iHoehe)
        SetzeFesteHoehe(itemAnzahl, iHoehe)

        ' Info-Labels maximal 8 Zeilen, Grid mindestens 4 Zeilen
        SetzeFesteHoehe(itemInfo, Font.Height * 8)
        ' The grid gets only a lower bound of four lines and may grow beyond it.
        SetzeMindesthoehe(itemGrid, Font.Height * 4)
        LayoutMain.EndUpdate()
    End Sub

    ''' <summary>
    ''' Sets the minimum and maximum height to the same value, which fixes the height. A maximum
    ''' width of 0 leaves the width unconstrained. A height of zero or less is ignored, and the item
    ''' keeps its earlier constraints.
    ''' </summary>
    Private Shared Sub SetzeFesteHoehe(oItem As DevExpress.XtraLayout.LayoutControlItem, iHoehe As Integer)
        If iHoehe > 0 Then
            oItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
            oItem.MinSize = New Size(oItem.MinSize.Width, iHoehe)
            oItem.MaxSize = New Size(0, iHoehe)
        End If
    End Sub

    ''' <summary>
    ''' A MaxSize of (0, 0) removes the upper limit, so only the minimum height applies.
    ''' </summary>
    Private Shared Sub SetzeMindesthoehe(oItem As DevExpress.XtraLayout.LayoutControlItem, iHoehe As Integer)
        oItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        oItem.MinSize = New Size(oItem.MinSize.Width, iHoehe)
        oItem.MaxSize = New Size(0, 0)
    End Sub

    Protected Overrides Sub OnLoad(e As System.EventArgs)
        MyBase.OnLoad(e)

        ' RefreshDesign wird hier nur aufgerufen, wenn bereits eine Anwendung gesetzt ist.

        If Not (_App Is Nothing) Then
            RefreshDesign()
        End If
    End Sub

    ''' <summary>
    ''' Font.Height changes with the DPI, so the pixel heights derived from it are computed again.
    ''' </summary>
    Protected Overrides Sub OnDpiChangedAfterParent(e As EventArgs)
        MyBase.OnDpiChangedAfterParent(e)

        ' Hier wieder die Routine zur Höhenübernahme aufrufen.

        UebernehmeHoehen()
    End Sub

    Public Sub ShowInMap()

        Me.Cursor = Cursors.WaitCursor
        UseWaitCursor = True

        ' The Map dialog object is reused, so all four geometry types are cleared below before the
        ' current data is added.
        With Map
            .Application = Application
            .Result_RasterValueLength = 5
            ' Editing in the dialog needs both the observation right and the location right.
            .AllowEdit = CanEditBeobachtung And CanEditOrtData

            .ClearGeometries(clsMap.eGeometrieTypes.Fundpunkt)
            .ClearGeometries(clsMap.eGeometrieTypes.Lines)
            .ClearGeometries(clsMap.eGeometrieTypes.Polygons)
            .ClearGeometries(clsMap.eGeometrieTypes.Points)

            ' The point (0, 0) counts as no point. Either coordinate being non-zero is enough to
            ' set it. 4326 is the EPSG code for WGS84.
            If xWGS84 <> 0 Or yWGS84 <> 0 Then
                .SetFundpunkt(xWGS84, yWGS84, 4326)
            End If

            If HasGeometry Then
                .AddGeometrie(Ort.Geometry, 30, True, False)
            End If

            ' A point picked in the dialog is written back only with both edit rights, and always
            ' with point-exact tolerance.
            If .ShowDialog(CType(_App.System.MainWindow, Form)) Then
                If CanEditBeobachtung And CanEditOrtData Then
                    Set_Fundpunkt(.Fundpunkt_X, .Fundpunkt_Y, clsEnums.eToleranz.Punktgenau)
                End If
            End If
        End With

        Me.Cursor = Cursors.Default
        UseWaitCursor = False
    End Sub

    Private Sub RefreshButtons()

        Dim bCanEdit As Boolean = CanEditBeobachtung
        Dim bCanEditOrt As Boolean = CanEditOrtData
        Dim iMonat As Integer = 0
        Dim iJahr As Integer = 0
        Dim sTitel As String

        ' These two fields are read-only regardless of edit rights.
        Allgemein.txtShapeInfo.IsReadOnly = True
        Allgemein.txtKoordinaten.IsReadOnly = True

        ' No icon is shown without a location. Otherwise the icon shows whether the location is a
        ' standard location or a base location.
        If GUID_Empty(GUID_Ort) Then
            grpAllgemein.CaptionImageOptions.Image = Nothing
        ElseIf Not Flag_Basisort Then
            grpAllgemein.CaptionImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Ort_Standard)
        Else
            grpAllgemein.CaptionImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Ort_Basisort)
        End If

        ' Month and year come from the full date if there is one, otherwise from the month text. A
        ' failed parse sets both to 0. For example, a date of 15 March 2023 passes 3 and 2023 to
        ' GetWolfsjahr.
        If Allgemein.HatDatum Then
            iMonat = Allgemein.Datum.Month
            iJahr = Allgemein.Datum.Year
        ElseIf Not GetMonatJahrFromText(Allgemein.txtMonat.Value, iMonat, iJahr) Then
            iMonat = 0
            iJahr = 0
        End If

        ' The wolf year is added to the title only when both month and year are positive.
        If iMonat > 0 And iJahr > 0 Then
            sTitel = "Angaben zur Beobachtung – Wolfsjahr " & _App.NetObjects.Functions.GetWolfsjahr(iMonat, iJahr)
        Else
            sTitel = "Angaben zur Beobachtung"
        End If

        ' For a stored record, the jump button is enabled and the data ID is appended to the
        ' title. Otherwise the button is disabled and only a new observation gets a marker.
        If Not GUID_Empty(GUID_Daten) Then
            Freigeben(grpAllgemein, cKnopf_GotoEinzeldatensatz, True)
            sTitel = sTitel & " (ID_Daten: " & Beobachtung.ID_Daten & ")"
        Else
            Freigeben(grpAllgemein, cKnopf_GotoEinzeldatensatz, False)
            If Beobachtung_IsNew Then sTitel &= " (Neue Beobachtung)"
        End If

        grpAllgemein.Text = sTitel

        With Allgemein
            .txtDatum.Properties.ReadOnly = Not bCanEdit
            .txtMonat.IsReadOnly = Not bCanEdit

            .txtBeobachter.IsReadOnly = Not bCanEdit
            .txtBeobachter.IsButtonEnabled = bCanEdit
            .txtBestimmer.IsReadOnly = Not bCanEdit
            .txtBestimmer.IsButtonEnabled = bCanEdit
            .txtQuelle.IsReadOnly = Not bCanEdit
            .txtQuelle.IsButtonEnabled = bCanEdit
            .txtSammlung.IsReadOnly = Not bCanEdit
            .txtSammlung.IsButtonEnabled = bCanEdit
            .txtHerkunft.IsReadOnly = Not bCanEdit
            .txtHerkunft.IsButtonEnabled = bCanEdit
            .txtQualitaet.IsReadOnly = Not bCanEdit
            .txtQualitaet.IsButtonEnabled = bCanEdit
            .txtHerausgabe.IsReadOnly = Not bCanEdit
            .txtHerausgabe.IsButtonEnabled = bCanEdit
            .txtVerwendung.IsReadOnly = Not bCanEdit
            .txtVerwendung.IsButtonEnabled = bCanEdit
            .txtWeitereBeobachter.IsReadOnly = Not bCanEdit
            .txtWeitereBeobachter.IsButtonEnabled = bCanEdit
            .txtAktenzeichen.IsReadOnly = Not bCanEdit
            .txtAktenzeichen.IsButtonEnabled = bCanEdit
            .txtNachweissicherheit.IsReadOnly = Not bCanEdit
            .txtNachweissicherheit.IsButtonEnabled = bCanEdit
            .txtNachweissicherheit_Erstbewertung.IsReadOnly = Not bCanEdit
            .txtNachweissicherheit_Erstbewertung.IsButtonEnabled = bCanEdit
            .txtTerritorium.IsReadOnly = Not bCanEdit
            .txtTerritorium.IsButtonEnabled = bCanEdit

            ' Tolerance depends on the location edit right, unlike the observation fields above.
            .txtToleranz.IsReadOnly = Not bCanEditOrt
            .txtToleranz.IsButtonEnabled = bCanEditOrt

            .txtOrtsbezeichnung.IsButtonEnabled = bCanEdit
            ' The name needs both edit rights. For an existing location it is also editable only
            ' when Flag_Basisort is set. Its button follows bCanEdit alone.
            If GUID_Empty(GUID_Ort) Then
                .txtOrtsbezeichnung.IsReadOnly = Not CanEditOrtData Or Not CanEditBeobachtung
            Else
                .txtOrtsbezeichnung.IsReadOnly = Not CanEditOrtData Or Not CanEditBeobachtung Or Not Flag_Basisort
            End If
        End With

        Genetik.CanEdit = bCanEdit
        Anzahl.CanEdit = bCanEdit

        Freigeben(grpAllgemein, cKnopf_RasterAssi, bCanEditOrt)
        Freigeben(grpAllgemein, cKnopf_CoordsCode, bCanEditOrt)
        Freigeben(grpAllgemein, cKnopf_SearchOrt, bCanEdit)
        Freigeben(grpAllgemein, cKnopf_ShowInMap, CanShowMap)

        ' The flag is True only during this call, so code that reads it can tell that the toggle
        ' state is being set from here.
        _IsZustandSetzen = True
        ZustandSetzen(grpDaten, cKnopf_ParameterInfos, IsShowParameterInfos)
        _IsZustandSetzen = False

        If IsShowParameterInfos Then
            itemInfo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            itemInfo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If

        DataGridMonitoring.IsReadOnly = Not bCanEdit

        ' The three file buttons are visible only in the BilderUndDokumente mode.
        Zeigen(grpWeitere, cKnopf_Files_Add, DetailModusInt = eDetailModus.BilderUndDokumente)
        Zeigen(grpWeitere, cKnopf_Files_Select, DetailModusInt = eDetailModus.BilderUndDokumente)
        Zeigen(grpWeitere, cKnopf_Files_Zip, DetailModusInt = eDetailModus.BilderUndDokumente)

        ' Add and Select are first disabled, then enabled only with the edit right. FileViewer
        ' editing also needs an observation that is not new. The Zip button is only shown or
        ' hidden here.
        Freigeben(grpWeitere, cKnopf_Files_Select, False)
        Freigeben(grpWeitere, cKnopf_Files_Add, False)
        FileViewer.CanEdit = False

        If bCanEdit Then
            Freigeben(grpWeitere, cKnopf_Files_Select, True)
            Freigeben(grpWeitere, cKnopf_Files_Add, True)
            If Not Beobachtung_IsNew Then FileViewer.CanEdit = True
        End If
    End Sub

#Region "Properties"


    ''' <summary>
    ''' Every failed check adds a message and clears the result, but the checks go on, so all
    ''' messages are collected. Errors is ByRef, so a list created here reaches the caller. For most
    ''' fields an empty value counts only if the record is new (GUID_Daten blank) or the value
    ''' differs from the stored one, so an unchanged empty value on a stored record passes.
    ''' </summary>
    Private Function CanStore(Optional ByRef Errors As List(Of String) = Nothing) As Boolean

        Dim bResult As Boolean

        Dim iMonat, iJahr As Integer
        Dim sWert As String

        bResult = True
        If Errors Is Nothing Then Errors = New List(Of String)

        ' Datum
        If Optionen.RequiredFields.Datum And Not Allgemein.HatDatum Then
            ' When a date is required but missing, this is an error only for a new record or when
            ' the stored record had a date.
            If (Allgemein.HatDatum = False And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.Datum.HasValue)) Then

                If _Beobachtung.GUID_Daten.Trim = "" Then
                    Errors.Add("Bitte geben Sie ein Datum an.")
                    bResult = False
                Else
                    If _Beobachtung.Datum.HasValue Then
                        Errors.Add("Bitte geben Sie ein Datum an.")
                        bResult = False
                    End If
                End If

            End If
        Else
            ' This branch runs both when a date is not required and when one is entered.
            If Allgemein.HatDatum Then

                If Allgemein.Datum > Now Then
                    Errors.Add("Das Erfassungsdatum darf nicht in der Zukunft liegen.")
                    bResult = False
                End If

                If Allgemein.Datum.Year < 1753 Then
                    Errors.Add("Bitte geben Sie ein gültiges Datum (oder mindestens ein Jahr) an." & vbNewLine _
                        & "Hinweis: Das Beobachtungsdatum darf nicht vor 1753 liegen.")
                    bResult = False
                End If
            Else
                ' Without a full date, the month text must parse. A parse failure is reported only
                ' for a new record or when the stored record had a date.
                If Not (GetMonatJahrFromText(Allgemein.txtMonat.Value, iMonat, iJahr)) Then
                    If _Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.Datum.HasValue Then
                        Errors.Add("Bitte geben Sie ein gültiges Datum (oder mindestens ein Jahr) an.")
                        bResult = False
                    End If
                End If
            End If
        End If


        ' Beobachter
        sWert = Comboliste(Allgemein.txtBeobachter)
        ' Checked only for a new record or a changed selection. The empty Guid counts as no
        ' observer selected.
        If Optionen.RequiredFields.Beobachter And (_Beobachtung.GUID_Daten.Trim = "" Or
                  (GUID_Equal(_Beobachtung.GUID_Beobachter, sWert) = False)) Then
            If GUID_Equal(sWert.Trim, System.Guid.Empty.ToString) Then
                Errors.Add("Bitte geben Sie einen Beobachter an.")
                bResult = False
            End If
        End If


        ' Bestimmer
        sWert = Comboliste(Allgemein.txtBestimmer)
        If Optionen.RequiredFields.Bestimmer And (_Beobachtung.GUID_Daten.Trim = "" Or
                  (GUID_Equal(_Beobachtung.GUID_Bestimmer, sWert) = False)) Then
            If GUID_Equal(sWert.Trim, System.Guid.Empty.ToString) Then
                Errors.Add("Bitte geben Sie einen Bestimmer an.")
                bResult = False
            End If
        End If


        ' Quelle
        sWert = Comboliste(Allgemein.txtQuelle)
        ' Quelle is compared as text with the stored value, not as a GUID.
        If Optionen.RequiredFields.Quelle Then
            If sWert.Trim = "" And (_Beobachtung.GUID_Daten.Trim = "" Or
                        _Beobachtung.Quelle <> sWert.Trim) Then
                Errors.Add("Bitte geben Sie eine Quelle an.")
                bResult = False
            End If
        End If


        ' Herkunft
        sWert = Comboliste(Allgemein.txtHerkunft)
        If Optionen.RequiredFields.Herkunft And (_Beobachtung.GUID_Daten.Trim = "" Or
                  (GUID_Equal(_Beobachtung.GUID_Herkunft, sWert) = False)) Then
            If GUID_Equal(sWert.Trim, System.Guid.Empty.ToString) Then
                Errors.Add("Bitte geben Sie eine Herkunft an.")
                bResult = False
            End If
        End If


        ' Qualität
        sWert = Comboliste(Allgemein.txtQualitaet)
        If Optionen.RequiredFields.Qualitaet Then
            ' Both "" and "0" count as empty. On a stored record whose ID_Qualitaet is 0, a combo
            ' value of "0" gives Val("0") = 0, which is unchanged, so no message is added.
            If (sWert.Trim = "" Or sWert.Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or
                        _Beobachtung.ID_Qualitaet <> Val(sWert)) Then
                Errors.Add("Bitte geben Sie eine Qualität an.")
                bResult = False
            End If
        End If


        ' Herausgabegenauigkeit
        sWert = Comboliste(Allgemein.txtHerausgabe)
        If Optionen.RequiredFields.Herausgabe Then
            If (sWert.Trim = "" Or sWert.Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or
                        _Beobachtung.ID_Herausgabegenauigkeit <> Val(sWert)) Then
                Errors.Add("Bitte geben Sie eine Herausgabegenauigkeit an.")
                bResult = False
            End If
        End If


        ' Verwendung
        sWert = Comboliste(Allgemein.txtVerwendung)
        If Optionen.RequiredFields.Verwendung Then
            If (sWert.Trim = "" Or sWert.Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or
                        _Beobachtung.ID_Verwendung <> Val(sWert)) Then
                Errors.Add("Bitte geben Sie eine Verwendung an.")
                bResult = False
            End If
        End If


        ' Ortsbezeichnung
        If Optionen.RequiredFields.Ortsbezeichnung Then
            ' The location name is compared after trimming with the stored name.
            If Allgemein.txtOrtsbezeichnung.Value.Trim = "" And (_Beobachtung.GUID_Daten.Trim = "" Or
                            _Beobachtung.Ortsbezeichnung <> Allgemein.txtOrtsbezeichnung.Value.Trim) Then
                Errors.Add("Bitte geben Sie eine Ortsbezeichnung an.")
                bResult = False
            End If
        End If


        ' Toleranz
        sWert = Comboliste(Allgemein.txtToleranz)
        If Optionen.RequiredFields.Toleranz Then
            If (sWert.Trim = "" Or sWert.Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or
                        _Beobachtung.ID_Toleranz <> Val(sWert)) Then
                Errors.Add("Bitte geben Sie eine Toleranz an.")
                bResult = False
            End If
        End If

        ' Anzahl
        bResult = bResult And Anzahl.CanStore(Errors)

        ' Koordinaten
        If Optionen.RequiredFields.Koordinaten Then
            ' Coordinates are compared after rounding to 4 decimals, so 13.40501 and 13.40499 both
            ' become 13.4050 and count as unchanged.
            If Not _Fundpunkt.HasCoordinates And (_Beobachtung.GUID_Daten.Trim = "" Or
                       Math.Round(_Beobachtung.xWGS84, 4) <> Math.Round(_Fundpunkt.X, 4) Or
                       Math.Round(_Beobachtung.yWGS84, 4) <> Math.Round(_Fundpunkt.Y, 4)) Then
                Errors.Add("Bitte geben Sie einen Fundpunkt an.")
                bResult = False
            End If
        End If

        Return bResult
    End Function


#End Region

End Class
End Namespace
