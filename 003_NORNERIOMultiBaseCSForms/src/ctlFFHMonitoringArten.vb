' Hosts a four-page FFH monitoring workspace (observations, ratings, analyses, summary) in a
' Krypton navigator and keeps its child controls in step. Setting Application passes the
' application object to every child control and then runs InitControl once, which builds the
' navigator and selects the ratings page. A shared selector control owns place, year, species and
' observer. Its changes go through RefreshControl, which copies them into the observation or
' rating control and reloads only when a value differs. Events from the child controls open reused
' dialogs (new observations, place editing, map, column choice) or are re-raised to the host, and
' public wrappers let the host store, export, print or edit on the ratings page.
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components


Public Class ctlFFHMonitoringArten

    ''' <summary>
    ''' Values 1 to 4 become navigator indexes 0 to 3 through value - 1 in the SelectedPage setter,
    ''' so their order must match the order in which InitControl adds the pages. NoPage is only the
    ''' starting state before InitControl runs.
    ''' </summary>
    Public Enum ePages_FFHMonitoring
        NoPage = 0
        Beobachtungen = 1
        Bewertungen = 2
        Auswertungen = 3
        Zusammenfassung = 4
    End Enum

    ''' <summary>
    ''' These dialogs and the export object are created on first use and then reused. WithEvents
    ''' lets this control handle their events, such as the column dialog's apply button and the
    ''' export's wait bar.
    ''' </summary>
    Private WithEvents _Map As UserControls.clsMap = Nothing
    Private WithEvents _EditOrt As frmEditOrt = Nothing
    Private WithEvents _ColSelection As UserControls.frmColumnSelection = Nothing
    Private WithEvents _Export As Interfaces.clsExport
    ''' <summary>
    ''' Shared by both add-observation handlers, which overwrite most of the same properties before
    ''' each ShowDialog.
    ''' </summary>
    Private _AddBeobachtung As frmAddFFHBeobachtung = Nothing


    Public Event ShowEingabe(GUID_Daten As String)
    Public Event BewertungenLoaded()
    ''' <summary>
    ''' Raised only by LoadFFHData, and only when the place's BfN code maps to a federal state value
    ''' greater than zero.
    ''' </summary>
    Public Event SetBundesland(Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)

    ''' <summary>
    ''' Forwarded unchanged from the export object's own wait bar events.
    ''' </summary>
    Public Event ShowWaitBar(sText As String)
    Public Event CloseWaitBar()

    ''' <summary>
    ''' Mirrors the navigator selection and is what RefreshControl, HeaderText and the
    ''' page-restricted public actions check.
    ''' </summary>
    Private _SelectedPage As ePages_FFHMonitoring = ePages_FFHMonitoring.NoPage
    ''' <summary>
    ''' Set at the end of InitControl, so assigning Application a second time does not add the
    ''' navigator pages again.
    ''' </summary>
    Private _IsInit As Boolean = False
    Private _App As BaseClasses.clsApplication

#Region "Metohden"

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' The navigation and store flags are read straight from the selector and ratings controls;
    ''' this control keeps no copy.
    ''' </summary>
    Public ReadOnly Property CanNavigatePrev As Boolean
        Get
            Return FfH_Selector.CanNavigatePrev
        End Get
    End Property

    Public ReadOnly Property CanNavigateNext As Boolean
        Get
            Return FfH_Selector.CanNavigateNext
        End Get
    End Property

    Public ReadOnly Property CanStore As Boolean
        Get
            Return FfH_Bewertungen.CanStore
        End Get
    End Property

    Public ReadOnly Property CanShowOtherData As Boolean
        Get
            Return FfH_Bewertungen.CanShowOtherData
        End Get
    End Property


    ''' <summary>
    ''' The setter updates the navigator index, then the field, then refreshes, and raises
    ''' BewertungenLoaded on every assignment, whatever the page.
    ''' </summary>
    Public Property SelectedPage As ePages_FFHMonitoring
        Get
            Return _SelectedPage
        End Get
        Set(value As ePages_FFHMonitoring)
            ' Example: Bewertungen (2) selects index 1, which is PageBewertungen, the second page
            ' added in InitControl. Changing the index can fire Navigator_SelectedPageChanged,
            ' which assigns this property again for the matching page.
            Navigator.SelectedIndex = value - 1
            _SelectedPage = value
            RefreshControl()
            RaiseEvent BewertungenLoaded()
        End Set
    End Property


    ''' <summary>
    ''' A Nothing value is ignored, so an application object that is already set stays in place. All
    ''' seven child controls get the object before InitControl, because InitControl loads its icons
    ''' through _App and RefreshControl does nothing while _App is Nothing.
    ''' </summary>
    Public Property Application As BaseClasses.clsApplication
        Set(value As BaseClasses.clsApplication)
            If value Is Nothing Then Exit Property

            _App = value
            FfH_Bewertungen.Application = _App
            FfH_Selector.Application = _App
            FFH_Beobachtungen.Application = _App
            FfH_Analysis_Selector.Application = _App
            CtlFFHAnalysis.Application = _App
            FfH_Summary.Application = _App
            FfH_Summary_Selector.Application = _App
            InitControl()
        End Set
        Get
            Return _App
        End Get
    End Property

    ''' <summary>
    ''' These display and write-protection flags pass straight through to the ratings control; this
    ''' control stores none of them.
    ''' </summary>
    Public Property IsShowOrtsdaten As Boolean
        Set(value As Boolean)
            FfH_Bewertungen.IsShowOrtsdaten = value
        End Set
        Get
            Return FfH_Bewertungen.IsShowOrtsdaten
        End Get
    End Property

    Public Property IsShowParameterInfos As Boolean
        Set(value As Boolean)
            FfH_Bewertungen.IsShowParameterInfos = value
        End Set
        Get
            Return FfH_Bewertungen.IsShowParameterInfos
        End Get
    End Property

    Public Property IsShowEmptyParameters As Boolean
        Set(value As Boolean)
            FfH_Bewertungen.IsShowEmptyParameters = value
        End Set
        Get
            Return FfH_Bewertungen.IsShowEmptyParameters
        End Get
    End Property

    Public Property IsShowZusatzinfos As Boolean
        Set(value As Boolean)
            FfH_Bewertungen.IsShowZusatzinfos = value
        End Set
        Get
            Return FfH_Bewertungen.IsShowZusatzinfos
        End Get
    End Property

    Public Property IsWriteProtected As Boolean
        Set(value As Boolean)
            FfH_Bewertungen.IsWriteProtected = value
        End Set
        Get
            Return FfH_Bewertungen.IsWriteProtected
        End Get
    End Property

    Public Property IsShowGesamtbewertungen As Boolean
        Set(value As Boolean)
            FfH_Bewertungen.IsShowGesamtbewertungen = value
        End Set
        Get
            Return FfH_Bewertungen.IsShowGesamtbewertungen
        End Get
    End Property


#End Region


    ''' <summary>
    ''' Needs _App to be set, since the icon loading dereferences _App.NetObjects. The four panels
    ''' are docked to fill the same area, and RefreshControl keeps only one of them visible. The
    ''' pages are added in the order observations, ratings, analysis, summary, which fixes the
    ''' indexes 0 to 3 used by Navigator_SelectedPageChanged.
    ''' </summary>
    Public Sub InitControl()
        If _IsInit = True Then Exit Sub

        Panel_Auswertungen.Dock = DockStyle.Fill
        Panel_Beobachtungen.Dock = DockStyle.Fill
        Panel_Bewertungen.Dock = DockStyle.Fill
        Panel_Zusammenfassung.Dock = DockStyle.Fill


        With Navigator
            .Pages.AddRange(New ComponentFactory.Krypton.Navigator.KryptonPage() {Me.PageBeobachtungen, Me.PageBewertungen, Me.PageAnalysis, Me.PageSummary})
            ' Index 3 (summary) is only a first value. The end of this method switches to the
            ' ratings page through SelectedPage, so that switch runs the normal refresh path.
            .SelectedIndex = 3
            .NavigatorMode = ComponentFactory.Krypton.Navigator.NavigatorMode.OutlookFull
            .AllowPageReorder = False
            .AllowTabFocus = False
            .AllowTabSelect = True
            .Outlook.ShowDropDownButton = False
            .Outlook.HeaderSecondaryVisible = ComponentFactory.Krypton.Toolkit.InheritBool.False
            .Header.HeaderVisiblePrimary = False
            .Header.HeaderVisibleSecondary = False
            .Dock = DockStyle.Fill
        End With

        ' Each page shows one icon, rendered at 26 by 26 with a 5,5 offset, and the same image is
        ' used for the large, medium and small sizes.
        PageBeobachtungen.ImageLarge = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Beobachtung, 26, 26, New Point(5, 5))
        PageBeobachtungen.ImageMedium = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Beobachtung, 26, 26, New Point(5, 5))
        PageBeobachtungen.ImageSmall = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Beobachtung, 26, 26, New Point(5, 5))

        'Bewertungen
        PageBewertungen.ImageLarge = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Wolf, 26, 26, New Point(5, 5))
        PageBewertungen.ImageMedium = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Wolf, 26, 26, New Point(5, 5))
        PageBewertungen.ImageSmall = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Wolf, 26, 26, New Point(5, 5))

        'Analyse
        PageAnalysis.ImageLarge = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Liste, 26, 26, New Point(5, 5))
        PageAnalysis.ImageMedium = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Liste, 26, 26, New Point(5, 5))
        PageAnalysis.ImageSmall = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Liste, 26, 26, New Point(5, 5))

        'Zusammenfassung
        PageSummary.ImageLarge = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Summe, 26, 26, New Point(5, 5))
        PageSummary.ImageMedium = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Summe, 26, 26, New Point(5, 5))
        PageSummary.ImageSmall = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Summe, 26, 26, New Point(5, 5))


        ' Selecting through the property rather than the navigator also runs RefreshControl and
        ' raises BewertungenLoaded. _IsInit is set only after this line, so a failure here lets a
        ' later call run the setup again.
        SelectedPage = ePages_FFHMonitoring.Bewertungen

        _IsInit = True
    End Sub

    ''' <summary>
    ''' Shows only the panel for the current page, then copies the selector values into that page's
    ''' control. A caller passing True forces a reload. Otherwise ReloadData turns True when any
    ''' copied value differs, so one reload covers several changed values. The summary page only
    ''' gets its panel toggled here.
    ''' </summary>
    Public Sub RefreshControl(Optional ReloadData As Boolean = False)
        Dim sGUID_Ort As String = ""

        If _App Is Nothing Then Exit Sub

        ' For pages 1 to 4 exactly one panel is visible; for NoPage all four are hidden.
        Panel_Auswertungen.Visible = SelectedPage = ePages_FFHMonitoring.Auswertungen
        Panel_Beobachtungen.Visible = SelectedPage = ePages_FFHMonitoring.Beobachtungen
        Panel_Bewertungen.Visible = SelectedPage = ePages_FFHMonitoring.Bewertungen
        Panel_Zusammenfassung.Visible = SelectedPage = ePages_FFHMonitoring.Zusammenfassung

        Select Case SelectedPage
            Case ePages_FFHMonitoring.Bewertungen
                ' The sub-area overrides the study area. With study area A and sub-area B the
                ' place is B; with A and an empty sub-area it is A; with both empty it stays "".
                If FfH_Selector.GUID_Ort_UG.Trim <> "" Then sGUID_Ort = FfH_Selector.GUID_Ort_UG.Trim
                If FfH_Selector.GUID_Ort_TG.Trim <> "" Then sGUID_Ort = FfH_Selector.GUID_Ort_TG.Trim

                ' The place is compared with GUID_Equal rather than a plain string comparison
                ' before it is marked for reload.
                If Not clsGlobalFunctions.GUID_Equal(sGUID_Ort, FfH_Bewertungen.GUID_Ort) Then
                    FfH_Bewertungen.GUID_Ort = sGUID_Ort
                    ReloadData = True
                End If

                ' With no sub-area chosen, the selector's sub-area selection is cleared as well.
                If FfH_Selector.GUID_Ort_TG.Trim = "" Then
                    'Keine Auswahl
                    FfH_Selector.ClearSelectionTeilgebiete()
                End If

                If Not FfH_Selector.Jahr = FfH_Bewertungen.Jahr Then
                    FfH_Bewertungen.Jahr = FfH_Selector.Jahr
                    ReloadData = True
                End If

                If Not FfH_Selector.ID_Art = FfH_Bewertungen.ID_Art Then
                    FfH_Bewertungen.ID_Art = FfH_Selector.ID_Art
                    ReloadData = True
                End If

                ' The reload happens once, after place, year and species have all been assigned,
                ' so it loads with the combined new filter.
                If ReloadData = True Then FfH_Bewertungen.ReloadData()
                ' After loading, the observer flows the other way, from the ratings control back
                ' into the selector.
                If Not clsGlobalFunctions.GUID_Equal(FfH_Bewertungen.GUID_Beobachter, FfH_Selector.GUID_Beobachter) Then FfH_Selector.GUID_Beobachter = FfH_Bewertungen.GUID_Beobachter

            ' The observations page is filtered by the study area only; a chosen sub-area is
            ' ignored here.
            Case ePages_FFHMonitoring.Beobachtungen
                If FfH_Selector.GUID_Ort_UG.Trim <> "" Then sGUID_Ort = FfH_Selector.GUID_Ort_UG.Trim
                If Not clsGlobalFunctions.GUID_Equal(sGUID_Ort, FFH_Beobachtungen.GUID_Ort_UG) Then
                    FFH_Beobachtungen.GUID_Ort_UG = sGUID_Ort
                    ReloadData = True
                End If

                If Not FfH_Selector.Jahr = FFH_Beobachtungen.Jahr Then
                    FFH_Beobachtungen.Jahr = FfH_Selector.Jahr
                    ReloadData = True
                End If

                If Not FfH_Selector.ID_Art = FFH_Beobachtungen.ID_Art Then
                    FFH_Beobachtungen.ID_Art = FfH_Selector.ID_Art
                    ReloadData = True
                End If

                ' RefreshList always runs; ReloadData only decides whether the list reloads its
                ' data.
                If Not FFH_Beobachtungen Is Nothing Then FFH_Beobachtungen.RefreshList(ReloadData)

            ' The analysis page only redisplays the selector's parameters here; the analyses
            ' themselves run through FfH_Analysis_Selector_DoTool.
            Case ePages_FFHMonitoring.Auswertungen
                FfH_Analysis_Selector.DisplayParameter()
        End Select
    End Sub

#Region "ColumnSelector"
    ''' <summary>
    ''' Builds the column dialog for the observation list. The saved choice is a "|"-separated list
    ''' of field names stored under the app title, "UserControls.FFH_Beobachtungen" and "Columns".
    ''' When nothing is saved, the standard fields joined the same way are the default. Applying the
    ''' choice is handled through the dialog's ApplyButtonClick event by ApplyColSelection.
    ''' </summary>
    Private Sub ShowColumnSelector()
        Dim FormSettings As New Standard.BaseClasses.clsRegistry
        Dim sPfad As String
        Dim sTemp() As String
        Dim blnChecked As Boolean
        Dim sDefault As String

        Cursor = Cursors.WaitCursor
        Refresh()

        If _ColSelection Is Nothing Then _ColSelection = New UserControls.frmColumnSelection
        ' ClearTypes runs before the type is added again, so each opening is built from the
        ' current field lists.
        _ColSelection.ClearTypes()

        Dim oBeobachtungen As New clsBeobachtungen(_App)
        oBeobachtungen.DatasetTyp = clsBeobachtungen.eDatasetTyp.tblDatenFFHMonitoring

        Dim sSB As New Text.StringBuilder
        For Each Value As String In oBeobachtungen.StdFields
            ' The first value is written without a separator. Example: standard fields "Art" and
            ' "Datum" give "Art|Datum".
            If sSB.ToString = "" Then
                sSB.Append(Value.ToString.Trim)
            Else
                sSB.Append("|" & Value.ToString.Trim)
            End If
        Next

        sDefault = sSB.ToString

        sPfad = FormSettings.Get34uFormSetting(Application.Version.AppTitle, "UserControls.FFH_Beobachtungen", "Columns", sDefault)
        sTemp = sPfad.Split("|"c)

        With _ColSelection
            .AddType("FFH_Beobachtungen", Nothing)

            For Each Value As String In oBeobachtungen.AllFields
                ' Blank field names get no entry in the dialog.
                If Value.Trim = "" Then Continue For
                blnChecked = False

                ' The match is case-insensitive and trimmed: a saved "datum" checks the field "
                ' Datum".
                For Each Item In sTemp
                    If Item.ToLower.Trim = Value.ToLower.Trim Then
                        blnChecked = True
                        Exit For
                    End If
                Next
                .AddTypeColumn("FFH_Beobachtungen", Value.ToString.Trim, Value.ToString.Trim, blnChecked)
            Next

        End With

        With _ColSelection
            .FillTypes()
            .SelectedType = "FFH_Beobachtungen"
        End With

        Cursor = Cursors.Default

        ' The dialog is modal, so this method returns only after it closes; the cursor is reset
        ' again afterwards.
        _ColSelection.ShowDialog()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Joins the checked columns with "|", the same format ShowColumnSelector reads, saves them
    ''' under the same keys, and reloads the observation list so the new columns take effect.
    ''' </summary>
    Private Sub ApplyColSelection()
        Dim FormSettings As New Standard.BaseClasses.clsRegistry
        Dim CheckedItems As List(Of String)
        Dim s As String
        Dim sSB As New Text.StringBuilder

        CheckedItems = _ColSelection.CheckedItems(True)

        For Each Value In CheckedItems
            If sSB.ToString = "" Then
                sSB.Append(Value.ToString.Trim)
            Else
                sSB.Append("|" & Value.ToString.Trim)
            End If
        Next

        s = sSB.ToString

        FormSettings.Save34uFormSetting(Application.Version.AppTitle, "UserControls.FFH_Beobachtungen", "Columns", s)

        FFH_Beobachtungen.RefreshList(True)
    End Sub
#End Region

    ''' <summary>
    ''' Runs RefreshControl without a forced reload, so only values that actually changed cause a
    ''' reload.
    ''' </summary>
    Private Sub FfH_Selector_SelectionChanged() Handles FfH_Selector.SelectionChanged
        Me.RefreshControl()
    End Sub

    ''' <summary>
    ''' Side observation: species 0, the category passed in by the ratings control, coordinates
    ''' only, not a negative record and not marked as unmapped. The observer comes from the
    ''' selector.
    ''' </summary>
    Private Sub FfH_Bewertungen_AddBeibeobachtung(GUID_Ort As String, ID_Kategorie As Integer) Handles FfH_Bewertungen.AddBeibeobachtung
        If _AddBeobachtung Is Nothing Then _AddBeobachtung = New frmAddFFHBeobachtung(_App)

        With _AddBeobachtung
            .ID_Art = 0
            .ID_Kategorie = ID_Kategorie
            .GUID_Ort = GUID_Ort
            .UseOnlyCoordinates = True
            ' A fixed source GUID, different from the one set in
            ' FfH_Bewertungen_AddFFHBeobachtung.
            .GUID_Datenbankherkunft = "{51E6A9E7-2EA6-4BF1-B10A-1EF7900C5AD4}"
            .GUID_Beobachter = FfH_Selector.GUID_Beobachter
            .IsNegativnachweis = False
            .IsNichtKartiert = False
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' FFH observation: the species comes from the ratings control and the two flags come from the
    ''' event. The wait cursor stays on until the modal dialog closes.
    ''' </summary>
    Private Sub FfH_Bewertungen_AddFFHBeobachtung(GUID_Ort As String, IsNegativnachweis As Boolean, IsNichtKartiert As Boolean) Handles FfH_Bewertungen.AddFFHBeobachtung
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        If _AddBeobachtung Is Nothing Then _AddBeobachtung = New frmAddFFHBeobachtung(_App)

        With _AddBeobachtung
            .ID_Art = FfH_Bewertungen.ID_Art
            .GUID_Ort = GUID_Ort
            .UseOnlyCoordinates = False
            .GUID_Datenbankherkunft = "{D794C535-0683-41AC-9D8B-5CB0D41686B0}"
            .GUID_Beobachter = FfH_Selector.GUID_Beobachter
            .IsNegativnachweis = IsNegativnachweis
            .IsNichtKartiert = IsNichtKartiert
            .ShowDialog()
        End With

        UseWaitCursor = False
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' When the ratings control has loaded, its observer and edit permission are copied into the
    ''' selector, and the event is re-raised to the host.
    ''' </summary>
    Private Sub FfH_Bewertungen_BewertungenLoaded() Handles FfH_Bewertungen.BewertungenLoaded
        If Not clsGlobalFunctions.GUID_Equal(FfH_Selector.GUID_Beobachter, FfH_Bewertungen.GUID_Beobachter) Then FfH_Selector.GUID_Beobachter = FfH_Bewertungen.GUID_Beobachter
        FfH_Selector.CanEdit = FfH_Bewertungen.CanEdit
        RaiseEvent BewertungenLoaded()
    End Sub

    ''' <summary>
    ''' Asks for a name for a new sub-area. On cancel or a blank name nothing is created. Otherwise
    ''' a new place is created with the current study area as parent and place type 13, then stored.
    ''' On success it is opened in the place editor, and afterwards the selector's sub-area list and
    ''' the ratings control's place data are refreshed.
    ''' </summary>
    Private Sub FfH_Selector_AddTeilgebiet() Handles FfH_Selector.AddTeilgebiet
        Dim oOrt As clsOrt
        Dim frm As New Standard.Components.Forms.frmInputExt
        Dim sTemp As String = ""

        With frm
            .Text = _App.Version.AppTitle
            .Caption = "Bitte geben Sie die Ortsbezeichnung für das neue Teilgebiet an:"
            .HeaderText = "Neues Teilgebiet hinzufügen"
            .Height = 175
            .Width = 500
            .IsMultiLine = False
            .IsReadOnly = False
            .IsShowCaption = True
            .IsShowHeader = True
        End With

        Dim dlgResult As DialogResult = frm.ShowDialog(Me)
        If dlgResult = Windows.Forms.DialogResult.OK Then sTemp = frm.Value
        ' The value is read before Dispose, and only when the dialog returned OK.
        frm.Dispose()

        If dlgResult = Windows.Forms.DialogResult.OK Then
            If sTemp.Trim = "" Then Exit Sub

            'Das neue Teilgebiet anlegen und speichern
            oOrt = New clsOrt(_App, "")

            With oOrt
                .Ortsbezeichnung = sTemp.Trim
                .GUID_Parent = FfH_Selector.GUID_Ort_UG
                .Mapping_ID_Ortstyp_Add(13)
            End With

            If oOrt.Store() = False Then
                _App.ShowMsgBox_Error("Das neue Teilgebiet konnte nicht angelegt werden.")
            Else
                If _EditOrt Is Nothing Then
                    _EditOrt = New frmEditOrt(_App)
                Else
                    ' A reused editor has its previous GUID cleared before it is handed the new
                    ' place object.
                    _EditOrt.GUID_Ort = ""
                End If

                With _EditOrt
                    .Ort = oOrt
                    .ShowDialog()
                End With

                ' The refresh runs however the editor dialog was closed, because the sub-area is
                ' already stored at this point.
                FfH_Selector.RefreshTeilgebiete()
                FfH_Bewertungen.RefreshData_Ort()
            End If
        End If

    End Sub

    ''' <summary>
    ''' These wrappers delegate to the ratings control; Store reloads by default.
    ''' </summary>
    Public Sub FFH_Bewertungen_Store(Optional ReloadData As Boolean = True)
        FfH_Bewertungen.Store(ReloadData)
    End Sub

    Public Sub FFH_Bewertungen_Cancel()
        FfH_Bewertungen.Cancel()
    End Sub

    Public Sub FFH_Bewertungen_CopyBewertungen()
        FfH_Bewertungen.CopyBewertungen()
    End Sub

    Public Sub FFH_Bewertungen_ShowOtherData()
        FfH_Bewertungen.ShowOtherData()
    End Sub

    ''' <summary>
    ''' Runs only on the ratings page, and stores with reload first so the export reads the saved
    ''' state. The study area must carry place type 12 and have a BfN site ID from tblGeometrie. The
    ''' suggested file name is "&lt;today&gt;_&lt;period end year&gt;_&lt;site&gt;.xml".
    ''' </summary>
    Public Sub ExportXML()
        Dim sFileName As String = ""
        Dim sSite As String = ""
        Dim sSpecies As String = ""
        Dim iJahr As Integer = 0

        If SelectedPage <> ePages_FFHMonitoring.Bewertungen Then Exit Sub

        FfH_Bewertungen.Store(True)

        If _App.NetObjects.Functions.Ortstyp_Contains(FfH_Bewertungen.GUID_Ort_UG, _App, 12.ToString) = False Then
            _App.ShowMsgBox_Error("Der ausgewählte Ort ist kein FFH-Monitoring Untersuchungsgebiet.")
            Exit Sub
        End If

        ' NZ turns a missing or null value into "", which the empty check below rejects after
        ' normalisation through GetFFHIDOrtBfN.
        sSite = (clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Ort_FFH_BFN", "tblGeometrie", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(FfH_Bewertungen.GUID_Ort_UG, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "")).ToString

        sSite = _App.NetObjects.Functions.GetFFHIDOrtBfN(sSite)

        sSpecies = (clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "BfN_Code", "tblArten", "ID_Art=" & FfH_Bewertungen.ID_Art, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "")).ToString


        iJahr = FfH_Bewertungen.Jahr

        ' The period end year is used only in the file name; the export properties below get the
        ' unconverted FfH_Bewertungen.Jahr.
        iJahr = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(iJahr)

        If sSite.Trim = "" Then
            _App.ShowMsgBox_Error("Für den ausgewählten Ort ist keine ID-Ort (BfN) vergeben.")
            Exit Sub
        End If

        sFileName = Now.ToString("yyyy-MM-dd") & "_" & iJahr & "_" & sSite.Trim & ".xml"
        ' An empty result from the save dialog ends the export without writing anything.
        sFileName = Application.ShowSaveFileDialog("Monitoring-Daten exportieren", "Forms.ctlFFHMonitoringArten", "LastSaveFFHXMLArten", "XML-Dateien (*.xml)|*.xml", 1, ".xml", sFileName)
        If sFileName.Trim = "" Then Exit Sub

        ' The export object is reused. ShowProgress is off, and its wait bar events are forwarded
        ' to the host instead.
        If _Export Is Nothing Then _Export = New Interfaces.clsExport

        With _Export
            .Application = Application
            .Type = BaseClasses.clsEnums.eExportTypes.XML_BFN_Monitoring_Arten
            .ShowProgress = False
            .FileName = sFileName
            .Properties_Export_XML_Monitoring_Art.ID_Art = FfH_Bewertungen.ID_Art
            .Properties_Export_XML_Monitoring_Art.GUID_Ort = FfH_Bewertungen.GUID_Ort_UG
            .Properties_Export_XML_Monitoring_Art.Jahr = FfH_Bewertungen.Jahr
            .Properties_Export_XML_Monitoring_Art.IsTestExport = False
            .StartExport("", False)
        End With
    End Sub

    Public Sub ShowRegistrationForm()
        If SelectedPage <> ePages_FFHMonitoring.Bewertungen Then Exit Sub
        FfH_Bewertungen.ShowRegistrationForm()
    End Sub

    ''' <summary>
    ''' Stores with reload before building the PDF so the PDF reflects the current input.
    ''' </summary>
    Public Sub ShowPDF()
        If SelectedPage <> ePages_FFHMonitoring.Bewertungen Then Exit Sub
        FfH_Bewertungen.Store(True)
        FfH_Bewertungen.ShowFFHPDF()
    End Sub

    ''' <summary>
    ''' On the observation and rating pages the header shows the species from the ratings control,
    ''' even on the observation page. An ID of 0 and all other pages give "Arten".
    ''' </summary>
    Public Function HeaderText() As String
        Select Case SelectedPage
            Case ePages_FFHMonitoring.Beobachtungen
                If FfH_Bewertungen.ID_Art = 0 Then Return "Arten"
                Return _App.NetObjects.ArtData.ArtData(FfH_Bewertungen.ID_Art).DisplayText

            Case ePages_FFHMonitoring.Bewertungen
                If FfH_Bewertungen.ID_Art = 0 Then Return "Arten"
                Return _App.NetObjects.ArtData.ArtData(FfH_Bewertungen.ID_Art).DisplayText
        End Select

        Return "Arten"
    End Function

    ''' <summary>
    ''' Gives the place name, with the BfN ID in brackets when the ID is set and differs from the
    ''' name ignoring case. Example: name "Aue" and ID "X1" give "Aue (X1)"; name "x1" and ID "X1"
    ''' give "x1".
    ''' </summary>
    Public Function HeaderAdditionalText() As String
        Select Case SelectedPage
            Case ePages_FFHMonitoring.Beobachtungen, ePages_FFHMonitoring.Bewertungen
                If FfH_Bewertungen.Ort Is Nothing Then Return ""
                If FfH_Bewertungen.Ort.Ortsbezeichnung.Trim.ToUpper() <> FfH_Bewertungen.Ort.ID_Ort_FFH_BfN.Trim.ToUpper Then
                    If FfH_Bewertungen.Ort.ID_Ort_FFH_BfN.Trim = "" Then
                        Return FfH_Bewertungen.Ort.Ortsbezeichnung.Trim()
                    Else
                        Return FfH_Bewertungen.Ort.Ortsbezeichnung.Trim() & " (" & FfH_Bewertungen.Ort.ID_Ort_FFH_BfN.Trim() & ")"
                    End If
                Else
                    Return FfH_Bewertungen.Ort.Ortsbezeichnung.Trim()
                End If
        End Select

        Return ""
    End Function


#Region "Ort bearbeiten"
    ''' <summary>
    ''' The public version works only on the ratings page. The private overload is also used by the
    ''' ratings control's EditOrt event. The ratings control's place data is refreshed only when the
    ''' editor returns OK.
    ''' </summary>
    Public Sub EditOrt()
        If SelectedPage <> ePages_FFHMonitoring.Bewertungen Then Exit Sub
        EditOrt(FfH_Bewertungen.Ort)
    End Sub

    Private Sub EditOrt(ByVal Ort As clsOrt)
        If Ort Is Nothing Then Exit Sub

        Cursor = Cursors.WaitCursor
        UseWaitCursor = True

        If _EditOrt Is Nothing Then
            ' On first use the GUID goes to the constructor; a reused editor gets it through
            ' GUID_Ort.
            _EditOrt = New frmEditOrt(_App, Ort.GUID_Ort)
        Else
            _EditOrt.GUID_Ort = Ort.GUID_Ort
        End If

        With _EditOrt
            If .ShowDialog() = DialogResult.OK Then
                FfH_Bewertungen.RefreshData_Ort()
            End If
        End With

        UseWaitCursor = False
        Cursor = Cursors.Default
    End Sub

    Private Sub FfH_Bewertungen_EditOrt(Ort As clsOrt) Handles FfH_Bewertungen.EditOrt
        EditOrt(Ort)
    End Sub
#End Region


#Region "Karte anzeigen"
    ''' <summary>
    ''' The public version works only on the ratings page. The private overload reuses one read-only
    ''' map, clears all four geometry types, places a point in EPSG 4326 and adds the place geometry
    ''' before showing the map modally.
    ''' </summary>
    Public Sub ShowInMap()
        If SelectedPage <> ePages_FFHMonitoring.Bewertungen Then Exit Sub
        ShowInMap(FfH_Bewertungen.Ort)
    End Sub

    Private Sub ShowInMap(ByVal Ort As clsOrt)
        If Ort Is Nothing Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        'Map einblenden 
        'Wenn noch nicht geladen, Laden. 
        'Wenn bereits geladen nur Fokusierung
        If _Map Is Nothing Then
            _Map = New UserControls.clsMap
        End If

        'map anzeigen
        With _Map
            .Application = Application
            .Result_RasterValueLength = 5 'Layerbenennnung mit 5 Koordinaten (Fauna - Checkmapping) 
            .AllowEdit = False

            .ClearGeometries(UserControls.clsMap.eGeometrieTypes.Fundpunkt)
            .ClearGeometries(UserControls.clsMap.eGeometrieTypes.Points)
            .ClearGeometries(UserControls.clsMap.eGeometrieTypes.Lines)
            .ClearGeometries(UserControls.clsMap.eGeometrieTypes.Polygons)

            ' A coordinate of exactly 0,0 is treated as no point, so only the stored geometry is
            ' shown.
            If Ort.xWGS84 <> 0 OrElse Ort.yWGS84 <> 0 Then
                .SetFundpunkt(Ort.xWGS84, Ort.yWGS84, 4326)
            End If

            If Not Ort.Geometry Is Nothing Then
                .AddGeometrie(Ort.Geometry)
            End If

            ' The cursor is reset before the modal map opens, because ShowDialog blocks until the
            ' map closes.
            Windows.Forms.Cursor.Current = Cursors.Default
            .ShowDialog()
        End With

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub FfH_Bewertungen_ShowInMap(Ort As clsOrt) Handles FfH_Bewertungen.ShowInMap
        ShowInMap(Ort)
    End Sub
#End Region


#Region "Summary"
    ''' <summary>
    ''' Copies species, year and mode from the summary selector and runs the summary.
    ''' </summary>
    Private Sub FfH_Summary_Selector_DoSummary() Handles FfH_Summary_Selector.DoSummary
        With FfH_Summary
            .ID_Art = FfH_Summary_Selector.ID_Art
            .Jahr = FfH_Summary_Selector.Jahr
            .Mode = FfH_Summary_Selector.Mode
            .DoSummary()
        End With
    End Sub
#End Region

#Region "Analysis"
    ''' <summary>
    ''' Copies every selector setting into the analysis control, then dispatches on the selector's
    ''' SelectedTool rather than the Tool argument. CancelRequested is reset so an earlier cancel
    ''' does not stop the new run. Tools without a case here do nothing.
    ''' </summary>
    Private Sub FfH_Analysis_Selector_DoTool(Tool As BaseClasses.clsEnums.eFFHAnalysisTool) Handles FfH_Analysis_Selector.DoTool

        With Me.CtlFFHAnalysis

            .Mode = FfH_Analysis_Selector.Mode
            .GUID_Ort = FfH_Analysis_Selector.GUID_Ort
            .IsUsePartPlaces = FfH_Analysis_Selector.IsUsePartPlaces
            .IsUseRatings_Year = FfH_Analysis_Selector.IsUseRatingYear
            .IsUseCRatings = FfH_Analysis_Selector.IsUseCRatings
            .IsUseUGBewertungen = FfH_Analysis_Selector.IsUseUGBewertungen
            .IsUseTGInfos = FfH_Analysis_Selector.IsUseTGInfos
            .IsUseAnzahl = FfH_Analysis_Selector.IsUseAnzahl
            .TableModus = FfH_Analysis_Selector.TableModus
            .SanKeyMode = FfH_Analysis_Selector.SanKeyMode

            .EPSG = FfH_Analysis_Selector.EPSG
            .EndJahr = FfH_Analysis_Selector.Endjahr
            .StartJahr = FfH_Analysis_Selector.Startjahr
            .Jahr = FfH_Analysis_Selector.Jahr
            .ID_Art = FfH_Analysis_Selector.ID_Art
            .ID_Artengruppe = FfH_Analysis_Selector.ID_Artengruppe
            .ID_SpezielleGruppe = FfH_Analysis_Selector.ID_SpezielleGruppe
            .BioGeoReg = FfH_Analysis_Selector.BioGeoReg
            .Bundesland = FfH_Analysis_Selector.Bundesland
            .Ratings = FfH_Analysis_Selector.Ratings
            .Orte = FfH_Analysis_Selector.Orte
            .CancelRequested = False

            Select Case FfH_Analysis_Selector.SelectedTool
                Case BaseClasses.clsEnums.eFFHAnalysisTool.Anzahl_UG_Flächen
                    .DoTool_Anzahl_UG_Flaechen()
                Case BaseClasses.clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum
                    .DoTool_Art_Jahr_Zeitraum()
                Case BaseClasses.clsEnums.eFFHAnalysisTool.Bestandsentwicklung
                    .DoTool_Bestandsentwicklung()
                Case BaseClasses.clsEnums.eFFHAnalysisTool.Datenausgabe
                    ' Data output runs only for the observation and rating table modes; any other
                    ' mode does nothing.
                    Select Case FfH_Analysis_Selector.TableModus
                        Case UserControls.FFH_Analysis_5.eTableModus.Beobachtungen
                            .DoTool_Datenausgabe_Beobachtungen()
                        Case UserControls.FFH_Analysis_5.eTableModus.Bewertungen
                            .DoTool_Datenausgabe_Bewertungen()
                    End Select
                Case BaseClasses.clsEnums.eFFHAnalysisTool.Datenqualität
                    .DoTool_Datenqualitaet()
                Case BaseClasses.clsEnums.eFFHAnalysisTool.Doppelte_Bewertungen
                    .DoTool_Doppelte_Bewertungen()
                Case BaseClasses.clsEnums.eFFHAnalysisTool.Art_Jahr_Details
                    .DoTool_Art_Jahr_Details()
                Case BaseClasses.clsEnums.eFFHAnalysisTool.XML_Export_Errors
                    .DoTool_XML_Erros()
                Case BaseClasses.clsEnums.eFFHAnalysisTool.Sankey_Bewertungen
                    .DoTool_Sankey()
                Case BaseClasses.clsEnums.eFFHAnalysisTool.ABC_Auswertung
                    .DoTool_ABC_Auswertung()


            End Select
        End With

    End Sub

#End Region

#Region "Events FfH_Beobachtungen"
    Private Sub FfH_Beobachtungen_ShowColumnSelector() Handles FFH_Beobachtungen.ShowColumnSelector
        ShowColumnSelector()
    End Sub

#End Region


#Region "Events ColSelection"
    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
        ApplyColSelection()
    End Sub
#End Region

#Region "Events Navigator"
    ''' <summary>
    ''' The selector control is moved to whichever of the first two pages is shown. Controls.Clear
    ''' removes it, along with anything else, from the other page. After SelectedPage is set, the
    ''' page's data is reloaded unconditionally. The analysis and summary pages do not host the
    ''' selector.
    ''' </summary>
    Private Sub Navigator_SelectedPageChanged(sender As Object, e As EventArgs) Handles Navigator.SelectedPageChanged
        If Navigator.SelectedPage Is Nothing Then Exit Sub

        Select Case Navigator.SelectedIndex
            Case 0
                'Beobachtungen
                PageBewertungen.Controls.Clear()
                PageBeobachtungen.Controls.Add(FfH_Selector)
                FfH_Selector.Dock = DockStyle.Fill
                PageBeobachtungen.Refresh()

                SelectedPage = ePages_FFHMonitoring.Beobachtungen
                FFH_Beobachtungen.RefreshList(True)


            Case 1
                'Bewertungen
                PageBeobachtungen.Controls.Clear()
                PageBewertungen.Controls.Add(FfH_Selector)
                FfH_Selector.Dock = DockStyle.Fill
                PageBewertungen.Refresh()

                SelectedPage = ePages_FFHMonitoring.Bewertungen
                FfH_Bewertungen.ReloadData()

                'Anlayse
            Case 2
                SelectedPage = ePages_FFHMonitoring.Auswertungen
                'Zusammenfassung
            Case 3
                SelectedPage = ePages_FFHMonitoring.Zusammenfassung
        End Select
    End Sub
#End Region

    Private Sub FFH_Beobachtungen_ShowEingabe(GUID_Daten As String) Handles FFH_Beobachtungen.ShowEingabe
        RaiseEvent ShowEingabe(GUID_Daten)
    End Sub

    ''' <summary>
    ''' Handles LoadFFHData from both the summary and the analysis control.
    ''' </summary>
    Private Sub FfH_Summary_LoadFFHData(ID_Art As Integer, GUID_Ort As String, Jahr As Integer) Handles FfH_Summary.LoadFFHData, CtlFFHAnalysis.LoadFFHData
        LoadFFHData(ID_Art, GUID_Ort, Jahr)
    End Sub

    ''' <summary>
    ''' Looks up the place's BfN ID (comparing UPPER(GUID_Ort) on SQL Server), derives the federal
    ''' state from it and raises SetBundesland when it is above zero. It then switches to the
    ''' ratings page before pushing species, year and place into the selector. The page switch runs
    ''' Navigator_Selecting, so edits on a ratings page being left are stored first.
    ''' </summary>
    Public Sub LoadFFHData(ID_Art As Integer, GUID_Ort As String, Jahr As Integer)
        Dim sCode As String = ""
        Dim eBundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender

        Select Case Application.Database.DBMS
            Case Standard.BaseClasses.Enums.eDBMS.eSQLServer
                sCode = clsGlobalFunctions.NZ(Application.Database.DLookup("ID_Ort_FFH_BFN", "tblGeometrie", "UPPER(GUID_Ort)=" & clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True)), "").ToString
            Case Else
                sCode = clsGlobalFunctions.NZ(Application.Database.DLookup("ID_Ort_FFH_BFN", "tblGeometrie", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True)), "").ToString
        End Select

        sCode = _App.NetObjects.Functions.GetFFHIDOrtBfN(sCode)

        eBundesland = Application.NetObjects.Functions.GetBundeslandFromFFHCode(sCode)

        If eBundesland > 0 Then RaiseEvent SetBundesland(eBundesland)

        Navigator.SelectedPage = PageBewertungen
        FfH_Selector.SetData(ID_Art, Jahr, GUID_Ort)

    End Sub


    ''' <summary>
    ''' Fires before the navigator leaves the current page. When that page is the ratings page, it
    ''' stores without reloading, so pending edits are saved on every page switch away from it.
    ''' </summary>
    Private Sub Navigator_Selecting(sender As Object, e As ComponentFactory.Krypton.Navigator.KryptonPageCancelEventArgs) Handles Navigator.Selecting
        Dim sPage As String

        If Navigator.SelectedPage Is Nothing Then Exit Sub
        sPage = Navigator.SelectedPage.Name

        Select Case sPage
            Case PageBewertungen.Name
                FFH_Bewertungen_Store(False)
        End Select
    End Sub

    Public Sub RefreshCombos()
        FfH_Selector.RefreshCombos()
    End Sub

    ''' <summary>
    ''' A new observer flows from the selector into the ratings control, the reverse of
    ''' FfH_Bewertungen_BewertungenLoaded.
    ''' </summary>
    Private Sub FfH_Selector_BearbeiterChanged() Handles FfH_Selector.BearbeiterChanged
        FfH_Bewertungen.GUID_Beobachter = FfH_Selector.GUID_Beobachter
    End Sub


#Region "Export"
    ''' <summary>
    ''' Export wait bar events are re-raised unchanged so the host can show progress.
    ''' </summary>
    Private Sub _Export_CloseWaitBar() Handles _Export.CloseWaitBar
        RaiseEvent CloseWaitBar()
    End Sub

    Private Sub _Export_ShowWaitBar(sText As String) Handles _Export.ShowWaitBar
        RaiseEvent ShowWaitBar(sText)
    End Sub
#End Region
End Class
