' Hosts three docked panels (observation list, assessments, summary) and shows one at a time,
' while selector controls owned elsewhere and handed in through SetAuswahlControls supply the
' species, year, area and observer. Assigning Application passes it to the child controls and runs
' InitControl once, which opens the assessment page. Each selector change goes through
' RefreshControl, which copies the selector keys into the visible child and reloads it only when a
' key differs or a reload was requested. Events from the children are either relayed outward or
' answered with dialogs kept in fields, reused on later calls and disposed with the control.
' Leaving the assessment page, exporting XML and showing the PDF all store the assessments first.
Option Explicit On
Option Infer Off
Option Strict On

Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.UserControls.DevEx

Namespace DevEx
Public Class ctlFFHMonitoringArten
    Inherits Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Stays Nothing until the Application setter runs; RefreshControl does nothing while it is
    ''' Nothing.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' The map, place editor, column selection, exporter and add-observation dialogs are created on
    ''' first use and then reused, so each caller must reassign every property it relies on.
    ''' </summary>
    Private WithEvents _Map As clsMap = Nothing
    Private WithEvents _EditOrt As frmEditOrt = Nothing
    ''' <summary>
    ''' Reset to False just before the place editor opens and set by its Ort_Edit event, so a save
    ''' made inside the dialog still refreshes the place data when the dialog is closed without OK.
    ''' </summary>
    Private _OrtGespeichert As Boolean = False
    Private WithEvents _ColSelection As UserControls.DevEx.frmColumnSelection = Nothing
    Private WithEvents _Export As clsExport
    Private _AddBeobachtung As frmAddFFHBeobachtung = Nothing
    Public Event ShowEingabe(ByVal GUID_Daten As String)
    Public Event BewertungenLoaded()
    ''' <summary>
    ''' Raised only by LoadFFHData, and only when the state derived from the BfN place code is
    ''' greater than zero.
    ''' </summary>
    Public Event SetBundesland(Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)
    Public Event ShowWaitBar(sText As String)
    Public Event CloseWaitBar()


#Region " Properties "

    ''' <summary>
    ''' NoPage is the starting value and shows no panel; each of the other three values matches one
    ''' panel and one selector visibility rule.
    ''' </summary>
    Public Enum ePages_FFHMonitoring As Integer
        NoPage = 0
        Beobachtungen = 1
        Bewertungen = 2
        Zusammenfassung = 4
    End Enum

    ''' <summary>
    ''' Set from outside through SetAuswahlControls; because both fields are WithEvents, assigning
    ''' them hooks their events and setting them to Nothing unhooks them.
    ''' </summary>
    Private WithEvents FfH_Selector As FFH_Selector = Nothing
    Private WithEvents FfH_Summary_Selector As FFH_Summary_Selector = Nothing
    Private _SelectedPage As ePages_FFHMonitoring = ePages_FFHMonitoring.NoPage

    ''' <summary>
    ''' Returns 0 while no selector is attached, which is the same value as "no species".
    ''' </summary>
    Public ReadOnly Property AuswahlID As Integer
        Get
            If FfH_Selector Is Nothing Then Return 0
            Return FfH_Selector.ID_Art
        End Get
    End Property

    Public ReadOnly Property AuswahlUG As String
        Get
            If FfH_Selector Is Nothing Then Return ""
            Return FfH_Selector.GUID_Ort_UG
        End Get
    End Property

    Public ReadOnly Property CanNavigatePrev As Boolean
        Get
            If FfH_Selector Is Nothing Then Return False
            Return FfH_Selector.CanNavigatePrev
        End Get
    End Property

    Public ReadOnly Property CanNavigateNext As Boolean
        Get
            If FfH_Selector Is Nothing Then Return False
            Return FfH_Selector.CanNavigateNext
        End Get
    End Property

    ''' <summary>
    ''' Forwarded to the designer-created assessment control without a page check, unlike
    ''' CanAddBeobachtung further down.
    ''' </summary>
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
    ''' The setter always runs WechsleBereich, even for the current page, so setting the same value
    ''' again still re-applies visibility, re-syncs the keys and raises BewertungenLoaded; a forced
    ''' reload happens only on an actual change.
    ''' </summary>
    Public Property SelectedPage As ePages_FFHMonitoring
        Get
            Return _SelectedPage
        End Get
        Set(value As ePages_FFHMonitoring)
            WechsleBereich(value)
        End Set
    End Property

    Public Overloads Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' A Nothing value is ignored and leaves the previous application in place.
            If value Is Nothing Then Exit Property
            _App = value
            FfH_Bewertungen.Application = _App
            FFH_Beobachtungen.Application = _App
            FfH_Summary.Application = _App
            ' Runs after the children have their application, because InitControl switches to the
            ' assessment page and that switch reloads the assessment control.
            InitControl()
        End Set
    End Property

#End Region

#Region " Button-Properties "

    ''' <summary>
    ''' These flags live only in the assessment control; this control only forwards them and keeps
    ''' no copy.
    ''' </summary>
    Public Property IsShowOrtsdaten() As Boolean
        Get
            Return FfH_Bewertungen.IsShowOrtsdaten
        End Get
        Set(ByVal value As Boolean)
            FfH_Bewertungen.IsShowOrtsdaten = value
        End Set
    End Property

    Public Property IsShowParameterInfos() As Boolean
        Get
            Return FfH_Bewertungen.IsShowParameterInfos
        End Get
        Set(ByVal value As Boolean)
            FfH_Bewertungen.IsShowParameterInfos = value
        End Set
    End Property

    Public Property IsShowEmptyParameters() As Boolean
        Get
            Return FfH_Bewertungen.IsShowEmptyParameters
        End Get
        Set(ByVal value As Boolean)
            FfH_Bewertungen.IsShowEmptyParameters = value
        End Set
    End Property

    Public Property IsShowZusatzinfos() As Boolean
        Get
            Return FfH_Bewertungen.IsShowZusatzinfos
        End Get
        Set(ByVal value As Boolean)
            FfH_Bewertungen.IsShowZusatzinfos = value
        End Set
    End Property

    Public Property IsWriteProtected() As Boolean
        Get
            Return FfH_Bewertungen.IsWriteProtected
        End Get
        Set(ByVal value As Boolean)
            FfH_Bewertungen.IsWriteProtected = value
        End Set
    End Property

    Public Property IsShowGesamtbewertungen() As Boolean
        Get
            Return FfH_Bewertungen.IsShowGesamtbewertungen
        End Get
        Set(ByVal value As Boolean)
            FfH_Bewertungen.IsShowGesamtbewertungen = value
        End Set
    End Property

#End Region

#Region " Methods "

    Private _IsInit As Boolean = False
    Public Sub InitControl()
        ' The guard keeps later Application assignments from docking again and from sending the
        ' user back to the assessment page.
        If _IsInit Then Exit Sub

        Panel_Beobachtungen.Dock = DockStyle.Fill
        Panel_Bewertungen.Dock = DockStyle.Fill
        Panel_Zusammenfassung.Dock = DockStyle.Fill
        ' Because _SelectedPage is still NoPage here, the switch counts as a change, so nothing is
        ' stored first and the assessments are reloaded.
        SelectedPage = ePages_FFHMonitoring.Bewertungen

        _IsInit = True
    End Sub

    ''' <summary>
    ''' Nothing is refreshed here; the new selectors drive the page through their SelectionChanged
    ''' event or a later RefreshControl call.
    ''' </summary>
    Public Sub SetAuswahlControls(ByVal oAuswahl As FFH_Selector, oZusammenfassung As FFH_Summary_Selector)
        FfH_Selector = oAuswahl
        FfH_Summary_Selector = oZusammenfassung
    End Sub

    Public Sub NavigateNext()
        If FfH_Selector Is Nothing Then Exit Sub
        FfH_Selector.NavigateNext()
    End Sub

    Public Sub NavigatePrev()
        If FfH_Selector Is Nothing Then Exit Sub
        FfH_Selector.NavigatePrev()
    End Sub

    ''' <summary>
    ''' Only the references and event hookups are dropped; the selector controls are neither hidden
    ''' nor disposed.
    ''' </summary>
    Public Sub AuswahlLoesen()
        FfH_Selector = Nothing
        FfH_Summary_Selector = Nothing
    End Sub

    Public Sub AuswahlAusblenden()
        If Not FfH_Selector Is Nothing Then FfH_Selector.Visible = False
        If Not FfH_Summary_Selector Is Nothing Then FfH_Summary_Selector.Visible = False
    End Sub

    ''' <summary>
    ''' Re-applies the selector visibility that belongs to the current page.
    ''' </summary>
    Public Sub AuswahlAnzeigen()
        ZeigeAuswahl(_SelectedPage)
    End Sub

    ''' <summary>
    ''' Example, switching from the assessment page to the observation page: Changed is True, the
    ''' assessments are stored without reload, the page is set, the selectors are shown,
    ''' RefreshControl syncs the observation list, BewertungenLoaded is raised, and the list is then
    ''' reloaded in any case.
    ''' </summary>
    Private Sub WechsleBereich(ByVal nBereich As ePages_FFHMonitoring)
        Dim Changed As Boolean = nBereich <> _SelectedPage

        ' Pending assessment edits are written before the page changes; no reload is requested
        ' because that panel is about to be hidden.
        If Changed AndAlso _SelectedPage = ePages_FFHMonitoring.Bewertungen Then FFH_Bewertungen_Store(False)

        _SelectedPage = nBereich
        ZeigeAuswahl(nBereich)
        RefreshControl(False)
        RaiseEvent BewertungenLoaded()

        ' From here on the code runs only after a real change; the summary page gets no reload
        ' because it is computed on DoSummary.
        If Not Changed Then Exit Sub

        Select Case nBereich
            Case ePages_FFHMonitoring.Bewertungen
                FfH_Bewertungen.ReloadData()
            Case ePages_FFHMonitoring.Beobachtungen
                FFH_Beobachtungen.RefreshList(True)
        End Select
    End Sub

    Private Sub ZeigeAuswahl(ByVal nBereich As ePages_FFHMonitoring)
        If FfH_Selector Is Nothing Then Exit Sub

        ' One selector serves both the observation page and the assessment page; the summary
        ' selector is shown only on the summary page, and NoPage hides both.
        FfH_Selector.Visible = nBereich = ePages_FFHMonitoring.Beobachtungen OrElse nBereich = ePages_FFHMonitoring.Bewertungen
        FfH_Summary_Selector.Visible = nBereich = ePages_FFHMonitoring.Zusammenfassung
    End Sub

    ''' <summary>
    ''' ReloadData works as an accumulator: it starts as the caller's value and any key that differs
    ''' from the child sets it to True.
    ''' </summary>
    Public Sub RefreshControl(Optional ByVal ReloadData As Boolean = False)
        Dim sGUID_Ort As String = ""

        If _App Is Nothing Then Exit Sub
        If FfH_Selector Is Nothing Then Exit Sub

        ' Exactly one panel is visible for the three real pages; none is visible for NoPage.
        Panel_Beobachtungen.Visible = (SelectedPage = ePages_FFHMonitoring.Beobachtungen)
        Panel_Bewertungen.Visible = (SelectedPage = ePages_FFHMonitoring.Bewertungen)
        Panel_Zusammenfassung.Visible = (SelectedPage = ePages_FFHMonitoring.Zusammenfassung)

        Select Case SelectedPage
            Case ePages_FFHMonitoring.Beobachtungen
                If Not FFH_Beobachtungen Is Nothing Then

                    ' A blank or whitespace-only area GUID stays the empty start value, and
                    ' GUID_Equal then decides whether the child's area differs.
                    If FfH_Selector.GUID_Ort_UG.Trim <> "" Then _
                            sGUID_Ort = FfH_Selector.GUID_Ort_UG.Trim

                    If GUID_Equal(sGUID_Ort, FFH_Beobachtungen.GUID_Ort_UG) = False Then
                        FFH_Beobachtungen.GUID_Ort_UG = sGUID_Ort
                        ReloadData = True
                    End If

                    If FfH_Selector.Jahr <> FFH_Beobachtungen.Jahr Then
                        FFH_Beobachtungen.Jahr = FfH_Selector.Jahr
                        ReloadData = True
                    End If

                    If FfH_Selector.ID_Art <> FFH_Beobachtungen.ID_Art Then
                        FFH_Beobachtungen.ID_Art = FfH_Selector.ID_Art
                        ReloadData = True
                    End If

                    FFH_Beobachtungen.RefreshList(ReloadData)

                End If

            Case ePages_FFHMonitoring.Bewertungen
                ' The subarea overrides the area: area A with subarea B gives B, area A with a
                ' blank subarea gives A, and both blank leaves the empty start value.
                If FfH_Selector.GUID_Ort_UG.Trim <> "" Then sGUID_Ort = FfH_Selector.GUID_Ort_UG.Trim
                If FfH_Selector.GUID_Ort_TG.Trim <> "" Then sGUID_Ort = FfH_Selector.GUID_Ort_TG.Trim

                If GUID_Equal(sGUID_Ort, FfH_Bewertungen.GUID_Ort) = False Then
                    FfH_Bewertungen.GUID_Ort = sGUID_Ort
                    ReloadData = True
                End If

                ' With no subarea chosen, any subarea selection still held in the selector is
                ' cleared.
                If FfH_Selector.GUID_Ort_TG.Trim = "" Then FfH_Selector.ClearSelectionTeilgebiete()

                If FfH_Selector.Jahr <> FfH_Bewertungen.Jahr Then
                    FfH_Bewertungen.Jahr = FfH_Selector.Jahr
                    ReloadData = True
                End If

                If FfH_Selector.ID_Art <> FfH_Bewertungen.ID_Art Then
                    FfH_Bewertungen.ID_Art = FfH_Selector.ID_Art
                    ReloadData = True
                End If

                ' The reload runs once, after area, year and species have all been copied, so the
                ' child loads with a consistent set of keys.
                If ReloadData Then FfH_Bewertungen.ReloadData()

                ' After a possible reload the observer flows from the assessments back to the
                ' selector; BearbeiterChanged sends changes in the opposite direction.
                If GUID_Equal(FfH_Bewertungen.GUID_Beobachter, FfH_Selector.GUID_Beobachter) = False Then _
                        FfH_Selector.GUID_Beobachter = FfH_Bewertungen.GUID_Beobachter

        End Select

    End Sub

    ''' <summary>
    ''' The default column list is StdFields trimmed and joined with "|" (for example fields "Datum"
    ''' and "Art" give "Datum|Art"); it is used when no saved setting exists, and every non-empty
    ''' field of AllFields is then listed and checked if it matches a saved column, ignoring case.
    ''' </summary>
    Private Sub ShowColumnSelector()
        Dim Reg As New clsRegistry

        Cursor = Cursors.WaitCursor
        Refresh()

        If _ColSelection Is Nothing Then _ColSelection = New UserControls.DevEx.frmColumnSelection
        ' Clears the types left from an earlier opening of the reused dialog before they are
        ' rebuilt.
        _ColSelection.ClearTypes()
        Dim objBeob As New clsBeobachtungen(_App)
        objBeob.DatasetTyp = clsBeobachtungen.eDatasetTyp.FFH_Beob

        Dim ColumnsToSave As New System.Text.StringBuilder
        For Each Fieldname As String In objBeob.StdFields
            If ColumnsToSave.ToString = "" Then
                ColumnsToSave.Append(Fieldname.ToString.Trim)
            Else
                ColumnsToSave.Append("|" & Fieldname.ToString.Trim)
            End If
        Next

        Dim Columns As String = Reg.Get34uFormSetting(_App.Version.AppTitle, "UserControls.FFH_Beobachtungen", "Columns", ColumnsToSave.ToString)
        Dim Columns_() As String = Columns.Split("|"c)


        With _ColSelection
            .AddType("FFH_Beobachtungen", Nothing)
            For Each Fieldname As String In objBeob.AllFields
                If Fieldname.Trim = "" Then Continue For

                Dim bVisible As Boolean = False
                For Each SelColumn As String In Columns_
                    If SelColumn.ToLower.Trim = Fieldname.ToLower.Trim Then
                        bVisible = True : Exit For
                    End If
                Next

                .AddTypeColumn("FFH_Beobachtungen", Fieldname.ToString.Trim, Fieldname.ToString.Trim, bVisible)
            Next
        End With

        With _ColSelection
            .FillTypes()
            .SelectedType = "FFH_Beobachtungen"
        End With

        Cursor = Cursors.Default

        ' Modal; the selection is applied through the ApplyButtonClick event while the dialog is
        ' still open, not when ShowDialog returns.
        _ColSelection.ShowDialog(Me)

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Writes the checked columns, joined with "|", under the same registry key that
    ''' ShowColumnSelector reads, then forces the observation list to reload so the new column set
    ''' takes effect; with nothing checked an empty string is saved.
    ''' </summary>
    Private Sub ApplyColSelection()
        Dim Reg As New clsRegistry

        Dim CheckedItems As List(Of String)
        Dim Columns As New System.Text.StringBuilder
        CheckedItems = _ColSelection.CheckedItems(False)
        For Each stitle As String In CheckedItems
            If Columns.ToString = "" Then
                Columns.Append(stitle.ToString.Trim)
            Else
                Columns.Append("|" & stitle.ToString.Trim)
            End If
        Next
        Reg.Save34uFormSetting(_App.Version.AppTitle, "UserControls.FFH_Beobachtungen", "Columns", Columns.ToString)
        FFH_Beobachtungen.RefreshList(True)
    End Sub

#End Region

#Region " Bewertungen "

    Private Sub FfH_Selector_SelectionChanged() Handles FfH_Selector.SelectionChanged
        ' Any change in the selector re-syncs the visible page but never forces a reload by
        ' itself.
        RefreshControl(False)
    End Sub

    ''' <summary>
    ''' Incidental observation: the species is left at 0, the category comes from the event and only
    ''' coordinates are used; the flags are reset because the same cached dialog also serves
    ''' AddFFHBeobachtung.
    ''' </summary>
    Private Sub FfH_Bewertungen_AddBeibeobachtung(GUID_Ort As String, ID_Kategorie As Integer) Handles FfH_Bewertungen.AddBeibeobachtung
        If _AddBeobachtung Is Nothing Then _AddBeobachtung = New frmAddFFHBeobachtung(_App)

        With _AddBeobachtung
            .ID_Art = 0
            .ID_Kategorie = ID_Kategorie
            .GUID_Ort = GUID_Ort
            .UseOnlyCoordinates = True
            ' The two add paths each set their own fixed origin GUID on the shared dialog.
            .GUID_Datenbankherkunft = "{51E6A9E7-2EA6-4BF1-B10A-1EF7900C5AD4}"
            .GUID_Beobachter = FfH_Selector.GUID_Beobachter
            .IsNegativnachweis = False
            .IsNichtKartiert = False

            .ShowDialog(Me)
        End With
    End Sub

    ''' <summary>
    ''' The wait cursor stays on for as long as the modal dialog is open and is reset once it
    ''' closes.
    ''' </summary>
    Private Sub FfH_Bewertungen_AddFFHBeobachtung(GUID_Ort As String, IsNegativnachweis As Boolean, IsNichtKartiert As Boolean) Handles FfH_Bewertungen.AddFFHBeobachtung
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        If _AddBeobachtung Is Nothing Then _AddBeobachtung = New frmAddFFHBeobachtung(_App)

        With _AddBeobachtung
            ' Unlike the incidental path, the species comes from the assessments and coordinates
            ' are not the only location source.
            .ID_Art = FfH_Bewertungen.ID_Art
            .GUID_Ort = GUID_Ort
            .UseOnlyCoordinates = False
            .GUID_Datenbankherkunft = "{D794C535-0683-41AC-9D8B-5CB0D41686B0}"
            .GUID_Beobachter = FfH_Selector.GUID_Beobachter
            .IsNegativnachweis = IsNegativnachweis
            .IsNichtKartiert = IsNichtKartiert

            .ShowDialog(Me)
        End With

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' After the assessments load, the observer and the edit rights are pushed into the selector
    ''' before the event is passed on.
    ''' </summary>
    Private Sub FfH_Bewertungen_BewertungenLoaded() Handles FfH_Bewertungen.BewertungenLoaded
        If FfH_Selector Is Nothing Then Exit Sub
        If GUID_Equal(FfH_Selector.GUID_Beobachter, FfH_Bewertungen.GUID_Beobachter) = False Then _
                FfH_Selector.GUID_Beobachter = FfH_Bewertungen.GUID_Beobachter
        FfH_Selector.CanEdit = FfH_Bewertungen.CanEdit

        RaiseEvent BewertungenLoaded()
    End Sub

    ''' <summary>
    ''' Asks for a name; cancelling or entering only blanks ends without creating anything,
    ''' otherwise a place is created under the current area, stored and opened in the place editor,
    ''' after which the subarea list and the place data are refreshed.
    ''' </summary>
    Private Sub FfH_Selector_AddTeilgebiet() Handles FfH_Selector.AddTeilgebiet
        Dim Ort As clsOrt

        Using frmInput As New NORNERIO.Standard.Components.Forms.DevEx.frmInputExt()
            Dim sName As String = ""

            With frmInput
                .Text = _App.Version.AppTitle
                .Caption = "Bitte geben Sie die Ortsbezeichnung für das neue Teilgebiet an:"
                .HeaderText = "Neues Teilgebiet hinzufügen"
                .Height = 175
                .Width = 500
                .IsMultiLine = False
                .IsReadOnly = False
                .IsShowCaption = True
                .IsShowHeader = True

                ' Exit Sub inside the Using block still disposes the input form.
                If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                sName = .Value
            End With

            If sName.Trim = "" Then Exit Sub

            Ort = New clsOrt(_App, "", False)
            With Ort
                .Ortsbezeichnung = sName.Trim
                .GUID_Parent = FfH_Selector.GUID_Ort_UG
                .Mapping_ID_Ortstyp_Add(13)
            End With
        End Using

        ' If storing fails an error box is shown and neither the editor nor any refresh follows.
        If Not Ort.Store(False) Then
            _App.ShowMsgBox_Error("Teilgebiet nicht angelegt", "Das neue Teilgebiet konnte nicht angelegt werden.")
            Exit Sub
        End If

        ' The reused editor gets its GUID_Ort reset before the new Ort object is handed over.
        If _EditOrt Is Nothing Then
            _EditOrt = New frmEditOrt(_App, "")
        Else
            _EditOrt.GUID_Ort = ""
        End If

        With _EditOrt
            .Ort = Ort
            .ShowDialog(Me)
        End With

        FfH_Selector.RefreshTeilgebiete()
        FfH_Bewertungen.RefreshData_Ort()
    End Sub

    ''' <summary>
    ''' Defaults to storing with reload; WechsleBereich passes False because the page is being left.
    ''' </summary>
    Sub FFH_Bewertungen_Store(Optional ByVal ReloadData As Boolean = True)
        FfH_Bewertungen.Store(ReloadData)
    End Sub

    Sub FFH_Bewertungen_Cancel()
        FfH_Bewertungen.Cancel()
    End Sub

    Sub FFH_Bewertungen_CopyBewertungen()
        FfH_Bewertungen.CopyBewertungen()
    End Sub

    Sub FFH_Bewertungen_ShowOtherData()
        FfH_Bewertungen.ShowOtherData()
    End Sub

    ''' <summary>
    ''' Works only on the assessment page. Saves and reloads first so the export reads stored data,
    ''' checks the place type, looks up the BfN place ID and the year that ends the data period,
    ''' offers a file name and starts the exporter.
    ''' </summary>
    Sub ExportXML()
        Dim IO As String = ""
        Dim sID_Ort As String = ""
        Dim sID_Art As String = ""
        Dim Jahr As Integer = 0

        If SelectedPage <> ePages_FFHMonitoring.Bewertungen Then Exit Sub

        FfH_Bewertungen.Store(True)

        ' The type check, the ID lookup and the export itself use the investigation area
        ' GUID_Ort_UG.
        If Not _App.NetObjects.Functions.Ortstyp_Contains(FfH_Bewertungen.GUID_Ort_UG, _App, (12).ToString) Then
            _App.ShowMsgBox_Error("Kein FFH-Untersuchungsgebiet", "Der ausgewählte Ort ist kein FFH-Monitoring Untersuchungsgebiet.")
            Exit Sub
        End If

        ' NZ turns a missing lookup result into an empty string, so CStr never sees a null.
        sID_Ort = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                         "ID_Ort_FFH_BFN",
                                                         "tblGeometrie",
                                                         "GUID_Ort=" & FormatGUID(FfH_Bewertungen.GUID_Ort_UG, _App.Database.OLEDBConnection, ",", True),
                                                         _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), ""))
        ' The raw column value is normalised by GetFFHIDOrtBfN before it is checked and used in
        ' the file name.
        sID_Ort = _App.NetObjects.Functions.GetFFHIDOrtBfN(sID_Ort)

        sID_Art = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                         "BfN_Code",
                                                         "tblArten",
                                                         "ID_Art=" & FfH_Bewertungen.ID_Art,
                                                         _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), ""))

        Jahr = FfH_Bewertungen.Jahr
        Jahr = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr)

        ' A missing BfN place ID stops the export before the save dialog opens.
        If sID_Ort.Trim = "" Then
            _App.ShowMsgBox_Error("Keine ID-Ort (BfN) vergeben", "Für den ausgewählten Ort ist keine ID-Ort (BfN) vergeben.")
            Exit Sub
        End If

        ' The proposed name follows the pattern yyyy-MM-dd_<period end year>_<place ID>.xml, built
        ' from today's date.
        IO = Now.ToString("yyyy-MM-dd") & "_" & Jahr & "_" & sID_Ort.Trim & ".xml"
        IO = Application.ShowSaveFileDialog("Monitoring-Daten exportieren", "Forms.ctlFFHMonitoringArten", "LastSaveFFHXMLArten", "XML-Dateien (*.xml)|*.xml", 1, ".xml", IO)

        ' A cancelled save dialog gives an empty name, and the export stops there.
        If IO.Trim = "" Then Exit Sub

        'Exportieren
        If _Export Is Nothing Then _Export = New clsExport
        ' The cached exporter's progress messages come back through its ShowWaitBar and
        ' CloseWaitBar events, which this control relays outward.
        With _Export
            .Eigentuemer = Me
            .Application = Application
            .Type = clsEnums.eExportTypes.XML_Monitoring_Arten
            .ShowProgress = False
            .FileName = IO

            .Properties_Export_XML_Monitoring_Art.ID_Art = FfH_Bewertungen.ID_Art
            .Properties_Export_XML_Monitoring_Art.GUID_Ort = FfH_Bewertungen.GUID_Ort_UG
            ' The export gets the selected year itself; only the file name uses the period end
            ' year.
            .Properties_Export_XML_Monitoring_Art.Jahr = FfH_Bewertungen.Jahr
            .Properties_Export_XML_Monitoring_Art.IsTestExport = False
            .Properties_Export_XML_Monitoring_Art.Bundesland = _App.System.Bundesland
            .Properties_Export_XML_Monitoring_Art.BioReg = BioGeoRegion(FfH_Bewertungen.Ort_UG)
            ' Read from the settings of the export assistant; it becomes an empty string when none
            ' is saved.
            .Properties_Export_XML_Monitoring_Art.Personenkennzeichen = CStr(NZ(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "Assistents.frmAssiExportFFH", "PersonenkennzeichenArten", ""), ""))

            .StartExport("", False)
        End With

    End Sub

#End Region

#Region " Ortsdialoge "

    ''' <summary>
    ''' Uses the region derived from the BfN place ID when it is non-zero and falls back to the
    ''' region from coordinates; a missing place gives Undefined.
    ''' </summary>
    Private Shared Function BioGeoRegion(ByVal Ort As clsOrt) As clsEnums.eBioGeogrRegion
        If Ort Is Nothing Then Return clsEnums.eBioGeogrRegion.Undefined

        If Ort.BioGeoReg_ID_Ort_FFH_BfN <> 0 Then Return Ort.BioGeoReg_ID_Ort_FFH_BfN

        Return Ort.BioGeoReg_Coords
    End Function

#End Region

#Region " Dialoge starten "

    Public Sub ShowRegistrationForm()
        ' This action and the ones below run only on the assessment page; on other pages they do
        ' nothing or return Nothing or an empty string.
        If SelectedPage <> ePages_FFHMonitoring.Bewertungen Then Exit Sub
        FfH_Bewertungen.ShowRegistrationForm()
    End Sub

    Public Sub ShowPDF()
        If SelectedPage <> ePages_FFHMonitoring.Bewertungen Then Exit Sub

        ' Stores with reload first so the PDF reflects the current edits.
        FfH_Bewertungen.Store(True)
        FfH_Bewertungen.ShowFFHPDF()
    End Sub

    ''' <summary>
    ''' On the observation and assessment pages this returns the display text of the assessment
    ''' control's species; with species 0 or on any other page it returns "Arten".
    ''' </summary>
    Public Function HeaderText() As String
        Select Case SelectedPage
            Case ePages_FFHMonitoring.Beobachtungen, ePages_FFHMonitoring.Bewertungen
                If FfH_Bewertungen.ID_Art = 0 Then Return "Arten"
                Return _App.NetObjects.ArtData.ArtData(FfH_Bewertungen.ID_Art).DisplayText
        End Select

        Return "Arten"
    End Function

    ''' <summary>
    ''' Example: name "Nord" with BfN ID "N-01" gives "Nord (N-01)"; if the ID is blank or equals
    ''' the name ignoring case, only the trimmed name is returned.
    ''' </summary>
    Public Function HeaderAdditionalText() As String
        Select Case SelectedPage
            Case ePages_FFHMonitoring.Beobachtungen, ePages_FFHMonitoring.Bewertungen
                If FfH_Bewertungen.Ort Is Nothing Then Return ""

                If FfH_Bewertungen.Ort.Ortsbezeichnung.Trim.ToUpper <> FfH_Bewertungen.Ort.ID_Ort_FFH_BfN.Trim.ToUpper AndAlso
                        FfH_Bewertungen.Ort.ID_Ort_FFH_BfN.Trim <> "" Then
                    Return FfH_Bewertungen.Ort.Ortsbezeichnung.Trim & " (" & FfH_Bewertungen.Ort.ID_Ort_FFH_BfN.Trim & ")"
                End If

                Return FfH_Bewertungen.Ort.Ortsbezeichnung.Trim
        End Select

        Return ""
    End Function

    Public Sub EditOrt()
        If SelectedPage <> ePages_FFHMonitoring.Bewertungen Then Exit Sub
        EditOrt(FfH_Bewertungen.Ort)
    End Sub

    ''' <summary>
    ''' The cached editor is pointed at the new place by GUID; the place data is refreshed when the
    ''' dialog returns OK or when a save was reported during it.
    ''' </summary>
    Private Sub EditOrt(ByVal Ort As clsOrt)
        If Ort Is Nothing Then Exit Sub

        Cursor = Cursors.WaitCursor
        UseWaitCursor = True

        If _EditOrt Is Nothing Then
            _EditOrt = New frmEditOrt(_App, Ort.GUID_Ort)
        Else
            _EditOrt.GUID_Ort = Ort.GUID_Ort
        End If
        _OrtGespeichert = False

        With _EditOrt
            If .ShowDialog(Me) = DialogResult.OK OrElse _OrtGespeichert Then
                FfH_Bewertungen.RefreshData_Ort()
            End If
        End With

        UseWaitCursor = False
        Cursor = Cursors.Default
    End Sub

    Private Sub FfH_Bewertungen_EditOrt(Ort As clsOrt) Handles FfH_Bewertungen.EditOrt
        EditOrt(Ort)
    End Sub

    Public Sub ShowInMap()
        If SelectedPage <> ePages_FFHMonitoring.Bewertungen Then Exit Sub
        ShowInMap(FfH_Bewertungen.Ort)
    End Sub

    Public ReadOnly Property CanAddBeobachtung As Boolean
        Get
            If SelectedPage <> ePages_FFHMonitoring.Bewertungen Then Return False
            Return FfH_Bewertungen.CanAddBeobachtung
        End Get
    End Property

    Public Function BeobachtungsMenue() As DevExpress.Utils.Menu.DXPopupMenu
        If SelectedPage <> ePages_FFHMonitoring.Bewertungen Then Return Nothing
        Return FfH_Bewertungen.BeobachtungsMenue
    End Function

    Public Event OrtsdatenGeladen()
    Private Sub Bewertungen_OrtsdatenGeladen() Handles FfH_Bewertungen.OrtsdatenGeladen
        RaiseEvent OrtsdatenGeladen()
    End Sub

    Public ReadOnly Property Ortsfehler As String
        Get
            If SelectedPage <> ePages_FFHMonitoring.Bewertungen Then Return ""
            Return FfH_Bewertungen.Ortsfehler
        End Get
    End Property

    Public Sub ZeigeOrtsfehler()
        If SelectedPage <> ePages_FFHMonitoring.Bewertungen Then Exit Sub
        FfH_Bewertungen.ZeigeOrtsfehler()
    End Sub

    Public Function KartenMenue() As DevExpress.Utils.Menu.DXPopupMenu
        If SelectedPage <> ePages_FFHMonitoring.Bewertungen Then Return Nothing
        Return FfH_Bewertungen.KartenMenue
    End Function

    Public Function BearbeitenMenue() As DevExpress.Utils.Menu.DXPopupMenu
        If SelectedPage <> ePages_FFHMonitoring.Bewertungen Then Return Nothing
        Return FfH_Bewertungen.BearbeitenMenue
    End Function

    ''' <summary>
    ''' Records a save made inside the place editor so that EditOrt refreshes even when the dialog
    ''' is not closed with OK.
    ''' </summary>
    Private Sub _EditOrt_Ort_Edit(Ort As clsOrt) Handles _EditOrt.Ort_Edit
        _OrtGespeichert = True
    End Sub

    ''' <summary>
    ''' Opens the reused map read-only after clearing grid, marker, buffer and ray geometries from
    ''' the previous call; a marker is set only when at least one WGS84 coordinate is non-zero, and
    ''' the place geometry is added when present.
    ''' </summary>
    Private Sub ShowInMap(ByVal Ort As clsOrt)
        If Ort Is Nothing Then Exit Sub

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If _Map Is Nothing Then
            _Map = New clsMap
        End If

        With _Map
            .Application = Application
            .Result_RasterValueLength = 5

            .AllowEdit = False

            .ClearGeometries(clsMap.eGeometrieTypes.Gitter)
            .ClearGeometries(clsMap.eGeometrieTypes.Marker)
            .ClearGeometries(clsMap.eGeometrieTypes.Puffer)
            .ClearGeometries(clsMap.eGeometrieTypes.Strahl)

            If Ort.xWGS84 <> 0 OrElse Ort.yWGS84 <> 0 Then
                .SetFundpunkt(Ort.xWGS84, Ort.yWGS84, 4326)
            End If

            If Not Ort.Geometry Is Nothing Then
                .AddGeometrie(Ort.Geometry, 30, True, False)
            End If

            ' The cursor is reset before ShowDialog because the modal map blocks until it is
            ' closed.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            .ShowDialog(Me)
        End With

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub FfH_Bewertungen_ShowInMap(Ort As clsOrt) Handles FfH_Bewertungen.ShowInMap
        ShowInMap(Ort)
    End Sub

    ' Monitoring-Zusammenfassung anfordern
    Private Sub FfH_Summary_Selector_DoSummary() Handles FfH_Summary_Selector.DoSummary
        ' The summary is computed only on this request: species, year and mode are copied from the
        ' summary selector and DoSummary then runs.
        With FfH_Summary
            .ID_Art = FfH_Summary_Selector.ID_Art
            .Jahr = FfH_Summary_Selector.Jahr
            .Mode = FfH_Summary_Selector.Mode

            .DoSummary()
        End With
    End Sub

#End Region

    Private Sub FfH_Beobachtungen_ShowColumnSelector() Handles FFH_Beobachtungen.ShowColumnSelector
        ShowColumnSelector()
    End Sub

    ''' <summary>
    ''' Fires while the column dialog is still open, so the list updates without closing it.
    ''' </summary>
    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
        ApplyColSelection()
    End Sub

    Private Sub FFH_Beobachtungen_ShowEingabe(GUID_Daten As String) Handles FFH_Beobachtungen.ShowEingabe
        RaiseEvent ShowEingabe(GUID_Daten)
    End Sub

    Private Sub FfH_Summary_LoadFFHData(ID_Art As Integer, GUID_Ort As String, Jahr As Integer) Handles FfH_Summary.LoadFFHData
        ' A row chosen in the summary opens its data on the assessment page.
        LoadFFHData(ID_Art, GUID_Ort, Jahr)
    End Sub

    ''' <summary>
    ''' Looks up the BfN place ID, on Oracle comparing with UPPER(GUID_Ort), derives the state from
    ''' it, switches to the assessment page and then hands species, year and place to the selector.
    ''' </summary>
    Sub LoadFFHData(ByVal ID_Art As Integer, ByVal GUID_Ort As String, ByVal Jahr As Integer)
        Dim IDOrtFFH As String = ""

        Select Case Application.Database.DBMS
            Case Enums.eDBMS.Oracle
                IDOrtFFH = CStr(NZ(Application.Database.DLookup("ID_Ort_FFH_BFN",
                                                     "tblGeometrie",
                                                     "UPPER(GUID_Ort)=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True)
                                                     ), ""))
            Case Else
                IDOrtFFH = CStr(NZ(Application.Database.DLookup("ID_Ort_FFH_BFN",
                                                 "tblGeometrie",
                                                 "GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True)
                                                 ), ""))
        End Select

        IDOrtFFH = _App.NetObjects.Functions.GetFFHIDOrtBfN(IDOrtFFH)

        Dim Bundesland As Enums.eBundeslaender = Application.NetObjects.Functions.GetBundeslandFromFFHCode(IDOrtFFH)

        If Bundesland > 0 Then
            RaiseEvent SetBundesland(Bundesland)
        End If

        ' The page switch comes before SetData, so pending assessment edits are stored while the
        ' old keys are still active.
        SelectedPage = ePages_FFHMonitoring.Bewertungen

        If FfH_Selector Is Nothing Then Exit Sub
        FfH_Selector.SetData(ID_Art, Jahr, GUID_Ort)
    End Sub

    Public Sub RefreshCombos()
        If FfH_Selector Is Nothing Then Exit Sub
        FfH_Selector.RefreshCombos()
    End Sub

    Private Sub FfH_Selector_BearbeiterChanged() Handles FfH_Selector.BearbeiterChanged
        ' Observer changes made in the selector go into the assessments, the opposite direction of
        ' the sync in RefreshControl and BewertungenLoaded.
        FfH_Bewertungen.GUID_Beobachter = FfH_Selector.GUID_Beobachter
    End Sub

    ''' <summary>
    ''' Relays the export's progress events, since the wait bar is owned by the caller of this
    ''' control.
    ''' </summary>
    Private Sub _Export_CloseWaitBar() Handles _Export.CloseWaitBar
        RaiseEvent CloseWaitBar()
    End Sub

    Private Sub _Export_ShowWaitBar(sText As String) Handles _Export.ShowWaitBar
        RaiseEvent ShowWaitBar(sText)
    End Sub


    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
        ' The null-conditional calls skip dialogs that were never created.
        _Map?.Dispose()
        _EditOrt?.Dispose()
        _ColSelection?.Dispose()
        _AddBeobachtung?.Dispose()
    End Sub

End Class
End Namespace
