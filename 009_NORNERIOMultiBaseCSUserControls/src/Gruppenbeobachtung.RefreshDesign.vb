' Manages the location part and the layout of the Gruppenbeobachtung control. Set_GUID_Ort links
' the group observation to a place (clsOrt), optionally asks before overwriting differing location
' data, and then passes the place's values to RefreshDataOrt or only updates control states.
' RefreshEnabled derives icons, read-only flags, button states and lock display from CanEditGroup,
' CanEditOrtData, Flag_Basisort and the loaded _BeobachtungGroupBasis, so it is called again
' whenever these change. RefreshDesign arranges the optional fields in the two table layout panels
' from the Optionen settings and sizes the container row to the taller panel. The methods share
' the fields _GUID_Ort, _Flag_Basisort, _Fundpunkt and _BeobachtungGroupBasis.
Imports System.ComponentModel
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports System.Drawing.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class Gruppenbeobachtung
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Assigns a place to the group observation, either as a linked place (New_Flag_Basisort False)
    ''' or as a base place. Force makes it reload the place even when neither the GUID nor the flag
    ''' has changed.
    ''' </summary>
    Public Sub Set_GUID_Ort(ByVal New_GUID_Ort As String, ByVal New_Flag_Basisort As Boolean, Optional ByVal Force As Boolean = False)
        Dim frageforuebenehmen As Boolean = False
        ' Becomes True only when the user answers No to the overwrite question, and then blocks
        ' both the data transfer and the map display below.
        Dim User_will_nichts_uebernehmen As Boolean = False
        Dim flagwerterfasst = False

        ' Without a loaded group or edit rights nothing is stored, and not even the control states
        ' are refreshed.
        If _BeobachtungGroupBasis Is Nothing Then Exit Sub
        If Not CanEditGroup Then Exit Sub

        ' The place counts as changed if either the GUID or the base flag differs from the current
        ' value.
        If Not BaseClasses.clsGlobalFunctions.GUID_Equal(GUID_Ort, New_GUID_Ort) Then flagwerterfasst = True

        If Not Flag_Basisort = New_Flag_Basisort Then
            flagwerterfasst = True
        End If

        ' Nothing changed and no force: the current data stays as it is, and only the control
        ' states are updated.
        If flagwerterfasst = False And Force = False Then
            RefreshEnabled()
            Exit Sub
        End If

        ' Both later exits reset this wait cursor (the empty-GUID branch and the end of the
        ' method), so any new early exit must reset it too.
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' The normalized GUID and the flag are stored before the empty check, so clearing the
        ' place still takes effect and RefreshEnabled then removes the header icon.
        _GUID_Ort = BaseClasses.clsGlobalFunctions.FormatGUID_Std(New_GUID_Ort)
        _Flag_Basisort = New_Flag_Basisort

        ' With an empty GUID only the synonym or number field is cleared, and coordinates, name
        ' and the other location fields keep their values.
        If BaseClasses.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
            txtSynonymeNummer.Value = ""
            RefreshEnabled()
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim newort As New clsOrt(_App, GUID_Ort, False)

        ' Created on demand so the X/Y comparisons below never run against Nothing.
        If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt

        ' Only a base place triggers the overwrite question. A linked place replaces the location
        ' data without asking.
        If New_Flag_Basisort Then
            ' The question only arises if the observation already has location data: a nonzero
            ' point, a non-blank name, biotope or region, or a tolerance above 0.
            If _Fundpunkt.X <> 0 OrElse _
               _Fundpunkt.Y <> 0 OrElse _
               txtOrtsbezeichnung.Value.Trim <> "" OrElse _
               txtBiotop.Value.Trim <> "" OrElse _
               txtRegion.Value.Trim <> "" OrElse _
               CInt(txtToleranz.Value) > 0 Then

                ' Coordinates and tolerance must match exactly, while texts are compared trimmed
                ' and case-insensitively, so "Wald " and "wald" count as equal and raise no
                ' question.
                If _Fundpunkt.X <> newort.xWGS84 OrElse _
                    _Fundpunkt.Y <> newort.yWGS84 OrElse _
                        txtOrtsbezeichnung.Value.Trim.ToLower <> newort.Ortsbezeichnung.Trim.ToLower OrElse _
                    CInt(txtToleranz.Value) <> newort.ID_Toleranz OrElse _
                        txtRegion.Value.Trim.ToLower <> newort.Region.Trim.ToLower OrElse _
                    txtBiotop.Value.Trim.ToLower <> newort.Biotop.Trim.ToLower Then
                    ' Answering Yes or not being asked at all both lead to the transfer of the
                    ' place's data.
                    If MessageBox.Show("Diese Beobachtung besitzt bereits Ortsinformationen, die von denen des ausgewählten Ortes abweichen." & ControlChars.CrLf & ControlChars.CrLf & _
                                       "Möchten Sie die Ortsinformationen des ausgewählten Ortes übernehmen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        User_will_nichts_uebernehmen = True
                    End If
                End If

            End If
        End If

        If Not User_will_nichts_uebernehmen Then

            ' The find point is replaced only if the coordinates differ. 4326 is the EPSG code for
            ' WGS 84, the system of xWGS84/yWGS84.
            If _Fundpunkt.X <> newort.xWGS84 Or _Fundpunkt.Y <> newort.yWGS84 Then
                _Fundpunkt.SetNewFundpunkt(newort.xWGS84, newort.yWGS84, 4326)
                frageforuebenehmen = True
            End If

            ' Hands every attribute of the loaded place, including the grid and cell codes of its
            ' find point, to RefreshDataOrt in one call.
            RefreshDataOrt(newort.Ortsbezeichnung, _
                   newort.xWGS84, newort.yWGS84, newort.ID_Toleranz, newort.Fundpunkt.TK25Raster, _
                   newort.Fundpunkt.TK25Quadrant_Text, newort.Raster, newort.LAEACellCode, newort.LAEARaster, _
                   newort.LAEA1CellCode, newort.Region, newort.Hoehe, newort.Biotop, newort.Synonyme, newort.Nummer)
        Else
            ' The user kept the existing data, but _GUID_Ort and _Flag_Basisort were already
            ' changed above, so only icons and read-only states are refreshed.
            RefreshEnabled()
        End If

        ' The map is opened only for a base place, only if the option for it is set, and never
        ' after the user declined the transfer. The default cursor is restored before the
        ' ShowInMap event is raised with zero coordinates and the place GUID.
        If _Flag_Basisort = True AndAlso Optionen.LocalizationSettings.IsOpenMapAfterSetBasisOrt AndAlso Not User_will_nichts_uebernehmen Then
            Cursor.Current = Cursors.Default
            RaiseEvent ShowInMap(0, 0, newort.GUID_Ort, CanEditGroup)
        End If

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub


    ''' <summary>
    ''' Looks up the elevation for the current find point and writes it into txtHoehe. It requires a
    ''' loaded group and both edit rights.
    ''' </summary>
    Private Sub CalcHoehe()

        If _BeobachtungGroupBasis Is Nothing Then Exit Sub
        ' A point at exactly (0, 0) is treated as "no point set", so no lookup is made.
        If _Fundpunkt.X = 0 And _Fundpunkt.Y = 0 Then Exit Sub
        If Not CanEditGroup Then Exit Sub
        If Not CanEditOrtData Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        ' GetElevation returns an integer height for the WGS 84 point.
        Dim p_hoehe As Integer = _App.NetObjects.MultiBaseCSAPI.GetElevation(_Fundpunkt.X, _Fundpunkt.Y)

        ' Values of -1000 or below count as failure: for example, 250 is written into the field,
        ' while -9999 leaves the field unchanged and shows a warning.
        If p_hoehe > -1000 Then
            txtHoehe.Value = p_hoehe
        Else
            Cursor.Current = Cursors.Default
            MessageBox.Show("Die Höhe konnte für den angegebenen Punkt nicht ermittelt werden oder es liegen für diesen Bereich keine Höhenangaben vor.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Recomputes the header icon, read-only flags, button states and lock display from the current
    ''' rights and the place link. It changes no data, which is why Set_GUID_Ort uses it on every
    ''' path that skips the transfer.
    ''' </summary>
    Private Sub RefreshEnabled()

        ' The icon shows whether the place is a linked place or a base place. Without a place the
        ' header has no image.
        If Not BaseClasses.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
            If Flag_Basisort = False Then
                HeaderOrt.ValuesPrimary.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ObjektLink_Svg)
            Else
                HeaderOrt.ValuesPrimary.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.BasisObjektLink_Svg)
            End If
        Else
            HeaderOrt.ValuesPrimary.Image = Nothing
        End If

        ' The general fields depend only on CanEditGroup, while the location fields further down
        ' also require CanEditOrtData.
        txtDatum.IsReadOnly = Not CanEditGroup
        txtDatum.IsButtonEnabled = CanEditGroup
        txtMonat.IsReadOnly = Not CanEditGroup
        txtBeobachter.IsReadOnly = Not CanEditGroup
        txtWeitereBeobachter.IsReadOnly = Not CanEditGroup
        txtGenauigkeitDatum.IsReadOnly = Not CanEditGroup
        txtQuelle.IsReadOnly = Not CanEditGroup
        txtHerkunft.IsReadOnly = Not CanEditGroup
        txtHerausgabe.IsReadOnly = Not CanEditGroup
        txtVerwendung.IsReadOnly = Not CanEditGroup
        If Not BeobachtungGroupBasis Is Nothing Then
            ' The synchronisation field additionally needs the group's CanEditFlagService
            ' permission.
            txtSyncronisation.IsReadOnly = Not CanEditGroup Or Not BeobachtungGroupBasis.CanEditFlagService
        Else
            txtSyncronisation.IsReadOnly = Not CanEditGroup
        End If
        txtOrtsbezeichnung.IsButtonEnabled = CanEditGroup
        ' With a linked place (GUID set, Flag_Basisort False) the place name is locked even with
        ' full rights, because it belongs to the place. With no place or with a base place it is
        ' editable given both rights.
        If BaseClasses.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
            txtOrtsbezeichnung.IsReadOnly = Not CanEditOrtData Or Not CanEditGroup
        Else
            txtOrtsbezeichnung.IsReadOnly = Not CanEditOrtData Or Not CanEditGroup Or Not Flag_Basisort
        End If
        txtToleranz.IsReadOnly = Not CanEditOrtData Or Not CanEditGroup
        txtRegion.IsReadOnly = Not CanEditOrtData Or Not CanEditGroup

        txtHoehe.IsReadOnly = Not CanEditOrtData Or Not CanEditGroup
        txtHoehe.IsButtonEnabled = CanEditOrtData And CanEditGroup

        txtBiotop.IsReadOnly = Not CanEditOrtData Or Not CanEditGroup

        ' IIf returns Object, so the result is converted to the Krypton ButtonEnabled value on
        ' assignment.
        cmdOrtRasterAssistent.Enabled = IIf(CanEditOrtData And CanEditGroup, ComponentFactory.Krypton.Toolkit.ButtonEnabled.True, ComponentFactory.Krypton.Toolkit.ButtonEnabled.False)
        cmdOrtCoordsCode.Enabled = IIf(CanEditOrtData And CanEditGroup, ComponentFactory.Krypton.Toolkit.ButtonEnabled.True, ComponentFactory.Krypton.Toolkit.ButtonEnabled.False)
        cmdOrtSearch.Enabled = IIf(CanEditGroup, ComponentFactory.Krypton.Toolkit.ButtonEnabled.True, ComponentFactory.Krypton.Toolkit.ButtonEnabled.False)

        ' The map button depends only on a loaded group, not on edit rights, so read-only users
        ' can still open the map.
        If BeobachtungGroupBasis Is Nothing Then
            cmdOrtShowMap.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        Else
            cmdOrtShowMap.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        End If

        ' The header text and the lock button are reset first, so each branch below only sets what
        ' differs from this default.
        HeaderAllgemein.ValuesPrimary.Description = ""
        cmdLock.Visible = False
        cmdLock.Checked = ButtonCheckState.Unchecked
        ' An empty GUID_Daten_BeobachtungGroupBasis marks an unsaved group, which is labelled
        ' "Neue Beobachtung" only when a category above 0 is set.
        If GUID_Daten_BeobachtungGroupBasis.Trim = "" Then
            If Not _BeobachtungGroupBasis Is Nothing Then
                If _BeobachtungGroupBasis.ID_Kategorie > 0 Then
                    HeaderAllgemein.ValuesPrimary.Description = "Neue Beobachtung"
                End If
            End If
        Else
            ' A locked record always shows the checked lock button, and the tooltip only mentions
            ' unlocking if the user may change lock status.
            If IsLocked Then
                cmdLock.Visible = True
                cmdLock.Checked = ButtonCheckState.Checked
                If _App.UserRights.AllowLockItems And _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "") Then
                    cmdLock.ToolTipTitle = "Änderungsschutz aktiv, hier klicken um den Änderungsschutz auszuschalten"
                Else
                    cmdLock.ToolTipTitle = "Änderungsschutz aktiv"
                End If
            Else
                ' An unlocked record shows the lock button only to users who may change lock
                ' status.
                cmdLock.Checked = ButtonCheckState.Unchecked
                If _App.UserRights.AllowLockItems And _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "") Then
                    cmdLock.ToolTipTitle = "Änderungsschutz nicht aktiv, hier klicken um den Änderungsschutz einzuschalten"
                    cmdLock.Visible = True
                End If
            End If
        End If

        If Not _BeobachtungGroupBasis Is Nothing Then
            ' The jump buttons appear only when the group references a single record (GUID_Daten
            ' not blank) or an add-in (ID_AddIn above 0). The add-in tooltip uses the description
            ' of the matching eAddInType value.
            cmdGotoEinzeldatensatz.Visible = Not _BeobachtungGroupBasis.GUID_Daten.Trim = ""
            If _BeobachtungGroupBasis.ID_AddIn > 0 Then
                cmdGotoAddIn.Visible = True
                cmdGotoAddIn.ToolTipTitle = "Zur Erweiterung " & clsEnums.GetEnumDescription(CType(_BeobachtungGroupBasis.ID_AddIn, clsEnums.eAddInType)) & " wechseln"
            Else
                cmdGotoAddIn.Visible = False
            End If
        Else
            cmdGotoEinzeldatensatz.Visible = False
            cmdGotoAddIn.Visible = False
        End If


    End Sub

    ''' <summary>
    ''' Lays out the optional rows of both panels from the Optionen visibility settings. Rows are
    ''' numbered from 1 and only visible fields take a row, so the rows close up without gaps, and
    ''' row 0 is never repositioned here.
    ''' </summary>
    Public Sub RefreshDesign()

        ' Layout is suspended on the control and both panels so the many cell moves cause a single
        ' relayout at the end.
        Me.SuspendLayout()

        tlpAllgemein.SuspendLayout()
        tlpOrt.SuspendLayout()


        '1.) Allgemein
        Dim row_allgemein As Integer = 1
        txtGenauigkeitDatum.Visible = Optionen.ViewControlSettingsGroup.IsDatumsgenauigkeit
        lblGenauigkeitDatum.Visible = Optionen.ViewControlSettingsGroup.IsDatumsgenauigkeit
        If Optionen.ViewControlSettingsGroup.IsDatumsgenauigkeit Then
            tlpAllgemein.SetCellPosition(lblGenauigkeitDatum, New TableLayoutPanelCellPosition(0, row_allgemein))
            tlpAllgemein.SetCellPosition(txtGenauigkeitDatum, New TableLayoutPanelCellPosition(1, row_allgemein))
            row_allgemein += 1
        End If

        tlpAllgemein.SetCellPosition(lblBeobachter, New TableLayoutPanelCellPosition(0, row_allgemein))
        tlpAllgemein.SetCellPosition(txtBeobachter, New TableLayoutPanelCellPosition(1, row_allgemein))
        row_allgemein += 1

        txtWeitereBeobachter.Visible = Optionen.ViewControlSettingsGroup.IsWeitereBeobachter
        lblWeitereBeobachter.Visible = Optionen.ViewControlSettingsGroup.IsWeitereBeobachter
        If Optionen.ViewControlSettingsGroup.IsWeitereBeobachter Then
            tlpAllgemein.SetCellPosition(lblWeitereBeobachter, New TableLayoutPanelCellPosition(0, row_allgemein))
            tlpAllgemein.SetCellPosition(txtWeitereBeobachter, New TableLayoutPanelCellPosition(1, row_allgemein))
            row_allgemein += 1
        End If

        ' A field that is marked as required is shown even when its view option is off. The same
        ' flag variable is reused for Herkunft and Herausgabe.
        Dim pviewQuelle As Boolean = Optionen.ViewControlSettingsGroup.IsQuelle
        If Optionen.RequiredFields.Quelle Then pviewQuelle = True

        txtQuelle.Visible = pviewQuelle
        lblQuelle.Visible = pviewQuelle
        If pviewQuelle Then
            tlpAllgemein.SetCellPosition(lblQuelle, New TableLayoutPanelCellPosition(0, row_allgemein))
            tlpAllgemein.SetCellPosition(txtQuelle, New TableLayoutPanelCellPosition(1, row_allgemein))
            tlpAllgemein.SetColumnSpan(txtQuelle, 3)
            row_allgemein += 1
        End If


        pviewQuelle = Optionen.ViewControlSettingsGroup.IsHerkunft
        If Optionen.RequiredFields.Herkunft Then pviewQuelle = True

        txtHerkunft.Visible = pviewQuelle
        lblHerkunft.Visible = pviewQuelle
        txtSyncronisation.Visible = Optionen.ViewControlSettingsGroup.IsFlagService
        lblSyncronisation.Visible = Optionen.ViewControlSettingsGroup.IsFlagService
        ' Two fields share one row when both are visible, each spanning one column. The right-hand
        ' label gets a left margin of 12 to separate it from the left pair.
        If pviewQuelle And Optionen.ViewControlSettingsGroup.IsFlagService Then
            tlpAllgemein.SetCellPosition(lblHerkunft, New TableLayoutPanelCellPosition(0, row_allgemein))
            tlpAllgemein.SetCellPosition(txtHerkunft, New TableLayoutPanelCellPosition(1, row_allgemein))
            tlpAllgemein.SetCellPosition(lblSyncronisation, New TableLayoutPanelCellPosition(2, row_allgemein))
            tlpAllgemein.SetCellPosition(txtSyncronisation, New TableLayoutPanelCellPosition(3, row_allgemein))

            tlpAllgemein.SetColumnSpan(txtHerkunft, 1)
            tlpAllgemein.SetColumnSpan(txtSyncronisation, 1)

            lblSyncronisation.Margin = New Padding(12, 0, 0, 0)
            row_allgemein += 1
        ElseIf pviewQuelle And Not Optionen.ViewControlSettingsGroup.IsFlagService Then
            tlpAllgemein.SetCellPosition(lblHerkunft, New TableLayoutPanelCellPosition(0, row_allgemein))
            tlpAllgemein.SetCellPosition(txtHerkunft, New TableLayoutPanelCellPosition(1, row_allgemein))
            tlpAllgemein.SetColumnSpan(txtHerkunft, 3)
            lblSyncronisation.Margin = New Padding(12, 0, 0, 0)
            row_allgemein += 1
        ElseIf Optionen.ViewControlSettingsGroup.IsFlagService And Not pviewQuelle Then
            tlpAllgemein.SetCellPosition(lblSyncronisation, New TableLayoutPanelCellPosition(0, row_allgemein))
            tlpAllgemein.SetCellPosition(txtSyncronisation, New TableLayoutPanelCellPosition(1, row_allgemein))
            tlpAllgemein.SetColumnSpan(txtSyncronisation, 3)
            lblSyncronisation.Margin = New Padding(3, 0, 0, 0)
            row_allgemein += 1
        End If

        ' Herausgabe and Verwendung follow the same pairing rules as Herkunft and the
        ' synchronisation field, each forced visible when required.
        pviewQuelle = Optionen.ViewControlSettingsGroup.IsHerausgabe
        If Optionen.RequiredFields.Herausgabe Then pviewQuelle = True
        Dim pviewQuelle2 As Boolean = Optionen.ViewControlSettingsGroup.IsVerwendung
        If Optionen.RequiredFields.Verwendung Then pviewQuelle2 = True

        txtHerausgabe.Visible = pviewQuelle
        lblHerausgabe.Visible = pviewQuelle
        txtVerwendung.Visible = pviewQuelle2
        lblVerwendung.Visible = pviewQuelle2
        If pviewQuelle And pviewQuelle2 Then
            tlpAllgemein.SetCellPosition(lblHerausgabe, New TableLayoutPanelCellPosition(0, row_allgemein))
            tlpAllgemein.SetCellPosition(txtHerausgabe, New TableLayoutPanelCellPosition(1, row_allgemein))
            tlpAllgemein.SetCellPosition(lblVerwendung, New TableLayoutPanelCellPosition(2, row_allgemein))
            tlpAllgemein.SetCellPosition(txtVerwendung, New TableLayoutPanelCellPosition(3, row_allgemein))

            tlpAllgemein.SetColumnSpan(txtHerausgabe, 1)
            tlpAllgemein.SetColumnSpan(txtVerwendung, 1)

            lblVerwendung.Margin = New Padding(12, 0, 0, 0)
            row_allgemein += 1
        ElseIf pviewQuelle And Not pviewQuelle2 Then
            tlpAllgemein.SetCellPosition(lblHerausgabe, New TableLayoutPanelCellPosition(0, row_allgemein))
            tlpAllgemein.SetCellPosition(txtHerausgabe, New TableLayoutPanelCellPosition(1, row_allgemein))
            tlpAllgemein.SetColumnSpan(txtHerausgabe, 3)
            lblVerwendung.Margin = New Padding(12, 0, 0, 0)
            row_allgemein += 1
        ElseIf pviewQuelle2 And Not pviewQuelle Then
            tlpAllgemein.SetCellPosition(lblVerwendung, New TableLayoutPanelCellPosition(0, row_allgemein))
            tlpAllgemein.SetCellPosition(txtVerwendung, New TableLayoutPanelCellPosition(1, row_allgemein))
            tlpAllgemein.SetColumnSpan(txtVerwendung, 3)
            lblVerwendung.Margin = New Padding(3, 0, 0, 0)
            row_allgemein += 1
        End If

        '2.) Ort
        Dim row_ort As Integer = 1
        txtSynonymeNummer.Visible = Optionen.ViewControlSettingsGroup.IsSynonymeNummer
        lblSynonymeNummer.Visible = Optionen.ViewControlSettingsGroup.IsSynonymeNummer
        If Optionen.ViewControlSettingsGroup.IsSynonymeNummer Then
            tlpOrt.SetCellPosition(lblSynonymeNummer, New TableLayoutPanelCellPosition(0, row_ort))
            tlpOrt.SetCellPosition(txtSynonymeNummer, New TableLayoutPanelCellPosition(1, row_ort))
            row_ort += 1
        End If

        ' The grid/coordinate rows and the tolerance row are always shown, so the location panel
        ' has at least three rows after the optional synonym row.
        tlpOrt.SetCellPosition(lblMTB, New TableLayoutPanelCellPosition(0, row_ort))
        tlpOrt.SetCellPosition(txtMTB, New TableLayoutPanelCellPosition(1, row_ort))
        tlpOrt.SetCellPosition(lblX, New TableLayoutPanelCellPosition(2, row_ort))
        tlpOrt.SetCellPosition(txtX, New TableLayoutPanelCellPosition(3, row_ort))
        row_ort += 1

        tlpOrt.SetCellPosition(lblLAEA, New TableLayoutPanelCellPosition(0, row_ort))
        tlpOrt.SetCellPosition(txtLAEA, New TableLayoutPanelCellPosition(1, row_ort))
        tlpOrt.SetCellPosition(lblY, New TableLayoutPanelCellPosition(2, row_ort))
        tlpOrt.SetCellPosition(txtY, New TableLayoutPanelCellPosition(3, row_ort))
        row_ort += 1

        tlpOrt.SetCellPosition(lblToleranz, New TableLayoutPanelCellPosition(0, row_ort))
        tlpOrt.SetCellPosition(txtToleranz, New TableLayoutPanelCellPosition(1, row_ort))
        row_ort += 1


        ' Shape information is shown only if the option is set and the application can provide
        ' shape info at all. Its label caption is taken from the application in every case.
        Dim pviewShapeInfo As Boolean = Optionen.ViewControlSettingsGroup.IsShapeInformationen
        If pviewShapeInfo Then
            pviewShapeInfo = _App.ShapeInfo.CanGetShapeInfo
        End If
        txtRegion.Visible = Optionen.ViewControlSettingsGroup.IsRegion
        lblRegion.Visible = Optionen.ViewControlSettingsGroup.IsRegion
        txtShapeInfo.Visible = pviewShapeInfo
        lblShapeInfo.Visible = pviewShapeInfo
        lblShapeInfo.Text = _App.ShapeInfo.ShapeInfoFieldCaption

        ' Region and shape info are paired in one row using the same three cases as the general
        ' panel.
        If Optionen.ViewControlSettingsGroup.IsRegion And pviewShapeInfo Then
            tlpOrt.SetCellPosition(lblRegion, New TableLayoutPanelCellPosition(0, row_ort))
            tlpOrt.SetCellPosition(txtRegion, New TableLayoutPanelCellPosition(1, row_ort))
            tlpOrt.SetCellPosition(lblShapeInfo, New TableLayoutPanelCellPosition(2, row_ort))
            tlpOrt.SetCellPosition(txtShapeInfo, New TableLayoutPanelCellPosition(3, row_ort))
            tlpOrt.SetColumnSpan(txtRegion, 1)
            tlpOrt.SetColumnSpan(txtShapeInfo, 1)
            lblShapeInfo.Margin = New Padding(12, 0, 0, 0)
            row_ort += 1
        ElseIf Optionen.ViewControlSettingsGroup.IsRegion And Not pviewShapeInfo Then
            tlpOrt.SetCellPosition(lblRegion, New TableLayoutPanelCellPosition(0, row_ort))
            tlpOrt.SetCellPosition(txtRegion, New TableLayoutPanelCellPosition(1, row_ort))
            tlpOrt.SetColumnSpan(txtRegion, 3)
            lblShapeInfo.Margin = New Padding(12, 0, 0, 0)
            row_ort += 1
        ElseIf pviewShapeInfo And Not Optionen.ViewControlSettingsGroup.IsRegion Then
            tlpOrt.SetCellPosition(lblShapeInfo, New TableLayoutPanelCellPosition(0, row_ort))
            tlpOrt.SetCellPosition(txtShapeInfo, New TableLayoutPanelCellPosition(1, row_ort))
            tlpOrt.SetColumnSpan(txtShapeInfo, 3)
            lblShapeInfo.Margin = New Padding(3, 0, 0, 0)
            row_ort += 1
        End If

        txtHoehe.Visible = Optionen.ViewControlSettingsGroup.IsHoehe
        lblHoehe.Visible = Optionen.ViewControlSettingsGroup.IsHoehe
        If Optionen.ViewControlSettingsGroup.IsHoehe Then
            tlpOrt.SetCellPosition(lblHoehe, New TableLayoutPanelCellPosition(0, row_ort))
            tlpOrt.SetCellPosition(txtHoehe, New TableLayoutPanelCellPosition(1, row_ort))
            row_ort += 1
        End If

        txtBiotop.Visible = Optionen.ViewControlSettingsGroup.IsBiotop
        lblBiotop.Visible = Optionen.ViewControlSettingsGroup.IsBiotop
        If Optionen.ViewControlSettingsGroup.IsBiotop Then
            tlpOrt.SetCellPosition(lblBiotop, New TableLayoutPanelCellPosition(0, row_ort))
            tlpOrt.SetCellPosition(txtBiotop, New TableLayoutPanelCellPosition(1, row_ort))
            row_ort += 1
        End If

        ' The container's first row is sized for the panel with more rows, at 24 per row plus 57.
        ' For example, 6 general rows and 8 location rows give 8 × 24 + 57 = 249.
        If row_allgemein < row_ort Then
            tlpContainer.RowStyles(0).Height = row_ort * 24 + 57
        Else
            tlpContainer.RowStyles(0).Height = row_allgemein * 24 + 57
        End If

        ' Both panels resume before the control itself, and ResumeLayout(True) then performs the
        ' pending layout at once.
        tlpAllgemein.ResumeLayout()
        tlpOrt.ResumeLayout()

        Me.ResumeLayout(True)

    End Sub

End Class
