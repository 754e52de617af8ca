' A user control that lets the user pick a target map module, point colours, a point size and a
' layer, and then asks the host, through the ShowInMap event, to draw either the selected records
' or the current filter. Setting Application runs InitControl, which builds both context menus,
' fills the lists and restores saved choices; mode and target changes then run RefreshButtons,
' which shows the matching inputs and syncs the menu checks. Every choice is saved at once under
' cRegistryName and read back from there, so the registry, not a field, holds the current target
' module.
Imports ComponentFactory.Krypton.Toolkit
Imports DotSpatial.Symbology
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles


Public Class ShortcutBarButtons

    ''' <summary>
    ''' Registry section shared by every saved setting of this control: Zielmodul, Fundpunktfarbe,
    ''' FundpunktfarbeGIS and Fundpunktgroesse.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.ShortcutBarButtons"

    Public Enum eShortcutBarButtonsMode
        Karte = 1
    End Enum

    Private _App As BaseClasses.clsApplication = Nothing

    Private WithEvents _ContextMenu_Zielmodul As ContextMenuStrip = Nothing
    Private _ContextMenu_ExportModus As ContextMenuStrip = Nothing

    ''' <summary>
    ''' Karte is the only mode; RefreshButtons hides PanelKarte for any other value.
    ''' </summary>
    Private _ShortcutBarButtonsMode As eShortcutBarButtonsMode = eShortcutBarButtonsMode.Karte

    Private _MenuItem_Karte As ToolStripMenuItem = Nothing
    Private _MenuItem_Kartenexport As ToolStripMenuItem = Nothing
    Private _MenuItem_WebTileKarte As ToolStripMenuItem = Nothing

    ''' <summary>
    ''' Menu IDs are used as item keys (as strings) and as Tags (as numbers): RefreshButtons finds
    ''' items by the string and Menu_Clicked switches on the Tag, so each ID must stay unique across
    ''' both menus.
    ''' </summary>
    Private Const cMenu_Zielmodul_Karte As Integer = 100001
    Private Const cMenu_Zielmodul_WebTileKarte As Integer = 100003
    Private Const cMenu_Zielmodul_Kartenexport As Integer = 100004
    Private Const cMenu_ExportModus_Filter As Integer = 100006
    Private Const cMenu_ExportModus_Selected As Integer = 100007

    ''' <summary>
    ''' Raised only from Menu_Clicked. It carries the resolved target module, the colour list's item
    ''' key, the GIS colour and the size from PointSize.
    ''' </summary>
    Public Event ShowInMap(ExportModus As BaseClasses.clsEnums.eDataSourceMode, ZielModul As ShortcutBar.eModule, LayerName As String, Color As eFundpunkte, GisColor As Drawing.Color, nSize As Integer)


    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            ' A Nothing value is ignored, so an existing application is never cleared. Every
            ' non-Nothing assignment reruns InitControl and builds fresh menus.
            If value Is Nothing Then Exit Property
            _App = value
            InitControl()
        End Set
    End Property

    Public Property ShortcutBarButtonsMode As eShortcutBarButtonsMode
        Get
            Return _ShortcutBarButtonsMode
        End Get
        Set(value As eShortcutBarButtonsMode)
            _ShortcutBarButtonsMode = value
            RefreshButtons()
        End Set
    End Property

    Public Property Zielmodul As ShortcutBar.eModule
        Get
            If _App Is Nothing Then Return ShortcutBar.eModule.WebTileKarte
            ' Reads the registry on every call, so all readers see the last saved choice. A
            ' missing setting defaults to Karte.
            Dim ModulSetting As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Zielmodul", CInt(ShortcutBar.eModule.Karte).ToString)
            Select Case ModulSetting
                Case CInt(ShortcutBar.eModule.ExportMap).ToString
                    ' A saved module that admin settings exclude falls back to WebTileKarte. For
                    ' example, a saved Karte with ExcludeModul_Karte set reads as WebTileKarte
                    ' while the raw value stays stored. Unknown strings also give WebTileKarte.
                    If Application.Optionen.AdminSettings.ExcludeModul_Kartenexport Then Return ShortcutBar.eModule.WebTileKarte
                    Return ShortcutBar.eModule.ExportMap
                Case CInt(ShortcutBar.eModule.Karte).ToString
                    If Application.Optionen.AdminSettings.ExcludeModul_Karte Then Return ShortcutBar.eModule.WebTileKarte
                    Return ShortcutBar.eModule.Karte
                Case Else
                    Return ShortcutBar.eModule.WebTileKarte
            End Select
        End Get
        Set(value As ShortcutBar.eModule)
            If _App Is Nothing Then Exit Property
            ' Stores the requested module as given, even an excluded one. Only the getter applies
            ' the exclusions.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Zielmodul", CInt(value).ToString)
            RefreshButtons()
        End Set
    End Property

    Private ReadOnly Property LayerName As String
        Get
            ' The list holds only "Beobachtungen" (see InitControl), so this is always that value
            ' unless the list is changed elsewhere.
            Return cboLayerName.Value
        End Get
    End Property

    Public ReadOnly Property PointSize As Integer
        Get
            ' Only the WebTile target uses a chosen size; Karte and Kartenexport always get 10.
            ' For example, key "3" gives Sizes(3) = 14, and a key of 12 falls outside the table
            ' and is returned as 12.
            Select Case Zielmodul
                Case ShortcutBar.eModule.WebTileKarte
                    Select Case cboSize.Value
                        Case ""
                            Return 10
                        Case Else
                            ' The box value is the item key. It is mapped to the size shown for that item.
                            Dim nKey As Integer = CInt(cboSize.Value)
                            ' Must match the captions cboSize gets in RefreshButtons, item for
                            ' item.
                            Dim Sizes() As Integer = {8, 10, 12, 14, 16, 18, 20, 24, 28, 32, 36}
                            If nKey >= 0 AndAlso nKey < Sizes.Length Then Return Sizes(nKey)
                            Return nKey

                    End Select
            End Select
            Return 10
        End Get
    End Property

    Private Sub InitControl()
        ' Must run before ShortcutBarButtonsMode is set below: that setter calls RefreshButtons,
        ' which reads _ContextMenu_Zielmodul.Items and would fail on a Nothing menu.
        CreateContextMenu()
        Dim colorNr As Integer
        With cboColor
            .Clear()
            .IsSorted = False
            .EingabeToolTip = "Layerfarbe in Karte"
            .ButtonToolTip = "Layerfarbe in Karte"
            .AddItem(1001, "Blau (dunkel)", "", Nothing)
            .AddItem(1101, "Blau (hell)", "", Nothing)
            .AddItem(1301, "Grau (dunkel)", "", Nothing)
            .AddItem(1801, "Grau (hell)", "", Nothing)
            .AddItem(1401, "Grün", "", Nothing)
            .AddItem(1501, "Orange", "", Nothing)
            .AddItem(1601, "Rot (dunkel)", "", Nothing)
            .AddItem(1901, "Rot (hell)", "", Nothing)
            .AddItem(2001, "Sachsen-Grün", "", Nothing)
            .AddItem(1201, "Schwarz", "", Nothing)
            .AddItem(1701, "Violett", "", Nothing)
            .Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Fundpunktfarbe", eFundpunkte.A_Dark_Blue)
            ' A saved colour key that matches none of the listed eFundpunkte members is reset to
            ' A_Dark_Blue, so the list never keeps an unknown key.
            Select Case CInt(.Value)
                Case eFundpunkte.J_Black
                Case eFundpunkte.A_Dark_Blue
                Case eFundpunkte.E_Dark_Green
                Case eFundpunkte.C_Dark_Grey
                Case eFundpunkte.F_Dark_Orange
                Case eFundpunkte.G_Dark_Red
                Case eFundpunkte.K_Dark_Violett
                Case eFundpunkte.B_Light_Blue
                Case eFundpunkte.D_Light_Grey
                Case eFundpunkte.H_Light_Red
                Case eFundpunkte.I_Sachsen_Green
                Case Else
                    .Value = eFundpunkte.A_Dark_Blue
            End Select
        End With
        With cboLayerName
            .Clear()
            .AddItem("Beobachtungen", "Beobachtungen", "", Nothing)
            .Value = "Beobachtungen"
        End With
        ' Both this and the next assignment call RefreshButtons, so the inputs are laid out twice
        ' during initialisation.
        ShortcutBarButtonsMode = eShortcutBarButtonsMode.Karte
        ' Writes back the raw stored module and refreshes; the getter then applies admin
        ' exclusions.
        Zielmodul = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Zielmodul", CInt(ShortcutBar.eModule.Karte)))
        colorNr = Val(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FundpunktfarbeGIS", Drawing.Color.Red.ToArgb))
        ' Val gives 0 for a missing or non-numeric setting, and 0 falls back to red. Fully
        ' transparent black also has ARGB 0, so it cannot be restored.
        If colorNr = 0 Then colorNr = Drawing.Color.Red.ToArgb
        cboColorGis.SelectedColor = Drawing.Color.FromArgb(colorNr)
        cboColorGis.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Map)
    End Sub

    Private Sub CreateContextMenu()
        Dim CreateControl As New clsControls

        _ContextMenu_Zielmodul = New ContextMenuStrip
        With _ContextMenu_Zielmodul
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' Initial checks read Zielmodul from the registry; RefreshButtons later keeps them in sync
        ' with the same comparisons.
        _MenuItem_Karte = CreateControl.AddToolStripMenuItem(_ContextMenu_Zielmodul, cMenu_Zielmodul_Karte.ToString, "Karte", cMenu_Zielmodul_Karte, Nothing, "Karte", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _MenuItem_Karte.Checked = Zielmodul = ShortcutBar.eModule.Karte
        _MenuItem_WebTileKarte = CreateControl.AddToolStripMenuItem(_ContextMenu_Zielmodul, cMenu_Zielmodul_WebTileKarte.ToString, "WebTile-Karte", cMenu_Zielmodul_WebTileKarte, Nothing, "WebTileKarte", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _MenuItem_WebTileKarte.Checked = Zielmodul = ShortcutBar.eModule.WebTileKarte
        _MenuItem_Kartenexport = CreateControl.AddToolStripMenuItem(_ContextMenu_Zielmodul, cMenu_Zielmodul_Kartenexport.ToString, "Kartenexport", cMenu_Zielmodul_Kartenexport, Nothing, "Kartenexport", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _MenuItem_Kartenexport.Checked = Zielmodul = ShortcutBar.eModule.ExportMap
        cmdZielModul.ContextMenuStrip = _ContextMenu_Zielmodul

        _ContextMenu_ExportModus = New ContextMenuStrip
        With _ContextMenu_ExportModus
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' Both export items route through Menu_Clicked. Selected maps to SelectedEntrys and Filter
        ' to DataBase in the raised event.
        CreateControl.AddToolStripMenuItem(_ContextMenu_ExportModus, cMenu_ExportModus_Selected.ToString, "Ausgewählte Beobachtungen", cMenu_ExportModus_Selected, Nothing, "Zeichnet alle markierten Beobachtungen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        CreateControl.AddToolStripMenuItem(_ContextMenu_ExportModus, cMenu_ExportModus_Filter.ToString, "Aktueller Filter", cMenu_ExportModus_Filter, Nothing, "Zeichnet alle Beobachtungen des aktuellen Filters", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        cmdShowInMap.ContextMenuStrip = _ContextMenu_ExportModus

    End Sub

    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim X As Object = Nothing
        Dim myTSMenuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If (Not myTSMenuItem Is Nothing) Then
            X = myTSMenuItem.Tag
        End If
        ' Clicks from anything but a menu item, or items whose Tag is not numeric, are ignored.
        If Not IsNumber(X) Then Exit Sub
        Select Case CInt(X)
            Case cMenu_Zielmodul_Karte
                ' Each target choice goes through the Zielmodul setter, which saves it and calls
                ' RefreshButtons.
                Zielmodul = ShortcutBar.eModule.Karte
            Case cMenu_Zielmodul_WebTileKarte
                Zielmodul = ShortcutBar.eModule.WebTileKarte
            Case cMenu_Zielmodul_Kartenexport
                Zielmodul = ShortcutBar.eModule.ExportMap
            Case cMenu_ExportModus_Filter
                ' Zielmodul here is the resolved value, so an excluded saved module is sent as
                ' WebTileKarte.
                RaiseEvent ShowInMap(BaseClasses.clsEnums.eDataSourceMode.DataBase, Zielmodul, LayerName, cboColor.Value, cboColorGis.SelectedColor, PointSize)
            Case cMenu_ExportModus_Selected
                RaiseEvent ShowInMap(BaseClasses.clsEnums.eDataSourceMode.SelectedEntrys, Zielmodul, LayerName, cboColor.Value, cboColorGis.SelectedColor, PointSize)
        End Select

    End Sub

    Public Sub RefreshButtons()
        ' Layout is suspended so the visibility and text changes below are applied in one pass at
        ' ResumeLayout.
        Me.SuspendLayout()
        Select Case _ShortcutBarButtonsMode
            Case eShortcutBarButtonsMode.Karte
                PanelKarte.Visible = True
                PanelKarte.Dock = DockStyle.Fill
            Case Else
                PanelKarte.Visible = False
        End Select
        Select Case Zielmodul
            Case ShortcutBar.eModule.Karte
                panButtons.Visible = True
                cmdZielModul.Values.Text = "Zielmodul: Karte"
                cboColor.Visible = True
                cboColorGis.Visible = False
                cboSize.Visible = False
                cboLayerName.Visible = True
                cmdShowInMap.Text = "In Karte anzeigen"
            Case ShortcutBar.eModule.ExportMap
                ' Kartenexport hides all inputs, because it needs no colour, size or layer from
                ' this control.
                panButtons.Visible = False
                cmdZielModul.Values.Text = "Zielmodul: Kartenexport"
                cboColorGis.Visible = False
                cboColor.Visible = False
                cboSize.Visible = False
                cboLayerName.Visible = False
                cmdShowInMap.Text = "Kartenexport starten"
            Case ShortcutBar.eModule.WebTileKarte
                panButtons.Visible = True
                cmdZielModul.Values.Text = "Zielmodul: WebTile-Karte"
                cboColor.Visible = True
                cboColorGis.Visible = False
                cboLayerName.Visible = True
                cmdShowInMap.Text = "In WebTile-Karte anzeigen"
                With cboSize
                    ' The list is rebuilt on every refresh while hidden. cboSize_ValueChanged
                    ' exits when the box is hidden, so filling the list and restoring the saved
                    ' key here never writes back to the registry.
                    .Visible = False
                    .Clear()
                    .IsSorted = False
                    .Type = Eingabe.eType.DropDownList
                    .AllowedChars = "0123456789"
                    .EingabeToolTip = "Größe des Fundpunktes in der Karte"
                    .ButtonToolTip = "Größe des Fundpunktes in der Karte"
                    .AddItem(0, "8", "", Nothing)
                    .AddItem(1, "10", "", Nothing)
                    .AddItem(2, "12", "", Nothing)
                    .AddItem(3, "14", "", Nothing)
                    .AddItem(4, "16", "", Nothing)
                    .AddItem(5, "18", "", Nothing)
                    .AddItem(6, "20", "", Nothing)
                    .AddItem(7, "24", "", Nothing)
                    .AddItem(8, "28", "", Nothing)
                    .AddItem(9, "32", "", Nothing)
                    .AddItem(10, "36", "", Nothing)
                    .Value = Val(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Fundpunktgroesse", 1))
                    ' A missing saved size reads as 1 (size 10). One that matches no item is replaced by
                    ' the first item; the box is empty only when it has no items.
                    If .Value = "" Then .Value = 1
                    .Visible = True
                End With
        End Select
        ' Items are looked up by the string key given in CreateContextMenu; a missing item is
        ' skipped.
        Dim MItem As ToolStripMenuItem = Nothing
        MItem = CType(_ContextMenu_Zielmodul.Items.Item(cMenu_Zielmodul_Karte.ToString), ToolStripMenuItem)
        If Not MItem Is Nothing Then
            MItem.Checked = Zielmodul = ShortcutBar.eModule.Karte
        End If
        MItem = CType(_ContextMenu_Zielmodul.Items.Item(cMenu_Zielmodul_WebTileKarte.ToString), ToolStripMenuItem)
        If Not MItem Is Nothing Then
            MItem.Checked = Zielmodul = ShortcutBar.eModule.WebTileKarte
        End If
        MItem = CType(_ContextMenu_Zielmodul.Items.Item(cMenu_Zielmodul_Kartenexport.ToString), ToolStripMenuItem)
        If Not MItem Is Nothing Then
            MItem.Checked = Zielmodul = ShortcutBar.eModule.ExportMap
        End If

        ' Widths are computed before and after layout resumes, so the final sizes use the
        ' control's width once the pending layout has been applied.
        ShortcutBarButtons_Resize(Nothing, Nothing)
        ShortcutBarButtons_Resize(Nothing, Nothing)
        MyBase.ResumeLayout(True)
        ShortcutBarButtons_Resize(Nothing, Nothing)
    End Sub

    Private Sub cboColor_ValueChanged(Sender As Object) Handles cboColor.ValueChanged
        ' Stores the numeric item key, which InitControl checks against the eFundpunkte members
        ' when it restores it.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Fundpunktfarbe", Val(cboColor.Value))
    End Sub

    Private Sub cboSize_ValueChanged(Sender As Object) Handles cboSize.ValueChanged
        ' Only user changes made after RefreshButtons has shown the box reach the registry.
        If Not cboSize.Visible Then Exit Sub
        If cboSize.Value = "" Then Exit Sub
        Select Case Zielmodul
            Case Else
                ' The size is saved the same way for every module; the saved value is the item
                ' key, not the point size.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Fundpunktgroesse", CInt(cboSize.Value))
        End Select
    End Sub

    Private Sub ShortcutBarButtons_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' For WebTileKarte, colour and size share the width. For example, a width of 200 gives
        ' cboColor 97, cboSize.Left 101 and cboSize.Width 89. Kartenexport leaves widths alone
        ' because its inputs are hidden.
        Select Case Zielmodul
            Case ShortcutBar.eModule.Karte
                cboColor.Width = Me.Width - 10
            Case ShortcutBar.eModule.WebTileKarte
                cboColor.Width = Me.Width / 2 - 3
                cboSize.Left = cboColor.Width + 4
                cboSize.Width = Me.Width - cboSize.Left - 10
        End Select

    End Sub

    Private Sub ShortcutBarButtons_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        ' Size changes reuse the Resize layout so both events give the same widths.
        ShortcutBarButtons_Resize(Nothing, Nothing)
    End Sub

    Private Sub cboColorGis_SelectedColorChanged(sender As Object, e As ColorEventArgs) Handles cboColorGis.SelectedColorChanged
        If _App Is Nothing Then Exit Sub
        ' Saved as an ARGB string, which InitControl reads back with Val.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FundpunktfarbeGIS", CInt(cboColorGis.SelectedColor.ToArgb).ToString)
    End Sub

    ''' <summary>
    ''' Runs on each opening, so admin exclusions changed at runtime show up the next time the menu
    ''' opens. The WebTile item is never hidden, so at least one target always stays selectable.
    ''' </summary>
    Private Sub _ContextMenu_Zielmodul_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_Zielmodul.Opening
        If _MenuItem_Karte IsNot Nothing Then
            _MenuItem_Karte.Visible = Not Application.Optionen.AdminSettings.ExcludeModul_Karte
        End If
        If _MenuItem_Kartenexport IsNot Nothing Then
            _MenuItem_Kartenexport.Visible = Not Application.Optionen.AdminSettings.ExcludeModul_Kartenexport
        End If
    End Sub

End Class
