' Edits a single location record (clsOrt) in a ribbon form: this part holds the form's state
' fields, the properties that wrap the current record, the constructors, one-time initialisation
' and the left-hand list of sections. Each constructor calls InitForm once after
' InitializeComponent, which wires up the ribbon, the context menu, the child controls and the
' saved splitter position. Assigning Ort or GUID_Ort replaces the cached record and calls
' LoadData, which resets the per-page load flags and then refreshes the data, caption, child
' controls, section list, buttons and design. Each section list entry stores its ePages value in
' Tag, which is how entries are found, relabelled with counts and reselected after a rebuild.
Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraTab
Imports NetTopologySuite.Geometries
Imports NORNERIO.MultiBaseCS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.GIS

Namespace DevEx

    Partial Public Class frmEditOrt
        Inherits DevExpress.XtraBars.Ribbon.RibbonForm

#Region "Konstanten"

#End Region

#Region "Steuerelemente"

#End Region

#Region "Private Properties"

        ''' <summary>
        ''' Set only at the very end of InitForm, so an early exit there (no application, unknown
        ''' DBMS) leaves it False and a later InitForm call runs again.
        ''' </summary>
        Private _IsInit As Boolean = False
        ''' <summary>
        ''' Maps each layout control to the wrapper returned by KopfFesthalten in OnLoad; a layout
        ''' for which KopfFesthalten returns Nothing gets no entry.
        ''' </summary>
        Private ReadOnly _Huellen As New Dictionary(Of Control, Control)
        Private ReadOnly _MenuArt As New clsContextMenu
        ''' <summary>
        ''' Current page; OnLoad uses it to pick the one visible wrapper, and
        ''' RefreshListBereicheText uses it to reselect the list entry.
        ''' </summary>
        Private _Seite As ePages = ePages.Grunddaten
        Private _DialogResult As DialogResult = DialogResult.Cancel
        ''' <summary>
        ''' Key that the Ort getter compares with the cached record's GUID to decide whether to
        ''' reload; _GUID_Ort_Copy is cleared whenever Ort or GUID_Ort is assigned.
        ''' </summary>
        Private _GUID_Ort As String = ""
        Private _GUID_Parent As String = ""
        Private _GUID_Ort_Copy As String = ""
        ''' <summary>
        ''' Filled as an output value by the rights checks in CanEdit; CanEditText exposes it only
        ''' while editing is denied.
        ''' </summary>
        Private _CanEditText As String = ""
        Private _HoeheErmittelt As String = ""
        Private _DeleteGeometry As Boolean = False
        Private _DeleteCoords As Boolean = False
        ''' <summary>
        ''' These four page flags are all reset to False by LoadData whenever a new record is
        ''' loaded.
        ''' </summary>
        Private _DataLoaded_Grunddaten As Boolean = False
        Private _DataLoaded_WeitereDaten As Boolean = False
        ''' <summary>
        ''' _NewX and _NewY both being zero means no new point; ValidFundpunkt treats any non-zero
        ''' value as a new coordinate.
        ''' </summary>
        Private _NewX As Double = 0
        Private _NewY As Double = 0
        Private _DataLoaded_Habitatdaten As Boolean = False
        Private _DataLoaded_FFHMonitoring As Boolean = False
        Private _TempEditIDOrtFFHBFN As String = ""
        Private _FFHFehlertext As String = ""
        ''' <summary>
        ''' Marks that _IsShowZusatzfelderCache holds a value, so the registry is read at most once.
        ''' </summary>
        Private _IsShowZusatzfelderLoaded As Boolean = False

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' The setter passes the application on to Gebiete_Details and restores the window state
        ''' under cRegistryName with a default size of 1000 x 650, unlike the overload InitForm
        ''' uses.
        ''' </summary>
        <Browsable(False)>
        Public Property Application As clsApplication
            Get
                Return _App
            End Get
            Set
                _App = Value
                Gebiete_Details.Application = _App
                _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 1000, 650, -1, -1)
            End Set
        End Property

        ''' <summary>
        ''' The getter never returns Nothing: it builds a record from _GUID_Ort when none is cached,
        ''' and disposes and rebuilds the cached one when its GUID no longer matches _GUID_Ort.
        ''' </summary>
        Public Property Ort() As clsOrt
            Get
                If _Ort Is Nothing Then
                    _Ort = New clsOrt(_App, _GUID_Ort, False)
                Else
                    If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Ort, _Ort.GUID_Ort) Then
                        _Ort.Dispose()
                        _Ort = New clsOrt(_App, _GUID_Ort, False)
                    End If
                End If
                Return _Ort
            End Get
            Set
                ' The previous record is disposed before the new one is taken over; the new value
                ' must not be Nothing, because its GUID is read right away and LoadData then
                ' reloads the whole form.
                If _Ort IsNot Nothing Then
                    _Ort.Dispose()
                End If
                _Ort = Value
                _GUID_Ort = _Ort.GUID_Ort
                _GUID_Ort_Copy = ""
                LoadData()
            End Set
        End Property

        ''' <summary>
        ''' Once a record is loaded, its own GUID is returned rather than the stored field.
        ''' </summary>
        Public Property GUID_Ort As String
            Get
                If _Ort Is Nothing Then
                    Return _GUID_Ort
                Else
                    Return _Ort.GUID_Ort
                End If
            End Get
            Set
                ' Dropping the cached record makes the Ort access inside LoadData create a fresh
                ' one from the new GUID.
                _GUID_Ort = Value
                If _Ort IsNot Nothing Then
                    _Ort.Dispose()
                End If
                _Ort = Nothing
                _GUID_Ort_Copy = ""
                LoadData()
            End Set
        End Property

        ''' <summary>
        ''' Both branches go through the Ort property, which creates a record on demand; the setter
        ''' trims the value and stores it both in the field and on the record, so Value must not be
        ''' Nothing.
        ''' </summary>
        Public Property GUID_Parent() As String
            Get
                If Ort Is Nothing Then
                    Return _GUID_Parent
                Else
                    Return Ort.GUID_Parent
                End If
            End Get
            Set
                _GUID_Parent = Value.Trim
                If Ort IsNot Nothing Then
                    Ort.GUID_Parent = Value.Trim
                End If
            End Set
        End Property

        Public ReadOnly Property hWnd As Integer
            Get
                Return Handle
            End Get
        End Property

        ''' <summary>
        ''' The registry value is read lazily with default 1 and then cached; the setter does
        ''' nothing when the value is unchanged, otherwise it saves "1" or "0", redraws, and when
        ''' switched on loads the record into Gebiete_Details with the same settings LoadData uses.
        ''' </summary>
        Public Property IsShowZusatzfelder() As Boolean
            Get
                If _IsShowZusatzfelderLoaded = False Then
                    _IsShowZusatzfelderCache = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowDetails", 1)
                    _IsShowZusatzfelderLoaded = True
                End If

                Return _IsShowZusatzfelderCache
            End Get
            Set
                If Value = IsShowZusatzfelder Then Exit Property

                _IsShowZusatzfelderCache = Value
                _IsShowZusatzfelderLoaded = True
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowDetails", IIf(Value, "1", "0"))
                RefreshDesign()

                If Value = True Then
                    Gebiete_Details.Map_StatusBarVisible = False
                    Gebiete_Details.Map_ToolBarVisible = True
                    Gebiete_Details.RegistryType = "OrtBearbeiten"
                    Gebiete_Details.LoadOrt(Ort)
                    Gebiete_Details.RefreshGrid(True)
                End If
            End Set
        End Property

#End Region

#Region "Private Properties"

        ''' <summary>
        ''' Returns the denial reason only when editing is not allowed, and an empty string when it
        ''' is.
        ''' </summary>
        Private ReadOnly Property CanEditText As String
            Get
                If CanEdit = True Then Return ""
                Return _CanEditText
            End Get
        End Property

        ''' <summary>
        ''' Uses the _Ort field, not the Ort property, so no record is created here; with no record
        ''' the check is the Add_Ort right for _GUID_Parent, and a failed check replaces the
        ''' returned text with a fixed message.
        ''' </summary>
        Private ReadOnly Property CanEdit() As Boolean
            Get
                If _Ort Is Nothing Then
                    If _App.User.HasRights(clsEnums.eUserRights.Add_Ort, _GUID_Parent, _CanEditText) = False Then
                        _CanEditText = "Sie besitzen keine Rechte einen neuen Ort anzulegen."
                        Return False
                    End If

                    Return True
                End If

                Return _Ort.CanEdit(_CanEditText)
            End Get
        End Property

        ''' <summary>
        ''' The record's parent wins when it is not empty; otherwise the form's own _GUID_Parent is
        ''' used, for example a new record whose parent was never set falls back to the field.
        ''' </summary>
        Private ReadOnly Property ValidGUID_Parent As String
            Get
                If Ort IsNot Nothing Then
                    If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Ort.GUID_Parent) Then Return Ort.GUID_Parent
                End If

                Return _GUID_Parent
            End Get
        End Property

        ''' <summary>
        ''' A newly drawn geometry takes precedence over the one loaded from the record.
        ''' </summary>
        Private ReadOnly Property ValidGeometry As Geometry
            Get
                If _NewGeometry IsNot Nothing Then Return _NewGeometry
                Return _OldGeometry
            End Get
        End Property

        ''' <summary>
        ''' On every read while a coordinate is set, the same _NewFundpunkt instance is reset from
        ''' _NewX/_NewY with SRID 4326; for example (0, 0) returns _OldFundpunkt, while (8.5, 0)
        ''' returns the new point.
        ''' </summary>
        Private ReadOnly Property ValidFundpunkt As clsFundpunkt
            Get
                If _NewX <> 0 OrElse _NewY <> 0 Then
                    If _NewFundpunkt Is Nothing Then _NewFundpunkt = New clsFundpunkt
                    _NewFundpunkt.SetNewFundpunkt(_NewX, _NewY, 4326)
                    Return _NewFundpunkt
                End If

                Return _OldFundpunkt
            End Get
        End Property

        ''' <summary>
        ''' The map is created only on the first access and registered in the application's object
        ''' store with a raster value length of 5; later accesses, including from other forms on the
        ''' same application, get the stored instance.
        ''' </summary>
        Private ReadOnly Property Map() As clsMap
            Get
                If _App.Objects.Exists(clsApplication_Objects.eObjects.GisMap) = False Then
                    Dim subMap As New clsMap
                    With subMap
                        .Application = Application
                        .Result_RasterValueLength = 5
                    End With

                    _App.Objects.AddObject(clsApplication_Objects.eObjects.GisMap, subMap)
                End If

                Return _App.Objects.GetObject(clsApplication_Objects.eObjects.GisMap)
            End Get
        End Property

        Private ReadOnly Property Functions As clsFunctions
            Get
                Return _App.NetObjects.Functions
            End Get
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' _App must be assigned before InitForm, which exits at once when _App is Nothing.
        ''' </summary>
        Public Sub New(Application As clsApplication)

            ' Dieser Aufruf ist für den Designer erforderlich.
            InitializeComponent()

            ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
            _App = Application
            InitForm()
        End Sub

        Public Sub New(Application As clsApplication, GUID_Ort As String)

            ' Dieser Aufruf ist für den Designer erforderlich.
            InitializeComponent()

            ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
            _App = Application
            InitForm()

            ' GUID_Ort is set only after InitForm so that LoadData runs against fully set-up
            ' controls.
            Me.GUID_Ort = GUID_Ort
        End Sub

        Public Sub New(Application As clsApplication, GUID_Parent As String, GUID_User As String)

            ' Dieser Aufruf ist für den Designer erforderlich.
            InitializeComponent()

            ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
            _App = Application
            InitForm()

            ' Builds a blank record with an empty GUID and preset parent and user; assigning it
            ' through the Ort setter triggers LoadData, which sets the "Ort hinzufügen" caption
            ' because the GUID is empty.
            Dim sOrt As New clsOrt(Application, "", False)
            sOrt.GUID_Parent = GUID_Parent
            sOrt.GUID_User = GUID_User
            Ort = sOrt
        End Sub

        ''' <summary>
        ''' Disposes Gebiete_Details explicitly before the base dispose, but only when called
        ''' through this overload.
        ''' </summary>
        Public Overloads Sub Dispose()
            Gebiete_Details?.Dispose()

            MyBase.Dispose()
        End Sub

#End Region

#Region "Events"

        ''' <summary>
        ''' Row heights and group headers are applied before the base OnLoad; for each of the four
        ''' layouts the header is pinned, only the wrapper of the current page is made visible, and
        ''' the FFH header is kept and hooked for its custom buttons.
        ''' </summary>
        Protected Overrides Sub OnLoad(e As EventArgs)
            clsLayoutZeilen.ApplyZeilenmasseAlle(Me, Font)
            clsLayoutZeilen.ApplyGruppenkopfAlle(Me, Font)

            For Each layControl In {layGrunddaten, layWeitereDaten, layHabitatdaten, layFFHMonitoring}
                Dim ergebnis = clsLayoutZeilen.KopfFesthalten(layControl)
                If ergebnis Is Nothing Then Continue For

                _Huellen(layControl) = ergebnis.Huelle
                ergebnis.Huelle.Visible = layControl Is SeitenLayout(_Seite)

                If layControl Is layFFHMonitoring Then
                    _KopfFFHMonitoring = ergebnis.Kopf
                    AddHandler _KopfFFHMonitoring.CustomButtonClick, AddressOf RootFFHMonitoring_CustomButtonClick
                End If
            Next

            MyBase.OnLoad(e)

            ' The footer's cancel button becomes the form's CancelButton only if none is set yet
            ' and that button is visible.
            If CancelButton Is Nothing AndAlso FormFooter.CancelButtonVisible = True Then
                CancelButton = FormFooter.CancelButton
            End If

            clsDatumsfeld.AlleEinrichten(Me)
        End Sub

#End Region

#Region "Private Methods - Init"

        ''' <summary>
        ''' Order matters: window state, ribbon and menus first, then the child controls get the
        ''' application, then the section list and first page, the splitter, edition-specific fields
        ''' and finally design and buttons.
        ''' </summary>
        Private Sub InitForm()
            Dim splitDistance As Integer = 0

            If _App Is Nothing Then Exit Sub
            If _App.Database.DBMS = Enums.eDBMS.Unknown Then Exit Sub

            If _IsInit = True Then Exit Sub

            _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, 1000, 800)

            Create_ModulRibbonButtons()
            Create_MenuArt()
            Create_FFHFehlerknopf()

            With Gebiete_Details
                .Application = _App

                .Map_StatusBarVisible = False
                .Map_ToolBarVisible = True

                .RegistryType = "OrtBearbeiten"
            End With

            With Gebiete_TimeLine
                .Application = _App
                .IsToolbarVisible = True
            End With

            With Gebiete_Journal
                .Application = _App
                .IsToolbarVisible = True

                .ID_JournalTyp = clsEnums.eOrtJournalType.Ort
            End With

            With Gebiete_Ortstypen
                .Application = _App
                .IsToolbarVisible = True
            End With

            With Gebiete_Regionen
                .Application = _App
                .IsToolbarVisible = True
            End With

            With Gebiete_ShapeData
                .Application = _App
            End With

            RefreshListBereiche()
            SelectPage(ePages.Grunddaten)

            ' The stored splitter position (default 200) is raised to at least Panel2.MinSize; for
            ' example, a stored 50 with MinSize 120 becomes 120.
            splitDistance = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterDistance_Main", 200)
            If splitDistance < SplitContainer_Main.Panel2.MinSize Then
                splitDistance = SplitContainer_Main.Panel2.MinSize
            End If
            SplitContainer_Main.SplitterPosition = splitDistance

            ' The HNB edition hides eight fields; the other editions show the shape info only when
            ' it can be fetched and extend the region caption with its field name.
            Select Case _App.Version.AppEdition
                Case clsEnums.eAppEdition.AppEdition_HNB

                    Zeige(itemSynonyme, False)
                    Zeige(itemNummer, False)
                    Zeige(itemRegion, False)
                    Zeige(itemShapeInfo, False)
                    Zeige(itemBiotop, False)
                    Zeige(itemHoehe, False)
                    Zeige(itemMTB, False)
                    Zeige(itemLAEA, False)

                Case Else
                    If _App.ShapeInfo.CanGetShapeInfo = True Then
                        Zeige(itemShapeInfo, True)
                        itemRegion.Text = "Region / " & _App.ShapeInfo.ShapeInfoFieldCaption
                    Else
                        Zeige(itemShapeInfo, False)
                        itemRegion.Text = "Region"
                    End If

            End Select

            RefreshDesign()
            RefreshButtons()


            _IsInit = True
        End Sub

        ''' <summary>
        ''' All ribbon clicks are routed to Menu_Clicked; the three dropdowns get popup handlers.
        ''' </summary>
        Private Sub Create_ModulRibbonButtons()
            _OrtRibbon = New clsOrtRibbon(RibbonControl, _App, AddressOf Menu_Clicked)
            _OrtRibbon.PrepareRibbon()
            _OrtRibbon.CreateRibbon()

            AddHandler _OrtRibbon.DropBereiche.Popup, AddressOf Handler_Bereiche_Popup
            AddHandler _OrtRibbon.DropWeitereDaten.Popup, AddressOf Handler_WeitereDaten_Popup
            AddHandler _OrtRibbon.DropAnsichtZusatzfelder.Popup, AddressOf Handler_AnsichtZusatzfelder_Popup
        End Sub

        ''' <summary>
        ''' Both entries, with IDs 3016 and 3017, are dispatched to MenuArt_Clicked, which tells
        ''' them apart by that ID.
        ''' </summary>
        Private Sub Create_MenuArt()
            Dim menuArt As DevExpress.Utils.Menu.DXPopupMenu = _MenuArt.MenueAnlegen(txtArt)
            Call _MenuArt.EintragAnlegen(menuArt, 3016, "Art auswählen", Nothing, "Art auswählen...", AddressOf MenuArt_Clicked)
            Call _MenuArt.EintragAnlegen(menuArt, 3017, "Art löschen", Nothing, "Art löschen", AddressOf MenuArt_Clicked)
            txtArt.ContextMenuDev = menuArt
        End Sub

        ''' <summary>
        ''' A non-numeric ID is ignored; "Art löschen" resets the Tag to 0 and shows the placeholder
        ''' text, and RefreshButtons runs after either action.
        ''' </summary>
        Private Sub MenuArt_Clicked(sender As Object, e As EventArgs)
            Dim kennung As Object = clsContextMenu.KennungVon(sender)
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(kennung) Then Exit Sub

            Select Case CInt(kennung)
                Case 3016
                    SearchArt()
                Case 3017
                    txtArt.Tag = 0
                    txtArt.Value = "- keine Auswahl -"
            End Select

            RefreshButtons()
        End Sub

        ''' <summary>
        ''' Creates the FFH hint button in the FFH monitoring header, initially hidden.
        ''' </summary>
        Private Sub Create_FFHFehlerknopf()
            Call Kopfschaltflaechen.Anlegen(KopfFFHMonitoring, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Information), "Es liegen Hinweise zum FFH-Monitoring vor.", cKnopfFFHFehler)
            Call Kopfschaltflaechen.Zeigen(KopfFFHMonitoring, cKnopfFFHFehler, False)
        End Sub

#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Clearing the page flags marks every page's data as not loaded before RefreshData runs;
        ''' the timeline, journal, regions and shape controls receive the record only when their
        ''' view option is on, while Ortstypen always receives it.
        ''' </summary>
        Private Sub LoadData()
            _DataLoaded_Grunddaten = False
            _DataLoaded_WeitereDaten = False

            _DataLoaded_Habitatdaten = False
            _DataLoaded_FFHMonitoring = False

            RefreshData()

            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Ort.GUID_Ort) Then
                Text = "MultiBaseCS - Ort hinzufügen"
            Else
                Text = "MultiBaseCS - Ort bearbeiten"
            End If

            If _App.Optionen.ViewSettings.IsShowGebieteTimeLine = True Then
                Gebiete_TimeLine.Ort = Ort
            End If

            If _App.Optionen.ViewSettings.IsShowGebieteGefaehrdungKonfliktMassnahme = True Then
                Gebiete_Journal.Ort = Ort
            End If

            If _App.Optionen.ViewSettings.IsShowGebieteRegionen = True Then
                Gebiete_Regionen.Ort = Ort
            End If

            If _App.Optionen.ViewSettings.IsShowGebieteShapeData Then
                Gebiete_ShapeData.Ort = Ort
            End If

            Gebiete_Ortstypen.Ort = Ort

            If IsShowZusatzfelder = True Then
                Gebiete_Details.Map_StatusBarVisible = False
                Gebiete_Details.Map_ToolBarVisible = True

                Gebiete_Details.RegistryType = "OrtBearbeiten"

                Gebiete_Details.LoadOrt(Ort)
                Gebiete_Details.RefreshGrid(True)
            End If

            RefreshListBereiche()
            RefreshButtons()
            RefreshDesign()
        End Sub

        ''' <summary>
        ''' Labels for the section list; an unknown page yields an empty string.
        ''' </summary>
        Private Function GetButtonText(nSeite As ePages) As String
            Select Case nSeite
                Case ePages.Grunddaten
                    Return "Grunddaten"
                Case ePages.WeitereDaten
                    Return "Weitere Daten"
                Case ePages.Habitatdaten
                    Return "Habitatdaten"
                Case ePages.TimeLine
                    Return "Dokumentation"
                Case ePages.Gefaehrdungen
                    Return "Gefährdungen"
                Case ePages.Massnahmen
                    Return "Maßnahmen"
                Case ePages.Konflikte
                    Return "Konflikte"
                Case ePages.Ortstypen
                    Return "Ortstypen"
                Case ePages.ShapeData
                    Return "Shape-Daten"
                Case ePages.FFHMonitoring
                    Return "FFH-Monitoring"
                Case ePages.Regionen
                    Return "Räumliche Einheiten"
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' Selects the first entry whose Tag equals the page and skips entries without a Tag; when
        ''' nothing matches, the selection is left unchanged.
        ''' </summary>
        Private Sub SetBereichItemSelected(nSeite As ePages)
            For n = 0 To lstBereich.ItemCount - 1
                Dim item As ListItem = TryCast(lstBereich.Items(n), ListItem)
                If item Is Nothing Then Continue For
                If item.Tag Is Nothing Then Continue For

                If CInt(item.Tag) = nSeite Then
                    lstBereich.SelectedIndex = n
                    Exit For
                End If
            Next
        End Sub

        ''' <summary>
        ''' Appends a count to seven of the sections; with no cached _Ort it shows "(0)" instead of
        ''' going through Ort, which would create a record.
        ''' </summary>
        Private Sub RefreshListBereicheText()
            For Each item As ListItem In lstBereich.Items
                Select Case CInt(item.Tag)
                    Case ePages.Gefaehrdungen
                        If _Ort Is Nothing Then
                            item.ShortText = GetButtonText(ePages.Gefaehrdungen) & " (0)"
                        Else
                            item.ShortText = GetButtonText(ePages.Gefaehrdungen) & " (" & Ort.Count_Gefaehrdungen & ")"
                        End If
                    Case ePages.Konflikte
                        If _Ort Is Nothing Then
                            item.ShortText = GetButtonText(ePages.Konflikte) & " (0)"
                        Else
                            item.ShortText = GetButtonText(ePages.Konflikte) & " (" & Ort.Count_Konflikte & ")"
                        End If
                    Case ePages.Massnahmen
                        If _Ort Is Nothing Then
                            item.ShortText = GetButtonText(ePages.Massnahmen) & " (0)"
                        Else
                            item.ShortText = GetButtonText(ePages.Massnahmen) & " (" & Ort.Count_Massnahmen & ")"
                        End If
                    Case ePages.Ortstypen
                        If _Ort Is Nothing Then
                            item.ShortText = GetButtonText(ePages.Ortstypen) & " (0)"
                        Else
                            item.ShortText = GetButtonText(ePages.Ortstypen) & " (" & Ort.OrtsTypen.Tables(0).Rows.Count & ")"
                        End If
                    Case ePages.Regionen
                        If _Ort Is Nothing Then
                            item.ShortText = GetButtonText(ePages.Regionen) & " (0)"
                        Else
                            item.ShortText = GetButtonText(ePages.Regionen) & " (" & Ort.Regionen.Tables(0).Rows.Count & ")"
                        End If
                    Case ePages.TimeLine
                        If _Ort Is Nothing Then
                            item.ShortText = GetButtonText(ePages.TimeLine) & " (0)"
                        Else
                            item.ShortText = GetButtonText(ePages.TimeLine) & " (" & Ort.Count_TimeLineItems & ")"
                        End If
                    Case ePages.ShapeData
                        If _Ort Is Nothing Then
                            item.ShortText = GetButtonText(ePages.ShapeData) & " (0)"
                        Else
                            item.ShortText = GetButtonText(ePages.ShapeData) & " (" & Ort.ShapeData.Tables(0).Rows.Count & ")"
                        End If
                End Select
            Next

            lstBereich.Refresh()
            ' The current page is reselected afterwards so the highlighted entry matches _Seite.
            SetBereichItemSelected(_Seite)
        End Sub

        ''' <summary>
        ''' Rebuilds the list in a fixed order; Grunddaten and Ortstypen are always present, the
        ''' others depend on options, and Finally makes sure EndUpdate runs even if adding throws.
        ''' </summary>
        Private Sub RefreshListBereiche()
            lstBereich.BeginUpdate()
            Try
                lstBereich.Items.Clear()
                lstBereich.Items.Add(NeuerBereich(ePages.Grunddaten))

                If _App.Optionen.ViewControlSettingsOrte.IsShowAdditionalFields = True Then
                    lstBereich.Items.Add(NeuerBereich(ePages.WeitereDaten))
                End If

                If _App.Optionen.ViewSettings.IsShowGebieteHabitat = True Then
                    lstBereich.Items.Add(NeuerBereich(ePages.Habitatdaten))
                End If

                If _App.Optionen.ViewSettings.IsShowGebieteFFH = True Then
                    lstBereich.Items.Add(NeuerBereich(ePages.FFHMonitoring))
                End If

                lstBereich.Items.Add(NeuerBereich(ePages.Ortstypen))

                If _App.Optionen.ViewSettings.IsShowGebieteRegionen = True Then
                    lstBereich.Items.Add(NeuerBereich(ePages.Regionen))
                End If

                If _App.Optionen.ViewSettings.IsShowGebieteTimeLine = True Then
                    lstBereich.Items.Add(NeuerBereich(ePages.TimeLine))
                End If

                If _App.Optionen.ViewSettings.IsShowGebieteGefaehrdungKonfliktMassnahme = True Then
                    lstBereich.Items.Add(NeuerBereich(ePages.Gefaehrdungen))
                    lstBereich.Items.Add(NeuerBereich(ePages.Konflikte))
                    lstBereich.Items.Add(NeuerBereich(ePages.Massnahmen))
                End If

                If _App.Optionen.ViewSettings.IsShowGebieteShapeData = True Then
                    lstBereich.Items.Add(NeuerBereich(ePages.ShapeData))
                End If
            Finally
                lstBereich.EndUpdate()
            End Try

            RefreshListBereicheText()
        End Sub

        ''' <summary>
        ''' The page is stored in Tag as an Integer, which CInt reads back when entries are matched.
        ''' </summary>
        Private Function NeuerBereich(nSeite As ePages) As ListItem
            Dim ict = New ListItem
            ict.ShortText = GetButtonText(nSeite)
            ict.Tag = CInt(nSeite)

            Return ict
        End Function

#End Region

    End Class

End Namespace
