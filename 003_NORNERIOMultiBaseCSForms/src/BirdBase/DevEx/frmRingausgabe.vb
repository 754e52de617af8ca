' Manages the ring stock of one ring series in two grids: the central stock on the left and the
' rings assigned to the selected bander on the right. The user can issue, return, write off,
' restore and pass on rings. The series and bander come from two FilterTextBox combos, and the
' current mode of two clsRinge objects decides what each grid shows. Selected rows are expanded to
' ring GUIDs and handed to clsRingverwendung; afterwards the affected grids are reloaded and the
' counts are reported. Every bander whose stock changed goes into a pending list, and "Ringausgabe
' abschließen" or closing the form turns that list into one PDF ring list per bander in
' frmShowBrief. Setting Application runs InitForm, which must happen before Shown fills the combos
' and grids; persisted toggles in the registry drive the header buttons and views.
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.DevEx
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraBars.Ribbon

Namespace BirdBase.DevEx
Public Class frmRingausgabe
  Inherits RibbonForm

#Region "Formvariablen"

  ''' <summary>
  ''' One key for everything this form stores: the four view toggles, the window position and size,
  ''' and (with a RegistryType suffix) the column layouts of both grids.
  ''' </summary>
  Private Const cRegistryName As String = "Forms.BirdBase.frmRingausgabe"


  Private _App As BaseClasses.clsApplication


  ''' <summary>
  ''' Created on first use by the Ringverwendung property, then reused for every action; each action
  ''' clears it and refills it with the ring GUIDs it works on.
  ''' </summary>
  Private _Ringverwendung As BaseClasses.clsRingverwendung


  ''' <summary>
  ''' Data source of the left grid. The RingeZentrale property creates it lazily and re-applies mode
  ''' and series on every access, so its WhereClause and loaded data outlive a change of the series
  ''' combo until Reset is called.
  ''' </summary>
  Private _RingeZentrale As BaseClasses.clsRinge

  Private _RingeBeringer As BaseClasses.clsRinge

  Private _Ringserie As BaseClasses.clsRingserie


  ''' <summary>
  ''' Raw initial values set by the caller. Shown passes them to CheckCombo unnormalized, while the
  ''' public getters return them through FormatGUID_Std.
  ''' </summary>
  Private _Init_GUID_Beobachter As String = ""
  Private _Init_GUID_Ringserie As String = ""

  ''' <summary>
  ''' True only while Shown fills the combos, so the ValueChanged handlers do not reload the grids
  ''' for every value set during start-up.
  ''' </summary>
  Private _IsLoading As Boolean = False


  ''' <summary>
  ''' Banders waiting for a ring list, stored in FormatGUID_Std form and without duplicates (see
  ''' Add_GUID_Beobachter_Ausgabe). CreateRinglisten drains it, and Closing checks it through
  ''' HasAusgabe.
  ''' </summary>
  Private _GUIDs_Beobachter_Ausgabe As New List(Of String)

  ''' <summary>
  ''' The view that the last fill actually used. The left one can be True even when the persisted
  ''' setting is False, because more than 25,000 rings force the range view; the context menus read
  ''' these fields, not the properties.
  ''' </summary>
  Private _IsShowRingbereicheZentrale As Boolean = False
  Private _IsShowRingbereicheBeringer As Boolean = False


  Private _Ribbon As clsRibbon = Nothing

  ''' <summary>
  ''' Set by RefreshDesign while it changes the toggle state of header buttons in code, so
  ''' Kopfschaltflaeche_Umgeschaltet ignores the Checked/Unchecked events this raises.
  ''' </summary>
  Private _SetztZustandSelbst As Boolean = False
  ''' <summary>
  ''' Re-entry guard for KopfzonenAngleichen: resizing the property grid item can report a new
  ''' desired height, which would call the method again.
  ''' </summary>
  Private _GleichtKopfzonenAn As Boolean = False
  ''' <summary>
  ''' Heading and suffix are kept apart so that either can change alone; the WriteOnly properties
  ''' below always rebuild the whole group title from both.
  ''' </summary>
  Private _UeberschriftZentrale As String = "Ringbestand Zentrale"
  Private _ZusatzZentrale As String = ""
  Private _UeberschriftBeringer As String = "Ringbestand Beringer"
  Private _ZusatzBeringer As String = ""

  ''' <summary>
  ''' One menu helper per grid. Entries are looked up later by their cCMenu_ id, so the same id must
  ''' not be registered twice on one helper.
  ''' </summary>
  Private ReadOnly _MenuHelferLeft As New clsContextMenu
  Private ReadOnly _MenuHelferRight As New clsContextMenu
  Private _ContextMenuLeft As DevExpress.Utils.Menu.DXPopupMenu = Nothing
  Private _ContextMenuRight As DevExpress.Utils.Menu.DXPopupMenu = Nothing

  ''' <summary>
  ''' String keys that identify the header buttons of the two layout groups; KennungVon maps a click
  ''' back to one of these keys.
  ''' </summary>
  Private Const cKnopfZentraleAnsicht As String = "Zentrale.Ansicht"
  Private Const cKnopfZentraleVerloren As String = "Zentrale.Verloren"
  Private Const cKnopfZentraleFilter As String = "Zentrale.FilterLoeschen"
  Private Const cKnopfBeringerAnsicht As String = "Beringer.Ansicht"
  Private Const cKnopfBeringerVerloren As String = "Beringer.Verloren"
  Private Const cKnopfBeringerFilter As String = "Beringer.FilterLoeschen"

  ''' <summary>
  ''' Outer margin in pixels. The inner edges facing the splitter get half of it, so the gap between
  ''' the panels equals one outer margin.
  ''' </summary>
  Private Const cRandAussen As Integer = 8

#End Region


#Region "Konstanten"

  ' Ribbon
  Const cRibbon_Group_Zentrale As Integer = 1000
  ''' <summary>
  ''' Ids of the ribbon groups on the Ringausgabe tab.
  ''' </summary>
  Const cRibbon_Group_Beringer As Integer = 1001
  Const cRibbon_Group_Aktionen As Integer = 1002

  ' Kontextmenue
  Const cCMenu_RingeAusgabe As Integer = 10001
  ''' <summary>
  ''' Command ids shared by the ribbon buttons and the context menu entries, so MenueVerteilen
  ''' handles a command the same way from either source. The two _Separator ids only name separators
  ''' that ContextMenuOeffnet shows or hides.
  ''' </summary>
  Const cCMenu_RingeRueckgabe As Integer = 10002
  Const cCMenu_RingeVerloren_Beringer As Integer = 10003
  Const cCMenu_RingeGefunden_Beringer As Integer = 10004
  Const cCMenu_RingeWeitergabe As Integer = 10005
  Const cCMenu_RingeVerloren_Zentrale As Integer = 10006
  Const cCMenu_RingeGefunden_Zentrale As Integer = 10007
  Const cCMenu_CopyRingBereich_Zentrale As Integer = 10008
  Const cCMenu_CopyRingbereich_Beringer As Integer = 10009
  Const cCMenu_CopyRingBereich_Zentrale_Separator As Integer = 10010
  Const cCMenu_CopyRingbereich_Beringer_Separator As Integer = 10011
  Const cCMenu_Ringeliste_erstellen As Integer = 10012
  Const cCMenu_FilterEntfernen_Zentrale As Integer = 10013
  Const cCMenu_FilterEntfernen_Beringer As Integer = 10014
  Const cCMenu_Add_To_Ringeliste As Integer = 10015

#End Region

#Region "Eigenschaften"


  ''' <summary>
  ''' Persisted choice between single rings and ring ranges for the left grid, stored as "1"/"0"
  ''' under cRegistryName. With no application object the getter's Return Nothing yields False for a
  ''' Boolean.
  ''' </summary>
  Public Property IsShowRingbereicheZentrale() As Boolean
    Get

      If _App Is Nothing Then Return Nothing

      Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowRingbereicheZentrale", "0")
    End Get
    Set(Value As Boolean)

      ' Leaving early when nothing changes saves a registry write and a full grid refill. It also
      ' matters because RefreshDesign below sets the header button again, and that must not start
      ' another toggle.
      If Value = IsShowRingbereicheZentrale Then Exit Property
      If _App Is Nothing Then Exit Property

      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowRingbereicheZentrale", IIf(Value, "1", "0"))

      ' Header buttons first, so their check state and tooltip match the new value before the grid
      ' is rebuilt with it.
      RefreshDesign()

      FillGridZentrale()

    End Set
  End Property


  ''' <summary>
  ''' Same pattern as IsShowRingbereicheZentrale, for the right grid: the value is read from and
  ''' written to the registry, and the setter refreshes the header buttons and refills only the
  ''' bander grid.
  ''' </summary>
  Public Property IsShowRingbereicheBeringer() As Boolean
    Get

      If _App Is Nothing Then Return Nothing

      Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowRingbereicheBeringer", "0")

    End Get
    Set(Value As Boolean)

      If Value = IsShowRingbereicheBeringer Then Exit Property
      If _App Is Nothing Then Exit Property

      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowRingbereicheBeringer", IIf(Value, "1", "0"))

      RefreshDesign()

      FillGridBeringer()

    End Set
  End Property


  ''' <summary>
  ''' Persisted switch between lost rings and available rings for the left grid. FillGridZentrale
  ''' maps it to ModusVerloren NurVerloren or NurNichtVerloren.
  ''' </summary>
  Public Property IsShowVerlorenZentrale() As Boolean
    Get

      If _App Is Nothing Then Return Nothing

      Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowVerlorenZentrale", "0")

    End Get
    Set(Value As Boolean)

      If Value = IsShowVerlorenZentrale Then Exit Property
      If _App Is Nothing Then Exit Property

      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowVerlorenZentrale", IIf(Value, "1", "0"))

      RefreshDesign()

      FillGridZentrale()

    End Set
  End Property

  ''' <summary>
  ''' Counterpart of IsShowVerlorenZentrale for the bander grid; a change refills only
  ''' FillGridBeringer.
  ''' </summary>
  Public Property IsShowVerlorenBeringer() As Boolean
    Get

      If _App Is Nothing Then Return Nothing

      Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowVerlorenBeringer", "0")

    End Get
    Set(Value As Boolean)

      If Value = IsShowVerlorenBeringer Then Exit Property
      If _App Is Nothing Then Exit Property

      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowVerlorenBeringer", IIf(Value, "1", "0"))

      RefreshDesign()

      FillGridBeringer()

    End Set
  End Property

  ''' <summary>
  ''' True while at least one bander is waiting for a ring list. It enables the "Ringausgabe
  ''' abschließen" button and makes Closing create the lists.
  ''' </summary>
  Private ReadOnly Property HasAusgabe As Boolean
    Get
      If _GUIDs_Beobachter_Ausgabe.Count > 0 Then Return True
      Return False

    End Get
  End Property

  ''' <summary>
  ''' Returns Nothing for a blank series or the empty GUID. Otherwise it keeps one clsRingserie and
  ''' builds a new one only when the combo's series GUID differs from the cached object's GUID.
  ''' </summary>
  Private ReadOnly Property Ringserie As BaseClasses.clsRingserie
    Get

      If GUID_Ringserie.Trim = "" Then Return Nothing

      If GUID_Equal(Guid.Empty.ToString, GUID_Ringserie) Then Return Nothing

      If _Ringserie Is Nothing Then
        _Ringserie = New BaseClasses.clsRingserie(_App, GUID_Ringserie)
      Else
        If Not GUID_Equal(_Ringserie.GUID_Ringserie, GUID_Ringserie) Then _Ringserie = New BaseClasses.clsRingserie(_App, GUID_Ringserie)
      End If

      Return _Ringserie

    End Get
  End Property


  Private ReadOnly Property Ringverwendung() As BaseClasses.clsRingverwendung
    Get
      If _Ringverwendung Is Nothing Then _Ringverwendung = New BaseClasses.clsRingverwendung(_App)
      Return _Ringverwendung
    End Get
  End Property


  ''' <summary>
  ''' The clsRinge object is created once, but mode, series and MaxRows are set again on every
  ''' access. Because GUID_Ringserie is read from the combo each time, callers always get the
  ''' current series without extra bookkeeping.
  ''' </summary>
  Private ReadOnly Property RingeZentrale() As BaseClasses.clsRinge
    Get

      If _RingeZentrale Is Nothing Then _RingeZentrale = New BaseClasses.clsRinge(_App)

      With _RingeZentrale
        .ID_AddIn = BaseClasses.clsEnums.eAddInType.BirdBase
        .Modus = BaseClasses.clsRinge.eModus.EinzelringAusgabeZentrale
        .GUID_Ringserie = GUID_Ringserie
        .MaxRows = 0
      End With

      Return _RingeZentrale

    End Get
  End Property


  ''' <summary>
  ''' Returns the GUIDs of the selected rings in the left grid. In single-ring view the grid has a
  ''' GUID_Ring column and its selected values are returned directly. In range view each selected
  ''' row is expanded through a database query.
  ''' </summary>
  Public ReadOnly Property GUIDRingeSelectedZentrale() As List(Of String)
    Get

      Dim GUIDs As New List(Of String)

      Dim sd As DataSet
      Dim v0, v1 As Integer

      If GridGroupingZentrale.Column_Contains("GUID_Ring") Then Return GridGroupingZentrale.SelectedValuesList("GUID_Ring")

      For Each oRowZ In GridGroupingZentrale.AusgewaehlteZeilen

        ' Null start or end numbers become 0 through NZ and are then skipped, as are reversed
        ' ranges. For example, a row 1001–1005 passes, while 1005–1001 or a row with an empty end
        ' yields nothing.
        v0 = NZ(oRowZ("RingnummerStart"), 0)
        v1 = NZ(oRowZ("RingnummerEnde"), 0)

        If v0 = 0 Then Continue For
        If v1 = 0 Then Continue For
        If v0 > v1 Then Continue For

        ' Both bounds are inclusive and only non-deleted rings of the current series count, so the
        ' row 1001–1005 returns the GUIDs of ring numbers 1001 to 1005 that exist in tblRinge.
        sd = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ring AS GUID_Ring FROM tblRinge WHERE Flag_Deleted=0 AND GUID_Ringserie=" & FormatGUID(GUID_Ringserie, _App.Database.OLEDBConnection, ",", True) & " AND RingnummerZahl >= " & v0 & " AND RingnummerZahl <= " & v1, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        If sd Is Nothing Then Continue For
        If sd.Tables(0).Rows.Count = 0 Then Continue For

        For Each oRow As DataRow In sd.Tables(0).Rows
          GUIDs.Add(FormatGUID_Std(NZ(oRow("GUID_Ring"), "").ToString))
        Next

      Next

      Return GUIDs

    End Get
  End Property

  ''' <summary>
  ''' Counterpart of GUIDRingeSelectedZentrale for the right grid. It uses the same direct GUID_Ring
  ''' path and the same range query on series and number range.
  ''' </summary>
  Public ReadOnly Property GUIDRingeSelectedBeringer() As List(Of String)
    Get

      Dim GUIDs As New List(Of String)

      Dim sd As DataSet
      Dim v0, v1 As Integer

      If GridGroupingBeringer.Column_Contains("GUID_Ring") Then Return GridGroupingBeringer.SelectedValuesList("GUID_Ring")

      For Each oRowZ In GridGroupingBeringer.AusgewaehlteZeilen

        v0 = NZ(oRowZ("RingnummerStart"), 0)
        v1 = NZ(oRowZ("RingnummerEnde"), 0)

        If v0 = 0 Then Continue For
        If v1 = 0 Then Continue For
        If v0 > v1 Then Continue For

        sd = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ring AS GUID_Ring FROM tblRinge WHERE Flag_Deleted=0 AND GUID_Ringserie=" & FormatGUID(GUID_Ringserie, _App.Database.OLEDBConnection, ",", True) & " AND RingnummerZahl >= " & v0 & " AND RingnummerZahl <= " & v1, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        If sd Is Nothing Then Continue For
        If sd.Tables(0).Rows.Count = 0 Then Continue For

        For Each oRow As DataRow In sd.Tables(0).Rows
          GUIDs.Add(FormatGUID_Std(NZ(oRow("GUID_Ring"), "").ToString))
        Next

      Next

      Return GUIDs

    End Get
  End Property


  ''' <summary>
  ''' Like RingeZentrale, but in EinzelringAusgabe mode and with the bander from the combo applied
  ''' on every access, so switching the bander needs only a refill, not a new object.
  ''' </summary>
  Private ReadOnly Property RingeBeringer() As BaseClasses.clsRinge
    Get

      If _RingeBeringer Is Nothing Then _RingeBeringer = New BaseClasses.clsRinge(_App)

      With _RingeBeringer
        .ID_AddIn = BaseClasses.clsEnums.eAddInType.BirdBase
        .Modus = BaseClasses.clsRinge.eModus.EinzelringAusgabe
        .GUID_Ringserie = GUID_Ringserie
        .GUID_Beobachter = GUID_Beobachter
        .MaxRows = 0
      End With

      Return _RingeBeringer

    End Get
  End Property

#End Region


#Region "außenwirksame Eigenschaften"

  ''' <summary>
  ''' Setting the application starts InitForm immediately, so this must be the first thing a caller
  ''' sets. Every later step, from the grid settings to the ribbon images, reads from _App.
  ''' </summary>
  Public Property Application() As BaseClasses.clsApplication
    Set(value As BaseClasses.clsApplication)
      _App = value

      InitForm()

    End Set
    Get
      Return _App
    End Get
  End Property

  Public Property Init_GUID_Beobachter() As String
    Set(value As String)
      _Init_GUID_Beobachter = value
    End Set
    Get
      Return FormatGUID_Std(_Init_GUID_Beobachter)
    End Get
  End Property
  Public Property Init_GUID_Ringserie() As String
    Set(value As String)
      _Init_GUID_Ringserie = value
    End Set
    Get
      Return FormatGUID_Std(_Init_GUID_Ringserie)
    End Get
  End Property

#End Region


#Region "Felder lesen"

  ''' <summary>
  ''' An empty combo becomes the empty GUID string instead of "", so every caller can test it with
  ''' GUID_Empty and the SQL helpers always receive a GUID-shaped value.
  ''' </summary>
  Private ReadOnly Property GUID_Beobachter() As String
    Get
      If Wert(txtBeringer) = "" Then

        Return Guid.Empty.ToString

      Else

        Return FormatGUID_Std(Wert(txtBeringer))

      End If
    End Get
  End Property
  ''' <summary>
  ''' Same normalisation as GUID_Beobachter for the series combo. Because RingeZentrale and
  ''' RingeBeringer read this on every access, the combo text is the single source of the current
  ''' series.
  ''' </summary>
  Private ReadOnly Property GUID_Ringserie() As String
    Get
      If Wert(txtRingserie) = "" Then

        Return Guid.Empty.ToString

      Else

        Return FormatGUID_Std(Wert(txtRingserie))

      End If
    End Get
  End Property

  ''' <summary>
  ''' Each of the four WriteOnly setters stores its part and then redraws the whole group title, so
  ''' the heading and suffix of one side stay in step.
  ''' </summary>
  Private WriteOnly Property UeberschriftZentrale() As String
    Set(value As String)
      _UeberschriftZentrale = value
      GruppentitelSetzen(RootZentrale, _UeberschriftZentrale, _ZusatzZentrale)
    End Set
  End Property

  Private WriteOnly Property ZusatzZentrale() As String
    Set(value As String)
      _ZusatzZentrale = value
      GruppentitelSetzen(RootZentrale, _UeberschriftZentrale, _ZusatzZentrale)
    End Set
  End Property


  Private WriteOnly Property UeberschriftBeringer() As String
    Set(value As String)
      _UeberschriftBeringer = value
      GruppentitelSetzen(RootBeringer, _UeberschriftBeringer, _ZusatzBeringer)
    End Set
  End Property

  Private WriteOnly Property ZusatzBeringer() As String
    Set(value As String)
      _ZusatzBeringer = value
      GruppentitelSetzen(RootBeringer, _UeberschriftBeringer, _ZusatzBeringer)
    End Set
  End Property


  ''' <summary>
  ''' Builds a group title from heading and suffix, separated by a dash. The fill methods pass blank
  ''' suffixes such as " " to show the heading alone. Example: heading "Ringbestand Zentrale
  ''' (Einzelringe)" with suffix "12 Ringe verfügbar" gives "Ringbestand Zentrale (Einzelringe)  —
  ''' 12 Ringe verfügbar".
  ''' </summary>
  Private Shared Sub GruppentitelSetzen(Gruppe As DevExpress.XtraLayout.LayoutControlGroup, Ueberschrift As String, Zusatz As String)

    If Gruppe Is Nothing Then Exit Sub

    If Zusatz Is Nothing OrElse Zusatz.Trim = "" Then
      Gruppe.Text = Ueberschrift
    Else
      Gruppe.Text = Ueberschrift & "  —  " & Zusatz.Trim
    End If

  End Sub

#End Region


#Region "Initialisierung"

  ''' <summary>
  ''' The ribbon wrapper can only be built after InitializeComponent has created RibbonControl.
  ''' Create_ModulRibbonButtons relies on _Ribbon being present later.
  ''' </summary>
  Public Sub New()

    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()

    ' Fügen Sie Initialisierungen nach dem Aufruf InitializeComponent() hinzu.

    _Ribbon = New clsRibbon(RibbonControl)


  End Sub

  ''' <summary>
  ''' Row heights, group head sizes, margins and the alignment of the header zones are applied
  ''' before MyBase.OnLoad, so they are in place before Load handlers run and before the form is
  ''' first shown. Date fields are set up afterwards.
  ''' </summary>
  Protected Overrides Sub OnLoad(e As EventArgs)

    clsLayoutZeilen.ApplyZeilenmasseAlle(Me, Font)
    clsLayoutZeilen.ApplyGruppenkopfAlle(Me, Font)

    RaenderSetzen()
    KopfzonenAngleichen()

    MyBase.OnLoad(e)

    clsDatumsfeld.AlleEinrichten(Me)

  End Sub

  ''' <summary>
  ''' Panel1 gets the full margin on its left, top and bottom and half of it toward the splitter;
  ''' Panel2 gets the mirror image. With cRandAussen = 8 that gives 8, 8, 4, 8 and 4, 8, 8, 8.
  ''' </summary>
  Private Sub RaenderSetzen()

    SplitterMain.Panel1.Padding = New Padding(cRandAussen, cRandAussen, cRandAussen \ 2, cRandAussen)
    SplitterMain.Panel2.Padding = New Padding(cRandAussen \ 2, cRandAussen, cRandAussen, cRandAussen)

  End Sub
  ''' <summary>
  ''' Makes the header zones of both sides equally tall. The bander side holds the property grid,
  ''' the central side gets a filler of matching height. The base is three text rows; if the
  ''' property grid needs more, the larger value wins and the difference goes into the filler.
  ''' Example: row height 20 gives a base of 60; a grid that wants 70 plus 4 padding gives 74, so
  ''' the item gets 74 and the filler 14.
  ''' </summary>
  Private Sub KopfzonenAngleichen()
    If _GleichtKopfzonenAn Then Exit Sub

    Dim Zeilenhoehe As Integer = clsLayoutZeilen.Zeilenhoehe(Font)
    If Zeilenhoehe < 1 Then Exit Sub
    Dim BasisHoehe As Integer = 3 * Zeilenhoehe

    Dim PropertyGridHoehe As Integer = PropertyGridBeringer.GewuenschteHoehe
    If PropertyGridHoehe > 0 Then PropertyGridHoehe += Innenabstand(itemPropertyGrid, PropertyGridBeringer, Zeilenhoehe)

    If PropertyGridHoehe > BasisHoehe Then BasisHoehe = PropertyGridHoehe

    ' The flag is set before resizing and cleared in Finally, so a height-change event raised
    ' during SetItemHeight cannot re-enter, and an exception cannot leave the method blocked for
    ' good.
    _GleichtKopfzonenAn = True
    Try
      clsLayoutZeilen.SetItemHeight(itemPropertyGrid, BasisHoehe)
      FuellerSetzen(BasisHoehe - 3 * Zeilenhoehe)
    Finally
      _GleichtKopfzonenAn = False
    End Try
  End Sub

  ''' <summary>
  ''' Padding between a layout item and its control, counted only when it lies between 0 and one row
  ''' height. Example: item 74 and control 70 give 4; item 120 and control 70 give 50, which is more
  ''' than a 20-pixel row, so 0 is used.
  ''' </summary>
  Private Shared Function Innenabstand(Element As DevExpress.XtraLayout.LayoutControlItem, Inhalt As Control, Zeilenhoehe As Integer) As Integer
    If Element Is Nothing Then Return 0
    If Inhalt Is Nothing Then Return 0

    Dim Raum As Integer = Element.Height - Inhalt.Height
    If Raum < 0 Then Return 0
    If Raum > Zeilenhoehe Then Return 0
    Return Raum
  End Function

  ''' <summary>
  ''' Fixes the filler to exactly the given height, or hides it for 0 or less. Begin/EndUpdate batch
  ''' the changes into one layout pass. When hidden, the last size constraints are left in place.
  ''' </summary>
  Private Sub FuellerSetzen(Hoehe As Integer)
    LayoutZentrale.BeginUpdate()
    Try
      If Hoehe > 0 Then
        spaceKopfZentrale.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        spaceKopfZentrale.MinSize = New Size(0, Hoehe)
        spaceKopfZentrale.MaxSize = New Size(0, Hoehe)
      End If
      spaceKopfZentrale.Visibility = If(Hoehe > 0, DevExpress.XtraLayout.Utils.LayoutVisibility.Always, DevExpress.XtraLayout.Utils.LayoutVisibility.Never)
    Finally
      LayoutZentrale.EndUpdate()
    End Try

  End Sub
  ''' <summary>
  ''' The property grid reports a new desired height whenever its rows change, for example after
  ''' RefreshPropertiesBeringer. The header zones are then realigned.
  ''' </summary>
  Private Sub PropertyGridBeringer_GewuenschteHoeheGeaendert(sender As Object, e As EventArgs) Handles PropertyGridBeringer.GewuenschteHoeheGeaendert
    KopfzonenAngleichen()
  End Sub

  ''' <summary>
  ''' Null-safe text of a combo's value: a missing control or an empty value both yield "".
  ''' </summary>
  Private Shared Function Wert(feld As FilterTextBox) As String
    If feld Is Nothing OrElse feld.Value Is Nothing Then Return ""
    Return feld.Value.ToString
  End Function

  ''' <summary>
  ''' Configures the form once, from the Application setter. It restores the window (900×600 centred
  ''' by default), sets up both grids and filter bars, then the header buttons, menus and ribbon.
  ''' Header buttons must exist before the final RefreshDesign sets their state.
  ''' </summary>
  Private Sub InitForm()

    _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 900, 600, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)

    ' Both grids are read-only and get identical settings apart from RegistryType. GUID and
    ' range-bound columns stay hidden, and RegistryType is replaced later by FillGrid* to keep
    ' separate layouts for single-ring and range views.
    With Me.GridGroupingZentrale

      .AppTitle = _App.Version.AppTitle
      .RegistryName = cRegistryName
      .RegistryType = "Zentrale"

      .IsUseInternColumnRemove = True
      .IsUseInternColumnSelection = True
      .InternContextmenuOnHeaders_ShowColumnSelector = True
      .InternContextmenuOnHeaders_ShowRemoveColumn = True
      .InternContextmenuOnHeaders_Enabled = True
      .InternContextmenuOnHeaders_ShowEnableFilterBar = True

      .IsReadOnly = True

      .FixedColumnWidths_Set("Ausgabedatum", 100)

      .ExcludeColumns.Add("GUID_Ringserie")
      .ExcludeColumns.Add("GUID_Ring")
      .ExcludeColumns.Add("GUID_Beobachter")
      .ExcludeColumns.Add("GUID_Beobachter_Alt")

      .ExcludeColumns.Add("Ringserie")
      .ExcludeColumns.Add("RingnummerStart")
      .ExcludeColumns.Add("RingnummerEnde")

      .ExcludeColumns.Add("Bemerkung")


      .ColumnCaptions.Add("RingnummerZahl", "Ringnummer (Zahl)")
      .ColumnCaptions.Add("Beobachter_Alt", "Beobachter (Alt)")

      .IsUseAutoColumnWidths = True

      .AllowUserResizeRows = False

      .AlternatingRowColor = _App.System.AlternatingRowColor
      .SelectionBackColor = _App.System.SelectionColor

      .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
      .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

    End With


    With Me.GridGroupingBeringer

      .AppTitle = _App.Version.AppTitle
      .RegistryName = cRegistryName
      .RegistryType = "Beringer"

      .IsUseInternColumnRemove = True
      .IsUseInternColumnSelection = True
      .InternContextmenuOnHeaders_ShowColumnSelector = True
      .InternContextmenuOnHeaders_ShowRemoveColumn = True
      .InternContextmenuOnHeaders_Enabled = True
      .InternContextmenuOnHeaders_ShowEnableFilterBar = True

      .IsReadOnly = True

      .FixedColumnWidths_Set("Ausgabedatum", 100)

      .ExcludeColumns.Add("GUID_Ringserie")
      .ExcludeColumns.Add("GUID_Ring")
      .ExcludeColumns.Add("GUID_Beobachter")
      .ExcludeColumns.Add("GUID_Beobachter_Alt")

      .ExcludeColumns.Add("Ringserie")
      .ExcludeColumns.Add("RingnummerStart")
      .ExcludeColumns.Add("RingnummerEnde")

      .ExcludeColumns.Add("Bemerkung")

      .ColumnCaptions.Add("RingnummerZahl", "Ringnummer (Zahl)")
      .ColumnCaptions.Add("Beobachter_Alt", "Beobachter (Alt)")

      .IsUseAutoColumnWidths = True

      .AllowUserResizeRows = False

      .AlternatingRowColor = _App.System.AlternatingRowColor
      .SelectionBackColor = _App.System.SelectionColor

      .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
      .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

    End With


    ' The filter bars treat Ringnummer as numeric and hide the GUID columns from the field choice,
    ' using the same captions as the grids.
    With Me.SimpleFilterBarZentrale

      .NumericFields.Clear()
      .NumericFields.Add("Ringnummer")

      .ExcludeColumns.Add("GUID_Ring")
      .ExcludeColumns.Add("GUID_Beobachter")
      .ExcludeColumns.Add("GUID_Beobachter_Alt")

      .FieldCaptions.Add("RingnummerZahl", "Ringnummer (Zahl)")
      .FieldCaptions.Add("Beobachter_Alt", "Beobachter (Alt)")

    End With


    With Me.SimpleFilterBarBeringer

      .NumericFields.Clear()
      .NumericFields.Add("Ringnummer")

      .ExcludeColumns.Add("GUID_Ring")
      .ExcludeColumns.Add("GUID_Beobachter")
      .ExcludeColumns.Add("GUID_Beobachter_Alt")

      .FieldCaptions.Add("RingnummerZahl", "Ringnummer (Zahl)")
      .FieldCaptions.Add("Beobachter_Alt", "Beobachter (Alt)")

    End With


    KopfschaltflaechenEinrichten()

    ContextMenu_Init()

    Create_ModulRibbonButtons()

    ' Das Datumsfeld vorbelegen
    txtDatum.EditValue = Now.Date

    RefreshDesign()

  End Sub

  ''' <summary>
  ''' Each entry carries its cCMenu_ id and is routed through Menu_Clicked to MenueVerteilen. The
  ''' copy entry and its separator are created here but shown only in range view by the
  ''' ContextMenuOeffnet handlers.
  ''' </summary>
  Private Sub ContextMenu_Init()

    _ContextMenuLeft = _MenuHelferLeft.MenueAnlegen(GridGroupingZentrale)
    _MenuHelferLeft.EintragAnlegen(_ContextMenuLeft, cCMenu_CopyRingBereich_Zentrale, "Ringbereich kopieren", _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Kopieren), "Ringbereich kopieren", AddressOf Menu_Clicked)
    _MenuHelferLeft.TrennerSetzen(cCMenu_CopyRingBereich_Zentrale_Separator)
    _MenuHelferLeft.EintragAnlegen(_ContextMenuLeft, cCMenu_RingeAusgabe, "Ringe ausgeben", _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Ausgabe1), "Ringe ausgeben", AddressOf Menu_Clicked)
    _MenuHelferLeft.EintragAnlegen(_ContextMenuLeft, cCMenu_RingeVerloren_Zentrale, "Ringe abschreiben", _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.AbschreibenDreieck), "Ringe abschreiben", AddressOf Menu_Clicked)
    _MenuHelferLeft.EintragAnlegen(_ContextMenuLeft, cCMenu_RingeGefunden_Zentrale, "Ringe wiederherstellen", _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.WiederherstellenPentagon), "Ringe wiederherstellen", AddressOf Menu_Clicked)

    GridGroupingZentrale.ContextMenuDev = _ContextMenuLeft

    _ContextMenuRight = _MenuHelferRight.MenueAnlegen(GridGroupingBeringer)
    _MenuHelferRight.EintragAnlegen(_ContextMenuRight, cCMenu_CopyRingbereich_Beringer, "Ringbereich kopieren", _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Kopieren), "Ringbereich kopieren", AddressOf Menu_Clicked)
    _MenuHelferRight.TrennerSetzen(cCMenu_CopyRingbereich_Beringer_Separator)
    _MenuHelferRight.EintragAnlegen(_ContextMenuRight, cCMenu_RingeRueckgabe, "Ringe zurückgeben", _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Rueckgabe1), "Ringe zurückgeben", AddressOf Menu_Clicked)
    _MenuHelferRight.EintragAnlegen(_ContextMenuRight, cCMenu_RingeVerloren_Beringer, "Ringe abschreiben", _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.AbschreibenDreieck), "Ringe abschreiben", AddressOf Menu_Clicked)
    _MenuHelferRight.EintragAnlegen(_ContextMenuRight, cCMenu_RingeGefunden_Beringer, "Ringe wiederherstellen", _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.WiederherstellenPentagon), "Ringe wiederherstellen", AddressOf Menu_Clicked)
    _MenuHelferRight.EintragAnlegen(_ContextMenuRight, cCMenu_RingeWeitergabe, "Ringe weitergeben", _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.ErgebnisListeVerknuepfen), "Ringe weitergeben", AddressOf Menu_Clicked)

    GridGroupingBeringer.ContextMenuDev = _ContextMenuRight

  End Sub
  ''' <summary>
  ''' Each group gets two toggle buttons (view and lost rings) and one plain filter-reset button.
  ''' Toggles raise CustomButtonChecked/Unchecked, plain buttons raise CustomButtonClick, so they
  ''' end up in different handlers.
  ''' </summary>
  Private Sub KopfschaltflaechenEinrichten()
    With _App.NetObjects.RessourcenFiles
      Kopfschaltflaechen.AnlegenUmschalter(RootZentrale, .GetImage(7165), "Ringe als Ringbereiche anzeigen", cKnopfZentraleAnsicht)
      Kopfschaltflaechen.AnlegenUmschalter(RootZentrale, .GetImage(7243), "Verlorene Ringe anzeigen", cKnopfZentraleVerloren)
      Kopfschaltflaechen.Anlegen(RootZentrale, .GetImage(7065), "Filter entfernen", cKnopfZentraleFilter)

      Kopfschaltflaechen.AnlegenUmschalter(RootBeringer, .GetImage(7165), "Ringe als Ringbereiche anzeigen", cKnopfBeringerAnsicht)
      Kopfschaltflaechen.AnlegenUmschalter(RootBeringer, .GetImage(7243), "Verlorene Ringe anzeigen", cKnopfBeringerVerloren)
      Kopfschaltflaechen.Anlegen(RootBeringer, .GetImage(7065), "Filter entfernen", cKnopfBeringerFilter)
    End With
  End Sub
  ''' <summary>
  ''' Copies the four persisted settings onto the toggle buttons and sets tooltips that name what
  ''' the next click will do. For example, when range view is on, the tooltip offers "Ringe als
  ''' Einzelringe anzeigen". The flag is reset in Finally so a failure cannot leave toggles ignored.
  ''' </summary>
  Private Sub RefreshDesign()
    _SetztZustandSelbst = True
    Try

      ZustandUndHinweis(RootBeringer, cKnopfBeringerAnsicht, IsShowRingbereicheBeringer, "Ringe als Einzelringe anzeigen", "Ringe als Ringbereiche anzeigen")
      ZustandUndHinweis(RootZentrale, cKnopfZentraleAnsicht, IsShowRingbereicheZentrale, "Ringe als Einzelringe anzeigen", "Ringe als Ringbereiche anzeigen")
      ZustandUndHinweis(RootBeringer, cKnopfBeringerVerloren, IsShowVerlorenBeringer, "Verfügbare Ringe anzeigen", "Verlorene Ringe anzeigen")
      ZustandUndHinweis(RootZentrale, cKnopfZentraleVerloren, IsShowVerlorenZentrale, "Verfügbare Ringe anzeigen", "Verlorene Ringe anzeigen")

    Finally
      _SetztZustandSelbst = False
    End Try
  End Sub
  Private Shared Sub ZustandUndHinweis(Gruppe As DevExpress.XtraLayout.LayoutControlGroup, Kennung As String, Gesetzt As Boolean, HinweisGesetzt As String, HinweisOffen As String)
    Kopfschaltflaechen.ZustandSetzen(Gruppe, Kennung, Gesetzt)
    Kopfschaltflaechen.HinweisSetzen(Gruppe, Kennung, If(Gesetzt, HinweisGesetzt, HinweisOffen))
  End Sub
  ''' <summary>
  ''' Builds one tab with three groups: central stock, bander, and finishing. Button ids equal the
  ''' context-menu ids, so Ribbon_Clicked and Menu_Clicked share MenueVerteilen. Ctrl+Right issues
  ''' rings from the left grid to the right one, Ctrl+Left returns them.
  ''' </summary>
  Private Sub Create_ModulRibbonButtons()

    Dim rbp As DevExpress.XtraBars.Ribbon.RibbonPage
    Dim rbg As DevExpress.XtraBars.Ribbon.RibbonPageGroup

    rbp = _Ribbon.AddTab("Ringausgabe",
                         Nothing,
                         "Tab_Ringausgabe",
                         "",
                         "Funktionen der Ringausgabe",
                         "Ringausgabe",
                         AccessibleRole.Default,
                         True)

    ' Menübuttons
    rbg = _Ribbon.AddGroup(rbp,
                           "Funktionen Zentrale",
                           cRibbon_Group_Zentrale,
                           0,
                           0,
                           "",
                           True)

    _Ribbon.AddBigButton(rbg,
                         "Ringe ausgeben",
                         cCMenu_RingeAusgabe,
                         0, 7142,
                         3168,
                         "Ringe an den Beringer ausgeben.",
                         "Ringe ausgeben",
                         Keys.Control Or Keys.Right,
                         "",
                         BarItemVisibility.Always,
                         True,
                         AddressOf Ribbon_Clicked,
                         False)

    _Ribbon.AddBigButton(rbg,
                         "Ringe abschreiben",
                         cCMenu_RingeVerloren_Zentrale,
                         0, 7243,
                         3172,
                         "Kennzeichnet die ausgewählten Ringe in der Zentrale als abgeschrieben.",
                         "Ringe abschreiben",
                         Keys.None,
                         "",
                         BarItemVisibility.Always,
                         True,
                         AddressOf Ribbon_Clicked,
                         False)

    _Ribbon.AddBigButton(rbg,
                         "Ringe wiederherstellen",
                         cCMenu_RingeGefunden_Zentrale,
                         0, 7244,
                         3175,
                         "Kennzeichnet die ausgewählten Ringe in der Zentrale als verfügbar.",
                         "Ringe wiederherstellen",
                         Keys.None,
                         "",
                         BarItemVisibility.Always,
                         True,
                         AddressOf Ribbon_Clicked,
                         False)

    _Ribbon.AddBigButton(rbg,
                         "Filter entfernen",
                         cCMenu_FilterEntfernen_Zentrale,
                         0, 7065,
                         3034,
                         "Zeigt alle verfügbaren Ringe der Zentrale für die gewählte Ringserie an.",
                         "Filter entfernen",
                         Keys.None,
                         "",
                         BarItemVisibility.Always,
                         True,
                         AddressOf Ribbon_Clicked,
                         True)

    rbg = _Ribbon.AddGroup(rbp,
                           "Funktionen Beringer",
                           cRibbon_Group_Beringer,
                           0,
                           0,
                           "",
                           True)

    _Ribbon.AddBigButton(rbg,
                         "Ringe zurückgeben",
                         cCMenu_RingeRueckgabe,
                         0, 7141,
                         3167,
                         "Ringe an die Zentrale zurückgeben.",
                         "Ringe zurückgeben",
                         Keys.Control Or Keys.Left,
                         "",
                         BarItemVisibility.Always,
                         True,
                         AddressOf Ribbon_Clicked,
                         False)

    _Ribbon.AddBigButton(rbg,
                         "Ringe abschreiben",
                         cCMenu_RingeVerloren_Beringer,
                         0, 7243,
                         3172,
                         "Kennzeichnet die ausgewählten Ringe beim Beringer als abgeschrieben.",
                         "Ringe abschreiben",
                         Keys.None,
                         "",
                         BarItemVisibility.Always,
                         True,
                         AddressOf Ribbon_Clicked,
                         False)

    _Ribbon.AddBigButton(rbg,
                         "Ringe wiederherstellen",
                         cCMenu_RingeGefunden_Beringer,
                         0, 7244,
                         3175,
                         "Kennzeichnet die ausgewählten Ringe beim Beringer als verfügbar.",
                         "Ringe wiederherstellen",
                         Keys.None,
                         "",
                         BarItemVisibility.Always,
                         True,
                         AddressOf Ribbon_Clicked,
                         False)

    _Ribbon.AddBigButton(rbg,
                         "Ringe weitergeben",
                         cCMenu_RingeWeitergabe,
                         0, 7242,
                         3180,
                         "Ringe an einen anderen Beringer weitergeben.",
                         "Ringe weitergeben",
                         Keys.None,
                         "",
                         BarItemVisibility.Always,
                         True,
                         AddressOf Ribbon_Clicked,
                         True)

    _Ribbon.AddBigButton(rbg,
                         "Filter entfernen",
                         cCMenu_FilterEntfernen_Beringer,
                         0, 7065,
                         3034,
                         "Zeigt alle verfügbaren Ringe des Beringers für die gewählte Ringserie an.",
                         "Filter entfernen",
                         Keys.None,
                         "",
                         BarItemVisibility.Always,
                         True,
                         AddressOf Ribbon_Clicked,
                         False)

    rbg = _Ribbon.AddGroup(rbp,
                           "Aktionen",
                           cRibbon_Group_Aktionen,
                           0,
                           0,
                           "",
                           True)

    _Ribbon.AddBigButton(rbg,
                         "Für Ringliste markieren",
                         cCMenu_Add_To_Ringeliste,
                         0, 7019,
                         3011,
                         "Markiert den aktuellen Beringer für die Ausgabe einer Ringliste.",
                         "Für Ringliste markieren",
                         Keys.None,
                         "",
                         BarItemVisibility.Always,
                         True,
                         AddressOf Ribbon_Clicked,
                         False)

    _Ribbon.AddBigButton(rbg,
                         "Ringausgabe abschließen",
                         cCMenu_Ringeliste_erstellen,
                         0, 7470,
                         3212,
                         "Erstellt alle notwendigen Ringlisten und sendet diese bei Bedarf an die Beringer.",
                         "Ringausgabe abschließen",
                         Keys.None,
                         "",
                         BarItemVisibility.Always,
                         True,
                         AddressOf Ribbon_Clicked,
                         False)

  End Sub

  ''' <summary>
  ''' Sets every ribbon button and the header filter buttons from the current state. The early exit
  ''' covers calls before Create_ModulRibbonButtons has run, since fill methods and grid events can
  ''' already call this.
  ''' </summary>
  Private Sub RefreshButtons()

    If _Ribbon Is Nothing OrElse _Ribbon.GetButton(cCMenu_RingeAusgabe) Is Nothing Then Exit Sub

    Dim _SelectedZentrale As Boolean = (GridGroupingZentrale.AnzahlAusgewaehlt > 0)
    Dim _SelectedBeringer As Boolean = (GridGroupingBeringer.AnzahlAusgewaehlt > 0)


    ' Issuing needs a selection in the left grid plus a bander and a series. The other central
    ' actions need only a selection.
    _Ribbon.GetButton(cCMenu_RingeAusgabe).Enabled = _SelectedZentrale And Not GUID_Empty(GUID_Beobachter) And Not GUID_Empty(GUID_Ringserie)

    _Ribbon.GetButton(cCMenu_RingeVerloren_Zentrale).Enabled = _SelectedZentrale
    _Ribbon.GetButton(cCMenu_RingeGefunden_Zentrale).Enabled = _SelectedZentrale

    _Ribbon.GetButton(cCMenu_RingeRueckgabe).Enabled = _SelectedBeringer
    _Ribbon.GetButton(cCMenu_RingeVerloren_Beringer).Enabled = _SelectedBeringer
    _Ribbon.GetButton(cCMenu_RingeGefunden_Beringer).Enabled = _SelectedBeringer
    _Ribbon.GetButton(cCMenu_RingeWeitergabe).Enabled = _SelectedBeringer

    _Ribbon.GetButton(cCMenu_Ringeliste_erstellen).Enabled = HasAusgabe

    _Ribbon.GetButton(cCMenu_Add_To_Ringeliste).Enabled = Not GUID_Empty(GUID_Beobachter)

    ' In binding-source mode the filter lives in the bar's FilterText; otherwise it is the
    ' WhereClause held by clsRinge. Either non-empty value enables both the ribbon button and the
    ' header filter button of that side.
    Dim FilterA As Boolean = If(SimpleFilterBarZentrale.ReturnBindingSource, SimpleFilterBarZentrale.FilterText <> "", RingeZentrale.WhereClause <> "")
    _Ribbon.GetButton(cCMenu_FilterEntfernen_Zentrale).Enabled = FilterA
    Kopfschaltflaechen.Freigeben(RootZentrale, cKnopfZentraleFilter, FilterA)


    Dim FilterB As Boolean = If(SimpleFilterBarBeringer.ReturnBindingSource, SimpleFilterBarBeringer.FilterText <> "", RingeBeringer.WhereClause <> "")
    _Ribbon.GetButton(cCMenu_FilterEntfernen_Beringer).Enabled = FilterB
    Kopfschaltflaechen.Freigeben(RootBeringer, cKnopfBeringerFilter, FilterB)

  End Sub

  ''' <summary>
  ''' Finds the command id for a context menu click. A DXMenuItem sender has its Tag converted
  ''' directly; if the tag is still not numeric, it is fetched late-bound from the sender's Tag
  ''' property, and non-numeric tags end the call without action.
  ''' </summary>
  Private Sub Menu_Clicked(sender As Object, e As EventArgs)

    Dim iMenuTag As Integer = 0
    Dim oMenuTag As Object = Nothing

    ' Das Tag des Menupunktes auslesen:
    Dim oMenu As DevExpress.Utils.Menu.DXMenuItem = TryCast(sender, DevExpress.Utils.Menu.DXMenuItem)

    If Not oMenu Is Nothing Then
      oMenuTag = oMenu.Tag
      iMenuTag = CInt(oMenuTag)

    End If

    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(oMenuTag) = False Then

      If oMenuTag Is Nothing Then oMenuTag = CallByName(sender, "Tag", CallType.Get)

      If Standard.BaseClasses.clsGlobalFunctions.IsNumber(oMenuTag) = False Then Exit Sub

      iMenuTag = CInt(oMenuTag)

    End If

    MenueVerteilen(iMenuTag)

  End Sub

  ''' <summary>
  ''' Ribbon items carry a clsRibbonTag whose MenuConstants holds the same id as the matching
  ''' context entry; items without one are ignored.
  ''' </summary>
  Private Sub Ribbon_Clicked(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    If e Is Nothing OrElse e.Item Is Nothing Then Exit Sub

    Dim _RibbonTag As clsRibbonTag = TryCast(e.Item.Tag, clsRibbonTag)

    If _RibbonTag Is Nothing Then Exit Sub

    MenueVerteilen(_RibbonTag.MenuConstants)

  End Sub

  ''' <summary>
  ''' Central dispatch for ribbon and context menu. The Boolean passed to the Verloren/Gefunden/Copy
  ''' methods chooses the bander grid (True) or the central grid (False). Buttons are refreshed
  ''' after every command, since most commands change selection, data or the pending list.
  ''' </summary>
  Private Sub MenueVerteilen(nTag As Integer)

    Select Case nTag

      Case cCMenu_RingeAusgabe
        SelectedRingeAusgabe()

      Case cCMenu_RingeVerloren_Zentrale
        SelectedRingeVerloren(False)

      Case cCMenu_RingeGefunden_Zentrale
        SelectedRingeGefunden(False)

      Case cCMenu_RingeRueckgabe
        SelectedRingeRueckgabe()

      Case cCMenu_RingeVerloren_Beringer
        SelectedRingeVerloren(True)

      Case cCMenu_RingeGefunden_Beringer
        SelectedRingeGefunden(True)

      Case cCMenu_RingeWeitergabe
        SelectedRingeWeitergabe()

      Case cCMenu_CopyRingbereich_Beringer
        CopyRingBereich(True)

      Case cCMenu_CopyRingBereich_Zentrale
        CopyRingBereich(False)

      Case cCMenu_Ringeliste_erstellen
        CreateRinglisten()

      Case cCMenu_Add_To_Ringeliste
        Add_GUID_Beobachter_Ausgabe(GUID_Beobachter)

      ' Clears only the stored WhereClause and refills without Reset, unlike the header filter
      ' button, which also reloads the data.
      Case cCMenu_FilterEntfernen_Zentrale
        RingeZentrale.WhereClause = ""
        FillGridZentrale()

      Case cCMenu_FilterEntfernen_Beringer
        RingeBeringer.WhereClause = ""
        FillGridBeringer()

    End Select

    RefreshButtons()

  End Sub


  ''' <summary>
  ''' A new series changes the content of both grids, so both are reloaded with ReloadData; a new
  ''' bander affects only the right grid.
  ''' </summary>
  Private Sub txtRingserie_ValueChanged(Sender As Object) Handles txtRingserie.ValueChanged
    If _IsLoading Then Exit Sub
    FillGridZentrale(True)
    FillGridBeringer(True)
    RefreshButtons()
  End Sub

  Private Sub txtBeringer_ValueChanged(Sender As Object) Handles txtBeringer.ValueChanged
    If _IsLoading Then Exit Sub
    FillGridBeringer(True)
    RefreshButtons()
  End Sub


#End Region

#Region "Aktionen"

  ''' <summary>
  ''' Empties the pending bander list from the front. Each entry is removed before its list is
  ''' built, so the list ends empty even when some banders fail; failures are collected by display
  ''' name and reported in one message. The letter window opens only if at least one document was
  ''' added, and it is disposed either way.
  ''' </summary>
  Public Sub CreateRinglisten()

    Dim bcMissing As New List(Of String)
    Dim oShowBrief As frmShowBrief

    If Not HasAusgabe Then
      Exit Sub
    End If

    oShowBrief = New frmShowBrief(_App)
    oShowBrief.ClearDocuments()

    Do While _GUIDs_Beobachter_Ausgabe.Count > 0

      Dim GUID As String = _GUIDs_Beobachter_Ausgabe(0)
      _GUIDs_Beobachter_Ausgabe.RemoveAt(0)

      If Not CreateAndInsertRingliste(oShowBrief, GUID) Then
        bcMissing.Add(BeringerBezeichnung(GUID))
      End If

    Loop

    MeldeOhneAdressat(bcMissing)

    If oShowBrief.CountDocuments = 0 Then
      oShowBrief.Dispose()
    Else
      oShowBrief.ShowDialog(Me)
      oShowBrief.Dispose()
    End If

  End Sub

  ''' <summary>
  ''' Display name for the missing-addressee message: code and name as "X1 (Name)", or whichever
  ''' part is not blank; the empty GUID gives "".
  ''' </summary>
  Private Function BeringerBezeichnung(GUID_Beobachter As String) As String

    If GUID_Empty(GUID_Beobachter) Then Return ""

    Dim oBeobachter As New BaseClasses.clsBeobachter(_App, GUID_Beobachter)
    Dim Code As String = oBeobachter.Code_Beringer.Trim
    Dim Name As String = oBeobachter.Beobachter_Name.Trim

    If Code = "" Then Return Name
    If Name = "" Then Return Code
    Return Code & " (" & Name & ")"

  End Function

  ''' <summary>
  ''' Nothing is shown for a null or empty list. One entry names the bander in one sentence; more
  ''' entries give the count (with thousands separator) followed by one "- name" line each.
  ''' </summary>
  Private Sub MeldeOhneAdressat(Bezeichnungen As List(Of String))

    Dim sb As New System.Text.StringBuilder

    If Bezeichnungen Is Nothing Then Exit Sub
    If Bezeichnungen.Count = 0 Then Exit Sub

    Select Case Bezeichnungen.Count

      Case 1
        sb.Append("Für " & Bezeichnungen(0) & " wurde keine Ringliste erstellt.")

      Case Else

        sb.Append("Für " & FormatTausendertrennzeichen(Bezeichnungen.Count) & " Beringer wurde keine Ringliste erstellt:" & vbCrLf)

        For Each BN As String In Bezeichnungen
          sb.Append(vbCrLf & "- " & BN)
        Next BN

    End Select

    sb.Append(vbCrLf & vbCrLf & "Hinweis: Es ist kein Adressat für den Briefdruck hinterlegt. Prüfen Sie beim Beringer die Adressierung.")

    clsTaskDialog.ZeigeMeldung(Nothing,
     "Kein Adressat für den Briefdruck",
     sb.ToString,
     _App.Version.AppTitle,
     MessageBoxButtons.OK,
     MessageBoxIcon.Exclamation,
     MessageBoxDefaultButton.Button1)

  End Sub

  ''' <summary>
  ''' Runs after InitForm, once the form is visible. _IsLoading stops the combo ValueChanged
  ''' handlers while CheckCombo sets the start values, so each grid is filled exactly once here. The
  ''' pending list starts empty for each showing.
  ''' </summary>
  Private Sub frmEditRingbestand_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

    If _App Is Nothing Then
      Exit Sub
    End If

    _IsLoading = True

    _GUIDs_Beobachter_Ausgabe.Clear()

    CheckCombo(txtBeringer, _Init_GUID_Beobachter)
    CheckCombo(txtRingserie, _Init_GUID_Ringserie)

    FillGridZentrale()
    FillGridBeringer()

    RefreshButtons()

    _IsLoading = False

  End Sub

  ''' <summary>
  ''' Prepares one of the two combos and sets its start value. The data table is loaded fresh when
  ''' it is missing or no longer cached; otherwise the old values are cleared. The start value is
  ''' then added to the table if absent, so setting Value always finds a matching entry. A blank
  ''' start value becomes the empty GUID.
  ''' </summary>
  Private Sub CheckCombo(Control As Object, sValue As String)

    Dim lstExcludeColumns As New List(Of String)

    If Control Is txtBeringer Then

      If sValue.Trim = "" Then sValue = FormatGUID_Std(Guid.Empty.ToString)

      If txtBeringer.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter) = False Then

        lstExcludeColumns.Clear()

        lstExcludeColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter))

        With txtBeringer
          .Type = FilterTextBox.eType.Suche
          .OwnerForm = ParentForm
          ' Banders are limited by the HomeZentraleOrSQL filter, and the display member column is
          ' passed as the excluded column list.
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, 0, BaseClasses.clsEnums.eAddInType.None, _App.NetObjects.BirdBaseZentralen.HomeZentraleOrSQL, ""),
                        _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
                        _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
                        lstExcludeColumns)
        End With

      Else

        _App.NetObjects.ComboBoxDatasets.ClearValues(txtBeringer.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter)

      End If

      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeringer.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then

        _App.NetObjects.ComboBoxDatasets.AddValue(txtBeringer.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)

      End If


      If Me.txtBeringer.MustRefresh Then Me.txtBeringer.Refresh()
      Me.txtBeringer.Value = sValue

      With txtBeringer
        .SearchInValueMember = False
        .SearchOnlyDisplayMember = False

        .ExcludeSearchColumns.Add("ID_Beobachter")
      End With

      ' In BirdBase mode the search looks only at the BeobachterBirdBase and Code_Beringer columns
      ' and not at free text; otherwise all text is searched.
      If _App.Optionen.BirdBaseSettings.IsUseBirdBaseMode_Beobachter Then
        With txtBeringer
          .OnlySearchColumns_Clear()
          .OnlySearchColumns_Add("BeobachterBirdBase")
          .OnlySearchColumns_Add("Code_Beringer")
          .SearchInText = False
        End With
      Else
        With txtBeringer
          .OnlySearchColumns_Clear()
          .SearchInText = True
        End With
      End If

    End If

    If Control Is txtRingserie Then

      If sValue.Trim = "" Then sValue = FormatGUID_Std(Guid.Empty.ToString)

      If txtRingserie.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZentraleObjekt_Ringserie) = False Then

        lstExcludeColumns.Clear()

        lstExcludeColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZentraleObjekt_Ringserie))

        With txtRingserie
          .Type = FilterTextBox.eType.Suche
          .OwnerForm = ParentForm
          ' Ring series are limited to those with Flag_HomeZentrale=1.
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZentraleObjekt_Ringserie, True, 0, BaseClasses.clsEnums.eAddInType.None, "Flag_HomeZentrale=1", ""),
                        _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZentraleObjekt_Ringserie),
                        _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZentraleObjekt_Ringserie),
                        lstExcludeColumns)
        End With

      Else

        _App.NetObjects.ComboBoxDatasets.ClearValues(txtRingserie.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZentraleObjekt_Ringserie)

      End If

      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtRingserie.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZentraleObjekt_Ringserie, sValue) Then

        _App.NetObjects.ComboBoxDatasets.AddValue(txtRingserie.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZentraleObjekt_Ringserie, sValue)

      End If


      If txtRingserie.MustRefresh Then txtRingserie.Refresh()
      txtRingserie.Value = sValue

      With txtRingserie
        .SearchInValueMember = False
        .SearchOnlyDisplayMember = False
      End With

    End If

  End Sub


  ''' <summary>
  ''' Re-reads the display options on every fill, so option changes made elsewhere take effect at
  ''' the next refill without reopening the form.
  ''' </summary>
  Private Sub SetGridOptions()

    With GridGroupingZentrale
      .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
      .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

      .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
      .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
    End With

    With GridGroupingBeringer
      .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
      .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

      .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
      .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
    End With

  End Sub

  ''' <summary>
  ''' Loads the left grid. Without a series both grids are emptied and the titles drop their suffix
  ''' (" " trims to blank). ReloadData makes clsRinge discard its loaded data first. The typed
  ''' filter text is saved at the start and written back after the rebind.
  ''' </summary>
  Private Sub FillGridZentrale(Optional ByVal ReloadData As Boolean = False)

    Dim dt1 As DataTable
    Dim RegistryType As String = ""

    Dim _FilterText As String = ""

    _FilterText = SimpleFilterBarZentrale.FilterText

    If GUID_Empty(GUID_Ringserie) Then

      ' Den Grid komplett leeren:
      GridGroupingBeringer.DataSource = Nothing
      GridGroupingZentrale.DataSource = Nothing

      ZusatzBeringer = " "
      ZusatzZentrale = " "

      Me.RefreshPropertiesBeringer()

      Exit Sub

    End If

    If ReloadData Then
      RingeZentrale.Reset()
    End If

    If IsShowVerlorenZentrale Then
      RingeZentrale.ModusVerloren = BaseClasses.clsRinge.eModusVerloren.NurVerloren
    Else
      RingeZentrale.ModusVerloren = BaseClasses.clsRinge.eModusVerloren.NurNichtVerloren
    End If

    dt1 = RingeZentrale.DataTable_Ringe()

    ' More than 25,000 single rings force the range view for this fill only. The persisted setting
    ' is not changed, but the field the context menu reads is. Example: 30,000 rings in
    ' single-ring view still show as ranges, with a heading noting "> 25.000 Ringe".
    _IsShowRingbereicheZentrale = IsShowRingbereicheZentrale

    If dt1.Rows.Count > 25000 Then
      _IsShowRingbereicheZentrale = True
    End If

    ' With ReturnBindingSource off, filter changes come back through FilterChanged as a
    ' WhereClause for clsRinge instead of as a filtered BindingSource.
    With SimpleFilterBarZentrale
      .ReturnBindingSource = False
    End With

    ' set default options
    SetGridOptions()

    ' The filter bar always gets the single-ring table, even when the grid then shows ranges, so
    ' its fields are the single-ring columns.
    Me.PrepareFilterZentrale(dt1)

    If _IsShowRingbereicheZentrale Then

      If dt1.Rows.Count > 25000 Then
        UeberschriftZentrale = "Ringbestand Zentrale (Ringbereiche, > " & FormatTausendertrennzeichen(25000) & " Ringe)"
      Else
        UeberschriftZentrale = "Ringbestand Zentrale (Ringbereiche)"
      End If

      ' Separate RegistryType values keep separate saved column layouts for the range and
      ' single-ring views.
      RegistryType = "ZentraleSerien"

    Else

      UeberschriftZentrale = "Ringbestand Zentrale (Einzelringe)"

      RegistryType = "Zentrale"

    End If

    ' The suffix counts single rings, also in range view, because dt1 is replaced by the range
    ' table only afterwards.
    Select Case dt1.Rows.Count

      Case 0
        ZusatzZentrale = "Keine Ringe verfügbar"

      Case 1
        ZusatzZentrale = "1 Ring verfügbar"

      Case Else
        ZusatzZentrale = FormatTausendertrennzeichen(dt1.Rows.Count) & " Ringe verfügbar"

    End Select

    If _IsShowRingbereicheZentrale Then
      dt1 = RingeZentrale.DataTable_Ringbereiche
    End If

    ' BeginUpdate here is closed by EndUpdate(True) at the end, so the rebind, the restored filter
    ' text and the button refresh reach the screen as one redraw.
    With GridGroupingZentrale
      .RegistryType = RegistryType
      .IsReadOnly = True
      .BeginUpdate()
      .SetDataSource(dt1, False, True)
    End With
    SimpleFilterBarZentrale.FilterText = _FilterText

    Me.RefreshButtons()

    GridGroupingZentrale.EndUpdate(True)
    GridGroupingZentrale.Refresh()

  End Sub

  ''' <summary>
  ''' Loads the right grid in the same way as FillGridZentrale, but it needs both a series and a
  ''' bander and has no 25,000 cap. Every exit path refreshes the property grid so its counts match
  ''' the grid.
  ''' </summary>
  Private Sub FillGridBeringer(Optional ByVal ReloadData As Boolean = False)

    Dim dt2 As DataTable
    Dim RegistryType As String = ""

    Dim _FilterText As String = ""
    _FilterText = SimpleFilterBarBeringer.FilterText

    If GUID_Empty(GUID_Ringserie) Then

      ' Den Grid komplett leeren:
      GridGroupingBeringer.DataSource = Nothing

      ' In den Grid-Titel schreiben...
      ZusatzBeringer = "   "

      Me.RefreshPropertiesBeringer()

      Exit Sub

    End If

    If GUID_Empty(GUID_Beobachter) Then

      ' Den Grid komplett leeren:
      GridGroupingBeringer.DataSource = Nothing

      ' In den Grid-Titel schreiben...
      ZusatzBeringer = "   "

      Me.RefreshPropertiesBeringer()

      Exit Sub

    End If

    If ReloadData Then
      RingeBeringer.Reset()
    End If

    If IsShowVerlorenBeringer Then
      RingeBeringer.ModusVerloren = BaseClasses.clsRinge.eModusVerloren.NurVerloren
    Else
      RingeBeringer.ModusVerloren = BaseClasses.clsRinge.eModusVerloren.NurNichtVerloren
    End If

    dt2 = RingeBeringer.DataTable_Ringe()

    ' set default options
    SetGridOptions()

    Me.PrepareFilterBeringer(dt2)

    _IsShowRingbereicheBeringer = IsShowRingbereicheBeringer

    With SimpleFilterBarBeringer
      .ReturnBindingSource = False
    End With

    If _IsShowRingbereicheBeringer Then

      UeberschriftBeringer = "Ringbestand Beringer (Ringbereiche)"

      RegistryType = "BeringerSerien"

    Else

      UeberschriftBeringer = "Ringbestand Beringer (Einzelringe)"

      RegistryType = "Beringer"

    End If

    ' Like the left side, the suffix counts single rings before dt2 may be replaced by the range
    ' table.
    Select Case dt2.Rows.Count

      Case 0
        ZusatzBeringer = "Keine Ringe zugeordnet"

      Case 1
        ZusatzBeringer = "1 Ring zugeordnet"

      Case Else
        ZusatzBeringer = FormatTausendertrennzeichen(dt2.Rows.Count) & " Ringe zugeordnet"

    End Select

    If _IsShowRingbereicheBeringer Then
      dt2 = RingeBeringer.DataTable_Ringbereiche
    End If

    With GridGroupingBeringer
      .RegistryType = RegistryType
      .IsReadOnly = True
      .BeginUpdate()
      .SetDataSource(dt2, False, True)
    End With

    Me.RefreshPropertiesBeringer()

    SimpleFilterBarBeringer.FilterText = _FilterText

    Me.RefreshButtons()

    GridGroupingBeringer.EndUpdate(True)
    GridGroupingBeringer.Refresh()

  End Sub

  ''' <summary>
  ''' Passes the table to the filter bar, then moves focus to its text box, so every refill leaves
  ''' the cursor in that side's filter.
  ''' </summary>
  Private Sub PrepareFilterZentrale(ByVal DataTable As DataTable)
    If DataTable Is Nothing Then Exit Sub

    SimpleFilterBarZentrale.SetDataTable(DataTable, False)

    SimpleFilterBarZentrale.SetFocusToFilterText()
  End Sub

  Private Sub PrepareFilterBeringer(ByVal DataTable As DataTable)
    If DataTable Is Nothing Then Exit Sub

    SimpleFilterBarBeringer.SetDataTable(DataTable, False)

    SimpleFilterBarBeringer.SetFocusToFilterText()
  End Sub

  ''' <summary>
  ''' Rebuilds the three count rows of the bander panel. All counts use tblRinge with Flag_Deleted=0
  ''' for the current bander and series; the second and third narrow further by ID_Ringverwendung.
  ''' Without a series or bander the grid stays empty. Both paths realign the header zones, because
  ''' the row count changes the desired height.
  ''' </summary>
  Private Sub RefreshPropertiesBeringer()

    With PropertyGridBeringer
      .ClearRows()
      .Font = _App.Optionen.ViewSettings.ListFont
    End With

    Dim y As Integer

    If GUID_Empty(GUID_Ringserie) OrElse GUID_Empty(GUID_Beobachter) Then
      KopfzonenAngleichen()
      Exit Sub
    End If

    y = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                       "*",
                                       "tblRinge",
                                       "Flag_Deleted=0 AND GUID_Beobachter=" & FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & " AND GUID_Ringserie=" & FormatGUID(GUID_Ringserie, _App.Database.OLEDBConnection, ",", True),
                                       _App.Database.CommandTimeOut,
                                       _App.Database.OLEDBTransaction, True)

    PropertyGridBeringer.AddRow("Ringe gesamt", FormatTausendertrennzeichen(y), True, "", "", True)

    y = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                       "*",
                                       "tblRinge",
                                       "Flag_Deleted=0 AND GUID_Beobachter=" & FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & " AND GUID_Ringserie=" & FormatGUID(GUID_Ringserie, _App.Database.OLEDBConnection, ",", True) & " AND ID_Ringverwendung IN (" & 522 & ")",
                                       _App.Database.CommandTimeOut,
                                       _App.Database.OLEDBTransaction, True)

    PropertyGridBeringer.AddRow("Ringe verwendet", FormatTausendertrennzeichen(y), True, "", "", True)

    y = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                       "*",
                                       "tblRinge",
                                       "Flag_Deleted=0 AND GUID_Beobachter=" & FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & " AND GUID_Ringserie=" & FormatGUID(GUID_Ringserie, _App.Database.OLEDBConnection, ",", True) & " AND ID_Ringverwendung IN (" & 521 & ")",
                                       _App.Database.CommandTimeOut,
                                       _App.Database.OLEDBTransaction, True)

    PropertyGridBeringer.AddRow("Ringe abgeschrieben", FormatTausendertrennzeichen(y), True, "", "", True)

    PropertyGridBeringer.Refresh()
    KopfzonenAngleichen()

  End Sub

  ''' <summary>
  ''' Issues the selected central rings to the bander in the combo on the date in txtDatum. Checks
  ''' run in a fixed order and stop at the first failure: bander, series, empty date, date after
  ''' today (today is allowed). Each failure focuses the field concerned.
  ''' </summary>
  Private Sub SelectedRingeAusgabe()

    Dim i As Integer
    Dim iErfolg As Integer
    Dim iFehler As Integer

    Dim sb As New System.Text.StringBuilder
    Dim Icon As MessageBoxIcon = MessageBoxIcon.Information

    If GridGroupingZentrale.AnzahlAusgewaehlt = 0 Then Exit Sub

    If GUID_Empty(GUID_Beobachter) Then

      clsTaskDialog.ZeigeMeldung(Nothing,
                                 "Kein Beringer ausgewählt",
                                 "Bitte wählen Sie einen Beringer für die Ringausgabe aus.",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning,
                                 MessageBoxDefaultButton.Button1)
      txtBeringer.Focus()
      Exit Sub

    End If

    If GUID_Empty(GUID_Ringserie) Then

      clsTaskDialog.ZeigeMeldung(Nothing,
                                 "Keine Ringserie ausgewählt",
                                 "Bitte wählen Sie eine Ringserie für die Ringausgabe aus.",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning,
                                 MessageBoxDefaultButton.Button1)
      txtRingserie.Focus()
      Exit Sub

    End If

    If txtDatum.EditValue Is Nothing Then

      clsTaskDialog.ZeigeMeldung(Nothing,
                                 "Ungültiges Ausgabedatum",
                                 "Bitte geben Sie ein gültiges Ausgabedatum für die Ringausgabe an.",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning,
                                 MessageBoxDefaultButton.Button1)
      txtDatum.Focus()
      Exit Sub

    End If

    If txtDatum.DateTime.Date > Now.Date Then

      clsTaskDialog.ZeigeMeldung(Nothing,
                                 "Ungültiges Ausgabedatum",
                                 "Bitte geben Sie ein gültiges Ausgabedatum für die Ringausgabe an." & vbCrLf & vbCrLf &
                                 "Hinweis: Das Ausgabedatum darf nicht in der Zukunft liegen.",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning,
                                 MessageBoxDefaultButton.Button1)
      txtDatum.Focus()
      Exit Sub

    End If

    ' Range rows are expanded here through GUIDRingeSelectedZentrale, so the number queued can
    ' exceed the number of selected rows.
    Ringverwendung.Clear()

    For Each GUID As String In GUIDRingeSelectedZentrale
      Ringverwendung.AddRing(GUID)
    Next

    ' iErfolg is the number of rings queued, and the value DoAusgabe returns is reported as the
    ' number issued. Example: 10 queued and 8 returned gives "8 Ringe ausgegeben" plus a warning
    ' that 2 could not be issued.
    iErfolg = Ringverwendung.GUID_Ringe.Count

    iFehler = Ringverwendung.DoAusgabe(Wert(txtBeringer), txtDatum.DateTime.Date)

    ' Both grids reload with ReloadData, since issuing moves rings from the central stock to the
    ' bander.
    Me.FillGridBeringer(True)
    Me.FillGridZentrale(True)

    Select Case iFehler
      Case 0
        sb.Append("Es wurden keine Ringe an den Beringer ausgegeben.")
      Case 1
        sb.Append("Es wurde 1 Ring an den Beringer ausgegeben.")
        ' The bander is queued for a ring list only when at least one ring was actually issued.
        Me.Add_GUID_Beobachter_Ausgabe(Me.GUID_Beobachter)
      Case Else
        sb.Append("Es wurden " & iFehler & " Ringe an den Beringer ausgegeben.")
        Me.Add_GUID_Beobachter_Ausgabe(Me.GUID_Beobachter)
    End Select


    If iErfolg <> iFehler Then

      i = iErfolg - iFehler

      Select Case i
        Case 1

          sb.Append(vbCrLf & vbCrLf & "Es konnte 1 Ring nicht an den Beringer ausgegeben werden." & vbCrLf & vbCrLf &
                   "Ringe, die als verloren markiert sind, können nicht ausgegeben werden.")
        Case Else
          sb.Append(vbCrLf & vbCrLf & "Es konnten " & i & " Ringe nicht an den Beringer ausgegeben werden." & vbCrLf & vbCrLf &
           "Ringe, die als verloren markiert sind, können nicht ausgegeben werden.")
      End Select

      Icon = MessageBoxIcon.Warning

    End If

    clsTaskDialog.ZeigeMeldung(Nothing,
                               If(Icon = MessageBoxIcon.Warning, "Nicht alle Ringe ausgegeben", "Ringe ausgegeben"),
                               sb.ToString,
                               _App.Version.AppTitle,
                               MessageBoxButtons.OK,
                               Icon,
                               MessageBoxDefaultButton.Button1)

  End Sub

  ''' <summary>
  ''' Compares and stores in FormatGUID_Std form, so the same bander written differently is queued
  ''' once; the ribbon is refreshed so the finish button follows HasAusgabe.
  ''' </summary>
  Private Sub Add_GUID_Beobachter_Ausgabe(GUID_Beobachter As String)
    If _GUIDs_Beobachter_Ausgabe.Contains(FormatGUID_Std(GUID_Beobachter)) Then Exit Sub

    _GUIDs_Beobachter_Ausgabe.Add(FormatGUID_Std(GUID_Beobachter))

    RefreshButtons()

  End Sub

  ''' <summary>
  ''' Returns the selected rings of the right grid to the central stock. It checks bander and series
  ''' but, unlike issuing, no date. Both grids reload, and the bander is queued when at least one
  ''' ring came back.
  ''' </summary>
  Private Sub SelectedRingeRueckgabe()

    Dim i As Integer
    Dim iErfolg As Integer
    Dim iFehler As Integer

    Dim sb As New System.Text.StringBuilder
    Dim Icon As MessageBoxIcon = MessageBoxIcon.Information

    If GridGroupingBeringer.AnzahlAusgewaehlt = 0 Then Exit Sub

    If GUID_Empty(GUID_Beobachter) Then

      clsTaskDialog.ZeigeMeldung(Nothing,
                                 "Kein Beringer ausgewählt",
                                 "Bitte wählen Sie einen Beringer aus.",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning,
                                 MessageBoxDefaultButton.Button1)
      txtBeringer.Focus()
      Exit Sub

    End If

    If GUID_Empty(GUID_Ringserie) Then

      clsTaskDialog.ZeigeMeldung(Nothing,
                                 "Keine Ringserie ausgewählt",
                                 "Bitte wählen Sie eine Ringserie aus.",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning,
                                 MessageBoxDefaultButton.Button1)
      txtRingserie.Focus()
      Exit Sub

    End If

    Ringverwendung.Clear()

    For Each GUID As String In GUIDRingeSelectedBeringer
      Ringverwendung.AddRing(GUID)
    Next

    iErfolg = Ringverwendung.GUID_Ringe.Count

    iFehler = Ringverwendung.DoRueckgabe

    Me.FillGridBeringer(True)
    Me.FillGridZentrale(True)

    Select Case iFehler
      Case 0
        sb.Append("Es wurden keine Ringe an die Zentrale zurückgegeben.")
      Case 1
        sb.Append("Es wurde 1 Ring an die Zentrale zurückgegeben.")
        Me.Add_GUID_Beobachter_Ausgabe(Me.GUID_Beobachter)
      Case Else
        sb.Append("Es wurden " & iFehler & " Ringe an die Zentrale zurückgegeben.")
        Me.Add_GUID_Beobachter_Ausgabe(Me.GUID_Beobachter)
    End Select

    If iErfolg <> iFehler Then

      i = (iErfolg - iFehler)

      Select Case i
        Case 1
          sb.Append(vbCrLf & vbCrLf & "Es konnte 1 Ring nicht an die Zentrale zurückgegeben werden.")
        Case Else
          sb.Append(vbCrLf & vbCrLf & "Es konnten " & i & " Ringe nicht an die Zentrale zurückgegeben werden.")
      End Select

      Icon = MessageBoxIcon.Warning

    End If

    clsTaskDialog.ZeigeMeldung(Nothing,
                               If(Icon = MessageBoxIcon.Warning, "Nicht alle Ringe zurückgegeben", "Ringe zurückgegeben"),
                               sb.ToString,
                               _App.Version.AppTitle,
                               MessageBoxButtons.OK,
                               Icon,
                               MessageBoxDefaultButton.Button1)

  End Sub

  ''' <summary>
  ''' Marks selected rings as lost on the chosen side. Only the bander side checks bander and
  ''' series, reloads only its own grid and queues a ring list; the central side needs only a
  ''' selection and affects no bander.
  ''' </summary>
  Private Sub SelectedRingeVerloren(IsForBeringer As Boolean)

    Dim i1 As Integer
    Dim iErfolg As Integer
    Dim iFehler As Integer

    Dim sb As New System.Text.StringBuilder
    Dim Icon As MessageBoxIcon = MessageBoxIcon.Information

    If IsForBeringer Then

      If GridGroupingBeringer.AnzahlAusgewaehlt = 0 Then Exit Sub

      If GUID_Empty(GUID_Beobachter) Then

        clsTaskDialog.ZeigeMeldung(Nothing,
                                   "Kein Beringer ausgewählt",
                                   "Bitte wählen Sie einen Beringer aus.",
                                   _App.Version.AppTitle,
                                   MessageBoxButtons.OK,
                                   MessageBoxIcon.Warning,
                                   MessageBoxDefaultButton.Button1)
        txtBeringer.Focus()
        Exit Sub

      End If

      If GUID_Empty(GUID_Ringserie) Then

        clsTaskDialog.ZeigeMeldung(Nothing,
                                   "Keine Ringserie ausgewählt",
                                   "Bitte wählen Sie eine Ringserie aus.",
                                   _App.Version.AppTitle,
                                   MessageBoxButtons.OK,
                                   MessageBoxIcon.Warning,
                                   MessageBoxDefaultButton.Button1)
        txtRingserie.Focus()
        Exit Sub

      End If

      Ringverwendung.Clear()

      For Each GUID As String In GUIDRingeSelectedBeringer
        Ringverwendung.AddRing(GUID)
      Next

    Else

      If GridGroupingZentrale.AnzahlAusgewaehlt = 0 Then Exit Sub

      Ringverwendung.Clear()

      For Each GUID As String In GUIDRingeSelectedZentrale
        Ringverwendung.AddRing(GUID)
      Next

    End If


    ' Same counting as for issuing: queued count against the returned count. The shortfall text
    ' says that rings already in use cannot be marked.
    iErfolg = Ringverwendung.GUID_Ringe.Count

    iFehler = Ringverwendung.DoVerloren

    If IsForBeringer Then

      Me.FillGridBeringer(True)

      Select Case iFehler
        Case 0
          sb.Append("Es wurden keine Ringe als verloren markiert.")
        Case 1
          sb.Append("Es wurde 1 Ring als verloren markiert.")
          Me.Add_GUID_Beobachter_Ausgabe(Me.GUID_Beobachter)
        Case Else
          sb.Append("Es wurden " & iFehler & " Ringe als verloren markiert.")
          Me.Add_GUID_Beobachter_Ausgabe(Me.GUID_Beobachter)
      End Select

    Else

      Me.FillGridZentrale(True)

      Select Case iFehler
        Case 0
          sb.Append("Es wurden keine Ringe als verloren markiert.")
        Case 1
          sb.Append("Es wurde 1 Ring als verloren markiert.")

        Case Else
          sb.Append("Es wurden " & iFehler & " Ringe als verloren markiert.")
      End Select
    End If

    If iErfolg <> iFehler Then

      i1 = iErfolg - iFehler

      Select Case i1
        Case 1
          sb.Append(vbCrLf & vbCrLf & "Es konnte 1 Ring nicht als verloren markiert werden." & vbCrLf & vbCrLf &
                    "Ringe, die bereits verwendet werden, können nicht als verloren markiert werden.")
        Case Else
          sb.Append(vbCrLf & vbCrLf & "Es konnten " & i1 & " Ringe nicht als verloren markiert werden." & vbCrLf & vbCrLf &
                    "Ringe, die bereits verwendet werden, können nicht als verloren markiert werden.")
      End Select

      Icon = MessageBoxIcon.Warning

    End If

    clsTaskDialog.ZeigeMeldung(Nothing,
                               If(Icon = MessageBoxIcon.Warning, "Nicht alle Ringe als verloren markiert", "Ringe als verloren markiert"),
                               sb.ToString,
                               _App.Version.AppTitle,
                               MessageBoxButtons.OK,
                               Icon,
                               MessageBoxDefaultButton.Button1)

  End Sub

  ''' <summary>
  ''' Copies the range of the one selected row as "start-end", for example "1001-1005". It acts only
  ''' with exactly one selected row and only when the range columns exist, that is in range view;
  ''' null bounds are written as 0.
  ''' </summary>
  Private Sub CopyRingBereich(IsForBeringer As Boolean)

    Dim i0 As Integer
    Dim i1 As Integer

    If IsForBeringer Then

      If GridGroupingBeringer.AnzahlAusgewaehlt <> 1 Then Exit Sub
      If Not GridGroupingBeringer.Column_Contains("RingnummerStart") Then Exit Sub
      If Not GridGroupingBeringer.Column_Contains("RingnummerEnde") Then Exit Sub

      i0 = NZ(GridGroupingBeringer.AusgewaehlterWert(0, "RingnummerStart"), 0)
      i1 = NZ(GridGroupingBeringer.AusgewaehlterWert(0, "RingnummerEnde"), 0)

      Windows.Forms.Clipboard.SetText(i0.ToString & "-" & i1.ToString)

    Else

      If GridGroupingZentrale.AnzahlAusgewaehlt <> 1 Then Exit Sub
      If Not GridGroupingZentrale.Column_Contains("RingnummerStart") Then Exit Sub
      If Not GridGroupingZentrale.Column_Contains("RingnummerEnde") Then Exit Sub

      i0 = NZ(GridGroupingZentrale.AusgewaehlterWert(0, "RingnummerStart"), 0)
      i1 = NZ(GridGroupingZentrale.AusgewaehlterWert(0, "RingnummerEnde"), 0)

      Windows.Forms.Clipboard.SetText(i0.ToString & "-" & i1.ToString)

    End If

  End Sub

  ''' <summary>
  ''' Mirror of SelectedRingeVerloren for marking rings as found, with the same split between the
  ''' bander and central sides and the same counting.
  ''' </summary>
  Private Sub SelectedRingeGefunden(IsForBeringer As Boolean)

    Dim i1 As Integer
    Dim iErfolg As Integer
    Dim iFehler As Integer

    Dim sb As New System.Text.StringBuilder
    Dim Icon As MessageBoxIcon = MessageBoxIcon.Information


    If IsForBeringer Then

      If GridGroupingBeringer.AnzahlAusgewaehlt = 0 Then Exit Sub

      If GUID_Empty(GUID_Beobachter) Then

        clsTaskDialog.ZeigeMeldung(Nothing,
                                   "Kein Beringer ausgewählt",
                                   "Bitte wählen Sie einen Beringer aus.",
                                   _App.Version.AppTitle,
                                   MessageBoxButtons.OK,
                                   MessageBoxIcon.Warning,
                                   MessageBoxDefaultButton.Button1)
        txtBeringer.Focus()
        Exit Sub

      End If

      If GUID_Empty(GUID_Ringserie) Then

        clsTaskDialog.ZeigeMeldung(Nothing,
                                   "Keine Ringserie ausgewählt",
                                   "Bitte wählen Sie eine Ringserie aus.",
                                   _App.Version.AppTitle,
                                   MessageBoxButtons.OK,
                                   MessageBoxIcon.Warning,
                                   MessageBoxDefaultButton.Button1)
        txtRingserie.Focus()
        Exit Sub

      End If

      Ringverwendung.Clear()

      For Each GUID As String In GUIDRingeSelectedBeringer
        Ringverwendung.AddRing(GUID)
      Next

    Else
      If GridGroupingZentrale.AnzahlAusgewaehlt = 0 Then Exit Sub

      Ringverwendung.Clear()

      For Each GUID As String In GUIDRingeSelectedZentrale
        Ringverwendung.AddRing(GUID)
      Next
    End If


    iErfolg = Ringverwendung.GUID_Ringe.Count

    iFehler = Ringverwendung.DoGefunden

    If IsForBeringer Then

      Me.FillGridBeringer(True)

      Select Case iFehler
        Case 0
          sb.Append("Es wurden keine Ringe als gefunden markiert.")
        Case 1
          sb.Append("Es wurde 1 Ring als gefunden markiert.")
          Me.Add_GUID_Beobachter_Ausgabe(Me.GUID_Beobachter)
        Case Else
          sb.Append("Es wurden " & iFehler & " Ringe als gefunden markiert.")
          Me.Add_GUID_Beobachter_Ausgabe(Me.GUID_Beobachter)
      End Select

    Else

      Me.FillGridZentrale(True)

      Select Case iFehler
        Case 0
          sb.Append("Es wurden keine Ringe als gefunden markiert.")
        Case 1
          sb.Append("Es wurde 1 Ring als gefunden markiert.")
        Case Else
          sb.Append("Es wurden " & iFehler & " Ringe als gefunden markiert.")
      End Select

    End If

    If iErfolg <> iFehler Then

      i1 = iErfolg - iFehler

      Select Case i1
        Case 1
          sb.Append(vbCrLf & vbCrLf & "Es konnte 1 Ring nicht als gefunden markiert werden." & vbCrLf & vbCrLf &
                    "Ringe, die bereits verwendet werden, können nicht als gefunden markiert werden.")
        Case Else
          sb.Append(vbCrLf & vbCrLf & "Es konnten " & i1 & " Ringe nicht als gefunden markiert werden." & vbCrLf & vbCrLf &
                    "Ringe, die bereits verwendet werden, können nicht als gefunden markiert werden.")
      End Select

      Icon = MessageBoxIcon.Warning

    End If

    clsTaskDialog.ZeigeMeldung(Nothing,
                               If(Icon = MessageBoxIcon.Warning, "Nicht alle Ringe als gefunden markiert", "Ringe als gefunden markiert"),
                               sb.ToString,
                               _App.Version.AppTitle,
                               MessageBoxButtons.OK,
                               Icon,
                               MessageBoxDefaultButton.Button1)

  End Sub

  ''' <summary>
  ''' Passes the selected rings of the current bander to another bander. It checks selection,
  ''' bander, series and date as for issuing, then lets the user pick the receiver. Cancelling the
  ''' picker ends the action without change.
  ''' </summary>
  Private Sub SelectedRingeWeitergabe()

    Dim i1 As Integer
    Dim i As Integer
    Dim iErfolg As Integer
    Dim iFehler As Integer

    Dim GUID_Beobachter_Neu As String = ""
    Dim ID_Beobachter_Neu As Integer

    Dim sb As New System.Text.StringBuilder
    Dim Icon As MessageBoxIcon = MessageBoxIcon.Information
    Dim _Einschliessen As Boolean = False

    If GridGroupingBeringer.AnzahlAusgewaehlt = 0 Then
      Exit Sub
    End If

    If GUID_Empty(GUID_Beobachter) Then
      clsTaskDialog.ZeigeMeldung(Nothing,
                                 "Kein Beringer ausgewählt",
                                 "Bitte wählen Sie einen Beringer aus.",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning,
                                 MessageBoxDefaultButton.Button1)
      txtBeringer.Focus()
      Exit Sub
    End If

    If GUID_Empty(GUID_Ringserie) Then
      clsTaskDialog.ZeigeMeldung(Nothing,
                                 "Keine Ringserie ausgewählt",
                                 "Bitte wählen Sie eine Ringserie aus.",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning,
                                 MessageBoxDefaultButton.Button1)
      txtRingserie.Focus()
      Exit Sub
    End If

    If txtDatum.EditValue Is Nothing Then
      clsTaskDialog.ZeigeMeldung(Nothing,
                                 "Ungültiges Ausgabedatum",
                                 "Bitte geben Sie ein gültiges Ausgabedatum für die Ringausgabe an.",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning,
                                 MessageBoxDefaultButton.Button1)
      txtDatum.Focus()
      Exit Sub
    End If

    If txtDatum.DateTime.Date > Now.Date Then
      clsTaskDialog.ZeigeMeldung(Nothing,
                                 "Ungültiges Ausgabedatum",
                                 "Bitte geben Sie ein gültiges Ausgabedatum für die Ringausgabe an." & vbCrLf & vbCrLf &
                                 "Hinweis: Das Ausgabedatum darf nicht in der Zukunft liegen.",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning,
                                 MessageBoxDefaultButton.Button1)
      txtDatum.Focus()
      Exit Sub
    End If

    ' The current bander's ID is looked up so the picker can leave out this bander with
    ' "ID_Beobachter <> id".
    ID_Beobachter_Neu = _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Beobachter", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(Wert(txtBeringer), _App.Database.OLEDBConnection, ",", True), 0, Nothing, True)

    Using SelectBeobachter As New frmListSearch("", "")
      _App.NetObjects.Functions.SetStyle_ListSearch(SelectBeobachter, _App)
      With SelectBeobachter
        .Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter, False, 0, BaseClasses.clsEnums.eAddInType.None, "ID_Beobachter <> " & ID_Beobachter_Neu, "")
        .IndexColumn = "GUID_Beobachter"
        .HeaderTitle = "Ringe weitergeben"
        ' Inside this form, Application resolves to the form's own property, so this reads the
        ' title from _App and not from System.Windows.Forms.Application.
        .Text = Application.Version.AppTitle
        .ShowIndexColumn = False
        .VisibleColumns.Clear()
        .VisibleColumns.Add("BeobachterBirdBase")
        .MultiSelect = False
        If .ShowDialog(Me) = DialogResult.OK Then
          GUID_Beobachter_Neu = .SelectedValue.ToString
        End If
      End With
    End Using

    If GUID_Beobachter_Neu.Trim = "" Then
      Exit Sub
    End If

    Ringverwendung.Clear()

    For Each GUID As String In GUIDRingeSelectedBeringer
      Ringverwendung.AddRing(GUID)
    Next

    ' Rings already used are counted first. If there are any, the user decides whether they are
    ' passed on too, and the answer goes to DoWeitergabe as the include flag.
    i1 = Ringverwendung.CountUsedRinge

    Select Case i1
      Case 0

      Case 1
        If clsTaskDialog.ZeigeMeldung(Nothing,
                                      "Verwendeten Ring weitergeben?",
                                      "Von den ausgewählten Ringen ist 1 Ring bereits verwendet." & vbCrLf & vbCrLf &
                                      "Möchten Sie diesen Ring ebenfalls weitergeben?",
                                      _App.Version.AppTitle,
                                      MessageBoxButtons.YesNo,
                                      MessageBoxIcon.Question,
                                      MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
          _Einschliessen = True
        End If

      Case Else
        If clsTaskDialog.ZeigeMeldung(Nothing,
                                      "Verwendete Ringe weitergeben?",
                                      "Von den ausgewählten Ringen sind " & i1 & " Ringe bereits verwendet." & vbCrLf & vbCrLf &
                                      "Möchten Sie diese Ringe ebenfalls weitergeben?",
                                      _App.Version.AppTitle,
                                      MessageBoxButtons.YesNo,
                                      MessageBoxIcon.Question,
                                      MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
          _Einschliessen = True
        End If
    End Select

    iErfolg = Ringverwendung.GUID_Ringe.Count

    iFehler = Ringverwendung.DoWeitergabe(GUID_Beobachter_Neu, txtDatum.DateTime.Date, _Einschliessen)

    ' Only the bander grid reloads, since the central stock is unchanged. Both the giving and the
    ' receiving bander are queued for ring lists once at least one ring moved.
    Me.FillGridBeringer(True)

    Select Case iFehler
      Case 0
        sb.Append("Es wurden keine Ringe weitergegeben.")
      Case 1
        sb.Append("Es wurde 1 Ring weitergegeben.")
        Me.Add_GUID_Beobachter_Ausgabe(Me.GUID_Beobachter)
        Me.Add_GUID_Beobachter_Ausgabe(GUID_Beobachter_Neu)
      Case Else
        sb.Append("Es wurden " & iFehler & " Ringe weitergegeben.")
        Me.Add_GUID_Beobachter_Ausgabe(Me.GUID_Beobachter)
        Me.Add_GUID_Beobachter_Ausgabe(GUID_Beobachter_Neu)
    End Select

    If iErfolg <> iFehler Then

      i = iErfolg - iFehler

      ' The shortfall text depends on the include choice: with used rings included, only lost
      ' rings can have been left out; otherwise the rings left out were used or lost.
      If _Einschliessen Then
        Select Case i
          Case 1
            sb.Append(vbCrLf & vbCrLf & "Es konnte 1 Ring nicht weitergegeben werden." & vbCrLf & vbCrLf &
                      "Dieser Ring ist als verloren gemeldet.")
          Case Else
            sb.Append(vbCrLf & vbCrLf & "Es konnten " & i & " Ringe nicht weitergegeben werden." & vbCrLf & vbCrLf &
                      "Diese Ringe wurden als verloren gemeldet.")
        End Select
      Else
        Select Case i
          Case 1
            sb.Append(vbCrLf & vbCrLf & "Es konnte 1 Ring nicht weitergegeben werden." & vbCrLf & vbCrLf &
                      "Dieser Ring wurde bereits verwendet oder ist als verloren gemeldet.")
          Case Else
            sb.Append(vbCrLf & vbCrLf & "Es konnten " & i & " Ringe nicht weitergegeben werden." & vbCrLf & vbCrLf &
                      "Diese Ringe wurden bereits verwendet oder sind als verloren gemeldet.")
        End Select
      End If

      Icon = MessageBoxIcon.Warning
    End If


    clsTaskDialog.ZeigeMeldung(Nothing,
                               If(Icon = MessageBoxIcon.Warning, "Nicht alle Ringe weitergegeben", "Ringe weitergegeben"),
                               sb.ToString,
                               _App.Version.AppTitle,
                               MessageBoxButtons.OK,
                               Icon,
                               MessageBoxDefaultButton.Button1)

  End Sub

#End Region

#Region "Steuerelementaktionen"

  ''' <summary>
  ''' Active only when the filter bar works in binding-source mode. The grid is rebound to the
  ''' filtered view and the suffix shows that view's row count, which is the number of ranges when
  ''' the grid shows ranges.
  ''' </summary>
  Private Sub SimpleFilterBarLeft_BindingSourceChanged(BindingSource As BindingSource) Handles SimpleFilterBarZentrale.BindingSourceChanged

    With GridGroupingZentrale
      .BeginUpdate()

      .SetDataSource(BindingSource, False, True)
    End With

    Select Case BindingSource.Count

      Case 0
        ZusatzZentrale = "Keine Ringe verfügbar"

      Case 1
        ZusatzZentrale = "1 Ring verfügbar"

      Case Else
        ZusatzZentrale = FormatTausendertrennzeichen(BindingSource.Count) & " Ringe verfügbar"

    End Select

    GridGroupingZentrale.EndUpdate(True)
    GridGroupingZentrale.Refresh()

  End Sub

  Private Sub SimpleFilterBarRight_BindingSourceChanged(BindingSource As BindingSource) Handles SimpleFilterBarBeringer.BindingSourceChanged

    With GridGroupingBeringer
      .BeginUpdate()

      .SetDataSource(BindingSource, False, True)
    End With

    Select Case BindingSource.Count

      Case 0
        ZusatzBeringer = "Keine Ringe zugeordnet"

      Case 1
        ZusatzBeringer = "1 Ring zugeordnet"

      Case Else
        ZusatzBeringer = FormatTausendertrennzeichen(BindingSource.Count) & " Ringe zugeordnet"

    End Select

    GridGroupingBeringer.EndUpdate(True)
    GridGroupingBeringer.Refresh()

  End Sub

  Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
    Me.Close()
  End Sub

  ''' <summary>
  ''' Pending ring lists are created before closing, so issues made in this session are not left
  ''' without a list. Window position and size are saved afterwards. Without an application object
  ''' neither step runs.
  ''' </summary>
  Private Sub frmRingausgabe_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing

    If _App Is Nothing Then Exit Sub

    ' Die Liste der Beringer, die Ringe als Ringliste zugewiesen bekommen sollen, überprüfen
    If Me.HasAusgabe Then
      Me.CreateRinglisten()
    End If

    _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)

  End Sub

#End Region

#Region "Summenfunktionen"

  ''' <summary>
  ''' Builds one ring-list letter for a bander and adds it to the letter window. It returns False
  ''' for the empty GUID or when no addressee is found; CreateRinglisten reports those cases.
  ''' Subject and body come from the Ringliste text blocks in the addressee's language, with
  ''' placeholders filled by UpdateContent.
  ''' </summary>
  Private Function CreateAndInsertRingliste(ByRef oShowBrief As frmShowBrief, GUID_Beobachter As String) As Boolean

    If clsGlobalFunctions.GUID_Empty(GUID_Beobachter) Then Return False

    Dim oBirdBaseFunctions As New BaseClasses.clsBirdBaseFunctions(_App)
    Dim oFile As Standard.PDF.Engine.PdfLegacyDocument

    Dim oFileFunctions As New Standard.BaseClasses.clsFileFunctions
    Dim oBeobachter As New BaseClasses.clsBeobachter(_App, GUID_Beobachter)
    Dim oBriefEditor As New BaseClasses.clsBriefEditor(_App)
    Dim oAdressat As BaseClasses.clsBeobachter
    Dim oTextbaustein As BaseClasses.clsTextbaustein
    Dim sFilePath As String
    Dim sFileName As String
    Dim sCMS_File As String

    oBriefEditor.GUID_Beobachter = GUID_Beobachter

    oAdressat = oBriefEditor.Adressat
    If oAdressat Is Nothing Then Return False

    Dim ms As IO.MemoryStream

    ' Briefdatei erstellen:
    oTextbaustein = New BaseClasses.clsTextbaustein(_App,
                                                    BaseClasses.clsEnums.eBrieftypen.Ringliste,
                                                    "Betreff")
    Dim sBetreff As String = oTextbaustein.Content(oAdressat.ID_Sprache)
    sBetreff = oBriefEditor.UpdateContent(sBetreff, oAdressat.ID_Sprache)

    oTextbaustein = New BaseClasses.clsTextbaustein(_App,
                                                    BaseClasses.clsEnums.eBrieftypen.Ringliste,
                                                    "Inhalt")
    Dim sContent As String = oTextbaustein.Content(oAdressat.ID_Sprache)
    sContent = oBriefEditor.UpdateContent(sContent, oAdressat.ID_Sprache)

    oFile = oBirdBaseFunctions.GetRingliste(GUID_Beobachter)


    ' The PDF goes through a temporary file only to obtain its Base64 form; the file is deleted at
    ' once. The separator check ensures the path and file name join correctly.
    sFilePath = ""
    sFileName = oFileFunctions.GetTempFileName(".pdf", sFilePath, False)
    If sFilePath.EndsWith("\") = False Then sFilePath = sFilePath & "\"
    sFileName = sFilePath & sFileName

    oFile.SaveWithBasisContent(sFileName)
    sCMS_File = oFileFunctions.FileToBase64(sFileName)
    System.IO.File.Delete(sFileName)

    ' The document name is "Ringbestand_", the bander code and today's date as day, month and year
    ' digits with the dots removed, followed by ".pdf".
    sFileName = "Ringbestand_" & oBeobachter.Code_Beringer & "_" & Now.ToString("dd.MM.yyyy").Replace(".", "") & ".pdf"

    ms = oFile.ToStreamWithBasisContent
    oShowBrief.AddDocument(sCMS_File, ms, sFileName, Nothing, oAdressat.eMail, sBetreff, sContent, "", "", "", "", oAdressat.AnredeText(oAdressat.ID_Sprache), False)

    Return True
  End Function

#End Region

#Region "Grid"

  ''' <summary>
  ''' Dates are shown as dd/MM/yyyy. In .NET format strings "/" is the current culture's date
  ''' separator, so a German culture shows dots. Row headers are left alone.
  ''' </summary>
  Private Sub GridGroupingLeft_ZelleFormatieren(e As ZellFormatEventArgs) Handles GridGroupingZentrale.ZelleFormatieren

    If e.IstZeilenkopf Then Exit Sub
    Select Case e.Spaltenname
      Case "Ausgabedatum"
        e.Format = "dd/MM/yyyy"
      Case Else
        If e.Spaltentyp Is GetType(Date) Then e.Format = "dd/MM/yyyy"
    End Select

  End Sub

  Private Sub GridGroupingRight_ZelleFormatieren(e As ZellFormatEventArgs) Handles GridGroupingBeringer.ZelleFormatieren

    If e.IstZeilenkopf Then Exit Sub

    Select Case e.Spaltenname
      Case "Ausgabedatum"
        e.Format = "dd/MM/yyyy"
      Case Else
        If e.Spaltentyp Is GetType(Date) Then e.Format = "dd/MM/yyyy"
    End Select

  End Sub

  ''' <summary>
  ''' The copy entry and its separator follow the view the last fill actually used, including the
  ''' forced range view. Copying needs exactly one selected row; the other entries need at least
  ''' one.
  ''' </summary>
  Private Sub GridGroupingZentrale_ContextMenuOeffnet(sender As Object, e As ComponentModel.CancelEventArgs) Handles GridGroupingZentrale.ContextMenuOeffnet
    _MenuHelferLeft.TrennerZeigen(cCMenu_CopyRingBereich_Zentrale_Separator, _IsShowRingbereicheZentrale)
    _MenuHelferLeft.Eintrag(cCMenu_CopyRingBereich_Zentrale).Visible = _IsShowRingbereicheZentrale
    _MenuHelferLeft.Eintrag(cCMenu_CopyRingBereich_Zentrale).Enabled = GridGroupingZentrale.AnzahlAusgewaehlt = 1

    _MenuHelferLeft.Eintrag(cCMenu_RingeAusgabe).Enabled = GridGroupingZentrale.AnzahlAusgewaehlt > 0
    _MenuHelferLeft.Eintrag(cCMenu_RingeVerloren_Zentrale).Enabled = GridGroupingZentrale.AnzahlAusgewaehlt > 0
    _MenuHelferLeft.Eintrag(cCMenu_RingeGefunden_Zentrale).Enabled = GridGroupingZentrale.AnzahlAusgewaehlt > 0
  End Sub

  Private Sub GridGroupingBeringer_ContextMenuOeffnet(sender As Object, e As ComponentModel.CancelEventArgs) Handles GridGroupingBeringer.ContextMenuOeffnet
    _MenuHelferRight.TrennerZeigen(cCMenu_CopyRingbereich_Beringer_Separator, _IsShowRingbereicheBeringer)
    _MenuHelferRight.Eintrag(cCMenu_CopyRingbereich_Beringer).Visible = _IsShowRingbereicheBeringer
    _MenuHelferRight.Eintrag(cCMenu_CopyRingbereich_Beringer).Enabled = GridGroupingBeringer.AnzahlAusgewaehlt = 1

    _MenuHelferRight.Eintrag(cCMenu_RingeRueckgabe).Enabled = GridGroupingBeringer.AnzahlAusgewaehlt > 0
    _MenuHelferRight.Eintrag(cCMenu_RingeVerloren_Beringer).Enabled = GridGroupingBeringer.AnzahlAusgewaehlt > 0
    _MenuHelferRight.Eintrag(cCMenu_RingeGefunden_Beringer).Enabled = GridGroupingBeringer.AnzahlAusgewaehlt > 0
    _MenuHelferRight.Eintrag(cCMenu_RingeWeitergabe).Enabled = GridGroupingBeringer.AnzahlAusgewaehlt > 0
  End Sub


  ''' <summary>
  ''' In WhereClause mode the bar's filter becomes the clsRinge WhereClause and the grid is refilled
  ''' without Reset. In binding-source mode BindingSourceChanged does the work and only the buttons
  ''' are refreshed here.
  ''' </summary>
  Private Sub SimpleFilterBarLeft_FilterChanged(FilterText As String, FilterField As String) Handles SimpleFilterBarZentrale.FilterChanged

    If SimpleFilterBarZentrale.ReturnBindingSource = False Then
      RingeZentrale.WhereClause = SimpleFilterBarZentrale.WhereClause
      FillGridZentrale()
    End If

    RefreshButtons()

  End Sub

  Private Sub SimpleFilterBarBeringer_FilterChanged(FilterText As String, FilterField As String) Handles SimpleFilterBarBeringer.FilterChanged

    If SimpleFilterBarBeringer.ReturnBindingSource = False Then
      RingeBeringer.WhereClause = SimpleFilterBarBeringer.WhereClause
      FillGridBeringer()
    End If

    RefreshButtons()

  End Sub

  ''' <summary>
  ''' One handler for both grids: a new data source or a changed selection can change every enable
  ''' rule in RefreshButtons.
  ''' </summary>
  Private Sub GridGroupingBeringer_DataSourceChanged(sender As Object, e As EventArgs) Handles GridGroupingZentrale.DataSourceChanged, GridGroupingBeringer.DataSourceChanged
    RefreshButtons()
  End Sub

  Private Sub GridGroupingZentrale_SelectionChanged() Handles GridGroupingZentrale.SelectionChanged, GridGroupingBeringer.SelectionChanged
    RefreshButtons()
  End Sub

#End Region

#Region "Kopfschaltflächen"

  ''' <summary>
  ''' Only the plain filter button is handled here; the toggles of this group raise
  ''' Checked/Unchecked. Clearing the WhereClause is followed by a full reload.
  ''' </summary>
  Private Sub RootZentrale_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles RootZentrale.CustomButtonClick

    Select Case Kopfschaltflaechen.KennungVon(e)
      Case cKnopfZentraleFilter
        RingeZentrale.WhereClause = ""
        FillGridZentrale(True)
    End Select

  End Sub

  Private Sub RootBeringer_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles RootBeringer.CustomButtonClick

    Select Case Kopfschaltflaechen.KennungVon(e)
      Case cKnopfBeringerFilter
        RingeBeringer.WhereClause = ""
        FillGridBeringer(True)
    End Select

  End Sub

  ''' <summary>
  ''' Handles user clicks on the four toggles of both groups. Changes made by RefreshDesign are
  ''' skipped through _SetztZustandSelbst. Each click flips the persisted setting, and the property
  ''' setter then redraws the buttons and refills the affected grid. Example: checking the central
  ''' view button turns the setting from 0 to 1 and refills the left grid as ranges.
  ''' </summary>
  Private Sub Kopfschaltflaeche_Umgeschaltet(sender As Object, e As BaseButtonEventArgs) Handles RootZentrale.CustomButtonChecked, RootZentrale.CustomButtonUnchecked, RootBeringer.CustomButtonChecked, RootBeringer.CustomButtonUnchecked

    If _SetztZustandSelbst Then Exit Sub

    Select Case Kopfschaltflaechen.KennungVon(e)
      Case cKnopfZentraleAnsicht
        IsShowRingbereicheZentrale = Not IsShowRingbereicheZentrale

      Case cKnopfBeringerAnsicht
        IsShowRingbereicheBeringer = Not IsShowRingbereicheBeringer


      Case cKnopfZentraleVerloren
        IsShowVerlorenZentrale = Not IsShowVerlorenZentrale

      Case cKnopfBeringerVerloren
        IsShowVerlorenBeringer = Not IsShowVerlorenBeringer

    End Select
  End Sub


#End Region

End Class
End Namespace
