' Wraps a DevExpress ChartControl in a control with an optional toolbar for saving, copying,
' printing and previewing the chart, and for switching palette, appearance, chart type, 3D and
' legend. Each public setting is stored in a private field, and its setter calls the matching
' apply routine. Neuaufbau calls all of these apply routines in a fixed order. Settings that need
' an XYDiagram do nothing while the chart has none, and axis titles set in that state are kept as
' pending values until AusstehendesAnwenden applies them. Callers typically bracket data loading
' with AktualisierenAussetzen and AktualisierenFortsetzen, and the second call reapplies every
' setting to the series added in between. Axis label texts go through the BeschriftungFormatieren
' event, which lets the host rewrite each label.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO
Imports NORNERIO.Standard.BaseClasses
Imports DevExpress.Drawing
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx

Partial Public Class ChartEx
    Inherits ctlBase

    ' *** Konstanten für die Vorgabewerte
    Private Const cSchriftart As String = "Verdana"
    ''' <summary>
    ''' Default text size in points, used for the control font, the second title and the initial
    ''' axis font size.
    ''' </summary>
    Private Const cSchriftgroesse As Single = 7
    ''' <summary>
    ''' Point size of the first chart title, which VorgabenAnwenden always sets in bold.
    ''' </summary>
    Private Const cTitelgroesse As Single = 12
    ''' <summary>
    ''' Fixed gap that VorgabenAnwenden gives to side-by-side bar views.
    ''' </summary>
    Private Const cBalkenabstand As Integer = 5

    ' *** Das Chart an sich
    Private WithEvents _Chart As ChartControl = Nothing
    ''' <summary>
    ''' The toolbar panel stays Nothing until WerkzeugleisteSichtbar is first set to True, so every
    ''' use of the toolbar checks for Nothing.
    ''' </summary>
    Private _Leiste As PanelControl = Nothing
    ''' <summary>
    ''' Owns the three popup menus and their items; LeisteAufbauen creates it together with the
    ''' toolbar.
    ''' </summary>
    Private _BarManager As BarManager = Nothing
    ''' <summary>
    ''' Filled from the chart's palette names; each item's Tag holds the name that Menue_Palette
    ''' assigns.
    ''' </summary>
    Private _MenuePalette As PopupMenu = Nothing
    Private _MenueStil As PopupMenu = Nothing
    Private _MenueArt As PopupMenu = Nothing
    ''' <summary>
    ''' Toolbar buttons are created only in LeisteAufbauen and are wired to the Knopf_ handlers
    ''' through KnopfAnlegen.
    ''' </summary>
    Private _KnopfBild As SimpleButton = Nothing
    Private _KnopfKopieren As SimpleButton = Nothing
    Private _KnopfDrucken As SimpleButton = Nothing
    Private _KnopfVorschau As SimpleButton = Nothing
    ''' <summary>
    ''' Drop-down buttons open one of the popup menus above rather than raising a click handler.
    ''' </summary>
    Private _KnopfPalette As DropDownButton = Nothing
    Private _KnopfStil As DropDownButton = Nothing
    Private _KnopfArt As DropDownButton = Nothing
    Private _KnopfRaeumlich As SimpleButton = Nothing
    Private _KnopfLegende As SimpleButton = Nothing

#Region "Deklarationen"

    ''' <summary>
    ''' Stays True until InitializeComponents has finished, so Neuaufbau, OnResize and RefreshDesign
    ''' do nothing while the control is being built.
    ''' </summary>
    Private _IsLoading As Boolean = True
    ''' <summary>
    ''' Reentrancy guard: while RefreshDesign changes the toolbar visibility, any resize this causes
    ''' does not call RefreshDesign again.
    ''' </summary>
    Private _IsRefreshDesign As Boolean = False

    ''' <summary>
    ''' Printer chosen in DruckerWaehlen; it stays Nothing until a print dialog has been confirmed,
    ''' so Drucken uses the default printer until then.
    ''' </summary>
    Private _Drucker As PrinterSettings = Nothing

    ' *** Interne Darstellungsparameter
    Private _Diagrammart As eDiagrammart = eDiagrammart.Saeulen
    Private _Legendenlage As eLegendenlage = eLegendenlage.Keine
    Private _Hintergrundfarbe As Color = System.Drawing.Color.White
    Private _IsHintergrundVerlauf As Boolean = False
    ''' <summary>
    ''' Pending horizontal axis title, kept while the chart has no XYDiagram; Nothing means nothing
    ''' is pending, while an empty string means an empty title is pending.
    ''' </summary>
    Private _AusstehendWaagerecht As String = Nothing
    Private _AusstehendSenkrecht As String = Nothing
    ''' <summary>
    ''' Pending group labels as text/position pairs; AusstehendesAnwenden hands them to
    ''' GruppenbeschriftungSetzen and GruppenbeschriftungLeeren discards them.
    ''' </summary>
    Private _AusstehendeGruppen As List(Of KeyValuePair(Of String, Double)) = Nothing
    ''' <summary>
    ''' Grob flags control the major grid lines and Fein flags the minor ones; by default only the
    ''' major horizontal lines of the Y axis are shown.
    ''' </summary>
    Private _IsGitterXGrob As Boolean = False
    Private _IsGitterXFein As Boolean = False
    Private _IsGitterYGrob As Boolean = True
    Private _IsGitterYFein As Boolean = False
    Private _Gitterfarbe As Color = System.Drawing.Color.LightGray
    ''' <summary>
    ''' A value of zero or less is stored but ignored by SchriftAnwenden, so the axes keep their
    ''' current font.
    ''' </summary>
    Private _AchsenSchriftgroesse As Single = cSchriftgroesse
    Private _IsRaeumlich As Boolean = False
    Private _IsWerkzeugleisteSichtbar As Boolean = False
    ''' <summary>
    ''' Angle for the primary X axis labels only; DrehungAnwenden does not touch the Y axis or any
    ''' secondary axis.
    ''' </summary>
    Private _BeschriftungWinkel As Integer = 0

    ' *** Ereignisse
    Public Event BeschriftungFormatieren(ByVal Wert As Double, ByVal IsWaagerecht As Boolean, ByVal IsPrimaer As Boolean, ByRef Beschriftung As String)

    ' *** Die Aufzählung der möglichen Diagrammarten
    Public Enum eDiagrammart
        ''' <summary>
        ''' The numeric values matter: MenueFuellen stores them as strings in menu item Tags, and
        ''' Menue_Art converts them back, e.g. "4" becomes SaeulenGestapelt.
        ''' </summary>
        Saeulen = 0
        Balken = 1
        Linie = 2
        Kurve = 3
        SaeulenGestapelt = 4
        BalkenGestapelt = 5
    End Enum

    ' *** Die Aufzählung der möglichen Legendenlage
    Public Enum eLegendenlage
        ''' <summary>
        ''' Keine hides the legend; the other members choose an alignment in LegendeAnwenden, where
        ''' the Innen positions lie inside the plot area and the Aussen positions outside it.
        ''' </summary>
        Keine
        InnenObenLinks
        InnenObenRechts
        AussenUnten
        AussenRechts
    End Enum

#End Region

#Region "Interne Hilfsroutinen"

    ' *** Konstruktor
    Public Sub New()
        InitializeComponents()
        ' At this point _IsLoading is already False but the toolbar does not exist yet, so this
        ' call returns without effect; it only does work once the toolbar has been built.
        RefreshDesign()
    End Sub

    Private Sub InitializeComponents()
        ' *** Startwerte setzen
        Font = New Font(cSchriftart, cSchriftgroesse, FontStyle.Regular)

        ' *** Zunächst einmal das Chart als solches
        _Chart = New ChartControl
        With _Chart
            .Dock = DockStyle.Fill
            .BorderOptions.Visibility = DefaultBoolean.False
            .ToolTipEnabled = DefaultBoolean.True
            .AccessibleRole = AccessibleRole.Chart
            .Font = Font

            ' *** Die Achsenbeschriftung wird hauptsächlich durch Ereignis gesteuert
            AddHandler .CustomDrawAxisLabel, AddressOf Chart_CustomDrawAxisLabel
            Controls.Add(_Chart)
        End With

        ' *** Initialisierung beendet
        _IsLoading = False
    End Sub

    ''' <summary>
    ''' Builds the toolbar lazily; only the WerkzeugleisteSichtbar setter calls it, and only once,
    ''' because afterwards _Leiste is no longer Nothing.
    ''' </summary>
    Private Sub LeisteAufbauen()
        Dim tr As New clsRessourcen

        ' The panel starts hidden, and the caller sets its visibility right after construction.
        _Leiste = New PanelControl
        With _Leiste
            .Dock = DockStyle.Top
            .Height = 28
            .BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            .Visible = False
        End With

        _BarManager = New BarManager
        ' The bar manager needs this control as its host before any popup menu can be created with
        ' it.
        _BarManager.Form = Me
        _MenuePalette = New PopupMenu(_BarManager)
        _MenueStil = New PopupMenu(_BarManager)
        _MenueArt = New PopupMenu(_BarManager)

        ' *** Dateiknöpfe
        _KnopfBild = KnopfAnlegen("Diagramm als Bild speichern", tr.GetImage(eIcons16.DevExpress_Office_Images_Pic_bmp_16x16), AddressOf Knopf_Bild)
        ' Image, copy, print and preview buttons each call a public method of this class, so the
        ' toolbar and host code share one code path.
        _KnopfKopieren = KnopfAnlegen("Diagramm in die Zwischenablage kopieren", tr.GetImage(eIcons16.DevExpress_Dashboard_Images_Dashboard_Copy_16x16), AddressOf Knopf_Kopieren)
        _KnopfDrucken = KnopfAnlegen("Diagramm drucken", tr.GetImage(eIcons16.DevExpress_Dashboard_Images_Dashboard_Print_16x16), AddressOf Knopf_Drucken)
        _KnopfVorschau = KnopfAnlegen("Druckvorschau", tr.GetImage(eIcons16.DevExpress_XtraPrinting_Images_Preview_Preview_16x16), AddressOf Knopf_Vorschau)

        ' *** Übergeordnete Einstellungen
        _KnopfPalette = AuswahlKnopfAnlegen("Farbpalette", tr.GetImage(eIcons16.DevExpress_Dashboard_Images_Dashboard_ColoringOptions_16x16), _MenuePalette)
        ' Drop-down buttons get their menus here, but the menus are filled only later by
        ' MenueFuellen.
        _KnopfStil = AuswahlKnopfAnlegen("Darstellungsstil", tr.GetImage(eIcons16.DevExpress_Utils_Controls_Images_Appearance_16x16), _MenueStil)
        _KnopfArt = AuswahlKnopfAnlegen("Diagrammart", tr.GetImage(eIcons16.DevExpress_XtraBars_Docking_Images_Toolbox_16x16), _MenueArt)

        ' *** Räumliche Darstellung
        _KnopfRaeumlich = KnopfAnlegen("Räumliche Darstellung ein- und ausschalten", Nothing, AddressOf Knopf_Raeumlich)
        ' This button has no image, so its text serves as the label and the width is widened from
        ' 26 to 32.
        _KnopfRaeumlich.Text = "3D"
        _KnopfRaeumlich.Width = 32

        ' *** Legende ein- und ausblenden
        _KnopfLegende = KnopfAnlegen("Legende ein- und ausblenden", tr.GetImage(eIcons16.DevExpress_XtraRichEdit_Images_TableParts_AutoFormatTable_16x16), AddressOf Knopf_Legende)

        ' *** Menüinhalte
        MenueFuellen()

        ' *** Knöpfe unterbringen
        For Each dt As Control In New Control() {_KnopfLegende, _KnopfRaeumlich, _KnopfArt, _KnopfStil, _KnopfPalette, _
                                    TrennerAnlegen(), _
                                    _KnopfVorschau, _KnopfDrucken, _KnopfKopieren, _KnopfBild}
            ' All buttons dock to the right edge, so the array order decides their sequence along
            ' that edge; the separator divides the settings buttons from the file and print
            ' buttons.
            _Leiste.Controls.Add(dt)
            dt.Dock = DockStyle.Right
        Next
        ' The panel is added after the chart, so WinForms docking reserves the top strip for it
        ' and the filled chart takes the remaining area.
        Controls.Add(_Leiste)
    End Sub

    ''' <summary>
    ''' Thin vertical line, 10 pixels wide, used once between the two groups of toolbar buttons.
    ''' </summary>
    Private Function TrennerAnlegen() As SeparatorControl
        TrennerAnlegen = New SeparatorControl
        With TrennerAnlegen
            .Width = 10
            .LineOrientation = System.Windows.Forms.Orientation.Vertical
            .LineThickness = 1
            .TabStop = False
        End With
    End Function

    ''' <summary>
    ''' Builds a flat 26-pixel button whose tooltip and accessibility texts all use the same text; a
    ''' Nothing image leaves the button without an image.
    ''' </summary>
    Private Function KnopfAnlegen(ByVal Kurzinfo As String, ByVal Bild As Image, ByVal Behandlung As EventHandler) As SimpleButton
        KnopfAnlegen = New SimpleButton
        With KnopfAnlegen
            .Width = 26
            .PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
            .ToolTip = Kurzinfo
            .AccessibleName = Kurzinfo
            .AccessibleDescription = Kurzinfo
            .TabStop = False
            If Bild IsNot Nothing Then .ImageOptions.Image = Bild
            AddHandler .Click, Behandlung
        End With
    End Function

    ''' <summary>
    ''' Same as KnopfAnlegen, but the button is a 38-pixel drop-down that opens the given popup menu
    ''' and has no click handler of its own.
    ''' </summary>
    Private Function AuswahlKnopfAnlegen(ByVal Kurzinfo As String, ByVal Bild As Image, ByVal Menue As PopupMenu) As DropDownButton
        AuswahlKnopfAnlegen = New DropDownButton
        With AuswahlKnopfAnlegen
            .Width = 38
            .PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
            .ToolTip = Kurzinfo
            .AccessibleName = Kurzinfo
            .AccessibleDescription = Kurzinfo
            .TabStop = False
            .DropDownControl = Menue
            If Bild IsNot Nothing Then .ImageOptions.Image = Bild
        End With
    End Function

    ''' <summary>
    ''' Needs both _Chart and _BarManager, so it can only run inside LeisteAufbauen after the menus
    ''' exist.
    ''' </summary>
    Private Sub MenueFuellen()
        ' *** Palettenmenü
        For Each dt As String In _Chart.GetPaletteNames()
            ' Label and Tag are both the palette name, because Menue_Palette reads the name back
            ' from the Tag.
            _MenuePalette.AddItem(EintragAnlegen(dt, dt, AddressOf Menue_Palette))
        Next

        ' *** Stilmenü
        For Each dt As String In _Chart.GetLocalizedAppearanceNames()
            ' The item texts are the chart's localized appearance names, and Menue_Stil assigns
            ' the clicked Tag unchanged as AppearanceName.
            _MenueStil.AddItem(EintragAnlegen(dt, dt, AddressOf Menue_Stil))
        Next

        ' *** Diagrammartmenü
        _MenueArt.AddItem(EintragAnlegen("Säulen", CStr(eDiagrammart.Saeulen), AddressOf Menue_Art))
        ' Each Tag is the enum value as a decimal string, e.g. Balken is stored as "1".
        _MenueArt.AddItem(EintragAnlegen("Balken", CStr(eDiagrammart.Balken), AddressOf Menue_Art))
        _MenueArt.AddItem(EintragAnlegen("Linie", CStr(eDiagrammart.Linie), AddressOf Menue_Art))
        _MenueArt.AddItem(EintragAnlegen("Kurve", CStr(eDiagrammart.Kurve), AddressOf Menue_Art))
        ' BeginGroup puts a separator line above the stacked chart types.
        _MenueArt.AddItem(EintragAnlegen("Säulen gestapelt", CStr(eDiagrammart.SaeulenGestapelt), AddressOf Menue_Art)).BeginGroup = True
        _MenueArt.AddItem(EintragAnlegen("Balken gestapelt", CStr(eDiagrammart.BalkenGestapelt), AddressOf Menue_Art))
    End Sub

    ''' <summary>
    ''' Creates a menu item owned by the bar manager; the key goes into Tag so one shared click
    ''' handler can tell the items apart.
    ''' </summary>
    Private Function EintragAnlegen(ByVal Bezeichnung As String, ByVal Schluessel As String, ByVal Behandlung As ItemClickEventHandler) As BarButtonItem
        EintragAnlegen = New BarButtonItem(_BarManager, Bezeichnung)
        With EintragAnlegen
            .Tag = Schluessel
            .AccessibleName = Bezeichnung
            .AccessibleDescription = Bezeichnung
            AddHandler .ItemClick, Behandlung
        End With
    End Function

    ' *** Das Diagramm selbst
    Public ReadOnly Property Diagramm() As ChartControl
        Get
            ' Gives the host direct access to the chart, e.g. to bind data; changes made this way
            ' are not tracked in the fields of this class.
            Return _Chart
        End Get
    End Property

    ' *** Die Anzeige der Werkzeugleiste
    Public Property WerkzeugleisteSichtbar() As Boolean
        Get
            ' Returns the requested state even if the toolbar has not been built.
            Return _IsWerkzeugleisteSichtbar
        End Get
        Set(ByVal value As Boolean)
            ' The flag is stored first so RefreshDesign, which runs on resize, later uses the same
            ' value.
            _IsWerkzeugleisteSichtbar = value
            ' The first True builds the toolbar; a False before that leaves it unbuilt and only
            ' records the flag.
            If value AndAlso _Leiste Is Nothing AndAlso _Chart IsNot Nothing Then LeisteAufbauen()
            ' After the first build, the setter only shows or hides the existing panel.
            If _Leiste IsNot Nothing Then _Leiste.Visible = value
        End Set
    End Property

    ' *** Die Hintergrundfarbe
    Public Property Hintergrundfarbe() As Color
        Get
            ' Returns the stored color, which may differ from _Chart.BackColor if the host changed
            ' the chart directly.
            Hintergrundfarbe = _Hintergrundfarbe
        End Get
        Set(ByVal value As Color)
            _Hintergrundfarbe = value
            ' Besides the back color, this also updates the text colors, since TextfarbenAnwenden
            ' picks dark or white text from this color.
            HintergrundAnwenden()
        End Set
    End Property

    ' *** Der Hintergrund als Fläche oder Verlauf
    Public Property HintergrundVerlauf() As Boolean
        Get
            ' With a gradient, the text is always dark, because the gradient always ends in white.
            Return _IsHintergrundVerlauf
        End Get
        Set(ByVal value As Boolean)
            _IsHintergrundVerlauf = value
            HintergrundAnwenden()
        End Set
    End Property

    ' *** Die Diagrammart
    Public Property Diagrammart() As eDiagrammart
        Get
            ' Returns the stored type even if there are no series yet for it to apply to.
            Return _Diagrammart
        End Get
        Set(ByVal value As eDiagrammart)
            _Diagrammart = value
            ' If there are no series yet, this has no visible effect, and later series take the
            ' type through AnsichtsartVonDiagrammart.
            DiagrammartAnwenden()
        End Set
    End Property

    ' *** Die Lage und der Modus der Legende
    Public Property Legendenlage() As eLegendenlage
        Get
            ' The stored value is the only legend state this class reads; the legend toolbar
            ' button uses it to toggle.
            Return _Legendenlage
        End Get
        Set(ByVal value As eLegendenlage)
            _Legendenlage = value
            ' Changes visibility and alignment at once, so Keine always hides the legend
            ' regardless of its previous position.
            LegendeAnwenden()
        End Set
    End Property

    ' *** Die waagerechten Gitterlinien

    Public Property GitterlinienWaagerecht() As Boolean
        Get
            ' Maps to the major grid lines of the Y axis, which run horizontally in a column
            ' chart.
            Return _IsGitterYGrob
        End Get
        Set(ByVal value As Boolean)
            _IsGitterYGrob = value
            GitterAnwenden()
        End Set
    End Property

    Public Property GitterlinienWaagerechtFein() As Boolean
        Get
            ' Minor horizontal grid lines are shown only where the chart draws minor ticks on the
            ' Y axis.
            Return _IsGitterYFein
        End Get
        Set(ByVal value As Boolean)
            _IsGitterYFein = value
            GitterAnwenden()
        End Set
    End Property

    ' *** Die senkrechten Gitterlinien
    Public Property GitterlinienSenkrecht() As Boolean
        Get
            ' Maps to the major grid lines of the X axis; with Balken the diagram is rotated, so
            ' these lines run horizontally on screen.
            Return _IsGitterXGrob
        End Get
        Set(ByVal value As Boolean)
            _IsGitterXGrob = value
            GitterAnwenden()
        End Set
    End Property

    Public Property GitterlinienSenkrechtFein() As Boolean
        Get
            ' Minor grid lines of the X axis, controlled separately from the major ones.
            Return _IsGitterXFein
        End Get
        Set(ByVal value As Boolean)
            _IsGitterXFein = value
            GitterAnwenden()
        End Set
    End Property

    ' *** Die Gitterfarbe
    Public Property Gitterfarbe() As Color
        Get
            ' One color is applied to the grid lines of both primary axes.
            Return _Gitterfarbe
        End Get
        Set(ByVal value As Color)
            _Gitterfarbe = value
            GitterAnwenden()
        End Set
    End Property

    ' *** Der Beschriftungswinkel
    Public Property BeschriftungWinkel() As Integer
        Get
            ' Value in degrees, passed unchanged to the X axis label angle.
            Return _BeschriftungWinkel
        End Get
        Set(ByVal value As Integer)
            _BeschriftungWinkel = value
            DrehungAnwenden()
        End Set
    End Property

    ' *** Die Achsenschriftgröße
    Public Property AchsenSchriftgroesse() As Single
        Get
            ' Applies to labels and titles of both primary axes and to the labels of secondary X
            ' axes.
            Return _AchsenSchriftgroesse
        End Get
        Set(ByVal value As Single)
            _AchsenSchriftgroesse = value
            SchriftAnwenden()
        End Set
    End Property

    ' *** Der Diagrammtitel
    Public Property Titel() As String
        Get
            ' The main title is always Titles(0); a chart without titles returns an empty string
            ' rather than Nothing.
            If _Chart Is Nothing OrElse _Chart.Titles.Count = 0 Then Return ""
            Return _Chart.Titles(0).Text
        End Get
        Set(ByVal value As String)
            ' Unlike axis titles, a title set before the chart exists is not kept for later.
            If _Chart Is Nothing Then Return
            If _Chart.Titles.Count = 0 Then
                _Chart.Titles.Add(New ChartTitle)
            End If
            ' Appending an empty string turns Nothing into an empty string.
            _Chart.Titles(0).Text = value & ""
            ' Whitespace-only text hides the title, e.g. "  " gives an empty, invisible title that
            ' still keeps index 0.
            _Chart.Titles(0).Visibility = If((value & "").Trim.Length > 0, DefaultBoolean.True, DefaultBoolean.False)
            TextfarbenAnwenden()
        End Set
    End Property

    ' *** Die zusätzliche Beschriftung
    Public Property Beschriftung() As String
        Get
            ' The additional caption is always Titles(1), so it needs at least two titles to
            ' exist.
            If _Chart Is Nothing OrElse _Chart.Titles.Count < 2 Then Return ""
            Return _Chart.Titles(1).Text
        End Get
        Set(ByVal value As String)
            ' This setter creates missing titles, so setting it before Titel still reserves index
            ' 0 for the main title.
            If _Chart Is Nothing Then Return

            ' *** Zusätzlichen Titel einziehen
            While _Chart.Titles.Count < 2
                ' The loop fills up to two titles: with none, the first pass adds a default title
                ' at index 0 and the second adds the caption at index 1.
                Dim dt As New ChartTitle
                ' Only the title that becomes index 1 is docked to the bottom and aligned to the
                ' near side.
                If _Chart.Titles.Count = 1 Then
                    dt.Dock = ChartTitleDockStyle.Bottom
                    dt.Alignment = StringAlignment.Near
                End If
                ' Titles added here get their fonts only when VorgabenAnwenden runs during
                ' Neuaufbau.
                _Chart.Titles.Add(dt)
            End While

            ' *** Daten setzen
            _Chart.Titles(1).Text = If(value, "")
            ' Blank text hides the caption, but it keeps its slot so Titel and Beschriftung stay
            ' at fixed indexes.
            _Chart.Titles(1).Visibility = If((value & "").Trim.Length > 0, DefaultBoolean.True, DefaultBoolean.False)
            TextfarbenAnwenden()
        End Set
    End Property

    ''' <summary>
    ''' Reads from the diagram once one exists, otherwise from the pending value, so a title set
    ''' early can be read back before it is displayed.
    ''' </summary>
    Public Property AchseWaagerechtTitel() As String
        Get
            Dim dx As XYDiagram = XyDiagramm()
            ' The pending field may be Nothing, and the concatenation turns that into an empty
            ' string.
            If dx Is Nothing Then Return (_AusstehendWaagerecht & "")
            Return dx.AxisX.Title.Text
        End Get
        Set(ByVal value As String)
            AchsenTitelSetzen(True, value)
        End Set
    End Property

    Public Property AchseSenkrechtTitel() As String
        Get
            Dim dx As XYDiagram = XyDiagramm()
            If dx Is Nothing Then Return (_AusstehendSenkrecht & "")
            Return dx.AxisY.Title.Text
        End Get
        Set(ByVal value As String)
            AchsenTitelSetzen(False, value)
        End Set
    End Property

    ' *** Sind überhaupt Daten wiedergegeben worden
    Public ReadOnly Property IstLeer() As Boolean
        Get
            If _Chart Is Nothing Then Return True
            Return _Chart.Series.Count = 0
        End Get
    End Property

    ' *** Die Aktualisierung bis zum Abschluss aussetzen
    Public Sub AktualisierenAussetzen()
        ' Pauses chart updates through ISupportInitialize; each call needs a matching
        ' AktualisierenFortsetzen.
        If _Chart Is Nothing Then Return
        DirectCast(_Chart, ISupportInitialize).BeginInit()
    End Sub

    ' *** Die Aktualisierung abschließen
    Public Sub AktualisierenFortsetzen()
        ' If the chart is missing, this also skips Neuaufbau, which matches AktualisierenAussetzen
        ' having done nothing.
        If _Chart Is Nothing Then Return
        ' Closes the BeginInit from AktualisierenAussetzen before the settings are reapplied
        ' below.
        DirectCast(_Chart, ISupportInitialize).EndInit()
        ' Reapplies every stored setting to the series added while updates were paused, including
        ' pending axis titles and group labels.
        Neuaufbau()
    End Sub

    ' *** Die Anzeigeinhalte leeren
    Public Sub SerienLeeren()
        ' Without a chart, neither the group labels nor the series are touched.
        If _Chart Is Nothing Then Return
        ' Group labels and any pending groups are discarded first, then all series are removed.
        GruppenbeschriftungLeeren()
        _Chart.Series.Clear()
    End Sub

    ' *** Neue Serie hinzufügen
    Public Function SerieHinzufuegen(ByVal Bezeichnung As String) As Series
        ' Returns Nothing when there is no chart, so callers must check the result before adding
        ' points.
        If _Chart Is Nothing Then Return Nothing

        ' The view type comes from the current chart type and 3D flag; rotation for Balken is set
        ' only by DiagrammartAnwenden, i.e. when Diagrammart is set or Neuaufbau runs.
        Dim dt As New Series(If(Bezeichnung, ""), AnsichtsartVonDiagrammart(_Diagrammart))
        dt.LegendText = If(Bezeichnung, "")
        _Chart.Series.Add(dt)

        Return dt
    End Function

    ' *** Farben einer Serie setzen
    Public Sub SerieFarbenSetzen(ByVal Index As Integer, ByVal Balkenfarbe As Color, ByVal Rahmenfarbe As Color, ByVal Rahmenbreite As Integer)
        ' Only the view colors are changed, not the series points.
        If _Chart Is Nothing Then Return
        ' An index outside 0 to Series.Count - 1 is ignored without an error.
        If Index < 0 OrElse Index >= _Chart.Series.Count Then Return

        ' *** Datenreihe lokalisieren
        Dim dr As SeriesViewBase = _Chart.Series(Index).View
        ' Color is set on every view type, but the border settings below apply only to bar views.
        If dr Is Nothing Then Return

        ' *** Für alle
        dr.Color = Balkenfarbe

        ' *** Nur für Balken und Säulen gilt die Umrandungsfarbe
        Dim dt As BarSeriesView = TryCast(dr, BarSeriesView)
        ' Line and spline views end here, so their border arguments are ignored.
        If dt Is Nothing Then Return

        ' Color equality in .NET also compares the color name, so only Color.Transparent itself
        ' hides the border, while Color.FromArgb(0, 255, 255, 255) does not.
        If Rahmenfarbe = Color.Transparent Then
            dt.Border.Visibility = DefaultBoolean.False
        Else
            dt.Border.Visibility = DefaultBoolean.True
            dt.Border.Color = Rahmenfarbe
            ' A width of zero or less keeps the current border thickness and only changes color
            ' and visibility.
            If Rahmenbreite > 0 Then dt.Border.Thickness = Rahmenbreite
        End If
    End Sub

    ' *** Text der Legende setzen
    Public Sub SerieLegendentextSetzen(ByVal Index As Integer, ByVal Text As String)
        If _Chart Is Nothing Then Return
        ' Out-of-range indexes are ignored; Nothing becomes an empty legend text.
        If Index < 0 OrElse Index >= _Chart.Series.Count Then Return
        _Chart.Series(Index).LegendText = If(Text, "")
    End Sub

    ' *** Eventuelle Gruppenbeschriftung aufheben
    Public Sub GruppenbeschriftungLeeren()

        ' *** Ausstehende Eigenschaften mit aufheben
        _AusstehendeGruppen = Nothing

        ' *** Daten auslesen
        Dim dx As XYDiagram = XyDiagramm()
        ' Pending groups are discarded above even when there is no diagram yet, so they can never
        ' be applied later.
        If dx Is Nothing Then Return

        ' *** Sekundäre Achsen auflösen
        dx.SecondaryAxesX.Clear()

        ' *** Ranges zurücksetzen
        dx.AxisX.WholeRange.Auto = True
        ' Both whole and visible ranges of the X axis go back to automatic limits and side
        ' margins.
        dx.AxisX.VisualRange.Auto = True
        dx.AxisX.WholeRange.AutoSideMargins = True
        dx.AxisX.VisualRange.AutoSideMargins = True
    End Sub

#End Region

#Region "Sicherungsroutinen"

    ' *** Das Bild unter einem bestimmten Namen abspeichern
    Public Function BildSpeichern(ByVal Dateiname As String) As Boolean
        ' Returns False without writing a file if there is no chart or the file name is blank.
        If _Chart Is Nothing Then Return False
        ' Whitespace-only names such as "  " count as blank.
        If (Dateiname & "").Trim.Length = 0 Then Return False

        ' *** Format auslesen
        _Chart.ExportToImage(Dateiname, FormatVonEndung(Dateiname))
        ' True only means the export was called; exceptions from ExportToImage are not caught and
        ' reach the caller.
        Return True
    End Function

    ' *** Das Bild in die Zwischenablage speichern
    Public Function BildInZwischenablage() As Boolean
        ' Copies the chart as a bitmap, without a file on disk.
        If _Chart Is Nothing Then Return False

        ' *** Grafikdaten exportieren
        Using dt As New MemoryStream
            ' PNG is used for the memory export whatever format the chart would use for files.
            _Chart.ExportToImage(dt, DXImageFormat.Png)
            ' The stream must be rewound to the start after writing, or Image.FromStream would
            ' read from its end.
            dt.Position = 0

            ' An image from Image.FromStream needs its stream to stay open, so a separate Bitmap
            ' copy goes to the clipboard before both are disposed.
            Using Datei As Image = Image.FromStream(dt)
                ' The copy no longer depends on the stream, which is disposed when the Using block
                ' ends.
                Clipboard.SetImage(New Bitmap(Datei))
            End Using
        End Using

        Return True
    End Function

#End Region

#Region "Druckroutinen"

    ' *** Den Drucker auswählen
    Public Function DruckerWaehlen() As Boolean
        ' Returns True only if the user confirms the dialog; a cancel keeps the previously chosen
        ' printer.
        If _Chart Is Nothing Then Return False

        ' *** Dialogbox einhängen
        Using dt As New PrintDialog

            ' *** Aktuellen Druckerstatus vorgeben
            If _Drucker IsNot Nothing Then dt.PrinterSettings = _Drucker

            ' *** Eingaben abfragen
            If dt.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Return False
            ' Only a confirmed dialog replaces the stored settings, which Drucken later reads by
            ' printer name.
            _Drucker = dt.PrinterSettings
        End Using
        Return True
    End Function

    ' *** Druckvorschau
    Public Sub Druckvorschau()
        ' Shows a modal preview of the chart in landscape; the printing system is disposed after
        ' the dialog closes.
        If _Chart Is Nothing Then Return

        ' *** Gesamtdruckroutine aufbauen
        Using dt As PrintingSystem = DruckAufbauen()

            ' The link ties the chart to this printing system; the document must be created before
            ' it can be previewed.
            Dim dr As PrintableComponentLink = DruckVerweis(dt)

            ' Renders the current state of the chart into the document at this moment.
            dr.CreateDocument()
            dr.ShowPreviewDialog()
        End Using
    End Sub

    ' *** Tatsächliche Druckroutine
    Public Function Drucken() As Boolean
        ' Prints without a dialog; Knopf_Drucken calls DruckerWaehlen first for the interactive
        ' case.
        If _Chart Is Nothing Then Return False

        ' *** Gesamtdruckroutine aufbauen
        Using dt As PrintingSystem = DruckAufbauen()

            Dim dr As PrintableComponentLink = DruckVerweis(dt)
            dr.CreateDocument()

            ' Without a chosen printer, the default printer is used.
            If _Drucker Is Nothing Then
                dr.Print()
            Else
                ' Only the printer name is passed on, so other settings from the print dialog,
                ' such as the number of copies, are not used here.
                dr.Print(_Drucker.PrinterName)
            End If
        End Using
        Return True
    End Function

#End Region

#Region "Interne Aktualisierungsroutinen"

    ' *** Das komplette interne Umsetzen erzwingen
    Public Sub Neuaufbau()
        ' During construction nothing is applied, because the chart is not fully set up yet.
        If _IsLoading Then Return

        ' The background comes first; it also sets the text colors based on the background color.
        HintergrundAnwenden()
        ' The chart type must come before VorgabenAnwenden, because that routine looks for
        ' side-by-side bar views created by ChangeView.
        DiagrammartAnwenden()
        ' Legend visibility and position depend only on _Legendenlage.
        LegendeAnwenden()
        ' Grid lines and label overlap settings need an XYDiagram and are skipped without one.
        GitterAnwenden()
        ' Sets title fonts, bar widths and, for numeric arguments, a fixed X grid spacing of 1.
        VorgabenAnwenden()
        DrehungAnwenden()
        SchriftAnwenden()
        ' Pending axis titles and group labels can only be applied here, once the chart has an
        ' XYDiagram.
        AusstehendesAnwenden()
        ' Text colors come last, so titles and secondary X axes created in the steps above get the
        ' current text color too.
        TextfarbenAnwenden()
    End Sub

    ' *** Gegebenenfalls noch nicht angewendete Daten nachtragen, sobald ein Diagramm vorhanden ist
    Private Sub AusstehendesAnwenden()
        ' *** Gibt es eine Erstellung
        If XyDiagramm() Is Nothing Then Return

        ' *** Dann nach und nach die einzelnen Inhalte anwenden

        ' *** Beschriftung waagerecht
        If _AusstehendWaagerecht IsNot Nothing Then
            ' The field is cleared before the title is applied, so each pending value is applied
            ' only once.
            Dim dt As String = _AusstehendWaagerecht
            ' Because a diagram exists here, AchsenTitelSetzen does not park the value again.
            _AusstehendWaagerecht = Nothing
            AchsenTitelSetzen(True, dt)
        End If

        ' *** Beschriftung senkrecht
        If _AusstehendSenkrecht IsNot Nothing Then
            Dim dt As String = _AusstehendSenkrecht
            _AusstehendSenkrecht = Nothing
            AchsenTitelSetzen(False, dt)
        End If

        ' *** Gruppenbezeichnungen
        If _AusstehendeGruppen IsNot Nothing Then
            ' The list is detached before it is applied, so the same groups are not set again on
            ' the next Neuaufbau.
            Dim dt As List(Of KeyValuePair(Of String, Double)) = _AusstehendeGruppen
            _AusstehendeGruppen = Nothing
            GruppenbeschriftungSetzen(dt)
        End If
    End Sub

    ' *** Das Ereignis weiterreichen
    Private Sub Chart_CustomDrawAxisLabel(ByVal sender As Object, ByVal e As CustomDrawAxisLabelEventArgs)

        ' *** Welches Element liegt vor
        Dim el As AxisLabelItem = TryCast(e.Item, AxisLabelItem)
        ' Only axis label items are handled; other drawn items keep the chart's text.
        If el Is Nothing Then Return

        ' *** Gibt es eine Achse
        If el.Axis Is Nothing Then Return

        ' *** Naheliegende Angaben auslesen
        Dim IsWaagerecht As Boolean = TypeOf el.Axis Is AxisX OrElse TypeOf el.Axis Is SecondaryAxisX
        ' Orientation comes from the axis type, not the screen, so with Balken (rotated diagram)
        ' the X axis counts as horizontal even though it runs vertically.
        Dim IstPrimaer As Boolean = Not (TypeOf el.Axis Is SecondaryAxisX OrElse TypeOf el.Axis Is SecondaryAxisY)

        ' *** Der bisherige Text ist die Grundeinstellung
        Dim Beschriftung As String = el.Text

        ' *** Den Achsenwert ermitteln
        Dim Wert As Double = 0
        ' A label without an axis value is passed to the event handler with the value 0.
        If el.AxisValue IsNot Nothing Then
            Dim dt As Object = el.AxisValue

            ' Numeric values are used directly; other values are parsed with invariant culture,
            ' and a failed parse leaves 0, e.g. for a date argument.
            If TypeOf dt Is Double Then
                Wert = CDbl(dt)
            Else
                ' With invariant culture, "1.5" parses to 1.5 whatever the user's regional
                ' settings are.
                Double.TryParse(dt.ToString, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, Wert)
            End If
        End If

        ' *** Nun Ereignis auslösen
        RaiseEvent BeschriftungFormatieren(Wert, IsWaagerecht, IstPrimaer, Beschriftung)

        ' *** Wurde etwas geändert, was umzusetzen wäre?
        If Beschriftung = el.Text Then Return
        ' The label text is only written back if an event handler changed the text it received by
        ' reference.
        el.Text = Beschriftung
    End Sub


    ' *** Routine zum Abspeichern des Bildes
    Private Sub Knopf_Bild(ByVal sender As Object, ByVal e As EventArgs)
        ' The dialog is disposed on every path, including the early return on cancel.
        Using dt As New SaveFileDialog
            With dt
                ' The filter index is not read back; the format is chosen only from the extension
                ' of the file name.
                .Filter = "PNG-Bild (*.png)|*.png|JPEG-Bild (*.jpg)|*.jpg|Bitmap (*.bmp)|*.bmp|GIF-Bild (*.gif)|*.gif|TIFF-Bild (*.tif)|*.tif"
                .DefaultExt = "png"
                .AddExtension = True
                ' On cancel nothing is saved; the Boolean result of BildSpeichern is ignored.
                If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Return
                BildSpeichern(.FileName)
            End With
        End Using
    End Sub

    ' *** Bild in die Zwischenablage kopieren
    Private Sub Knopf_Kopieren(ByVal sender As Object, ByVal e As EventArgs)
        BildInZwischenablage()
    End Sub

    ' *** Drucken
    Private Sub Knopf_Drucken(ByVal sender As Object, ByVal e As EventArgs)
        ' Printing starts only after the print dialog has been confirmed.
        If Not DruckerWaehlen() Then Return
        Drucken()
    End Sub

    ' *** Vorschau
    Private Sub Knopf_Vorschau(ByVal sender As Object, ByVal e As EventArgs)
        Druckvorschau()
    End Sub

    ' *** Legende ein- und ausblenden
    Private Sub Knopf_Legende(ByVal sender As Object, ByVal e As EventArgs)
        ' Toggles between hidden and outside right, so an inner position set by code also switches
        ' to hidden.
        If _Legendenlage = eLegendenlage.Keine Then
            Legendenlage = eLegendenlage.AussenRechts
        Else
            Legendenlage = eLegendenlage.Keine
        End If
    End Sub

    ' *** Räumliche Darstellung umschalten
    Private Sub Knopf_Raeumlich(ByVal sender As Object, ByVal e As EventArgs)
        ' The 3D flag has no property of its own; it is only changed here.
        _IsRaeumlich = Not _IsRaeumlich
        ' Rebuilds the views of all existing series; later series get the 3D flag through
        ' AnsichtsartVonDiagrammart.
        DiagrammartAnwenden()
    End Sub

    ' *** Palette wählen
    Private Sub Menue_Palette(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        If _Chart Is Nothing Then Return
        ' The Tag holds the palette name, set in MenueFuellen.
        _Chart.PaletteName = CStr(e.Item.Tag)
    End Sub

    ' *** Stil ändern
    Private Sub Menue_Stil(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        If _Chart Is Nothing Then Return
        ' The Tag holds the localized appearance name, assigned unchanged.
        _Chart.AppearanceName = CStr(e.Item.Tag)
    End Sub

    ' *** Diagrammart ändern
    Private Sub Menue_Art(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        ' The Tag string is turned back into the enum, e.g. "5" becomes BalkenGestapelt, and going
        ' through the property applies it at once.
        Diagrammart = CType(CInt(CStr(e.Item.Tag)), eDiagrammart)
    End Sub

    ' *** Umsetzung der Größenveränderung
    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        ' Resizes during construction are ignored, like in Neuaufbau.
        If _IsLoading Then Return
        ' Skips the resize that RefreshDesign itself can cause by changing the toolbar visibility.
        If _IsRefreshDesign Then Return
        RefreshDesign()
    End Sub

    ' *** Die einzelnen Komponentengrößen und -lage korrigieren und weiterreichen
    Private Sub RefreshDesign()
        ' Only syncs the toolbar visibility with the stored flag; nothing happens while loading or
        ' before the toolbar exists.
        If _IsLoading Then Return
        If _Leiste Is Nothing Then Return

        ' The flag stays set only while the visibility changes, so that OnResize does not call
        ' this routine again.
        _IsRefreshDesign = True
        _Leiste.Visible = _IsWerkzeugleisteSichtbar
        _IsRefreshDesign = False
    End Sub

    ' *** Als XY-Diagramm zurückgeben
    Private Function XyDiagramm() As XYDiagram
        ' Gives Nothing if there is no chart or its diagram is not an XYDiagram, and every axis
        ' routine then skips its work.
        If _Chart Is Nothing Then Return Nothing
        ' A chart without a suitable diagram gives Nothing, which is the case where axis titles
        ' are kept as pending values.
        Return TryCast(_Chart.Diagram, XYDiagram)
    End Function

    ' *** Die aktuell gesetzte Hintergrundfarbe anwenden
    Private Sub HintergrundAnwenden()
        ' Sets the back color of the whole chart.
        If _Chart Is Nothing Then Return
        _Chart.BackColor = _Hintergrundfarbe

        ' *** Füllmodus setzen
        If _IsHintergrundVerlauf Then
            ' The gradient runs from the chosen color at the top left to white at the bottom
            ' right.
            _Chart.FillStyle.FillMode = FillMode.Gradient
            ' If the fill options are not rectangle gradient options, the gradient mode is set but
            ' its colors and direction are left unchanged.
            Dim dt As RectangleGradientFillOptions = TryCast(_Chart.FillStyle.Options, RectangleGradientFillOptions)
            If dt IsNot Nothing Then
                dt.Color2 = Color.White
                dt.GradientMode = RectangleGradientMode.TopLeftToBottomRight
            End If
        Else
            _Chart.FillStyle.FillMode = FillMode.Solid
        End If

        ' *** Auch die Achsenanzeige anpassen
        Dim dx As XYDiagram = XyDiagramm()
        If dx IsNot Nothing Then
            ' A transparent pane without a border lets the chart background show through behind
            ' the plot area.
            dx.DefaultPane.BackColor = Color.Transparent
            dx.DefaultPane.BorderVisible = False
        End If

        ' *** Beschriftungsfarbe entsprechend anpassen
        TextfarbenAnwenden()
    End Sub

    ' *** Farbe der Beschriftung entsprechend dem Hintergrund setzen
    Private Sub TextfarbenAnwenden()
        ' Picks one text color for titles, legend and axes from the brightness of the background.
        If _Chart Is Nothing Then Return

        ' *** Grauwert berechnen
        With _Hintergrundfarbe
            ' Weighted brightness from 0 to 1: white (255, 255, 255) gives 1.0 and navy (0, 0,
            ' 128) gives about 0.057.
            Dim Grauwert As Double = (0.299 * .R + 0.587 * .G + 0.114 * .B) / 255
            ' A gradient or a brightness of at least 0.5 gives dark gray text (32, 32, 32); darker
            ' solid backgrounds give white text, e.g. navy.
            Dim Textfarbe As Color = If(_IsHintergrundVerlauf OrElse Grauwert >= 0.5, Color.FromArgb(32, 32, 32), Color.White)

            ' *** Titel durchgehen
            For Each dt As ChartTitle In _Chart.Titles
                dt.TextColor = Textfarbe
            Next
            _Chart.Legend.TextColor = Textfarbe

            ' *** Achsen einstellen
            Dim dx As XYDiagram = XyDiagramm()
            ' Without an XYDiagram, only titles and legend are colored.
            If dx Is Nothing Then Return

            ' Primary axes get the color for both labels and titles.
            For Each dt As Axis In New Axis() {dx.AxisX, dx.AxisY}
                dt.Label.TextColor = Textfarbe
                dt.Title.TextColor = Textfarbe
            Next

            ' *** Sekundäre Achsen
            For Each dt As SecondaryAxisX In dx.SecondaryAxesX
                ' Secondary X axes only get the label color, because no title is set for them in
                ' this class.
                dt.Label.TextColor = Textfarbe
            Next
        End With
    End Sub

    ' *** Die aktuelle Diagrammdarstellung setzen
    Private Sub DiagrammartAnwenden()
        ' Changes the view type of every series to match the chart type and 3D flag, and sets the
        ' rotation.
        If _Chart Is Nothing Then Return
        ' Without series, neither the views nor the rotation change; Neuaufbau applies them later.
        If _Chart.Series.Count = 0 Then Return

        ' *** Ansichtsart ermitteln
        Dim Ansicht As ViewType = AnsichtsartVonDiagrammart(_Diagrammart)

        ' *** Alle Serien umsetzen
        For Each dt As Series In _Chart.Series
            ' ChangeView replaces the view object, so earlier view settings such as colors from
            ' SerieFarbenSetzen may need to be set again.
            dt.ChangeView(Ansicht)
        Next

        ' *** Das Diagramm einstellen
        Dim dx As XYDiagram = XyDiagramm()
        If dx IsNot Nothing Then
            ' Saeulen and Balken share the same view type and differ only by this rotation, e.g.
            ' Balken gives Bar with Rotated set to True.
            dx.Rotated = _Diagrammart = eDiagrammart.Balken OrElse _Diagrammart = eDiagrammart.BalkenGestapelt
        End If
    End Sub

    ' *** Genaue Bestimmung der Ansichtsart
    Private Function AnsichtsartVonDiagrammart(ByVal Art As eDiagrammart) As ViewType
        ' Maps each chart type to a DevExpress view type, with the 3D variant when _IsRaeumlich is
        ' set.
        Select Case Art
            Case eDiagrammart.Saeulen, eDiagrammart.Balken
                ' Columns and bars use the same view; the orientation comes from the diagram
                ' rotation in DiagrammartAnwenden.
                Return If(_IsRaeumlich, ViewType.Bar3D, ViewType.Bar)
            Case eDiagrammart.Linie
                Return If(_IsRaeumlich, ViewType.Line3D, ViewType.Line)
            Case eDiagrammart.Kurve
                Return If(_IsRaeumlich, ViewType.Spline3D, ViewType.Spline)
            Case eDiagrammart.SaeulenGestapelt, eDiagrammart.BalkenGestapelt
                ' Both stacked types use stacked bars, with rotation again deciding columns or
                ' bars.
                Return If(_IsRaeumlich, ViewType.StackedBar3D, ViewType.StackedBar)
            ' Any value outside the enum falls back to plain bars.
            Case Else ' Theoretisch nicht erreichbar
                Return ViewType.Bar
        End Select
    End Function

    ' *** Legende anpassen
    Private Sub LegendeAnwenden()
        ' Visibility is always set, and the position only for the four visible layouts.
        If _Chart Is Nothing Then Return

        ' *** Ausblendkriterium
        If _Legendenlage = eLegendenlage.Keine Then
            ' The alignment is left as it was, so showing the legend again sets a new position
            ' anyway.
            _Chart.Legend.Visibility = DefaultBoolean.False
            Return
        End If

        ' *** Legende einblenden
        _Chart.Legend.Visibility = DefaultBoolean.True

        ' *** Unterscheidung der verschiedenen Anordnungen
        Select Case _Legendenlage

            ' *** Innenliegende Legende
            Case eLegendenlage.InnenObenLinks
                ' Inside top left: aligned left and top within the chart.
                _Chart.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Left
                _Chart.Legend.AlignmentVertical = LegendAlignmentVertical.Top

            Case eLegendenlage.InnenObenRechts
                _Chart.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Right
                _Chart.Legend.AlignmentVertical = LegendAlignmentVertical.Top

            ' *** Außenliegende Legende
            Case eLegendenlage.AussenUnten
                _Chart.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Center
                ' Outside bottom: centered below the plot area.
                _Chart.Legend.AlignmentVertical = LegendAlignmentVertical.BottomOutside

            Case eLegendenlage.AussenRechts
                ' Outside right: vertically centered to the right of the plot area.
                _Chart.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.RightOutside
                _Chart.Legend.AlignmentVertical = LegendAlignmentVertical.Center
        End Select
    End Sub

    ' *** Aktuelle Gittereinstellungen anwenden
    Private Sub GitterAnwenden()
        ' *** Daten auslesen
        Dim dx As XYDiagram = XyDiagramm()
        ' Without an XYDiagram, the grid flags and color stay stored until the next Neuaufbau.
        If dx Is Nothing Then Return

        ' *** Gitterlinien anpassen
        dx.AxisX.GridLines.Visible = _IsGitterXGrob
        ' Major and minor lines can be switched separately, so minor lines may show without major
        ' ones.
        dx.AxisX.GridLines.MinorVisible = _IsGitterXFein
        dx.AxisY.GridLines.Visible = _IsGitterYGrob
        dx.AxisY.GridLines.MinorVisible = _IsGitterYFein

        ' *** Gitterfarbe anpassen
        dx.AxisX.GridLines.Color = _Gitterfarbe
        ' One color is used for both axes; the fine and coarse flags do not affect the color.
        dx.AxisY.GridLines.Color = _Gitterfarbe

        ' *** Überlappung der Beschriftungen regeln
        UeberlappungAnwenden(dx)
    End Sub

    ' *** Einstellungen für Achsenüberlappung anpassen
    Private Sub UeberlappungAnwenden(ByVal Diagramm As XYDiagram)
        ' Sets the same label overlap handling on primary and secondary X axes.
        If Diagramm Is Nothing Then Return

        ' Overlapping labels are hidden instead of staggered or rotated, so only
        ' BeschriftungWinkel changes the label angle.
        For Each dt As Axis2D In New Axis2D() {Diagramm.AxisX, Diagramm.AxisY}
            dt.Label.ResolveOverlappingOptions.AllowStagger = False
            dt.Label.ResolveOverlappingOptions.AllowRotate = False
            dt.Label.ResolveOverlappingOptions.AllowHide = True
        Next

        ' Secondary X axes get the same settings; axes added after this call keep their defaults
        ' until GitterAnwenden runs again.
        For Each dt As SecondaryAxisX In Diagramm.SecondaryAxesX
            dt.Label.ResolveOverlappingOptions.AllowStagger = False
            dt.Label.ResolveOverlappingOptions.AllowRotate = False
            dt.Label.ResolveOverlappingOptions.AllowHide = True
        Next
    End Sub

    ' *** Einstellung allgemein gültiger Einstellungen
    Private Sub VorgabenAnwenden()
        ' Applies fixed defaults that no public property sets, and is run only from Neuaufbau.
        If _Chart Is Nothing Then Return

        ' *** Schrift einstellen
        If _Chart.Titles.Count > 0 Then _Chart.Titles(0).Font = New Font(cSchriftart, cTitelgroesse, FontStyle.Bold)
        ' The caption uses the regular 7-point default font; both title fonts are created anew on
        ' every call.
        If _Chart.Titles.Count > 1 Then _Chart.Titles(1).Font = New Font(cSchriftart, cSchriftgroesse, FontStyle.Regular)

        ' *** Balkenkontrolle einstellen
        For Each dt As Series In _Chart.Series
            ' Only side-by-side bar views get equal widths and a fixed gap; line, spline and
            ' stacked views are skipped.
            Dim dr As SideBySideBarSeriesView = TryCast(dt.View, SideBySideBarSeriesView)
            If dr Is Nothing Then Continue For

            ' EqualBarWidth gives all bars in a group the same width, and BarDistanceFixed sets
            ' the 5-unit gap between them.
            dr.EqualBarWidth = True
            dr.BarDistanceFixed = cBalkenabstand
        Next

        ' *** Achsengitter
        Dim dx As XYDiagram = XyDiagramm()
        ' The X grid spacing below needs both a diagram and at least one series.
        If dx Is Nothing Then Return
        If _Chart.Series.Count = 0 Then Return
        ' Only the first series decides, so a numeric first series switches the whole X axis to
        ' fixed spacing.
        If _Chart.Series(0).ArgumentScaleType <> ScaleType.Numerical Then Return

        ' *** Unterteilung
        dx.AxisX.NumericScaleOptions.AutoGrid = False
        ' One grid step per unit, e.g. arguments 1 to 12 get twelve grid positions instead of an
        ' automatic choice.
        dx.AxisX.NumericScaleOptions.GridSpacing = 1
    End Sub

    ' *** Drehung anwenden
    Private Sub DrehungAnwenden()
        ' *** Daten auslesen
        Dim dx As XYDiagram = XyDiagramm()
        ' Without a diagram, the angle stays stored until the next Neuaufbau.
        If dx Is Nothing Then Return

        ' Only the primary X axis is rotated; secondary X axes keep their own angle.
        dx.AxisX.Label.Angle = _BeschriftungWinkel
    End Sub

    ' *** Setzen der Achsenschriftgröße
    Private Sub SchriftAnwenden()
        ' Sizes of zero or less are ignored, so the axes keep their current font.
        If _AchsenSchriftgroesse <= 0 Then Return

        ' *** Daten auslesen
        Dim dx As XYDiagram = XyDiagramm()
        ' Without a diagram, the size stays stored until Neuaufbau runs again.
        If dx Is Nothing Then Return

        ' *** Schrift ermitteln
        Dim Schrift As Font = New Font(Me.Font.FontFamily, _AchsenSchriftgroesse)

        ' *** Texte setzen
        dx.AxisX.Label.Font = Schrift
        ' Labels and titles of both primary axes share one font in the control's font family.
        dx.AxisY.Label.Font = Schrift
        dx.AxisX.Title.Font = Schrift
        dx.AxisY.Title.Font = Schrift

        ' Secondary X axes present at this point get the same font.
        For Each dt As SecondaryAxisX In dx.SecondaryAxesX
            dt.Label.Font = Schrift
        Next
    End Sub

    ' *** Achsentitel setzen
    Private Sub AchsenTitelSetzen(ByVal IsWaagerecht As Boolean, ByVal Text As String)

        ' *** Gibt es eine Erstellung
        Dim dx As XYDiagram = XyDiagramm()
        ' Without a diagram, the text is parked and AusstehendesAnwenden applies it later.
        If dx Is Nothing Then
            If IsWaagerecht Then
                ' Appending an empty string makes Nothing into "", which still marks a pending
                ' title, so the title is hidden later.
                _AusstehendWaagerecht = Text & ""
            Else
                _AusstehendSenkrecht = Text & ""
            End If
            Return
        End If

        ' *** Achse finden
        Dim Achse As Axis2D
        ' True selects the X axis and False the Y axis, whatever the rotation.
        If IsWaagerecht Then Achse = dx.AxisX Else Achse = dx.AxisY

        ' *** Werte setzen
        Achse.Title.Text = If(Text, "")
        ' Blank or whitespace-only text hides the axis title but keeps the text.
        Achse.Title.Visibility = If((Text & "").Trim.Length > 0, DefaultBoolean.True, DefaultBoolean.False)
    End Sub

    ' *** Beinhaltet alle Druckeinstellungen
    Private Function DruckAufbauen() As PrintingSystem
        ' A new printing system is created for each print or preview, and the caller disposes it.
        DruckAufbauen = New PrintingSystem
        With DruckAufbauen
            ' Printouts are always in landscape.
            .PageSettings.Landscape = True
        End With
    End Function

    ' *** Druckverweis auf das Diagramm abstellen
    Private Function DruckVerweis(ByVal Drucksystem As PrintingSystem) As PrintableComponentLink
        ' The link ties the chart to the given printing system; it renders the chart only when
        ' CreateDocument is called.
        DruckVerweis = New PrintableComponentLink(Drucksystem)
        With DruckVerweis
            ' The chart itself is the printed component, so the printout matches the current
            ' display.
            .Component = _Chart
        End With
    End Function

    ' *** Das passende Datenformat heraussuchen
    Private Function FormatVonEndung(ByVal Dateiname As String) As DXImageFormat
        ' Matching ignores case, e.g. "Chart.JPEG" becomes Jpeg; a Nothing name counts as having
        ' no extension.
        Select Case System.IO.Path.GetExtension(If(Dateiname, "")).ToLowerInvariant
            ' Both short and long spellings of jpeg and tiff are accepted.
            Case ".jpg", ".jpeg"
                Return DXImageFormat.Jpeg
            Case ".bmp"
                Return DXImageFormat.Bmp
            Case ".gif"
                Return DXImageFormat.Gif
            Case ".tif", ".tiff"
                Return DXImageFormat.Tiff
            ' Unknown or missing extensions give PNG, but the file keeps its given name, e.g.
            ' "chart.txt" then holds PNG data.
            Case Else
                Return DXImageFormat.Png
        End Select
    End Function

#End Region
End Class

End Namespace
