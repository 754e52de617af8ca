' Handles choosing the location (Ort) and coordinates of an observation, and imports observation
' data from a cloud server by GUID. Each public entry point gathers input through a dialog: the
' location search, the vector editor, the coordinate assistant or the map. It then writes to the
' pending fields _NewGUID_Ort, _NewPoint_X/_NewPoint_Y and _NewVector_Grad/_NewVector_Meter,
' mostly through SetKoordsInt or SetVectorInt. A point set directly clears the vector, while a
' vector is turned into a point measured from Valid_Ort. Every path that changes the pending
' location data passes a tolerance to Ortsdaten.SetzeToleranz and ends with RefreshDataOrt, so the
' display shows the pending state.
Option Strict On
Option Explicit On

Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports System.Drawing
Imports System.Windows.Forms

Imports NORNERIO.Standard.Controls.DevEx.clsBaseFunctionsDevEx
Imports DevExpress.XtraEditors.Menu

Imports NORNERIO.MultiBaseCS.UserControls.DevEx.frmSearchOrte
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls
Imports NetTopologySuite.Geometries

Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Imports NORNERIO.Standard.Controls.DevEx.frmBase
Imports NORNERIO.Standard.Controls.DevEx

Namespace BirdBase.DevEx
Partial Public Class frmEditBeobachtung
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase


#Region "Variablen"

#End Region

#Region "Ort"
    ''' <summary>
    ''' Sets a new pending location, either from the given GUID or, if none is given, from a single
    ''' selection in the SearchOrte dialog. The location's own WGS84 point becomes the pending point
    ''' unless Ortsdaten reports the coordinates as locked.
    ''' </summary>
    Public Sub SetNewOrt(Optional ByVal sGUID_Ort As String = "")


        Me.Cursor = Cursors.WaitCursor
        UseWaitCursor = True

        If clsGlobalFunctions.GUID_Empty(sGUID_Ort) Then

            ' Returns at once if the search dialog is already open, so it cannot be opened a
            ' second time.
            If SearchOrte.Visible Then Exit Sub

            With SearchOrte
                ' Both the included and the filtered location types are limited to type IDs 28 and
                ' 29, with the type filter enabled and reset to 0.
                .Include_ID_Ortstypen_Set("28,29")
                .Filter_ID_Ortstypen_Set("28,29")
                .Filter_Ortstyp_Enabled = True
                .Filter_ID_Ortstyp = 0

                If .ShowDialog(Me) = DialogResult.OK Then
                    ' A selection is taken only when exactly one location was chosen; zero or
                    ' several selections leave the GUID empty, and nothing pending changes.
                    If .Selected_GUIDs_Ort.Count = 1 Then sGUID_Ort = .Selected_GUIDs_Ort.Item(0).ToString
                End If
            End With

        End If

        ' With an empty GUID, the pending location is kept, but the display is still refreshed
        ' below.
        If Not sGUID_Ort.Trim = "" Then

            _NewGUID_Ort = sGUID_Ort
            ' Valid_Ort is read only after the new GUID has been stored in _NewGUID_Ort.
            If Not Ortsdaten.IsKoordinatenGesperrt Then
                _NewPoint_X = Valid_Ort.xWGS84
                _NewPoint_Y = Valid_Ort.yWGS84
            End If
            ' The vector is reset because SetVectorInt measures it from the location's
            ' coordinates, so an old vector no longer fits a new location.
            _NewVector_Grad = 0
            _NewVector_Meter = 0

            Ortsdaten.SetzeToleranz(Valid_Ort.ID_Toleranz)

        End If

        RefreshDataOrt()

        RefreshHeaders()

        Me.Cursor = Cursors.Default
        UseWaitCursor = False

    End Sub
#End Region

#Region "GetDataFromCloud"
    ''' <summary>
    ''' Imports a report from the cloud into the current observation. The GUID comes from the
    ''' argument, or else from the clipboard, or else from an input dialog. The code checks the
    ''' local status of the record, fetches the report, copies the first row's fields into
    ''' Beobachtung, reloads, and applies the reported coordinates.
    ''' </summary>
    Private Sub GetDataFromWeb(Optional ByVal GUID_Vorgabe As String = "")

        Dim myMeldung As DataSet = Nothing
        Dim myCloud As clsCloudBirdBase = Nothing
        Dim sGUID As String = ""
        Dim bDelete As Boolean = False

        Using frmInput As New Global.NORNERIO.Standard.Components.Forms.DevEx.frmInputExt

            Dim myRow As DataRow

            Dim dX As Double
            Dim dY As Double

            Dim myText As New Text.StringBuilder
            Dim mySQL As String = ""

            Dim i As Integer = 0

            ' Without edit rights nothing is read, not even the clipboard.
            If Not CanEdit Then Exit Sub

            myCloud = New clsCloudBirdBase()
            myCloud.Proxy = _App.Proxy.Proxy

            If IsGUID(NZ(GUID_Vorgabe, "").ToString.Trim) Then
                sGUID = GUID_Vorgabe.Trim
            Else
                ' A GUID on the clipboard is used once: the clipboard is cleared so the same text
                ' is not imported again by accident. Any other clipboard text is ignored.
                sGUID = CStr(NZ(Clipboard.GetText.Trim, ""))
                If IsGUID(sGUID) Then
                    Clipboard.Clear()
                Else
                    sGUID = ""
                End If
            End If


            If sGUID.Trim = "" Then
                With frmInput
                    .Width = 450
                    .Height = 190
                    .HeaderText = "Daten aus Ringmeldung übernehmen"
                    .Caption = "Bitte fügen Sie hier die GUID_Meldung der zu importierenden Daten ein."
                    .Text = _App.Version.AppTitle
                    .IsShowCaption = True
                    .IsShowHeader = True
                    .IsSelectOnShow = False
                    .IsMultiLine = False
                    .IsReadOnly = False

                    If .ShowDialog(Me) = DialogResult.OK Then sGUID = .Value

                End With

                ' Pasted text often carries tabs or line breaks, so these are removed before the
                ' GUID is checked.
                sGUID = sGUID.Replace(Chr(9), "")
                sGUID = sGUID.Replace(Chr(13), "")
                sGUID = sGUID.Replace(Chr(10), "")
                sGUID = sGUID.Replace(Chr(13) & Chr(10), "")
                sGUID = sGUID.Trim

            End If

            ' An empty, cancelled or malformed input ends the import here, before any server call.
            If Not IsGUID(sGUID) Then Exit Sub

            ' If the record already exists or is in the recycle bin, the user may choose to
            ' replace it. A record that was already deleted stops the import. Any other status
            ' goes on without deleting anything.
            Select Case _App.NetObjects.Functions.GetStatus_Daten(sGUID, _App)
                Case eDataStatus.Vorhanden
                    If clsTaskDialog.ZeigeMeldung(Nothing, "Meldung bereits vorhanden", "Diese Meldung ist bereits in der Datenbank vorhanden." & vbNewLine & vbNewLine & "Möchten Sie den bestehenden Datensatz ersetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        bDelete = True
                    Else
                        Exit Sub
                    End If

                Case eDataStatus.Papierkorb
                    If clsTaskDialog.ZeigeMeldung(Nothing, "Meldung im Papierkorb vorhanden", "Diese Meldung ist bereits in der Datenbank (Papierkorb) vorhanden." & vbNewLine & vbNewLine & "Möchten Sie den bestehenden Datensatz ersetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        bDelete = True
                    Else
                        Exit Sub
                    End If

                Case eDataStatus.Gloescht
                    clsTaskDialog.ZeigeMeldung(Nothing, "Meldung bereits gelöscht", "Diese Meldung wurde bereits gelöscht.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
            End Select

            myCloud.ResetLastException()
            ' The ring number text of the current observation is sent along with the GUID.
            myMeldung = myCloud.MeldungFromServer(sGUID, Beobachtung.RingnummerText(False, False, ""))

            ' A Nothing result logs the stored exception, if there is one, before the user is
            ' told. An empty first table, checked next, gives the same message.
            If myMeldung Is Nothing Then
                If Not myCloud.LastException Is Nothing Then
                    _App.AddErrorLog(myCloud.LastException.Message, "NORNERIO.MultiBaseCS.BaseClasses", "clsCloudBirdBase", "MeldungFromServer", 0, 0, "", False)
                End If
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Daten auf dem Server", "Es konnten keine passenden Daten auf dem Server gefunden werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If myMeldung.Tables(0).Rows.Count = 0 Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Daten auf dem Server", "Es konnten keine passenden Daten auf dem Server gefunden werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' The existing record is deleted only after the server has returned data, so a failed
            ' fetch never removes the local record. A failed delete stops the import before any
            ' field is overwritten.
            If bDelete Then
                Dim myBeobachtung As New clsBeobachtung(_App, sGUID)
                If Not myBeobachtung.Delete(False) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung nicht gelöscht", "Die Beobachtung konnte nicht gelöscht werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If

            ' Only the first returned row is used; any further rows are ignored.
            myRow = myMeldung.Tables(0).Rows.Item(0)

            SaveBereicheInBeobachtung()

            With Beobachtung

                mySQL = ""
                ' The observer GUID is taken only if it is a valid GUID that also exists in
                ' tblBeobachter (the DCount result is not 0). Otherwise the current observer is
                ' kept.
                If IsGUID(NZ(myRow.Item("GUID_Beobachter"), "").ToString) Then
                    mySQL = NZ(myRow.Item("GUID_Beobachter"), "").ToString
                End If
                If Not mySQL.Trim = "" Then
                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(mySQL, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then mySQL = ""
                End If
                If Not mySQL.Trim = "" Then .GUID_Beobachter = mySQL

                ' A value that is not a date clears Datum instead of leaving the old date.
                If IsDate(NZ(myRow("Datum"), "")) Then
                    .Datum = CDate(NZ(myRow("Datum"), ""))
                Else
                    .Datum = Nothing
                End If


                i = CInt(NZ(myRow("ID_GenauigkeitDatum"), 0))
                .ID_GenauigkeitDatum = CType(i, eGenauigkeit_Datum)

                .Ortsbezeichnung = NZ(myRow("Ortsbezeichnung"), "").ToString.Trim

                i = CInt(NZ(myRow("ID_Art"), 0))
                ' A missing or zero species ID keeps the existing species.
                If i > 0 Then .ID_Art = i

                i = CInt(NZ(myRow("ID_Geschlecht"), 0))
                .ID_Geschlecht = CType(i, eGeschlecht)

                If myRow.Table.Columns.Contains("ID_Alter") Then .ID_Alter = CInt(NZ(myRow("ID_Alter"), 0))

                i = CInt(NZ(myRow("ID_Fundzustand"), 0))
                ' A missing or zero find condition falls back to 397, and a missing find cause
                ' below falls back to 320.
                If i = 0 Then i = 397
                .ID_Fundzustand = i

                .ID_ArtSonderkennzeichen = CInt(NZ(myRow("ID_ArtSonderkennzeichen"), 0))
                .ID_InhaltSonderkennzeichen = CInt(NZ(myRow("ID_InhaltSonderkennzeichen"), 0))
                .ID_BStatus_2 = CInt(NZ(myRow("ID_BStatus_2"), 0))

                i = CInt(NZ(myRow("ID_Fundursache"), 0))
                If i = 0 Then i = 320
                .ID_Fundursache = i

                .Sonderkennzeichen = NZ(myRow("Sonderkennzeichen"), "").ToString.Trim

                myText.Clear()

                ' The remark and the place description are joined. For example, "adult" and
                ' "Hafen" become "adult", a new line, then "Ortsbeschreibung: Hafen". If the
                ' remark is empty, only the place description line is written.
                If Not NZ(myRow("Bemerkung"), "").ToString.Trim = "" Then
                    myText.Append(NZ(myRow("Bemerkung"), "").ToString.Trim)
                End If

                If Not NZ(myRow("Ortsbeschreibung"), "").ToString.Trim = "" Then

                    If myText.Length > 0 Then myText.Append(vbNewLine)
                    myText.Append("Ortsbeschreibung: " & NZ(myRow("Ortsbeschreibung"), "").ToString.Trim)

                End If

                .Bemerkung = myText.ToString

                ' The measurement columns are optional. A decimal point is replaced by a comma so
                ' that CDbl_DE parses the number: "12.5" becomes "12,5". Text that is not a number
                ' leaves the current value as it is.
                If myRow.Table.Columns.Contains("Masse") Then
                    mySQL = NZ(myRow("Masse"), "").ToString.Trim.Replace(".", ",")
                    If IsNumber(mySQL) Then .Gewicht = CDbl_DE(mySQL)
                End If

                If myRow.Table.Columns.Contains("LenFluegel") Then
                    mySQL = NZ(myRow("LenFluegel"), "").ToString.Trim.Replace(".", ",")
                    If IsNumber(mySQL) Then .Fluegellaenge = CDbl_DE(mySQL)
                End If

                If myRow.Table.Columns.Contains("LenTeilfeder") Then
                    mySQL = NZ(myRow("LenTeilfeder"), "").ToString.Trim.Replace(".", ",")
                    If IsNumber(mySQL) Then .Teilfederlaenge = CDbl_DE(mySQL)
                End If

                ' The source GUID is kept on the observation together with a fixed origin GUID.
                .GUID_Daten_Insert = sGUID

                .GUID_Datenbankherkunft = "{7E8DF1EB-A6F2-4C2C-846B-425F760B7310}"
            End With


            ' The data is reloaded first; the coordinates are applied to the reloaded form
            ' afterwards.
            ReloadData(False)

            dX = CDbl_DE(NZ(myRow("xWGS84"), 0))
            dY = CDbl_DE(NZ(myRow("yWGS84"), 0))
            ' A reported point of exactly (0, 0) is treated as having no coordinates. Any other
            ' point is set with meter tolerance, which also looks up the nearest location.
            If dX <> 0 Or dY <> 0 Then
                SetKoordsInt(dX, dY, eToleranz.Meter)
            End If

        End Using

        RefreshButtons()

        RefreshHeaders()

    End Sub

#End Region

#Region "Koordinaten"

    ''' <summary>
    ''' Opens the vector editor for a bearing and distance from the location. It needs either a
    ''' stored location or a pending one. Cancelling leaves all pending values as they were.
    ''' </summary>
    Public Sub SetVector()

        If clsGlobalFunctions.GUID_Empty(Beobachtung.GUID_Ort) And clsGlobalFunctions.GUID_Empty(_NewGUID_Ort) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Ort ausgewählt", "Bitte wählen Sie zunächst einen Ort aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Else

            Using frm As New frmEditVector(_App)

                With frm

                    ' A pending vector is shown as it is. Otherwise the distance and angle from
                    ' Valid_Ort to Valid_Point are worked out and shown.
                    If _NewVector_Meter > 0 Then
                        .Vector_Grad = _NewVector_Grad
                        .Vector_Meter = _NewVector_Meter
                    Else

                        .Vector_Meter = CInt(_App.NetObjects.GISFunctions.GetLengthFromWGS84(Valid_Ort.xWGS84, Valid_Ort.yWGS84, Valid_Point.X, Valid_Point.Y))

                        ' A distance of 1 m or less counts as no vector. For example, a point 0.4
                        ' m from the location gives CInt 0, so Vector_Meter stays 0 and no angle
                        ' is computed.
                        If .Vector_Meter > 1 Then
                            .Vector_Grad = CInt(_App.NetObjects.GISFunctions.GetAngle(Valid_Ort.xWGS84, Valid_Ort.yWGS84, Valid_Point.X, Valid_Point.Y))
                        Else
                            .Vector_Meter = 0
                        End If
                    End If

                    If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

                    SetVectorInt(.Vector_Grad, .Vector_Meter)

                End With

            End Using

        End If

    End Sub

    ''' <summary>
    ''' Opens the coordinate assistant on page 1, filled with the current point, or with 0/0 if
    ''' there is no point. The tolerance is chosen from how the user entered the coordinates.
    ''' </summary>
    Public Sub ShowRasterAssistent()

        Using frmK As New Global.NORNERIO.MultiBaseCS.UserControls.DevEx.frmKoordinaten

            Dim RasterToleranz As eToleranz
            Dim Raster As Integer = 0
            Dim Minute As Integer = 0
            Dim Sekunde As Integer = 0
            Dim sTemp As String = ""

            sTemp = "10"

            With frmK
                .Application = _App

                sTemp = "20"

                If Valid_Point IsNot Nothing Then
                    .xWGS84 = Valid_Point.X
                    .yWGS84 = Valid_Point.Y
                Else
                    .xWGS84 = 0
                    .yWGS84 = 0
                End If

                sTemp = "30"
                .SelectPage(1)

                sTemp = "40"
                If .ShowDialog(Me) = DialogResult.OK Then

                    Select Case .Result

                        ' Cancel and DeleteKoordinates both leave the coordinates unchanged.
                        Case Global.NORNERIO.MultiBaseCS.UserControls.DevEx.frmKoordinaten.Result_frmAssiKoordinaten.Cancel,
                             Global.NORNERIO.MultiBaseCS.UserControls.DevEx.frmKoordinaten.Result_frmAssiKoordinaten.DeleteKoordinates

                        Case Global.NORNERIO.MultiBaseCS.UserControls.DevEx.frmKoordinaten.Result_frmAssiKoordinaten.TakeLiteratur

                            ' For literature input, the tolerance follows the number of digits in
                            ' Raster. For example, 123 has 3 digits and maps to Sekunde, and 12345
                            ' maps to Meter_10. A lone "0" means Unbekannt, and 6 or more digits
                            ' map to Meter.
                            Raster = CStr(.Raster).Length

                            If Raster = 1 And CStr(.Raster).Trim = "0" Then Raster = 0

                            Select Case Raster
                                Case 0
                                    RasterToleranz = eToleranz.Unbekannt
                                Case 1
                                    RasterToleranz = eToleranz.MTB
                                Case 2
                                    RasterToleranz = eToleranz.Minute
                                Case 3
                                    RasterToleranz = eToleranz.Sekunde
                                Case 4
                                    RasterToleranz = eToleranz.Sekunde_10
                                Case 5
                                    RasterToleranz = eToleranz.Meter_10
                                Case Else
                                    RasterToleranz = eToleranz.Meter
                            End Select

                            SetKoordsInt(.xWGS84, .yWGS84, RasterToleranz)

                        Case Global.NORNERIO.MultiBaseCS.UserControls.DevEx.frmKoordinaten.Result_frmAssiKoordinaten.TakeGauss,
                             Global.NORNERIO.MultiBaseCS.UserControls.DevEx.frmKoordinaten.Result_frmAssiKoordinaten.TakeGPS

                            ' The same output argument of Dezimalgrad2Grad_ex is read for x into
                            ' Minute and for y into Sekunde.
                            _App.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(.xWGS84, Nothing, Nothing,
                                                                             Minute, Nothing)

                            _App.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(.yWGS84, Nothing, Nothing,
                                                                             Sekunde, Nothing)

                            ' If either value is non-zero, the point gets meter tolerance; if both
                            ' are zero, it gets second tolerance.
                            If Minute <> 0 Or Sekunde <> 0 Then
                                SetKoordsInt(.xWGS84, .yWGS84, eToleranz.Meter)
                            Else
                                SetKoordsInt(.xWGS84, .yWGS84, eToleranz.Sekunde)
                            End If

                    End Select

                End If

            End With

        End Using

    End Sub

    ''' <summary>
    ''' Shows the current point on the map for editing. It clears the location, vector,
    ''' find-location and find-point layers first, so only this point is drawn, in EPSG 4326.
    ''' </summary>
    Public Sub EditInMap_Beringung()
        Dim dX, dY As Double
        Dim dX_old As Double = 0, dY_old As Double = 0

        Me.Cursor = Cursors.WaitCursor
        UseWaitCursor = True

        With Map
            .AllowEdit = CanEditKoordinaten
            .MapControlModus = clsMap.eMapControlModus.AddFundpunkt
            .ClearGeometries(clsMap.eGeometrieTypes.Ortes)
            .ClearGeometries(clsMap.eGeometrieTypes.Vektoren)
            .ClearGeometries(clsMap.eGeometrieTypes.Fundorte)
            .ClearGeometries(clsMap.eGeometrieTypes.Fundpunkt)

            If Valid_Point IsNot Nothing Then .SetFundpunkt(Valid_Point.X, Valid_Point.Y, 4326)

            If Valid_Point IsNot Nothing Then
                dX_old = Valid_Point.X
                dY_old = Valid_Point.Y
            End If

            If .ShowDialog(Me) Then

                If .AllowEdit Then

                    ' The point is accepted only if editing is allowed, the dialog was confirmed,
                    ' and the point actually moved.
                    If .Fundpunkt_X <> dX_old Or .Fundpunkt_Y <> dY_old Then

                        dX = .Fundpunkt_X
                        dY = .Fundpunkt_Y

                        ' A point in another coordinate system is projected to EPSG 4326. If the
                        ' projection fails, the point becomes 0/0, and the check below then
                        ' ignores it.
                        If .Fundpunkt_EPSG <> 4326 Then

                            Dim myProj As New Global.NORNERIO.Standard.GIS.clsProjection
                            If Not myProj.ProjectPoint(dX, dY, CStr(.Fundpunkt_EPSG), "4326") Then
                                dX = 0
                                dY = 0
                            End If

                        End If

                        If dX <> 0 Or dY <> 0 Then
                            SetKoordsInt(dX, dY, eToleranz.Meter)
                        End If

                    End If

                End If

            End If

        End With

        Me.Cursor = Cursors.Default
        UseWaitCursor = False

    End Sub

    ''' <summary>
    ''' Turns a bearing (degrees) and distance (meters) measured from Valid_Ort into the pending
    ''' point, and stores the vector itself as well.
    ''' </summary>
    Private Sub SetVectorInt(ByVal Vector_Grad As Integer,
                             ByVal Vector_Meter As Integer)

        Dim myPoint As Coordinate
        Dim xWGS84, yWGS84 As Integer
        Dim iTol As Integer

        xWGS84 = 0
        yWGS84 = 0

        myPoint = _App.NetObjects.GISFunctions.GetVectorPoint(Valid_Ort.xWGS84, Valid_Ort.yWGS84, Vector_Grad, Vector_Meter)

        ' If no point can be computed, the user is warned and all pending values stay as they
        ' were.
        If myPoint Is Nothing Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Koordinaten nicht ermittelt", "Die Koordinaten konnten nicht ermittelt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If


        _NewPoint_X = myPoint.X
        _NewPoint_Y = myPoint.Y
        _NewVector_Grad = Vector_Grad
        _NewVector_Meter = Vector_Meter

        ' The tolerance passed on is 1. It becomes 4 when the value read from Dezimalgrad2Grad_ex
        ' is zero for both of the location's coordinates.
        iTol = 1

        If Valid_Ort IsNot Nothing Then

            _App.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(Valid_Ort.xWGS84, Nothing, Nothing,
                                                             xWGS84, Nothing)

            _App.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(Valid_Ort.yWGS84, Nothing, Nothing,
                                                             yWGS84, Nothing)

            If xWGS84 = 0 And yWGS84 = 0 Then
                iTol = 4
            End If

        End If

        Ortsdaten.SetzeToleranz(iTol)

        RefreshDataOrt()

    End Sub

    ''' <summary>
    ''' Sets the pending point and clears any vector. It then looks for the nearest location to the
    ''' point and, if that is a different location, may switch to it.
    ''' </summary>
    Private Sub SetKoordsInt(ByVal xWGS84 As Double,
                             ByVal yWGS84 As Double,
                             ByVal NewToleranz As eToleranz)

        Dim sGUID As String
        Dim bSuche As Boolean
        Dim sText As String
        Dim myText As String = ""

        bSuche = False
        sText = "Referenz- oder Fundort"

        _NewPoint_X = CDbl(xWGS84)
        _NewPoint_Y = CDbl(yWGS84)
        _NewVector_Meter = 0
        _NewVector_Grad = 0

        ' A tolerance of zero or less keeps the current tolerance.
        If NewToleranz > 0 Then Ortsdaten.SetzeToleranz(CInt(NewToleranz))

        If Valid_Ort IsNot Nothing Then
            ' The current location's GUID is passed along to the search when there is a current
            ' location.
            sGUID = Functions.GetNearGUID_Ort(xWGS84, yWGS84, Valid_Ort.GUID_Ort, bSuche, False)
        Else
            sGUID = Functions.GetNearGUID_Ort(xWGS84, yWGS84, "", bSuche, False)
        End If

        ' If no nearby location is found, the pending location is cleared, but the new point is
        ' kept.
        If clsGlobalFunctions.GUID_Empty(sGUID) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Nichts in der Nähe gefunden", "Es wurde in einer Entfernung von 10 Grad kein " & sText & " gefunden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            _NewGUID_Ort = ""
        Else

            If Valid_Ort IsNot Nothing Then

                ' If the nearest location is the current one, nothing changes. If it differs, the
                ' user is asked to switch, and an empty question text or a No answer keeps the
                ' current location.
                If Not clsGlobalFunctions.GUID_Equal(sGUID, Valid_Ort.GUID_Ort) Then

                    myText = Functions.GetQueryTextNewOrt(_App, Valid_Ort, Nothing, "", sGUID)

                    If myText.Trim <> "" Then
                        If clsTaskDialog.ZeigeMeldung(Nothing, "Ort übernehmen?", myText.Trim, _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                            _NewGUID_Ort = sGUID
                        End If
                    End If

                End If

            Else
                ' With no current location, the nearest location is taken without asking.
                _NewGUID_Ort = sGUID

            End If

        End If

        RefreshDataOrt()

    End Sub

#End Region

#Region "Kontextmenü"

    ''' <summary>
    ''' The Edit entry is enabled again each time the menu opens, and only when there is a valid
    ''' location.
    ''' </summary>
    Private Sub ContextMenuOrt_BeforePopup(sender As Object, e As EventArgs) Handles _ContextMenu_Ort.BeforePopup
        _MenuHelferOrt.Eintrag(cMenu_Ort_EditOrt).Enabled = (Valid_Ort IsNot Nothing)
    End Sub

#End Region


End Class


End Namespace
