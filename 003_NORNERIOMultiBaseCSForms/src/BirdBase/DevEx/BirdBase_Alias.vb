' A read-only grid control that lists Um- and Zusatzberingungen (alias records) in one of two
' views: the module list or the edit dialog. Assigning Application builds the grid layout once and
' creates the header buttons and the create menu. The view in effect at that moment decides which
' columns are hidden and whether the list context menu is built, so Ansicht has to be set before
' Application. RefreshData loads a DataTable sorted on Datum. Clicks, double-clicks and menu
' choices change no data here; they raise the control's events for the host to handle.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Namespace BirdBase.DevEx

Partial Public Class BirdBase_Alias

  ''' <summary>
  ''' Modulcontrol is the list with a context menu and no horizontal scrolling; Bearbeitungsdialog
  ''' adds visible header buttons and opening an entry by double-click.
  ''' </summary>
  Public Enum eAnsicht
    Modulcontrol = 0
    Bearbeitungsdialog = 1
  End Enum

#Region "Private Konstanten"

  ''' <summary>
  ''' Entry ids handed to clsContextMenu and read back in Menu_Clicked through KennungVon, so they
  ''' must stay distinct across both menus.
  ''' </summary>
  Private Const cMenu_EditData As Integer = 600001
  Private Const cMenu_SetAsRingnummer As Integer = 600002

  Private Const cMenu_Add_Umberingung_Home As Integer = 400001
  Private Const cMenu_Add_Zusatzring_Home As Integer = 400002
  Private Const cMenu_Add_Ringablesung_Home As Integer = 400003

  ''' <summary>
  ''' Each NotHome id mirrors a Home id and differs only in passing IsHomeZentrale = False with
  ''' AliasAnlegen.
  ''' </summary>
  Private Const cMenu_Add_Umberingung_NotHome As Integer = 400004
  Private Const cMenu_Add_Zusatzring_NotHome As Integer = 400005
  Private Const cMenu_Add_Ringablesung_NotHome As Integer = 400006

#End Region


#Region "Private Variablen"

  ''' <summary>
  ''' Separate helpers per menu, because Gitter_ContextMenuOeffnet looks up list entries by id
  ''' through _MenuHelferListe only.
  ''' </summary>
  Private ReadOnly _MenuHelferListe As New clsContextMenu
  Private ReadOnly _MenuHelferAnlegen As New clsContextMenu

  Private _App As clsApplication = Nothing
  Private _Ansicht As eAnsicht = eAnsicht.Modulcontrol
  Private _CanEdit As Boolean = False

  ''' <summary>
  ''' Set at the end of SetGitterAufbau so that assigning Application again does not apply the
  ''' column setup a second time.
  ''' </summary>
  Private _IsGitterAufgebaut As Boolean = False

  Private _ContextMenuListe As DXPopupMenu = Nothing      ' Kontextmenü der Liste
  Private _ContextMenuAnlegen As DXPopupMenu = Nothing    ' Kontextmenü im Bearbeitungsdialog für 'Anlegen'

  Private _cmdAnlegen As GroupBoxButton = Nothing
  Private _cmdEntfernen As GroupBoxButton = Nothing

#End Region


#Region "Eigenschaften"


  <Browsable(False)> _
  Public Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(value As clsApplication)
      _App = value
      ' Assigning Nothing only clears the reference; the layout and buttons already built stay in
      ' place.
      If _App Is Nothing Then Exit Property

      ' SetGitterAufbau reads _Ansicht, and CreateHeaderButtons needs _App for its icons, so both
      ' wait until an application is present.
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
      Root.Text = CStr(IIf(_Ansicht = eAnsicht.Modulcontrol, "Alle Um- && Zusatzberingungen", "Um- && Zusatzberingungen"))
      ' Before Application is assigned there are no buttons yet, and this call does nothing.
      RefreshHeaderButtons()
    End Set
  End Property


  Public Property CanEdit As Boolean
    Get
      Return _CanEdit
    End Get
    Set(value As Boolean)
      _CanEdit = value
      RefreshHeaderButtons()
    End Set
  End Property


  <Browsable(False)> _
  Public ReadOnly Property AusgewaehlteZeilen As List(Of DataRowView)
    Get
      ' A new list is built on each call from the grid's current selection.
      Dim liste As New List(Of DataRowView)
      For Each drv As DataRowView In Gitter.AusgewaehlteZeilen
        liste.Add(drv)
      Next
      Return liste
    End Get
  End Property


  <Browsable(False)> _
  Public ReadOnly Property AnzahlAusgewaehlt As Integer
    Get
      Return Gitter.AnzahlAusgewaehlt
    End Get
  End Property


  Public Function AusgewaehlterWert(Spaltenname As String) As String
    ' Returns "" when nothing is selected or the value is null; with several rows selected, only
    ' the first selected row is read.
    If Gitter.AnzahlAusgewaehlt = 0 Then Return ""
    Return NZ(Gitter.AusgewaehlterWert(0, Spaltenname), "").ToString
  End Function


#End Region


#Region "Daten"


  Public Sub RefreshData(Daten As DataTable)

    ' Without an application nothing is loaded, and no error is raised.
    If _App Is Nothing Then Exit Sub

    With Gitter
      .BeginUpdate()
      ' The display options are read again from the settings on each refresh, so changed settings
      ' take effect without rebuilding the layout.
      .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
      .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
      .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
      .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

      .SetDataSource(Daten, False, True)

      .SortColumn("Datum", False)
    End With

    Gitter.EndUpdate(True)
    ' The columns are evened out after EndUpdate, once the data and sort order are in place.
    ctlBirdBase.SpaltenGleichBreit(Gitter)
    Gitter.Refresh()
  End Sub


  Public Sub Clear()
    Gitter.SetDataSource(Nothing, False, True)
  End Sub


#End Region


#Region "Initialisierung des Controls"


  Private Sub SetGitterAufbau()

    If _IsGitterAufgebaut Then Exit Sub
    If _App Is Nothing Then Exit Sub

    With Gitter
      .AppTitle = _App.Version.AppTitle
      .ShowRowHeaders = False

      .IsReadOnly = True

      .IsUseAutoColumnWidths = True
      .AllowUserResizeRows = False
      .InternContextmenuOnHeaders_Enabled = False

      .BildlaufSenkrecht = GridEx.eBildlauf.Automatisch
      .SelectionBackColor = _App.System.SelectionColor
      .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
      .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

      .ExcludeColumns.Add("GUID_RingnummerAlias")
      .ExcludeColumns.Add("ID_AliasTyp")

      .ColumnCaptions_Set("AliasTyp", "Typ")

    End With


    ' The list view hides GUID_Daten and shows Alias_Ringnummer as the ring number. The dialog
    ' instead hides the separate ring parts and shows the combined RingnummerText.
    If _Ansicht = eAnsicht.Modulcontrol Then

      With Gitter
        .ExcludeColumns.Add("GUID_Daten")
        .ColumnCaptions_Set("Alias_Ringnummer", "Ringnummer")
        .BildlaufWaagerecht = GridEx.eBildlauf.Nie
      End With

    Else

      With Gitter
        .ExcludeColumns.Add("Zentrale")
        .ExcludeColumns.Add("Ringserie")
        .ExcludeColumns.Add("Ringnummer")

        .ColumnCaptions_Set("RingnummerText", "Ringnummer")
      End With

    End If

    ' Returns at once outside Modulcontrol, so the dialog view gets no list menu.
    CreateListenmenue()


    _IsGitterAufgebaut = True

  End Sub


  Private Sub CreateListenmenue()

    If _Ansicht <> eAnsicht.Modulcontrol Then Exit Sub
    If _ContextMenuListe IsNot Nothing Then Exit Sub

    _ContextMenuListe = _MenuHelferListe.MenueAnlegen(Gitter)

    _MenuHelferListe.EintragAnlegen(_ContextMenuListe, cMenu_EditData, "Beobachtung bearbeiten", Nothing, "Beobachtung bearbeiten", AddressOf Menu_Clicked)
    _MenuHelferListe.EintragAnlegen(_ContextMenuListe, cMenu_SetAsRingnummer, "Als Erst-Ringnummer festlegen", Nothing, "Als Erst-Ringnummer festlegen", AddressOf Menu_Clicked)

    Gitter.ContextMenuDev = _ContextMenuListe

  End Sub


  ''' <summary>
  ''' Width example for Gesamtbreite 498 in the list view: (498 - 18) * 16/48 = 160 for each of
  ''' positions 0 to 2. In the dialog view, (498 - 18) * 0.5 = 240 for positions 0 and 1.
  ''' </summary>
  Private Sub Gitter_SpaltenbreiteGesucht(e As SpaltenbreiteEventArgs) Handles Gitter.SpaltenbreiteGesucht

    If _Ansicht = eAnsicht.Modulcontrol Then

      Select Case e.Position

        Case 0 To 2
          e.Breite = CInt((e.Gesamtbreite - 18) * (16 / 48))

      End Select

    Else

      Select Case e.Position

        Case 0, 1
          e.Breite = CInt((e.Gesamtbreite - 18) * 0.5)

      End Select

    End If


  End Sub


  Private Sub Gitter_ZelleFormatieren(e As ZellFormatEventArgs) Handles Gitter.ZelleFormatieren

    If e.IstZeilenkopf Then Exit Sub

    Select Case e.Spaltenname

      Case "Datum"
        ' A value whose display text contains 00:00:00 is shown as a date only; any other value
        ' also shows hours and minutes.
        If e.Anzeigewert.ToString.Contains("00:00:00") Then
          e.Format = "dd/MM/yyyy"
        Else
          e.Format = "dd/MM/yyyy HH:mm"
        End If
        Exit Sub

    End Select


    ' All other DateTime columns use a 24-hour clock.
    If e.Spaltentyp Is Type.GetType("System.DateTime") Then
      ' Reached for DateTime columns other than Datum, because the Datum case exits early.
      e.Format = "dd/MM/yyyy HH:mm:ss"
    End If

  End Sub


  Private Sub Gitter_CellDoubleClick(Button As Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles Gitter.CellDoubleClick

    ' Double-click opens an entry only in the dialog view; the list view offers the same action
    ' through its context menu.
    If _Ansicht <> eAnsicht.Bearbeitungsdialog Then Exit Sub
    If Gitter.AnzahlAusgewaehlt = 0 Then Exit Sub

    Dim guid As String = FormatGUID_Std(NZ(Gitter.AusgewaehlterWert(0, "GUID_Daten"), "").ToString)
    ' An empty GUID_Daten raises no event.
    If guid.Trim = "" Then Exit Sub

    RaiseEvent BeobachtungBearbeiten(guid)

  End Sub


  Private Sub Gitter_ContextMenuOeffnet(sender As Object, e As CancelEventArgs) Handles Gitter.ContextMenuOeffnet

    If _ContextMenuListe Is Nothing Then Exit Sub

    If Gitter.AnzahlAusgewaehlt = 1 Then
      _MenuHelferListe.Eintrag(cMenu_EditData).Enabled = True
      ' Setting the first ring number is offered only for exactly one selected UmBeringung row. A
      ' null ID_AliasTyp counts as 0.
      _MenuHelferListe.Eintrag(cMenu_SetAsRingnummer).Enabled = (CInt(NZ(Gitter.AusgewaehlterWert(0, "ID_AliasTyp"), 0)) = eAliasTyp.UmBeringung)
    Else
      _MenuHelferListe.Eintrag(cMenu_EditData).Enabled = False
      _MenuHelferListe.Eintrag(cMenu_SetAsRingnummer).Enabled = False
    End If

  End Sub


#End Region


#Region "Funktionen Bearbeitungsdialog"


  Private Sub CreateHeaderButtons()

    ' Guards a single build, which also keeps the handler added below from being attached twice.
    If _cmdAnlegen IsNot Nothing Then Exit Sub

    ' GroupBox
    _cmdAnlegen = NeuerKopfknopf("Um- oder Zusatzberingung anlegen", eIcons16.Add)
    _cmdEntfernen = NeuerKopfknopf("Gewählte Zeilen entfernen", eIcons16.Delete)

    ' Clears any buttons set in the designer, so only these two appear.
    Root.CustomHeaderButtons.Clear()
    Root.CustomHeaderButtons.Add(_cmdAnlegen)
    Root.CustomHeaderButtons.Add(_cmdEntfernen)

    AddHandler Root.CustomButtonClick, AddressOf HeaderButton_Click

    ' Anlege-Kontextmenü berarbeiten
    _ContextMenuAnlegen = _MenuHelferAnlegen.MenueAnlegen(Me)
    _MenuHelferAnlegen.EintragAnlegen(_ContextMenuAnlegen, cMenu_Add_Umberingung_Home, "Umberingung", Nothing, "Neue Umberingung erfassen", AddressOf Menu_Clicked)
    _MenuHelferAnlegen.EintragAnlegen(_ContextMenuAnlegen, cMenu_Add_Zusatzring_Home, "Zusatzring", Nothing, "Neuen Zusatzring erfassen", AddressOf Menu_Clicked)
    _MenuHelferAnlegen.EintragAnlegen(_ContextMenuAnlegen, cMenu_Add_Ringablesung_Home, "Ringablesung", Nothing, "Neue Ringablesung erfassen", AddressOf Menu_Clicked)

    _MenuHelferAnlegen.EintragAnlegen(_ContextMenuAnlegen, cMenu_Add_Umberingung_NotHome, "Umberingung (Ausland)", Nothing, "Neue Umberingung erfassen (Auslandsring)", AddressOf Menu_Clicked)
    _MenuHelferAnlegen.EintragAnlegen(_ContextMenuAnlegen, cMenu_Add_Zusatzring_NotHome, "Zusatzring (Ausland)", Nothing, "Neuen Zusatzring erfassen (Auslandsring)", AddressOf Menu_Clicked)
    _MenuHelferAnlegen.EintragAnlegen(_ContextMenuAnlegen, cMenu_Add_Ringablesung_NotHome, "Ringablesung (Ausland)", Nothing, "Neue Ringablesung erfassen (Auslandsring)", AddressOf Menu_Clicked)

    RefreshHeaderButtons()

  End Sub


  Private Function NeuerKopfknopf(sToolTip As String, nIcon As eIcons16) As GroupBoxButton
    Dim cmd As New GroupBoxButton
    With cmd
      .Caption = sToolTip
      ' Needs _App; it is reached only through CreateHeaderButtons after Application has been
      ' assigned.
      .ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(nIcon)
      .ToolTip = sToolTip
      .UseCaption = False
      .UseImage = True
      .Visible = True
    End With

    Return cmd

  End Function


  Private Sub RefreshHeaderButtons()
    If _cmdAnlegen Is Nothing Then Exit Sub

    ' The buttons are visible only in the dialog view, and CanEdit decides whether they can be
    ' clicked.
    Dim sichtbar As Boolean = (_Ansicht = eAnsicht.Bearbeitungsdialog)
    _cmdAnlegen.Visible = sichtbar
    _cmdEntfernen.Visible = sichtbar

    _cmdAnlegen.Enabled = _CanEdit
    _cmdEntfernen.Enabled = _CanEdit

  End Sub


  Private Sub HeaderButton_Click(sender As Object, e As BaseButtonEventArgs)
    If e Is Nothing OrElse e.Button Is Nothing Then Exit Sub

    If e.Button Is _cmdAnlegen Then
      If _ContextMenuAnlegen IsNot Nothing Then
        ' The popup opens near the control's top right corner, 5 pixels in from the right edge and
        ' 24 pixels down.
        _ContextMenuAnlegen.ShowPopup(Me, New Point(Width - 5, 24))
      End If
    End If

    If e.Button Is _cmdEntfernen Then
      ' The event carries no data; the host can read the selection through AusgewaehlteZeilen.
      RaiseEvent AliasEntfernen()
    End If

  End Sub

#End Region


#Region "Kontextmenüs"


  Private Sub Menu_Clicked(sender As Object, e As EventArgs)

    Dim kennung As Object = clsContextMenu.KennungVon(sender)
    ' Menu entries with a non-numeric id are ignored.
    If Not IsNumber(kennung) Then Exit Sub

    Select Case CInt(kennung)

      Case cMenu_EditData
        ' The selection is checked again at click time, so the GUID always comes from a single
        ' row.
        If Gitter.AnzahlAusgewaehlt <> 1 Then Exit Sub
        Dim guid As String = FormatGUID_Std(NZ(Gitter.AusgewaehlterWert(0, "GUID_Daten"), "").ToString)
        If guid.Trim = "" Then Exit Sub

        RaiseEvent BeobachtungBearbeiten(guid)

      Case cMenu_SetAsRingnummer
        ' There is no type check here; it relies on the entry being enabled only for a single
        ' UmBeringung row.
        RaiseEvent AlsErstRingnummerFestlegen()

      Case cMenu_Add_Umberingung_Home
        ' Home entries pass IsHomeZentrale = True; the NotHome entries below pass False for the
        ' same alias types.
        RaiseEvent AliasAnlegen(eAliasTyp.UmBeringung, True)

      Case cMenu_Add_Zusatzring_Home
        RaiseEvent AliasAnlegen(eAliasTyp.Zusatzring, True)

      Case cMenu_Add_Ringablesung_Home
        RaiseEvent AliasAnlegen(eAliasTyp.Ringablesung, True)

      Case cMenu_Add_Umberingung_NotHome
        RaiseEvent AliasAnlegen(eAliasTyp.UmBeringung, False)

      Case cMenu_Add_Zusatzring_NotHome
        RaiseEvent AliasAnlegen(eAliasTyp.Zusatzring, False)

      Case cMenu_Add_Ringablesung_NotHome
        RaiseEvent AliasAnlegen(eAliasTyp.Ringablesung, False)

    End Select

  End Sub


#End Region


#Region "Events"

  ''' <summary>
  ''' The control never writes data itself; edits, ring-number changes, creation and removal all
  ''' leave through these events.
  ''' </summary>
  Public Event BeobachtungBearbeiten(GUID_Daten As String)
  Public Event AlsErstRingnummerFestlegen()
  Public Event AliasAnlegen(AliasTyp As eAliasTyp, IsHomeZentrale As Boolean)
  Public Event AliasEntfernen()

#End Region

#Region "Constructor"

  Public Sub New()
    MyBase.New()

    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()
  End Sub

#End Region


End Class

End Namespace
