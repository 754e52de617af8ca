' Lets the user set an observation's location in three ways: by a bearing and distance from the
' reference place (SetVector), by a coordinate or grid assistant (ShowRasterAssistent), or by
' moving a point on a map (EditInMap_Beringung). Once the user confirms, each route ends in
' SetVectorInt or SetKoordsInt. These store the pending point in _NewPoint_X/_NewPoint_Y, set a
' tolerance in txtToleranz and call RefreshDataOrt. The pending fields _NewPoint_*,
' _NewVector_Grad, _NewVector_Meter and _NewGUID_Ort are shared with the rest of the form, and the
' Shown handler clears them all before the user can act. The rest wires buttons to these routines,
' opens drop-down menus under their section headers, enables nest-reference menu entries by the
' observation's reference type, and saves splitter positions under one settings key.
Namespace BirdBase
Partial Public Class frmEditBeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Settings key shared by the splitter load in Shown, the splitter saves in the SplitterMoved
    ''' handlers and SaveFormStatus on closing, so all of them read and write the same entry.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.BirdBase.frmEditBeobachtung"

#Region "Variables"

#End Region

#Region "ContextMenus"

#Region "Keys"

    ''' <summary>
    ''' Menu items are looked up by the string form of these numbers (for example "500001"), so each
    ''' item's Name must match exactly; a missing name yields Nothing from Items and setting Enabled
    ''' on it throws.
    ''' </summary>
    Private Const cMenu_AddNestverweis_Geschwister_Home As Integer = 500001
    Private Const cMenu_AddNestverweis_Geschwister_NotHome As Integer = 500002
    Private Const cMenu_AddNestverweis_Partner_Home As Integer = 500003
    Private Const cMenu_AddNestverweis_Partner_NotHome As Integer = 500004
    Private Const cMenu_AddNestverweis_Eltern_Home As Integer = 500005
    Private Const cMenu_AddNestverweis_Eltern_NotHome As Integer = 500006
    Private Const cMenu_AddNestverweis_Kinder_Home As Integer = 500007
    Private Const cMenu_AddNestverweis_Kinder_NotHome As Integer = 500008

    ''' <summary>
    ''' Selection entries use their own 600000 range so their names cannot collide with the add
    ''' entries of the 500000 range.
    ''' </summary>
    Private Const cMenu_SelectNestverweis_Geschwister As Integer = 600001
    Private Const cMenu_SelectNestverweis_Partner As Integer = 600002
    Private Const cMenu_SelectNestverweis_Eltern As Integer = 600003
    Private Const cMenu_SelectNestverweis_Kinder As Integer = 600004

    Private Const cMenu_Ort_EditOrt As Integer = 700002

#End Region

#End Region

#Region "Functions"


    ''' <summary>
    ''' Needs a place, either the saved GUID_Ort or a pending _NewGUID_Ort, because the vector is
    ''' measured from Valid_Ort. The dialog is pre-filled with the last entered vector, or else
    ''' derived from the current place and point.
    ''' </summary>
    Public Sub SetVector()

        ' The warning appears only when both the saved and the pending place are empty; either one
        ' is enough to continue.
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Beobachtung.GUID_Ort) And NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_NewGUID_Ort) Then
            Windows.Forms.MessageBox.Show("Bitte wählen Sie zunächst einen Ort aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim frm As New frmEditVector(_App)
        With frm
            ' A positive pending distance means a vector was already entered in this session, for
            ' example 250 m at 90, so it is shown again instead of being recomputed from the
            ' point.
            If _NewVector_Meter > 0 Then
                .Vector_Grad = _NewVector_Grad
                .Vector_Meter = _NewVector_Meter
            Else
                .Vector_Meter = _App.NetObjects.GISFunctions.GetLengthFromWGS84(Valid_Ort.xWGS84, Valid_Ort.yWGS84, Valid_Point.X, Valid_Point.Y)
                ' A distance of 1 or less means the point sits on the place, where no bearing can
                ' be derived, so the distance is zeroed and the bearing keeps its default.
                If .Vector_Meter > 1 Then
                    .Vector_Grad = _App.NetObjects.GISFunctions.GetAngle(Valid_Ort.xWGS84, Valid_Ort.yWGS84, Valid_Point.X, Valid_Point.Y)
                Else
                    .Vector_Meter = 0
                End If
            End If

            ' Cancelling leaves all pending location state as it was.
            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            SetVectorInt(.Vector_Grad, .Vector_Meter)
        End With

    End Sub

    ''' <summary>
    ''' Opens the coordinate assistant on page 1, seeded with the current point or with 0,0. The
    ''' kind of result the user chooses decides the tolerance passed to SetKoordsInt.
    ''' </summary>
    Public Sub ShowRasterAssistent()

        Dim Form As New MultiBaseCS.UserControls.DevEx.frmKoordinaten
        Dim Toleranz As BaseClasses.clsEnums.eToleranz
        Dim GradGen As Integer = 0
        Dim Grad_X As Integer = 0
        Dim Grad_Y As Integer = 0
        Dim errStep As String = ""

        errStep = "10"
        With Form
            .Application = _App

            errStep = "20"
            If Valid_Point IsNot Nothing Then
                .xWGS84 = Valid_Point.X
                .yWGS84 = Valid_Point.Y
            Else
                .xWGS84 = 0
                .yWGS84 = 0
            End If

            errStep = "30"
            .SelectPage(1)

            errStep = "40"
            If .ShowDialog = DialogResult.OK Then
                Select Case .Result
                    Case MultiBaseCS.UserControls.DevEx.frmKoordinaten.Result_frmAssiKoordinaten.Koordinaten,
                         MultiBaseCS.UserControls.DevEx.frmKoordinaten.Result_frmAssiKoordinaten.GeoGrKoordinaten
                        ' Only the degree part, written to the fourth argument, is examined. If
                        ' both degree parts are 0 the position lies within one degree of 0,0 and
                        ' only the coarse 500–1000 m tolerance is set; any non-zero degree gives
                        ' the 100 m tolerance.
                        _App.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(.xWGS84, 0, 0, Grad_X, 0D)
                        _App.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(.yWGS84, 0, 0, Grad_Y, 0D)
                        If Grad_X <> 0 Or Grad_Y <> 0 Then
                            SetKoordsInt(.xWGS84, .yWGS84, BaseClasses.clsEnums.eToleranz.genau_bis_100_m)
                        Else
                            SetKoordsInt(.xWGS84, .yWGS84, BaseClasses.clsEnums.eToleranz.genau_500_bis_1000_m)
                        End If
                    Case MultiBaseCS.UserControls.DevEx.frmKoordinaten.Result_frmAssiKoordinaten.Raster
                        ' Tolerance follows the number of characters in the grid code: a single
                        ' "0" counts as 0 (ungenau), length 2 gives Raster_MTB, 3 gives 500–1000
                        ' m, 4 Quadrant, 5 quarter quadrant and 6 or more gives the 100 m
                        ' tolerance. Length is taken untrimmed; only the "0" test trims.
                        GradGen = .Raster.Length
                        If GradGen = 1 And .Raster.Trim = "0" Then GradGen = 0
                        Select Case GradGen
                            Case 0 : Toleranz = BaseClasses.clsEnums.eToleranz.ungenau
                            Case 1 : Toleranz = BaseClasses.clsEnums.eToleranz.ungenau
                            Case 2 : Toleranz = BaseClasses.clsEnums.eToleranz.Raster_MTB
                            Case 3 : Toleranz = BaseClasses.clsEnums.eToleranz.genau_500_bis_1000_m
                            Case 4 : Toleranz = BaseClasses.clsEnums.eToleranz.Raster_Quadrant
                            Case 5 : Toleranz = BaseClasses.clsEnums.eToleranz.Raster_4tel_Quadrant
                            Case Else : Toleranz = BaseClasses.clsEnums.eToleranz.genau_bis_100_m
                        End Select
                        SetKoordsInt(.xWGS84, .yWGS84, Toleranz)
                End Select
            End If

        End With

    End Sub

    ''' <summary>
    ''' Shows the map with just the current find point. If editing is allowed and the point was
    ''' moved, it converts the new position to EPSG 4326 and applies it as a 100 m tolerance
    ''' coordinate.
    ''' </summary>
    Public Sub EditInMap_Beringung()

        Dim dGeb_X As Double = 0.0R
        Dim dGeb_Y As Double = 0.0R
        Dim Map_X As Double
        Dim Map_Y As Double

        ' The wait cursor set here is reset only at the end of this method.
        Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        With Map
            .AllowEdit = CanEditKoordinaten
            .MapControlModus = UserControls.clsMap.eMapControlModus.Fundpunktanzeige
            ' All four geometry kinds are cleared so that only the find point set below is shown.
            .ClearGeometries(UserControls.clsMap.eGeometrieTypes.Polygons)
            .ClearGeometries(UserControls.clsMap.eGeometrieTypes.Lines)
            .ClearGeometries(UserControls.clsMap.eGeometrieTypes.UserGeometries)
            .ClearGeometries(UserControls.clsMap.eGeometrieTypes.Points)
            If Valid_Point IsNot Nothing Then
                .SetFundpunkt(Valid_Point.X, Valid_Point.Y, 4326)
            End If

            ' With no current point the baseline stays 0,0, so any point placed on the map counts
            ' as a change.
            If Valid_Point IsNot Nothing Then
                dGeb_X = Valid_Point.X
                dGeb_Y = Valid_Point.Y
            End If

            If .ShowDialog(Nothing) Then
                If .AllowEdit Then
                    ' Exact comparison: a point left where it was skips SetKoordsInt entirely,
                    ' keeping the existing tolerance and place.
                    If .Fundpunkt_X <> dGeb_X Or .Fundpunkt_Y <> dGeb_Y Then
                        Map_X = .Fundpunkt_X
                        Map_Y = .Fundpunkt_Y
                        If .Fundpunkt_EPSG <> 4326 Then
                            Dim objProjection As New NORNERIO.Standard.GIS.clsProjection
                            ' A failed projection zeroes the point, and the 0,0 test below then
                            ' discards it. A genuine point at exactly 0,0 is discarded the same
                            ' way.
                            If objProjection.ProjectPoint(Map_X, Map_Y, .Fundpunkt_EPSG, 4326) = False Then
                                Map_X = 0
                                Map_Y = 0
                            End If
                        End If

                        If Map_X <> 0 Or Map_Y <> 0 Then
                            SetKoordsInt(Map_X, Map_Y, BaseClasses.clsEnums.eToleranz.genau_bis_100_m)
                        End If
                    End If
                End If
            End If
        End With

        Cursor = Cursors.Default
        Me.UseWaitCursor = False

    End Sub

    ''' <summary>
    ''' Computes the target point from Valid_Ort plus bearing and distance and stores both the point
    ''' and the vector, so a later SetVector can offer the same vector again. Unlike SetKoordsInt it
    ''' never changes _NewGUID_Ort, because the vector is anchored to the current place.
    ''' </summary>
    Private Sub SetVectorInt(ByVal Vector_Grad As Integer, ByVal Vector_Meter As Integer)

        Dim Point As NetTopologySuite.Geometries.Coordinate
        Dim AngleGrad_X As Integer = 0
        Dim AngleGrad_Y As Integer = 0

        Point = _App.NetObjects.GISFunctions.GetVectorPoint(Valid_Ort.xWGS84, Valid_Ort.yWGS84, Vector_Grad, Vector_Meter)
        ' If no point can be computed, none of the pending fields are touched.
        If Point Is Nothing Then
            Windows.Forms.MessageBox.Show("Die Koordinaten konnten nicht ermittelt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        _NewPoint_X = Point.X
        _NewPoint_Y = Point.Y
        _NewVector_Grad = Vector_Grad
        _NewVector_Meter = Vector_Meter

        ' Held as Integer because CheckCombo is given the numeric tolerance value, as in
        ' SetKoordsInt.
        Dim Toleranz As Integer = BaseClasses.clsEnums.eToleranz.genau_bis_100_m
        If Valid_Ort IsNot Nothing Then
            _App.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(Valid_Ort.xWGS84, 0, 0, AngleGrad_X, 0D)
            _App.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(Valid_Ort.yWGS84, 0, 0, AngleGrad_Y, 0D)
            ' Same near-0,0 rule as in ShowRasterAssistent, but applied to the place the vector
            ' starts from rather than to the resulting point.
            If AngleGrad_X = 0 And AngleGrad_Y = 0 Then Toleranz = BaseClasses.clsEnums.eToleranz.genau_500_bis_1000_m
        End If

        CheckCombo(txtToleranz, Toleranz)

        RefreshDataOrt()

    End Sub

    ''' <summary>
    ''' Stores absolute coordinates and clears the vector, so SetVector will later derive distance
    ''' and bearing from the point again. It then looks for the nearest place and, after asking the
    ''' user when that differs from the current place, makes it the pending place.
    ''' </summary>
    Private Sub SetKoordsInt(ByVal xWGS84 As Double, ByVal yWGS84 As Double, ByVal NewToleranz As BaseClasses.clsEnums.eToleranz)

        _NewPoint_X = xWGS84
        _NewPoint_Y = yWGS84
        _NewVector_Meter = 0
        _NewVector_Grad = 0

        ' Values not above unbekannt in the enum order leave the tolerance combo unchanged.
        If NewToleranz > BaseClasses.clsEnums.eToleranz.unbekannt Then
            CheckCombo(txtToleranz, CInt(NewToleranz))
        End If

        Dim newGUID_Ort As String
        Dim Inclusive As Boolean = False
        Dim BoxText As String = "Referenz- oder Fundort"

        If Valid_Ort IsNot Nothing Then
            newGUID_Ort = Functions.GetNearGUID_Ort(xWGS84, yWGS84, Valid_Ort.GUID_Ort, Inclusive, False)
        Else
            newGUID_Ort = Functions.GetNearGUID_Ort(xWGS84, yWGS84, "", Inclusive, False)
        End If

        ' No place was found, so the pending place is cleared and the form falls back to the saved
        ' one.
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(newGUID_Ort) Then
            Windows.Forms.MessageBox.Show("Es wurde in einer Entfernung von 10 Grad kein " & BoxText & " gefunden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            _NewGUID_Ort = ""
        Else
            If Valid_Ort IsNot Nothing Then

                ' If the nearest place is the current one, _NewGUID_Ort keeps whatever it held
                ' before.
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(newGUID_Ort, Valid_Ort.GUID_Ort) = False Then
                    BoxText = Functions.GetQueryTextNewOrt(_App, Valid_Ort, Nothing, "", newGUID_Ort)
                    ' An empty question text means no prompt and no change. Answering No also
                    ' keeps the earlier pending place.
                    If BoxText.Trim <> "" Then
                        If Windows.Forms.MessageBox.Show(BoxText.Trim, _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            _NewGUID_Ort = newGUID_Ort
                        End If
                    End If
                End If
            Else
                ' Without a current place there is nothing to compare against, so the nearest
                ' place is taken without asking.
                _NewGUID_Ort = newGUID_Ort
            End If
        End If

        RefreshDataOrt()

    End Sub

#End Region

#Region "Handles"

    Private Sub _ContextMenu_Ort_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_Ort.Opening
        ' Editing a place only makes sense when one is set, pending or saved, as resolved by
        ' Valid_Ort.
        _ContextMenu_Ort.Items(cMenu_Ort_EditOrt.ToString).Enabled = (Valid_Ort IsNot Nothing)
    End Sub

    Private Sub cmdSearchReferenzOrt_Click(sender As Object, e As EventArgs) Handles cmdSearchReferenzOrt.Click
        SetNewOrt("")
    End Sub

    Private Sub txtBasisort_ButtonClick(Sender As Object) Handles txtOrt.ButtonClick
        SetNewOrt("")
    End Sub

    Private Sub cmdSetVector_Click(sender As Object, e As EventArgs) Handles cmdSetVector.Click
        SetVector()
    End Sub

    Private Sub cmdShowRasterAssistent_Click(sender As Object, e As EventArgs) Handles cmdShowRasterAssistent.Click
        ShowRasterAssistent()
    End Sub

    Private Sub cmdShowInMapBeringung_Click(sender As Object, e As EventArgs) Handles cmdEditInMapBeringung.Click
        EditInMap_Beringung()
    End Sub

    Private Sub txtDatum_ButtonClick(Sender As Object) Handles txtDatum.ButtonClick
        ShowDatePicker()
    End Sub

    Private Sub txtDatumWiedervorlage_ButtonClick(Sender As Object) Handles txtDatumWiedervorlage.ButtonClick
        ShowDatePickerWiedervorlage()
    End Sub

    ''' <summary>
    ''' Anchors the menu 5 px inside the header's right edge and 24 px below its top, converts that
    ''' point to screen coordinates and opens the menu down and to the left. The same pattern is
    ''' used by the other header menu buttons below.
    ''' </summary>
    Private Sub cmdMenuAllgemein_Click(sender As Object, e As EventArgs) Handles cmdMenuAllgemein.Click
        Dim anchorLeftBottom = New Point(Header_Allgemein.Left + Header_Allgemein.Width - 5, Header_Allgemein.Top + 24)
        Dim anchorScreen = Header_Allgemein.PointToScreen(anchorLeftBottom)
        _ContextMenu_Allgemein.Show(anchorScreen, ToolStripDropDownDirection.BelowLeft)
    End Sub

    Private Sub cmdMenuOrt_Click(sender As Object, e As EventArgs) Handles cmdMenuOrt.Click
        Dim anchorLeftBottom = New Point(Header_Ortsdaten.Left + Header_Ortsdaten.Width - 5, Header_Ortsdaten.Top + 24)
        Dim anchorScreen = Header_Ortsdaten.PointToScreen(anchorLeftBottom)
        _ContextMenu_Ort.Show(anchorScreen, ToolStripDropDownDirection.BelowLeft)
    End Sub

    Private Sub cmdAliasAdd_Click(sender As Object, e As EventArgs) Handles cmdAliasAdd.Click
        Dim anchorLeftBottom = New Point(Header_Alias.Left + Header_Alias.Width - 5, Header_Alias.Top + 24)
        Dim anchorScreen = Header_Alias.PointToScreen(anchorLeftBottom)
        _ContextMenu_AddAlias.Show(anchorScreen, ToolStripDropDownDirection.BelowLeft)
    End Sub

    Private Sub cmdNestverweisAdd_Click(sender As Object, e As EventArgs) Handles cmdNestverweisAdd.Click
        Dim anchorLeftBottom = New Point(Header_Verweise.Left + Header_Verweise.Width - 5, Header_Verweise.Top + 24)
        Dim anchorScreen = Header_Verweise.PointToScreen(anchorLeftBottom)
        _ContextMenu_AddNestverweis.Show(anchorScreen, ToolStripDropDownDirection.BelowLeft)
    End Sub

    Private Sub cmdNestverweisInfo_Click(sender As Object, e As EventArgs) Handles cmdNestverweisInfo.Click
        Dim anchorLeftBottom = New Point(Header_Verweise.Left + Header_Verweise.Width - 5, Header_Verweise.Top + 24)
        Dim anchorScreen = Header_Verweise.PointToScreen(anchorLeftBottom)
        _ContextMenu_AddNestverweisInfo.Show(anchorScreen, ToolStripDropDownDirection.BelowLeft)
    End Sub

    Private Sub cmdNestverweisSelect_Click(sender As Object, e As EventArgs) Handles cmdNestverweisSelect.Click
        Dim anchorLeftBottom = New Point(Header_Verweise.Left + Header_Verweise.Width - 5, Header_Verweise.Top + 24)
        Dim anchorScreen = Header_Verweise.PointToScreen(anchorLeftBottom)
        _ContextMenu_SelectNestverweis.Show(anchorScreen, ToolStripDropDownDirection.BelowLeft)
    End Sub

    Private Sub txtArt_ValueChanged(Sender As Object) Handles txtArt.ValueChanged
        RefreshButtons()
    End Sub

    ''' <summary>
    ''' Columns 1 and 2 share the client width minus 18 px equally; for example, 418 px gives 200 px
    ''' each. Other columns keep their default size because Handled stays False.
    ''' </summary>
    Private Sub TableModel_QueryColWidth_Alias(sender As Object, e As Syncfusion.Windows.Forms.Grid.GridRowColSizeEventArgs)
        Select Case e.Index
            Case 1, 2
                e.Size = (GridGroupingControlAlias.ClientSize.Width - 18) * 0.5
                e.Handled = True
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Column 1 takes 24 % and columns 2 to 5 take 19 % each of the width minus 18 px, 100 % in
    ''' total; for example, 518 px gives 120 px and 95 px.
    ''' </summary>
    Private Sub TableModel_QueryColWidth_Verweise(sender As Object, e As Syncfusion.Windows.Forms.Grid.GridRowColSizeEventArgs)
        Select Case e.Index
            Case 1
                e.Size = (GridGroupingControlNestVerweise.ClientSize.Width - 18) * 0.24
                e.Handled = True
            Case 2, 3, 4, 5
                e.Size = (GridGroupingControlNestVerweise.ClientSize.Width - 18) * 0.19
                e.Handled = True
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Every entry is re-enabled first because Enabled persists between openings. Then Altvogel
    ''' allows partner entries only while there is no partner and blocks parents and siblings, while
    ''' Jungvogel blocks children and partners. Any other reference type leaves all entries enabled.
    ''' </summary>
    Private Sub _ContextMenu_AddNestverweis_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_AddNestverweis.Opening

        Dim hasPartner As Boolean

        _ContextMenu_AddNestverweis.Items(cMenu_AddNestverweis_Eltern_Home.ToString()).Enabled = True
        _ContextMenu_AddNestverweis.Items(cMenu_AddNestverweis_Eltern_NotHome.ToString()).Enabled = True
        _ContextMenu_AddNestverweis.Items(cMenu_AddNestverweis_Geschwister_Home.ToString()).Enabled = True
        _ContextMenu_AddNestverweis.Items(cMenu_AddNestverweis_Geschwister_NotHome.ToString()).Enabled = True
        _ContextMenu_AddNestverweis.Items(cMenu_AddNestverweis_Kinder_Home.ToString()).Enabled = True
        _ContextMenu_AddNestverweis.Items(cMenu_AddNestverweis_Kinder_NotHome.ToString()).Enabled = True
        _ContextMenu_AddNestverweis.Items(cMenu_AddNestverweis_Partner_Home.ToString()).Enabled = True
        _ContextMenu_AddNestverweis.Items(cMenu_AddNestverweis_Partner_NotHome.ToString()).Enabled = True

        Select Case Beobachtung.ID_Verweistyp
            Case BaseClasses.clsEnums.eVerweisTyp.Altvogel
                hasPartner = Beobachtung.HasPartner
                _ContextMenu_AddNestverweis.Items(cMenu_AddNestverweis_Partner_Home.ToString()).Enabled = Not hasPartner
                _ContextMenu_AddNestverweis.Items(cMenu_AddNestverweis_Partner_NotHome.ToString()).Enabled = Not hasPartner
                _ContextMenu_AddNestverweis.Items(cMenu_AddNestverweis_Eltern_Home.ToString()).Enabled = False
                _ContextMenu_AddNestverweis.Items(cMenu_AddNestverweis_Eltern_NotHome.ToString()).Enabled = False
                _ContextMenu_AddNestverweis.Items(cMenu_AddNestverweis_Geschwister_Home.ToString()).Enabled = False
                _ContextMenu_AddNestverweis.Items(cMenu_AddNestverweis_Geschwister_NotHome.ToString()).Enabled = False
            Case BaseClasses.clsEnums.eVerweisTyp.Jungvogel
                _ContextMenu_AddNestverweis.Items(cMenu_AddNestverweis_Kinder_Home.ToString()).Enabled = False
                _ContextMenu_AddNestverweis.Items(cMenu_AddNestverweis_Kinder_NotHome.ToString()).Enabled = False
                _ContextMenu_AddNestverweis.Items(cMenu_AddNestverweis_Partner_Home.ToString()).Enabled = False
                _ContextMenu_AddNestverweis.Items(cMenu_AddNestverweis_Partner_NotHome.ToString()).Enabled = False
        End Select

    End Sub

    ''' <summary>
    ''' Applies the same rules as the add menu to the four selection entries, again resetting all of
    ''' them first.
    ''' </summary>
    Private Sub _ContextMenu_SelectNestverweis_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_SelectNestverweis.Opening

        Dim hasPartner As Boolean

        _ContextMenu_SelectNestverweis.Items(cMenu_SelectNestverweis_Eltern.ToString()).Enabled = True
        _ContextMenu_SelectNestverweis.Items(cMenu_SelectNestverweis_Geschwister.ToString()).Enabled = True
        _ContextMenu_SelectNestverweis.Items(cMenu_SelectNestverweis_Kinder.ToString()).Enabled = True
        _ContextMenu_SelectNestverweis.Items(cMenu_SelectNestverweis_Partner.ToString()).Enabled = True

        Select Case Beobachtung.ID_Verweistyp
            Case BaseClasses.clsEnums.eVerweisTyp.Altvogel
                hasPartner = Beobachtung.HasPartner
                _ContextMenu_SelectNestverweis.Items(cMenu_SelectNestverweis_Partner.ToString()).Enabled = Not hasPartner
                _ContextMenu_SelectNestverweis.Items(cMenu_SelectNestverweis_Eltern.ToString()).Enabled = False
                _ContextMenu_SelectNestverweis.Items(cMenu_SelectNestverweis_Geschwister.ToString()).Enabled = False
            Case BaseClasses.clsEnums.eVerweisTyp.Jungvogel
                _ContextMenu_SelectNestverweis.Items(cMenu_SelectNestverweis_Kinder.ToString()).Enabled = False
                _ContextMenu_SelectNestverweis.Items(cMenu_SelectNestverweis_Partner.ToString()).Enabled = False
        End Select

    End Sub

    Private Sub frmEditBeobachtung_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        If _App Is Nothing Then Exit Sub

        ' Stored values are distances from the right edge, with defaults of 600 and 300. For
        ' example, a 1400 px wide splitter with a stored 600 gets SplitterDistance 800. This
        ' matches what the SplitterMoved handlers save.
        SplitterLeft.SplitterDistance = (SplitterLeft.Width - _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterEingabeLeft", 600))
        SplitterRight.SplitterDistance = (SplitterRight.Width - _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterEingabeRight", 300))

        RefreshBackColors()

        ' Clears any wait cursor still showing on the header panels and on the form itself.
        Header_Ortsdaten.Panel.UseWaitCursor = False
        Header_Alias.Panel.UseWaitCursor = False
        Header_Allgemein.Panel.UseWaitCursor = False
        Header_Art.Panel.UseWaitCursor = False
        Header_Bemerkung.Panel.UseWaitCursor = False
        Header_Sonderkennzeichen.Panel.UseWaitCursor = False
        Header_Status.Panel.UseWaitCursor = False
        Header_Verweise.Panel.UseWaitCursor = False
        Header_Ortsdaten.Cursor = Cursors.Default
        Header_Alias.Cursor = Cursors.Default
        Header_Allgemein.Cursor = Cursors.Default
        Header_Art.Cursor = Cursors.Default
        Header_Bemerkung.Cursor = Cursors.Default
        Header_Sonderkennzeichen.Cursor = Cursors.Default
        Header_Status.Cursor = Cursors.Default
        Header_Verweise.Cursor = Cursors.Default
        Cursor = Cursors.Default
        Me.UseWaitCursor = False

        ' Pending window messages are processed before the pending location state is reset and
        ' focus is set.
        System.Windows.Forms.Application.DoEvents()

        ' Starts each display with no pending place, point, place object or vector, so SetVector
        ' and SetKoordsInt begin from the saved observation.
        _NewGUID_Ort = ""
        _NewPoint_X = 0
        _NewPoint_Y = 0
        _NewOrt = Nothing
        _NewVector_Grad = 0
        _NewVector_Meter = 0

        ' Focus goes to the first empty required entry: the Beringer if none is set, otherwise the
        ' date.
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(txtBeringer.Value) Then
            txtBeringer.Focus()
        Else
            txtDatum.Focus()
        End If

        ' Without the right to edit places, the Ausland button is hidden and the Wiederfund button
        ' takes its position, leaving no gap.
        If Application.UserRights.AllowEditBirdBaseOrte = False Then
            cmdCarryOnWiederfund.Location = cmdCarryOnAusland.Location
            cmdCarryOnAusland.Visible = False
        End If
    End Sub

    Private Sub cmdAliasRemove_Click(sender As Object, e As EventArgs) Handles cmdAliasRemove.Click
        DeleteSelectedAlias()
    End Sub

    Private Sub cmdNestverweisRemove_Click(sender As Object, e As EventArgs) Handles cmdNestverweisRemove.Click
        DeleteSelectedVerweise()
    End Sub

    Private Sub SplitterRight_SplitterMoved(sender As Object, e As Windows.Forms.SplitterEventArgs) Handles SplitterRight.SplitterMoved
        ' Skips saving while the form is initialising or loading, so splitter changes made by code
        ' are not stored as user preferences.
        If _IsInit = False Then Exit Sub
        If _LoadInProgress Then Exit Sub

        ' Saved as the distance from the right edge, the same measure the Shown handler subtracts
        ' from the width.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterEingabeRight", (SplitterRight.Width - SplitterRight.SplitterDistance))
    End Sub

    Private Sub SplitterLeft_SplitterMoved(sender As Object, e As Windows.Forms.SplitterEventArgs) Handles SplitterLeft.SplitterMoved
        If _IsInit = False Then Exit Sub
        If _LoadInProgress Then Exit Sub

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterEingabeLeft", (SplitterLeft.Width - SplitterLeft.SplitterDistance))
    End Sub

    Private Sub txtBeringer_ValueChanged(Sender As Object) Handles txtBeringer.ValueChanged
        RefreshHeaders()
    End Sub

    Private Sub frmEditBeobachtung_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The popup is closed before the _App check, so it closes even when no application object
        ' is set.
        ClosePopup()
        If _App Is Nothing Then Exit Sub
        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
    End Sub

    Private Sub ShowFooterLabel(ByVal sText As String)

        ' Only CRLF pairs are replaced, so "A\r\nB" becomes "A; B" and a multi-line message fits
        ' on the one-line status label; a lone LF stays as it is.
        sText = sText.Replace(vbCrLf, "; ")
        lblStatus.Text = sText

    End Sub

#End Region

End Class
End Namespace
