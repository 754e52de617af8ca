' Partial code of the place-editing form that sets the input fields' background colours from the
' view options, fills the origin and species fields from search dialogs, and maintains the place's
' find point and geometry. The point workflow runs from SetFundpunktMap, which opens the map and
' reads back a picked point, or from SetNewGeometry, into SetNewFundpunkt. SetNewFundpunkt stores
' the point in _NewX/_NewY (and, for point geometries, in _NewGeometry) and auto-fills dependent
' fields. RefreshGeometryData then renders ValidFundpunkt in the coordinate fields using the
' configured display EPSG. The geometry and raster logic always reads ValidFundpunkt and
' ValidGeometry, so the order "store new values, then refresh display" matters.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.GIS

Partial Public Class frmEditOrt
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Methoden"

    ''' <summary>
    ''' Applies colour options to the form's text fields. Each field that should highlight while
    ''' focused needs its own pair of assignments here; a field added to the form but not listed
    ''' never gets the active colour.
    ''' </summary>
    Private Sub RefreshBackColors()
        ' b1 controls required-field marking and is applied only to txtOrtsbezeichnung; b2
        ' controls focus highlighting for every listed field.
        Dim b1 As Boolean = _App.Optionen.ViewSettings.IsMarkRequiredControls
        Dim b2 As Boolean = _App.Optionen.ViewSettings.IsMarkActiveControl

        If b1 Then
            Me.txtOrtsbezeichnung.TextBackColor = _App.System.EingabeRequiredFieldColor
        Else
            ' Resetting to white matters when the method runs again after the option was switched
            ' off; otherwise the earlier required colour would remain.
            Me.txtOrtsbezeichnung.TextBackColor = Color.White
        End If

        Me.txtOrtsbezeichnung.IsShowActiveBackColor = b2
        ' The active colour itself is assigned regardless of b2; only the IsShowActiveBackColor
        ' flag changes with the option.
        Me.txtOrtsbezeichnung.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtSynonyme.IsShowActiveBackColor = b2
        Me.txtSynonyme.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtNummer.IsShowActiveBackColor = b2
        Me.txtNummer.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtMTB.IsShowActiveBackColor = b2
        Me.txtMTB.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtLAEA.IsShowActiveBackColor = b2
        Me.txtLAEA.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtHoehe.IsShowActiveBackColor = b2
        Me.txtHoehe.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtX.IsShowActiveBackColor = b2
        Me.txtX.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtY.IsShowActiveBackColor = b2
        Me.txtY.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtToleranz.IsShowActiveBackColor = b2
        Me.txtToleranz.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtRegion.IsShowActiveBackColor = b2
        Me.txtRegion.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtShapeInfo.IsShowActiveBackColor = b2
        Me.txtShapeInfo.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtBiotop.IsShowActiveBackColor = b2
        Me.txtBiotop.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtQualitaet.IsShowActiveBackColor = b2
        Me.txtQualitaet.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtBemerkung.IsShowActiveBackColor = b2
        Me.txtBemerkung.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtBetreuer.IsShowActiveBackColor = b2
        Me.txtBetreuer.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtEigentuemer.IsShowActiveBackColor = b2
        Me.txtEigentuemer.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtPaechter.IsShowActiveBackColor = b2
        Me.txtPaechter.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtLandschaftstyp.IsShowActiveBackColor = b2
        Me.txtLandschaftstyp.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtNaturraum.IsShowActiveBackColor = b2
        Me.txtNaturraum.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtGewaesser.IsShowActiveBackColor = b2
        Me.txtGewaesser.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtGewaessertyp.IsShowActiveBackColor = b2
        Me.txtGewaessertyp.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtEinzugsgebiet.IsShowActiveBackColor = b2
        Me.txtEinzugsgebiet.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtKastentyp.IsShowActiveBackColor = b2
        Me.txtKastentyp.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtKastennummer.IsShowActiveBackColor = b2
        Me.txtKastennummer.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtOrtsstatus.IsShowActiveBackColor = b2
        Me.txtOrtsstatus.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtGueltigAb.IsShowActiveBackColor = b2
        Me.txtGueltigAb.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtGueltigBis.IsShowActiveBackColor = b2
        Me.txtGueltigBis.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtBiberrevierdetail.IsShowActiveBackColor = b2
        Me.txtBiberrevierdetail.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtSynchronisation.IsShowActiveBackColor = b2
        Me.txtSynchronisation.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtSchutzwuerdigkeit.IsShowActiveBackColor = b2
        Me.txtSchutzwuerdigkeit.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtHerkunftsbezeichnung.IsShowActiveBackColor = b2
        Me.txtHerkunftsbezeichnung.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtArt.IsShowActiveBackColor = b2
        Me.txtArt.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtBearbeiter.IsShowActiveBackColor = b2
        Me.txtBearbeiter.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtDatum.IsShowActiveBackColor = b2
        Me.txtDatum.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtPflanzengesellschaft.IsShowActiveBackColor = b2
        Me.txtPflanzengesellschaft.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtPflanzengesellschaftSonstige.IsShowActiveBackColor = b2
        Me.txtPflanzengesellschaftSonstige.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtWasserhaushalt.IsShowActiveBackColor = b2
        Me.txtWasserhaushalt.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtLichtverhaeltnisse.IsShowActiveBackColor = b2
        Me.txtLichtverhaeltnisse.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtAusgangsgestein.IsShowActiveBackColor = b2
        Me.txtAusgangsgestein.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtNutzung.IsShowActiveBackColor = b2
        Me.txtNutzung.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtNutzungIntensitaet.IsShowActiveBackColor = b2
        Me.txtNutzungIntensitaet.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtNutzungBemerkung.IsShowActiveBackColor = b2
        Me.txtNutzungBemerkung.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtVerteilungDerArt.IsShowActiveBackColor = b2
        Me.txtVerteilungDerArt.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtExposition.IsShowActiveBackColor = b2
        Me.txtExposition.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtInklination.IsShowActiveBackColor = b2
        Me.txtInklination.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtLagebeschreibung.IsShowActiveBackColor = b2
        Me.txtLagebeschreibung.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtBeeintraechtigung.IsShowActiveBackColor = b2
        Me.txtBeeintraechtigung.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtGefaehrdungSonstige.IsShowActiveBackColor = b2
        Me.txtGefaehrdungSonstige.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtIDArtFFHBFN.IsShowActiveBackColor = b2
        Me.txtIDArtFFHBFN.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtIDLRTFFHBFN.IsShowActiveBackColor = b2
        Me.txtIDLRTFFHBFN.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtIDOrtFFHBFN.IsShowActiveBackColor = b2
        Me.txtIDOrtFFHBFN.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtIDOrtFFHLand.IsShowActiveBackColor = b2
        Me.txtIDOrtFFHLand.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtBundesmonitoring.IsShowActiveBackColor = b2
        Me.txtBundesmonitoring.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtLandesmonitoring.IsShowActiveBackColor = b2
        Me.txtLandesmonitoring.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtErloschen.IsShowActiveBackColor = b2
        Me.txtErloschen.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtErsatzzeitpunkt.IsShowActiveBackColor = b2
        Me.txtErsatzzeitpunkt.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtKennungErsatzflaeche.IsShowActiveBackColor = b2
        Me.txtKennungErsatzflaeche.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtZusatzinfosVerlust.IsShowActiveBackColor = b2
        Me.txtZusatzinfosVerlust.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtVerlustgruende.IsShowActiveBackColor = b2
        Me.txtVerlustgruende.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtMonitoringProjekt.IsShowActiveBackColor = b2
        Me.txtMonitoringProjekt.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtVerlustzeitpunkt.IsShowActiveBackColor = b2
        Me.txtVerlustzeitpunkt.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtLageFFHGebiet.IsShowActiveBackColor = b2
        Me.txtLageFFHGebiet.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtFlaechengroesse.IsShowActiveBackColor = b2
        Me.txtFlaechengroesse.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtFlaechengroesseUF.IsShowActiveBackColor = b2
        Me.txtFlaechengroesseUF.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtKennungUrsprungsflaeche.IsShowActiveBackColor = b2
        Me.txtKennungUrsprungsflaeche.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtLagebeschreibungFFH.IsShowActiveBackColor = b2
        Me.txtLagebeschreibungFFH.TextActiveBackColor = _App.System.EingabeActiveFieldColor

    End Sub

    ''' <summary>
    ''' Lets the user pick an origin name from the Herkunft combo dataset and writes the chosen
    ''' display text, not its ID, into txtHerkunftsbezeichnung. Does nothing when the form is
    ''' read-only.
    ''' </summary>
    Public Sub SearchHerkunft()
        Dim oForm As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch

        If CanEdit = False Then Exit Sub

        oForm = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch(vbNullString, vbNullString)

        With oForm
            Call _App.NetObjects.Functions.SetStyle_ListSearch(oForm, _App)

            ' The sort column, the data table and the index column all come from the same Herkunft
            ' dataset definition, so the list matches the combo box contents.
            .SortedColumn = _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
            .Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
            .IndexColumn = _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)

            .HeaderTitle = "Herkunftsbezeichnung übernehmen"

            .Text = _App.Version.AppTitle
            .ShowIndexColumn = False
            ' Clearing first means the display member is the only visible column; ShowIndexColumn
            ' = False also hides the key.
            .VisibleColumns.Clear()
            .VisibleColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))

            .MultiSelect = False
        End With

        If oForm.ShowDialog = Windows.Forms.DialogResult.OK Then

            ' The selected row is read by display-member column name and trimmed, so trailing
            ' blanks from the dataset never reach the field. Cancel leaves the field unchanged.
            Me.txtHerkunftsbezeichnung.Value = oForm.SelectedValue(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)).ToString.Trim

        End If

        ' The dialog is created anew on every call, so it is disposed here after either result.
        oForm.Dispose()

    End Sub

    ''' <summary>
    ''' Lets the user pick a species. It stores the ID in txtArt.Tag and a name in txtArt.Value,
    ''' formatted by the configured display mode. The search form is created once and cached in
    ''' _App.Objects; later calls reuse that same instance.
    ''' </summary>
    Public Sub SearchArt()
        Dim oForm As frmSearchArt
        Dim ID As Integer = 0
        Dim ValidID As Integer = 0

        If CanEdit = False Then Exit Sub

        ' The wait cursor covers creating or refreshing the cached form; it is reset before
        ' ShowDialog so the user gets a normal cursor in the dialog.
        Cursor.Current = Cursors.WaitCursor

        If _App.Objects.Exists(clsApplication_Objects.eObjects.SearchArt) = False Then
            oForm = New frmSearchArt(_App)
            _App.Objects.AddObject(clsApplication_Objects.eObjects.SearchArt, oForm)
        End If

        oForm = _App.Objects.GetObject(clsApplication_Objects.eObjects.SearchArt)

        ' Every filter option is reassigned on each call because the cached instance may still
        ' hold settings from another caller; RefreshForm runs last so it sees the final values.
        With oForm
            .UseFilterArtentyp = True
            .CanSearchChilds = False
            .Kategorie_Init = eKategorie.Alle
            .Kategorie_Locked = False
            .Include_DummyArt = False
            .Include_Negativnachweis = False
            .Include_NichtKartiert = False
            .Root_SystemCode = ""
            .Root_Gruppe = 0
            .MultiSelect = False

            .RefreshForm()
        End With

        Cursor.Current = Cursors.Default

        ' The dialog is owned by the main window rather than this form.
        If oForm.ShowDialog(_App.System.MainWindow) = Windows.Forms.DialogResult.OK Then
            ID = oForm.Selected_ID_Art
        End If

        ' ID stays 0 when the dialog is cancelled or nothing was selected, and txtArt is then left
        ' untouched.
        If ID = 0 Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ' CheckSelectedArt may return a different ID than the one chosen; whichever it returns is
        ' the one stored and displayed.
        ValidID = _App.NetObjects.Functions.CheckSelectedArt(_App, ID)

        If ValidID <> ID Then
            ID = ValidID
        End If

        Me.txtArt.Tag = ID

        ' The displayed name is looked up in ArtData by the final ID. If the display mode matches
        ' none of these cases, Value keeps its previous text even though Tag already holds the new
        ' ID.
        Select Case _App.Optionen.Options.ArtDisplayModus
            Case clsEnums.eArtDisplayModus.Art_BirdBase
                Me.txtArt.Value = _App.NetObjects.ArtData.ArtData(ID).Art_BirdBase

            Case clsEnums.eArtDisplayModus.Art_Deutsch
                Me.txtArt.Value = _App.NetObjects.ArtData.ArtData(ID).Art_Deutsch

            Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich
                Me.txtArt.Value = _App.NetObjects.ArtData.ArtData(ID).Art_Wissenschaftlich

            Case clsEnums.eArtDisplayModus.Art_German
                Me.txtArt.Value = _App.NetObjects.ArtData.ArtData(ID).Art_German

            Case clsEnums.eArtDisplayModus.Art_Subgenus
                Me.txtArt.Value = _App.NetObjects.ArtData.ArtData(ID).Art_Subgenus

            Case clsEnums.eArtDisplayModus.Art_Subgenus_Autor
                Me.txtArt.Value = _App.NetObjects.ArtData.ArtData(ID).Art_Subgenus_Autor

            Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich_Autor
                Me.txtArt.Value = _App.NetObjects.ArtData.ArtData(ID).Art_Wissenschaftlich_Autor
        End Select

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Shows the map with the current find point, the parent place's geometry and this place's own
    ''' geometry. If the dialog is accepted on an editable form, the picked point is taken over in
    ''' WGS84. Returns immediately when no place is loaded.
    ''' </summary>
    Private Sub SetFundpunktMap()
        Dim dx, dy As Double
        Dim oPoly As Geometry = Nothing

        If Me.Ort Is Nothing Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        With Me.Map
            ' The map still opens on a read-only form; only its editing is disabled, and the
            ' result is ignored further down.
            .AllowEdit = CanEdit

            ' Map is a form member reused between calls, so all four layers are cleared first to
            ' avoid showing geometries from an earlier call.
            .ClearGeometries(clsMap.eGeometrieTypes.Polygons)
            .ClearGeometries(clsMap.eGeometrieTypes.Fundpunkt)
            .ClearGeometries(clsMap.eGeometrieTypes.Lines)
            .ClearGeometries(clsMap.eGeometrieTypes.Points)

            .MapControlModus = clsMap.eMapControlModus.Digitalisierung
            ' The current point is handed over as EPSG 4326 longitude/latitude, the system all
            ' stored coordinates use here.
            .SetFundpunkt(Me.ValidFundpunkt.X, Me.ValidFundpunkt.Y, 4326)

            ' The parent geometry is loaded from the database only when a parent GUID is set; with
            ' an empty GUID oPoly stays Nothing and nothing is added.
            If GUID_Empty(Me.ValidGUID_Parent) = False Then
                oPoly = _App.NetObjects.Functions.GetGeometryFromGUID_Ort(_App.Database, Me.ValidGUID_Parent)
            End If

            If oPoly IsNot Nothing Then
                .AddGeometrie(oPoly, 30, True, True)
            End If

            If Me.ValidGeometry IsNot Nothing Then
                ' Point types are drawn in black, line types in blue and polygon types in white
                ' and red. Any other type, such as a GeometryCollection, is not drawn at all.
                Select Case Me.ValidGeometry.OgcGeometryType
                    Case NetTopologySuite.Geometries.OgcGeometryType.Point, NetTopologySuite.Geometries.OgcGeometryType.MultiPoint
                        .AddGeometrie(_App.NetObjects.Factory.CreateGeometry(Me.ValidGeometry), 4326, Color.Black, Color.Black, 2, 50, True)
                    Case NetTopologySuite.Geometries.OgcGeometryType.LineString, NetTopologySuite.Geometries.OgcGeometryType.MultiLineString
                        .AddGeometrie(_App.NetObjects.Factory.CreateGeometry(Me.ValidGeometry), 4326, Color.Blue, Color.Blue, 2, 50, True)
                    Case NetTopologySuite.Geometries.OgcGeometryType.Polygon, NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
                        .AddGeometrie(_App.NetObjects.Factory.CreateGeometry(Me.ValidGeometry), 4326, Color.White, Color.Red, 2, 50, True)
                End Select

            End If

        End With

        Cursor.Current = Cursors.Default

        With Map
            ' Cancelling the map changes nothing. The cursor was already reset above, so exiting
            ' here is harmless.
            If .ShowDialog = False Then Exit Sub

            If Me.CanEdit = True Then

                dx = Map.Fundpunkt_X
                dy = Map.Fundpunkt_Y

                ' A point picked in another coordinate system is projected back to 4326. If
                ' ProjectPoint reports failure, the point becomes 0/0, which SetNewFundpunkt
                ' treats as "no point" and for which it skips all auto-filling.
                If Not Map.Fundpunkt_EPSG = 4326 Then
                    If Not _App.NetObjects.Projection.ProjectPoint(dx, dy, CStr(Map.Fundpunkt_EPSG), "4326") Then
                        dx = 0
                        dy = 0
                    End If
                End If

                ' Data is updated before the display: RefreshGeometryData reads ValidFundpunkt, so
                ' calling it first would show the old point.
                Call SetNewFundpunkt(dx, dy)

                RefreshGeometryData()

            End If

        End With

        Cursor.Current = Cursors.Default


    End Sub

    ''' <summary>
    ''' Takes a WGS84 point (x = longitude, y = latitude), optionally snaps it onto the existing
    ''' geometry and stores it. It then refreshes height, tolerance, name, region and raster fields.
    ''' DisableMatchCheck is set by SetNewGeometry when the point already comes from the geometry,
    ''' so no question is asked.
    ''' </summary>
    Private Sub SetNewFundpunkt(ByVal xWGS84 As Double, ByVal yWGS84 As Double, Optional ByVal Toleranz As clsEnums.eToleranz = clsEnums.eToleranz.genau_100_bis_500_m, Optional RasterLength As Integer = 5, Optional DisableMatchCheck As Boolean = False)
        Dim bAcceptPoint As Boolean = True
        Dim sMsg As String
        Dim c As Coordinate

        Dim iMTB As Integer
        Dim iLAEA As Integer

        If Me.ValidGeometry IsNot Nothing And DisableMatchCheck = False Then
            Select Case Me.ValidGeometry.OgcGeometryType
                Case OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon
                    ' Distance is 0 for a point inside or on a polygon, so only points strictly
                    ' outside trigger the question. For lines, the point must lie exactly on the
                    ' line.
                    If Me.ValidGeometry.Distance(_App.NetObjects.CreatePoint(xWGS84, yWGS84)) > 0 Then
                        sMsg = "Der gewählte Fundpunkt befindet sich nicht innerhalb der vorhandenen Ortsgeometrie." & vbNewLine & vbNewLine &
                     "Möchten Sie den Fundpunkt auf die vorhandene Ortsgeometrie verschieben?"

                        ' Yes means the point is moved; No keeps it where it was picked.
                        If MessageBox.Show(sMsg, _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            bAcceptPoint = False
                        End If
                    End If

                Case OgcGeometryType.LineString, OgcGeometryType.MultiLineString
                    If Me.ValidGeometry.Distance(_App.NetObjects.CreatePoint(xWGS84, yWGS84)) > 0 Then
                        sMsg = "Der gewählte Fundpunkt befindet sich nicht auf der vorhandenen Ortsgeometrie." & vbNewLine & vbNewLine &
                     "Möchten Sie den Fundpunkt auf die vorhandene Ortsgeometrie verschieben?"

                        If MessageBox.Show(sMsg, _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            bAcceptPoint = False
                        End If
                    End If

                Case OgcGeometryType.Point, OgcGeometryType.MultiPoint
                    ' For point geometries nothing is asked; the geometry is replaced by the new
                    ' point so both stay identical.
                    _NewGeometry = _App.NetObjects.CreatePoint(xWGS84, yWGS84)
            End Select

            If bAcceptPoint = False Then
                ' Snapping moves the point to the nearest location on the geometry. For example, a
                ' click just outside a polygon edge lands on that edge.
                c = _App.NetObjects.GISFunctions.GetClosestPoint(Me.ValidGeometry, New Coordinate(xWGS84, yWGS84))

                xWGS84 = c.X
                yWGS84 = c.Y
            End If
        End If

        _NewX = xWGS84
        _NewY = yWGS84

        ' Height is always cleared, so the empty check below always passes; with AutoHoehe off,
        ' the height stays empty after every new point.
        Me.txtHoehe.Value = ""

        Me.txtToleranz.Value = Toleranz

        ' The condition is true when at least one coordinate is non-zero; 0/0 means "no point", so
        ' no lookups are made for it.
        If Not xWGS84 = 0 Or Not yWGS84 = 0 Then
            ' The name is generated only when the field is empty, so a name typed by the user is
            ' never overwritten.
            If Me.txtOrtsbezeichnung.Value.Trim = "" Then
                If Me.Application.Optionen.LocalizationSettings.AutoOrtsbezeichnung = True Then
                    Me.txtOrtsbezeichnung.Value = _App.NetObjects.Functions.GetNameFromCoords(_App, xWGS84, yWGS84, False)
                End If
            End If

            If Me.txtHoehe.Value.Trim = "" Then
                If Me.Application.Optionen.LocalizationSettings.AutoHoehe = True Then
                    Dim Hoehe As Integer = _App.NetObjects.MultiBaseCSAPI.GetElevation(xWGS84, yWGS84)

                    ' Only elevations above -1000 are written; anything lower leaves txtHoehe
                    ' empty.
                    If Hoehe > -1000 Then
                        Me.txtHoehe.Value = Hoehe
                    End If
                End If
            End If

            ' Only the Region setting is handled, and only into an empty txtRegion; for any other
            ' ShapeInfoStdField value the region field is left alone.
            Select Case Me.Application.Optionen.Actions.ShapeInfoStdField
                Case eShapeInfoStdField.Region
                    If Me.txtRegion.Value.Trim = "" Then
                        If _App.ShapeInfo.CanGetShapeInfo = True Then
                            Me.txtRegion.Value = _App.ShapeInfo.GetShapeInfo(xWGS84, yWGS84, False)
                        End If
                    End If
            End Select

        End If


        ' The MTB text has the form "raster / quadrant text / value", and the last part is dropped
        ' when the raster value for RasterLength is not positive. A raster of 0 clears the field.
        If Me.ValidFundpunkt.TK25Raster > 0 Then
            iMTB = Me.ValidFundpunkt.TK25RasterValue(RasterLength)

            If iMTB > 0 Then
                Me.txtMTB.Value = Me.ValidFundpunkt.TK25Raster & " / " & Me.ValidFundpunkt.TK25Quadrant_Text & " / " & iMTB
            Else
                Me.txtMTB.Value = Me.ValidFundpunkt.TK25Raster & " / " & Me.ValidFundpunkt.TK25Quadrant_Text
            End If

        Else
            Me.txtMTB.Value = ""
        End If


        ' The LAEA text works the same way: "cell name / value", or just the cell name, or empty
        ' when there is no cell code.
        If Me.ValidFundpunkt.LAEA10CellCode > 0 Then
            iLAEA = Me.ValidFundpunkt.LAEA10RasterValue(RasterLength)

            If iLAEA > 0 Then
                Me.txtLAEA.Value = Me.ValidFundpunkt.LAEA10CellName & " / " & iLAEA
            Else
                Me.txtLAEA.Value = Me.ValidFundpunkt.LAEA10CellName
            End If

        Else
            Me.txtLAEA.Value = ""
        End If

    End Sub

    ''' <summary>
    ''' Stores a new place geometry and derives a find point from it. A single Point supplies its
    ''' own first coordinate; other types supply their centre point, but only after the user
    ''' confirms replacing an existing point. A Nothing geometry is ignored.
    ''' </summary>
    Private Sub SetNewGeometry(ByVal oGeo As Geometry, Optional ByVal Toleranz As clsEnums.eToleranz = clsEnums.eToleranz.genau_100_bis_500_m, Optional RasterLength As Integer = 5)
        Dim c As Coordinate
        Dim xWGS84 As Double = 0
        Dim yWGS84 As Double = 0
        Dim bDisableMatchCheck As Boolean = False

        If oGeo Is Nothing Then Exit Sub

        _NewGeometry = oGeo

        ' With no valid geometry there is nothing to derive a point from, although _NewGeometry
        ' has already been stored.
        If Me.ValidGeometry Is Nothing Then Exit Sub

        Select Case Me.ValidGeometry.OgcGeometryType
            ' Only a single Point takes this branch. A MultiPoint falls into Case Else and gets
            ' its centre point like lines and polygons.
            Case OgcGeometryType.Point
                xWGS84 = Me.ValidGeometry.Coordinates(0).X
                yWGS84 = Me.ValidGeometry.Coordinates(0).Y

                bDisableMatchCheck = True

            Case Else
                ' An existing point means at least one coordinate is non-zero. Answering No leaves
                ' x and y at 0, so the method exits below and the old point stays.
                If Me.ValidFundpunkt.X <> 0 Or Me.ValidFundpunkt.Y <> 0 Then
                    If MessageBox.Show("Für diesen Ort ist bereits ein Fundpunkt vorhanden." & vbNewLine & vbNewLine &
                                       "Möchten Sie den vorhandenen Fundpunkt durch die Mittelpunktskoordinate der neuen Ortsgeometrie ersetzen?",
                                       _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        c = _App.NetObjects.GISFunctions.GetCenterPoint(_NewGeometry)
                        xWGS84 = c.X
                        yWGS84 = c.Y

                        bDisableMatchCheck = True
                    End If
                Else
                    c = _App.NetObjects.GISFunctions.GetCenterPoint(_NewGeometry)
                    xWGS84 = c.X
                    yWGS84 = c.Y

                    ' The match check is disabled because a centre point is taken as valid for its
                    ' own geometry, even if it lies outside, as with a concave polygon.
                    bDisableMatchCheck = True
                End If
        End Select

        ' 0/0 means either the user declined the replacement or no point could be taken, and the
        ' point fields are then left unchanged.
        If xWGS84 = 0 And yWGS84 = 0 Then Exit Sub

        Call SetNewFundpunkt(xWGS84, yWGS84, Toleranz, RasterLength, bDisableMatchCheck)

    End Sub

    ''' <summary>
    ''' Shows ValidFundpunkt in the coordinate fields. It projects into the configured display EPSG
    ''' when possible and otherwise falls back to WGS84 degrees. It then passes the point and
    ''' geometry to Gebiete_Details and refreshes the shape info.
    ''' </summary>
    Private Sub RefreshGeometryData()
        Dim iEPSG_Koordinaten As Integer = 0
        Dim Koordinatenzusatz As String = ""
        Dim dx As Double = 0
        Dim dy As Double = 0
        Dim dxOriginal As Double = 0
        Dim dyOriginal As Double = 0

        ' NZ maps a null to "", and a non-numeric value leaves the coordinate at 0, so a missing
        ' point is shown as empty fields.
        If IsNumber(NZ(ValidFundpunkt.X, "")) = True Then
            dx = CDbl_DE(NZ(ValidFundpunkt.X, ""))
        End If

        If IsNumber(NZ(ValidFundpunkt.Y, "")) = True Then
            dy = CDbl_DE(NZ(ValidFundpunkt.Y, ""))
        End If

        ' The unprojected WGS84 values are kept both as the fallback when projection fails and for
        ' the shape-info lookup, which receives WGS84.
        dxOriginal = dx
        dyOriginal = dy

        If dx <> 0 Or dy <> 0 Then
            If Me._App.Optionen.ViewSettings.EPSG <> 4326 Then
                ' CoordSys is loaded with the display EPSG before the bounds test on the next
                ' line, which is evaluated against it.
                Me._App.NetObjects.CoordSys.FromEPSG(Me._App.Optionen.ViewSettings.EPSG)

                ' A point outside that system's extended bounds is not projected and is shown as
                ' WGS84 degrees instead.
                If Me._App.NetObjects.CoordSys.IsInBoundsExtendedWGS84(dx, dy) Then

                    ' ProjectPoint changes dx/dy in place; on failure they are restored from the
                    ' originals so half-projected values are never shown.
                    If Me._App.NetObjects.Projection.ProjectPoint(dx, dy, 4326, Me._App.Optionen.ViewSettings.EPSG) = False Then
                        dx = dxOriginal
                        dy = dyOriginal

                        iEPSG_Koordinaten = 4326
                    Else
                        iEPSG_Koordinaten = Me._App.Optionen.ViewSettings.EPSG
                    End If
                Else
                    iEPSG_Koordinaten = 4326
                End If

            Else
                iEPSG_Koordinaten = 4326
            End If

        End If

        If iEPSG_Koordinaten > 0 And (dx <> 0 Or dy <> 0) Then
            Select Case iEPSG_Koordinaten
                ' These codes are displayed as latitude/longitude. txtX receives dy (latitude) and
                ' txtY receives dx (longitude), which matches the "Breite / Länge" label order.
                Case 4178, 4258, 4314, 4326
                    Me.lblKoordinaten.Text = "Breite / Länge"
                    Me.txtX.Value = Me._App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(dy, Me._App.Optionen.ViewSettings.Notation, True, False) & Koordinatenzusatz
                    Me.txtY.Value = Me._App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(dx, Me._App.Optionen.ViewSettings.Notation, False, False) & Koordinatenzusatz

                Case Else
                    ' For every other system the labels come from the coordinate-system table for
                    ' that EPSG.
                    Me.lblKoordinaten.Text = Me._App.NetObjects.CoordSystems.GetLabelX(iEPSG_Koordinaten) & " / " & Me._App.NetObjects.CoordSystems.GetLabelY(iEPSG_Koordinaten)

                    If Me._App.NetObjects.CoordSystems.HasDecimals(iEPSG_Koordinaten) Then
                        Me.txtX.Value = dx
                        Me.txtY.Value = dy
                    Else
                        ' Systems without decimals show whole numbers; Math.Round uses banker's
                        ' rounding, so 1234.5 becomes 1234 and 1235.5 becomes 1236.
                        Me.txtX.Value = Math.Round(dx, 0)
                        Me.txtY.Value = Math.Round(dy, 0)
                    End If

            End Select

        Else
            ' Without a usable point, the label falls back to the default caption and both fields
            ' are cleared.
            Me.lblKoordinaten.Text = "Rechtswert / Hochwert"
            Me.txtX.Value = ""
            Me.txtY.Value = ""
        End If

        ' Gebiete_Details receives the raw WGS84 find point, never the projected display values.
        Me.Gebiete_Details.SetNewGeometry(New Coordinate(Me.ValidFundpunkt.X, Me.ValidFundpunkt.Y), Me.ValidGeometry)

        If Me.Application.ShapeInfo.CanGetShapeInfo Then
            ' The shape info is always looked up with the original WGS84 coordinates, so it is
            ' unaffected by the display projection.
            Me.txtShapeInfo.Value = Me.Application.ShapeInfo.GetShapeInfo(dxOriginal, dyOriginal, True)
        Else
            Me.txtShapeInfo.Value = ""
        End If

    End Sub

#End Region

End Class
