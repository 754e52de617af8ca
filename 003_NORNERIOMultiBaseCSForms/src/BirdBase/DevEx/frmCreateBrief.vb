' Builds and shows letters as PDF documents for one bird observation record, in three modes chosen
' by a tab: letters that still must be printed (Druckpflicht), letters already printed (Gedruckt),
' and a free choice of any letter type (Alle). Assigning Beobachtungen and GUID_Daten triggers
' FillData, which rebuilds the list for the current mode and then refreshes the recipient combo,
' the option checkboxes and the status text from the new selection. In the must-print mode each
' letter keeps its own option set in a dictionary keyed by its GUID. That set is written back from
' the checkboxes whenever the selection moves or printing starts. Printing builds each PDF through
' one shared letter editor, passes it as base64 plus a stream to a preview dialog, then updates
' the print status and reloads the list. The flags _LoadData and _IsModuswechsel keep event
' handlers quiet while the code itself changes controls.
Imports System.ComponentModel
Imports System.Data.DataView
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports OP = NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.PDF.Engine
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports clsGlobalFunctions = NORNERIO.Standard.Components.clsGlobalFunctions
Imports HA = NORNERIO.MultiBaseCS.Assistents

Namespace BirdBase.DevEx
Public Class frmCreateBrief
#Region "Declarations"
#Region "Global Declarations"
    ''' <summary>
    ''' Key for the saved window state and the four option defaults, passed to RestoreFormStatus,
    ''' SaveFormStatus and every Get34uFormSetting and Save34uFormSetting call in this form.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.BirdBase.frmCreateBrief"
    Private _App As clsApplication
    Private _BriefEditor As clsBriefEditor
    ''' <summary>
    ''' Single cached letter behind the Brief property; it is replaced whenever a letter with a
    ''' different GUID is requested.
    ''' </summary>
    Private _Brief As clsBrief
    Private _Func As clsBirdBaseFunctionsUpdateZusatzData
    Private _Functions As clsBirdBaseFunctions
    Private _GUID_Daten As String
    Private _Beobachtungen As clsBirdBaseBeobachtungen
    Private _Briefe As clsBriefe
    ''' <summary>
    ''' Current mode; the constructor starts it as Druckpflicht, and SetzeModus reloads data only
    ''' when it actually changes.
    ''' </summary>
    Private _Type As eType
    Private _Converter As OP.clsConverter_BirdBase
#End Region
#Region "Zusatzstrukturen"
    ''' <summary>
    ''' Per-letter options for the must-print list, keyed by FormatGUID_Std of the letter GUID.
    ''' FillListen creates an entry only for a letter it has not seen, and entries are never
    ''' dropped, only replaced by StoreConfigData, so a user's changes survive refills and mode
    ''' switches while the form is open. Because udtBriefConfig is a structure, reading an entry
    ''' yields a copy.
    ''' </summary>
    Private _BriefeConfig As New Dictionary(Of String, udtBriefConfig)
    ''' <summary>
    ''' GUID of the letter whose options the checkboxes currently show; StoreConfigData writes the
    ''' checkboxes back under this key, so it must be updated only after storing.
    ''' </summary>
    Private _GUID_Brief_Selected As String = ""
    ''' <summary>
    ''' True while code fills lists or sets checkboxes; the selection and CheckedChanged handlers
    ''' then return early so programmatic changes neither store options, refresh twice nor overwrite
    ''' registry settings.
    ''' </summary>
    Private _LoadData As Boolean = False
    ''' <summary>
    ''' True while InitForm selects the starting tab, so the tab events skip the mode switch and do
    ''' not call FillData before any data is assigned.
    ''' </summary>
    Private _IsModuswechsel As Boolean = False
#End Region
#End Region

#Region "Properties"
    ''' <summary>
    ''' This helper, like UpdateZusatzData and Converter, is created lazily on first access with the
    ''' current _App, so Application must be set before any of them is used.
    ''' </summary>
    Private ReadOnly Property Functions As clsBirdBaseFunctions
        Get
            If _Functions Is Nothing Then _Functions = New clsBirdBaseFunctions(_App)
            Return _Functions
        End Get
    End Property
    Private ReadOnly Property UpdateZusatzData As clsBirdBaseFunctionsUpdateZusatzData
        Get
            If _Func Is Nothing Then _Func = New clsBirdBaseFunctionsUpdateZusatzData(_App)
            Return _Func
        End Get
    End Property
    Private ReadOnly Property Converter As OP.clsConverter_BirdBase
        Get
            If _Converter Is Nothing Then _Converter = New OP.clsConverter_BirdBase(_App)
            Return _Converter
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing for an empty GUID; otherwise reuses the cached letter when GUID_Equal
    ''' matches, so a formatting difference does not force a reload, and loads a new letter only for
    ''' a different GUID.
    ''' </summary>
    Private ReadOnly Property Brief(ByVal GUID_Brief As String) As clsBrief
        Get
            If GUID_Empty(GUID_Brief) Then Return Nothing
            If _Brief Is Nothing Then
                _Brief = New clsBrief(_App, GUID_Brief)
            Else
                If Not GUID_Equal(_Brief.GUID_Brief, GUID_Brief) Then _Brief = New clsBrief(_App, GUID_Brief)
            End If
            Return _Brief
        End Get
    End Property
    Private ReadOnly Property Briefe As clsBriefe
        Get
            If _Briefe Is Nothing Then _Briefe = New clsBriefe(_App)
            ' GUID_Daten is copied on every access, so the collection follows the record currently
            ' shown even after GUID_Daten changes.
            _Briefe.GUID_Daten = Me.GUID_Daten
            Return _Briefe
        End Get
    End Property
    Public Property Beobachtungen As clsBirdBaseBeobachtungen
        Get
            Return _Beobachtungen
        End Get
        Set(value As clsBirdBaseBeobachtungen)
            ' Assigning triggers a full reload. Assign this before GUID_Daten: FillData reads
            ' Beobachtungen.Flag_DataValid directly, whereas with GUID_Daten still empty
            ' FillListen stops early.
            _Beobachtungen = value
            Me.FillData()
        End Set
    End Property
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Setting the application also restores the window layout and option defaults through
            ' InitForm.
            _App = value
            Me.InitForm()
        End Set
    End Property
    Private ReadOnly Property BriefEditor As clsBriefEditor
        Get
            ' Returns Nothing until an application is set; after that the same editor instance is
            ' reused, so CreatePDFDocument overwrites its settings for every letter.
            If _App Is Nothing Then Return Nothing
            If _BriefEditor Is Nothing Then _BriefEditor = New clsBriefEditor(_App)
            Return _BriefEditor
        End Get
    End Property
    Public Property GUID_Daten As String
        Get
            ' Stored as given but returned through FormatGUID_Std, so comparisons and assignments
            ' elsewhere see one GUID format.
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
        End Get
        Set(value As String)
            _GUID_Daten = value
            ' Each assignment reloads the lists and controls for the new record.
            Me.FillData()
        End Set
    End Property
#End Region

#Region "Konstruktor und Formular-/Steuerelement-Initialisierung"
    ''' <summary>
    ''' Fields are reset before InitializeComponent, and the Application assignment comes last
    ''' because InitForm touches controls that only exist after InitializeComponent.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        _App = Nothing
        _BriefEditor = Nothing
        _Brief = Nothing
        _Func = Nothing
        _Functions = Nothing
        _GUID_Daten = ""
        _Beobachtungen = Nothing
        _Briefe = Nothing
        _Type = eType.Druckpflicht
        _Converter = Nothing

        Me.InitializeComponent()
        Me.Application = Application
    End Sub
    Private Sub InitForm()
        If _App Is Nothing Then Return

        ' Restores the window state that the Closing handler saves under the same key.
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, Me.Width, Me.Height, -1, -1)
        ' With this flag set, SelectedPageChanging returns at once and SetzeModus exits, so
        ' selecting the first page does not reload data.
        _IsModuswechsel = True
        Me.tabAnsicht.SelectedTabPage = pageDruckpflicht
        _IsModuswechsel = False
        ' Guards the checkbox assignments below so CheckedChanged does not write the values
        ' straight back. Each setting defaults to "0", so CBool gives False when nothing is stored
        ' and True for a stored "1".
        _LoadData = True
        chkInsertLebensgeschichte.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertLebensgeschichte", "0"))
        chkUseBrief.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseBrief", "0"))
        chkInsertEuringCode.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertEuringCode", "0"))
        chkInsertPointLinks.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertPointLinks", "0"))
        _LoadData = False
    End Sub
    ''' <summary>
    ''' Before a page change, every list and option group is made visible so the new page starts
    ''' from a full layout; RefreshDesign later hides what the new mode does not use. The
    ''' Try/Finally around BeginUpdate and EndUpdate batches the changes and re-enables layout
    ''' updates even on error.
    ''' </summary>
    Private Sub tabAnsicht_SelectedPageChanging(sender As Object, e As DevExpress.XtraLayout.LayoutTabPageChangingEventArgs) Handles tabAnsicht.SelectedPageChanging
        If _IsModuswechsel Then Exit Sub

        Me.LayoutMain.BeginUpdate()
        Try
            For Each i In New DevExpress.XtraLayout.BaseLayoutItem() {itemListeChecked, itemListe, GruppeInfo, GruppeOptionen, GruppeFelder}
                i.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Next
        Finally
            Me.LayoutMain.EndUpdate()
        End Try
    End Sub
    Private Sub tabAnsicht_SelectedPageChanged(sender As Object, e As DevExpress.XtraLayout.LayoutTabPageChangedEventArgs) Handles tabAnsicht.SelectedPageChanged
        Dim grp As DevExpress.XtraLayout.LayoutControlGroup = TryCast(tabAnsicht.SelectedTabPage, DevExpress.XtraLayout.LayoutControlGroup)
        If grp Is Nothing Then Exit Sub

        ' One shared middle group holds the lists and options; it is moved into whichever page is
        ' now selected, so every tab shows the same controls.
        If GruppeMitte.Parent IsNot grp Then
            Me.LayoutMain.BeginUpdate()
            Try
                grp.AddItem(GruppeMitte)
            Finally
                Me.LayoutMain.EndUpdate()
            End Try
        End If
        ' Page to mode: pageGedruckt gives Gedruckt, pageFreierDruck gives Alle, and any other
        ' page gives Druckpflicht.
        If grp Is pageGedruckt Then
            SetzeModus(eType.Gedruckt)
        Else
            If grp Is pageFreierDruck Then
                SetzeModus(eType.Alle)
            Else
                SetzeModus(eType.Druckpflicht)
            End If
        End If
    End Sub
    Private Sub SetzeModus(ByVal Modus As eType)
        If _IsModuswechsel Then Exit Sub
        ' Selecting the tab of the current mode does nothing, avoiding a needless reload.
        If _Type = Modus Then Exit Sub

        _Type = Modus
        Me.FillData()
    End Sub
    ''' <summary>
    ''' The optional arguments choose what to reselect after the reload: a letter GUID in the two
    ''' letter lists or a letter type ID in the free list; with the defaults the first item is
    ''' taken. Layout is set first, lists are filled under _LoadData, then recipient and controls
    ''' are refreshed from the new selection.
    ''' </summary>
    Private Sub FillData(Optional ByVal GUID_Brief_Selected As String = "", Optional ByVal ID_Brieftyp_Selected As Integer = 0)
        ' Observation data flagged as invalid is reloaded before anything below reads from it.
        If Not Beobachtungen.Flag_DataValid Then
            Beobachtungen.ResetAll(True)
        End If

        Me.RefreshDesign()
        _LoadData = True
        Try
            FillDataInt(GUID_Brief_Selected, ID_Brieftyp_Selected)
        Finally
            _LoadData = False
        End Try
        ' Called after _LoadData is cleared because the list selection events were suppressed
        ' during filling; these two refreshes stand in for them.
        Me.RefreshAdressatList()
        Me.RefreshButtons()
    End Sub
    Private Sub FillDataInt(ByVal GUID_Brief_Selected As String, ByVal ID_Brieftyp_Selected As Integer)

        ' Both lists suspend redraw during the refill, and Finally resumes them even when filling
        ' fails.
        Me.lstBriefeChecked.BeginUpdate()
        Me.lstBriefe.BeginUpdate()

        Try
            FillListen(GUID_Brief_Selected, ID_Brieftyp_Selected)
        Finally
            Me.lstBriefeChecked.EndUpdate()
            Me.lstBriefe.EndUpdate()
        End Try
    End Sub
    ''' <summary>
    ''' Fills the list for the current mode and selects an item. With no observation set or no
    ''' record GUID it returns without touching the lists, leaving their old content.
    ''' </summary>
    Private Sub FillListen(ByVal GUID_Brief_Selected As String, ByVal ID_Brieftyp_Selected As Integer)
        Dim item As ListItem = Nothing
        Dim itemSelected As ListItem = Nothing
        Dim data As DataSet
        Dim oBrief As clsBrief = Nothing
        Dim oBeobachter As clsBeobachter = Nothing
        Dim txt As String = ""


        ' In diesem Fall gibt es keine verknüpfte Beobachtung
        If _Beobachtungen Is Nothing Then Exit Sub

        'Kein verküpftes Objekt vorhanden
        If GUID_Empty(GUID_Daten) Then Exit Sub

        ' The heading uses the file number of the ringing record when GUID_Daten is that record,
        ' otherwise the file number of the matching recovery record.
        If GUID_Equal(GUID_Daten, _Beobachtungen.Beringung_GUID_Daten) Then
            Root.Text = "Briefe zu AZ " & Beschriftung.Wortgetreu(_Beobachtungen.Beringung.Aktenzeichen)
        Else
            Root.Text = "Briefe zu AZ " & Beschriftung.Wortgetreu(_Beobachtungen.Wiederfund_Beobachtung(GUID_Daten).Aktenzeichen)
        End If

        Me.lstBriefeChecked.SortOrder = Windows.Forms.SortOrder.Ascending
        Me.lstBriefe.SortOrder = Windows.Forms.SortOrder.Ascending


        Dim config As udtBriefConfig


        Select Case _Type
            Case eType.Druckpflicht
                Me.ZeigeListe(True)
                Me.lstBriefeChecked.Items.Clear()
                ' Each item reads "type an recipient", plus the ring number alias in brackets when
                ' it is not blank: for type T, recipient R and alias A the text is "T an R (A)".
                ' Tag holds the letter GUID that GetGUID_Brief and GetGUIDs_Brief read back.
                For Each oBrief In Me.Briefe.Druckpflicht
                    item = New ListItem
                    With item
                        txt = oBrief.Alias_RingnummerText.Trim
                        If txt <> "" Then
                            .ShortText = oBrief.Brieftyp & " an " & oBrief.AdressatText & " (" & oBrief.Alias_RingnummerText & ")"
                        Else
                            .ShortText = oBrief.Brieftyp & " an " & oBrief.AdressatText
                        End If
                        .Tag = oBrief.GUID_Brief
                    End With
                    Me.lstBriefeChecked.Items.Add(item)
                    ' GUID_Equal is used, so a requested GUID in another format still selects the
                    ' item.
                    If GUID_Equal(GUID_Brief_Selected, oBrief.GUID_Brief) Then itemSelected = item
                    ' Defaults for a new entry come from the stored form settings; correction,
                    ' reminder, deletion and alternative address start off, and the EURING
                    ' checkbox starts enabled.
                    If Not _BriefeConfig.ContainsKey(FormatGUID_Std(oBrief.GUID_Brief)) Then
                        config = New udtBriefConfig
                        config.UseAlternativAdress = False
                        config.AddEuringCode = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertEuringCode", "0"))
                        config.AddGoogleMapsLinks = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertPointLinks", "0"))
                        config.AddLebensgeschichte = (CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertLebensgeschichte", "0")))
                        config.AddKorrektur = False
                        config.AddErinnerung = False
                        config.AddLoeschung = False
                        config.AddEuringCodeEnabled = True
                        config.UseAlternativAdressEnabled = False
                        config.Hinweise = ""
                        If IsGUID(oBrief.GUID_Beobachter_Adressat) Then
                            oBeobachter = New clsBeobachter(_App, oBrief.GUID_Beobachter_Adressat)
                        End If
                        If oBeobachter IsNot Nothing Then
                            ' For a ringing central as recipient the EURING code is forced on and
                            ' its checkbox locked; a ringer keeps the defaults. An alternative
                            ' address on file enables that checkbox but leaves it unchecked.
                            Select Case oBeobachter.ID_Personentyp
                                Case ePersonentyp.Beringer
                                Case ePersonentyp.Beringungszentrale
                                    config.AddEuringCode = True
                                    config.AddEuringCodeEnabled = False
                            End Select
                            If oBeobachter.AdresseAlternativ.Trim <> "" Then
                                config.UseAlternativAdressEnabled = True
                            End If
                        End If
                        ' Cleared after each letter so that a letter without a valid recipient
                        ' GUID does not inherit the previous letter's recipient.
                        oBeobachter = Nothing
                        _BriefeConfig.Add(FormatGUID_Std(oBrief.GUID_Brief), config)
                    End If
                Next
                ' Every letter that must be printed starts checked, so printing without further
                ' action covers all of them.
                For i As Integer = 0 To Me.lstBriefeChecked.Items.Count - 1
                    Me.lstBriefeChecked.SetItemChecked(i, True)
                Next
                ' The previously selected letter is reselected if it is still listed, otherwise
                ' the first item.
                If itemSelected IsNot Nothing Then
                    Me.lstBriefeChecked.SelectedItem = itemSelected
                Else
                    If Me.lstBriefeChecked.Items.Count > 0 Then
                        Me.lstBriefeChecked.SelectedItem = Me.lstBriefeChecked.Items(0)
                    End If
                End If
                ' Set here because the SelectedValueChanged handler, which normally updates this
                ' field, returned early under _LoadData.
                _GUID_Brief_Selected = GetGUID_Brief()
            Case eType.Gedruckt
                Me.ZeigeListe(False)
                Me.lstBriefe.Items.Clear()
                For Each oBrief In Me.Briefe.Gedruckt
                    item = New ListItem
                    With item
                        ' Date_Druck.Value is read directly, so each letter returned by Gedruckt
                        ' needs a print date; it is shown with two-digit day and month and a
                        ' four-digit year, separated by dots.
                        .ShortText = oBrief.Brieftyp & " an " & oBrief.AdressatText & " (gedruckt am: " & oBrief.Date_Druck.Value.ToString("dd.MM.yyyy") & ")"
                        .Tag = oBrief.GUID_Brief
                    End With
                    Me.lstBriefe.Items.Add(item)
                    If GUID_Equal(GUID_Brief_Selected, oBrief.GUID_Brief) Then itemSelected = item
                Next
                If itemSelected IsNot Nothing Then
                    Me.lstBriefeChecked.SelectedItem = itemSelected
                Else
                    If Me.lstBriefe.Items.Count > 0 Then
                        Me.lstBriefe.SelectedItem = Me.lstBriefe.Items(0)
                    End If
                End If
            Case eType.Alle
                Me.ZeigeListe(False)
                Me.lstBriefe.Items.Clear()
                ' Letter types come from the visible rows of the user reference list with
                ' ID_UF=70. Tag holds the numeric ID rather than a GUID, and GetID_Brieftyp casts
                ' it to eBrieftypen.
                data = _App.Database.GetDataset("SELECT ID_URef AS ID_URef, ItemValue AS ItemValue FROM tblUserRefList WHERE Flag_Visible=1 AND ID_UF=70")
                If data IsNot Nothing AndAlso data.Tables.Count <> 0 Then
                    For Each rowData As DataRow In data.Tables(0).Rows
                        ' Rows whose ID is one of the listed values are left out of the free list;
                        ' NZ turns a null ID into 0, which is not listed and so is kept.
                        Select Case NZ(rowData("ID_URef"), 0)
                            Case 287, 534, 569, 571, 572, 573, 574, 575, 576, 577, 578, 861
                                Continue For
                        End Select
                        item = New ListItem
                        With item
                            .ShortText = NZ(rowData("ItemValue"), "")
                            .Tag = NZ(rowData("ID_URef"), 0)
                        End With
                        Me.lstBriefe.Items.Add(item)
                        ' Reselection compares the row ID with the requested type ID; with the
                        ' default 0 nothing matches unless a row has ID 0, and the first item is
                        ' taken.
                        If NZ(rowData("ID_URef"), 0) = ID_Brieftyp_Selected Then itemSelected = item
                    Next
                End If
                If itemSelected IsNot Nothing Then
                    Me.lstBriefe.SelectedItem = itemSelected
                Else
                    If Me.lstBriefe.Items.Count > 0 Then
                        Me.lstBriefe.SelectedItem = Me.lstBriefe.Items(0)
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Sets which list, info area and option groups are visible, plus the OK button text and
    ''' tooltip, for the current mode; the ampersand in the button text marks its access key letter.
    ''' </summary>
    Private Sub RefreshDesign()
        Select Case _Type
            Case eType.Druckpflicht
                ZeigeListe(True)
                ZeigeInfobereich(True)
                ZeigeEinstellungen(True)
                SetzeAktion("Dokumente &erstellen", "Erstellt die markierten Dokumente.")
            Case eType.Gedruckt
                ZeigeListe(False)
                ZeigeInfobereich(False)
                ZeigeEinstellungen(False)
                SetzeAktion("An&zeigen", "Zeigt das ausgewählte Dokument an.")
            Case Else
                ZeigeListe(False)
                ZeigeInfobereich(True)
                ZeigeEinstellungen(True)
                SetzeAktion("Dokument &erstellen", "Erstellt das ausgewählte Dokument.")
        End Select
    End Sub
    Private Sub ZeigeEinstellungen(ByVal Zeigen As Boolean)
        ' IIf returns Object, so the result is cast back to LayoutVisibility.
        Dim value As DevExpress.XtraLayout.Utils.LayoutVisibility = DirectCast(IIf(Zeigen, DevExpress.XtraLayout.Utils.LayoutVisibility.Always, DevExpress.XtraLayout.Utils.LayoutVisibility.Never), DevExpress.XtraLayout.Utils.LayoutVisibility)

        GruppeOptionen.Visibility = value
        GruppeFelder.Visibility = value
    End Sub
    ''' <summary>
    ''' Exactly one of the two lists is visible: the checkbox list when MitHaken is True, the plain
    ''' list otherwise.
    ''' </summary>
    Private Sub ZeigeListe(ByVal MitHaken As Boolean)

        itemListeChecked.Visibility = DirectCast(IIf(MitHaken, DevExpress.XtraLayout.Utils.LayoutVisibility.Always, DevExpress.XtraLayout.Utils.LayoutVisibility.Never), DevExpress.XtraLayout.Utils.LayoutVisibility)
        itemListe.Visibility = DirectCast(IIf(MitHaken, DevExpress.XtraLayout.Utils.LayoutVisibility.Never, DevExpress.XtraLayout.Utils.LayoutVisibility.Always), DevExpress.XtraLayout.Utils.LayoutVisibility)
    End Sub
    Private Sub ZeigeInfobereich(ByVal Zeigen As Boolean)
        Me.GruppeInfo.Visibility = DirectCast(IIf(Zeigen, DevExpress.XtraLayout.Utils.LayoutVisibility.Always, DevExpress.XtraLayout.Utils.LayoutVisibility.Never), DevExpress.XtraLayout.Utils.LayoutVisibility)
    End Sub
    Private Sub SetzeAktion(ByVal Text As String, Hinweis As String)
        Me.FormFooter.OKButtonText = Text
        Me.FormFooter.SetTooltip_OK(Hinweis)
    End Sub
    ''' <summary>
    ''' Sets the recipient combo for the current selection. In the free mode the default recipient
    ''' depends on the letter type. In the must-print mode the combo is reset to the empty GUID, and
    ''' RefreshButtons later selects the letter's recipient. In the printed mode nothing changes
    ''' here.
    ''' </summary>
    Private Sub RefreshAdressatList()
        Dim oBrief As clsBrief
        Dim GUID_Beobachter As String = ""
        Dim GUID_Zentrale As String = ""

        Select Case _Type
            Case eType.Alle
                Select Case GetID_Brieftyp()
                    ' EURING code letters default to the ringer of the ringing record; without a
                    ' ringing record the empty string becomes the empty GUID in the combo.
                    Case eBrieftypen.EURingCode

                        If _Beobachtungen.HasBeringung Then
                            GUID_Beobachter = _Beobachtungen.Beringung_GUID_Beobachter
                        End If

                        CheckCombo_Beobachter(False, GUID_Beobachter)

                    ' Reminder and Darvic_64 letters go to the ringing central found by the
                    ' central code of the ring number, so the combo switches to the centrals
                    ' table.
                    Case eBrieftypen.Erinnerung, eBrieftypen.Darvic_64
                        GUID_Zentrale = _App.NetObjects.BirdBaseZentralen.ZentraleByCode(_Beobachtungen.Ringnummer.Zentrale).GUID_Zentrale

                        CheckCombo_Beobachter(True, GUID_Zentrale)
                    Case eBrieftypen.Standard,
                                eBrieftypen.Anfrage,
                                eBrieftypen.Angefragte_Daten,
                                eBrieftypen.Ausstrahlung,
                                eBrieftypen.Erklärung,
                                eBrieftypen.Glückwunsch,
                                eBrieftypen.Korrektur,
                                eBrieftypen.Suchmeldung,
                                eBrieftypen.Verdacht,
                                eBrieftypen.Zitat,
                                eBrieftypen.Leer

                        ' These types default to the observer of the shown record. Letter types
                        ' named in no case leave the combo unchanged.
                        GUID_Beobachter = _Beobachtungen.GetBeobachtung(GUID_Daten).GUID_Beobachter
                        CheckCombo_Beobachter(False, GUID_Beobachter)
                End Select
            Case eType.Druckpflicht
                Dim GUID_Brief As String
                Dim oBriefe As clsBriefe = Me.Briefe
                GUID_Brief = GetGUID_Brief()
                oBrief = Brief(GUID_Brief)
                CheckCombo_Beobachter(False, "")
        End Select
    End Sub
    ''' <summary>
    ''' Sets enabled state and values of the option checkboxes, note field and recipient combo for
    ''' the current mode, then builds the status text from the selected letter type and recipient.
    ''' _LoadData is set so these checkbox assignments do not trigger registry writes.
    ''' </summary>
    Private Sub RefreshButtons()
        Dim sbx As New Text.StringBuilder
        _LoadData = True

        Select Case _Type
            Case eType.Gedruckt
                ' Printed letters are only displayed again, so every option is disabled and
                ' cleared and the method returns before the status text is built.
                Me.chkErinnerung.Enabled = False
                Me.chkInsertLebensgeschichte.Enabled = False
                Me.chkInsertPointLinks.Enabled = False
                Me.chkInsertEuringCode.Enabled = False
                Me.chkKorrektur.Enabled = False
                Me.chkLoeschung.Enabled = False
                Me.chkUseBrief.Enabled = False
                Me.chkUseAlternativeAdresse.Enabled = False
                Me.chkErinnerung.Checked = False
                Me.chkInsertLebensgeschichte.Checked = False
                Me.chkInsertPointLinks.Checked = False
                Me.chkInsertEuringCode.Checked = False
                Me.chkKorrektur.Checked = False
                Me.chkLoeschung.Checked = False
                Me.chkUseBrief.Checked = False
                Me.chkUseAlternativeAdresse.Checked = False
                Me.txtHinweis.IsReadOnly = True
                Me.txtHinweis.Value = ""
                Me.txtAdressat.IsReadOnly = True
                Me.txtAdressat.IsButtonEnabled = False
                Me.txtAdressat.Value = ""
                Exit Sub
            Case eType.Druckpflicht
                ' Finds the selected letter's config by GUID comparison; if none matches, the
                ' fresh structure's defaults apply, with every flag False.
                Dim oConfig As New udtBriefConfig
                For Each strKey As String In _BriefeConfig.Keys
                    If GUID_Equal(strKey, _GUID_Brief_Selected) Then
                        oConfig = _BriefeConfig(strKey)
                        Exit For
                    End If
                Next

                Me.chkUseBrief.Enabled = True
                ' Whether alternative address and EURING code can be toggled was decided in
                ' FillListen. The recipient is fixed by the letter, so the combo is read-only.
                Me.chkUseAlternativeAdresse.Enabled = oConfig.UseAlternativAdressEnabled
                Me.chkErinnerung.Enabled = True
                Me.chkInsertLebensgeschichte.Enabled = True
                Me.chkInsertPointLinks.Enabled = True
                Me.chkInsertEuringCode.Enabled = oConfig.AddEuringCodeEnabled
                Me.chkKorrektur.Enabled = True
                Me.chkLoeschung.Enabled = True

                Me.chkErinnerung.Checked = oConfig.AddErinnerung
                Me.chkInsertLebensgeschichte.Checked = oConfig.AddLebensgeschichte
                Me.chkInsertPointLinks.Checked = oConfig.AddGoogleMapsLinks
                Me.chkInsertEuringCode.Checked = oConfig.AddEuringCode
                Me.chkKorrektur.Checked = oConfig.AddKorrektur
                Me.chkLoeschung.Checked = oConfig.AddLoeschung
                Me.chkUseAlternativeAdresse.Checked = oConfig.UseAlternativAdress
                Me.txtAdressat.IsReadOnly = True
                Me.txtAdressat.IsButtonEnabled = False
                Me.txtHinweis.IsReadOnly = False
                Me.txtHinweis.Value = oConfig.Hinweise
            Case eType.Alle
                Me.chkErinnerung.Enabled = True
                Me.chkInsertLebensgeschichte.Enabled = True
                Me.chkInsertPointLinks.Enabled = True
                Me.chkInsertEuringCode.Enabled = True
                Me.chkKorrektur.Enabled = True
                Me.chkLoeschung.Enabled = True
                Me.chkUseBrief.Enabled = True
                Me.chkUseAlternativeAdresse.Enabled = True
                Me.chkErinnerung.Checked = False
                ' Free letters start from the stored form settings rather than a per-letter
                ' config, and the recipient can be picked freely.
                Me.chkInsertLebensgeschichte.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertLebensgeschichte", "0"))
                Me.chkInsertPointLinks.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertPointLinks", "0"))

                Me.chkInsertEuringCode.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertEuringCode", "0"))
                Me.chkKorrektur.Checked = False
                Me.chkLoeschung.Checked = False
                Me.chkUseBrief.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseBrief", "0"))
                Me.chkUseAlternativeAdresse.Checked = False
                Me.txtHinweis.IsReadOnly = False
                Me.txtHinweis.Value = ""
                Me.txtAdressat.IsReadOnly = False
                Me.txtAdressat.IsButtonEnabled = True
        End Select

        Dim txt As String
        Dim ID_Brieftyp As eBrieftypen
        Dim oBeobachter As clsBeobachter

        sbx.Clear()
        ID_Brieftyp = GetID_Brieftyp()
        If sbx.Length > 0 Then sbx.Append(vbNewLine)
        ' The first status line is the description of the selected letter type from the in-memory
        ' lookup.
        sbx.Append(Me._App.NetObjects.MemoryData.GetDescription(clsMemoryData.eMemoryDataType.Brieftypen, ID_Brieftyp))

        oBeobachter = GetAdressat()
        If oBeobachter IsNot Nothing Then
            Select Case oBeobachter.ID_Personentyp
                Case ePersonentyp.Beringungszentrale
                    If sbx.Length > 0 Then sbx.Append(vbNewLine)
                    sbx.Append("Adressat: " & oBeobachter.Beobachter & " (Beringungszentrale)")
                Case ePersonentyp.Behörde
                    If sbx.Length > 0 Then sbx.Append(vbNewLine)
                    sbx.Append("Adressat: " & oBeobachter.Beobachter & " (Behörde)")
                Case ePersonentyp.Beringer, ePersonentyp.gemeinsam
                    If sbx.Length > 0 Then sbx.Append(vbNewLine)
                    ' Builds the name from salutation, first name and last name, skipping blank
                    ' parts. With salutation "A", first name "B" and last name "C" the text is "A
                    ' B C"; with only "C" it is "C"; with all three blank the placeholder text is
                    ' shown.
                    txt = oBeobachter.Nachname
                    If oBeobachter.Vorname.Trim <> "" Then txt = oBeobachter.Vorname & " " & txt
                    If oBeobachter.Anrede.Trim <> "" Then txt = oBeobachter.Anrede & " " & txt

                    If txt.Trim = "" Then txt = "- keine Anrede vorhanden -"

                    Select Case oBeobachter.ID_Personentyp
                        Case ePersonentyp.Beringer
                            sbx.Append("Adressat: " & txt & " (Beringer)")
                        Case ePersonentyp.gemeinsam
                            sbx.Append("Adressat: " & txt)
                    End Select
            End Select

            ' In the must-print mode the combo is pointed at the letter's recipient, using the
            ' centrals table when that recipient is a ringing central so the value can be found
            ' there.
            Select Case _Type
                Case eType.Druckpflicht

                    Select Case oBeobachter.ID_Personentyp
                        Case ePersonentyp.Beringungszentrale
                            CheckCombo_Beobachter(True, oBeobachter.GUID_Beobachter)
                        Case Else
                            CheckCombo_Beobachter(False, oBeobachter.GUID_Beobachter)
                    End Select
                Case eType.Gedruckt
                    Me.txtAdressat.DataTable.Clear()
                    Me.txtAdressat.Refresh()
            End Select

            txt = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Brieftypen, oBeobachter.ID_Aktivitaet)
            ' The activity line is added only when the lookup returns non-blank text.
            If txt.Trim <> "" Then
                If sbx.Length > 0 Then sbx.Append(vbNewLine)
                sbx.Append("Aktivität des Adressat: " & txt)
            End If

            If oBeobachter.AdresseAlternativ.Trim <> "" Then
                If sbx.Length > 0 Then sbx.Append(vbNewLine)
                ' Multi-line addresses are flattened: CR characters are removed and each LF
                ' becomes ", ", so "X" CR LF "Y" shows as "X, Y".
                sbx.Append("Alternative Adresse: " & oBeobachter.AdresseAlternativ.Replace(vbCr, "").Replace(vbLf, ", "))
            End If

            If oBeobachter.eMail.Trim <> "" Then
                If sbx.Length > 0 Then sbx.Append(vbNewLine)
                sbx.Append("E-Mail-Adresse: " & oBeobachter.eMail)
            End If
        End If

        ' Assigned even when no recipient is found, then showing only the letter type description.
        txtStatus.Value = sbx.ToString
        _LoadData = False
    End Sub
    ''' <summary>
    ''' Loads the combo with either the observers or the centrals table and selects SelectedValue.
    ''' The Tag remembers which table is loaded, so switching tables clears the data, and a value
    ''' missing from the table is added so the selection can be displayed.
    ''' </summary>
    Private Sub CheckCombo_Beobachter(ByVal UseZentralen As Boolean, ByVal SelectedValue As String)

        Dim Columns As New List(Of String)
        Dim SelectedID As String = ""

        ' --------------------------------------------------------------
        ' Entscheidung, welche Tabelle verwendet werden soll
        '
        SelectedID = SelectedValue

        Dim eTyp As clsComboBoxDatasets.eComboDatasetTyp
        ' An empty selection becomes the empty GUID in standard format, so the combo receives a
        ' GUID value rather than a blank.
        If SelectedID.Trim = "" Then SelectedID = FormatGUID_Std(Guid.Empty.ToString)

        If UseZentralen Then
            eTyp = clsComboBoxDatasets.eComboDatasetTyp.BirdBaseZentralen
        Else
            eTyp = clsComboBoxDatasets.eComboDatasetTyp.Beobachter
        End If

        '-- Enden der Entscheidung

        If txtAdressat.Tag Is Nothing OrElse txtAdressat.Tag.ToString.ToUpper <> CInt(eTyp).ToString.ToUpper Then txtAdressat.ClearDataTable()

        ' The table is built anew when none is loaded or the dataset is not cached; otherwise the
        ' loaded table is kept and ClearValues is called on it.
        If txtAdressat.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(eTyp) Then
            With txtAdressat
                Columns.Clear()
                Columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eTyp))
                .Type = FilterTextBox.eType.beobachter
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eTyp, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(eTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(eTyp), Columns)
            End With
        Else
            _App.NetObjects.ComboBoxDatasets.ClearValues(txtAdressat.DataTable, eTyp)
        End If

        ' Wenn der ausgewählte Wert noch nicht in der Datentabelle enthalten ist, dann nachholen
        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtAdressat.DataTable, eTyp, SelectedID) Then
            ' Added only when missing, so the same value is not inserted twice.
            _App.NetObjects.ComboBoxDatasets.AddValue(txtAdressat.DataTable, eTyp, SelectedID)
        End If

        If txtAdressat.MustRefresh Then txtAdressat.Refresh()

        txtAdressat.Value = SelectedID
        ' Stored as the enum's integer text in upper case, the same form the table check compares
        ' against.
        txtAdressat.Tag = CInt(eTyp).ToString.ToUpper
    End Sub
    ''' <summary>
    ''' Returns the first selected item whose tag is a GUID, in standard format, or an empty string.
    ''' The free mode has no case here, so it gets an empty string because its items carry numeric
    ''' type IDs.
    ''' </summary>
    Private Function GetGUID_Brief() As String
        Select Case _Type
            Case eType.Gedruckt
                If Me.lstBriefe.SelectedItems.Count = 0 Then Return ""
                For Each i As ListItem In CType(Me.lstBriefe.SelectedItems, IEnumerable)
                    If IsGUID(i.Tag) Then
                        Return FormatGUID_Std(i.Tag)
                    End If
                Next
                Return ""
            Case eType.Druckpflicht
                If Me.lstBriefeChecked.SelectedItems.Count = 0 Then Return ""
                For Each i As ListItem In CType(Me.lstBriefeChecked.SelectedItems, IEnumerable)
                    If IsGUID(i.Tag) Then
                        Return FormatGUID_Std(i.Tag)
                    End If
                Next
                Return ""
        End Select
        Return ""
    End Function
    ''' <summary>
    ''' Unlike GetGUID_Brief, the must-print mode returns all checked letters, not the selected one,
    ''' so printing covers every checked entry. The printed mode uses the selected items, and the
    ''' free mode gives an empty list.
    ''' </summary>
    Private Function GetGUIDs_Brief() As List(Of String)
        Dim list As New List(Of String)
        Select Case _Type
            Case eType.Gedruckt
                If Me.lstBriefe.SelectedItems.Count = 0 Then Return New List(Of String)
                For Each i As ListItem In CType(Me.lstBriefe.SelectedItems, IEnumerable)
                    If IsGUID(i.Tag) Then
                        list.Add(FormatGUID_Std(i.Tag))
                    End If
                Next
            Case eType.Druckpflicht
                If Me.lstBriefeChecked.CheckedItems.Count = 0 Then Return New List(Of String)
                For Each i As ListItem In CType(Me.lstBriefeChecked.CheckedItems, IEnumerable)
                    If IsGUID(i.Tag) Then
                        list.Add(FormatGUID_Std(i.Tag))
                    End If
                Next
        End Select
        Return list
    End Function
    ''' <summary>
    ''' The free mode reads the type from the selected item's numeric tag, and the must-print mode
    ''' reads it from the selected letter through the cached Brief property. The printed mode, no
    ''' selection or a non-numeric tag give Leer.
    ''' </summary>
    Private Function GetID_Brieftyp() As eBrieftypen
        Dim GUID_Brief As String
        Select Case _Type
            Case eType.Alle
                If Me.lstBriefe.SelectedItems.Count = 0 Then Return eBrieftypen.Leer
                Dim item As ListItem = CType(Me.lstBriefe.SelectedItem, ListItem)
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(item.Tag) Then
                    Return CType(item.Tag, eBrieftypen)
                End If
                Return eBrieftypen.Leer
            Case eType.Druckpflicht
                If Me.lstBriefeChecked.SelectedItems.Count = 0 Then Return eBrieftypen.Leer
                GUID_Brief = GetGUID_Brief()
                Dim oBrief As clsBrief = Brief(GUID_Brief)
                If oBrief IsNot Nothing Then
                    Return oBrief.ID_Brieftyp
                Else
                    Return eBrieftypen.Leer
                End If
        End Select
        Return eBrieftypen.Leer
    End Function
    ''' <summary>
    ''' The free mode maps the combo value through GetGUID_Beobachter_Adressat and loads that
    ''' observer. The must-print mode loads the selected letter afresh and returns its recipient.
    ''' The printed mode, an empty combo or no selected letter give Nothing.
    ''' </summary>
    Private Function GetAdressat() As clsBeobachter
        Dim GUID_Brief As String
        Dim GUID_Beobachter_Adressat As String
        Dim oBeobachter As clsBeobachter
        Dim oBrief As clsBrief
        Select Case _Type
            Case eType.Alle
                GUID_Beobachter_Adressat = NZ(Me.txtAdressat.Value, "")
                If GUID_Empty(GUID_Beobachter_Adressat) Then Return Nothing
                GUID_Beobachter_Adressat = Functions.GetGUID_Beobachter_Adressat(GUID_Beobachter_Adressat)
                oBeobachter = New clsBeobachter(_App, GUID_Beobachter_Adressat)
                Return oBeobachter
            Case eType.Druckpflicht
                GUID_Brief = GetGUID_Brief()
                If GUID_Empty(GUID_Brief) Then Return Nothing
                oBrief = New clsBrief(_App, GUID_Brief)
                oBeobachter = New clsBeobachter(_App, oBrief.GUID_Beobachter_Adressat)
                Return oBeobachter
            Case eType.Gedruckt
                Return Nothing
        End Select
        Return Nothing
    End Function
    ''' <summary>
    ''' Builds the documents for the current mode and shows them in the preview dialog. Printed
    ''' letters are shown from their existing files, must-print letters are generated for every
    ''' checked entry, and the free mode generates one new letter of the selected type for the
    ''' chosen recipient.
    ''' </summary>
    Private Sub PrintDocuments()
        Dim oBrief As clsBrief = Nothing
        Dim oBeobachter As clsBeobachter = Nothing
        Dim oContent As PdfLegacyDocument = Nothing
        Dim lstOfBriefe As List(Of String)
        Dim eBrief As eBrieftypen
        Dim udt As New udtBriefUpdate
        Dim oTextBausteine As clsTextbausteine = Nothing
        Dim oTextbaustein As clsTextbaustein = Nothing
        Dim config As udtBriefConfig
        Dim strBetreff As String
        Dim strInhalt As String
        Dim strPath As String
        Dim strDateiname As String
        Dim FileFunctions As New Standard.BaseClasses.clsFileFunctions
        Dim base64 As String
        Dim Stream As IO.MemoryStream

        Dim itemSelected As ListItem = Nothing
        Dim GUID_BriefSelected As String = ""
        Dim ID_BrieftypSelected As Integer = 0

        ' Saves the checkbox state into the selected letter's config first, so the letter shown on
        ' screen is printed with the options currently visible.
        Me.StoreConfigData()

        oTextBausteine = New clsTextbausteine(_App)

        Using frm As New frmShowBrief(_App)
            ' Email sending is offered only when the "use letter" option is off.
            frm.IsAllowEMail = Not chkUseBrief.Checked

            Select Case _Type
                Case eType.Gedruckt
                    If Me.lstBriefe.SelectedItems.Count = 0 Then Exit Sub
                    lstOfBriefe = GetGUIDs_Brief()

                    frm.ClearDocuments()

                    For Each GUID_Brief As String In lstOfBriefe
                        oBrief = New clsBrief(_App, GUID_Brief)

                        ' Printed letters are not regenerated; one whose file no longer exists is
                        ' left out, and the dialog opens only if at least one file was found.
                        If IO.File.Exists(oBrief.FilePath) Then
                            frm.AddDocument("", Nothing, "", oBrief, "", "", "", "", "", "", "", "", False)
                        End If
                    Next
                    If frm.CountDocuments > 0 Then frm.ShowDialog(Me)
                    Exit Sub
                Case eType.Druckpflicht
                    If Me.lstBriefeChecked.CheckedItems.Count = 0 Then Exit Sub
                    ' Remembered so the same letter can be reselected after the reload.
                    itemSelected = CType(Me.lstBriefeChecked.SelectedItems(0), ListItem)
                    GUID_BriefSelected = NZ(itemSelected.Tag, "")

                    lstOfBriefe = GetGUIDs_Brief()
                    frm.ClearDocuments()

                    For Each GUID_Brief As String In lstOfBriefe
                        oBrief = New clsBrief(_App, GUID_Brief)
                        oBeobachter = New clsBeobachter(_App, oBrief.GUID_Beobachter_Adressat)
                        oTextBausteine.ID_Brieftyp = CType(oBrief.ID_Brieftyp, eBrieftypen)
                        ' UpdateBrief writes type, record, recipient and alias into the letter and
                        ' returns the folder prefix, year and file number that are passed on to
                        ' the dialog.
                        udt = UpdateBrief(oBrief, oTextBausteine.ID_Brieftyp, oBeobachter.GUID_Beobachter_Adressat, oBeobachter.Beobachter_Name_With_Anrede, oBrief.GUID_RingnummerAlias)

                        config = New udtBriefConfig
                        ' Keys are compared with GUID_Equal; a letter without a config entry gets
                        ' a structure with every option off.
                        For Each strKey As String In _BriefeConfig.Keys
                            If GUID_Equal(strKey, GUID_Brief) Then
                                config = _BriefeConfig(strKey)
                                Exit For
                            End If
                        Next

                        oContent = CreatePDFDocument(oBrief.ID_Brieftyp, oBrief.GUID_Beobachter_Adressat, oBrief.GUID_RingnummerAlias, config)
                        ' A letter whose PDF cannot be built is skipped, and the remaining letters
                        ' are still processed.
                        If oContent Is Nothing Then
                            Continue For
                        End If

                        ' Subject and body come from the email text blocks of the letter type in
                        ' the recipient's language, with variables filled by the same editor
                        ' instance that CreatePDFDocument has just set up for this letter.
                        oTextbaustein = New clsTextbaustein(_App, CInt(oTextBausteine.ID_Brieftyp_EMail), "Betreff")
                        strBetreff = oTextbaustein.Content(oBeobachter.ID_Sprache)
                        strBetreff = BriefEditor.UpdateContent(strBetreff, oBeobachter.ID_Sprache)

                        oTextbaustein = New clsTextbaustein(_App, CInt(oTextBausteine.ID_Brieftyp_EMail), "Inhalt")
                        strInhalt = oTextbaustein.Content(oBeobachter.ID_Sprache)
                        strInhalt = BriefEditor.UpdateContent(strInhalt, oBeobachter.ID_Sprache)


                        strPath = ""
                        ' The temporary file name comes back without a directory, which is
                        ' returned in strPath; a trailing backslash is added before the two are
                        ' joined.
                        strDateiname = FileFunctions.GetTempFileName(".pdf", strPath, False)

                        If Not strPath.EndsWith("\") Then strPath &= "\"
                        strDateiname = strPath & strDateiname
                        ' The PDF is written to the temporary file only to obtain its base64 text;
                        ' a separate stream of the same content is kept for storing.
                        oContent.SaveWithBasisContent(strDateiname)
                        base64 = FileFunctions.FileToBase64(strDateiname)

                        ' Speicherdatei erzeugen
                        Stream = oContent.ToStreamWithBasisContent()

                        ' Freigeben zur Speicherung
                        oContent = Nothing

                        ' Datei löschen, sofern sie vorhanden ist
                        If IO.File.Exists(strDateiname) Then
                            ' A failed delete is reported but does not stop the loop; the document
                            ' is still added.
                            Try
                                IO.File.Delete(strDateiname)
                            Catch ex As Exception
                                clsTaskDialog.ZeigeMeldung(Nothing, "Datei konnte nicht gelöscht werden", "Bestehende Datei konnte nicht gelöscht werden." & vbNewLine & vbNewLine & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                        End If

                        ' No file path is handed to the dialog because the temporary file is gone;
                        ' the dialog works from the base64 text and the stream.
                        strDateiname = ""

                        ' Und zur Brief-Liste hinzufügen
                        frm.AddDocument(base64, Stream, strDateiname, oBrief, oBeobachter.eMail, strBetreff, strInhalt, udt.FolderPraefix, udt.FolderJahr, udt.Aktenzeichen, oBrief.AdressatText, oBeobachter.AnredeText(oBeobachter.ID_Sprache), config.AddLebensgeschichte)
                    Next
                    ' After the dialog closes, the ring number's print status is updated, the
                    ' cached letter lists are dropped so they are read again, and the form reloads
                    ' with the same letter selected.
                    If frm.CountDocuments > 0 Then
                        frm.ShowDialog(Me)
                        Me.UpdateZusatzData.UpdateDruckstatusRingnummer(Beobachtungen.Ringnummer)
                        Me.Briefe.ClearData()
                        FillData(GUID_BriefSelected)
                    End If
                Case eType.Alle
                    If Me.lstBriefe.SelectedItems.Count = 0 Then Exit Sub
                    itemSelected = CType(Me.lstBriefe.SelectedItems(0), ListItem)
                    ID_BrieftypSelected = NZ(itemSelected.Tag, 0)

                    frm.ClearDocuments()

                    oBeobachter = GetAdressat()
                    ' Free letters need a recipient in the combo; otherwise a message is shown and
                    ' nothing is built.
                    If oBeobachter Is Nothing Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Kein Adressat angegeben", "Bitte geben Sie zunächst einen Adressaten an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    eBrief = GetID_Brieftyp()

                    ' A new letter object is created for the chosen type; UpdateBrief then fills
                    ' in record and recipient.
                    oBrief = New clsBrief(_App)
                    oBrief.ID_Brieftyp = eBrief

                    oTextBausteine.ID_Brieftyp = CType(oBrief.ID_Brieftyp, eBrieftypen)
                    udt = Me.UpdateBrief(oBrief, eBrief, oBeobachter.GUID_Beobachter_Adressat, oBeobachter.Beobachter_Name_With_Anrede, oBrief.GUID_RingnummerAlias)


                    ' Options are taken straight from the controls, since free letters have no
                    ' stored per-letter config.
                    config = New udtBriefConfig
                    config.AddErinnerung = chkErinnerung.Checked
                    config.AddEuringCode = chkInsertEuringCode.Checked
                    config.AddGoogleMapsLinks = chkInsertPointLinks.Checked
                    config.AddKorrektur = chkKorrektur.Checked
                    config.AddLebensgeschichte = chkInsertLebensgeschichte.Checked
                    config.AddLoeschung = chkLoeschung.Checked
                    config.Hinweise = txtHinweis.Value.Trim
                    config.UseAlternativAdress = chkUseAlternativeAdresse.Checked

                    ' No ring number alias is passed for free letters.
                    oContent = CreatePDFDocument(eBrief, oBeobachter.GUID_Beobachter_Adressat, "", config)
                    If oContent Is Nothing Then
                        Exit Sub
                    End If

                    oTextbaustein = New clsTextbaustein(_App, CInt(oTextBausteine.ID_Brieftyp_EMail), "Betreff")
                    strBetreff = oTextbaustein.Content(oBeobachter.ID_Sprache)
                    strBetreff = BriefEditor.UpdateContent(strBetreff, oBeobachter.ID_Sprache)

                    oTextbaustein = New clsTextbaustein(_App, CInt(oTextBausteine.ID_Brieftyp_EMail), "Inhalt")
                    strInhalt = oTextbaustein.Content(oBeobachter.ID_Sprache)
                    strInhalt = BriefEditor.UpdateContent(strInhalt, oBeobachter.ID_Sprache)

                    strPath = ""
                    strDateiname = FileFunctions.GetTempFileName(".pdf", strPath, False)

                    If Not strPath.EndsWith("\") Then strPath &= "\"
                    strDateiname = strPath & strDateiname
                    oContent.SaveWithBasisContent(strDateiname)
                    base64 = FileFunctions.FileToBase64(strDateiname)

                    ' Speicherdatei erzeugen
                    Stream = oContent.ToStreamWithBasisContent()

                    ' Freigeben zur Speicherung
                    oContent = Nothing


                    ' Datei löschen, sofern sie vorhanden ist
                    If IO.File.Exists(strDateiname) Then
                        Try
                            IO.File.Delete(strDateiname)
                        Catch ex As Exception
                            clsTaskDialog.ZeigeMeldung(Nothing, "Datei konnte nicht gelöscht werden", "Bestehende Datei konnte nicht gelöscht werden." & vbNewLine & vbNewLine & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If

                    strDateiname = ""

                    ' Und zur Brief-Liste hinzufügen
                    frm.AddDocument(base64, Stream, strDateiname, oBrief, oBeobachter.eMail, strBetreff, strInhalt, udt.FolderPraefix, udt.FolderJahr, udt.Aktenzeichen, oBrief.AdressatText, oBeobachter.AnredeText(oBeobachter.ID_Sprache), chkInsertLebensgeschichte.Checked)

                    If frm.CountDocuments > 0 Then
                        frm.ShowDialog(Me)
                        ' Same post-print refresh as in the must-print branch, but the reload
                        ' reselects the same letter type in the free list.
                        Me.UpdateZusatzData.UpdateDruckstatusRingnummer(Beobachtungen.Ringnummer)
                        Me.Briefe.ClearData()
                        FillData("", ID_BrieftypSelected)
                    End If

            End Select
        End Using
    End Sub
    ''' <summary>
    ''' Fills the letter with type, record, recipient and alias and derives folder prefix, year and
    ''' file number from the recovery record of GUID_Daten. Without such a record the letter is left
    ''' unchanged and a result with three empty strings is returned.
    ''' </summary>
    Private Function UpdateBrief(ByRef oBrief As clsBrief, ByVal ID_Brieftyp As eBrieftypen, ByVal GUID_Beobachter As String, ByVal Adressat As String, ByVal GUID_RingnummerAlias As String) As udtBriefUpdate
        Dim oBeobachtung As clsBirdBaseBeobachtung
        Dim Aktenzeichen As String = ""
        Dim helpArr As String()
        Dim FolderJahr As String = ""
        Dim FolderPraefix As String = ""
        Dim udt As New udtBriefUpdate

        udt.Aktenzeichen = ""
        udt.FolderJahr = ""
        udt.FolderPraefix = ""

        oBeobachtung = Beobachtungen.Wiederfund_Beobachtung(GUID_Daten)
        If oBeobachtung Is Nothing Then Return udt

        Select Case ID_Brieftyp
            ' Only these letter types get folder data; for any other type the function returns
            ' Nothing before the letter is changed.
            Case eBrieftypen.Standard, eBrieftypen.Anfrage, eBrieftypen.Zitat, eBrieftypen.Glückwunsch, eBrieftypen.Verdacht, eBrieftypen.Korrektur, eBrieftypen.Erklärung, eBrieftypen.Suchmeldung, eBrieftypen.Erinnerung, eBrieftypen.Angefragte_Daten, eBrieftypen.Ausstrahlung, eBrieftypen.Darvic_64
            Case Else
                Return Nothing
        End Select

        Aktenzeichen = oBeobachtung.Aktenzeichen
        If Aktenzeichen.Trim <> "" Then
            ' Das zweite Element nach dem Schrägstrich beinhaltet die Jahres-Zahl
            If Aktenzeichen.Contains("/") Then
                ' The year is the part after the first slash, so for a file number "P 12/Y" the
                ' year is "Y".
                helpArr = Aktenzeichen.Split(CChar("/"))
                FolderJahr = helpArr(1).Trim
            End If

            FolderPraefix = ""
            ' Takes the first configured prefix the file number contains, checked in the order
            ' ringing home, ringing not home, recovery home, recovery not home.
            If FolderPraefix.Trim = "" Then If Aktenzeichen.Contains(_App.Optionen.BirdBaseSettings.PraefixBeringungHome) Then FolderPraefix = _App.Optionen.BirdBaseSettings.PraefixBeringungHome
            If FolderPraefix.Trim = "" Then If Aktenzeichen.Contains(_App.Optionen.BirdBaseSettings.PraefixBeringungNotHome) Then FolderPraefix = _App.Optionen.BirdBaseSettings.PraefixBeringungNotHome
            If FolderPraefix.Trim = "" Then If Aktenzeichen.Contains(_App.Optionen.BirdBaseSettings.PraefixWiederfundHome) Then FolderPraefix = _App.Optionen.BirdBaseSettings.PraefixWiederfundHome
            If FolderPraefix.Trim = "" Then If Aktenzeichen.Contains(_App.Optionen.BirdBaseSettings.PraefixWiederfundNotHome) Then FolderPraefix = _App.Optionen.BirdBaseSettings.PraefixWiederfundNotHome

            ' A space overrides that match: the text before the first space becomes the prefix, so
            ' "P 12/Y" gives "P".
            If Aktenzeichen.Contains(" ") Then
                helpArr = Aktenzeichen.Split(CChar(" "))
                FolderPraefix = helpArr(0).Trim
            End If

            'Falls immer noch kein ordner-Präfix verwendet wird
            If FolderPraefix.Trim = "" Then FolderPraefix = Aktenzeichen.Substring(0, 2)
        Else
            ' Falls kein Aktenzeichen vorhanden ist, dann basiert der Aktenzeichenname auf der eigenen Beringungszentrale
            FolderPraefix = ""
            ' Without a file number, the prefix depends on whether the record's central is the
            ' home central and whether the record is a ringing.
            If _App.NetObjects.BirdBaseZentralen.ZentraleByCode(oBeobachtung.Zentrale).IsHomeZentrale Then
                Select Case oBeobachtung.ID_FundTyp
                    Case eFundTyp.Beringung
                        FolderPraefix = _App.Optionen.BirdBaseSettings.PraefixBeringungHome
                    Case Else
                        FolderPraefix = _App.Optionen.BirdBaseSettings.PraefixWiederfundHome
                End Select
            Else
                Select Case oBeobachtung.ID_FundTyp
                    Case eFundTyp.Beringung
                        FolderPraefix = _App.Optionen.BirdBaseSettings.PraefixBeringungNotHome
                    Case Else
                        FolderPraefix = _App.Optionen.BirdBaseSettings.PraefixWiederfundNotHome
                End Select
            End If
            ' The year comes from the record date, which must be set here because Datum.Value is
            ' read directly.
            FolderJahr = oBeobachtung.Datum.Value.Year
        End If


        ' Line breaks in the recipient text are flattened: CRLF becomes ", " and any lone CR or LF
        ' is removed, so "X" CRLF "Y" becomes "X, Y".
        Adressat = Adressat.Replace(vbCrLf, ", ")
        Adressat = Adressat.Replace(vbCr, "")
        Adressat = Adressat.Replace(vbLf, "")
        Adressat = Adressat.Trim

        With oBrief
            .ID_Brieftyp = ID_Brieftyp
            .GUID_Daten = Me.GUID_Daten
            .GUID_Beobachter = GUID_Beobachter
            .Adressat = Adressat
            .GUID_RingnummerAlias = GUID_RingnummerAlias
        End With

        udt.Aktenzeichen = Aktenzeichen
        udt.FolderJahr = FolderJahr
        udt.FolderPraefix = FolderPraefix
        Return udt
    End Function

    ''' <summary>
    ''' Prepares EURING 2000+ lines for the ringing record and, when GUID_Daten is a recovery, for
    ''' that recovery as well, applies the letter options to the shared editor and returns its PDF
    ''' for the letter type.
    ''' </summary>
    Private Function CreatePDFDocument(ByVal ID_Brieftyp As eBrieftypen, ByVal GUID_Beobachter_Adressat As String, ByVal GUID_RingnummerAlias As String, ByVal BriefConfig As udtBriefConfig) As PdfLegacyDocument
        Dim strEuringBeringung As String = ""
        Dim strEuringWiederfund As String = ""
        Dim oBeobachtung As clsBirdBaseBeobachtung

        ' When the shown record is the ringing itself, only the ringing line is filled and the
        ' recovery line stays empty.
        If GUID_Equal(Beobachtungen.Beringung_GUID_Daten, GUID_Daten) Then
            oBeobachtung = Beobachtungen.GetBeobachtung(GUID_Daten)
            If oBeobachtung IsNot Nothing Then strEuringBeringung = Converter.BeobachtungToLine(oBeobachtung, OP.clsEnums.eTypeBirdBaseSDF.Euring2000Plus, False)
            strEuringWiederfund = ""
        Else
            oBeobachtung = Beobachtungen.GetBeobachtung(Beobachtungen.Beringung_GUID_Daten)
            If oBeobachtung IsNot Nothing Then strEuringBeringung = Converter.BeobachtungToLine(oBeobachtung, OP.clsEnums.eTypeBirdBaseSDF.Euring2000Plus, False)
            oBeobachtung = Beobachtungen.GetBeobachtung(GUID_Daten)
            If oBeobachtung IsNot Nothing Then strEuringWiederfund = Converter.BeobachtungToLine(oBeobachtung, OP.clsEnums.eTypeBirdBaseSDF.Euring2000Plus, False)
        End If

        ' Initialisieren des Brieftexts (Aufbereiten aller Textbausteine zusammen mit ihren Variablen)
        With Me.BriefEditor
            ' Summary and draft marks are always off in this method; the other inserts follow the
            ' letter's config.
            .InsertZusammenfassung = False
            .InsertLebensgeschichte = BriefConfig.AddLebensgeschichte
            .InsertPointLink = BriefConfig.AddGoogleMapsLinks
            .InsertEuringCode = BriefConfig.AddEuringCode
            .InsertKorrekur = BriefConfig.AddKorrektur
            .InsertErinnerung = BriefConfig.AddErinnerung
            .InsertEntwurf = False
            .InsertLoeschung = BriefConfig.AddLoeschung

            .UseAlternativAdress = BriefConfig.UseAlternativAdress

            .Hinweis = BriefConfig.Hinweise
            .GUID_Daten = Me.GUID_Daten
            .Euring_Beringung = strEuringBeringung
            .Euring_Wiederfund = strEuringWiederfund
            .Beobachtungen = Me.Beobachtungen
            .GUID_Beobachter = GUID_Beobachter_Adressat
            .GUID_RingnummerAlias = GUID_RingnummerAlias
        End With

        ' Callers treat a Nothing result as a letter that cannot be built.
        Return BriefEditor.GetPDFDocument(ID_Brieftyp)
    End Function
    ''' <summary>
    ''' In the must-print mode copies checkboxes and note back into the config of
    ''' _GUID_Brief_Selected; the other modes keep no per-letter configs. The entry is removed and
    ''' re-added because the structure read from the dictionary is a copy, and the loop is left at
    ''' once after the dictionary has changed.
    ''' </summary>
    Private Sub StoreConfigData()
        Select Case _Type
            Case eType.Druckpflicht
                Dim config As udtBriefConfig
                For Each strKey As String In _BriefeConfig.Keys
                    If GUID_Equal(strKey, _GUID_Brief_Selected) Then
                        config = _BriefeConfig(strKey)

                        _BriefeConfig.Remove(strKey)
                        config.AddErinnerung = chkErinnerung.Checked
                        config.AddEuringCode = chkInsertEuringCode.Checked
                        config.AddGoogleMapsLinks = chkInsertPointLinks.Checked
                        config.AddKorrektur = chkKorrektur.Checked
                        config.AddLebensgeschichte = chkInsertLebensgeschichte.Checked
                        config.AddLoeschung = chkLoeschung.Checked
                        config.Hinweise = txtHinweis.Value.Trim
                        config.UseAlternativAdress = chkUseAlternativeAdresse.Checked
                        _BriefeConfig.Add(strKey, config)

                        Exit For
                    End If
                Next
        End Select
    End Sub
#End Region

#Region "Ereignis-Handler"
    ''' <summary>
    ''' The window state is still saved, by the Closing handler.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub lstBriefeChecked_SelectedValueChanged(sender As Object, e As EventArgs) Handles lstBriefeChecked.SelectedValueChanged
        If _LoadData Then Exit Sub

        ' Stores the options of the previously selected letter before the field moves to the new
        ' selection; in the reverse order they would be saved under the new letter.
        StoreConfigData()
        If lstBriefeChecked.Items.Count = 0 Then
            txtStatus.Value = ""
        Else
            _GUID_Brief_Selected = GetGUID_Brief()
            RefreshAdressatList()
            RefreshButtons()
        End If
    End Sub
    Private Sub lstBriefe_SelectedValueChanged(sender As Object, e As EventArgs) Handles lstBriefe.SelectedValueChanged
        If _LoadData Then Exit Sub

        ' No StoreConfigData here, since the printed and free modes keep no per-letter options.
        If lstBriefe.Items.Count = 0 Then
            txtStatus.Value = ""
        Else
            RefreshAdressatList()
            RefreshButtons()
        End If
    End Sub
    Private Sub frmCreateBrief_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Saves the window state under the same key InitForm restores from.
        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
    End Sub
    Private Sub txtAdressat_ValueChanged(Sender As Object) Handles txtAdressat.ValueChanged
        ' Only in the free mode does the chosen recipient change the status text and controls.
        If _Type <> eType.Alle Then Exit Sub
        RefreshButtons()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Stores the four option defaults before printing, so the next opening of the form and the
        ' free mode start from them.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertLebensgeschichte", IIf(chkInsertLebensgeschichte.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseBrief", IIf(chkUseBrief.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertEuringCode", IIf(chkInsertEuringCode.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertPointLinks", IIf(chkInsertPointLinks.Checked, "1", "0"))

        PrintDocuments()
    End Sub

    ''' <summary>
    ''' Shared by four checkboxes: any change saves all four settings as "1" or "0", unless the
    ''' change came from code under _LoadData.
    ''' </summary>
    Private Sub chkInsertLebensgeschichte_CheckedChanged(sender As Object, e As EventArgs) Handles chkInsertLebensgeschichte.CheckedChanged, chkInsertPointLinks.CheckedChanged, chkInsertEuringCode.CheckedChanged, chkUseBrief.CheckedChanged
        If _LoadData Then Exit Sub

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertLebensgeschichte", IIf(chkInsertLebensgeschichte.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseBrief", IIf(chkUseBrief.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertEuringCode", IIf(chkInsertEuringCode.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertPointLinks", IIf(chkInsertPointLinks.Checked, "1", "0"))
    End Sub

#End Region

#Region "Structuren"
    ''' <summary>
    ''' One value per tab page: must-print, printed and free choice.
    ''' </summary>
    Private Enum eType
        Druckpflicht = 1
        Gedruckt = 2
        Alle = 3
    End Enum

    ''' <summary>
    ''' Options for one letter; the Enabled fields only decide whether the matching checkbox can be
    ''' changed in the must-print mode.
    ''' </summary>
    Private Structure udtBriefConfig
        Public UseAlternativAdress As Boolean
        Public UseAlternativAdressEnabled As Boolean
        Public AddEuringCode As Boolean
        Public AddEuringCodeEnabled As Boolean
        Public AddGoogleMapsLinks As Boolean
        Public AddLebensgeschichte As Boolean
        Public AddKorrektur As Boolean
        Public AddErinnerung As Boolean
        Public AddLoeschung As Boolean
        Public Hinweise As String
    End Structure

    ''' <summary>
    ''' Folder data returned by UpdateBrief and handed to the preview dialog with each document.
    ''' </summary>
    Private Structure udtBriefUpdate
        Dim FolderPraefix As String
        Dim FolderJahr As String
        Dim Aktenzeichen As String
    End Structure
#End Region
End Class
End Namespace
