' Event handlers for the Monitoring control's Allgemein section. A header button opens a context
' menu, and the Opening handler recalculates each item's enabled, visible and checked state from
' the loaded observation, GUID_Ort, the application type, the active add-in and the Optionen
' display flags. Toolbar buttons delegate to the control's own map, raster, location-search and
' coordinate routines. Both embedded sub-controls, Monitoring_Wolf_Allgemein and
' Monitoring_Fischotter_Allgemein, share one handler per event. Each shared handler finds the
' source by comparing the Sender reference with specific child fields of either sub-control.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

Partial Public Class Monitoring
    Inherits System.Windows.Forms.UserControl

    Private Sub cmdAllgemeinMenu_Click(sender As Object, e As EventArgs) Handles cmdAllgemeinMenu.Click
        ' The anchor is built from the header's Left, Top and Width and then converted with the
        ' header's own PointToScreen. For example, Left=10, Width=200 and Top=0 give (205, 24)
        ' before conversion.
        Dim C As Point = New Point(Me.HeaderAllgemein.Left + Me.HeaderAllgemein.Width - 5, Me.HeaderAllgemein.Top + 24)
        C = HeaderAllgemein.PointToScreen(C)
        ' BelowLeft opens the menu downward, extending to the left of the anchor, so it hangs from
        ' the header's right end rather than running past it.
        _ContextMenu_Allgemein.Show(C, ToolStripDropDownDirection.BelowLeft)
    End Sub

    ''' <summary>
    ''' Runs on every opening, so the items always reflect the current observation and options.
    ''' Items are looked up by their key, which is the ToString of each menu constant. A key with no
    ''' matching item returns Nothing, and setting its Enabled then throws a NullReferenceException.
    ''' </summary>
    Private Sub _ContextMenu_Allgemein_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_Allgemein.Opening
        Dim Menuitem As ToolStripMenuItem
        Dim SubMenuItem As ToolStripMenuItem
        Dim bolEnabled As Boolean

        ' The three create entries are enabled only when an observation is loaded and its
        ' GUID_Daten is blank after trimming. With no _Beobachtung they stay disabled.
        bolEnabled = False
        If Not _Beobachtung Is Nothing Then
            If _Beobachtung.GUID_Daten.Trim = "" Then bolEnabled = True
        End If
        _ContextMenu_Allgemein.Items(cMenu_Allgemein_CreateBeobachter.ToString).Enabled = bolEnabled
        _ContextMenu_Allgemein.Items(cMenu_Allgemein_CreateSammlung.ToString).Enabled = bolEnabled
        _ContextMenu_Allgemein.Items(cMenu_Allgemein_CreateHerkunft.ToString).Enabled = bolEnabled
        ' Clear and edit need a set GUID_Ort, while save needs it empty, so exactly one of these
        ' two groups is usable at any time.
        _ContextMenu_Allgemein.Items(cMenu_Allgemein_ClearOrt.ToString).Enabled = Not BaseClasses.clsGlobalFunctions.GUID_Empty(Me.GUID_Ort)
        _ContextMenu_Allgemein.Items(cMenu_Allgemein_EditOrt.ToString).Enabled = Not BaseClasses.clsGlobalFunctions.GUID_Empty(Me.GUID_Ort)
        _ContextMenu_Allgemein.Items(cMenu_Allgemein_SaveOrt.ToString).Enabled = BaseClasses.clsGlobalFunctions.GUID_Empty(Me.GUID_Ort)

        ' The copy entry and its separator are shown only for application types that come after
        ' Docs in the enum's numeric order.
        _ContextMenu_Allgemein.Items(cMenu_Allgemein_Copy.ToString).Visible = _App.Version.AppType > clsEnums.eAppType.Docs
        _ContextMenu_Allgemein.Items(cMenu_Allgemein_CopySeperator.ToString).Visible = _App.Version.AppType > clsEnums.eAppType.Docs

        ' CType of Nothing yields Nothing, so the whole block is skipped when there is no Fields
        ' item. An item of another ToolStrip type would instead throw an InvalidCastException.
        SubMenuItem = CType(_ContextMenu_Allgemein.Items(cMenu_Allgemein_Fields.ToString), ToolStripMenuItem)
        If SubMenuItem IsNot Nothing Then

            bolEnabled = ID_AddIn <> clsEnums.eAddInType.Fischotter_Monitoring
            ' The sub-items are not null-checked. Any constant without a matching drop-down item
            ' throws here, or at one of the later lookups.
            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Bestimmer.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsBestimmer
            Menuitem.Visible = bolEnabled

            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_WeitereBeobachter.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsWeitereBeobachter
            Menuitem.Visible = bolEnabled

            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Sammlung.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsSammlung
            Menuitem.Visible = bolEnabled

            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Quelle.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsQuelle
            Menuitem.Visible = bolEnabled

            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Herkunft.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsHerkunft
            Menuitem.Visible = bolEnabled
            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Herausgabe.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsHerausgabe
            Menuitem.Visible = bolEnabled

            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Verwendung.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsVerwendung
            Menuitem.Visible = bolEnabled
            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Koordinaten.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsKoordinaten
            Menuitem.Visible = bolEnabled

            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Territorium.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsTerritorium
            Menuitem.Visible = bolEnabled

            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Aktenzeichen.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsAktenzeichen
            Menuitem.Visible = bolEnabled

            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Shape_Info.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsShapeInformationen
            Menuitem.Visible = bolEnabled

            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Qualitaet.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsQualitaet
            Menuitem.Visible = bolEnabled

            ' The Fischotter checkmarks read the same ViewControlSettingsWolf flags as the Wolf
            ' entries, so both sets always show identical checked states.
            bolEnabled = ID_AddIn = clsEnums.eAddInType.Fischotter_Monitoring
            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Bestimmer.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsBestimmer
            Menuitem.Visible = bolEnabled

            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_WeitereBeobachter.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsWeitereBeobachter
            Menuitem.Visible = bolEnabled

            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Sammlung.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsSammlung
            Menuitem.Visible = bolEnabled

            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Quelle.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsQuelle
            Menuitem.Visible = bolEnabled

            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Herkunft.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsHerkunft
            Menuitem.Visible = bolEnabled
            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Herausgabe.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsHerausgabe
            Menuitem.Visible = bolEnabled

            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Verwendung.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsVerwendung
            Menuitem.Visible = bolEnabled
            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Koordinaten.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsKoordinaten
            Menuitem.Visible = bolEnabled
            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Shape_Info.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsShapeInformationen
            Menuitem.Visible = bolEnabled

            Menuitem = CType(SubMenuItem.DropDownItems(clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Qualitaet.ToString), ToolStripMenuItem)
            Menuitem.Checked = Optionen.ViewControlSettingsWolf.IsQualitaet
            Menuitem.Visible = bolEnabled
        End If
    End Sub

    Private Sub cmdShowInMap_Click(sender As Object, e As EventArgs) Handles cmdShowInMap.Click
        ShowInMap()
    End Sub

    Private Sub cmdRasterAssi_Click(sender As Object, e As EventArgs) Handles cmdRasterAssi.Click
        ShowRasterAssistent()
    End Sub

    Private Sub cmdSearchOrt_Click(sender As Object, e As EventArgs) Handles cmdSearchOrt.Click
        SearchOrt()
    End Sub

    ''' <summary>
    ''' Both sub-controls raise this event, and the branch is chosen by reference identity with
    ''' Sender. Only the Wolf sub-control's Erstbewertung field triggers the copy below, and a month
    ''' change in either sub-control refreshes the buttons.
    ''' </summary>
    Private Sub Monitoring_Wolf_Allgemein_ValueChanged(ByVal Sender As Object) Handles Monitoring_Wolf_Allgemein.ValueChanged, Monitoring_Fischotter_Allgemein.ValueChanged
        If Sender Is Monitoring_Wolf_Allgemein.txtNachweissicherheit_Erstbewertung Then
            ' The observation is checked before its ID_Nachweissicherheit is read, because this
            ' event can fire while no observation is loaded.
            If _Beobachtung Is Nothing Then Exit Sub
            ' The first assessment is mirrored into Nachweissicherheit only while the stored
            ' ID_Nachweissicherheit is 0. Once the record holds a nonzero value, later edits to
            ' the first assessment no longer overwrite that field.
            If _Beobachtung.ID_Nachweissicherheit = 0 Then
                Monitoring_Wolf_Allgemein.txtNachweissicherheit.Value = Monitoring_Wolf_Allgemein.txtNachweissicherheit_Erstbewertung.Value
            End If
        ElseIf Sender Is Monitoring_Wolf_Allgemein.txtMonat Then
            ' The month value feeds into the button state, so the buttons are recalculated right
            ' after it changes.
            RefreshButtons()
        ElseIf Sender Is Monitoring_Fischotter_Allgemein.txtMonat Then
            RefreshButtons()
        End If
    End Sub

    ''' <summary>
    ''' Only the Return key in either sub-control's location field is handled, and other keys and
    ''' fields fall through with no effect.
    ''' </summary>
    Private Sub Monitoring_Wolf_Allgemein_ControlKeyDown(ByVal Sender As Object, ByVal e As KeyEventArgs) Handles Monitoring_Wolf_Allgemein.ControlKeyDown, Monitoring_Fischotter_Allgemein.ControlKeyDown
        If Sender Is Monitoring_Wolf_Allgemein.txtOrtsbezeichnung Then
            Select Case e.KeyCode
                Case Keys.Return
                    ' Return starts the location search only when the field is blank after
                    ' trimming. If the field holds text, Return does nothing here.
                    If Monitoring_Wolf_Allgemein.txtOrtsbezeichnung.Value.Trim = "" Then SearchOrt()
            End Select
        ElseIf Sender Is Monitoring_Fischotter_Allgemein.txtOrtsbezeichnung Then
            Select Case e.KeyCode
                Case Keys.Return
                    If Monitoring_Fischotter_Allgemein.txtOrtsbezeichnung.Value.Trim = "" Then SearchOrt()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Unlike Return, the field's button starts the search whatever the field contains.
    ''' </summary>
    Private Sub Monitoring_Wolf_Allgemein_ButtonClick(ByVal Sender As Object) Handles Monitoring_Wolf_Allgemein.ButtonClick, Monitoring_Fischotter_Allgemein.ButtonClick
        If Sender Is Monitoring_Wolf_Allgemein.txtOrtsbezeichnung Then
            SearchOrt()
        ElseIf Sender Is Monitoring_Fischotter_Allgemein.txtOrtsbezeichnung Then
            SearchOrt()
        End If
    End Sub

    ''' <summary>
    ''' Either sub-control can request a splitter position, which is applied directly to
    ''' SplitterMain without any clamping here. SplitContainer throws if the value is outside its
    ''' allowed range.
    ''' </summary>
    Private Sub Monitoring_Wolf_Allgemein_SetSplitterDistance(ByVal SplitterDistance As Integer) Handles Monitoring_Wolf_Allgemein.SetSplitterDistance, Monitoring_Fischotter_Allgemein.SetSplitterDistance
        SplitterMain.SplitterDistance = SplitterDistance
    End Sub

    ''' <summary>
    ''' The coordinate-code button follows the same pattern as the other toolbar buttons and only
    ''' delegates to ShowCoordsCode.
    ''' </summary>
    Private Sub cmdCoordsCode_Click(sender As Object, e As EventArgs) Handles cmdCoordsCode.Click
        ShowCoordsCode()
    End Sub

End Class
