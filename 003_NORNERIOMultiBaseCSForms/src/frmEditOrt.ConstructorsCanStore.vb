' Backs the location edit form with its constructors, the geometry and coordinate entry actions,
' the save checks and the footer buttons. Each entry action (GPX file, shape search, coordinate or
' raster dialog, clipboard) first checks CanEdit and then passes a point or geometry to
' SetNewFundpunkt or SetNewGeometry, followed by RefreshGeometryData. The clear actions work on
' the shared fields _NewGeometry, _OldGeometry, _NewX, _NewY and the _DeleteGeometry and
' _DeleteCoords flags. The OK and Apply buttons both require CanStore to pass before Store runs.
' CanStore checks rights, locks, required fields and date rules, and stops at the first failure.
Imports System.Runtime.InteropServices
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NetTopologySuite.Geometries
Imports System.Data.OleDb
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS

Partial Public Class frmEditOrt
    Inherits KryptonForm

#Region " Constructor "

    ''' <summary>
    ''' Creates an empty editor. InitializeComponent must run before InitForm so the controls exist,
    ''' and _App is set in between because the later steps read from it.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)

        InitializeComponent()

        _App = Application

        InitForm()

    End Sub

    ''' <summary>
    ''' Opens an existing location by GUID. GUID_Ort is assigned only after InitForm, so whatever
    ''' its property setter does runs on a form that is already set up.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal GUID_Ort As String)

        InitializeComponent()

        _App = Application

        InitForm()

        Me.GUID_Ort = GUID_Ort

    End Sub

    ''' <summary>
    ''' Opens the editor for a new location with its parent and owning user already set. The clsOrt
    ''' is built and assigned to Ort only after InitForm has run.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal GUID_Parent As String, ByVal GUID_User As String)

        InitializeComponent()

        _App = Application

        InitForm()

        Dim NewOrt As New clsOrt(Application, "", False)
        NewOrt.GUID_Parent = GUID_Parent
        NewOrt.GUID_User = GUID_User

        Ort = NewOrt

    End Sub

    ''' <summary>
    ''' Releases the Gebiete_Details object if there is one. The null-conditional call makes this a
    ''' no-op when it was never created.
    ''' </summary>
    Public Overloads Sub Dispose()

        Gebiete_Details?.Dispose()

    End Sub

#End Region

#Region " Private Functions "

    ''' <summary>
    ''' Lets the user pick a geometry from a GPX file through the assistant dialog and takes it over
    ''' as the location's geometry.
    ''' </summary>
    Private Sub SetGeometryGPX()

        If CanEdit = False Then
            Exit Sub
        End If

        Dim frm As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiSelectGPXObject(_App)

        If frm.ShowDialog(Me) = DialogResult.OK Then

            If frm.Selected_Geometry IsNot Nothing Then

                Dim Geom As Geometry = frm.Selected_Geometry

                ' Stored geometry is kept in EPSG 4326. Any other source system is reprojected
                ' first, and if the projection fails Geom becomes Nothing and that value is still
                ' handed on.
                If frm.EPSG <> 4326 Then

                    Dim Projection As New NORNERIO.Standard.GIS.clsProjection

                    If Projection.ProjectGeometry(Geom, frm.EPSG, 4326) = False Then
                        Geom = Nothing
                    End If

                End If

                SetNewGeometry(Geom, BaseClasses.clsEnums.eToleranz.genau_bis_100_m, 5)

                RefreshGeometryData()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Takes a geometry from the shape search dialog. Only the first selected item is used, and a
    ''' null list, an empty list or a null geometry leaves the location unchanged.
    ''' </summary>
    Private Sub SetGeometryShape()

        If CanEdit = False Then
            Exit Sub
        End If

        Dim frm As New NORNERIO.MultiBaseCS.UserControls.frmSearchShapeItem(_App)

        If frm.ShowDialog(Me) = DialogResult.OK Then

            Dim Liste As List(Of frmSearchShapeItem.udtSearchShapeItem) = frm.SearchShapeItems

            If Liste Is Nothing Then Exit Sub

            If Liste.Count > 0 Then

                Dim Geom As Geometry = Liste(0).Geometry

                If Geom Is Nothing Then Exit Sub

                SetNewGeometry(Geom, BaseClasses.clsEnums.eToleranz.genau_bis_100_m, 5)

                RefreshGeometryData()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Turns a quadrant number 1 to 4 into its compass abbreviation, for example 3 gives "SW". Any
    ''' other value, including 0, gives an empty string.
    ''' </summary>
    Private Function MTBQ_Text(ByVal MTBQ As Integer) As String

        Select Case MTBQ
            Case 1
                Return "NW"
            Case 2
                Return "NO"
            Case 3
                Return "SW"
            Case 4
                Return "SO"
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Returns the caption for a page button. The return type is Object, but every branch returns a
    ''' string and unknown pages get an empty one. Note that the TimeLine page is shown as
    ''' "Dokumentation".
    ''' </summary>
    Private Function GetButtonText(ByVal nPage As ePages) As Object

        Select Case nPage
            Case ePages.Grunddaten
                Return "Grunddaten"
            Case ePages.WeitereDaten
                Return "Weitere Daten"
            Case ePages.Habitatdaten
                Return "Habitatdaten"
            Case ePages.TimeLine
                Return "Dokumentation"
            Case ePages.Gefaehrdungen
                Return "Gefährdungen"
            Case ePages.Massnahmen
                Return "Maßnahmen"
            Case ePages.Konflikte
                Return "Konflikte"
            Case ePages.Ortstypen
                Return "Ortstypen"
            Case ePages.ShapeData
                Return "Shape-Daten"
            Case ePages.FFHMonitoring
                Return "FFH-Monitoring"
            Case ePages.Regionen
                Return "Räumliche Einheiten"
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Opens the coordinate dialog, prefilled from ValidFundpunkt when one exists. Otherwise it
    ''' starts at 0/0 with an empty raster.
    ''' </summary>
    Private Sub ShowRasterAssistent()

        If CanEdit = False Then
            Exit Sub
        End If

        If Ort Is Nothing Then Exit Sub

        Dim frmKoordinaten As New UserControls.DevEx.frmKoordinaten

        With frmKoordinaten
            .Application = _App

            If ValidFundpunkt IsNot Nothing Then
                .xWGS84 = ValidFundpunkt.X
                .yWGS84 = ValidFundpunkt.Y
                .Raster = ValidFundpunkt.TK25RasterValue(5)
            Else
                .xWGS84 = 0
                .yWGS84 = 0
                .Raster = ""
            End If

            ' A result of Koordinaten or GeoGrKoordinaten, or of Raster, each sets the returned
            ' WGS84 point as the new find point and refreshes the geometry display. Any other
            ' result changes nothing.
            If .ShowDialog() = DialogResult.OK Then

                Select Case .Result
                    Case frmKoordinaten.Result_frmAssiKoordinaten.Koordinaten,
                         frmKoordinaten.Result_frmAssiKoordinaten.GeoGrKoordinaten

                        SetNewFundpunkt(.xWGS84, .yWGS84, BaseClasses.clsEnums.eToleranz.genau_bis_100_m, 5, False)
                        RefreshGeometryData()

                    Case frmKoordinaten.Result_frmAssiKoordinaten.Raster

                        Dim Toleranz As BaseClasses.clsEnums.eToleranz
                        Dim iLength As Integer = 0

                        iLength = .Raster.Length
                        If iLength = 1 And .Raster.Trim = "0" Then iLength = 0

                        Select Case iLength
                            Case 0
                                Toleranz = BaseClasses.clsEnums.eToleranz.Raster_MTB
                            Case 1
                                Toleranz = BaseClasses.clsEnums.eToleranz.Raster_Quadrant
                            Case 2
                                Toleranz = BaseClasses.clsEnums.eToleranz.Raster_4tel_Quadrant
                            Case 3
                                Toleranz = BaseClasses.clsEnums.eToleranz.Raster_16tel_Quadrant
                            Case 4
                                Toleranz = BaseClasses.clsEnums.eToleranz.genau_500_bis_1000_m
                            Case 5
                                Toleranz = BaseClasses.clsEnums.eToleranz.genau_100_bis_500_m
                            Case Else
                                Toleranz = BaseClasses.clsEnums.eToleranz.genau_bis_100_m
                        End Select

                        SetNewFundpunkt(.xWGS84, .yWGS84, BaseClasses.clsEnums.eToleranz.genau_bis_100_m, 5, False)
                        RefreshGeometryData()

                End Select

            End If

        End With

        frmKoordinaten = Nothing

    End Sub

    ''' <summary>
    ''' Reads the clipboard text and tries to parse it as decimal degrees. If parsing fails, nothing
    ''' is changed and the user gets no message.
    ''' </summary>
    Private Sub CoordsPaste()

        If CanEdit = False Then
            Exit Sub
        End If

        Dim text As String = My.Computer.Clipboard.GetText

        Dim PointX As Double
        Dim PointY As Double

        If NORNERIO.Standard.GIS.clsFunctions.String2Dezimalgrad(text, PointX, PointY) = True Then

            SetNewFundpunkt(PointX, PointY, BaseClasses.clsEnums.eToleranz.genau_bis_100_m, 5, False)

            RefreshGeometryData()

        End If

    End Sub

    ''' <summary>
    ''' Fills the height field from the elevation service. Coordinates that are pending but not yet
    ''' saved (_NewX/_NewY) win over the stored ones.
    ''' </summary>
    Private Sub CalcHoehe()

        If CanEdit = False Then
            Exit Sub
        End If

        Cursor.Current = Windows.Forms.Cursors.WaitCursor

        Dim iHeight As Integer

        ' A pending coordinate of exactly 0/0 counts as none, so the stored location coordinates
        ' are used instead.
        If _NewX <> 0 Or _NewY <> 0 Then
            iHeight = _App.NetObjects.MultiBaseCSAPI.GetElevation(_NewX, _NewY)
        Else
            iHeight = _App.NetObjects.MultiBaseCSAPI.GetElevation(Ort.xWGS84, Ort.yWGS84)
        End If

        ' Results of -1000 or lower are ignored and the field keeps its value. For example, a
        ' return of -9999 leaves the height field as it was.
        If iHeight > -1000 Then
            txtHoehe.Value = CStr(iHeight)
        End If

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Runs every check needed before a save, in a fixed order: rights and locks, special location
    ''' types, the name, duplicate names, validity dates, beaver territory rules, FFH monitoring
    ''' rules, and a reason for a changed BfN code. The first failed check shows its message and
    ''' returns False.
    ''' </summary>
    Private Function CanStore() As Boolean

        Dim strError As String = ""

        ' An empty GUID means a new location, which only needs the add right. An existing location
        ' instead goes through the lock check and the edit right.
        If _GUID_Ort.Trim = "" Then

            If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNewOrt, "", strError) = False Then
                MessageBox.Show(strError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

        Else

            If _App.NetObjects.LockItems.Item_Locked(_GUID_Ort) = True Then
                MessageBox.Show("Dieser Ort besitzt einen Änderungsschutz." & vbNewLine &
                                "Sie können die gewählte Aktion daher nicht ausführen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' The edit right is checked against the user who owns this location, which
            ' GetGUID_User looks up from the Orte table.
            If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eEditOrt, _App.User.GetGUID_User(_GUID_Ort, clsUser.eTableType.Orte), strError) = False Then
                MessageBox.Show(strError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' Locked child observations block the edit for every group except DatenbankAdmin_4.
            If _App.NetObjects.LockItems.Item_Childs_Locked(_GUID_Ort) = True Then
                If _App.User.UserGroup <> BaseClasses.clsEnums.eUserGroup.DatenbankAdmin_4 Then
                    MessageBox.Show("Diesem Ort sind Beobachtungen mit einen Änderungsschutz zugeordnet." & vbNewLine &
                                    "Sie können die gewählte Aktion daher nicht ausführen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If

        End If

        ' Each special location type (bat, bird, FFH) needs its own edit permission. A location
        ' with several flags set must pass each of those checks.
        If Ort.IsBatBaseOrt Then
            If _App.UserRights.AllowEditBatBaseOrte = False Then
                MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If

        If Ort.IsBirdBaseOrt Then
            If _App.UserRights.AllowEditBirdBaseOrte = False Then
                MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If

        If Ort.IsFFHUG Then
            If _App.UserRights.AllowEditFFHOrte = False Then
                MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If

        If txtOrtsbezeichnung.Value.Trim = "" Then
            MessageBox.Show("Bitte geben Sie eine Ortsbezeichnung für den Ort ein.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtOrtsbezeichnung.Focus()
            Return False
        End If

        ' The duplicate-name question is asked only for new locations, which means an empty GUID
        ' or Guid.Empty. Answering anything other than Yes cancels the save and puts focus back on
        ' the name field.
        If GUID_Ort.Trim = "" OrElse clsGlobalFunctions.GUID_Equal(GUID_Ort, Guid.Empty.ToString) Then
            If Functions.Exist_tblGeometrie_Ortsbezeichnung(_App, txtOrtsbezeichnung.Value.Trim) = True Then
                If MessageBox.Show("Die angegebene Ortsbezeichnung ist bereits in der Datenbank vorhanden." & vbNewLine & vbNewLine &
                                   "Möchten Sie diese Ortsbezeichnung trotzdem verwenden?",
                                   _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                    txtOrtsbezeichnung.Focus()
                    Return False
                End If
            End If
        End If

        ' Checked only when the Weitere Daten page has been loaded, because the date controls hold
        ' no data before that. Gültig ab must be strictly earlier than Gültig bis, so the same day
        ' in both fields is rejected.
        If _DataLoaded_WeitereDaten = True Then
            If _App.Optionen.ViewControlSettingsOrte.IsGueltigkeit = True Then
                If IsDate(txtGueltigAb.Value) And IsDate(txtGueltigBis.Value) Then
                    If CDate(txtGueltigAb.Value).Ticks >= CDate(txtGueltigBis.Value).Ticks Then
                        MessageBox.Show("Der Wert im Feld [Gültig bis] muss größer sein als der Wert im Feld [Gültig ab].", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                End If
            End If
        End If

        ' The beaver territory rules apply only when both the territory detail option and the
        ' validity option are on, and the detail value is above 0.
        If _DataLoaded_WeitereDaten = True Then
            If _App.Optionen.ViewControlSettingsOrte.IsBiberrevierdetail = True AndAlso _App.Optionen.ViewControlSettingsOrte.IsGueltigkeit = True Then
                If txtBiberrevierdetail.Value.Trim <> "" Then
                    If CInt(txtBiberrevierdetail.Value.Trim) > 0 Then

                        If Not IsDate(txtGueltigAb.Value) Then
                            ' A missing start date is rejected only if the stored location already
                            ' had one or the location is new. Existing records that never had a
                            ' start date can still be saved without one.
                            If _Ort.Gueltig_Ab IsNot Nothing OrElse clsGlobalFunctions.GUID_Empty(_Ort.GUID_Ort) Then
                                MessageBox.Show("Ein Biberrevierelement muss ein Datum im Feld [Gültig ab] aufweisen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Return False
                            End If
                        End If

                        ' The status code decides the end-date rule. 584 must not have a Gültig
                        ' bis date, while 583 and 1425 must have one. The same exemption for
                        ' existing records without a stored value applies here too.
                        Select Case CInt(txtOrtsstatus.Value.Trim)
                            Case 584
                                If IsDate(txtGueltigBis.Value) Then
                                    If _Ort.Gueltig_Bis Is Nothing OrElse clsGlobalFunctions.GUID_Empty(_Ort.GUID_Ort) Then
                                        MessageBox.Show("Dieses Biberrevierelement darf kein Datum im Feld [Gültig bis] aufweisen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        Return False
                                    End If
                                End If

                            Case 583, 1425
                                If Not IsDate(txtGueltigBis.Value) Then
                                    If _Ort.Gueltig_Bis IsNot Nothing OrElse clsGlobalFunctions.GUID_Empty(_Ort.GUID_Ort) Then
                                        MessageBox.Show("Dieses Biberrevierelement muss ein Datum im Feld [Gültig bis] aufweisen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        Return False
                                    End If
                                End If
                        End Select

                    End If
                End If
            End If
        End If

        ' These FFH monitoring checks run only when that page has been loaded.
        If _DataLoaded_FFHMonitoring = True Then

            ' Monitoring species and monitoring habitat type are mutually exclusive, so both being
            ' above 0 blocks the save.
            If CInt(txtIDArtFFHBFN.Value) > 0 AndAlso CInt(txtIDLRTFFHBFN.Value) > 0 Then
                MessageBox.Show("Ein Ort darf nur einen Wert im Feld [Monitoring Art] oder im Feld [Monitoring LRT] aufweisen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' An extinct area (value 1) needs both a loss date and loss reasons other than "0".
            If CInt(txtErloschen.Value) = 1 Then
                If Not IsDate(txtVerlustzeitpunkt.Value) Then
                    MessageBox.Show("Bitte geben Sie einen Verlustzeitpunkt für die erloschene Monitoring-Fläche an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
                If txtVerlustgruende.Value.Trim = "0" Then
                    MessageBox.Show("Bitte geben Sie die Verlustgründe für die erloschene Monitoring-Fläche an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If

            ' Unless the loss reason is "2249", a replacement date requires the BfN code of the
            ' replacement area.
            If txtVerlustgruende.Value.Trim <> "2249" Then
                If IsDate(txtErsatzzeitpunkt.Value) Then
                    If txtKennungErsatzflaeche.Value.Trim = "" Then
                        MessageBox.Show("Bitte geben Sie die Ortskennung BfN der Ersatzfläche an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                End If
            End If

            ' The reverse rule holds for every loss reason: a replacement code requires a
            ' replacement date.
            If txtKennungErsatzflaeche.Value.Trim <> "" Then
                If Not IsDate(txtErsatzzeitpunkt.Value) Then
                    MessageBox.Show("Bitte geben Sie den Ersatzzeitpunkt an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If

        End If

        ' Cleared on every run so that a reason entered during an earlier, cancelled save does not
        ' carry over.
        _TempEditIDOrtFFHBFN = ""

        If Application.Optionen.ViewSettings.IsShowGebieteFFH = True Then

            If _DataLoaded_FFHMonitoring = True Then
                If Ort.ID_Ort_FFH_BfN.Trim <> "" Then
                    ' A change to a stored BfN location code, ignoring case, requires a written
                    ' reason. Cancelling or leaving it blank blocks the save. The trimmed reason
                    ' is kept in _TempEditIDOrtFFHBFN.
                    If Ort.ID_Ort_FFH_BfN.Trim.ToLower <> txtIDOrtFFHBFN.Value.Trim.ToLower Then

                        Dim LicenseInputBox As New NORNERIO.Standard.Components.Forms.frmInputExt(_App.Version.AppTitle,
                                                                                    "Bitte geben Sie einen Grund für die Änderung der Ortskennung (BfN) an:", "")

                        LicenseInputBox.HeaderText = "FFH-Monitoring"
                        LicenseInputBox.IsShowCaption = True
                        LicenseInputBox.IsShowHeader = True

                        LicenseInputBox.IsMultiLine = True
                        LicenseInputBox.Height = 220

                        If LicenseInputBox.ShowDialog(Me) <> DialogResult.OK Then
                            Return False
                        Else
                            If LicenseInputBox.Value.Trim = "" Then
                                Return False
                            End If
                            _TempEditIDOrtFFHBFN = LicenseInputBox.Value.Trim
                        End If
                    End If
                End If
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Apply saves through Store(True) but leaves the form open. _DialogResult is set to OK to
    ''' record that a save took place.
    ''' </summary>
    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick

        If CanStore() = False Then
            Exit Sub
        End If

        _DialogResult = DialogResult.OK

        Cursor.Current = Cursors.WaitCursor
        Store(True)
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Cancel saves the form layout under cRegistryName and closes without storing anything.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)

        Me.Close()

    End Sub

    ''' <summary>
    ''' OK saves through Store(False), saves the form layout and closes with the recorded dialog
    ''' result. A failed CanStore keeps the form open with nothing saved.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        If CanStore() = False Then
            Exit Sub
        End If

        _DialogResult = DialogResult.OK

        Cursor.Current = Cursors.WaitCursor
        Store(False)
        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
        Cursor.Current = Cursors.Default

        Me.UseWaitCursor = False
        Me.DialogResult = _DialogResult

        Me.Close()

    End Sub

    ''' <summary>
    ''' Asks before removing a non-point geometry. Points are handled by ClearKoordinates, so a
    ''' location with only point geometries exits here without asking.
    ''' </summary>
    Private Sub ClearGeometry()

        Dim isGeometry As Boolean = False

        If Not CanEdit Then
            Exit Sub
        End If

        If _NewGeometry Is Nothing And _OldGeometry Is Nothing Then
            Exit Sub
        End If

        ' Once a deletion is marked, repeated calls do nothing until something resets
        ' _DeleteGeometry.
        If _DeleteGeometry = True Then
            Exit Sub
        End If

        If _NewGeometry IsNot Nothing Then
            If _NewGeometry.OgcGeometryType <> OgcGeometryType.Point Then
                isGeometry = True
            End If
        End If

        If _OldGeometry IsNot Nothing Then
            If _OldGeometry.OgcGeometryType <> OgcGeometryType.Point Then
                isGeometry = True
            End If
        End If

        If isGeometry = False Then
            Exit Sub
        End If

        If MessageBox.Show("Möchten Sie die Geometrie wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            ' Clears both the pending and the stored geometry reference and marks the deletion.
            ' Gebiete_Details is told that there is no geometry anymore.
            _NewGeometry = Nothing
            _OldGeometry = Nothing
            _DeleteGeometry = True

            Gebiete_Details.SetNewGeometry(Nothing, Nothing)

        End If

    End Sub

    ''' <summary>
    ''' Removes the point coordinate of the location. This is refused while a non-point geometry is
    ''' still present and not already marked for deletion.
    ''' </summary>
    Private Sub ClearKoordinates()

        Dim isGeometry As Boolean = False
        Dim isCoords As Boolean = False

        If CanEdit = False Then
            Exit Sub
        End If

        If _DeleteGeometry = False Then

            If _NewGeometry IsNot Nothing Then
                If _NewGeometry.OgcGeometryType <> OgcGeometryType.Point Then
                    isGeometry = True
                End If
            End If

            If _OldGeometry IsNot Nothing Then
                If _OldGeometry.OgcGeometryType <> OgcGeometryType.Point Then
                    isGeometry = True
                End If
            End If

        End If

        If isGeometry = True Then

            MessageBox.Show("Es ist eine Geometrie für diesen Ort vorhanden." & vbNewLine & vbNewLine &
                                "Sie können die Koordinate nur für einen Ort löschen, der keine Geometrie besitzt.",
                                _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub

        End If

        ' There is a coordinate to clear if a non-zero pending X/Y exists or either geometry is a
        ' point. If the deletion is already marked, nothing more happens.
        If _DeleteCoords = False Then
            If _NewX <> 0 Or _NewY <> 0 Then
                isCoords = True
            End If
            If _NewGeometry IsNot Nothing Then
                If _NewGeometry.OgcGeometryType = OgcGeometryType.Point Then
                    isCoords = True
                End If
            End If
            If _OldGeometry IsNot Nothing Then
                If _OldGeometry.OgcGeometryType = OgcGeometryType.Point Then
                    isCoords = True
                End If
            End If
        End If

        If isCoords = False Then
            Exit Sub
        End If

        If MessageBox.Show("Möchten Sie die Koordinate wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            _NewX = 0
            _NewY = 0
            _NewGeometry = Nothing
            _OldGeometry = Nothing
            ' The old find point is reset to 0/0 in EPSG 4326 rather than dropped, and the height,
            ' coordinate, LAEA, MTB and tolerance fields are emptied to match.
            _OldFundpunkt.SetNewFundpunkt(0, 0, 4326)
            _DeleteCoords = True

            txtHoehe.Value = "0"
            txtX.Value = ""
            txtY.Value = ""
            txtLAEA.Value = ""
            txtMTB.Value = ""
            txtToleranz.Value = 0

            Gebiete_Details.SetNewGeometry(Nothing, Nothing)

        End If

    End Sub

#End Region

End Class
