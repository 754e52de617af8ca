' Hosts three navigator pages, Bewertungen, Auswertungen and Zusammenfassung, and connects each
' page's selector control to the control that does that page's work. Selector choices such as
' place, year, LRT and observer are copied into the worker controls, which then reload data or run
' analyses; the host passes wait-bar, group and Bundesland requests outward through its own
' events. Assigning Application hands the same clsApplication to every child control and then runs
' InitControl once. After that, page changes go through SelectedPage and RefreshControl. Pending
' Bewertungen edits are stored before that page is left, before an XML export and before the PDF
' is shown.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.UserControls

Public Class ctlFFHMonitoringLRT

    ''' <summary>
    ''' Raised each time SelectedPage is assigned, whichever page it is, and again whenever the
    ''' Bewertungen control reports that its data has loaded.
    ''' </summary>
    Public Event BewertungenLoaded()

    ''' <summary>
    ''' The values are one above the navigator's page indices, and both the SelectedPage setter and
    ''' Navigator_SelectedPageChanged rely on that offset.
    ''' </summary>
    Public Enum ePages_FFHLRTMonitoring
        NoPage = 0
        Bewertungen = 1
        Auswertungen = 2
        Zusammenfassung = 3
    End Enum

    ''' <summary>
    ''' Shared by all child controls. It stays Nothing until the Application property receives a
    ''' non-Nothing value, and RefreshControl does nothing while it is Nothing.
    ''' </summary>
    Private _App As clsApplication

    ''' <summary>
    ''' Created on first use and reused afterwards. ShowInMap clears its old geometries before each
    ''' display.
    ''' </summary>
    Private WithEvents _Map As clsMap = Nothing
    ''' <summary>
    ''' A single edit dialog is shared by AddTeilgebiet and EditOrt. Each caller resets GUID_Ort or
    ''' Ort before showing it again.
    ''' </summary>
    Private WithEvents _EditOrt As frmEditOrt = Nothing
    ''' <summary>
    ''' Kept between exports so that its WithEvents wait-bar handlers stay connected to the same
    ''' instance.
    ''' </summary>
    Private WithEvents _Export As Interfaces.clsExport

    Private _SelectedPage As ePages_FFHLRTMonitoring = ePages_FFHLRTMonitoring.NoPage

    ''' <summary>
    ''' Set only at the end of InitControl, so any later call to InitControl returns immediately.
    ''' </summary>
    Private _IsInit As Boolean = False

    Public Event ShowGroup(ByVal GUID_Group As String)

    ''' <summary>
    ''' Raised only with a value above zero, derived in LoadFFHData from the place's BfN ID.
    ''' </summary>
    Public Event SetBundesland(ByVal Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)

    ''' <summary>
    ''' This property and the ones below it delegate directly to a child control, so this control
    ''' keeps no copy of their values.
    ''' </summary>
    Public ReadOnly Property CanNavigatePrev() As Boolean
        Get
            Return FFHLRT_Selector.CanNavigatePrev
        End Get
    End Property

    Public ReadOnly Property CanNavigateNext() As Boolean
        Get
            Return FFHLRT_Selector.CanNavigateNext
        End Get
    End Property

    Public ReadOnly Property CanStore() As Boolean
        Get
            Return FFHLRT_Bewertungen.CanStore
        End Get
    End Property

    Public ReadOnly Property CanShowOtherData As Boolean
        Get
            Return FFHLRT_Bewertungen.CanShowOtherData
        End Get
    End Property

    Public Event ShowWaitBar(ByVal sText As String)
    Public Event CloseWaitBar()

    Public Property SelectedPage() As ePages_FFHLRTMonitoring
        Get
            Return _SelectedPage
        End Get
        Set(ByVal value As ePages_FFHLRTMonitoring)
            ' The page value minus one gives the navigator index; for example, Auswertungen (2)
            ' becomes index 1. NoPage gives -1, and RefreshControl then hides all three panels.
            Navigator.SelectedIndex = CInt(value) - 1
            _SelectedPage = value
            ' RefreshControl reads SelectedPage, so _SelectedPage has to be stored before this
            ' call.
            RefreshControl()

            RaiseEvent BewertungenLoaded()

        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' A Nothing value is ignored and the previous application is kept, so the children
            ' never receive Nothing.
            If value Is Nothing Then Exit Property
            _App = value
            FFHLRT_Selector.Application = _App
            FFHLRT_Analysis_Selector.Application = _App
            FFHLRT_Bewertungen.Application = _App
            FfHLRT_Summary.Application = _App
            FfHLRT_Summary_Selector.Application = _App
            CtlFFHAnalysisLRT.Application = _App
            ' InitControl reads _App for the page images, which is why it runs only after _App and
            ' every child control have been assigned.
            InitControl()
        End Set
    End Property

    Public Property IsShowZusatzinfos As Boolean
        Get
            Return FFHLRT_Bewertungen.IsShowZusatzinfos
        End Get
        Set(value As Boolean)
            FFHLRT_Bewertungen.IsShowZusatzinfos = value
        End Set
    End Property

    Public Property IsShowEmptyParameters As Boolean
        Get
            Return FFHLRT_Bewertungen.IsShowEmptyParameters
        End Get
        Set(value As Boolean)
            FFHLRT_Bewertungen.IsShowEmptyParameters = value
        End Set
    End Property

    Public Property IsWriteProtected As Boolean
        Get
            Return FFHLRT_Bewertungen.IsWriteProtected
        End Get
        Set(value As Boolean)
            FFHLRT_Bewertungen.IsWriteProtected = value
        End Set
    End Property

    Public Property IsShowOrtsdaten As Boolean
        Get
            Return FFHLRT_Bewertungen.IsShowOrtsdaten
        End Get
        Set(value As Boolean)
            FFHLRT_Bewertungen.IsShowOrtsdaten = value
        End Set
    End Property

    Public Property IsShowParameterInfos As Boolean
        Get
            Return FFHLRT_Bewertungen.IsShowParameterInfos
        End Get
        Set(value As Boolean)
            FFHLRT_Bewertungen.IsShowParameterInfos = value
        End Set
    End Property

    Public Property IsShowGesamtbewertungen As Boolean
        Get
            Return FFHLRT_Bewertungen.IsShowGesamtbewertungen
        End Get
        Set(value As Boolean)
            FFHLRT_Bewertungen.IsShowGesamtbewertungen = value
        End Set
    End Property

    Public Sub InitControl()

        If _IsInit Then Exit Sub

        Panel_Bewertungen.Dock = DockStyle.Fill
        Panel_Zusammenfassung.Dock = DockStyle.Fill
        Panel_Auswertungen.Dock = DockStyle.Fill

        With Navigator
            .Pages.AddRange(New ComponentFactory.Krypton.Navigator.KryptonPage() _
                            {PageBewertungen _
                             , PageAuswertung _
                             , PageZusammenfassung})
            ' This is only a starting index. Assigning SelectedPage = Bewertungen below moves the
            ' navigator to index 0, so the Bewertungen page is what finally shows.
            .SelectedIndex = 1
            .NavigatorMode = ComponentFactory.Krypton.Navigator.NavigatorMode.OutlookFull
            .AllowPageReorder = False
            .AllowTabFocus = False
            .AllowTabSelect = True
            .Outlook.ShowDropDownButton = False
            .Outlook.HeaderSecondaryVisible = ComponentFactory.Krypton.Toolkit.InheritBool.False
            .Header.HeaderVisiblePrimary = False
            .Header.HeaderVisibleSecondary = False
            .Dock = System.Windows.Forms.DockStyle.Fill
        End With

        ' All three image sizes of a page use the same icon, drawn at 26 by 26 with a (5,5)
        ' offset.
        PageBewertungen.ImageLarge = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.RatingSmall, 26, 26, New Point(5, 5))
        PageBewertungen.ImageMedium = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.RatingSmall, 26, 26, New Point(5, 5))
        PageBewertungen.ImageSmall = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.RatingSmall, 26, 26, New Point(5, 5))

        PageAuswertung.ImageLarge = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.AnalyseSmall, 26, 26, New Point(5, 5))
        PageAuswertung.ImageMedium = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.AnalyseSmall, 26, 26, New Point(5, 5))
        PageAuswertung.ImageSmall = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.AnalyseSmall, 26, 26, New Point(5, 5))

        PageZusammenfassung.ImageLarge = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.paperIcon, 26, 26, New Point(5, 5))
        PageZusammenfassung.ImageMedium = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.paperIcon, 26, 26, New Point(5, 5))
        PageZusammenfassung.ImageSmall = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.paperIcon, 26, 26, New Point(5, 5))

        ' This goes through the property setter, so the panels are shown and the Bewertungen
        ' control is filled before _IsInit becomes True.
        SelectedPage = ePages_FFHLRTMonitoring.Bewertungen

        _IsInit = True

    End Sub

    ''' <summary>
    ''' Passing ReloadData = True forces FFHLRT_Bewertungen to reload even when the place, year and
    ''' LRT are unchanged.
    ''' </summary>
    Public Sub RefreshControl(Optional ByVal ReloadData As Boolean = False)

        Dim sGUID As String = ""

        If _App Is Nothing Then Exit Sub

        ' For the three real pages exactly one panel stays visible; NoPage hides all of them.
        Panel_Bewertungen.Visible = (SelectedPage = ePages_FFHLRTMonitoring.Bewertungen)
        Panel_Zusammenfassung.Visible = (SelectedPage = ePages_FFHLRTMonitoring.Zusammenfassung)
        Panel_Auswertungen.Visible = (SelectedPage = ePages_FFHLRTMonitoring.Auswertungen)

        Select Case SelectedPage
            Case ePages_FFHLRTMonitoring.Bewertungen

                ' A selected Teilgebiet takes priority over the Untersuchungsgebiet. For example,
                ' UG "A" with TG "" gives "A", and UG "A" with TG "B" gives "B". When both are
                ' empty, sGUID stays "".
                If FFHLRT_Selector.GUID_Ort_UG.Trim <> "" Then sGUID = FFHLRT_Selector.GUID_Ort_UG.Trim
                If FFHLRT_Selector.GUID_Ort_TG.Trim <> "" Then sGUID = FFHLRT_Selector.GUID_Ort_TG.Trim

                ' A change of place, year or LRT each sets ReloadData, yet the data is reloaded
                ' only once even when several of them changed.
                If Not clsGlobalFunctions.GUID_Equal(sGUID, FFHLRT_Bewertungen.GUID_Ort) Then
                    FFHLRT_Bewertungen.GUID_Ort = sGUID
                    ReloadData = True
                End If

                If FFHLRT_Selector.GUID_Ort_TG.Trim = "" Then
                    FFHLRT_Selector.ClearSelectionTeilgebiete()
                End If

                If FFHLRT_Selector.Jahr <> FFHLRT_Bewertungen.Jahr Then
                    FFHLRT_Bewertungen.Jahr = FFHLRT_Selector.Jahr
                    ReloadData = True
                End If

                If FFHLRT_Selector.ID_LRT <> FFHLRT_Bewertungen.ID_LRT Then
                    FFHLRT_Bewertungen.ID_LRT = FFHLRT_Selector.ID_LRT
                    ReloadData = True
                End If

                If ReloadData Then
                    FFHLRT_Bewertungen.ReloadData()
                End If

                ' This copies in the opposite direction: after a reload the Bewertungen control's
                ' observer is written back into the selector.
                If Not clsGlobalFunctions.GUID_Equal(FFHLRT_Bewertungen.GUID_Beobachter, FFHLRT_Selector.GUID_Beobachter) Then
                    FFHLRT_Selector.GUID_Beobachter = FFHLRT_Bewertungen.GUID_Beobachter
                End If

            Case ePages_FFHLRTMonitoring.Auswertungen
                ' The Zusammenfassung page needs no step here beyond its panel's visibility.
                FFHLRT_Analysis_Selector.DisplayParameter()
        End Select
    End Sub

    Private Sub FFHLRT_Selector_SelectionChanged() Handles FFHLRT_Selector.SelectionChanged

        RefreshControl()

    End Sub

    Private Sub FfH_Bewertungen_BewertungenLoaded() Handles FFHLRT_Bewertungen.BewertungenLoaded

        ' Keeps the selector showing the observer and edit permission of the data just loaded,
        ' then passes the event on to the host.
        If Not clsGlobalFunctions.GUID_Equal(FFHLRT_Selector.GUID_Beobachter, FFHLRT_Bewertungen.GUID_Beobachter) Then
            FFHLRT_Selector.GUID_Beobachter = FFHLRT_Bewertungen.GUID_Beobachter
        End If

        FFHLRT_Selector.CanEdit = FFHLRT_Bewertungen.CanEdit

        RaiseEvent BewertungenLoaded()

    End Sub

    Private Sub FFHLRT_Selector_AddTeilgebiet() Handles FFHLRT_Selector.AddTeilgebiet

        Dim frm As New frmInputExt

        Dim sNewOrtsbezeichnung As String = ""
        Dim Ort As clsOrt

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
        ' The value is read before Dispose, and the form is disposed whatever the dialog result
        ' was.
        If dlgResult = Windows.Forms.DialogResult.OK Then sNewOrtsbezeichnung = frm.Value
        frm.Dispose()

        If dlgResult = Windows.Forms.DialogResult.OK Then
            ' A name that is empty or only whitespace cancels without any message.
            If sNewOrtsbezeichnung.Trim = "" Then Exit Sub
            ' An empty GUID creates a new place. Its parent is always the Untersuchungsgebiet,
            ' even when a Teilgebiet is currently selected.
            Ort = New clsOrt(_App, "")
            With Ort
                .Ortsbezeichnung = sNewOrtsbezeichnung.Trim
                .GUID_Parent = FFHLRT_Selector.GUID_Ort_UG
                ' Every part area created here gets Ortstyp 13. ExportXML exports its study area
                ' (Ortstyp 12).
                .Mapping_ID_Ortstyp_Add(13)
            End With
            ' When Store fails, the user sees an error and no edit dialog opens.
            If Not Ort.Store Then
                _App.ShowMsgBox_Error("Das neue Teilgebiet konnte nicht angelegt werden.")
                Exit Sub
            End If

            If _EditOrt Is Nothing Then
                _EditOrt = New frmEditOrt(_App, "")
            Else
                ' Clears the previous place from the reused dialog before the new Ort object is
                ' assigned to it.
                _EditOrt.GUID_Ort = ""
            End If
            With _EditOrt
                .Ort = Ort
                .ShowDialog()
            End With
            ' The lists are refreshed whatever the edit dialog returns, because the new place is
            ' already stored at this point.
            FFHLRT_Selector.RefreshTeilgebiete()
            FFHLRT_Bewertungen.RefreshData_Ort()
        End If

    End Sub

    ''' <summary>
    ''' Defaults to reloading after the store; Navigator_Selecting passes False when the page is
    ''' being left.
    ''' </summary>
    Public Sub FFH_Bewertungen_Store(Optional ByVal ReloadData As Boolean = True)
        FFHLRT_Bewertungen.Store(ReloadData)
    End Sub

    Public Sub FFH_Bewertungen_Cancel()
        FFHLRT_Bewertungen.Cancel()
    End Sub

    Public Sub FFH_Bewertungen_CopyBewertungen()
        FFHLRT_Bewertungen.CopyBewertungen()
    End Sub

    Public Sub FFH_Bewertungen_ShowOtherData()
        FFHLRT_Bewertungen.ShowOtherData()
    End Sub

    Public Sub ExportXML()

        Dim sFileName As String = ""
        Dim sIDOrtBfN As String = ""
        Dim sCodeFFH As String = ""
        Dim iJahr As Integer = 0

        ' Export works only from the Bewertungen page, and pending edits are stored first so that
        ' the export reads the saved data.
        If SelectedPage <> ePages_FFHLRTMonitoring.Bewertungen Then Exit Sub

        FFHLRT_Bewertungen.Store()

        ' The check and every lookup below use the Untersuchungsgebiet GUID, even when a
        ' Teilgebiet is selected.
        If Not _App.NetObjects.Functions.Ortstyp_Contains(FFHLRT_Bewertungen.GUID_Ort_UG, _App, "12") Then
            _App.ShowMsgBox_Error("Der ausgewählte Ort ist kein FFH-Monitoring Untersuchungsgebiet.")
            Exit Sub
        End If

        ' NZ turns a missing or NULL ID into "", and the empty-ID check below catches that case
        ' after normalisation.
        sIDOrtBfN = CStr(NZ(_App.NetObjects.Access.DLookup( _
                        _App.Database.OLEDBConnection _
                        , "ID_Ort_FFH_BFN" _
                        , "tblGeometrie" _
                        , "GUID_Ort=" & clsGlobalFunctions.FormatGUID(FFHLRT_Bewertungen.GUID_Ort_UG, _App.Database.OLEDBConnection, ",", True) _
                        , _App.Database.CommandTimeOut _
                        , _App.Database.OLEDBTransaction _
                        , False), ""))

        sIDOrtBfN = _App.NetObjects.Functions.GetFFHIDOrtBfN(sIDOrtBfN)

        sCodeFFH = CStr(NZ(_App.NetObjects.Access.DLookup( _
                   _App.Database.OLEDBConnection _
                  , "CodeFFH" _
                  , "tblFFHLRT" _
                  , "ID_LRT=" & FFHLRT_Bewertungen.ID_LRT _
                  , _App.Database.CommandTimeOut _
                  , _App.Database.OLEDBTransaction _
                  , False), ""))

        iJahr = FFHLRT_Bewertungen.Jahr

        If sIDOrtBfN.Trim = "" Then
            _App.ShowMsgBox_Error("Für den ausgewählten Ort ist keine ID-Ort (BfN) vergeben.")
            Exit Sub
        End If

        ' The default name is today's date as yyyy-MM-dd, then the Jahr, then the trimmed BfN ID,
        ' separated by underscores and ending in .xml.
        sFileName = Now.ToString("yyyy-MM-dd") & "_" & iJahr & "_" & sIDOrtBfN.Trim & ".xml"

        ' Application here is this control's clsApplication property, not
        ' System.Windows.Forms.Application. An empty result means the dialog was cancelled.
        sFileName = Application.ShowSaveFileDialog("Monitoring-Daten exportieren", "Forms.ctlFFHMonitoringLRT", "LastSaveFFHXMLLRT", "XML-Dateien (*.xml)|*.xml", 1, ".xml", sFileName)

        If sFileName.Trim = "" Then Exit Sub

        If _Export Is Nothing Then
            _Export = New Interfaces.clsExport
        End If

        With _Export
            .Application = Application
            .Type = clsEnums.eExportTypes.XML_BFN_Monitoring_LRT
            ' With ShowProgress turned off, progress is reported through the export's ShowWaitBar
            ' and CloseWaitBar events, which are passed on below.
            .ShowProgress = False
            .FileName = sFileName
            .Properties_Export_XML_Monitoring_LRT.ID_LRT = FFHLRT_Bewertungen.ID_LRT
            .Properties_Export_XML_Monitoring_LRT.GUID_Ort = FFHLRT_Bewertungen.GUID_Ort_UG
            .Properties_Export_XML_Monitoring_LRT.Jahr = FFHLRT_Bewertungen.Jahr
            .Properties_Export_XML_Monitoring_LRT.IsTestExport = False
            .StartExport()
        End With

    End Sub

    Public Sub ShowRegistrationForm()
        If SelectedPage = ePages_FFHLRTMonitoring.Bewertungen Then
            FFHLRT_Bewertungen.ShowRegistrationForm()
        End If
    End Sub

    Public Sub ShowPDF()
        If SelectedPage = ePages_FFHLRTMonitoring.Bewertungen Then
            FFHLRT_Bewertungen.Store()
            FFHLRT_Bewertungen.ShowFFHPDF()
        End If
    End Sub

    ''' <summary>
    ''' Returns "LRT" on every page except Bewertungen, and also on that page when no LRT is chosen
    ''' (ID_LRT = 0). Otherwise it returns the LRT name held in memory data, in the original
    ''' language.
    ''' </summary>
    Public Function HeaderText() As String
        Select Case SelectedPage
            Case ePages_FFHLRTMonitoring.Bewertungen
                If FFHLRT_Bewertungen.ID_LRT = 0 Then Return "LRT"
                Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.LRT, CStr(FFHLRT_Bewertungen.ID_LRT), clsEnums.eSprache.Original)
        End Select
        Return "LRT"
    End Function

    Public Function HeaderAdditionalText() As String

        Select Case SelectedPage
            Case ePages_FFHLRTMonitoring.Bewertungen
                If FFHLRT_Bewertungen.Ort Is Nothing Then Return ""
                ' The ID is appended in parentheses only when it is present and differs, ignoring
                ' case and surrounding spaces, from the name. For example, "Moor" with "ab1" gives
                ' "Moor (ab1)", while "AB1" with "ab1" gives just "AB1".
                If FFHLRT_Bewertungen.Ort.Ortsbezeichnung.Trim.ToUpper <> FFHLRT_Bewertungen.Ort.ID_Ort_FFH_BfN.Trim.ToUpper AndAlso FFHLRT_Bewertungen.Ort.ID_Ort_FFH_BfN.Trim <> "" Then
                    Return FFHLRT_Bewertungen.Ort.Ortsbezeichnung.Trim & " (" & FFHLRT_Bewertungen.Ort.ID_Ort_FFH_BfN.Trim & ")"
                Else
                    Return FFHLRT_Bewertungen.Ort.Ortsbezeichnung.Trim
                End If
        End Select
        Return ""

    End Function

    Public Sub EditOrt()

        If SelectedPage <> ePages_FFHLRTMonitoring.Bewertungen Then Exit Sub

        EditOrt(FFHLRT_Bewertungen.Ort)

    End Sub

    ''' <summary>
    ''' Shared by the public EditOrt and by edit requests from the Bewertungen control; a Nothing
    ''' place is ignored.
    ''' </summary>
    Private Sub EditOrt(ByVal Ort As clsOrt)

        If Ort Is Nothing Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        ' DoEvents lets the wait cursor appear before the possibly slow creation of the dialog.
        System.Windows.Forms.Application.DoEvents()

        If _EditOrt Is Nothing Then
            _EditOrt = New frmEditOrt(_App, Ort.GUID_Ort)
        Else
            _EditOrt.GUID_Ort = Ort.GUID_Ort
        End If

        With _EditOrt
            ' The Bewertungen place data is reloaded only when the dialog returns OK.
            If .ShowDialog = DialogResult.OK Then FFHLRT_Bewertungen.RefreshData_Ort()
        End With

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub FfH_Bewertungen_EditOrt(Ort As clsOrt) Handles FFHLRT_Bewertungen.EditOrt
        EditOrt(Ort)
    End Sub


    Public Sub ShowInMap()
        If SelectedPage <> ePages_FFHLRTMonitoring.Bewertungen Then Exit Sub
        ShowInMap(FFHLRT_Bewertungen.Ort)
    End Sub

    ''' <summary>
    ''' Shared by the public ShowInMap and by map requests from the Bewertungen control.
    ''' </summary>
    Private Sub ShowInMap(ByVal Ort As clsOrt)

        If Ort Is Nothing Then Exit Sub

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If _Map Is Nothing Then _Map = New clsMap
        With _Map
            .Application = Application
            .Result_RasterValueLength = 5
            .AllowEdit = False
            ' All four geometry kinds are cleared so that shapes from a previously shown place do
            ' not stay on the reused map.
            .ClearGeometries(clsMap.eGeometrieTypes.Lines)
            .ClearGeometries(clsMap.eGeometrieTypes.Points)
            .ClearGeometries(clsMap.eGeometrieTypes.Polygons)
            .ClearGeometries(clsMap.eGeometrieTypes.UserGeometries)
            ' A point is set only when at least one coordinate is non-zero, so a place with both
            ' WGS84 values at 0 shows no point. EPSG 4326 matches the WGS84 coordinates.
            If Ort.xWGS84 <> 0 OrElse Ort.yWGS84 <> 0 Then
                .SetFundpunkt(Ort.xWGS84, Ort.yWGS84, 4326)
            End If
            If Ort.Geometry IsNot Nothing Then
                .AddGeometrie(Ort.Geometry, 30, True)
            End If
            ' The cursor is reset before the modal map opens, so the map is not shown with the
            ' wait cursor.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            .ShowDialog()
        End With

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub


    Private Sub FfH_Bewertungen_ShowInMap(Ort As clsOrt) Handles FFHLRT_Bewertungen.ShowInMap
        ShowInMap(Ort)
    End Sub

    Private Sub FfHLRT_Summary_Selector_DoSummary() Handles FfHLRT_Summary_Selector.DoSummary

        ' The summary settings are copied from the selector before DoSummary runs, so the run uses
        ' the current selection.
        With FfHLRT_Summary
            .ID_LRT = FfHLRT_Summary_Selector.ID_LRT
            .Jahr = FfHLRT_Summary_Selector.Jahr
            .Mode = FfHLRT_Summary_Selector.Mode
            .DoSummary()
        End With

    End Sub

    Private Sub Navigator_SelectedPageChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Navigator.SelectedPageChanged

        If Me.Navigator.SelectedPage Is Nothing Then Exit Sub

        Select Case Me.Navigator.SelectedIndex
            Case 0
                ' The selector control is moved into the Bewertungen page; Controls.Clear removes
                ' anything else on that page first.
                PageBewertungen.Controls.Clear()
                PageBewertungen.Controls.Add(FFHLRT_Selector)
                FFHLRT_Selector.Dock = DockStyle.Fill
                PageBewertungen.Refresh()
                SelectedPage = ePages_FFHLRTMonitoring.Bewertungen
                ' This reload runs even after the setter's RefreshControl, so returning to the
                ' page always reads the data again, even with unchanged selector values.
                FFHLRT_Bewertungen.ReloadData()
            Case 1
                SelectedPage = ePages_FFHLRTMonitoring.Auswertungen
            Case 2
                SelectedPage = ePages_FFHLRTMonitoring.Zusammenfassung

        End Select

    End Sub

    Private Sub FFHLRT_Bewertungen_ShowGroup(GUID_Group As String) Handles FFHLRT_Bewertungen.ShowGroup
        RaiseEvent ShowGroup(GUID_Group)
    End Sub

    ''' <summary>
    ''' The tool is chosen from the selector's SelectedTool; the Tool argument is not read. A value
    ''' not listed below runs nothing.
    ''' </summary>
    Private Sub FFHLRT_Analysis_Selector_DoTool(Tool As clsEnums.eFFHAnalysisTool) Handles FFHLRT_Analysis_Selector.DoTool

        With CtlFFHAnalysisLRT
            .Mode = FFHLRT_Analysis_Selector.Mode
            .GUID_Ort = FFHLRT_Analysis_Selector.GUID_Ort
            .IsUsePartPlaces = FFHLRT_Analysis_Selector.IsUsePartPlaces
            .IsUseRatings_Year = FFHLRT_Analysis_Selector.IsUseRatingYear
            .IsUseUGBewertungen = FFHLRT_Analysis_Selector.IsUseUGBewertungen
            .IsUseTGInfos = FFHLRT_Analysis_Selector.IsUseTGInfos
            .EPSG = FFHLRT_Analysis_Selector.EPSG
            .EndJahr = FFHLRT_Analysis_Selector.Endjahr
            .StartJahr = FFHLRT_Analysis_Selector.Startjahr
            .SanKeyMode = FFHLRT_Analysis_Selector.SanKeyMode
            .Jahr = FFHLRT_Analysis_Selector.Jahr
            .ID_LRT = FFHLRT_Analysis_Selector.ID_LRT
            .Ratings = FFHLRT_Analysis_Selector.Ratings
            .BioGeoReg = FFHLRT_Analysis_Selector.BioGeoReg
            .Bundesland = FFHLRT_Analysis_Selector.Bundesland
            .Orte = FFHLRT_Analysis_Selector.Orte
            ' The cancel flag is reset before each run so that a cancel from an earlier run does
            ' not stop this one.
            .CancelRequested = False
            Select Case FFHLRT_Analysis_Selector.SelectedTool
                Case clsEnums.eFFHLRTAnalysisTool.Anzahl_UG_Flächen
                    .DoTool_Anzahl_UG_Flaechen()
                Case clsEnums.eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum
                    .DoTool_LRT_Jahr_Zeitraum()
                Case clsEnums.eFFHLRTAnalysisTool.Bestandsentwicklung
                    .DoTool_Bestandsentwicklung()
                Case clsEnums.eFFHLRTAnalysisTool.Datenausgabe
                    .DoTool_Datenausgabe_Bewertungen()
                Case clsEnums.eFFHLRTAnalysisTool.Datenqualität
                    .DoTool_Datenqualitaet()
                Case clsEnums.eFFHLRTAnalysisTool.Doppelte_Bewertungen
                    .DoTool_Doppelte_Bewertungen()
                Case clsEnums.eFFHLRTAnalysisTool.LRT_Jahr_Details
                    .DoTool_LRT_Jahr_Details()
                Case clsEnums.eFFHLRTAnalysisTool.XML_Export_Errors
                    .DoTool_XML_Erros()
                Case clsEnums.eFFHLRTAnalysisTool.Sankey_Bewertungen
                    .DoTool_Sankey()
                Case clsEnums.eFFHLRTAnalysisTool.ABC_Auswertung
                    .DoTool_ABC_Auswertung()
            End Select
        End With

    End Sub

    ''' <summary>
    ''' Both the summary and the analysis control use this handler to jump to the Bewertungen page
    ''' with a given LRT, place and year.
    ''' </summary>
    Private Sub FfHLRT_Summary_LoadFFHData(ID_LRT As Integer, GUID_Ort As String, Jahr As Integer) Handles FfHLRT_Summary.LoadFFHData, CtlFFHAnalysisLRT.LoadFFHData
        LoadFFHData(ID_LRT, GUID_Ort, Jahr)
    End Sub

    Public Sub LoadFFHData(ByVal ID_LRT As Integer, ByVal GUID_Ort As String, ByVal Jahr As Integer)

        Dim sIDFFHOrt As String = ""
        Dim Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender

        ' Only on SQL Server is the upper-cased GUID column compared (as in ctlFFHMonitoringArten);
        ' other database systems compare the column as stored (PostgreSQL keeps it as uuid).
        Select Case Application.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                sIDFFHOrt = CStr(NZ(Application.Database.DLookup("ID_Ort_FFH_BFN" _
                                        , "tblGeometrie" _
                                        , "UPPER(GUID_Ort)=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True)), ""))
            Case Else
                sIDFFHOrt = CStr(NZ(Application.Database.DLookup("ID_Ort_FFH_BFN" _
                                        , "tblGeometrie" _
                                        , "GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True)), ""))
        End Select

        ' The looked-up ID is normalised in the same way as in ExportXML before the Bundesland is
        ' derived from it.
        sIDFFHOrt = _App.NetObjects.Functions.GetFFHIDOrtBfN(sIDFFHOrt)

        Bundesland = Application.NetObjects.Functions.GetBundeslandFromFFHCode(sIDFFHOrt)
        If Bundesland > 0 Then
            RaiseEvent SetBundesland(Bundesland)
        End If

        ' The page is switched before SetData, so the new selection is loaded while Bewertungen is
        ' the selected page.
        Navigator.SelectedPage = PageBewertungen

        FFHLRT_Selector.SetData(ID_LRT, Jahr, GUID_Ort)

    End Sub

    ''' <summary>
    ''' Navigator.SelectedPage is still the page being left, so Bewertungen edits are stored without
    ''' a reload. The switch itself is never cancelled.
    ''' </summary>
    Private Sub Navigator_Selecting(sender As Object, e As ComponentFactory.Krypton.Navigator.KryptonPageCancelEventArgs) Handles Navigator.Selecting
        If Me.Navigator.SelectedPage Is Nothing Then Exit Sub
        Select Case Navigator.SelectedPage.Name
            Case PageBewertungen.Name
                FFH_Bewertungen_Store(False)
        End Select
    End Sub

    Public Sub RefreshCombos()
        FFHLRT_Selector.RefreshCombos()
    End Sub

    ''' <summary>
    ''' Copies from the selector to the Bewertungen control, the opposite direction to the syncs
    ''' after loading.
    ''' </summary>
    Private Sub FFHLRT_Selector_BearbeiterChanged() Handles FFHLRT_Selector.BearbeiterChanged
        FFHLRT_Bewertungen.GUID_Beobachter = FFHLRT_Selector.GUID_Beobachter
    End Sub

    Private Sub _Export_CloseWaitBar() Handles _Export.CloseWaitBar
        RaiseEvent CloseWaitBar()
    End Sub

    Private Sub _Export_ShowWaitBar(sText As String) Handles _Export.ShowWaitBar
        RaiseEvent ShowWaitBar(sText)
    End Sub
End Class
