' Hosts a two-page FFH LRT monitoring view that ties externally supplied selector controls to the
' FFHLRT_Bewertungen and FfHLRT_Summary controls. A host must assign Application, which runs the
' one-time InitControl, and attach the selectors through SetAuswahlControls; until both are done,
' refreshes return early. A SelectionChanged from FFHLRT_Selector flows into RefreshControl, which
' copies place, year and ID_LRT into FFHLRT_Bewertungen and reloads it when any of them changed. A
' DoSummary request fills FfHLRT_Summary, and its LoadFFHData event switches back to the
' Bewertungen page and pushes the chosen record into the selector. Child events and export
' wait-bar events are re-raised to the host, and cached dialogs are released on Disposed.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Forms.DevEx

Namespace DevEx
Public Class ctlFFHMonitoringLRT

#Region "Variablen & Properties ..."

    ''' <summary>
    ''' NoPage is only the start value of _SelectedPage, so the first switch in InitControl counts
    ''' as a page change and triggers the reload on the Bewertungen page.
    ''' </summary>
    Public Enum ePages_FFHLRTMonitoring
        NoPage = 0
        Bewertungen = 1
        Zusammenfassung = 3
    End Enum

    ''' <summary>
    ''' Set only through the Application setter; RefreshControl does nothing while this is Nothing.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Created on first use in ShowInMap, then reused for every later map call and disposed when
    ''' this control is disposed.
    ''' </summary>
    Private WithEvents _Map As UserControls.clsMap = Nothing
    ''' <summary>
    ''' Shared by AddTeilgebiet and EditOrt; each call retargets the same dialog instead of creating
    ''' a new one.
    ''' </summary>
    Private WithEvents _EditOrt As frmEditOrt = Nothing
    ''' <summary>
    ''' Reset before the edit dialog opens and set by the dialog's Ort_Edit event, so EditOrt can
    ''' refresh even when the dialog is not closed with OK.
    ''' </summary>
    Private _OrtGespeichert As Boolean = False

    ''' <summary>
    ''' Created on the first XML export and then reused; WithEvents lets its wait-bar events be
    ''' forwarded to the host.
    ''' </summary>
    Private WithEvents _Export As Interfaces.clsExport
    Private _SelectedPage As ePages_FFHLRTMonitoring = ePages_FFHLRTMonitoring.NoPage
    ''' <summary>
    ''' Guards InitControl so docking and the first page switch happen once, even if Application is
    ''' assigned again.
    ''' </summary>
    Private _IsInit As Boolean = False

    ''' <summary>
    ''' Stays Nothing until SetAuswahlControls is called; because of WithEvents, assigning a new
    ''' instance rewires the handlers below and assigning Nothing detaches them.
    ''' </summary>
    Private WithEvents FFHLRT_Selector As UserControls.DevEx.FFHLRT_Selector = Nothing
    Private WithEvents FfHLRT_Summary_Selector As UserControls.DevEx.FFHLRT_Summary_Selector = Nothing

    Public Event BewertungenLoaded()
    Public Event ShowGroup(GUID_Group As String)
    Public Event SetBundesland(Bundesland As eBundeslaender)
    Public Event ShowWaitBar(sText As String)
    Public Event CloseWaitBar()

    ''' <summary>
    ''' Falls back to 0 while no selector is attached.
    ''' </summary>
    Public ReadOnly Property AuswahlID As Integer
        Get
            If FFHLRT_Selector Is Nothing Then
                Return 0
            Else
                Return FFHLRT_Selector.ID_LRT
            End If
        End Get
    End Property
    ''' <summary>
    ''' Falls back to an empty string while no selector is attached.
    ''' </summary>
    Public ReadOnly Property AuswahlUG As String
        Get
            If FFHLRT_Selector Is Nothing Then
                Return ""
            Else
                Return FFHLRT_Selector.GUID_Ort_UG
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both navigation flags report False without a selector, so host buttons stay disabled until
    ''' one is attached.
    ''' </summary>
    Public ReadOnly Property CanNavigatePrev As Boolean
        Get
            If FFHLRT_Selector Is Nothing Then
                Return False
            Else
                Return FFHLRT_Selector.CanNavigatePrev
            End If
        End Get
    End Property
    Public ReadOnly Property CanNavigateNext As Boolean
        Get
            If FFHLRT_Selector Is Nothing Then
                Return False
            Else
                Return FFHLRT_Selector.CanNavigateNext
            End If
        End Get
    End Property
    ''' <summary>
    ''' Passes through to FFHLRT_Bewertungen regardless of which page is selected.
    ''' </summary>
    Public ReadOnly Property CanStore As Boolean
        Get
            Return FFHLRT_Bewertungen.CanStore
        End Get
    End Property
    Public ReadOnly Property CanShowOtherData As Boolean
        Get
            Return FFHLRT_Bewertungen.CanShowOtherData
        End Get
    End Property

    ''' <summary>
    ''' Every assignment goes through WechsleBereich, even one that repeats the current page; that
    ''' case re-shows selectors, refreshes and raises BewertungenLoaded but neither stores nor
    ''' forces a reload.
    ''' </summary>
    Public Property SelectedPage As ePages_FFHLRTMonitoring
        Get
            Return _SelectedPage
        End Get
        Set(value As ePages_FFHLRTMonitoring)
            WechsleBereich(value)
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' A Nothing value is ignored and the previous application object is kept.
            If value Is Nothing Then Exit Property

            _App = value

            ' The child controls receive the application object before InitControl, because the
            ' first page switch calls RefreshControl and reloads FFHLRT_Bewertungen.
            FFHLRT_Bewertungen.Application = _App
            FfHLRT_Summary.Application = _App

            InitControl()
        End Set
    End Property
    ''' <summary>
    ''' These display and protection flags are forwarded unchanged to FFHLRT_Bewertungen.
    ''' </summary>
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

#End Region

    Public Sub InitControl()
        If _IsInit Then Exit Sub

        Panel_Bewertungen.Dock = DockStyle.Fill
        Panel_Zusammenfassung.Dock = DockStyle.Fill

        ' Goes through the property setter, so WechsleBereich runs with NoPage as the previous
        ' page: nothing is stored, and FFHLRT_Bewertungen.ReloadData is called.
        SelectedPage = ePages_FFHLRTMonitoring.Bewertungen

        _IsInit = True
    End Sub

    ''' <summary>
    ''' No null checks; passing Nothing detaches that selector's handlers. Nothing is refreshed
    ''' here, so callers refresh or set a page afterwards.
    ''' </summary>
    Public Sub SetAuswahlControls(oAuswahl As UserControls.DevEx.FFHLRT_Selector, oZusammenfassung As UserControls.DevEx.FFHLRT_Summary_Selector)

        FFHLRT_Selector = oAuswahl

        FfHLRT_Summary_Selector = oZusammenfassung

    End Sub
    Public Sub NavigateNext()

        If FFHLRT_Selector Is Nothing Then Exit Sub

        FFHLRT_Selector.NavigateNext()

    End Sub
    Public Sub NavigatePrev()

        If FFHLRT_Selector Is Nothing Then Exit Sub

        FFHLRT_Selector.NavigatePrev()

    End Sub
    ''' <summary>
    ''' After this, the Auswahl and navigation properties return their defaults and RefreshControl
    ''' returns early.
    ''' </summary>
    Public Sub AuswahlLoesen()

        FFHLRT_Selector = Nothing
        FfHLRT_Summary_Selector = Nothing

    End Sub
    ''' <summary>
    ''' Only hides the selectors; they stay attached and keep raising events.
    ''' </summary>
    Public Sub AuswahlAusblenden()

        If FFHLRT_Selector IsNot Nothing Then FFHLRT_Selector.Visible = False
        If FfHLRT_Summary_Selector IsNot Nothing Then FfHLRT_Summary_Selector.Visible = False

    End Sub
    Public Sub AuswahlAnzeigen()

        ZeigeAuswahl(_SelectedPage)

    End Sub


    ''' <summary>
    ''' Unsaved input on the Bewertungen page is stored without a reload before leaving it.
    ''' _SelectedPage is then updated before RefreshControl, because RefreshControl reads
    ''' SelectedPage to set panel visibility. Example: going from Bewertungen to Zusammenfassung
    ''' stores, shows the summary selector and panel, and loads nothing; going back reloads
    ''' FFHLRT_Bewertungen.
    ''' </summary>
    Private Sub WechsleBereich(nBereich As ePages_FFHLRTMonitoring)

        Dim bBereichGewechselt As Boolean = nBereich <> _SelectedPage

        If bBereichGewechselt Then
            If _SelectedPage = ePages_FFHLRTMonitoring.Bewertungen Then
                FFH_Bewertungen_Store(False)
            End If
        End If

        _SelectedPage = nBereich

        ZeigeAuswahl(nBereich)
        ' RefreshControl may reload already if selector values differ, so a page change to
        ' Bewertungen can reload twice.
        RefreshControl(False)

        RaiseEvent BewertungenLoaded()

        If bBereichGewechselt Then
            If nBereich = ePages_FFHLRTMonitoring.Bewertungen Then FFHLRT_Bewertungen.ReloadData()
        End If

    End Sub

    ''' <summary>
    ''' Without an attached FFHLRT_Selector, both selectors keep their current visibility.
    ''' </summary>
    Private Sub ZeigeAuswahl(nBereich As ePages_FFHLRTMonitoring)

        If FFHLRT_Selector Is Nothing Then Exit Sub

        FFHLRT_Selector.Visible = (nBereich = ePages_FFHLRTMonitoring.Bewertungen)
        FfHLRT_Summary_Selector.Visible = (nBereich = ePages_FFHLRTMonitoring.Zusammenfassung)

    End Sub
    ''' <summary>
    ''' Exits before changing panel visibility when no application or selector is present. Only the
    ''' Bewertungen page has work here; the Zusammenfassung page is filled through DoSummary
    ''' instead. ReloadData is also raised internally whenever one of the three compared values
    ''' differs.
    ''' </summary>
    Public Sub RefreshControl(Optional ReloadData As Boolean = False)
        Dim sOrt_UG As String = ""

        If _App Is Nothing Then Exit Sub

        If FFHLRT_Selector Is Nothing Then Exit Sub

        Panel_Bewertungen.Visible = (SelectedPage = ePages_FFHLRTMonitoring.Bewertungen)
        Panel_Zusammenfassung.Visible = (SelectedPage = ePages_FFHLRTMonitoring.Zusammenfassung)

        Select Case SelectedPage
            Case ePages_FFHLRTMonitoring.Bewertungen

                'User control FFHLRT_Bewertungen: Alle Bewertungen zum ausgewählten Ort und Art anzeigen
                If FFHLRT_Selector.GUID_Ort_UG.Trim <> "" Then
                    sOrt_UG = FFHLRT_Selector.GUID_Ort_UG.Trim
                End If
                ' A Teilgebiet takes precedence over the Untersuchungsgebiet: with UG "A" and TG
                ' "B" the place becomes "B"; with TG blank it is "A"; with both blank it is "" and
                ' is still compared.
                If FFHLRT_Selector.GUID_Ort_TG.Trim <> "" Then
                    sOrt_UG = FFHLRT_Selector.GUID_Ort_TG.Trim
                End If

                ' GUID_Equal is used for the comparison rather than plain string equality.
                If Not GUID_Equal(sOrt_UG, FFHLRT_Bewertungen.GUID_Ort) Then
                    FFHLRT_Bewertungen.GUID_Ort = sOrt_UG
                    ReloadData = True
                End If

                ' An empty Teilgebiet GUID also clears any Teilgebiet selection left in the
                ' selector.
                If FFHLRT_Selector.GUID_Ort_TG.Trim = "" Then FFHLRT_Selector.ClearSelectionTeilgebiete()

                If FFHLRT_Selector.Jahr <> FFHLRT_Bewertungen.Jahr Then
                    FFHLRT_Bewertungen.Jahr = FFHLRT_Selector.Jahr
                    ReloadData = True
                End If
                If FFHLRT_Selector.ID_LRT <> FFHLRT_Bewertungen.ID_LRT Then
                    FFHLRT_Bewertungen.ID_LRT = FFHLRT_Selector.ID_LRT
                    ReloadData = True
                End If

                ' Several changed values still cause a single reload.
                If ReloadData Then FFHLRT_Bewertungen.ReloadData()

                ' The observer flows back from FFHLRT_Bewertungen into the selector, in the
                ' opposite direction from BearbeiterChanged.
                If Not GUID_Equal(FFHLRT_Bewertungen.GUID_Beobachter, FFHLRT_Selector.GUID_Beobachter) Then _
                        FFHLRT_Selector.GUID_Beobachter = FFHLRT_Bewertungen.GUID_Beobachter


        End Select

    End Sub

    Private Sub FFHLRT_Selector_SelectionChanged() Handles FFHLRT_Selector.SelectionChanged
        RefreshControl()
    End Sub

    ''' <summary>
    ''' After every load, the loaded observer and edit permission are pushed into the selector
    ''' before the event is re-raised to the host.
    ''' </summary>
    Private Sub FfH_Bewertungen_BewertungenLoaded() Handles FFHLRT_Bewertungen.BewertungenLoaded

        If FFHLRT_Selector Is Nothing Then Exit Sub

        If Not GUID_Equal(FFHLRT_Selector.GUID_Beobachter, FFHLRT_Bewertungen.GUID_Beobachter) Then _
            FFHLRT_Selector.GUID_Beobachter = FFHLRT_Bewertungen.GUID_Beobachter

        FFHLRT_Selector.CanEdit = FFHLRT_Bewertungen.CanEdit

        RaiseEvent BewertungenLoaded()

    End Sub
    ''' <summary>
    ''' Asks for a name, creates a child place under the selected Untersuchungsgebiet and stores it
    ''' before opening the edit dialog. Cancelling or entering a blank name leaves the Using block,
    ''' so the input dialog is disposed and nothing is created.
    ''' </summary>
    Private Sub FFHLRT_Selector_AddTeilgebiet() Handles FFHLRT_Selector.AddTeilgebiet
        Dim oOrt As clsOrt

        Using InputExt As New frmInputExt
            Dim sOrt As String = ""

            With InputExt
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

            If InputExt.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            sOrt = InputExt.Value

            If sOrt.Trim = "" Then Exit Sub

            ' oOrt is assigned only inside the Using block; the code after it is reached only when
            ' this line has run.
            oOrt = New clsOrt(_App, "", False)

            With oOrt
                .Ortsbezeichnung = sOrt.Trim
                .GUID_Parent = FFHLRT_Selector.GUID_Ort_UG
                ' The type id is added as it stands; its meaning is defined by the Ortstyp
                ' mapping.
                .Mapping_ID_Ortstyp_Add(13)
            End With
        End Using


        ' The edit dialog needs a stored place, so a failed Store stops here with an error
        ' message.
        If Not oOrt.Store(False) Then
            _App.ShowMsgBox_Error("Teilgebiet nicht angelegt", "Das neue Teilgebiet konnte nicht angelegt werden.")
            Exit Sub
        End If


        ' A reused dialog is cleared with an empty GUID before the new place object is handed
        ' over.
        If _EditOrt Is Nothing Then
            _EditOrt = New frmEditOrt(_App, "")
        Else
            _EditOrt.GUID_Ort = ""
        End If

        With _EditOrt
            .Ort = oOrt
            .ShowDialog(Me)
        End With

        ' Runs whatever the dialog result, because the Teilgebiet already exists once Store
        ' succeeded.
        FFHLRT_Selector.RefreshTeilgebiete()

        FFHLRT_Bewertungen.RefreshData_Ort()

    End Sub

    ''' <summary>
    ''' Reloads by default; WechsleBereich passes False because the page is being left.
    ''' </summary>
    Public Sub FFH_Bewertungen_Store(Optional ReloadData As Boolean = True)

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

    ''' <summary>
    ''' Works only on the Bewertungen page. It stores first so the export reads saved data, then
    ''' requires an FFH Untersuchungsgebiet with a BfN place id. The BfN id is read from
    ''' tblGeometrie and normalised through GetFFHIDOrtBfN.
    ''' </summary>
    Public Sub ExportXML()
        Dim sFilename As String = ""
        Dim sOrtFFH As String = ""
        Dim sCodeFFH As String = ""
        Dim nJahr As Integer = 0

        If SelectedPage <> ePages_FFHLRTMonitoring.Bewertungen Then Exit Sub

        FFHLRT_Bewertungen.Store()

        If Not _App.NetObjects.Functions.Ortstyp_Contains(FFHLRT_Bewertungen.GUID_Ort_UG, _App, CInt(eOrttypen.FFH_UG).ToString) Then
            _App.ShowMsgBox_Error("Kein FFH-Untersuchungsgebiet", "Der ausgewählte Ort ist kein FFH-Monitoring Untersuchungsgebiet.")
            Exit Sub
        End If

        sOrtFFH = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Ort_FFH_BFN", "tblGeometrie", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(FFHLRT_Bewertungen.GUID_Ort_UG, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "")
        sOrtFFH = _App.NetObjects.Functions.GetFFHIDOrtBfN(sOrtFFH)

        sCodeFFH = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "CodeFFH", "tblFFHLRT", "ID_LRT=" & FFHLRT_Bewertungen.ID_LRT, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "")
        nJahr = FFHLRT_Bewertungen.Jahr

        If sOrtFFH.Trim = "" Then
            _App.ShowMsgBox_Error("Keine ID-Ort (BfN) vergeben", "Für den ausgewählten Ort ist keine ID-Ort (BfN) vergeben.")
            Exit Sub
        End If
        ' Suggested name is today's date as yyyy-MM-dd, the monitoring year and the trimmed BfN id
        ' joined by underscores, plus .xml.
        sFilename = Now.ToString("yyyy-MM-dd") & "_" & nJahr & "_" & sOrtFFH.Trim & ".xml"

        sFilename = Application.ShowSaveFileDialog("Monitoring-Daten exportieren",
                                            "Forms.ctlFFHMonitoringLRT", "LastSaveFFHXMLLRT", "XML-Dateien (*.xml)|*.xml", 1, ".xml", sFilename)
        ' An empty result from the save dialog means the user cancelled.
        If sFilename.Trim = "" Then Exit Sub

        If _Export Is Nothing Then _Export = New Interfaces.clsExport
        With _Export
            ' Export settings are reassigned on every call, so values from a previous export on
            ' the reused object are overwritten.
            .Eigentuemer = Me
            .Application = Application
            .Type = clsEnums.eExportTypes.XML_Monitoring_FFHLRT
            .ShowProgress = False

            .FileName = sFilename
            .Properties_Export_XML_Monitoring_LRT.ID_LRT = FFHLRT_Bewertungen.ID_LRT
            .Properties_Export_XML_Monitoring_LRT.GUID_Ort = FFHLRT_Bewertungen.GUID_Ort_UG
            .Properties_Export_XML_Monitoring_LRT.Jahr = FFHLRT_Bewertungen.Jahr
            .Properties_Export_XML_Monitoring_LRT.IsTestExport = False
            .Properties_Export_XML_Monitoring_LRT.Bundesland = _App.System.Bundesland
            .Properties_Export_XML_Monitoring_LRT.BioReg = BioGeoRegion(FFHLRT_Bewertungen.Ort_UG)
            ' The person code is read from the saved registry setting of the FFH export assistant
            ' form, falling back to an empty string.
            .Properties_Export_XML_Monitoring_LRT.Personenkennzeichen = NZ(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "Assistents.frmAssiExportFFH", "PersonenkennzeichenLRT", ""), "")
            .StartExport("", False)
        End With

    End Sub
    ''' <summary>
    ''' Prefers the region derived from the BfN place id and uses the coordinate-based region only
    ''' when that is 0; without a place it returns 0.
    ''' </summary>
    Private Shared Function BioGeoRegion(Ort As clsOrt) As eBioGeogrRegion

        If Ort Is Nothing Then Return 0

        If Ort.BioGeoReg_ID_Ort_FFH_BfN <> 0 Then Return Ort.BioGeoReg_ID_Ort_FFH_BfN

        Return Ort.BioGeoReg_Coords

    End Function

    Public Sub ShowRegistrationForm()

        If SelectedPage <> ePages_FFHLRTMonitoring.Bewertungen Then Exit Sub

        FFHLRT_Bewertungen.ShowRegistrationForm()

    End Sub
    Public Sub ShowPDF()

        If SelectedPage <> ePages_FFHLRTMonitoring.Bewertungen Then Exit Sub

        ' Stores first so the PDF is built from saved values.
        FFHLRT_Bewertungen.Store()
        FFHLRT_Bewertungen.ShowFFHPDF()

    End Sub

    ''' <summary>
    ''' On the Bewertungen page with a selected LRT, the title comes from cached memory data in
    ''' language Spr_04; every other case returns "LRT".
    ''' </summary>
    Public Function HeaderText() As String

        Select Case SelectedPage
            Case ePages_FFHLRTMonitoring.Bewertungen

                If FFHLRT_Bewertungen.ID_LRT = 0 Then Return "LRT"

                Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.FFH_LRT, FFHLRT_Bewertungen.ID_LRT, eSprache.Spr_04)
        End Select

        Return "LRT"

    End Function
    ''' <summary>
    ''' Example: name "A" with BfN id "B" gives "A (B)"; if the id is blank or equals the name
    ''' ignoring case, only the trimmed name is returned.
    ''' </summary>
    Public Function HeaderAdditionalText() As String

        Select Case SelectedPage
            Case ePages_FFHLRTMonitoring.Bewertungen
                If FFHLRT_Bewertungen.Ort Is Nothing Then Return ""

                If FFHLRT_Bewertungen.Ort.Ortsbezeichnung.Trim.ToUpper <> FFHLRT_Bewertungen.Ort.ID_Ort_FFH_BfN.Trim.ToUpper AndAlso
                    FFHLRT_Bewertungen.Ort.ID_Ort_FFH_BfN.Trim <> "" Then
                    Return FFHLRT_Bewertungen.Ort.Ortsbezeichnung.Trim & " (" & FFHLRT_Bewertungen.Ort.ID_Ort_FFH_BfN.Trim & ")"
                End If
                Return FFHLRT_Bewertungen.Ort.Ortsbezeichnung.Trim

        End Select

        Return ""

    End Function

    Public Sub EditOrt()

        If SelectedPage <> ePages_FFHLRTMonitoring.Bewertungen Then Exit Sub

        EditOrt(FFHLRT_Bewertungen.Ort)
    End Sub
    ''' <summary>
    ''' The wait cursor and DoEvents repaint the control before the modal dialog opens. Place data
    ''' is refreshed when the dialog returns OK or when Ort_Edit reported a save while it was open.
    ''' </summary>
    Private Sub EditOrt(Ort As clsOrt)

        If Ort Is Nothing Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        System.Windows.Forms.Application.DoEvents()

        If _EditOrt Is Nothing Then
            _EditOrt = New frmEditOrt(_App, Ort.GUID_Ort)
        Else
            _EditOrt.GUID_Ort = Ort.GUID_Ort
        End If
        _OrtGespeichert = False

        With _EditOrt
            If .ShowDialog(Me) = DialogResult.OK OrElse _OrtGespeichert Then
                FFHLRT_Bewertungen.RefreshData_Ort()
            End If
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
    ''' Re-raised unchanged from FFHLRT_Bewertungen.OrtsdatenGeladen.
    ''' </summary>
    Public Event OrtsdatenGeladen()
    Private Sub Bewertungen_OrtsdatenGeladen() Handles FFHLRT_Bewertungen.OrtsdatenGeladen

        RaiseEvent OrtsdatenGeladen()

    End Sub

    ''' <summary>
    ''' Empty outside the Bewertungen page.
    ''' </summary>
    Public ReadOnly Property Ortsfehler As String
        Get
            If SelectedPage <> ePages_FFHLRTMonitoring.Bewertungen Then Return ""

            Return FFHLRT_Bewertungen.Ortsfehler
        End Get

    End Property
    Public Sub ZeigeOrtsfehler()

        If SelectedPage <> ePages_FFHLRTMonitoring.Bewertungen Then Exit Sub

        FFHLRT_Bewertungen.ZeigeOrtsfehler()

    End Sub
    ''' <summary>
    ''' Callers get Nothing outside the Bewertungen page and must handle it.
    ''' </summary>
    Public Function KartenMenue() As DevExpress.Utils.Menu.DXPopupMenu

        If SelectedPage <> ePages_FFHLRTMonitoring.Bewertungen Then Return Nothing

        Return FFHLRT_Bewertungen.KartenMenue()

    End Function

    Public Function BearbeitenMenue() As DevExpress.Utils.Menu.DXPopupMenu

        If SelectedPage <> ePages_FFHLRTMonitoring.Bewertungen Then Return Nothing

        Return FFHLRT_Bewertungen.BearbeitenMenue()

    End Function

    ''' <summary>
    ''' Records that the place was saved from inside the dialog; EditOrt reads this after ShowDialog
    ''' returns.
    ''' </summary>
    Private Sub _EditOrt_Ort_Edit(Ort As clsOrt) Handles _EditOrt.Ort_Edit
        _OrtGespeichert = True
    End Sub

    ''' <summary>
    ''' The reused map is cleared of the four geometry types before the place is drawn, so geometry
    ''' from an earlier call does not remain. A point is set only when either coordinate is
    ''' non-zero, in EPSG 4326 (WGS84). The cursor is reset before the modal ShowDialog and again
    ''' afterwards.
    ''' </summary>
    Private Sub ShowInMap(Ort As clsOrt)
        If Ort Is Nothing Then Exit Sub

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        If _Map Is Nothing Then
            _Map = New UserControls.clsMap
        End If

        With _Map
            .Application = Application
            .Result_RasterValueLength = 5
            .AllowEdit = False

            .ClearGeometries(UserControls.clsMap.eGeometrieTypes.FieldInfo)
            .ClearGeometries(UserControls.clsMap.eGeometrieTypes.Untersuchungsgebiet)
            .ClearGeometries(UserControls.clsMap.eGeometrieTypes.Teilgebiet)
            .ClearGeometries(UserControls.clsMap.eGeometrieTypes.LRTFlaeche)

            If Ort.xWGS84 <> 0 OrElse Ort.yWGS84 <> 0 Then .SetFundpunkt(Ort.xWGS84, Ort.yWGS84, 4326)
            If Ort.Geometry IsNot Nothing Then .AddGeometrie(Ort.Geometry, 30, True, False)

            System.Windows.Forms.Cursor.Current = Cursors.Default
            .ShowDialog(Me)
        End With

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub
    Private Sub FfH_Bewertungen_ShowInMap(Ort As clsOrt) Handles FFHLRT_Bewertungen.ShowInMap

        ShowInMap(Ort)

    End Sub

    ''' <summary>
    ''' Copies LRT, year and mode from the summary selector before starting the summary, which
    ''' always uses the selector's current values.
    ''' </summary>
    Private Sub FfHLRT_Summary_Selector_DoSummary() Handles FfHLRT_Summary_Selector.DoSummary

        With FfHLRT_Summary
            .ID_LRT = FfHLRT_Summary_Selector.ID_LRT
            .Jahr = FfHLRT_Summary_Selector.Jahr
            .Mode = FfHLRT_Summary_Selector.Mode

            .DoSummary()
        End With

    End Sub
    Private Sub FFHLRT_Bewertungen_ShowGroup(GUID_Group As String) Handles FFHLRT_Bewertungen.ShowGroup

        RaiseEvent ShowGroup(GUID_Group)

    End Sub

    ''' <summary>
    ''' Opens a record chosen in the summary on the Bewertungen page.
    ''' </summary>
    Private Sub FfHLRT_Summary_LoadFFHData(ID_LRT As Integer, GUID_Ort As String, Jahr As Integer) Handles FfHLRT_Summary.LoadFFHData

        LoadFFHData(ID_LRT, GUID_Ort, Jahr)

    End Sub
    ''' <summary>
    ''' The page is switched before SetData, so any refresh the selector triggers runs against the
    ''' Bewertungen page. The Bundesland derived from the BfN code is raised only when it is greater
    ''' than 0. Without a selector, only the page switch and the Bundesland event happen.
    ''' </summary>
    Public Sub LoadFFHData(ID_LRT As Integer, GUID_Ort As String, Jahr As Integer)
        Dim sOrtFFH As String = ""

        ' On MSSQL_Spatial the stored GUID column is upper-cased for the comparison; other DBMS
        ' compare GUID_Ort directly.
        Select Case Application.Database.DBMS
            Case eDBMS.MSSQL_Spatial
                sOrtFFH = NZ(Application.Database.DLookup("ID_Ort_FFH_BFN", "tblGeometrie", "UPPER(GUID_Ort)=" & clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True)), "")
            Case Else
                sOrtFFH = NZ(Application.Database.DLookup("ID_Ort_FFH_BFN", "tblGeometrie", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True)), "")
        End Select
        sOrtFFH = _App.NetObjects.Functions.GetFFHIDOrtBfN(sOrtFFH)

        Dim Bundesland As eBundeslaender = Application.NetObjects.Functions.GetBundeslandFromFFHCode(sOrtFFH)

        If Bundesland > 0 Then
            RaiseEvent SetBundesland(Bundesland)
        End If

        SelectedPage = ePages_FFHLRTMonitoring.Bewertungen

        If FFHLRT_Selector Is Nothing Then Exit Sub

        With FFHLRT_Selector
            .SetData(ID_LRT, Jahr, GUID_Ort)
        End With

    End Sub
    Public Sub RefreshCombos()

        If FFHLRT_Selector Is Nothing Then Exit Sub
        FFHLRT_Selector.RefreshCombos()
    End Sub

    ''' <summary>
    ''' The observer picked in the selector is pushed into FFHLRT_Bewertungen.
    ''' </summary>
    Private Sub FFHLRT_Selector_BearbeiterChanged() Handles FFHLRT_Selector.BearbeiterChanged

        FFHLRT_Bewertungen.GUID_Beobachter = FFHLRT_Selector.GUID_Beobachter

    End Sub

    ''' <summary>
    ''' Export wait-bar events are only forwarded; the host shows or closes the bar.
    ''' </summary>
    Private Sub _Export_CloseWaitBar() Handles _Export.CloseWaitBar

        RaiseEvent CloseWaitBar()

    End Sub

    Private Sub _Export_ShowWaitBar(sText As String) Handles _Export.ShowWaitBar

        RaiseEvent ShowWaitBar(sText)

    End Sub
    ''' <summary>
    ''' Releases the cached map and edit dialogs together with this control, since they are reused
    ''' and never closed for good elsewhere.
    ''' </summary>
    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed

        If _Map IsNot Nothing Then _Map.Dispose()
        If _EditOrt IsNot Nothing Then _EditOrt.Dispose()

    End Sub
End Class
End Namespace
