' Builds and drives the module navigator of the shortcut bar. Init walks the eModule values once
' an application object is set, drops those ruled out by app type or admin settings, and adds a
' navigator item for each of the others with a caption, an icon, a visibility flag and a
' fixed-width panel of buttons. Item keys are the module's integer value as a string, which
' SelectedPage turns back into an eModule. Two optional map-layer controls, one for Karte and one
' for WebTileKarte, get the application object, the layer collection and the selected layer key
' through this class, and every member checks them for Nothing first.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls
Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Linq
Imports ComponentFactory.Krypton.Toolkit
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.TaskDialog

Partial Public Class ShortcutBar
    Inherits UserControl

    ''' <summary>
    ''' Starts as Browser and is exposed read-only through LastShortcut.
    ''' </summary>
    Private _LastShortcut As eModule = eModule.Browser
    ''' <summary>
    ''' Set by the SelectedPage setter while it changes the navigator's selection, so code that
    ''' reads the flag can tell a selection made in code from one made by the user.
    ''' </summary>
    Private _DisableSelectionEvents As Boolean = False
    ''' <summary>
    ''' Drop buttons kept by string key; only the declaration appears here.
    ''' </summary>
    Private _KryptonDropButtons As New Dictionary(Of String, KryptonDropButton)
    Private _KryptonButtons As New Dictionary(Of String, KryptonButton)
    ''' <summary>
    ''' Declared WithEvents so this class can handle the buttons control's events; it stays Nothing
    ''' until assigned, so the Application setter checks it before passing the application on.
    ''' </summary>
    Private WithEvents _ShortcutBarButtons As ShortcutBarButtons = Nothing
    ''' <summary>
    ''' Layer list for the Karte module; SelectedLayerKey and SetMapLayers do nothing for Karte
    ''' while this is Nothing.
    ''' </summary>
    Private WithEvents _MapLayersKarte As MapLayers = Nothing
    ''' <summary>
    ''' Layer list for the WebTileKarte module, guarded the same way as the Karte list.
    ''' </summary>
    Private WithEvents _MapLayersWebTileKarte As MapLayers = Nothing

    Public Event Layer_ShowTable As Layer_ShowTableEventHandler
    Public Event ShowInMap As ShowInMapEventHandler

    ''' <summary>
    ''' Maximum width in pixels of each module page panel. It is read only when the pages are built,
    ''' so changing it after Init has no effect on existing pages.
    ''' </summary>
    Public Property FixedWidth As Integer = 200

    ''' <summary>
    ''' Indexed by module and marked Default, so callers can write bar(eModule.Karte) for the
    ''' selected layer key of that module's layer list.
    ''' </summary>
    Default Public Property SelectedLayerKey(ByVal ZielModul As eModule) As String
        Get
            ' Only Karte and WebTileKarte own layer lists; any other module, or a list that does
            ' not exist yet, yields an empty string.
            Select Case ZielModul
                Case eModule.Karte
                    If _MapLayersKarte Is Nothing Then
                        Return ""
                    End If
                    Return _MapLayersKarte.SelectedLayer
                Case eModule.WebTileKarte
                    If _MapLayersWebTileKarte Is Nothing Then
                        Return ""
                    End If
                    Return _MapLayersWebTileKarte.SelectedLayer
            End Select
            Return ""
        End Get
        Set(ByVal value As String)
            ' Writes for other modules, or for a layer list that does not exist yet, are dropped
            ' without error.
            Select Case ZielModul
                Case eModule.Karte
                    If _MapLayersKarte Is Nothing Then
                        Exit Property
                    End If
                    _MapLayersKarte.SetSelectedLayer(value)
                Case eModule.WebTileKarte
                    If _MapLayersWebTileKarte Is Nothing Then
                        Exit Property
                    End If
                    _MapLayersWebTileKarte.SetSelectedLayer(value)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Maps the navigator's string key back to a module. For example the key "5" passes the number
    ''' test and is cast to the eModule with value 5, while Nothing or a non-numeric key yields
    ''' KeinModul.
    ''' </summary>
    Public Property SelectedPage() As eModule
        Get
            If Not Navigator.SelectedItemKey Is Nothing Then
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Navigator.SelectedItemKey) Then
                    Return CType(CInt(Navigator.SelectedItemKey), eModule)
                Else
                    Return eModule.KeinModul
                End If
            Else
                Return eModule.KeinModul
            End If
        End Get
        Set(ByVal value As eModule)
            ' The item is made visible before it is selected, so a page hidden by HidePane or by
            ' Get_ModulVisible can still be brought up. The flag is reset afterwards so later user
            ' selections are handled normally.
            _DisableSelectionEvents = True
            Navigator.ItemVisible(CInt(value).ToString) = True
            Navigator.SelectedItemKey = CInt(value).ToString
            _DisableSelectionEvents = False
        End Set
    End Property

    ''' <summary>
    ''' Returns the shared _App field that page creation reads version, options and user rights
    ''' from.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Nothing is ignored, so once set the application cannot be cleared through this
            ' property.
            If value Is Nothing Then
                Exit Property
            End If
            _App = value
            ' Passes the application on to whichever child controls already exist; controls
            ' created later do not receive it from this setter.
            If Not _ShortcutBarButtons Is Nothing Then
                _ShortcutBarButtons.Application = value
            End If
            If Not _MapLayersKarte Is Nothing Then
                _MapLayersKarte.Application = value
            End If
            If Not _MapLayersWebTileKarte Is Nothing Then
                _MapLayersWebTileKarte.Application = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sets the navigator's header caption, item height and minimum number of visible buttons. No
    ''' pages are added here, because page creation needs the application object and is left to
    ''' Init.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Navigator.HeaderText = "Modulauswahl"
        Navigator.ItemHeight = 33
        Navigator.MinVisibleButtons = 5
    End Sub

    ''' <summary>
    ''' Reads the DescriptionAttribute of an enum member through reflection. If the member has no
    ''' such attribute, its name is returned. If the value matches no declared member, ToString
    ''' gives the number, GetField finds no field, and the result is an empty string.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eModule) As String

        Dim FieldInfo As System.Reflection.FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If FieldInfo Is Nothing Then
            Return ""
        End If
        Dim attr() As System.ComponentModel.DescriptionAttribute = DirectCast(FieldInfo.GetCustomAttributes(GetType(System.ComponentModel.DescriptionAttribute), False), System.ComponentModel.DescriptionAttribute())
        If attr.Length > 0 Then
            Return attr(0).Description
        End If
        Return EnumConstant.ToString
    End Function

    ''' <summary>
    ''' Hides the module's item and redraws the navigator; the page stays in the navigator and can
    ''' be shown again through SelectedPage or ShowAllVisibleItems.
    ''' </summary>
    Public Sub HidePane(ByVal Shortcut As eModule)
        Navigator.ItemVisible(Shortcut) = False
        Navigator.RefreshDesign()
    End Sub

    ''' <summary>
    ''' Hands the layer collection to the module's layer list and redraws its grid.
    ''' Layer_SelectedLayerChanged is raised after the Select, so it fires for every call, including
    ''' calls for other modules or for a list that does not exist yet.
    ''' </summary>
    Public Sub SetMapLayers(ByVal Modul As eModule, ByRef value As clsMapLayers)
        Select Case Modul
            Case eModule.Karte
                If Not _MapLayersKarte Is Nothing Then
                    _MapLayersKarte.pm = value
                    _MapLayersKarte.RefreshGrid()
                End If
            Case eModule.WebTileKarte
                If Not _MapLayersWebTileKarte Is Nothing Then
                    _MapLayersWebTileKarte.pm = value
                    _MapLayersWebTileKarte.RefreshGrid()
                End If
        End Select
        RaiseEvent Layer_SelectedLayerChanged()
    End Sub

    ''' <summary>
    ''' Delegates to the navigator's ShowAllItems.
    ''' </summary>
    Public Sub ShowAllVisibleItems()
        Navigator.ShowAllItems()
    End Sub

    Public ReadOnly Property LastShortcut() As eModule
        Get
            Return _LastShortcut
        End Get
    End Property

    ''' <summary>
    ''' Builds one navigator page per enum value. It needs _App to be set, which Init checks before
    ''' calling it.
    ''' </summary>
    Private Sub Create_ModulPages()
        Dim Arr() As Integer = [Enum].GetValues(GetType(eModule))
        Dim Panel As PanelEx

        ' Values come from Enum.GetValues, so pages are added in ascending order of their enum
        ' values, and the keys follow that order.
        For Each Modul As Integer In Arr
            ' For the WetNet app type, the listed modules and the raw values 22 and 23 get no page
            ' at all. Erweiterungen, FFHMonitoring, FileManager and 21 are listed with no action,
            ' so they go on to the admin exclusion checks below.
            Select Case _App.Version.AppType
                Case clsEnums.eAppType.WetNet
                    Select Case Modul
                        Case eModule.Explorer
                            Continue For
                        Case eModule.Etiketten
                            Continue For
                        Case eModule.MonitoringWolf
                            Continue For
                        Case eModule.Fischkataster
                            Continue For
                        Case eModule.ReferenzPflege
                            Continue For
                        Case 22
                            Continue For
                        Case 23
                            Continue For
                        Case eModule.KorrekturElemente
                            Continue For
                        Case eModule.Erweiterungen
                        Case eModule.FFHMonitoring
                        Case eModule.FileManager
                        Case 21
                    End Select
            End Select
            ' Admin settings can remove a module completely. This differs from Get_ModulVisible,
            ' which only hides a page that still exists and can be shown later.
            Select Case Modul
                Case eModule.Explorer
                    If _App.Optionen.AdminSettings.ExcludeModul_Explorer Then
                        Continue For
                    End If
                Case eModule.BatBase
                    If _App.Optionen.AdminSettings.ExcludeModul_BatBase Then
                        Continue For
                    End If
                Case eModule.FileManager
                    If _App.Optionen.AdminSettings.ExcludeModul_BilderUndDokumente Then
                        Continue For
                    End If
                Case eModule.Erweiterungen
                    If _App.Optionen.AdminSettings.ExcludeModul_Erweiterungen Then
                        Continue For
                    End If
                Case eModule.Etiketten
                    If _App.Optionen.AdminSettings.ExcludeModul_Etikettendruck Then
                        Continue For
                    End If
                Case eModule.FFHMonitoring
                    If _App.Optionen.AdminSettings.ExcludeModul_FFHMonitoring Then
                        Continue For
                    End If
                Case eModule.Fischkataster
                    If _App.Optionen.AdminSettings.ExcludeModul_Fischkataster Then
                        Continue For
                    End If
                Case eModule.Karte
                    If _App.Optionen.AdminSettings.ExcludeModul_Karte Then
                        Continue For
                    End If
                Case eModule.ExportMap
                    If _App.Optionen.AdminSettings.ExcludeModul_Kartenexport Then
                        Continue For
                    End If
                Case eModule.KorrekturElemente
                    If _App.Optionen.AdminSettings.ExcludeModul_Korrekturliste Then
                        Continue For
                    End If
                Case eModule.MonitoringWolf
                    If _App.Optionen.AdminSettings.ExcludeModul_MonitoringWolf Then
                        Continue For
                    End If
                Case eModule.Regionen
                    If _App.Optionen.AdminSettings.ExcludeModul_RaeumlicheEinheiten Then
                        Continue For
                    End If
                Case eModule.ReferenzPflege
                    If _App.Optionen.AdminSettings.ExcludeModul_Referenzlistenpflege Then
                        Continue For
                    End If
            End Select

            ' The key is the integer value as a string, which the SelectedPage getter relies on.
            ' The caption gets a leading space, so a module without a name still gets an item with
            ' caption " ".
            Navigator.AddItem(Modul.ToString, String.Concat(" ", Get_ModulName(Modul)), Get_ModulImage(Modul))
            ' Panel and item visibility both come from Get_ModulVisible, so a page for a module
            ' hidden by default exists but starts out hidden.
            Navigator.Panel(Modul.ToString).Visible = Get_ModulVisible(Modul)
            Navigator.ItemVisible(Modul.ToString) = Get_ModulVisible(Modul)

            ' A height of 0 in MaximumSize leaves the height unlimited, so only the width is
            ' capped at FixedWidth while the panel fills its page.
            Panel = New PanelEx()
            Panel.BorderColor = Color.FromArgb(133, 158, 191)
            Panel.Padding = New Padding(1, 0, 1, 1)
            Panel.MaximumSize = New Size(FixedWidth, 0)
            Panel.Dock = DockStyle.Fill
            ' Fills the panel with the module's buttons before the panel is added to the page.
            Create_ModulPageButtons(Panel, Modul)
            Navigator.Panel(Modul.ToString).Controls.Add(Panel)
            Navigator.ItemMinHeight(Modul.ToString) = 240
        Next
        ' Selects the page with key "0", which is the page for enum value 0 if that page was
        ' created.
        Navigator.ShowAllItems()
        Navigator.SelectedItemKey = 0.ToString()
    End Sub

    ''' <summary>
    ''' Does nothing until Application has been set, so callers must assign the application first
    ''' and call Init afterwards.
    ''' </summary>
    Public Sub Init()
        If _App Is Nothing Then
            Exit Sub
        End If

        Create_ModulPages()

        ' Repeats the show-all and the selection of key "0" after the pages are built.
        Navigator.ShowAllItems()
        Navigator.SelectedItemKey = 0.ToString
    End Sub

    ''' <summary>
    ''' Picks a 16x16 icon for each module through the application's resource files. Modules not
    ''' listed here get the same icon as Erweiterungen, so this never leaves a module without an
    ''' image.
    ''' </summary>
    Private Function Get_ModulImage(ByVal Modul As eModule) As System.Drawing.Image
        Select Case Modul
            Case eModule.Browser
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Blue_16x16_Favoriten)
            Case eModule.Explorer
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Green_16x16_Holzkiste2)
            Case eModule.Eingabe
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Orange_16x16_Neue_Beobachtungen)
            Case eModule.Gruppenansicht
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Orange_16x16_Aendern_BatView)
            Case eModule.Liste
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Blue_16x16_Listvorlagen)
            Case eModule.Karte
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Blue_16x16_Kartenlayer)
            Case eModule.BatBase
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Green_16x16_Fledermaus3)
            Case eModule.BirdBase
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.BLUE_16x16_Vogel3)
            Case eModule.Orte
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Green_16x16_Orte)
            Case eModule.Stammdaten
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Blue_16x16_Datenbank)
            Case eModule.Erweiterungen
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Orange_16x16_Projekte)
            Case eModule.WebTileKarte
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Blue_16x16_Karte2)
            Case eModule.MonitoringWolf
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.BLUE_16x16_Wolfskopf)
            Case eModule.Fischkataster
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Green_16x16_Fisch)
            Case eModule.FFHMonitoring
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Orange_16x16_FFH)
            Case eModule.Auswertung
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Green_16x16_Auswertung)
            Case eModule.ExportMap
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Blue_16x16_Export)
            Case eModule.Etiketten
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.BLUE_16x16_Etiketten)
            Case eModule.ReferenzPflege
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Gruen_16x16_Pflege)
            Case eModule.Regionen
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Orange_16x16_Raum)
            Case eModule.FileManager
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Orange_16x16_Bild)
            Case eModule.Importe
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Orange_16x16_Excel)
            Case eModule.Briefe
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Blue_16x16_Mail)
            Case eModule.ImportBirdBase
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.BLUE_16x16_Bewegung)
            Case eModule.KorrekturElemente
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Orange_16x16_Achtung)
            Case eModule.Fortschritt
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Gruen_16x16_Neues_Demo)
            Case Else
                Return Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Orange_16x16_Projekte)
        End Select
    End Function
    ''' <summary>
    ''' Supplies the caption shown on the navigator item. Values not listed here, such as KeinModul,
    ''' return an empty string.
    ''' </summary>
    Public Function Get_ModulName(ByVal Modul As eModule) As String
        Select Case Modul
            Case eModule.Browser
                Return "Browser"
            Case eModule.Explorer
                Return "Explorer"
            Case eModule.Eingabe
                Return "Eingabe"
            Case eModule.Gruppenansicht
                Return "Gruppenansicht"
            Case eModule.Liste
                Return "Liste"
            Case eModule.Karte
                Return "Karte"
            Case eModule.BatBase
                Return "BatBase"
            Case eModule.BirdBase
                Return "BirdBase"
            Case eModule.Stammdaten
                Return "Stammdaten"
            Case eModule.Orte
                Return "Orte und Gebiete"
            Case eModule.FFHMonitoring
                Return "FFH-Monitoring"
            Case eModule.WebTileKarte
                Return "WebTile-Karte"
            Case eModule.Erweiterungen
                Return "Erweiterungen"
            Case eModule.Etiketten
                Return "Etikettendruck"
            Case eModule.Auswertung
                Return "Auswertung"
            Case eModule.MonitoringWolf
                Return "Monitoring Wolf"
            Case eModule.Fischkataster
                Return "Fischkataster"
            Case eModule.ReferenzPflege
                Return "Referenzlistenpflege"
            Case eModule.Regionen
                Return "Räumliche Einheiten"
            Case eModule.FileManager
                Return "Bilder und Dokumente"
            Case eModule.Briefe
                Return "Briefe"
            Case eModule.Importe
                Return "Importe"
            Case eModule.ImportBirdBase
                Return "Import Bewegungsdaten"
            Case eModule.ExportMap
                Return "Kartenexport"
            Case eModule.KorrekturElemente
                Return "Korrekturliste"
            Case eModule.Fortschritt
                Return "Fortschritt"
        End Select
        Return ""
    End Function
    ''' <summary>
    ''' Decides whether a created page starts out visible. Some modules are always shown, some are
    ''' always hidden, and most follow an add-in setting, with the BirdBase edition forcing several
    ''' of them off.
    ''' </summary>
    Public Function Get_ModulVisible(ByVal Modul As eModule) As Boolean
        Select Case Modul
            Case eModule.Browser
                Return True
            Case eModule.Explorer
                Return False
            Case eModule.Stammdaten
                Return False
            Case eModule.Orte
                ' Follows the add-in setting for every edition, with no edition check.
                Return _App.Optionen.AddInSettings.IsShowModul_OrteUndGebiete
            Case eModule.Eingabe
                ' The BirdBase edition always hides this page; other editions use the add-in
                ' setting.
                Select Case _App.Version.AppEdition
                    Case clsEnums.eAppEdition.BirdBase
                        Return False
                End Select
                Return _App.Optionen.AddInSettings.IsShowModul_Eingabe
            Case eModule.Gruppenansicht
                Select Case _App.Version.AppEdition
                    Case clsEnums.eAppEdition.BirdBase
                        Return False
                End Select
                Return _App.Optionen.AddInSettings.IsShowModul_Gruppenansicht
            Case eModule.Liste
                Return True
            Case eModule.Karte
                ' Both branches read the same setting, so Karte follows IsShowModul_Karte in every
                ' edition.
                Select Case _App.Version.AppEdition
                    Case clsEnums.eAppEdition.BirdBase
                        Return _App.Optionen.AddInSettings.IsShowModul_Karte
                    Case Else
                        Return _App.Optionen.AddInSettings.IsShowModul_Karte
                End Select
            Case eModule.Auswertung
                Return False
            Case eModule.ExportMap
                Return False
            Case eModule.Etiketten
                Return False
            Case eModule.WebTileKarte
                Return _App.Optionen.AddInSettings.IsShowModul_WebTileKarte
            Case eModule.BatBase
                Select Case _App.Version.AppEdition
                    Case clsEnums.eAppEdition.BirdBase
                        Return False
                End Select
                Return _App.Optionen.AddInSettings.IsShowModul_BatBase
            Case eModule.BirdBase
                ' Shown only in the BirdBase edition, the opposite of the BatBase rule just above.
                Return _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase
            Case eModule.Erweiterungen
                Select Case _App.Version.AppEdition
                    Case clsEnums.eAppEdition.BirdBase
                        Return False
                End Select
                Return _App.Optionen.AddInSettings.IsShowModul_Erweiterungen
            Case eModule.MonitoringWolf
                Select Case _App.Version.AppEdition
                    Case clsEnums.eAppEdition.BirdBase
                        Return False
                End Select
                Return _App.Optionen.AddInSettings.IsShowModul_MonitoringWolf
            Case eModule.Fischkataster
                Select Case _App.Version.AppEdition
                    Case clsEnums.eAppEdition.BirdBase
                        Return False
                End Select
                Return _App.Optionen.AddInSettings.IsShowModul_Fischkataster
            Case eModule.KorrekturElemente
                Return False
            Case eModule.FFHMonitoring
                Select Case _App.Version.AppEdition
                    Case clsEnums.eAppEdition.BirdBase
                        Return False
                End Select
                Return _App.Optionen.AddInSettings.IsShowModul_Monitoring
            Case eModule.ReferenzPflege
                ' This check is on the app type, not the edition: WetNet always hides the page.
                ' WetNet also skips ReferenzPflege in Create_ModulPages, so there this branch is
                ' not reached.
                Select Case _App.Version.AppType
                    Case clsEnums.eAppType.WetNet
                        Return False
                End Select
                Return _App.Optionen.AddInSettings.IsShowModul_TaxaPflege
            Case eModule.FileManager
                Return False
            Case eModule.Regionen
                Return False
            Case eModule.Importe
                Return False
            ' All three conditions must hold: BirdBase edition, BirdData app type, and the right
            ' to edit BirdBase places. Otherwise control leaves the Select and reaches the final
            ' Return False.
            Case eModule.ImportBirdBase ' Bewegungsdaten !
                Select Case _App.Version.AppEdition
                    Case clsEnums.eAppEdition.BirdBase
                        If _App.Version.AppType = clsEnums.eAppType.BirdData Then
                            If _App.UserRights.AllowEditBirdBaseOrte Then
                                Return True
                            End If
                        End If
                End Select
            Case eModule.Fortschritt
                Return False
        End Select
        ' Default for modules not listed and for ImportBirdBase when its conditions fail.
        Return False
    End Function
    ''' <summary>
    ''' Returns a short German task text per module; Eingabe and Gruppenansicht share one text, as
    ''' do BatBase and BirdBase. Modules not listed, such as Fortschritt, return an empty string.
    ''' </summary>
    Private Function Get_ModulDescription(ByVal Modul As eModule) As String
        Select Case Modul
            Case eModule.Browser
                Return "Favoriten"
            Case eModule.Explorer
                Return "Explorer"
            Case eModule.Eingabe
                Return "Neue Beobachtung anlegen"
            Case eModule.Gruppenansicht
                Return "Neue Beobachtung anlegen"
            Case eModule.Liste
                Return "Beobachtungen filtern"
            Case eModule.Karte
                Return "Kartenlayer"
            Case eModule.Stammdaten
                Return "Stammdaten"
            Case eModule.Orte
                Return "Orte und Gebiete"
            Case eModule.BatBase
                Return "Neue Beringung anlegen"
            Case eModule.BirdBase
                Return "Neue Beringung anlegen"
            Case eModule.FFHMonitoring
                Return "FFH-Monitoring"
            Case eModule.Erweiterungen
                Return "Erweiterung auswählen"
            Case eModule.Etiketten
                Return "Etikettendruck"
            Case eModule.Auswertung
                Return "Auswertungen"
            Case eModule.ExportMap
                Return "Kartenexport"
            Case eModule.MonitoringWolf
                Return "Monitoring Wolf"
            Case eModule.Fischkataster
                Return "Fischkataster"
            Case eModule.WebTileKarte
                Return "Kartenlayer"
            Case eModule.ReferenzPflege
                Return "Referenzlistenpflege"
            Case eModule.Regionen
                Return "Räumliche Einheiten"
            Case eModule.FileManager
                Return "Bilder und Dokumente"
            Case eModule.Importe
                Return "Importe verwalten"
            Case eModule.ImportBirdBase
                Return "Import Bewegungsdaten"
            Case eModule.KorrekturElemente
                Return "Korrekturliste"
        End Select
        Return ""
    End Function

End Class
