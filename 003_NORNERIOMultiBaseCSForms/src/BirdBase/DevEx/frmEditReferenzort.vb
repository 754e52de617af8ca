' A dialog for moving a record to a new reference place and for adjusting its coordinates,
' direction correction, tolerance and place description. All edits go into one
' clsBirdBaseUpdateReferencePlaceData object, which callers read through UpdateData. Four header
' buttons on grpDaten lead to the direction dialog, the raster and coordinate assistant, the place
' search and the map. Each of these writes through SetKoordsInt or SetVectorInt, or sets the place
' GUID directly, and then calls ReloadDataOrt to refresh the display fields. Application must be
' set first: its setter runs Init, and the lazy properties build their helpers from _App. OK
' closes only once a place GUID is set.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard.Controls.DevEx

Namespace BirdBase.DevEx
Public Class frmEditReferenzort
    Inherits frmBase

    ''' <summary>
    ''' Cast to eAddInType in CheckCombo and passed to StdDataTable when the tolerance list is
    ''' built.
    ''' </summary>
    Private Const cID_Modul As Integer = 14
    ''' <summary>
    ''' Passed to the search form as ParentRegistryName each time SearchOrte is read.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.BirdBase.frmEditReferenzort"

    ''' <summary>
    ''' Button keys: each one must match the key given to Anlegen in the constructor, to
    ''' Symbol_Setzen in Init and to a case in grpDaten_CustomButtonClick.
    ''' </summary>
    Private Const cKnopf_SetVector As String = "Richtungskorrektur"
    Private Const cKnopf_RasterAssistent As String = "Rasterassistent"
    Private Const cKnopf_SearchOrt As String = "OrtSuchen"
    Private Const cKnopf_EditInMap As String = "Kartenanzeige"

    Private _App As clsApplication = Nothing
    Private _Functions As clsBirdBaseFunctions = Nothing
    ''' <summary>
    ''' Guards Init so the icons are assigned once per assigned application; the Application setter
    ''' resets it.
    ''' </summary>
    Private _IsInit As Boolean = False
    ''' <summary>
    ''' Holds every edit made in this dialog; read it through UpdateData, which creates it on
    ''' demand.
    ''' </summary>
    Private _UpdateData As clsBirdBaseUpdateReferencePlaceData = Nothing
    Private _frmSearchOrte As frmSearchOrte = Nothing

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' The buttons are created here without images, because their icons come from _App
        ' resources, which exist only after Application is set.
        Kopfschaltflaechen.Anlegen(grpDaten, Nothing, "Richtungskorrektur erfassen", cKnopf_SetVector)
        Kopfschaltflaechen.Anlegen(grpDaten, Nothing, "Raster- und Koordinatenassistent öffnen", cKnopf_RasterAssistent)
        Kopfschaltflaechen.Anlegen(grpDaten, Nothing, "Ort suchen", cKnopf_SearchOrt)
        Kopfschaltflaechen.Anlegen(grpDaten, Nothing, "Öffnet die Kartenanzeige", cKnopf_EditInMap)

    End Sub


    Public ReadOnly Property UpdateData As clsBirdBaseUpdateReferencePlaceData
        Get
            ' If this object was created before _App was set, it has no Application, and the next
            ' check replaces it with a new instance bound to _App. Any values stored on the
            ' earlier instance are then lost.
            If _UpdateData Is Nothing Then
                _UpdateData = New clsBirdBaseUpdateReferencePlaceData(_App)
            End If
            If _UpdateData.Application Is Nothing And (_App Is Nothing = False) Then
                _UpdateData = New clsBirdBaseUpdateReferencePlaceData(_App)
            End If
            Return _UpdateData
        End Get
    End Property


    Private ReadOnly Property KoordinatenText As String
        Get
            ' Zero for both coordinates counts as "no coordinates", so a point at exactly 0/0 also
            ' shows an empty text.
            If UpdateData.xWGS84 = 0.0 And UpdateData.yWGS84 = 0.0 Then
                Return ""
            Else
                Return Functions.GetKoordinatenText(UpdateData.xWGS84, UpdateData.yWGS84, _App.Optionen.ViewSettings.Notation, False)
            End If
        End Get
    End Property


    Private ReadOnly Property VectorText As String
        Get
            ' Without a place the field stays blank. A zero distance shows the placeholder
            ' whatever the angle is.
            If NORNERIO.Standard.Components.GUID_Empty(UpdateData.GUID_Ort) Then
                Return ""
            ElseIf UpdateData.Vector_Meter = 0 Then
                Return "- keine Richtungskorrektur -"
            Else
                Return Functions.GetVectorText(UpdateData.Vector_Meter, UpdateData.Vector_Grad, _App.Optionen.BirdBaseSettings.IsShowVectorAsMeter, _App.Optionen.BirdBaseSettings.IsShowVectorAsGrad, False)
            End If
        End Get
    End Property


    Private ReadOnly Property Functions As clsBirdBaseFunctions
        Get
            If _Functions Is Nothing Then
                _Functions = New clsBirdBaseFunctions(_App)
            End If
            Return _Functions
        End Get
    End Property


    Private ReadOnly Property SearchOrte As frmSearchOrte
        Get
            ' The search form is taken from the application's object store under a fixed key, so
            ' it is created only if the store has none and is reused across dialogs.
            If _frmSearchOrte Is Nothing Then
                If _App.Objects.Exists(clsApplication_Objects.eObjects.frmSearchOrte) = False Then
                    _frmSearchOrte = New frmSearchOrte(_App, "", "")
                    _App.Objects.AddObject(clsApplication_Objects.eObjects.frmSearchOrte, _frmSearchOrte)
                End If
                _frmSearchOrte = CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.frmSearchOrte), frmSearchOrte)
            End If

            ' These filters are applied again on every read, so settings left on the shared form
            ' by other code are overwritten. The search is limited to place type IDs 28 and 29,
            ' with single selection.
            With _frmSearchOrte
                .Include_Regionen = True
                .Include_Ortstypen = True
                .Include_Gliederung = False
                .Include_ID_Ortstypen_Set("28,29")
                .Filter_ID_Ortstypen_Set("28,29")
                .Filter_Ortstyp_Enabled = True
                .MultiSelect = False
                .Enabled = True
                .ParentRegistryName = cRegistryName
            End With
            Return _frmSearchOrte
        End Get
    End Property


    Private ReadOnly Property Map As NORNERIO.MultiBaseCS.UserControls.clsMap
        Get
            ' Not cached in a field: every read looks up the shared map in the object store. The
            ' raster value length of 5 is set only when this form creates the map.
            If _App.Objects.Exists(clsApplication_Objects.eObjects.Map) = False Then
                Dim _MapLocal As New clsMap
                With _MapLocal
                    .Application = Application
                    .Result_RasterValueLength = 5
                End With
                _App.Objects.AddObject(clsApplication_Objects.eObjects.Map, _MapLocal)
            End If
            Return CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.Map), clsMap)
        End Get
    End Property


    Public Property Application As clsApplication
        Set(value As clsApplication)
            ' Nothing is ignored. A new application clears _IsInit, so Init runs again against it.
            If value Is Nothing Then Exit Property
            _App = value
            _IsInit = False
            Init()
        End Set
        Get
            Return _App
        End Get
    End Property


    ''' <summary>
    ''' Initialisiert alle Steuerelemente im Fenster. Darf nur einmal laufen.
    ''' </summary>
    Public Sub Init()
        If _App Is Nothing Then Exit Sub
        ' Without a database connection Init leaves _IsInit False, so a later call can still
        ' complete it.
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _IsInit Then Exit Sub

        Symbol_Setzen(cKnopf_RasterAssistent, NORNERIO.Standard.RessourcenFiles.eIcons16.LayoutVerticalArrangeBottom)
        Symbol_Setzen(cKnopf_EditInMap, NORNERIO.Standard.RessourcenFiles.eIcons16.ButtonImageMapMarker)
        Symbol_Setzen(cKnopf_SearchOrt, NORNERIO.Standard.RessourcenFiles.eIcons16.ButtonSearchMarkerOnFolder)
        Symbol_Setzen(cKnopf_SetVector, NORNERIO.Standard.RessourcenFiles.eIcons16.MapShapedResultLine)

        _IsInit = True
    End Sub


    Private Sub Symbol_Setzen(ByVal Kennung As String, ByVal Symbol As NORNERIO.Standard.RessourcenFiles.eIcons16)
        Dim Button As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Kopfschaltflaechen.Knopf(grpDaten, Kennung)
        ' A key with no matching button is skipped silently.
        If Button Is Nothing Then Exit Sub
        Button.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Symbol)
    End Sub


    Protected Overrides Sub ApplyLayoutZeilen()
        MyBase.ApplyLayoutZeilen()
        ' The mode row gets one line of height per radio item; for example, three items give three
        ' times Zeilenhoehe.
        clsLayoutZeilen.SetItemHeight(itemModus, radModus.Properties.Items.Count * clsLayoutZeilen.Zeilenhoehe(Font))
    End Sub


    Private Sub grpDaten_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpDaten.CustomButtonClick
        Select Case Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_SetVector
                SetVector()
            Case cKnopf_RasterAssistent
                ShowRasterAssistent()
            Case cKnopf_SearchOrt
                SetNewBasisort()
            Case cKnopf_EditInMap
                EditInMap_Beringung()
        End Select
    End Sub


    Private Sub txtReferenzort_ButtonClick(Sender As Object) Handles txtReferenzort.ButtonClick
        SetNewBasisort()
    End Sub


    Private Sub radModus_SelectedIndexChanged(sender As Object, e As EventArgs) Handles radModus.SelectedIndexChanged
        ' EditValue holds the numeric mode, which is converted to Integer and then to the
        ' update-mode enum.
        If radModus.EditValue Is Nothing Then Exit Sub
        UpdateData.UpdateMode = CType(CInt(radModus.EditValue), eBirdBaseUpdateReferencePlaceUpdateMode)
    End Sub


    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Closing with OK requires a place; otherwise the dialog stays open after the warning.
        If NORNERIO.Standard.Components.GUID_Empty(UpdateData.GUID_Ort) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein neuer Ort ausgewählt",
                                       "Bitte wählen Sie einen neuen Ort aus.", _App.Version.AppTitle,
                                       MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        DialogResult = DialogResult.OK
        Close()
    End Sub


    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = DialogResult.Cancel
        Close()
    End Sub


    Private Sub chkUseOrtsbezeichnung_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseOrtsbezeichnung.CheckedChanged
        UpdateData.UseNewOrtsbezeichnung = chkUseOrtsbezeichnung.Checked
    End Sub


    Private Sub chkUseToleranz_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseToleranz.CheckedChanged
        UpdateData.UseNewToleranz = chkUseToleranz.Checked
    End Sub


    Private Sub txtOrtsbezeichnung_ValueChanged(Sender As Object) Handles txtOrtsbezeichnung.ValueChanged
        UpdateData.Ortsbezeichnung = txtOrtsbezeichnung.Value
    End Sub


    ''' <summary>
    ''' Shows the map in grid-square mode with the point from UpdateData, if one exists, given in
    ''' WGS84 (EPSG 4326). On confirmation, a changed point is reprojected to 4326 when needed and
    ''' stored through SetKoordsInt.
    ''' </summary>
    Public Sub EditInMap_Beringung()
        Me.Cursor = Cursors.WaitCursor
        UseWaitCursor = True

        With Map
            .AllowEdit = True
            .MapControlModus = clsMap.eMapControlModus.Planquadrat
            ' Removes markers of other kinds from the shared map so that only this record's point
            ' is shown.
            .ClearGeometries(clsMap.eGeometrieTypes.LoggerPosition)
            .ClearGeometries(clsMap.eGeometrieTypes.Ringfund_Wiederfund)
            .ClearGeometries(clsMap.eGeometrieTypes.Sammler_Beobachter)
            .ClearGeometries(clsMap.eGeometrieTypes.Fundort_Beringung)

            ' Or: the point is drawn when either coordinate is non-zero, matching the "no
            ' coordinates" rule in KoordinatenText.
            If UpdateData.xWGS84 <> 0 Or UpdateData.yWGS84 <> 0 Then .SetFundpunkt(UpdateData.xWGS84, UpdateData.yWGS84, 4326)
            If .ShowDialog(Me) = True Then
                If .AllowEdit = True Then
                    ' Compares the map's raw values, in whatever EPSG the map returned, with the
                    ' stored WGS84 values.
                    If .Fundpunkt_X <> UpdateData.xWGS84 Or .Fundpunkt_Y <> UpdateData.yWGS84 Then
                        Dim X As Double = .Fundpunkt_X
                        Dim Y As Double = .Fundpunkt_Y
                        If .Fundpunkt_EPSG <> 4326 Then
                            Dim GISFKT As New NORNERIO.Standard.GIS.clsProjection
                            If GISFKT.ProjectPoint(X, Y, .Fundpunkt_EPSG, 4326) = False Then
                                ' A failed projection turns into 0/0, which the next line treats
                                ' as "no point", so the stored coordinates stay unchanged.
                                X = 0
                                Y = 0
                            End If
                        End If
                        If X <> 0 Or Y <> 0 Then SetKoordsInt(X, Y)
                        ReloadDataOrt()
                    End If
                End If
            End If
        End With

        Me.Cursor = Cursors.Default
        UseWaitCursor = False
    End Sub


    ''' <summary>
    ''' Only a single selected place is taken; cancel, no selection or several selections leave
    ''' UpdateData untouched. Picking a place does not change the stored coordinates or the vector.
    ''' </summary>
    Public Sub SetNewBasisort()
        Dim GUID_New As String = ""

        Me.Cursor = Cursors.WaitCursor
        UseWaitCursor = True

        With SearchOrte
            If .ShowDialog(Me) = DialogResult.OK Then
                If .Selected_GUIDs_Ort.Count = 1 Then
                    GUID_New = .Selected_GUIDs_Ort(0).ToString
                End If
            End If
        End With
        If GUID_New.Trim <> "" Then
            UpdateData.GUID_Ort = GUID_New
            ReloadDataOrt()
        End If

        Me.Cursor = Cursors.Default
        UseWaitCursor = False
    End Sub


    Public Sub SetVector()
        ' A direction correction is measured from a place, so without one the dialog is refused.
        If NORNERIO.Standard.Components.GUID_Empty(UpdateData.GUID_Ort) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Ort ausgewählt", "Bitte wählen Sie zunächst einen Ort aus.", _App.Version.AppTitle,
                                                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The dialog is filled with the current vector. On OK, SetVectorInt computes the new point
        ' from the place's own coordinates.
        Using frmVector As New frmEditVector(_App)
            With frmVector
                .Vector_Grad = UpdateData.Vector_Grad
                .Vector_Meter = UpdateData.Vector_Meter
                If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                SetVectorInt(.Vector_Grad, .Vector_Meter)
                ReloadDataOrt()
            End With
        End Using 'frmVector

    End Sub


    ''' <summary>
    ''' Opens the coordinate assistant with the current WGS84 point. TolNext and TolSetCenter only
    ''' store the returned point, which sets the tolerance to 1 m. TolSquar01 also derives the
    ''' tolerance from the length of the raster code. Any other result changes nothing.
    ''' </summary>
    Public Sub ShowRasterAssistent()
        Dim tmp_Toleranz As eToleranz
        Dim RasterLength As Integer = 0

        Using frmRaster As New frmKoordinaten
            With frmRaster
                .Application = _App
                .xWGS84 = UpdateData.xWGS84
                .yWGS84 = UpdateData.yWGS84
                ' Exit Sub inside Using still disposes frmRaster.
                If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                Select Case .Result
                    Case frmKoordinaten.Result_frmAssiKoordinaten.TolNext, frmKoordinaten.Result_frmAssiKoordinaten.TolSetCenter
                        SetKoordsInt(.xWGS84, .yWGS84)
                        ReloadDataOrt()
                        Exit Sub
                    Case frmKoordinaten.Result_frmAssiKoordinaten.TolSquar01
                        RasterLength = .Raster.Length
                        ' A raster of just "0" is treated like an empty raster, giving an unknown
                        ' tolerance.
                        If RasterLength = 1 And .Raster.Trim = "0" Then RasterLength = 0
                        ' Each extra raster character makes the square ten times smaller: "12" has
                        ' length 2 and gives 100 m, "1234" gives 10 km. Lengths above 5 fall
                        ' through to 1 m.
                        Select Case RasterLength
                            Case 0
                                tmp_Toleranz = clsEnums.eToleranz.tol_unbekannt
                            Case 1
                                tmp_Toleranz = clsEnums.eToleranz.tol_10m
                            Case 2
                                tmp_Toleranz = clsEnums.eToleranz.tol_100m
                            Case 3
                                tmp_Toleranz = clsEnums.eToleranz.tol_1000m
                            Case 4
                                tmp_Toleranz = clsEnums.eToleranz.tol_10km
                            Case 5
                                tmp_Toleranz = clsEnums.eToleranz.tol_100km
                            Case Else
                                tmp_Toleranz = clsEnums.eToleranz.tol_1m
                        End Select
                        ' SetKoordsInt resets the tolerance to 1 m, so the raster tolerance must
                        ' be assigned after it, as in the next line.
                        SetKoordsInt(.xWGS84, .yWGS84)
                        UpdateData.ID_Toleranz = tmp_Toleranz
                        ReloadDataOrt()
                        Exit Sub
                End Select
            End With
        End Using 'frmEditKoordinaten

    End Sub


    ''' <summary>
    ''' Puts the point at Vector_Meter metres and Vector_Grad degrees from the place's stored
    ''' coordinates, not from the current point, then stores the point and the vector.
    ''' </summary>
    Private Sub SetVectorInt(ByVal Vector_Grad As Integer, ByVal Vector_Meter As Integer)
        Dim Grad As Integer = 0
        Dim Minuten As Integer = 0
        If NORNERIO.Standard.Components.GUID_Empty(UpdateData.GUID_Ort) Then Exit Sub
        Dim NewPoint As NetTopologySuite.Geometries.Coordinate

        NewPoint = _App.NetObjects.GISFunctions.GetVectorPoint(UpdateData.Ort.xWGS84, UpdateData.Ort.yWGS84, Vector_Grad, Vector_Meter)
        ' If no point can be computed, the message is shown and UpdateData is left as it was.
        If NewPoint Is Nothing Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Koordinaten nicht ermittelt", "Die Koordinaten konnten nicht ermittelt werden.", "",
                                       MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        UpdateData.xWGS84 = NewPoint.X
        UpdateData.yWGS84 = NewPoint.Y
        UpdateData.Vector_Grad = Vector_Grad
        UpdateData.Vector_Meter = Vector_Meter

        If UpdateData.Ort Is Nothing = False Then
            ' When the place's x coordinate converts to 0 degrees and 0 minutes, the tolerance is
            ' set to 1 m. Otherwise the tolerance is left as it is.
            _App.NetObjects.GISFunctions.Dezimalgrad2Grad(UpdateData.Ort.xWGS84, Grad, Minuten)
            If Grad = 0 And Minuten = 0 Then
                UpdateData.ID_Toleranz = eToleranz.tol_1m
            End If
        End If
        ReloadDataOrt()
    End Sub


    ''' <summary>
    ''' Stores a point, sets the tolerance to 1 m, looks for the nearest place and then recomputes
    ''' the vector from the current place to the point. Callers that need another tolerance must set
    ''' it afterwards.
    ''' </summary>
    Private Sub SetKoordsInt(ByVal xWGS84 As Double, ByVal yWGS84 As Double)
        Dim GUID_Ort As String
        Dim New_DistanceM As Double
        Dim New_DirectionG As Integer

        UpdateData.xWGS84 = xWGS84
        UpdateData.yWGS84 = yWGS84
        UpdateData.ID_Toleranz = eToleranz.tol_1m

        If NORNERIO.Standard.Components.GUID_Empty(UpdateData.GUID_Ort) = False Then
            GUID_Ort = Functions.GetNearGUID_Ort(xWGS84, yWGS84, UpdateData.GUID_Ort, False, False)
        Else
            GUID_Ort = Functions.GetNearGUID_Ort(xWGS84, yWGS84, "", False, False)
        End If

        ' With a place already chosen, a different nearest place replaces it only if the user
        ' answers Yes. An empty query text means no prompt, and the place is kept. With no place
        ' chosen, the nearest place is taken without asking.
        If NORNERIO.Standard.Components.GUID_Empty(UpdateData.GUID_Ort) = False Then
            If NORNERIO.Standard.Components.GUID_Equal(GUID_Ort, UpdateData.GUID_Ort) = False Then
                Dim QueryText As String = Functions.GetQueryTextNewOrt(_App, Nothing, Nothing, UpdateData.GUID_Ort, GUID_Ort)
                If QueryText.Trim <> "" Then
                    If (clsTaskDialog.ZeigeMeldung(Nothing, "Ort übernehmen?", QueryText, _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
                        UpdateData.GUID_Ort = GUID_Ort
                    End If
                End If
            End If
        Else
            UpdateData.GUID_Ort = GUID_Ort
        End If

        ' Measured from whichever place is current after the step above. A distance of 1 m or less
        ' becomes 0 m and 0 degrees, because New_DirectionG keeps its default of 0. A distance of
        ' 250.6 m is stored as 251.
        New_DistanceM = _App.NetObjects.GISFunctions.GetLengthFromWGS84(UpdateData.Ort.xWGS84, UpdateData.Ort.yWGS84, xWGS84, yWGS84)
        If New_DistanceM > 1 Then
            New_DirectionG = CInt(_App.NetObjects.GISFunctions.GetAngle(UpdateData.Ort.xWGS84, UpdateData.Ort.yWGS84, xWGS84, yWGS84))
        Else
            New_DistanceM = 0
        End If
        UpdateData.Vector_Grad = New_DirectionG
        UpdateData.Vector_Meter = CInt(New_DistanceM)
    End Sub


    Private Sub ReloadDataOrt()
        ' Pushes every value of UpdateData back into the controls; call it after each change made
        ' outside the controls' own handlers.
        radModus.EditValue = CType(UpdateData.UpdateMode, Object)
        CheckCombo(txtToleranz, UpdateData.ID_Toleranz)

        If NORNERIO.Standard.Components.GUID_Empty(UpdateData.GUID_Ort) Then
            txtReferenzort.Value = "- keine Auswahl -"
        Else
            ' Shows the place's own name, while the next line shows the description that may be
            ' applied to the record.
            txtReferenzort.Value = UpdateData.Ort.Ortsbezeichnung
        End If

        txtOrtsbezeichnung.Value = UpdateData.Ortsbezeichnung
        txtKoordinaten.Value = KoordinatenText
        txtRichtungskorrektur.Value = VectorText

    End Sub


    ''' <summary>
    ''' Only txtToleranz is handled. The list is rebuilt when the control has no table yet or the
    ''' shared tolerance cache is gone; otherwise values added earlier are cleared. sValue is then
    ''' added if it is missing, so it can always be selected.
    ''' </summary>
    Private Sub CheckCombo(Control As Object, Optional ByVal sValue As String = "")
        Dim KeyFields As New List(Of String)

        If Control Is txtToleranz Then

            ' Or evaluates both sides, so the cache is queried even when the table is Nothing.
            If txtToleranz.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Toleranzen) = False Then
                KeyFields.Clear()
                KeyFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranzen))
                With txtToleranz
                    .Type = FilterTextBox.eType.DropDown_List
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Toleranzen, True, 0, CType(cID_Modul, clsEnums.eAddInType)), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranzen), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranzen), KeyFields)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranzen)
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranzen, sValue) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranzen, sValue)
            End If

            ' Refreshes only when the control reports that it needs it, before the value is
            ' selected.
            If txtToleranz.MustRefresh = True Then txtToleranz.Refresh()
            txtToleranz.Value = sValue

        End If
    End Sub


End Class
End Namespace
