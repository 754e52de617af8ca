' Runs a modal settings dialog: a list on the left picks a section, and a group on the right shows
' one settings panel at a time. Assigning oApplication fills the list from the section enum,
' dropping entries by edition and version. Each selection creates its panel on first use, hides
' the others, sets the header and reloads the panel. OK stores every panel that exists, and the
' read-only Change and Refresh properties tell the caller, after ShowDialogEx returns, which areas
' changed. oApplication must be set before Section or any list selection, because until then the
' list is empty and the selection handler returns at once.
Imports System.Windows
Imports NORNERIO.MultiBaseCS.BaseClasses.ModuleConstApp
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Ressourcen32

<ComClass(frmOptions.ClassId, frmOptions.InterfaceId, frmOptions.EventsId)> _
Partial Public Class frmOptions

    ' Das GUID, um die COM-Klasse eindeutig zu machen
    Public Const ClassId As String = "D351A9BB-804B-44D1-BE53-81155FF3593B"

    ' Die Schnittstelle, welche die Standard-COM-Schnittstelle sein wird
    Public Const InterfaceId As String = "C05F861C-EAE3-471E-8BB1-8E6344C1B95D"

    ' Das Ereignis-GUID
    Public Const EventsId As String = "B85A72D6-A133-499B-8DAA-8617E89E083D"
    Private _Optionen As clsOptionen = New clsOptionen
    Private _DBConnection As String = ""
    ''' <summary>
    ''' Application context handed to every panel constructor and to CtlDBInfo. While it is Nothing,
    ''' lstMain_SelectedIndexChanged does nothing, so it must be assigned through oApplication
    ''' before a section is chosen.
    ''' </summary>
    Private _App As BaseClasses.clsApplication = Nothing
    Private cVersion As String = ""
    ''' <summary>
    ''' Backing value of the Section getter. It is updated only after a selection has built and
    ''' shown its panel without error, so it always names the last section shown. Until then it
    ''' stays AllgemeineEinstellungen.
    ''' </summary>
    Private _Section As clsOptionen.eOptionSection = clsOptionen.eOptionSection.AllgemeineEinstellungen
    ''' <summary>
    ''' Set to True by the ctlAnsicht ChangeArtSettings event and never reset in this class, so one
    ''' such event during the dialog's life is enough to report True.
    ''' </summary>
    Private _RefreshArtenliste As Boolean = False
    ''' <summary>
    ''' Each panel field stays Nothing until its section is first selected. Store, HasChanged,
    ''' hiding and resizing all test for Nothing, so a panel the user never opened is neither saved
    ''' nor reported as changed.
    ''' </summary>
    Private WithEvents ctlActions As ctlActions = Nothing
    Private WithEvents ctlSpalten As ctlListenspalten = Nothing
    Private WithEvents ctlInfo As ctlInfo = Nothing
    Private WithEvents ctlAnsicht As ctlAnsicht = Nothing
    Private WithEvents ctlOptions As ctlOptions = Nothing
    Private WithEvents ctlPflichtfelder As ctlPflichtfelder = Nothing
    Private WithEvents ctlSichtbarkeit As ctlSichtbarkeit = Nothing
    Private WithEvents ctlSichtbarkeitGroup As ctlSichtbarkeitGroup = Nothing
    Private WithEvents ctlProxy As ctlProxy = Nothing
    Private WithEvents ctlBatBase As ctlBatBase = Nothing
    Private WithEvents ctlFundpunktanzeige As ctlFundpunktanzeige = Nothing
    Private WithEvents ctlFundpunktverortung As ctlFundpunktverortung = Nothing
    Private WithEvents ctlErweiterungen As ctlErweiterungen = Nothing
    Private WithEvents ctlDBUser As ctlDBUser = Nothing
    Private WithEvents ctlUserVerwaltung As ctlBenutzerverwaltung = Nothing
    Private WithEvents ctlLicense As ctlLicense = Nothing
    Private WithEvents ctlMapExportSettings As ctlMapExport = Nothing

    ''' <summary>
    ''' Passes straight through to the CtlDBInfo panel, which this form does not create lazily, so
    ''' the property can be set before the dialog is shown.
    ''' </summary>
    Public Property ShowServerName() As Boolean
        Get
            Return Me.CtlDBInfo.ShowServerName
        End Get
        Set(ByVal value As Boolean)
            Me.CtlDBInfo.ShowServerName = value
        End Set
    End Property

    ''' <summary>
    ''' False when the map-view panel was never opened, because the AndAlso skips HasChanged on a
    ''' Nothing field. The same pattern decides ChangeColumnSettings and ChangeBiotoptypenliste.
    ''' </summary>
    Public ReadOnly Property ChangeMapSettings() As Boolean
        Get
            Return (Me.ctlFundpunktanzeige IsNot Nothing) AndAlso Me.ctlFundpunktanzeige.HasChanged
        End Get
    End Property

    Public ReadOnly Property ChangeColumnSettings() As Boolean
        Get
            Return (ctlSpalten IsNot Nothing) AndAlso ctlSpalten.HasChanged
        End Get
    End Property

    ''' <summary>
    ''' Reports whether ctlAnsicht raised ChangeArtSettings at any time while this form existed.
    ''' </summary>
    Public ReadOnly Property RefreshArtenliste() As Boolean
        Get
            Return Me._RefreshArtenliste
        End Get
    End Property

    ''' <summary>
    ''' Reflects the general-settings panel ctlOptions, which is the panel shown for
    ''' AllgemeineEinstellungen.
    ''' </summary>
    Public ReadOnly Property ChangeBiotoptypenliste() As Boolean
        Get
            Return ((Me.ctlOptions IsNot Nothing) AndAlso Me.ctlOptions.HasChanged)
        End Get
    End Property

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stores only the panels that were created, in this fixed order. ctlDBUser, ctlLicense,
    ''' ctlInfo and CtlDBInfo have no Store call here. If one Store throws, the remaining ones are
    ''' skipped, a message is shown and the dialog stays open.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            ' Stores run in this fixed order. Panels stored before a failing one keep their saved
            ' values. For example, if ctlOptions.Store throws, the proxy, ctlBatBase, actions and
            ' view panels are already stored, and nothing from ctlSpalten onward is.
            If Me.ctlProxy IsNot Nothing Then
                Me.ctlProxy.Store()
            End If
            If Me.ctlBatBase IsNot Nothing Then
                Me.ctlBatBase.Store()
            End If
            If Me.ctlActions IsNot Nothing Then
                Me.ctlActions.Store()
            End If
            If Me.ctlAnsicht IsNot Nothing Then
                Me.ctlAnsicht.Store()
            End If
            If Me.ctlOptions IsNot Nothing Then
                Me.ctlOptions.Store()
            End If
            If ctlSpalten IsNot Nothing Then
                ctlSpalten.Store()
            End If
            If Me.ctlSichtbarkeit IsNot Nothing Then
                Me.ctlSichtbarkeit.Store()
            End If
            If Me.ctlSichtbarkeitGroup IsNot Nothing Then
                Me.ctlSichtbarkeitGroup.Store()
            End If
            If Me.ctlErweiterungen IsNot Nothing Then
                Me.ctlErweiterungen.Store()
            End If
            If Me.ctlPflichtfelder IsNot Nothing Then
                Me.ctlPflichtfelder.Store()
            End If
            If ctlUserVerwaltung IsNot Nothing Then
                ctlUserVerwaltung.Store()
            End If
            If Me.ctlFundpunktanzeige IsNot Nothing Then
                Me.ctlFundpunktanzeige.Store()
            End If
            If Me.ctlFundpunktverortung IsNot Nothing Then
                Me.ctlFundpunktverortung.Store()
            End If
            If ctlMapExportSettings IsNot Nothing Then
                ctlMapExportSettings.Store()
            End If
            ' Close is reached only after every created panel has stored without an exception.
            Me.Close()
        Catch ex As Exception
            ' If the button carries a DialogResult, WinForms has already copied it to the form
            ' before Click runs. Putting None back keeps the modal loop running, and it also stops
            ' ShowDialogEx from seeing OK for this attempt.
            Me.DialogResult = System.Windows.Forms.DialogResult.None
            MessageBox.Show("Es ist eine Ausnahme aufgetreten." & vbNewLine & vbNewLine & "In Prozedur:" & vbTab & "cmdOK_Click" & vbNewLine & "Beschreibung:" & vbTab & ex.Message, "MultiBaseCS - Ausnahme", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        Const myName As String = "frmOptions.New"
        Try
            InitializeComponent()
            ' Opens at 950 by 670... by 680 pixels, and the user cannot shrink the form below 900
            ' by 670.
            Me.Size = New Drawing.Size(950, 680)
            Me.MinimumSize = New Drawing.Point(900, 670)
            ' Clears the designer header text, so the header stays blank until the first section
            ' is selected and fills it.
            Me.OptionHeader.Values.Heading = ""
            Me.OptionHeader.Values.Description = ""
        Catch ex As Exception
            MessageBox.Show("Es ist eine Ausnahme aufgetreten." & vbNewLine & vbNewLine & "In Prozedur:" & vbTab & myName & vbNewLine & "Beschreibung:" & vbTab & ex.Message, "MultiBaseCS - Ausnahme", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    ''' <summary>
    ''' Does a linear scan of lstMain for the first KryptonListItem whose Tag equals the given
    ''' section number. It returns Nothing when that section was left out of the list, for example
    ''' Proxy on a Server edition. The oApplication setter stores each Tag as the loop integer,
    ''' which is what makes the comparison match.
    ''' </summary>
    Private Function GetListItemByTag(Tag As Integer) As ComponentFactory.Krypton.Toolkit.KryptonListItem
        Const myName As String = "ShowDialogEx"
        Try
            For i As Integer = 0 To lstMain.Items.Count - 1
                Dim oListItem As ComponentFactory.Krypton.Toolkit.KryptonListItem = TryCast(lstMain.Items(i), ComponentFactory.Krypton.Toolkit.KryptonListItem)
                ' Tag is an Object, so the equality check is a late-bound comparison against the
                ' Integer. Items that are not KryptonListItem are skipped by the TryCast.
                If (oListItem IsNot Nothing) AndAlso (oListItem.Tag = Tag) Then
                    Return oListItem
                End If
            Next
            Return Nothing
        Catch ex As Exception
            MessageBox.Show("Es ist eine Ausnahme aufgetreten." & vbNewLine & vbNewLine & "In Prozedur:" & vbTab & myName & vbNewLine & "Beschreibung:" & vbTab & ex.Message, "MultiBaseCS - Ausnahme", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The getter returns the section last shown, not the one currently requested.
    ''' </summary>
    Public Property Section() As clsOptionen.eOptionSection
        Get
            Return Me._Section
        End Get
        Set(ByVal value As clsOptionen.eOptionSection)
            ' Changing SelectedItem raises lstMain_SelectedIndexChanged, which builds and shows
            ' the panel and updates _Section. When the section is not in the list, the lookup
            ' returns Nothing, so the selection is cleared, the handler returns early and _Section
            ' keeps its old value.
            lstMain.SelectedItem = Me.GetListItemByTag(CType(value, Integer))
        End Set
    End Property

    ''' <summary>
    ''' Builds and shows the panel for the selected item in two passes. The first pass hides every
    ''' created panel and constructs the selected one if needed. The second pass sets the header and
    ''' calls LoadData, so a panel reloads on every visit, not only when it is created. The Finally
    ''' block restores the cursor on every exit path, including the early returns.
    ''' </summary>
    Private Sub lstMain_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstMain.SelectedIndexChanged
        If Me._App Is Nothing Then Return
        Dim oListitem As New ComponentFactory.Krypton.Toolkit.KryptonListItem
        Dim ImageRes As clsRessources = New clsRessources
        Try
            ' Turns on the wait cursor, and DoEvents lets it paint before a possibly slow panel
            ' constructor or LoadData blocks the UI thread.
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            oListitem = CType(lstMain.SelectedItem, ComponentFactory.Krypton.Toolkit.KryptonListItem)
            ' A cleared selection, for example from the Section setter with an unlisted section,
            ' exits here. This happens before SuspendLayout, so there is no layout suspension to
            ' undo.
            If oListitem Is Nothing Then Return
            ' Hides every panel that exists, so exactly one panel is visible after the second
            ' Select Case.
            If Not (Me.ctlInfo Is Nothing) Then Me.ctlInfo.Visible = False
            If Not (Me.ctlProxy Is Nothing) Then Me.ctlProxy.Visible = False
            If (Not Me.ctlDBUser Is Nothing) Then Me.ctlDBUser.Visible = False
            If Not (Me.CtlDBInfo Is Nothing) Then Me.CtlDBInfo.Visible = False
            If Not (Me.ctlBatBase Is Nothing) Then Me.ctlBatBase.Visible = False
            If Not (Me.ctlOptions Is Nothing) Then Me.ctlOptions.Visible = False
            If Not (Me.ctlActions Is Nothing) Then Me.ctlActions.Visible = False
            If Not (Me.ctlAnsicht Is Nothing) Then Me.ctlAnsicht.Visible = False
            If Not (Me.ctlLicense Is Nothing) Then Me.ctlLicense.Visible = False
            If (Not Me.ctlSpalten Is Nothing) Then Me.ctlSpalten.Visible = False
            If Not (Me.ctlSichtbarkeit Is Nothing) Then Me.ctlSichtbarkeit.Visible = False
            If Not (Me.ctlSichtbarkeitGroup Is Nothing) Then Me.ctlSichtbarkeitGroup.Visible = False
            If Not (Me.ctlErweiterungen Is Nothing) Then Me.ctlErweiterungen.Visible = False
            If Not (Me.ctlPflichtfelder Is Nothing) Then Me.ctlPflichtfelder.Visible = False
            If (Not Me.ctlUserVerwaltung Is Nothing) Then Me.ctlUserVerwaltung.Visible = False
            If Not (Me.ctlFundpunktanzeige Is Nothing) Then Me.ctlFundpunktanzeige.Visible = False
            If Not (Me.ctlFundpunktverortung Is Nothing) Then Me.ctlFundpunktverortung.Visible = False
            If (Not Me.ctlMapExportSettings Is Nothing) Then Me.ctlMapExportSettings.Visible = False
            ' Layout stays suspended while panels are added and docked, and it is resumed on both
            ' the success path and the exception path.
            Me.SuspendLayout()
            Select Case oListitem.Tag
                Case clsOptionen.eOptionSection.AllgemeineEinstellungen
                    If Me.ctlOptions Is Nothing Then
                        ' Panels are constructed once, added to OptionGroup and docked to fill it.
                        ' Later visits reuse the same instance, so edits made in a panel stay in
                        ' memory until OK stores them or the form closes.
                        Me.ctlOptions = New ctlOptions(Me._App)
                        ' Me.ctlOptions.KryptonManager = Me._App.System.KryptonManager (002 pages carry no KryptonManager)
                        Me.OptionGroup.Controls.Add(Me.ctlOptions)
                        Me.ctlOptions.Dock = DockStyle.Fill
                    End If
                Case clsOptionen.eOptionSection.AktionenPfadangaben
                    If Me.ctlActions Is Nothing Then
                        Me.ctlActions = New ctlActions(Me._App)
                        ' Me.ctlActions.KryptonManager = Me._App.System.KryptonManager (002 pages carry no KryptonManager)
                        Me.OptionGroup.Controls.Add(Me.ctlActions)
                        Me.ctlActions.Dock = DockStyle.Fill
                    End If
                Case clsOptionen.eOptionSection.Ansicht
                    If Me.ctlAnsicht Is Nothing Then
                        Me.ctlAnsicht = New ctlAnsicht(Me._App)
                        ' Me.ctlAnsicht.KryptonManager = Me._App.System.KryptonManager (002 pages carry no KryptonManager)
                        Me.OptionGroup.Controls.Add(Me.ctlAnsicht)
                        Me.ctlAnsicht.Dock = DockStyle.Fill
                    End If
                Case clsOptionen.eOptionSection.SichtbarkeitEingabefelder
                    If Me.ctlSichtbarkeit Is Nothing Then
                        Me.ctlSichtbarkeit = New ctlSichtbarkeit(Me._App)
                        ' Me.ctlSichtbarkeit.KryptonManager = Me._App.System.KryptonManager (002 pages carry no KryptonManager)
                        Me.OptionGroup.Controls.Add(Me.ctlSichtbarkeit)
                        Me.ctlSichtbarkeit.Dock = DockStyle.Fill
                    End If
                Case clsOptionen.eOptionSection.SichtbarkeitEingabefelderGruppe
                    If Me.ctlSichtbarkeitGroup Is Nothing Then
                        Me.ctlSichtbarkeitGroup = New ctlSichtbarkeitGroup(Me._App)
                        ' Me.ctlSichtbarkeitGroup.KryptonManager = Me._App.System.KryptonManager (002 pages carry no KryptonManager)
                        Me.OptionGroup.Controls.Add(Me.ctlSichtbarkeitGroup)
                        Me.ctlSichtbarkeitGroup.Dock = DockStyle.Fill
                    End If
                Case clsOptionen.eOptionSection.Pflichtfelder
                    If Me.ctlPflichtfelder Is Nothing Then
                        Me.ctlPflichtfelder = New ctlPflichtfelder(Me._App)
                        ' Me.ctlPflichtfelder.KryptonManager = Me._App.System.KryptonManager (002 pages carry no KryptonManager)
                        Me.OptionGroup.Controls.Add(Me.ctlPflichtfelder)
                        Me.ctlPflichtfelder.Dock = DockStyle.Fill
                    End If
                Case clsOptionen.eOptionSection.Listenspalten
                    If ctlSpalten Is Nothing Then
                        ctlSpalten = New ctlListenspalten(Me._App)
                        ' Only ctlSpalten and ctlMapExportSettings receive a KryptonManager, and
                        ' it is the form's own KryptonManager.
                        ctlSpalten.KryptonManager = Me.KryptonManager
                        Me.OptionGroup.Controls.Add(ctlSpalten)
                        ctlSpalten.Dock = DockStyle.Fill
                    End If
                Case clsOptionen.eOptionSection.Fundpunktverortung
                    If Me.ctlFundpunktverortung Is Nothing Then
                        Me.ctlFundpunktverortung = New ctlFundpunktverortung(Me._App)
                        ' Me.ctlFundpunktverortung.KryptonManager = Me._App.System.KryptonManager (002 pages carry no KryptonManager)
                        Me.OptionGroup.Controls.Add(Me.ctlFundpunktverortung)
                        Me.ctlFundpunktverortung.Dock = DockStyle.Fill
                    End If
                Case clsOptionen.eOptionSection.Kartenansicht
                    If Me.ctlFundpunktanzeige Is Nothing Then
                        Me.ctlFundpunktanzeige = New ctlFundpunktanzeige(Me._App)
                        ' Me.ctlFundpunktanzeige.KryptonManager = Me._App.System.KryptonManager (002 pages carry no KryptonManager)
                        Me.OptionGroup.Controls.Add(Me.ctlFundpunktanzeige)
                        Me.ctlFundpunktanzeige.Dock = DockStyle.Fill
                    End If
                Case clsOptionen.eOptionSection.Erweiterungen
                    If Me.ctlErweiterungen Is Nothing Then
                        Me.ctlErweiterungen = New ctlErweiterungen(Me._App)
                        ' Me.ctlErweiterungen.KryptonManager = Me._App.System.KryptonManager (002 pages carry no KryptonManager)
                        Me.OptionGroup.Controls.Add(Me.ctlErweiterungen)
                        Me.ctlErweiterungen.Dock = DockStyle.Fill
                    End If
                Case clsOptionen.eOptionSection.BatBase
                    If Me.ctlBatBase Is Nothing Then
                        Me.ctlBatBase = New ctlBatBase(Me._App)
                        ' Me.ctlBatBase.KryptonManager = Me._App.System.KryptonManager (002 pages carry no KryptonManager)
                        Me.OptionGroup.Controls.Add(Me.ctlBatBase)
                        Me.ctlBatBase.Dock = DockStyle.Fill
                    End If
                Case clsOptionen.eOptionSection.Proxy
                    If Me.ctlProxy Is Nothing Then
                        Me.ctlProxy = New ctlProxy(Me._App)
                        ' Me.ctlProxy.KryptonManager = Me._App.System.KryptonManager (002 pages carry no KryptonManager)
                        Me.OptionGroup.Controls.Add(Me.ctlProxy)
                        Me.ctlProxy.Dock = DockStyle.Fill
                    End If
                Case clsOptionen.eOptionSection.Benutzerverwaltung
                    If ctlUserVerwaltung Is Nothing Then
                        ctlUserVerwaltung = New ctlBenutzerverwaltung(Me._App)
                        ' ctlUserVerwaltung.KryptonManager = Me._App.System.KryptonManager (002 pages carry no KryptonManager)
                        Me.OptionGroup.Controls.Add(ctlUserVerwaltung)
                        ctlUserVerwaltung.Dock = DockStyle.Fill
                    End If
                Case clsOptionen.eOptionSection.Datenbankbenutzer
                    If Me.ctlDBUser Is Nothing Then
                        Me.ctlDBUser = New ctlDBUser(Me._App)
                        ' Me.ctlDBUser.KryptonManager = Me._App.System.KryptonManager (002 pages carry no KryptonManager)
                        Me.OptionGroup.Controls.Add(Me.ctlDBUser)
                        Me.ctlDBUser.Dock = DockStyle.Fill
                    End If
                Case clsOptionen.eOptionSection.Datenbankinformationen
                    ' CtlDBInfo is never constructed here. Each visit reassigns the application
                    ' context and docks the panel.
                    Me.CtlDBInfo.Application = _App
                    ' Me.CtlDBInfo.KryptonManager = Me._App.System.KryptonManager (002 pages carry no KryptonManager)
                    Me.CtlDBInfo.Dock = DockStyle.Fill
                Case clsOptionen.eOptionSection.Lizenzinformationen
                    If Me.ctlLicense Is Nothing Then
                        Me.ctlLicense = New ctlLicense(Me._App)
                        ' Me.ctlLicense.KryptonManager = Me._App.System.KryptonManager (002 pages carry no KryptonManager)
                        Me.OptionGroup.Controls.Add(Me.ctlLicense)
                        Me.ctlLicense.Dock = DockStyle.Fill
                    End If
                Case clsOptionen.eOptionSection.Info
                    If Me.ctlInfo Is Nothing Then
                        ' ctlInfo and ctlMapExportSettings are the only panels built without the
                        ' application context.
                        Me.ctlInfo = New ctlInfo
                        Me.OptionGroup.Controls.Add(Me.ctlInfo)
                        Me.ctlInfo.Dock = DockStyle.Fill
                    End If
                Case clsOptionen.eOptionSection.KartenExportEinstellungen
                    If ctlMapExportSettings Is Nothing Then
                        ctlMapExportSettings = New ctlMapExport
                        ctlMapExportSettings.KryptonManager = Me.KryptonManager
                        Me.OptionGroup.Controls.Add(ctlMapExportSettings)
                        ctlMapExportSettings.Dock = DockStyle.Fill
                    End If
            End Select
            ' Set Image and Title
            Select Case oListitem.Tag
                ' Second pass over the same Tag: it sets the header text and icon, calls LoadData,
                ' then shows the panel. An exception from LoadData skips the Visible line and the
                ' _Section update, and the catch block shows a message.
                Case clsOptionen.eOptionSection.AllgemeineEinstellungen
                    Me.OptionHeader.Values.Heading = "Allgemeine Einstellungen"
                    Me.OptionHeader.Values.Image = ImageRes.GetImage(eIconsShadow.Settings)
                    Me.ctlOptions.LoadData()
                    Me.ctlOptions.Visible = True
                Case clsOptionen.eOptionSection.AktionenPfadangaben
                    Me.OptionHeader.Values.Heading = "Aktionen & Pfadangaben"
                    Me.OptionHeader.Values.Image = ImageRes.GetImage(eIconsShadow.Ordneriffnen)
                    Me.ctlActions.LoadData()
                    Me.ctlActions.Visible = True
                Case clsOptionen.eOptionSection.Ansicht
                    Me.OptionHeader.Values.Heading = "Ansicht"
                    Me.OptionHeader.Values.Image = ImageRes.GetImage(eIconsShadow.Ansicht)
                    Me.ctlAnsicht.LoadData()
                    Me.ctlAnsicht.Visible = True
                Case clsOptionen.eOptionSection.SichtbarkeitEingabefelder
                    Me.OptionHeader.Values.Heading = "Sichtbarkeit von Eingabefeldern"
                    Me.OptionHeader.Values.Image = ImageRes.GetImage(eIconsShadow.Eingabefelder)
                    Me.ctlSichtbarkeit.LoadData()
                    Me.ctlSichtbarkeit.Visible = True
                Case clsOptionen.eOptionSection.SichtbarkeitEingabefelderGruppe
                    Me.OptionHeader.Values.Heading = "Sichtbarkeit bei Gruppeneingabe"
                    Me.OptionHeader.Values.Image = ImageRes.GetImage(eIconsShadow.Eingabefelder)
                    Me.ctlSichtbarkeitGroup.LoadData()
                    Me.ctlSichtbarkeitGroup.Visible = True
                Case clsOptionen.eOptionSection.Pflichtfelder
                    Me.OptionHeader.Values.Heading = "Pflichtfelder"
                    Me.OptionHeader.Values.Image = ImageRes.GetImage(eIconsShadow.Pflichtfelder)
                    Me.ctlPflichtfelder.LoadData()
                    Me.ctlPflichtfelder.Visible = True
                Case clsOptionen.eOptionSection.Listenspalten
                    Me.OptionHeader.Values.Heading = "Listenspalten"
                    Me.OptionHeader.Values.Image = ImageRes.GetImage(eIconsShadow.Tabellen)
                    ' For ctlSpalten and ctlFundpunktverortung, the panel is made visible before
                    ' LoadData runs, unlike the other sections.
                    ctlSpalten.Visible = True
                    ctlSpalten.LoadData()
                Case clsOptionen.eOptionSection.Fundpunktverortung
                    Me.OptionHeader.Values.Heading = "Fundpunktverortung"
                    Me.OptionHeader.Values.Image = ImageRes.GetImage(eIconsShadow.Fundpunktverortunganzeige)
                    Me.ctlFundpunktverortung.Visible = True
                    Me.ctlFundpunktverortung.LoadData()
                Case clsOptionen.eOptionSection.Kartenansicht
                    Me.OptionHeader.Values.Heading = "Kartenansicht"
                    Me.OptionHeader.Values.Image = ImageRes.GetImage(eIconsShadow.Kartenansicht)
                    Me.ctlFundpunktanzeige.LoadData()
                    Me.ctlFundpunktanzeige.Visible = True
                Case clsOptionen.eOptionSection.Erweiterungen
                    Me.OptionHeader.Values.Heading = "Erweiterungen & Module"
                    Me.OptionHeader.Values.Image = ImageRes.GetImage(eIconsShadow.Erweiterung)
                    Me.ctlErweiterungen.LoadData()
                    Me.ctlErweiterungen.Visible = True
                Case clsOptionen.eOptionSection.BatBase
                    Me.OptionHeader.Values.Heading = "BatBase"
                    Me.OptionHeader.Values.Image = ImageRes.GetImage(eIconsShadow.BatBase)
                    Me.ctlBatBase.LoadData()
                    Me.ctlBatBase.Visible = True
                Case clsOptionen.eOptionSection.Proxy
                    Me.OptionHeader.Values.Heading = "Proxy-Einstellungen"
                    Me.OptionHeader.Values.Image = ImageRes.GetImage(eIconsShadow.Proxy)
                    Me.ctlProxy.LoadData()
                    Me.ctlProxy.Visible = True
                Case clsOptionen.eOptionSection.Benutzerverwaltung
                    Me.OptionHeader.Values.Heading = "Benutzerverwaltung"
                    Me.OptionHeader.Values.Image = ImageRes.GetImage(eIconsShadow.Benutzer)
                    ctlUserVerwaltung.LoadData()
                    ctlUserVerwaltung.Visible = True
                Case clsOptionen.eOptionSection.Datenbankbenutzer
                    Me.OptionHeader.Values.Heading = "Datenbankbenutzer"
                    Me.OptionHeader.Values.Image = ImageRes.GetImage(eIconsShadow.Datenbankbenutzer)
                    Me.ctlDBUser.LoadData()
                    Me.ctlDBUser.Visible = True
                    ' The database-user panel also refills its grid each time it is shown, after
                    ' it becomes visible.
                    Me.ctlDBUser.FillGrid()
                Case clsOptionen.eOptionSection.Datenbankinformationen
                    Me.OptionHeader.Values.Heading = "Datenbankinformationen"
                    Me.OptionHeader.Values.Image = ImageRes.GetImage(eIconsShadow.Datenbank)
                    CtlDBInfo.LoadData()
                    CtlDBInfo.Visible = True
                Case clsOptionen.eOptionSection.Lizenzinformationen
                    Me.OptionHeader.Values.Heading = "Lizenzinformationen"
                    Me.OptionHeader.Values.Image = ImageRes.GetImage(eIconsShadow.Dateispeichern)
                    ' The license and info panels have no LoadData call, so they show whatever
                    ' they built in their constructors.
                    Me.ctlLicense.Visible = True
                Case clsOptionen.eOptionSection.Info
                    Me.OptionHeader.Values.Heading = "Info über MultiBaseCS"
                    Me.OptionHeader.Values.Image = ImageRes.GetImage(eIconsShadow.Info)
                    Me.ctlInfo.Visible = True
                Case clsOptionen.eOptionSection.KartenExportEinstellungen
                    Me.OptionHeader.Values.Heading = "Kartenexport"
                    ' The map-export section reuses the map-view icon.
                    Me.OptionHeader.Values.Image = ImageRes.GetImage(eIconsShadow.Kartenansicht)
                    ctlMapExportSettings.LoadData()
                    ctlMapExportSettings.Visible = True
            End Select

            ' Recorded only after the panel has been built and shown without error, so the Section
            ' getter never names a section whose panel failed.
            Me._Section = oListitem.Tag

            Me.ResumeLayout()
        Catch ex As Exception
            MessageBox.Show("Es ist eine Ausnahme aufgetreten." & vbNewLine & vbNewLine & "In Prozedur:" & vbTab & "lstMain_SelectedIndexChanged" & vbNewLine & "Beschreibung:" & vbTab & ex.Message, "MultiBaseCS - Ausnahme", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Layout is resumed here too, so a failure does not leave the form's layout suspended.
            Me.ResumeLayout()
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Application.DoEvents()
        End Try

    End Sub

    ''' <summary>
    ''' Setting this property stores the context and rebuilds the section list. The getter simply
    ''' returns the stored context.
    ''' </summary>
    Public Property oApplication() As BaseClasses.clsApplication
        Get
            Return Me._App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            Try
                Me._App = value

                ' Me.KryptonManager = Me._App.System.KryptonManager (clsApplication_System has no KryptonManager)
                ' Me.lstMain.PaletteMode = Me._App.System.KryptonPaletteMode

                Dim oListitem As New ComponentFactory.Krypton.Toolkit.KryptonListItem
                ' Marks the current loop value as not listed. It is reset on each pass so that one
                ' skipped section does not hide the next one.
                Dim bSkip As Boolean = False
                ' Clearing first means a second assignment rebuilds the list instead of appending
                ' duplicate entries.
                Me.lstMain.Items.Clear()
                ' Visits each integer from 1 up to the value of Lizenzinformationen. Any integer
                ' in that range with no named case falls to Case Else and is not listed.
                For i As Integer = 1 To clsOptionen.eOptionSection.Lizenzinformationen Step 1
                    bSkip = False
                    oListitem = New ComponentFactory.Krypton.Toolkit.KryptonListItem
                    Select Case i
                        Case clsOptionen.eOptionSection.AllgemeineEinstellungen
                            oListitem.ShortText = "Allgemeine Einstellungen"
                        Case clsOptionen.eOptionSection.AktionenPfadangaben
                            oListitem.ShortText = "Aktionen && Pfadangaben"
                        Case clsOptionen.eOptionSection.Ansicht
                            oListitem.ShortText = "Ansicht"
                        Case clsOptionen.eOptionSection.SichtbarkeitEingabefelder
                            oListitem.ShortText = "Sichtbarkeit von Eingabefeldern"
                        Case clsOptionen.eOptionSection.SichtbarkeitEingabefelderGruppe
                            oListitem.ShortText = "Sichtbarkeit bei Gruppeneingabe"
                        Case clsOptionen.eOptionSection.Pflichtfelder
                            oListitem.ShortText = "Pflichtfelder"
                        Case clsOptionen.eOptionSection.Listenspalten
                            oListitem.ShortText = "Listenspalten"
                            ' Hidden only for major version 3 with a minor version above 8. For
                            ' example, 3.9 hides the entry, while 3.8 and 4.9 keep it, because the
                            ' major version must equal 3. Both sides of And are always evaluated.
                            If _App.Version.Version_Major = 3 And _App.Version.Version_Minor > 8 Then
                                bSkip = True
                            End If
                        Case clsOptionen.eOptionSection.Fundpunktverortung
                            oListitem.ShortText = "Fundpunktverortung"
                        Case clsOptionen.eOptionSection.Kartenansicht
                            oListitem.ShortText = "Kartenansicht"
                        Case clsOptionen.eOptionSection.Erweiterungen
                            oListitem.ShortText = "Erweiterungen && Module"
                        Case clsOptionen.eOptionSection.BatBase
                            oListitem.ShortText = "BatBase"
                        Case clsOptionen.eOptionSection.Proxy
                            oListitem.ShortText = "Proxy-Einstellungen"
                            ' Server editions get no proxy entry, and the next case removes user
                            ' management from Server editions in the same way.
                            If Me._App.Version.AppType = clsEnums.eAppType.Server Then
                                bSkip = True
                            End If
                        Case clsOptionen.eOptionSection.Benutzerverwaltung
                            oListitem.ShortText = "Benutzerverwaltung"
                            If Me._App.Version.AppType = clsEnums.eAppType.Server Then
                                bSkip = True
                            End If
                        Case clsOptionen.eOptionSection.Datenbankbenutzer
                            oListitem.ShortText = "Datenbankbenutzer"
                            ' Database users are listed for every edition except Server and Home.
                            If Me._App.Version.AppType = clsEnums.eAppType.Server Or Me._App.Version.AppType = clsEnums.eAppType.Home Then
                                bSkip = True
                            End If
                        Case clsOptionen.eOptionSection.Datenbankinformationen
                            oListitem.ShortText = "Datenbankinformationen"
                        Case clsOptionen.eOptionSection.Lizenzinformationen
                            oListitem.ShortText = "Lizenzinformationen"
                        Case clsOptionen.eOptionSection.Info
                            oListitem.ShortText = "Info über MultiBaseCS"
                        Case clsOptionen.eOptionSection.KartenExportEinstellungen
                            oListitem.ShortText = "Kartenexport"
                        Case Else
                            bSkip = True
                    End Select
                    ' An item is added only when it was not skipped and received a text. Its Tag
                    ' is the loop integer, which GetListItemByTag and the selection handler later
                    ' compare with the enum.
                    If Not bSkip And Not oListitem.ShortText = "" Then
                        oListitem.Tag = i
                        Me.lstMain.Items.Add(oListitem)
                    End If
                Next
                Me.cVersion = "Version " & Me._App.Version.Version_Major & "." & Me._App.Version.Version_Minor & ".0." & Me._App.Version.Version_Revision
            Catch ex As Exception
                MessageBox.Show("Es ist eine Ausnahme aufgetreten." & vbNewLine & vbNewLine & "In Prozedur:" & vbTab & "oApplication.Set" & vbNewLine & "Beschreibung:" & vbTab & ex.Message, "MultiBaseCS - Ausnahme", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try

        End Set
    End Property

    ''' <summary>
    ''' Only records the connection string in _DBConnection. It loads no panel and does not touch
    ''' the list.
    ''' </summary>
    Public Sub LoadData(ByVal sDBConnection As String)
        Me._DBConnection = sDBConnection
    End Sub

    ''' <summary>
    ''' Re-applies fill docking to every panel that has been created after each resize. The empty
    ''' catch block silently ignores any error here.
    ''' </summary>
    Private Sub frmOptions_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            If Not (Me.ctlProxy Is Nothing) Then Me.ctlProxy.Dock = DockStyle.Fill
            If (Not Me.ctlDBUser Is Nothing) Then Me.ctlDBUser.Dock = DockStyle.Fill
            If Not (Me.CtlDBInfo Is Nothing) Then Me.CtlDBInfo.Dock = DockStyle.Fill
            If Not (Me.ctlBatBase Is Nothing) Then Me.ctlBatBase.Dock = DockStyle.Fill
            If Not (Me.ctlActions Is Nothing) Then Me.ctlActions.Dock = DockStyle.Fill
            If Not (Me.ctlAnsicht Is Nothing) Then Me.ctlAnsicht.Dock = DockStyle.Fill
            If Not (Me.ctlOptions Is Nothing) Then Me.ctlOptions.Dock = DockStyle.Fill
            If Not (Me.ctlSpalten Is Nothing) Then Me.ctlSpalten.Dock = DockStyle.Fill
            If Not (Me.ctlSichtbarkeit Is Nothing) Then Me.ctlSichtbarkeit.Dock = DockStyle.Fill
            If Not (Me.ctlSichtbarkeitGroup Is Nothing) Then Me.ctlSichtbarkeitGroup.Dock = DockStyle.Fill
            If Not (Me.ctlErweiterungen Is Nothing) Then Me.ctlErweiterungen.Dock = DockStyle.Fill
            If Not (Me.ctlPflichtfelder Is Nothing) Then Me.ctlPflichtfelder.Dock = DockStyle.Fill
            If (Not Me.ctlUserVerwaltung Is Nothing) Then Me.ctlUserVerwaltung.Dock = DockStyle.Fill
            If Not (Me.ctlFundpunktanzeige Is Nothing) Then Me.ctlFundpunktanzeige.Dock = DockStyle.Fill
            If Not (Me.ctlFundpunktverortung Is Nothing) Then Me.ctlFundpunktverortung.Dock = DockStyle.Fill
            If (Not Me.ctlMapExportSettings Is Nothing) Then Me.ctlMapExportSettings.Dock = DockStyle.Fill
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmOptions_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' Sets a 200 ms interval but leaves the timer disabled, so Tick runs only once
            ' something enables the timer.
            Me.tmrMain.Interval = 200
            Me.tmrMain.Enabled = False
        Catch ex As Exception
            MessageBox.Show("Es ist eine Ausnahme aufgetreten." & vbNewLine & vbNewLine & "In Prozedur:" & vbTab & "frmOptions_Shown" & vbNewLine & "Beschreibung:" & vbTab & ex.Message, "MultiBaseCS - Ausnahme", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub tmrMain_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrMain.Tick
        Try
            ' Disabling the timer first makes each enabling fire once, even when the reload below
            ' is slow or throws.
            Me.tmrMain.Enabled = False
            If Not Me.ctlActions Is Nothing Then
                ' Gives the actions panel the current context before reloading it. If that panel
                ' has not been opened yet, nothing happens.
                Me.ctlActions.Application = Me._App
                Me.ctlActions.LoadData()
            End If
        Catch ex As Exception
            MessageBox.Show("Es ist eine Ausnahme aufgetreten." & vbNewLine & vbNewLine & "In Prozedur:" & vbTab & "tmrMain_Tick" & vbNewLine & "Beschreibung:" & vbTab & ex.Message, "MultiBaseCS - Ausnahme", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the form modally and returns True only when it closed with DialogResult OK. Any other
    ''' result, or an exception from ShowDialog, returns False, and the exception is reported in a
    ''' message first.
    ''' </summary>
    Public Function ShowDialogEx() As Boolean
        Const myName As String = "ShowDialogEx"
        Try
            Me.ShowDialog()
            If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("Es ist eine Ausnahme aufgetreten." & vbNewLine & vbNewLine & "In Prozedur:" & vbTab & myName & vbNewLine & "Beschreibung:" & vbTab & ex.Message, "MultiBaseCS - Ausnahme", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Raised by the view panel. The flag is only ever set to True here, and the caller reads it
    ''' through RefreshArtenliste after the dialog closes.
    ''' </summary>
    Private Sub ctlAnsicht_ChangeArtSettings() Handles ctlAnsicht.ChangeArtSettings
        Me._RefreshArtenliste = True
    End Sub

End Class
