' Runs a settings dialog: a category tree on the left, and on the right one settings page at a
' time. Assigning Application creates a page for each section that applies to the running edition
' and app type, adds it to the search index, and builds the tree from the same outline. A page
' loads the first time it is shown, and the list of loaded sections decides which pages are
' validated, stored and refreshed. Search text of two or more characters replaces the tree with a
' result list; choosing a hit shows its page, focuses its node and jumps to the control. OK checks
' each loaded page, stops at the first error, and otherwise stores them all and closes.
Option Strict On
Option Explicit On
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraLayout
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

Namespace DevEx
''' <summary>
'''   Mittlerer Dialog der Optionen: Links Baum zur Navigation, rechts der gewählte Bereich.
''' </summary>
Public Partial Class frmOptions
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    '''   Eine Baumzeile: Bereich, dem Optionsabschnitt zugeordnet.
    ''' </summary>
    Private NotInheritable Class Baumzeile
        ''' <summary>
        ''' Caption of the parent tree node. All rows with the same caption share one group node.
        ''' </summary>
        Public ReadOnly Gruppe As String
        Public ReadOnly Abschnitt As clsOptionen.eOptionSection

        Public Sub New(ByVal Gruppe As String,
                       ByVal Abschnitt As clsOptionen.eOptionSection)
            Me.Gruppe = Gruppe
            Me.Abschnitt = Abschnitt
        End Sub
    End Class

    ''' <summary>
    '''   Anzahl Treffer, die im Suchmodus angezeigt werden.
    ''' </summary>
    ''' <remarks>
    '''   Eine Anpassung des Wertes ist bei Bedarf durch Setzen dieser Konstante möglich.
    ''' </remarks>
    Private Const cHoechstzahlTreffer As Integer = 60

    ''' <summary>
    '''   Mindestlänge des Suchtextes, ab der die Suche einsetzt.
    ''' </summary>
    Private Const cMindestlaengeSuche As Integer = 2

#Region "Initialisierung"

    ''' <summary>
    ''' Fixed outline in display order. BaueSeiten and BaueBaum both walk it, so this order sets the
    ''' order of pages in the tree and in the search index. A group node appears where its first row
    ''' occurs. A new section needs a row here and a case in ErzeugeSeite, or it gets no page and no
    ''' node.
    ''' </summary>
    Private Shared Function Gliederung() As List(Of Baumzeile)
        Dim L As New List(Of Baumzeile)()
        L.Add(New Baumzeile("Allgemein", clsOptionen.eOptionSection.AllgemeineEinstellungen))
        L.Add(New Baumzeile("Allgemein", clsOptionen.eOptionSection.AktionenPfadangaben))
        L.Add(New Baumzeile("Allgemein", clsOptionen.eOptionSection.Ansicht))
        L.Add(New Baumzeile("Allgemein", clsOptionen.eOptionSection.Barrierefreiheit))
        L.Add(New Baumzeile("Erfassung", clsOptionen.eOptionSection.SichtbarkeitEingabefelder))
        L.Add(New Baumzeile("Erfassung", clsOptionen.eOptionSection.SichtbarkeitEingabefelderGruppe))
        L.Add(New Baumzeile("Erfassung", clsOptionen.eOptionSection.SichtbarkeitEingabefelderOrte))
        L.Add(New Baumzeile("Erfassung", clsOptionen.eOptionSection.SichtbarkeitEingabefelderWolf))
        L.Add(New Baumzeile("Erfassung", clsOptionen.eOptionSection.Pflichtfelder))
        L.Add(New Baumzeile("Erfassung", clsOptionen.eOptionSection.NewDataPreserveFields))
        L.Add(New Baumzeile("Erfassung", clsOptionen.eOptionSection.SuchfelderArten))
        L.Add(New Baumzeile("Erfassung", clsOptionen.eOptionSection.ContextMenuItems))
        L.Add(New Baumzeile("Karte", clsOptionen.eOptionSection.Fundpunktverortung))
        L.Add(New Baumzeile("Karte", clsOptionen.eOptionSection.Kartenansicht))
        L.Add(New Baumzeile("Karte", clsOptionen.eOptionSection.WebTileServerKartencache))
        L.Add(New Baumzeile("Module", clsOptionen.eOptionSection.Erweiterungen))
        L.Add(New Baumzeile("Module", clsOptionen.eOptionSection.BatBase))
        L.Add(New Baumzeile("Module", clsOptionen.eOptionSection.BirdBase))
        L.Add(New Baumzeile("Verbindung & Benutzer", clsOptionen.eOptionSection.Benutzerkonto))
        L.Add(New Baumzeile("Verbindung & Benutzer", clsOptionen.eOptionSection.Benutzerverwaltung))
        L.Add(New Baumzeile("Verbindung & Benutzer", clsOptionen.eOptionSection.Datenbankbenutzer))
        L.Add(New Baumzeile("Verbindung & Benutzer", clsOptionen.eOptionSection.Referenzlistenpflege))
        L.Add(New Baumzeile("Verbindung & Benutzer", clsOptionen.eOptionSection.Proxy))
        L.Add(New Baumzeile("Information", clsOptionen.eOptionSection.Datenbankinformationen))
        L.Add(New Baumzeile("Information", clsOptionen.eOptionSection.Lizenzinformationen))
        L.Add(New Baumzeile("Information", clsOptionen.eOptionSection.Info))
        Return L
    End Function

    ''' <summary>
    ''' Decides per section whether it applies to the running edition and app type. While no
    ''' application is set it returns False, so BaueSeiten creates no page. A section not listed
    ''' reaches Case Else and is always shown.
    ''' </summary>
    Private Function IstSichtbar(ByVal Abschnitt As clsOptionen.eOptionSection) As Boolean
        If _App Is Nothing Then Return False

        ' Both flags are computed once and combined differently per case below.
        Dim BirdBase = (_App.Version.AppEdition = clsEnums.eAppEdition.BirdBase)
        Dim Standalone = (_App.Version.AppType = clsEnums.eAppType.Home)
        Select Case Abschnitt

            Case clsOptionen.eOptionSection.ContextMenuItems
                Return Not Standalone

            Case clsOptionen.eOptionSection.SichtbarkeitEingabefelder,
                 clsOptionen.eOptionSection.SichtbarkeitEingabefelderGruppe,
                 clsOptionen.eOptionSection.SichtbarkeitEingabefelderOrte,
                 clsOptionen.eOptionSection.Pflichtfelder,
                 clsOptionen.eOptionSection.Kartenansicht,
                 clsOptionen.eOptionSection.BatBase
                Return Not BirdBase

            Case clsOptionen.eOptionSection.SichtbarkeitEingabefelderWolf
                ' Both conditions must hold, so a Home-type app hides this page even when its
                ' edition is not BirdBase.
                Return Not BirdBase AndAlso Not Standalone

            Case clsOptionen.eOptionSection.BirdBase
                ' Tests only the numeric value of the edition: any edition whose value is non-zero
                ' shows this page.
                Return CInt(_App.Version.AppEdition) <> 0

            Case clsOptionen.eOptionSection.Proxy,
                 clsOptionen.eOptionSection.Benutzerverwaltung,
                 clsOptionen.eOptionSection.Referenzlistenpflege
                Return Not Standalone

            Case clsOptionen.eOptionSection.Datenbankbenutzer
                ' Compares the app type enum with the fixed threshold; only types whose value is
                ' 400 or more show this page.
                Return _App.Version.AppType >= 400

            Case clsOptionen.eOptionSection.WebTileServerKartencache
                ' Read once while the pages are built, so a later change to cache use does not add
                ' or remove the page until Application is set again.
                Return _App.Map.GMap_IsCacheUsed

            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Creates a new page control for each call, so the caller owns the instance. A section without
    ''' a case returns Nothing, and BaueSeiten skips it.
    ''' </summary>
    Private Shared Function ErzeugeSeite(ByVal Abschnitt As clsOptionen.eOptionSection) As ctlOptionsseite
        Select Case Abschnitt
            Case clsOptionen.eOptionSection.AllgemeineEinstellungen : Return New ctlOptions()
            Case clsOptionen.eOptionSection.AktionenPfadangaben : Return New ctlActions()
            Case clsOptionen.eOptionSection.Ansicht : Return New ctlAnsicht()
            Case clsOptionen.eOptionSection.Barrierefreiheit : Return New ctlBarrierefreiheit()
            Case clsOptionen.eOptionSection.SichtbarkeitEingabefelder : Return New ctlSichtbarkeit()
            Case clsOptionen.eOptionSection.SichtbarkeitEingabefelderGruppe : Return New ctlSichtbarkeitGroup()
            Case clsOptionen.eOptionSection.SichtbarkeitEingabefelderOrte : Return New ctlSichtbarkeitOrte()
            Case clsOptionen.eOptionSection.SichtbarkeitEingabefelderWolf : Return New ctlSichtbarkeitWolf()
            Case clsOptionen.eOptionSection.Pflichtfelder : Return New ctlPflichtfelder()
            Case clsOptionen.eOptionSection.NewDataPreserveFields : Return New ctlNewDataPreserveFields()
            Case clsOptionen.eOptionSection.SuchfelderArten : Return New ctlSearchFieldsArten()
            Case clsOptionen.eOptionSection.ContextMenuItems : Return New ctlContextMenuItems()
            Case clsOptionen.eOptionSection.Fundpunktverortung : Return New ctlFundpunktverortung()
            Case clsOptionen.eOptionSection.Kartenansicht : Return New ctlFundpunktanzeige()
            Case clsOptionen.eOptionSection.WebTileServerKartencache : Return New ctlMapCache()
            Case clsOptionen.eOptionSection.Erweiterungen : Return New ctlErweiterungen()
            Case clsOptionen.eOptionSection.BatBase : Return New ctlBatBase()
            Case clsOptionen.eOptionSection.BirdBase : Return New ctlBirdBase()
            Case clsOptionen.eOptionSection.Benutzerkonto : Return New ctlUserAccount()
            Case clsOptionen.eOptionSection.Benutzerverwaltung : Return New ctlBenutzerverwaltung()
            Case clsOptionen.eOptionSection.Datenbankbenutzer : Return New ctlDBUser()
            Case clsOptionen.eOptionSection.Referenzlistenpflege : Return New ctlRefListPflege()
            Case clsOptionen.eOptionSection.Proxy : Return New ctlProxy()
            Case clsOptionen.eOptionSection.Datenbankinformationen : Return New ctlDBInfo()
            Case clsOptionen.eOptionSection.Lizenzinformationen : Return New ctlLicense()
            Case clsOptionen.eOptionSection.Info : Return New ctlRechtliches()
            Case Else : Return Nothing
        End Select
    End Function

    Public Sub New()
        ' Initialisiert alle Controls im Formular.
        InitializeComponent()

        ' Titel schriftbildlich von der übrigen Beschriftung abheben.
        lblTitel.Appearance.Font = New Font(Font.FontFamily, Font.Size + 3, FontStyle.Bold)

        AutoMinimumSize = False
        layoutNav.OptionsView.RoundedPanelIntegrationMode = RoundedPanelIntegrationMode.Integrated
        layoutKopf.OptionsView.RoundedPanelIntegrationMode = RoundedPanelIntegrationMode.Integrated
    End Sub

#End Region

#Region "Datenfelder"

    ''' <summary>
    ''' Stays Nothing until Application is set; most helpers below return early while it is Nothing.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Section shown when Application is assigned. ZeigeAbschnitt updates it only after a page is
    ''' actually shown.
    ''' </summary>
    Private _Section As clsOptionen.eOptionSection = clsOptionen.eOptionSection.AllgemeineEinstellungen
    ''' <summary>
    ''' Set by the ChangeArtSettings event of the view page and never reset while the dialog lives.
    ''' </summary>
    Private _RefreshArtenliste As Boolean = False
    ''' <summary>
    '''   Merker, ob Informationen zum Datenbankserver oder zum Webserver angezeigt werden sollen.
    ''' </summary>
    Private _ShowServerName As Boolean = False
    ''' <summary>
    '''   Kennung, ob programmseitig Änderungen vorgenommen werden (True) und damit kein Handeln auf solche erfolgen darf.
    ''' </summary>
    Private _Laedt As Boolean = False
    ''' <summary>
    ''' One page per visible section, owned by this form. Pages are disposed in BaueSeiten on a
    ''' rebuild and in OnFormClosed.
    ''' </summary>
    Private ReadOnly _Seiten As New Dictionary(Of clsOptionen.eOptionSection, ctlOptionsseite)
    ''' <summary>
    ''' Sections whose page has had Application set and LoadData run, in first-shown order.
    ''' Validation, saving and the server-name reload visit only these, so a page never opened is
    ''' neither checked nor stored.
    ''' </summary>
    Private ReadOnly _Geladen As New List(Of clsOptionen.eOptionSection)
    ''' <summary>
    ''' Filled in BaueSeiten as each page is created, before any page loads data, so search also
    ''' finds settings on pages never opened.
    ''' </summary>
    Private ReadOnly _Suchindex As New clsOptionsSuchindex()
    ''' <summary>
    '''   Aktuell sichtbare Optionsseite.
    ''' </summary>
    Private _Aktuell As ctlOptionsseite = Nothing

    ''' <summary>
    '''   Referenz auf das Anwendungsobjekt von MultiBaseCS.
    ''' </summary>
    ''' <value>Neue Referenz</value>
    ''' <returns>Aktuelle Referenz</returns>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            ' The value is stored first; assigning Nothing leaves the existing pages and tree
            ' untouched.
            _App = Value
            If _App Is Nothing Then Return

            ' Pages must exist before the tree, because BaueBaum adds nodes only for sections with
            ' a page. The page is shown before its node is focused, and WaehleKnoten raises _Laedt
            ' so that focusing the node does not show the page a second time. Assigning again
            ' disposes every page, which discards unsaved edits.
            Try
                ' Seiten und Baum aufbauen.
                BaueSeiten()
                BaueBaum()

                ' Voreinstellung anzeigen.
                ZeigeAbschnitt(_Section)
                WaehleKnoten(_Section)
            Catch ex As Exception
                clsTaskDialog.ZeigeMeldung(
                    Nothing,
                    "Unerwarteter Fehler",
                    "Es ist eine Ausnahme aufgetreten." + vbNewLine +
                    vbNewLine +
                    "In Prozedur:" + vbTab + "frmOptions.Application" + vbNewLine +
                    "Beschreibung:" + vbTab + ex.Message,
                    "MultiBaseCS - Ausnahme",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Warning,
                    MessageBoxDefaultButton.Button1)
            End Try
        End Set
    End Property

    ''' <summary>
    '''   Aktuell gewählter Optionsabschnitt.
    ''' </summary>
    ''' <value>Neuer Optionsabschnitt</value>
    ''' <returns>Gültiger Optionsabschnitt</returns>
    ''' <remarks>
    '''   In der Eigenschaft wird der Optionsabschnitt gewechselt und der Baumknoten dazu ausgewählt.
    ''' </remarks>
    Public Property Section() As clsOptionen.eOptionSection
        Get
            Return _Section
        End Get
        Set(ByVal Abschnitt As clsOptionen.eOptionSection)
            ' For a section without a page (hidden in this edition), ZeigeAbschnitt returns early
            ' and _Section keeps its old value, so the getter can differ from the value just
            ' assigned.
            ZeigeAbschnitt(Abschnitt)
            WaehleKnoten(Abschnitt)
        End Set
    End Property

    ''' <summary>
    '''   Kennung, ob in den Datenbankinformationen der Servername angezeigt wird.
    ''' </summary>
    Public Property ShowServerName() As Boolean
        Get
            Return _ShowServerName
        End Get
        Set(ByVal Wert As Boolean)
            ' The flag is stored even before pages exist; BaueSeiten passes it on after it creates
            ' the pages.
            _ShowServerName = Wert
            Dim DBInfo = TryCast(Seite(clsOptionen.eOptionSection.Datenbankinformationen), ctlDBInfo)
            If DBInfo Is Nothing Then Return

            DBInfo.ShowServerName = Wert
            ' Reloads only a page that was already shown. An unshown page picks up the flag when
            ' ZeigeAbschnitt first loads it.
            If _Geladen.Contains(clsOptionen.eOptionSection.Datenbankinformationen) Then DBInfo.LoadData()
        End Set
    End Property

    ''' <summary>
    '''   Kennzeichen, ob sich die Ansichtseinstellungen der Karte geändert haben.
    ''' </summary>
    Public ReadOnly Property ChangeMapSettings() As Boolean
        Get
            ' In editions where IstSichtbar hides the map view page, there is no page and the
            ' result is False.
            Dim P = Seite(clsOptionen.eOptionSection.Kartenansicht)
            If P Is Nothing Then Return False

            Return P.HasChanged
        End Get
    End Property

    ''' <summary>
    '''   Kennung, ob Reflistenpflege aufgerufen wurde.
    ''' </summary>
    Public ReadOnly Property RefreshArtenliste() As Boolean
        Get
            Return _RefreshArtenliste
        End Get
    End Property

#End Region

#Region "Hilfsmethoden"

    ''' <summary>
    '''   Seite einer Karteikarte holen.
    ''' </summary>
    ''' <param name="Abschnitt">Optionsabschnitt</param>
    ''' <value>Falls intern nicht bekannt, Nothing</value>
    Private ReadOnly Property Seite(ByVal Abschnitt As clsOptionen.eOptionSection) As ctlOptionsseite
        Get
            ' TryGetValue avoids an exception for hidden or uncreated sections; callers check for
            ' Nothing instead.
            Dim Treffer As ctlOptionsseite = Nothing
            If _Seiten.TryGetValue(Abschnitt, Treffer) Then
                Return Treffer
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    '''   Verfügbare Optionsseiten vorbereiten.
    ''' </summary>
    Private Sub BaueSeiten()
        ' Old pages are disposed before the collections are cleared, so a second Application
        ' assignment does not leave controls behind. _Aktuell is reset because it pointed to a
        ' disposed page.
        For Each AlteSeite In _Seiten.Values
            AlteSeite.Dispose()
        Next
        _Aktuell = Nothing
        _Seiten.Clear()
        _Geladen.Clear()
        _Suchindex.Leeren()
        ' The ContainsKey guard means a section listed twice in the outline gets only one page and
        ' one set of search entries.
        For Each Zeile In Gliederung()
            ' Abschnitt hier wirklich benötigt?
            If Not IstSichtbar(Zeile.Abschnitt) Then Continue For
            ' Abschnitt bereits erfasst?
            If _Seiten.ContainsKey(Zeile.Abschnitt) Then Continue For

            Dim NeueSeite = ErzeugeSeite(Zeile.Abschnitt)
            If NeueSeite Is Nothing Then Continue For

            _Seiten.Add(Zeile.Abschnitt, NeueSeite)
            _Suchindex.Aufnehmen(NeueSeite, Zeile.Abschnitt)

            ' Änderungen an den Arteinstellungen merken.
            Dim AnsichtsSeite = TryCast(NeueSeite, ctlAnsicht)
            ' Only the view page raises ChangeArtSettings; the owner reads the result through
            ' RefreshArtenliste.
            If AnsichtsSeite IsNot Nothing Then AddHandler AnsichtsSeite.ChangeArtSettings, AddressOf ArtenlisteMerken
        Next

        ' Passes on a flag set before the pages existed by going through the property. The new
        ' page has not loaded yet, so no LoadData runs here.
        If _ShowServerName Then ShowServerName = True
    End Sub

    ''' <summary>
    '''   Navigationsbaum in der linken Seite aufbauen.
    ''' </summary>
    Private Sub BaueBaum()
        If _App Is Nothing Then Return
        ' Clearing and appending nodes can change the focused node; the flag makes
        ' FocusedNodeChanged ignore this. Finally resets it even if the build fails.
        _Laedt = True
        Try
            treeNavigation.BeginUnboundLoad()
            treeNavigation.ClearNodes()
            ' Images are cleared together with the nodes because each node stores a position in
            ' this list.
            imgNavigation.Images.Clear()

            ' Maps each group caption to its parent node. A group node is created only when its
            ' first page exists, so a group with no visible page never appears.
            Dim Gruppen As New Dictionary(Of String, TreeListNode)()
            For Each Zeile In Gliederung()
                Dim Optionsseite = Seite(Zeile.Abschnitt)
                If Optionsseite Is Nothing Then Continue For

                Dim G As TreeListNode = Nothing
                If Not Gruppen.TryGetValue(Zeile.Gruppe, G) Then
                    G = treeNavigation.AppendNode(New Object() {Zeile.Gruppe}, CType(Nothing, TreeListNode))
                    ' Group nodes get index -1, so they show no symbol.
                    G.ImageIndex = -1
                    G.SelectImageIndex = -1
                    Gruppen.Add(Zeile.Gruppe, G)
                End If

                Dim Knoten = treeNavigation.AppendNode(New Object() {Optionsseite.Titel}, G)
                ' Page nodes carry their section in Tag, while group nodes keep Tag Nothing.
                ' FocusedNodeChanged and KnotenZuAbschnitt rely on this difference.
                Knoten.Tag = Zeile.Abschnitt
                Dim Symbol = _App.NetObjects.RessourcenFiles.GetImage(Optionsseite.SymbolKlein)
                If Symbol IsNot Nothing Then
                    imgNavigation.Images.Add(Symbol)
                    ' The index is the position of the image just added; the third symbol found
                    ' gets index 2. A node whose symbol is missing keeps its default index.
                    Knoten.ImageIndex = imgNavigation.Images.Count - 1
                    Knoten.SelectImageIndex = Knoten.ImageIndex
                End If
            Next

            treeNavigation.EndUnboundLoad()
            treeNavigation.ExpandAll()
        Finally
            _Laedt = False
        End Try
    End Sub

    ''' <summary>
    '''   Prüfen, ob der Optionsabschnitt benötigt wird und erforderlichenfalls die Seite vorbereiten.
    ''' </summary>
    ''' <param name="Abschnitt">Optionsabschnitt</param>
    Private Sub ZeigeAbschnitt(ByVal Abschnitt As clsOptionen.eOptionSection)
        ' Does nothing for a section without a page. Otherwise it attaches the page on first
        ' display, loads it once, hides the previous page and updates the title and symbol.
        If _App Is Nothing Then Return

        Dim Ansicht = Seite(Abschnitt)
        If Ansicht Is Nothing Then Return

        Cursor = Cursors.WaitCursor
        Me.pnlSeitenhalter.SuspendLayout()
        Try
            ' A page joins the holder panel only when first shown. OnFormClosed relies on this: a
            ' page with no parent was never shown.
            If Not ReferenceEquals(Ansicht.Parent, pnlSeitenhalter) Then
                pnlSeitenhalter.Controls.Add(Ansicht)
                Ansicht.Dock = DockStyle.Fill
            End If
            ' Application is set before LoadData. The section is recorded only after LoadData
            ' returns, so a page whose load throws is tried again next time and is not validated
            ' or stored.
            If Not _Geladen.Contains(Abschnitt) Then
                Ansicht.Application = _App
                Ansicht.LoadData()
                _Geladen.Add(Abschnitt)
            End If

            ' Sichtbarkeit umstellen: Original anzeigen, alte Karteikarte ausblenden.
            If _Aktuell IsNot Nothing AndAlso Not ReferenceEquals(_Aktuell, Ansicht) Then _Aktuell.Visible = False
            Ansicht.Visible = True
            Ansicht.BringToFront()
            _Aktuell = Ansicht
            ' Updated only after the new page is visible; if an earlier step throws, Section still
            ' reports the old page.
            _Section = Abschnitt

            ' Anzeigeinhalte wechseln.
            lblTitel.Text = Ansicht.Titel
            picSymbol.Image = _App.NetObjects.RessourcenFiles.GetImage(Ansicht.Symbol)
        Catch ex As Exception
            ' Errors are reported rather than passed on. Finally restores the panel layout and the
            ' cursor in either case.
            clsTaskDialog.ZeigeMeldung(
                Nothing,
                "Unerwarteter Fehler",
                "Es ist eine Ausnahme aufgetreten." + vbNewLine +
                vbNewLine +
                "In Prozedur:" + vbTab + "frmOptions.ZeigeAbschnitt" + vbNewLine +
                "Beschreibung:" + vbTab + ex.Message,
                "MultiBaseCS - Ausnahme",
                MessageBoxButtons.OK,
                MessageBoxIcon.Warning,
                MessageBoxDefaultButton.Button1)
        Finally
            Me.pnlSeitenhalter.ResumeLayout()
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Focuses and scrolls to the section's node. _Laedt makes the FocusedNodeChanged handler skip
    ''' this change, so the page is not shown again. A section without a node does nothing.
    ''' </summary>
    Private Sub WaehleKnoten(ByVal Abschnitt As clsOptionen.eOptionSection)
        Dim Knoten = KnotenZuAbschnitt(Abschnitt)
        If Knoten Is Nothing Then Return

        _Laedt = True
        Try
            treeNavigation.FocusedNode = Knoten
            treeNavigation.MakeNodeVisible(Knoten)
        Finally
            _Laedt = False
        End Try
    End Sub

    ''' <summary>
    ''' Searches only two levels, the group nodes and their children, which matches the tree built
    ''' by BaueBaum. Returns the first node whose Tag equals the section, or Nothing.
    ''' </summary>
    Private Function KnotenZuAbschnitt(ByVal Abschnitt As clsOptionen.eOptionSection) As TreeListNode
        For Each G As TreeListNode In treeNavigation.Nodes
            For Each Zeile As TreeListNode In G.Nodes
                If Zeile.Tag IsNot Nothing Then
                    Dim A = CType(Zeile.Tag, clsOptionen.eOptionSection)
                    If A = Abschnitt Then Return Zeile
                End If
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Null text counts as empty. If the trimmed text is shorter than the minimum (for example "a "
    ''' trims to "a", one character), the list is emptied and the tree comes back. Otherwise up to
    ''' 60 hits replace the list, and the list replaces the tree.
    ''' </summary>
    Private Sub ZeigeTreffer(ByVal Suchtext As String)
        Dim S As String = If(Suchtext, "").Trim()
        If S.Length < cMindestlaengeSuche Then
            lstTreffer.Items.Clear()
            lstTreffer.Visible = False
            treeNavigation.Visible = True
            Return
        End If

        Dim Treffer = _Suchindex.Suche(S, cHoechstzahlTreffer)
        ' Batches the refill into one redraw; EndUpdate sits in Finally so the list is not left
        ' frozen if adding fails.
        lstTreffer.BeginUpdate()
        Try
            lstTreffer.Items.Clear()
            For Each E In Treffer
                lstTreffer.Items.Add(E)
            Next
        Finally
            lstTreffer.EndUpdate()
        End Try

        treeNavigation.Visible = False
        lstTreffer.Visible = True
    End Sub

    ''' <summary>
    ''' Nothing (no selection) does nothing. The page is shown first so that it is loaded, then its
    ''' node is focused, then the page is asked to reveal the control by name. The result list stays
    ''' visible.
    ''' </summary>
    Private Sub OeffneTreffer(ByVal Eintrag As clsOptionsEintrag)
        If Eintrag Is Nothing Then Return

        ' Zielseite bereitstellen und zum gefundenen Steuerelement springen.
        ZeigeAbschnitt(Eintrag.Abschnitt)
        WaehleKnoten(Eintrag.Abschnitt)
        Dim Zielseite = Seite(Eintrag.Abschnitt)
        If Zielseite Is Nothing Then Return
        Zielseite.ZeigeEinstellung(Eintrag.Controlname)
    End Sub

    Private Sub OeffneGewaehltenTreffer()
        OeffneTreffer(TryCast(lstTreffer.SelectedItem, clsOptionsEintrag))
    End Sub

    ''' <summary>
    '''   Geladene Seiten einzeln auswerten und Einstellungen speichern.
    ''' </summary>
    Private Sub Speichern()
        ' Stores only loaded pages, in load order. A page that throws gets a message and the loop
        ' goes on, so one failure does not keep the other pages from being stored.
        For Each A In _Geladen
            Dim P = Seite(A)
            If P Is Nothing Then Continue For

            Try
                P.Store()
            Catch ex As Exception
                clsTaskDialog.ZeigeMeldung(
                    Nothing,
                    "Einstellungen nicht gespeichert",
                    "Die Einstellungen der Seite " + P.Titel + " konnten nicht gespeichert werden." +
                    vbNewLine +
                    vbNewLine +
                    "Beschreibung:" + vbTab + ex.Message,
                    "MultiBaseCS - Ausnahme",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Warning,
                    MessageBoxDefaultButton.Button1)
            End Try
        Next
    End Sub

#End Region

#Region "Ereignismethoden"

    ''' <summary>
    ''' Ignores changes made by the code itself. Focusing a group node expands it and moves focus to
    ''' its first child; that raises this event again with a page node, which then shows that page.
    ''' An empty group is ignored.
    ''' </summary>
    Private Sub treeNavigation_FocusedNodeChanged(ByVal sender As Object,
                                                  ByVal e As FocusedNodeChangedEventArgs) _
        Handles treeNavigation.FocusedNodeChanged
        If _Laedt Then Return
        If e.Node Is Nothing Then Return

        If e.Node.Tag Is Nothing Then
            ' Gruppierungsknoten.
            If e.Node.Nodes.Count = 0 Then Return

            e.Node.Expanded = True
            treeNavigation.FocusedNode = CType(e.Node.Nodes(0), TreeListNode)
        Else
            ' Seitenknoten.
            Dim A = CType(e.Node.Tag, clsOptionen.eOptionSection)
            ZeigeAbschnitt(A)
        End If
    End Sub

    ''' <summary>
    ''' Each edit runs the search again; ZeigeTreffer decides between the tree and the result list.
    ''' </summary>
    Private Sub txtSuche_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtSuche.EditValueChanged
        ZeigeTreffer(txtSuche.Text)
    End Sub

    Private Sub txtSuche_ButtonClick(ByVal sender As Object, ByVal e As ButtonPressedEventArgs) Handles txtSuche.ButtonClick
        ' Reacts only to the clear button. Setting EditValue to Nothing raises EditValueChanged,
        ' which brings the tree back through ZeigeTreffer.
        If e.Button Is Nothing OrElse e.Button.Kind <> ButtonPredefines.Delete Then Return
        txtSuche.EditValue = Nothing
        txtSuche.Focus()
    End Sub

    Private Sub txtSuche_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSuche.KeyDown
        ' Arrow Down moves from the search box into the results and selects the first hit if none
        ' is selected. Handled keeps the editor from also processing the key. With no results the
        ' key is left to the editor.
        If e.KeyCode <> Keys.Down Then Return
        If lstTreffer.Items.Count = 0 Then Return

        If lstTreffer.SelectedIndex < 0 Then lstTreffer.SelectedIndex = 0
        lstTreffer.Focus()
        e.Handled = True
    End Sub

    ''' <summary>
    ''' With no item selected, TryCast in OeffneGewaehltenTreffer yields Nothing and nothing opens.
    ''' </summary>
    Private Sub lstTreffer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lstTreffer.Click
        OeffneGewaehltenTreffer()
    End Sub

    ''' <summary>
    ''' Draws each hit on two lines: the label at full text colour, and below it the page title and
    ''' group in a font one point smaller at alpha 160. The rectangles run from 3 to 33 pixels below
    ''' the item top, so the item height must allow that. Items that are not entries fall back to
    ''' default drawing.
    ''' </summary>
    Private Sub lstTreffer_DrawItem(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.ListBoxDrawItemEventArgs) Handles lstTreffer.DrawItem
        Dim Eintrag = TryCast(e.Item, clsOptionsEintrag)
        If Eintrag Is Nothing Then Return

        e.Appearance.FillRectangle(e.Cache, e.Bounds)
        Dim TextFarbe = e.Appearance.GetForeColor()
        Dim RZeile1 As New Rectangle(e.Bounds.Left + 4, e.Bounds.Top + 3, e.Bounds.Width - 8, 16)
        Dim RZeile2 As New Rectangle(e.Bounds.Left + 4, e.Bounds.Top + 19, e.Bounds.Width - 8, 14)
        Dim IstTextZeile2 As String = Eintrag.Seitentitel
        ' The group is added only when it is not blank; title "Ansicht" with group "Allgemein"
        ' gives "Ansicht  ▸  Allgemein".
        If Eintrag.Gruppe.Trim().Length > 0 Then IstTextZeile2 += "  ▸  " + Eintrag.Gruppe

        Using TextFarbeV2 As New SolidBrush(TextFarbe)
            e.Graphics.DrawString(Eintrag.Beschriftung, e.Appearance.Font, TextFarbeV2, RZeile1)
        End Using
        Using SchriftZeile2 As New Font(e.Appearance.Font.FontFamily, e.Appearance.Font.Size - 1)
            Using TextFarbeV2 As New SolidBrush(Color.FromArgb(160, TextFarbe))
                e.Graphics.DrawString(IstTextZeile2, SchriftZeile2, TextFarbeV2, RZeile2)
            End Using
        End Using

        ' Marks the item as drawn so the default drawing does not paint over it.
        e.Handled = True
    End Sub

    Private Sub ArtenlisteMerken()
        _RefreshArtenliste = True
    End Sub

    ''' <summary>
    ''' Checks loaded pages in load order. The first page that returns error text is shown, the
    ''' message appears, and the named control gets focus; the dialog stays open. Only when no page
    ''' fails are all pages stored and the dialog closed with OK.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Alle geladenen Seiten prüfen.
        For Each A In _Geladen
            Dim P = Seite(A)
            If P Is Nothing Then Continue For

            Dim Fehlerctl As Control = Nothing
            Dim Fehlertext = P.Pruefen(Fehlerctl)
            ' An empty string means the page is valid.
            If Fehlertext = "" Then Continue For

            ' Fehler anzeigen, Seite aktivieren, Fokus setzen.
            ZeigeAbschnitt(A)
            clsTaskDialog.ZeigeMeldung(
                Nothing,
                "Ungültige Einstellung",
                Fehlertext,
                Text,
                MessageBoxButtons.OK,
                MessageBoxIcon.Warning,
                MessageBoxDefaultButton.Button1)
            ' Focus is set after the message box closes, so it lands on the faulty control.
            If Fehlerctl IsNot Nothing Then Fehlerctl.Focus()
            Return
        Next

        ' Alles vorhanden und gültig: Speichern.
        Speichern()

        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' Closes without calling Store, so edits on loaded pages are not stored.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub FormFooter_HelpButtonClick() Handles FormFooter.HelpButtonClick
        If _App Is Nothing Then Return

        ' Uses the help chapter of the visible page, or the general chapter when no page has been
        ' shown yet.
        Dim Kapitel As clsEnums.eHelpContext = clsEnums.eHelpContext.Optionen_Allgemein
        If _Aktuell IsNot Nothing Then Kapitel = _Aktuell.Hilfekapitel
        _App.System.ShowHelp(Kapitel, "")
    End Sub

    ''' <summary>
    ''' Pages never shown have no parent, so disposing the form's controls does not reach them; they
    ''' are disposed here. Shown pages are left to the panel that contains them.
    ''' </summary>
    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        ' Nicht in Karteikarten eingeordnete Seiten unmittelbar löschen.
        For Each Ansicht In _Seiten.Values
            If Ansicht.Parent Is Nothing Then Ansicht.Dispose()
        Next
        _Seiten.Clear()
        _Geladen.Clear()
        MyBase.OnFormClosed(e)
    End Sub

    ''' <summary>
    ''' Handles Enter at form level before the focused control sees it. In the search box it opens
    ''' the selected hit and selects the first hit if none is selected. It returns True even when
    ''' the list is empty, so Enter is consumed. Enter with a modifier does not equal Keys.Enter and
    ''' falls through to the base.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        'Eingabe der Taste Enter oder Return in der Suche oder der Trefferliste oeffnet den gewählten Treffer.
        If keyData = Keys.Enter And (txtSuche.Focused Or lstTreffer.Focused) Then
            If txtSuche.Focused Then
                If lstTreffer.Items.Count > 0 Then
                    If lstTreffer.SelectedIndex < 0 Then lstTreffer.SelectedIndex = 0
                    OeffneGewaehltenTreffer()
                End If
            Else
                OeffneGewaehltenTreffer()
            End If
            Return True
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#End Region

#Region "Methoden"

    ''' <summary>
    ''' Shows the dialog modally; returns True only when the OK path set DialogResult to OK.
    ''' </summary>
    Public Function ShowDialogEx(ByVal Eigentuemer As IWin32Window) As Boolean
        ShowDialog(Eigentuemer)
        Return DialogResult = DialogResult.OK
    End Function

#End Region

End Class
End Namespace
