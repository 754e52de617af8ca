' A user control that lists nest references in a grid and runs in one of two views: an overview
' list for the module, or a section of an editing dialog. Assigning Application triggers the
' one-time grid setup and creates the header buttons. After that, RefreshData loads a DataTable
' into the grid. Buttons and the context menu change no data themselves; they either raise events
' for the host or open popup menus that the host supplies. Set Ansicht before Application, because
' the grid setup reads the view only once. A later view change updates the title and buttons but
' not the grid's columns or its context menu.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonsPanelControl

Namespace BirdBase.DevEx
Public Class BirdBase_Verweise

    ''' <summary>
    ''' Raised by a grid double-click in the module view and by the matching context menu entry.
    ''' </summary>
    Public Event ZuNestverweisWechseln()
    Public Event NestverweisLoeschen()
    Public Event VerweiseEntfernen()
    ''' <summary>
    ''' Carries the requested new value, which is the negation of the current one. The control does
    ''' not change its own state; the host must assign IsOhneDoppelte for the toggle to update.
    ''' </summary>
    Public Event OhneDoppelteGeaendert(OhneDoppelte As Boolean)

    Public Enum eAnsicht
        Modulcontrol
        Bearbeitungsdialog
    End Enum

    ''' <summary>
    ''' Menu IDs stored with each entry by EintragAnlegen and read back in Menu_Clicked, so the two
    ''' values must stay distinct.
    ''' </summary>
    Private Const cMenu_GotoNestverweis = 700001
    Private Const cMenu_DeleteNestverweis = 700002

    ''' <summary>
    ''' Grid layout storage name, assigned only in the dialog view.
    ''' </summary>
    Private Const cRegistryNameDialog = "Forms.BirdBase.frmEditBeobachtung.Nestverweise"

    Private ReadOnly _MenuHelferListe As New NORNERIO.Standard.DevEx.clsContextMenu

    Private _App As clsApplication = Nothing
    Private _Ansicht As eAnsicht = eAnsicht.Modulcontrol
    Private _CanEdit As Boolean = False
    ''' <summary>
    ''' Latch that makes SetGitterAufbau run its body only once per control instance.
    ''' </summary>
    Private _IsGitterAufgebaut As Boolean = False
    Private _IsOhneDoppelte As Boolean = True
    ''' <summary>
    ''' True while the IsOhneDoppelte setter updates the toggle button. HeaderButton_Click ignores
    ''' every click during that time, so a programmatic update cannot raise OhneDoppelteGeaendert
    ''' again.
    ''' </summary>
    Private _IsUmschaltenIntern As Boolean = False
    Private _BildlisteVerweise As ImageList = Nothing
    Private _ContextMenuListe As DXPopupMenu = Nothing
    Private _cmdOhneDoppelte As GroupBoxButton = Nothing
    Private _cmdAnlegen As GroupBoxButton = Nothing
    Private _cmdInfo As GroupBoxButton = Nothing
    Private _cmdAuswahl As GroupBoxButton = Nothing
    Private _cmdEntfernen As GroupBoxButton = Nothing
    ''' <summary>
    ''' Popup menus supplied by the host for the dialog buttons; while one is Nothing, its button
    ''' does nothing.
    ''' </summary>
    <Browsable(False)>
    Public Property MenueAnlegen As DXPopupMenu = Nothing
    <Browsable(False)>
    Public Property MenueInfo As DXPopupMenu = Nothing
    <Browsable(False)>
    Public Property MenueAuswahl As DXPopupMenu = Nothing

    ''' <summary>
    ''' Assigning through the property sets the title and the visibility of the unringed-count
    ''' field. RefreshHeaderButtons returns early here because the buttons do not exist yet.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' InitializeComponent() wird vom Designer benötigt.
        Ansicht = eAnsicht.Modulcontrol
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    <Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' Assigning Nothing keeps any earlier setup. Both calls below guard themselves, so
            ' assigning a second application does not duplicate columns, buttons or handlers.
            If _App Is Nothing Then Exit Property
            SetGitterAufbau()
            CreateHeaderButtons()
        End Set
    End Property

    Public Property Ansicht As eAnsicht
        Get
            Return _Ansicht
        End Get
        Set(value As eAnsicht)
            _Ansicht = value

            Root.Text = CStr(IIf(_Ansicht = eAnsicht.Modulcontrol, "Alle Nestverweise", "Nestverweise"))
            ' The unringed-count field appears only in the dialog view.
            itemAnzahlUnberingt.Visibility = CType(IIf(_Ansicht = eAnsicht.Bearbeitungsdialog, DevExpress.XtraLayout.Utils.LayoutVisibility.Always, DevExpress.XtraLayout.Utils.LayoutVisibility.Never), DevExpress.XtraLayout.Utils.LayoutVisibility)

            RefreshHeaderButtons()
        End Set
    End Property

    Public Property CanEdit As Boolean
        Get
            Return _CanEdit
        End Get
        Set(value As Boolean)
            _CanEdit = value

            ' The count field becomes read-only whenever editing is disabled.
            txtAnzahlUnberingt.IsReadOnly = Not _CanEdit

            RefreshHeaderButtons()
        End Set
    End Property

    Public Property IsOhneDoppelte As Boolean
        Get
            Return _IsOhneDoppelte
        End Get
        Set(value As Boolean)
            _IsUmschaltenIntern = True
            _IsOhneDoppelte = value
            RefreshHeaderButtons()
            _IsUmschaltenIntern = False
        End Set
    End Property

    Public Property AnzahlUnberingt As String
        Get
            Return txtAnzahlUnberingt.Value
        End Get
        Set(value As String)
            txtAnzahlUnberingt.Value = value
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property AusgewaehlteZeilen As List(Of DataRowView)
        Get
            Dim oRows As New List(Of DataRowView)
            ' Builds a new list on each call, so the caller's list is separate from the grid's
            ' selection collection.
            For Each oRow As DataRowView In Gitter.AusgewaehlteZeilen
                oRows.Add(oRow)
            Next
            Return oRows
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property AnzahlAusgewaehlt As Integer
        Get
            Return Gitter.AnzahlAusgewaehlt
        End Get
    End Property

    <Browsable(False)>
    Public Property Listenmenue As DXPopupMenu
        Get
            Return Gitter.ContextMenuDev
        End Get
        Set(value As DXPopupMenu)
            Gitter.ContextMenuDev = value
        End Set
    End Property

    ''' <summary>
    ''' Reads only the first selected row (index 0). Returns "" when nothing is selected or the cell
    ''' is null; with three rows selected, only the first row's value comes back.
    ''' </summary>
    Public Function AusgewaehlterWert(Spaltenname As String) As String
        If Gitter.AnzahlAusgewaehlt = 0 Then Return ""
        Return NZ(Gitter.AusgewaehlterWert(0, Spaltenname), "").ToString
    End Function

    Public Sub RefreshData(Daten As DataTable)
        ' Does nothing until Application has been assigned, since the display options come from
        ' it.
        If _App Is Nothing Then Exit Sub

        With Gitter
            ' The display options are re-applied on every load, so option changes take effect on
            ' the next refresh.
            .BeginUpdate()
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            .SetDataSource(Daten, False, True)
            .SortColumn("RingnummerText", False)
        End With

        Gitter.EndUpdate(True)

        ' Equal column widths apply only in the module view.
        If _Ansicht = eAnsicht.Modulcontrol Then
            ctlBirdBase.SpaltenGleichBreit(Gitter)
        End If

        Gitter.Refresh()
    End Sub

    Public Sub Clear()
        ' The cast to DataTable selects the SetDataSource overload for a null source.
        Gitter.SetDataSource(CType(Nothing, DataTable), False, True)
        txtAnzahlUnberingt.Value = ""
    End Sub

    Private Sub SetGitterAufbau()
        If _IsGitterAufgebaut Then Exit Sub
        If _App Is Nothing Then Exit Sub

        With Gitter
            .AppTitle = _App.Version.AppTitle
            .ShowRowHeaders = False
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            ' Key and raw ring columns are hidden. RingnummerText takes the caption "Ringnummer"
            ' in their place.
            .ExcludeColumns.Add("GUID_Daten")
            .ExcludeColumns.Add("GUID_Verweis")
            .ExcludeColumns.Add("GUID_Nest")
            .ExcludeColumns.Add("ID_VerweisTyp")
            .ExcludeColumns.Add("Zentrale")
            .ExcludeColumns.Add("Ringserie")
            .ExcludeColumns.Add("Ringnummer")
            .ColumnCaptions_Set("VerweisTyp", "Typ")
            .ColumnCaptions_Set("RingnummerText", "Ringnummer")
        End With

        ' Index 0 is the information icon and index 1 is the data icon, each padded 3 pixels to a
        ' 19x16 cell. Gitter_ZelleFormatieren picks icons by these indices.
        _BildlisteVerweise = New ImageList
        _BildlisteVerweise.ImageSize = New Size(19, 16)
        _BildlisteVerweise.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons16.Information_2, 19, 16, New Point(3, 0)))
        _BildlisteVerweise.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons16.Data, 19, 16, New Point(3, 0)))
        Gitter.SpalteBildliste("RingnummerText") = _BildlisteVerweise

        ' The dialog view hides more ID columns and enables the header menu and stored layout.
        ' This depends on _Ansicht at the time of the first setup.
        If _Ansicht = eAnsicht.Bearbeitungsdialog Then
            With Gitter
                .ExcludeColumns.Add("ID_Alter")
                .ExcludeColumns.Add("ID_Geschlecht")
                .ExcludeColumns.Add("ID_Fundtyp")
                .RegistryName = cRegistryNameDialog
                .IsUseInternColumnSelection = True
                .IsUseInternColumnRemove = True
                .InternContextmenuOnHeaders_Enabled = True
                .InternContextmenuOnHeaders_ShowColumnSelector = True
                .InternContextmenuOnHeaders_ShowRemoveColumn = True
                .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            End With
        Else
            Gitter.InternContextmenuOnHeaders_Enabled = False
        End If

        CreateListenmenue()

        _IsGitterAufgebaut = True
    End Sub

    Private Sub CreateListenmenue()
        ' The context menu exists only in the module view and is created at most once.
        If _Ansicht <> eAnsicht.Modulcontrol Then Exit Sub
        If _ContextMenuListe IsNot Nothing Then Exit Sub
        _ContextMenuListe = _MenuHelferListe.MenueAnlegen(Gitter)
        _MenuHelferListe.EintragAnlegen(_ContextMenuListe, cMenu_GotoNestverweis, "Zu Nestverweis wechseln", Nothing, "Zu Nestverweis wechseln", AddressOf Menu_Clicked)
        _MenuHelferListe.EintragAnlegen(_ContextMenuListe, cMenu_DeleteNestverweis, "Nestverweis löschen", Nothing, "Nestverweis löschen", AddressOf Menu_Clicked)
        Gitter.ContextMenuDev = _ContextMenuListe
    End Sub

    Private Sub Gitter_ZelleFormatieren(e As Standard.Controls.DevEx.ZellFormatEventArgs) Handles Gitter.ZelleFormatieren
        If e.IstZeilenkopf Then Exit Sub

        Select Case e.Spaltenname
            Case "Datum"
                ' A displayed value containing midnight, such as "12/05/2020 00:00:00", shows as a
                ' date only. A value at 14:30 keeps hours and minutes, so a real midnight time
                ' also loses its time part.
                If e.Anzeigewert.ToString.Contains("00:00:00") Then
                    e.Format = "dd/MM/yyyy"
                Else
                    e.Format = "dd/MM/yyyy HH:mm"
                End If
            Case Else
                ' Every other DateTime column uses a 24-hour clock with seconds.
                If e.Spaltentyp Is Type.GetType("System.DateTime") Then e.Format = "dd/MM/yyyy HH:mm:ss"
        End Select

        Select Case e.Spaltenname
            Case "RingnummerText"
                ' An empty or null GUID_Daten gets image 0 (information); any other value gets
                ' image 1 (data).
                If GUID_Empty(NZ(e.Wert("GUID_Daten"), "").ToString) Then
                    e.Bildnummer = 0
                Else
                    e.Bildnummer = 1
                End If
        End Select
    End Sub

    Private Sub Gitter_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles Gitter.CellDoubleClick
        ' Double-click navigation works only in the module view; in the dialog it is ignored.
        If Ansicht <> eAnsicht.Modulcontrol Then Exit Sub
        RaiseEvent ZuNestverweisWechseln()
    End Sub

    Private Sub Gitter_SpaltenbreiteGesucht(e As Standard.Controls.DevEx.SpaltenbreiteEventArgs) Handles Gitter.SpaltenbreiteGesucht
        Select Case e.Position
            Case 0, 1, 2
                ' Each of the first three columns gets a third of the width after removing 18
                ' pixels. A total width of 318 gives (318-18)/3 = 100 per column.
                e.Breite = CInt((e.Gesamtbreite - 12 - 6) / 3)
        End Select
    End Sub

    Private Sub CreateHeaderButtons()
        ' The first button acts as the guard, so buttons and the click handler are created only
        ' once.
        If _cmdOhneDoppelte IsNot Nothing Then Exit Sub

        _cmdOhneDoppelte = NeuerKopfknopf("Mehrfach vorhandene Verweise ausblenden", eIcons16.DuplicateSearch)
        _cmdAnlegen = NeuerKopfknopf("Nestverweis anlegen", eIcons16.Add_Create)
        _cmdInfo = NeuerKopfknopf("Nesteintrag ansehen", eIcons16.Add_Info)
        _cmdAuswahl = NeuerKopfknopf("Nest auswählen", eIcons16.Add_Database)
        _cmdEntfernen = NeuerKopfknopf("Gewählte Verweise entfernen", eIcons16.Delete)

        ' Clears any header buttons already on the group before adding these five.
        Root.CustomHeaderButtons.Clear()
        Root.CustomHeaderButtons.Add(_cmdOhneDoppelte)
        Root.CustomHeaderButtons.Add(_cmdAnlegen)
        Root.CustomHeaderButtons.Add(_cmdInfo)
        Root.CustomHeaderButtons.Add(_cmdAuswahl)
        Root.CustomHeaderButtons.Add(_cmdEntfernen)
        AddHandler Root.CustomButtonClick, AddressOf HeaderButton_Click

        RefreshHeaderButtons()
    End Sub

    ''' <summary>
    ''' The caption only holds the text; only the image shows, and the text appears as the tooltip.
    ''' </summary>
    Private Function NeuerKopfknopf(sToolTip As String, nIcon As eIcons16) As GroupBoxButton
        Dim oButton As GroupBoxButton = New GroupBoxButton()
        With oButton
            .Caption = sToolTip
            .ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(nIcon)
            .ToolTip = sToolTip
            .UseCaption = False
            .UseImage = True
            .Visible = True
        End With
        Return oButton
    End Function

    Private Sub RefreshHeaderButtons()
        ' Does nothing before CreateHeaderButtons has run.
        If _cmdOhneDoppelte Is Nothing Then Exit Sub

        ' The module view shows only the duplicate toggle; the dialog shows the four editing
        ' buttons. The info button stays enabled even when CanEdit is False.
        Dim vAnsichtDialog = _Ansicht = eAnsicht.Bearbeitungsdialog
        _cmdOhneDoppelte.Visible = Not vAnsichtDialog
        _cmdOhneDoppelte.Checked = _IsOhneDoppelte

        _cmdAnlegen.Visible = vAnsichtDialog
        _cmdInfo.Visible = vAnsichtDialog
        _cmdAuswahl.Visible = vAnsichtDialog
        _cmdEntfernen.Visible = vAnsichtDialog

        _cmdAnlegen.Enabled = _CanEdit
        _cmdAuswahl.Enabled = _CanEdit
        _cmdEntfernen.Enabled = _CanEdit
    End Sub

    Private Sub HeaderButton_Click(sender As Object, e As BaseButtonEventArgs)
        ' Besides null arguments, clicks are also ignored while the IsOhneDoppelte setter is
        ' running.
        If e Is Nothing OrElse e.Button Is Nothing Then Exit Sub

        If _IsUmschaltenIntern Then Exit Sub

        If e.Button Is _cmdOhneDoppelte Then
            RaiseEvent OhneDoppelteGeaendert(Not _IsOhneDoppelte)
        Else
            If e.Button Is _cmdAnlegen Then MenueZeigen(MenueAnlegen)
            If e.Button Is _cmdInfo Then MenueZeigen(MenueInfo)
            If e.Button Is _cmdAuswahl Then MenueZeigen(MenueAuswahl)
            If e.Button Is _cmdEntfernen Then RaiseEvent VerweiseEntfernen()
        End If
    End Sub

    Private Sub MenueZeigen(oMenue As DXPopupMenu)
        If oMenue Is Nothing Then Exit Sub
        ' Opens the menu near the control's top-right corner, 5 pixels from the right edge and 24
        ' pixels down.
        oMenue.ShowPopup(Me, New Point(Width - 5, 24))
    End Sub

    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        ' Reads the ID stored with the clicked entry; a non-numeric ID is ignored.
        Dim oKennung As Object = NORNERIO.Standard.DevEx.clsContextMenu.KennungVon(sender)
        If Not IsNumber(oKennung) Then Exit Sub

        Select Case CInt(oKennung)
            Case cMenu_GotoNestverweis : RaiseEvent ZuNestverweisWechseln()
            Case cMenu_DeleteNestverweis : RaiseEvent NestverweisLoeschen()
        End Select
    End Sub

End Class
End Namespace
