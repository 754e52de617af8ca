' Routes module selection in the shortcut bar's navigator to the hosting form, and passes map and
' layer events from child controls outward. Navigator item keys are the integer text of eModule
' values. The changing handler lets subscribers veto a switch through the ByRef bCancel. The
' changed handler updates the header, records the last shortcut for some modules and sets the
' enabled state of buttons from the user group. CheckButtons shows or hides items using the same
' keys, and _DisableSelectionEvents mutes both outward selection events.
Imports System.ComponentModel
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports System.Drawing

Partial Public Class ShortcutBar
    Inherits System.Windows.Forms.UserControl

#Region "Eigenschaften"

    ''' <summary>
    ''' The numeric values matter beyond ordering: each value's integer text is the navigator item
    ''' key, so Karte = 11 is looked up as "11" in CheckButtons and parsed back from "11" in the
    ''' changed handler. Renumbering a member breaks that mapping.
    ''' </summary>
    Public Enum eModule
        <Description("Kein Modul")> KeinModul = -1
        <Description("Browser")> Browser = 0
        <Description("Explorer")> Explorer = 1
        <Description("Stammdaten")> Stammdaten = 2
        <Description("Orte & Gebiete")> Orte = 3
        <Description("Räumliche Einheiten")> Regionen = 4
        <Description("Eingabe")> Eingabe = 5
        <Description("Gruppenansicht")> Gruppenansicht = 6
        <Description("Korrekturelemente")> KorrekturElemente = 7
        <Description("BatBase")> BatBase = 8
        <Description("BirdBase")> BirdBase = 9
        <Description("Liste")> Liste = 10
        <Description("Karte")> Karte = 11
        <Description("Kartenexport")> ExportMap = 12
        <Description("WebTile-Karte")> WebTileKarte = 13
        <Description("Auswertung")> Auswertung = 14
        <Description("Etiketten")> Etiketten = 15
        <Description("Erweiterungen")> Erweiterungen = 16
        <Description("Fischkataster")> Fischkataster = 17
        <Description("Monitoring Wolf")> MonitoringWolf = 18
        <Description("FFH-Monitoring")> FFHMonitoring = 19
        <Description("Bilder & Dokumente")> FileManager = 20
        <Description("Briefe")> Briefe = 21
        <Description("Importe")> Importe = 22
        <Description("Import Bewegungsdaten")> ImportBirdBase = 23
        <Description("Referenzlistenpflege")> ReferenzPflege = 24
        <Description("Fortschritt")> Fortschritt = 25
    End Enum

    ''' <summary>
    ''' Identifies which context menu the host should open when ShowContextMenu is raised. Values
    ''' start at 1, so no member has the value zero.
    ''' </summary>
    Public Enum eShortcutBarContextMenu
        Stammdaten = 1
        BatBaseAktionenBeringung = 2
        BatBaseAktionenWiederfund = 3
        MonitoringWolfNeueBeobachtung = 4
    End Enum

    Public Delegate Sub EingabeAddNewEventHandler(ByVal ID_Kategorie As Integer, ByVal ID_Gruppe As Integer, ByVal ID_SpezielleGruppe As Integer)
    Public Delegate Sub GruppeAddNewEventHandler()
    Public Delegate Sub Layer_ChangePositionEventHandler(ByVal LayerKey As String, ByVal NewPosition As Integer)
    Public Delegate Sub Layer_OpenPropertiesEventHandler(ByVal LayerKey As String)
    Public Delegate Sub Layer_RemoveEventHandler(ByVal LayerKeys As List(Of String))
    Public Delegate Sub Layer_SelectedLayerChangedEventHandler()
    Public Delegate Sub Layer_SetVisibleEventHandler(ByVal LayerKeys As List(Of String), ByVal NewVisibleStatus As Boolean)
    Public Delegate Sub Layer_ShowTableEventHandler(ByVal LayerKey As String)
    Public Delegate Sub Layer_ZoomEventHandler(ByVal LayerKey As String)
    Public Delegate Sub MenuClickedExEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub NavigateURLEventHandler(ByVal sURL As String)
    Public Delegate Sub RefreshStatusBarEventHandler(ByVal sStatusText As String)
    ''' <summary>
    ''' bCancel is passed ByRef so a subscriber can set it to True. The changed handler then stops
    ''' before recording the last shortcut and before updating button states.
    ''' </summary>
    Public Delegate Sub SelectedChangedEventHandler(ByVal nPage As ShortcutBar.eModule, ByRef bCancel As Boolean)
    ''' <summary>
    ''' Raised before the navigator switches pages. Setting bCancel to True is handed back to the
    ''' navigator's SelectedItemChanging event through the same ByRef argument.
    ''' </summary>
    Public Delegate Sub SelectedChangingEventHandler(ByVal nNewPage As ShortcutBar.eModule, ByRef bCancel As Boolean)
    Public Delegate Sub ShowContextMenuEventHandler(ByVal nMenu As ShortcutBar.eShortcutBarContextMenu, ByVal X As Integer, ByVal Y As Integer)
    Public Delegate Sub ShowInMapEventHandler(ByVal ExportModus As clsEnums.eDataSourceMode, ByVal ZielModul As ShortcutBar.eModule, ByVal LayerName As String, ByVal Color As NORNERIO.Standard.RessourcenFiles.eFundpunkte, ByVal GisColor As System.Drawing.Color, ByVal nSize As Integer)

#End Region

#Region "Eigenschaften"

#End Region

    ''' <summary>
    ''' Runs after the navigator has switched. It converts the key back to eModule, shows that
    ''' module's description as the header and lets subscribers cancel. It then updates
    ''' _LastShortcut, the StammdatenTools visibility and the enabled state of the data buttons.
    ''' </summary>
    Private Sub Navigator_SelectedItemChanged() Handles Navigator.SelectedItemChanged

        Dim eNewModul As eModule
        Dim bCancel As Boolean = False

        ' A blank key means no module item is selected. Leaving here keeps CInt from throwing on
        ' an empty string.
        If Navigator.SelectedItemKey.Trim = "" Then Exit Sub

        ' The key is expected to be numeric text, for example "5", which gives eModule.Eingabe.
        eNewModul = CInt(Navigator.SelectedItemKey)
        ' The header is set before subscribers are asked, so it shows the new module even if a
        ' subscriber cancels below.
        Navigator.HeaderDescription = Get_ModulDescription(eNewModul)

        ' While _DisableSelectionEvents is set, no event is raised and bCancel stays False, so the
        ' updates below always run.
        If Not _DisableSelectionEvents Then RaiseEvent SelectedChanged(eNewModul, bCancel)

        If bCancel Then Exit Sub

        ' Only the modules with an assignment become _LastShortcut. Selecting any other module,
        ' for example Stammdaten (2), keeps the earlier value. Modules with no Case at all, such
        ' as Briefe or Fortschritt, behave the same way.
        Select Case eNewModul
            Case eModule.Browser : _LastShortcut = eNewModul
            Case eModule.Eingabe : _LastShortcut = eNewModul
            Case eModule.Gruppenansicht : _LastShortcut = eNewModul
            Case eModule.Liste : _LastShortcut = eNewModul
            Case eModule.Karte : _LastShortcut = eNewModul
            Case eModule.WebTileKarte : _LastShortcut = eNewModul
            Case eModule.Erweiterungen : _LastShortcut = eNewModul
            Case eModule.MonitoringWolf : _LastShortcut = eNewModul
            Case eModule.Fischkataster : _LastShortcut = eNewModul
            Case eModule.FFHMonitoring : _LastShortcut = eNewModul
            Case eModule.ReferenzPflege

            Case eModule.Stammdaten

            Case eModule.Explorer
            Case eModule.Orte
            Case eModule.BatBase
            Case eModule.BirdBase
            Case eModule.Auswertung
            Case eModule.Etiketten
            Case eModule.Regionen
            Case eModule.FileManager
            Case eModule.Importe
            Case eModule.ImportBirdBase
            Case eModule.ExportMap
            Case eModule.KorrekturElemente
        End Select

        ' StammdatenTools visibility changes only when Stammdaten is selected. It needs both the
        ' edit right and the BatBase module option. On any other module the previous visibility is
        ' kept.
        If eNewModul = eModule.Stammdaten Then
            If _KryptonDropButtons.ContainsKey(eMenuConstants.StammdatenTools.ToString) Then _KryptonDropButtons(eMenuConstants.StammdatenTools.ToString).Visible = _App.UserRights.AllowEditBatBaseOrte AndAlso _App.Optionen.AddInSettings.IsShowModul_BatBase
        Else
        End If

        ' Every button is looked up by its eMenuConstants name, and ContainsKey skips buttons that
        ' were never created. Both branches set the same six buttons, so each selection leaves all
        ' of them in a known state whatever the module.
        If Application.User.UserGroup = eUserGroup.Benutzerverwaltung_0 Then
            'Zugangsberechtigung deaktivieren
            If _KryptonDropButtons.ContainsKey(eMenuConstants.AnsichtBatBase.ToString) Then _KryptonDropButtons(eMenuConstants.AnsichtBatBase.ToString).Enabled = False
            If _KryptonDropButtons.ContainsKey(eMenuConstants.NeuDatensatz.ToString) Then _KryptonDropButtons(eMenuConstants.NeuDatensatz.ToString).Enabled = False
            If _KryptonButtons.ContainsKey(eMenuConstants.Speichern.ToString) Then _KryptonButtons(eMenuConstants.Speichern.ToString).Enabled = False
            If _KryptonButtons.ContainsKey(eMenuConstants.EDV_Getrennt.ToString) Then _KryptonButtons(eMenuConstants.EDV_Getrennt.ToString).Enabled = False
            If _KryptonDropButtons.ContainsKey(eMenuConstants.GebietHeruntladen.ToString) Then _KryptonDropButtons(eMenuConstants.GebietHeruntladen.ToString).Enabled = False
            ' Only Enabled is set here. Visibility of this button is handled separately above and
            ' only for Stammdaten.
            If _KryptonDropButtons.ContainsKey(eMenuConstants.StammdatenTools.ToString) Then _KryptonDropButtons(eMenuConstants.StammdatenTools.ToString).Enabled = False
        Else
            'Zugangsberechtigung aktivieren
            If _KryptonDropButtons.ContainsKey(eMenuConstants.AnsichtBatBase.ToString) Then _KryptonDropButtons(eMenuConstants.AnsichtBatBase.ToString).Enabled = True
            If _KryptonDropButtons.ContainsKey(eMenuConstants.NeuDatensatz.ToString) Then _KryptonDropButtons(eMenuConstants.NeuDatensatz.ToString).Enabled = True
            If _KryptonButtons.ContainsKey(eMenuConstants.Speichern.ToString) Then _KryptonButtons(eMenuConstants.Speichern.ToString).Enabled = True
            If _KryptonButtons.ContainsKey(eMenuConstants.EDV_Getrennt.ToString) Then _KryptonButtons(eMenuConstants.EDV_Getrennt.ToString).Enabled = True
            If _KryptonDropButtons.ContainsKey(eMenuConstants.GebietHeruntladen.ToString) Then _KryptonDropButtons(eMenuConstants.GebietHeruntladen.ToString).Enabled = True
            If _KryptonDropButtons.ContainsKey(eMenuConstants.StammdatenTools.ToString) Then _KryptonDropButtons(eMenuConstants.StammdatenTools.ToString).Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Forwards the navigator's pending switch to SelectedChanging and converts the key to eModule.
    ''' Any cancel from a subscriber returns to the navigator through bCancel.
    ''' </summary>
    Private Sub Navigator_SelectedItemChanging(ByVal NewSelectedKey As String, ByRef bCancel As Boolean) Handles Navigator.SelectedItemChanging

        ' NewSelectedKey must be the integer text of an eModule value. CInt throws on an empty or
        ' non-numeric key, so an empty or blank key is skipped as in the changed handler.
        If NewSelectedKey Is Nothing OrElse NewSelectedKey.Trim = "" Then Exit Sub
        ' When events are disabled, bCancel stays unchanged and the switch goes ahead.
        If Not _DisableSelectionEvents Then RaiseEvent SelectedChanging(CInt(NewSelectedKey), bCancel)

    End Sub

    ''' <summary>
    ''' Syncs navigator item visibility with Get_ModulVisible. Call it again whenever the inputs to
    ''' that function may have changed.
    ''' </summary>
    Public Sub CheckButtons()

        Dim newList As Array

        ' GetValues returns every eModule member, including KeinModul (-1). The For Each below
        ' converts each member to its Integer value.
        newList = [Enum].GetValues(GetType(eModule))

        With Navigator
            ' nType.ToString gives the integer text, for example "12" for ExportMap, which is the
            ' same key format the selection handlers parse.
            For Each nType As Integer In newList
                ' Only these fourteen modules have their visibility set. Items for all other
                ' modules keep whatever visibility they already had.
                Select Case nType
                    Case eModule.Eingabe : .ItemVisible(nType.ToString) = Get_ModulVisible(eModule.Eingabe)
                    Case eModule.Gruppenansicht : .ItemVisible(nType.ToString) = Get_ModulVisible(eModule.Gruppenansicht)
                    Case eModule.Karte : .ItemVisible(nType.ToString) = Get_ModulVisible(eModule.Karte)
                    Case eModule.WebTileKarte : .ItemVisible(nType.ToString) = Get_ModulVisible(eModule.WebTileKarte)
                    Case eModule.BatBase : .ItemVisible(nType.ToString) = Get_ModulVisible(eModule.BatBase)
                    Case eModule.BirdBase : .ItemVisible(nType.ToString) = Get_ModulVisible(eModule.BirdBase)
                    Case eModule.Erweiterungen : .ItemVisible(nType.ToString) = Get_ModulVisible(eModule.Erweiterungen)
                    Case eModule.MonitoringWolf : .ItemVisible(nType.ToString) = Get_ModulVisible(eModule.MonitoringWolf)
                    Case eModule.Fischkataster : .ItemVisible(nType.ToString) = Get_ModulVisible(eModule.Fischkataster)
                    Case eModule.FFHMonitoring : .ItemVisible(nType.ToString) = Get_ModulVisible(eModule.FFHMonitoring)
                    Case eModule.Orte : .ItemVisible(nType.ToString) = Get_ModulVisible(eModule.Orte)
                    Case eModule.ReferenzPflege : .ItemVisible(nType.ToString) = Get_ModulVisible(eModule.ReferenzPflege)
                    Case eModule.KorrekturElemente : .ItemVisible(nType.ToString) = Get_ModulVisible(eModule.KorrekturElemente)
                    Case eModule.ImportBirdBase : .ItemVisible(nType.ToString) = Get_ModulVisible(eModule.ImportBirdBase)
                End Select
            Next
        End With

        ' The design is redrawn once, after all ItemVisible changes, rather than once per item.
        Navigator.RefreshDesign()

    End Sub

    ''' <summary>
    ''' Passes the map export request from the shortcut bar buttons to the host unchanged. The
    ''' target module and drawing settings are chosen by the raiser, not here.
    ''' </summary>
    Private Sub _ShortcutBarButtons_ShowInMap(ByVal ExportModus As clsEnums.eDataSourceMode, ByVal ZielModul As eModule, ByVal LayerName As String, ByVal Color As NORNERIO.Standard.RessourcenFiles.eFundpunkte, ByVal GisColor As System.Drawing.Color, ByVal nSize As Integer) Handles _ShortcutBarButtons.ShowInMap
        RaiseEvent ShowInMap(ExportModus, ZielModul, LayerName, Color, GisColor, nSize)
    End Sub

    ''' <summary>
    ''' One handler serves both the Karte and the WebTileKarte layer controls. The forwarded event
    ''' does not say which control raised it, so subscribers must work from LayerKey alone.
    ''' </summary>
    Private Sub _MapLayersKarte_Layer_ChangePosition(LayerKey As String, NewPosition As Integer) Handles _MapLayersKarte.Layer_ChangePosition, _MapLayersWebTileKarte.Layer_ChangePosition
        RaiseEvent Layer_ChangePosition(LayerKey, NewPosition)
    End Sub

    Private Sub _MapLayersKarte_Layer_OpenProperties(LayerKey As String) Handles _MapLayersKarte.Layer_OpenProperties, _MapLayersWebTileKarte.Layer_OpenProperties
        RaiseEvent Layer_OpenProperties(LayerKey)
    End Sub

    ''' <summary>
    ''' LayerKeys is passed on as the same list object. A subscriber that changes it also changes
    ''' what the raising control sees.
    ''' </summary>
    Private Sub _MapLayersWebTileKarte_Layer_Remove(LayerKeys As List(Of String)) Handles _MapLayersKarte.Layer_Remove, _MapLayersWebTileKarte.Layer_Remove
        RaiseEvent Layer_Remove(LayerKeys)
    End Sub

    Private Sub _MapLayersKarte_Layer_SelectionChanged() Handles _MapLayersKarte.Layer_SelectionChanged, _MapLayersWebTileKarte.Layer_SelectionChanged
        RaiseEvent Layer_SelectedLayerChanged()
    End Sub

    ''' <summary>
    ''' Uses the same shared pattern as removal: one visibility flag is applied to every key in the
    ''' list.
    ''' </summary>
    Private Sub _MapLayersWebTileKarte_Layer_SetVisible(LayerKeys As List(Of String), NewVisibleStatus As Boolean) Handles _MapLayersKarte.Layer_SetVisible, _MapLayersWebTileKarte.Layer_SetVisible
        RaiseEvent Layer_SetVisible(LayerKeys, NewVisibleStatus)
    End Sub

    ''' <summary>
    ''' Only the WebTileKarte layer control is wired to this handler. The Karte layer control is not
    ''' connected to zoom here.
    ''' </summary>
    Private Sub _MapLayersWebTileKarte_Layer_Zoom(LayerKey As String) Handles _MapLayersWebTileKarte.Layer_Zoom
        RaiseEvent Layer_Zoom(LayerKey)
    End Sub

    ''' <summary>
    ''' As with zoom, only the WebTileKarte layer control can request a table view through this
    ''' handler.
    ''' </summary>
    Private Sub _MapLayersWebTileKarte_Layer_ShowTable(LayerKey As String) Handles _MapLayersWebTileKarte.Layer_ShowTable
        RaiseEvent Layer_ShowTable(LayerKey)
    End Sub

End Class
