' Shows one bird observation's ringing or find data and lets the user edit it: ring number, ringer
' or finder, date, date accuracy, origin and an optional ring verification. RefreshData copies the
' observation held in Beobachtung into the fields, SaveData writes them back, and user actions are
' passed to the hosting form as events. Setting Application creates the header buttons,
' drag-and-drop and the date context menu, once. Application must be set before RefreshData,
' because CheckCombo and RefreshBeringerBeschriftung exit while it is Nothing. CanEdit controls
' read-only state, the date menu, the header buttons and whether dropping is accepted.
Imports System.ComponentModel
Imports System.Text
Imports System.Text.RegularExpressions
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles

Namespace BirdBase.DevEx
Public Class BirdBase_Allgemein
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Variable Definitionen"

    ''' <summary>
    ''' Module id passed to StdDataTable, cast to eAddInType, whenever a combo list is loaded.
    ''' </summary>
    Private Const cID_Modul As Integer = 14

    Private _App As clsApplication = Nothing
    Private _Beobachtung As clsBirdBaseBeobachtung = Nothing
    ''' <summary>
    ''' Ringing record of the same bird; only Hilfetext reads it, to show the value at ringing while
    ''' a find is being edited.
    ''' </summary>
    Private _Beringung_ As clsBirdBaseBeobachtung = Nothing
    Private _CanEdit As Boolean = False
    Private _IsShowVerifikation As Boolean = False
    ''' <summary>
    ''' True only while RefreshData runs, so that txtDatum_EditValueChanged does not raise
    ''' DatumGeaendert for values loaded from the observation.
    ''' </summary>
    Private _IsLadevorgang As Boolean = False

    ''' <summary>
    ''' The header buttons stay Nothing until Application is set; RefreshHeaderButtons and
    ''' SetKartenknoepfe test this one field and exit while it is Nothing.
    ''' </summary>
    Private _cmdKarteBeringung As GroupBoxButton = Nothing
    Private _cmdKarteFlugstrecke As GroupBoxButton = Nothing
    Private _cmdBeobachtermodus As GroupBoxButton = Nothing
    Private _cmdBeobachterAnlegen As GroupBoxButton = Nothing
    Private _cmdWebdaten As GroupBoxButton = Nothing
    Private _cmdImWeb As GroupBoxButton = Nothing
    Private _cmdMenu As GroupBoxButton = Nothing

    ''' <summary>
    ''' Builds the date popup and returns entry ids; Menu_Clicked reads them back through
    ''' clsContextMenu.KennungVon.
    ''' </summary>
    Private ReadOnly _MenuHelferDatum As clsContextMenu = New clsContextMenu
    Private _ContextMenu_Datum As DevExpress.Utils.Menu.DXPopupMenu = Nothing
    ''' <summary>
    ''' Ids of the date menu entries, compared in Menu_Clicked.
    ''' </summary>
    Private Const cMenu_Datum_Jetzt As Integer = 140001
    Private Const cMenu_Datum_Heute As Integer = 140002
    Private Const cMenu_Datum_Kalender As Integer = 140003

#End Region

#Region "Events"

    ''' <summary>
    ''' Hilfetext is the text from Hilfetext; it is empty except on find observations that have a
    ''' ringing record.
    ''' </summary>
    Public Event FeldFokussiert(ByVal Sender As Object, ByVal Hilfetext As String)

    Public Event BeringungInKarte()

    Public Event FlugstreckeInKarte()

    Public Event MenueOeffnen(ByVal Punkt As Point)

    Public Event BeringerChanged()
    Public Event DatumGeaendert()

    Public Event WebdatenHolen()
    ''' <summary>
    ''' The GUID comes from GuidAusAbgelegtem: upper case and wrapped in braces.
    ''' </summary>
    Public Event WebdatenAbgelegt(ByVal GUID_Meldung As String)

    Public Event BeobachterAnlegen()
    Public Event BeobachtermodusWechseln()

    Public Event ImWebZeigen()

#End Region

#Region "Konstruktor"

    ''' <summary>
    ''' RefreshVerifikation runs here so the verification field starts hidden, because
    ''' _IsShowVerifikation is False by default.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        RefreshVerifikation()
    End Sub

#End Region

#Region "Properties"

    <Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value

            ' Assigning Nothing keeps any buttons already created; CreateHeaderButtons guards
            ' itself, so repeated assignments do not add buttons twice.
            If _App IsNot Nothing Then
                Call CreateHeaderButtons()
            End If
        End Set
    End Property


    ''' <summary>
    ''' The setter only stores the object; RefreshData must be called to show it and SaveData to
    ''' write edits into it.
    ''' </summary>
    Public Property Beobachtung As clsBirdBaseBeobachtung
        Get
            Return _Beobachtung
        End Get
        Set(ByVal value As clsBirdBaseBeobachtung)
            _Beobachtung = value
        End Set
    End Property


    Public Property Beringung As clsBirdBaseBeobachtung
        Get
            Return _Beringung_
        End Get
        Set(ByVal value As clsBirdBaseBeobachtung)
            _Beringung_ = value
        End Set
    End Property

    Public Property CanEdit As Boolean
        Get
            Return _CanEdit
        End Get
        Set(ByVal value As Boolean)
            _CanEdit = value
            ' Only the fields follow immediately; the enabled state of the header buttons changes
            ' only on the next RefreshHeaderButtons.
            Call RefreshEnabled()
        End Set
    End Property


    Public Property IsShowVerifikation As Boolean
        Get
            Return _IsShowVerifikation
        End Get
        Set(ByVal value As Boolean)
            _IsShowVerifikation = value
            Call RefreshVerifikation()
        End Set
    End Property


    Public Property Ueberschrift As String
        Get
            ' The header text of the layout group Root, which also carries the custom header
            ' buttons.
            Return Root.Text
        End Get
        Set(ByVal Value As String)
            Root.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' These flags take effect only when RefreshHeaderButtons runs; IsZentraleAlsBeobachter also
    ''' picks the list that BeringerListe returns on the next combo load.
    ''' </summary>
    Public Property IsShowKartenknoepfe As Boolean = False
    Public Property IsShowMenu As Boolean = False
    Public Property IsZentraleAlsBeobachter As Boolean = False
    Public Property IsShowBeobachterknoepfe As Boolean = False
    Public Property IsShowImWeb As Boolean = False

    Public Property Datum As Date?
        Set(ByVal value As Date?)
            If value.HasValue Then
                txtDatum.EditValue = value.Value
            Else
                txtDatum.EditValue = Nothing
            End If
        End Set
        Get
            ' Returns Nothing rather than throwing when the editor is empty or holds something
            ' IsDate rejects.
            If txtDatum.EditValue Is Nothing Then Return Nothing
            If Not IsDate(txtDatum.EditValue) Then Return Nothing
            Return CDate(txtDatum.EditValue)
        End Get
    End Property

    Public ReadOnly Property BeringerLetzterText As String
        Get
            Return txtBeringer.LastText
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Current ringer key, or "" when txtBeringer.Value is Nothing; PruefePflichtfelder tests this
    ''' value.
    ''' </summary>
    Public ReadOnly Property GUID_Beobachter As String
        Get
            Return NZ(txtBeringer.Value, "")
        End Get
    End Property


    ''' <summary>
    ''' Resets only the values; the loaded lists stay, so the next CheckCombo reuses them.
    ''' ClearDataTables drops them and forces a reload.
    ''' </summary>
    Public Sub Clear()
        Me.txtRingnummer.Value = ""
        Me.txtBeringer.Value = ""
        Me.txtDatum.EditValue = Nothing
        Me.txtGenauigkeitDatum.Value = ""
        Me.txtHerkunft.Value = ""
        Me.txtVerifikationRingnummer.Value = ""
    End Sub

    ''' <summary>
    ''' With DataTable set to Nothing, the next CheckCombo on each of these fields builds its list
    ''' again from StdDataTable.
    ''' </summary>
    Public Sub ClearDataTables()
        Me.txtBeringer.DataTable = Nothing
        Me.txtGenauigkeitDatum.DataTable = Nothing
        Me.txtHerkunft.DataTable = Nothing
        Me.txtVerifikationRingnummer.DataTable = Nothing
    End Sub


    Public Sub ClosePopups()
        Me.txtBeringer.ClosePopup(False)
        Me.txtGenauigkeitDatum.ClosePopup(False)
        Me.txtHerkunft.ClosePopup(False)
        Me.txtVerifikationRingnummer.ClosePopup(False)
    End Sub

    ''' <summary>
    ''' The Finally resets the loading flag even if RefreshDataInt throws; otherwise DatumGeaendert
    ''' would stay suppressed.
    ''' </summary>
    Public Sub RefreshData()
        _IsLadevorgang = True
        Try
            Call RefreshDataInt()
        Finally
            _IsLadevorgang = False
        End Try

    End Sub

    Private Sub RefreshDataInt()

        ' Clearing first keeps a previous observation's values from remaining when the new one is
        ' Nothing or has no date.
        Call Clear()

        If _Beobachtung Is Nothing Then
            Exit Sub
        End If

        Me.txtRingnummer.Value = _Beobachtung.RingnummerText(False, False, "")
        If _Beobachtung.Datum.HasValue Then
            Me.txtDatum.EditValue = _Beobachtung.Datum.Value
        End If

        ' When editable, the combos get lookup lists plus the stored keys. When read-only, only
        ' display texts are written and no list is loaded, and the verification field keeps the
        ' empty value set by Clear.
        If _CanEdit Then
            ' BeringerListe picks which person list is loaded; "BeobachterBirdBase" overrides the
            ' dataset's default display column.
            Call CheckCombo(txtBeringer, BeringerListe, _Beobachtung.GUID_Beobachter, "BeobachterBirdBase")
            Call CheckCombo(txtGenauigkeitDatum, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum, CStr(_Beobachtung.ID_GenauigkeitDatum))
            Call CheckCombo(txtHerkunft, clsComboBoxDatasets.eComboDatasetTyp.BirdBaseHerkunft, _Beobachtung.GUID_Herkunft)
            Call CheckCombo(txtVerifikationRingnummer, clsComboBoxDatasets.eComboDatasetTyp.VerifikationRingnummer, CStr(_Beobachtung.ID_VerifikationRing))

        Else
            Me.txtBeringer.Value = _Beobachtung.BeobachterBirdBase
            Me.txtGenauigkeitDatum.Value = _Beobachtung.GenauigkeitDatum
            Me.txtHerkunft.Value = _Beobachtung.Herkunft

        End If

        ' The label depends on the ringer just loaded, so it is updated last.
        Call RefreshBeringerBeschriftung()

    End Sub

    ''' <summary>
    ''' Combo values are written only when they parse as a number or a GUID. A field that is cleared
    ''' or holds unmatched text leaves the object's previous value in place; for example, emptying
    ''' Herkunft keeps the old GUID_Herkunft.
    ''' </summary>
    Public Sub SaveData()
        If _Beobachtung Is Nothing Then Exit Sub

        With _Beobachtung
            If Me.txtDatum.EditValue Is Nothing Then
                .Datum = Nothing
            Else
                ' DateTime of the editor is used, so the time of day entered (or set by "Jetzt")
                ' is kept.
                .Datum = Me.txtDatum.DateTime
            End If
            If IsNumber(Me.txtGenauigkeitDatum.Value) Then
                .ID_GenauigkeitDatum = CInt(Me.txtGenauigkeitDatum.Value)
            End If
            If IsNumber(txtVerifikationRingnummer.Value) Then
                .ID_VerifikationRing = CInt(Me.txtVerifikationRingnummer.Value)
            End If
            If IsGUID(CStr(Me.txtBeringer.Value)) Then
                .GUID_Beobachter = CStr(Me.txtBeringer.Value)
            End If

            If IsGUID(CStr(Me.txtHerkunft.Value)) Then
                .GUID_Herkunft = CStr(Me.txtHerkunft.Value)
            End If
        End With

    End Sub


    Public Sub RefreshEnabled()
        ' The ring number is shown but never edited here, whatever CanEdit says.
        Me.txtRingnummer.IsReadOnly = True
        Me.txtBeringer.IsReadOnly = Not _CanEdit
        Me.txtBeringer.IsButtonEnabled = _CanEdit
        Me.txtGenauigkeitDatum.IsReadOnly = Not _CanEdit
        Me.txtGenauigkeitDatum.IsButtonEnabled = _CanEdit
        Me.txtHerkunft.IsReadOnly = Not _CanEdit
        Me.txtHerkunft.IsButtonEnabled = _CanEdit
        Me.txtVerifikationRingnummer.IsReadOnly = Not _CanEdit
        Me.txtVerifikationRingnummer.IsButtonEnabled = _CanEdit
        Me.txtDatum.Properties.ReadOnly = Not _CanEdit
    End Sub

    ''' <summary>
    ''' Marks the same two fields that PruefePflichtfelder requires, and only when the user's view
    ''' option asks for it.
    ''' </summary>
    Public Sub RefreshPflichtfelder()
        If _App Is Nothing Then Exit Sub

        Dim isKennzeichnen As Boolean = _App.Optionen.ViewSettings.IsMarkRequiredControls

        Pflichtfelder.Kennzeichnen(Me.txtDatum, isKennzeichnen)
        Pflichtfelder.Kennzeichnen(Me.txtBeringer, isKennzeichnen)
    End Sub

    ''' <summary>
    ''' IsZentraleAlsBeobachter wins. Otherwise a ringing gets the ringer list, and everything else,
    ''' including no observation at all, gets the finder list.
    ''' </summary>
    Private Function BeringerListe() As clsComboBoxDatasets.eComboDatasetTyp
        If IsZentraleAlsBeobachter Then
            Return clsComboBoxDatasets.eComboDatasetTyp.Beobachter
        Else
            If Not _Beobachtung Is Nothing AndAlso _Beobachtung.ID_FundTyp = eFundTyp.Beringung Then
                Return clsComboBoxDatasets.eComboDatasetTyp.Beringer
            End If
        End If
        Return clsComboBoxDatasets.eComboDatasetTyp.Finder
    End Function

    Private Sub RefreshVerifikation()
        ' IIf returns Object, so the result has to be cast back to LayoutVisibility.
        itemVerifikationRingnummer.Visibility = CType(IIf(_IsShowVerifikation, LayoutVisibility.Always, LayoutVisibility.Never), LayoutVisibility)
        Call MeldeInhaltshoehe()
    End Sub

    ''' <summary>
    ''' Builds the caption "Beringer" or "Finder", adding the centre name for volunteer ringers and
    ''' "(Zentrale)" for full-time ones. Example: a ringing whose ringer is a volunteer with centre
    ''' "X" gets "Beringer (X)".
    ''' </summary>
    Public Sub RefreshBeringerBeschriftung()
        Dim nTyp As clsEnums.ePersonentyp
        Dim sZentrale As String = ""

        If _Beobachtung Is Nothing Then Exit Sub
        If _App Is Nothing Then Exit Sub

        Dim WasBeringer As String

        Dim GUID_Beringer As String = CStr(Me.txtBeringer.Value)
        ' The person type and centre already on the observation are used when the field holds no
        ' GUID or still holds the stored observer; only a different selected person costs database
        ' lookups.
        If Not IsGUID(GUID_Beringer) OrElse GUID_Equal(GUID_Beringer, _Beobachtung.GUID_Beobachter) Then
            nTyp = _Beobachtung.Beobachter_ID_Personentyp
            sZentrale = _Beobachtung.Beobachter_Zentrale
        Else
            ' Two separate DLookup calls on tblBeobachter. The 0 given in each call is the result
            ' used when no row matches, and 0 cast to ePersonentyp then selects whatever case
            ' matches that value.
            nTyp = CType(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Personentyp", "tblBeobachter",
                                                        "GUID_Beobachter=" & FormatGUID(GUID_Beringer, _App.Database.OLEDBConnection, ",", True), 0, Nothing, True), clsEnums.ePersonentyp)
            sZentrale = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Zentrale", "tblBeobachter",
                                                           "GUID_Beobachter=" & FormatGUID(GUID_Beringer, _App.Database.OLEDBConnection, ",", True), 0, Nothing, True), "")
        End If

        WasBeringer = CStr(IIf(_Beobachtung.ID_FundTyp = eFundTyp.Beringung, "Beringer", "Finder"))

        Select Case nTyp
            Case clsEnums.ePersonentyp.ehrenamtlicheBeringer
                If sZentrale.Trim <> "" Then
                    itemBeringer.Text = WasBeringer & " (" & sZentrale & ")"
                Else
                    itemBeringer.Text = WasBeringer
                End If
            Case clsEnums.ePersonentyp.hauptamtlicheBeringer
                itemBeringer.Text = WasBeringer & " (Zentrale)"
            Case Else
                itemBeringer.Text = WasBeringer
        End Select
    End Sub


    ''' <summary>
    ''' The first call on a field builds its list. Later calls call ClearValues on the existing
    ''' table instead. In both cases sValue is added when it is missing, so a stored key shows up
    ''' even if the standard list lacks it, and only then assigned as Value.
    ''' </summary>
    Private Sub CheckCombo(ByVal oFeld As NORNERIO.Standard.Controls.DevEx.FilterTextBox, ByVal nTyp As clsComboBoxDatasets.eComboDatasetTyp,
                           ByVal sValue As String, Optional ByVal sDisplayMember As String = "")

        Dim Spalten As New List(Of String)

        If _App Is Nothing Then Exit Sub
        ' An empty display member means the dataset type's default column.
        If sDisplayMember.Trim = "" Then sDisplayMember = _App.NetObjects.ComboBoxDatasets.DisplayMember(nTyp)

        If oFeld.DataTable Is Nothing Then
            Spalten.Clear()
            Spalten.Add(sDisplayMember)
            With oFeld
                .Type = Standard.Controls.DevEx.FilterTextBox.eType.Combo
                ' The owner form is taken from ParentForm, so the list is expected to be built
                ' while the control sits on a form.
                .OwnerForm = MyBase.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(nTyp, True, 0, CType(cID_Modul, eAddInType), "", ""),
                               sDisplayMember, _App.NetObjects.ComboBoxDatasets.ValueMember(nTyp), Spalten)
            End With
        Else
            With oFeld
                _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, nTyp)
            End With
        End If

        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(oFeld.DataTable, nTyp, sValue) Then
            With oFeld
                _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, nTyp, sValue)
            End With
        End If
        If oFeld.MustRefresh Then
            oFeld.Refresh()
        End If
        oFeld.Value = sValue

        With oFeld
            .SearchInValueMember = False
            .SearchOnlyDisplayMember = False
        End With

    End Sub

#Region "Knöpfe im Kopf"

    ''' <summary>
    ''' The buttons are added in this order, which is the order they appear in the group header.
    ''' </summary>
    Private Sub CreateHeaderButtons()
        'Wird automatisch aufgerufen, sobald die Anwendung bekannt ist

        If _cmdKarteBeringung IsNot Nothing Then Exit Sub ' Nur einmal neu anlegen

        _cmdKarteBeringung = NeuerKopfknopf("Beringungsort in der Karte zeigen", eIcons16.Beringungsort)
        _cmdKarteFlugstrecke = NeuerKopfknopf("Flugstrecke in der Karte zeigen", eIcons16.Flugstrecke)
        _cmdBeobachtermodus = NeuerKopfknopf("Zentralenliste verwenden", eIcons16.Berigerliste)
        _cmdBeobachterAnlegen = NeuerKopfknopf("Neuen Beringer/Finder anlegen", eIcons16.BeobachterAnlegen)
        _cmdWebdaten = NeuerKopfknopf("Daten aus der Online-Eingabe übernehmen (oder die Meldung aus der Ringmeldung hierher ziehen)", eIcons16.wepdaten)
        _cmdImWeb = NeuerKopfknopf("Beobachtung in der Online-Eingabe anzeigen", eIcons16.Beobachtung_Grauton)
        _cmdMenu = NeuerKopfknopf("Weitere Funktionen", eIcons16.Menue)

        Root.CustomHeaderButtons.Clear()
        Root.CustomHeaderButtons.Add(_cmdKarteBeringung)
        Root.CustomHeaderButtons.Add(_cmdKarteFlugstrecke)
        Root.CustomHeaderButtons.Add(_cmdBeobachtermodus)
        Root.CustomHeaderButtons.Add(_cmdBeobachterAnlegen)
        Root.CustomHeaderButtons.Add(_cmdWebdaten)
        Root.CustomHeaderButtons.Add(_cmdImWeb)
        Root.CustomHeaderButtons.Add(_cmdMenu)
        ' One handler serves all header buttons; HeaderButton_Click tells them apart by object
        ' identity.
        AddHandler Root.CustomButtonClick, AddressOf HeaderButton_Click

        ' Dropping is enabled on the whole layout, so a message can be dropped anywhere on the
        ' control.
        LayoutMain.AllowDrop = True
        AddHandler LayoutMain.DragEnter, AddressOf Meldung_DragOver
        AddHandler LayoutMain.DragOver, AddressOf Meldung_DragOver
        AddHandler LayoutMain.DragDrop, AddressOf Meldung_DragDrop

        Call CreateContextMenuDatum()

        Call RefreshHeaderButtons()

    End Sub

    ''' <summary>
    ''' Kontext-Menü beim Datum anlegen
    ''' </summary>
    Private Sub CreateContextMenuDatum()
        ' Guard so the menu and the MouseUp handler are attached only once.
        If _ContextMenu_Datum IsNot Nothing Then Exit Sub

        _ContextMenu_Datum = _MenuHelferDatum.MenueAnlegen(txtDatum)
        _MenuHelferDatum.EintragAnlegen(_ContextMenu_Datum, cMenu_Datum_Jetzt, "Jetzt", Nothing, "Heutiges Datum und aktuelle Uhrzeit verwenden", AddressOf Menu_Clicked)
        _MenuHelferDatum.EintragAnlegen(_ContextMenu_Datum, cMenu_Datum_Heute, "Heute", Nothing, "Heutiges Datum verwenden", AddressOf Menu_Clicked)
        _MenuHelferDatum.EintragAnlegen(_ContextMenu_Datum, cMenu_Datum_Kalender, "Kalender", Nothing, "Kalender öffnen", AddressOf Menu_Clicked)

        AddHandler txtDatum.MouseUp, AddressOf Datum_MouseUp
    End Sub

    ''' <summary>
    ''' Right-click opens the menu only when editing is allowed. The click point is moved into this
    ''' control's coordinates: with txtDatum at Left 120, a click at e.X 10 gives popup x 130.
    ''' </summary>
    Private Sub Datum_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> System.Windows.Forms.MouseButtons.Right Then Exit Sub
        If _ContextMenu_Datum Is Nothing Then Exit Sub
        If Not _CanEdit Then Exit Sub

        _ContextMenu_Datum.ShowPopup(Me, New Point(txtDatum.Left + e.X, txtDatum.Top + e.Y))
    End Sub

    ''' <summary>
    ''' "Jetzt" sets date and time, "Heute" sets the date at midnight, and "Kalender" opens the
    ''' editor's own calendar drop-down.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim nKennung As Object = clsContextMenu.KennungVon(sender)
        If Not IsNumber(nKennung) Then Exit Sub

        Select Case CInt(nKennung)
            Case cMenu_Datum_Jetzt
                txtDatum.EditValue = Now
            Case cMenu_Datum_Heute
                txtDatum.EditValue = Now.Date
            Case cMenu_Datum_Kalender
                txtDatum.ShowPopup()

        End Select

    End Sub

    ''' <summary>
    ''' Uses _App for the icon, so this is only reached after Application has been set. The tooltip
    ''' also serves as the caption, which is not shown.
    ''' </summary>
    Private Function NeuerKopfknopf(ByVal sToolTip As String, ByVal nIcon As eIcons16) As GroupBoxButton
        Dim Knopf As New GroupBoxButton

        With Knopf
            .Caption = sToolTip
            .ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(nIcon)
            .ToolTip = sToolTip
            .UseCaption = False
            .UseImage = True
            .Visible = True
        End With

        Return Knopf
    End Function




    ''' <summary>
    ''' The map buttons, the menu button and the observer buttons each follow their flag. "Im Web"
    ''' needs both IsShowBeobachterknoepfe and IsShowImWeb.
    ''' </summary>
    Public Sub RefreshHeaderButtons()
        If _cmdKarteBeringung Is Nothing Then Exit Sub

        _cmdKarteBeringung.Visible = IsShowKartenknoepfe
        _cmdKarteFlugstrecke.Visible = IsShowKartenknoepfe
        _cmdMenu.Visible = IsShowMenu
        _cmdBeobachtermodus.Visible = IsShowBeobachterknoepfe
        _cmdBeobachterAnlegen.Visible = IsShowBeobachterknoepfe
        _cmdWebdaten.Visible = IsShowBeobachterknoepfe
        _cmdImWeb.Visible = IsShowBeobachterknoepfe AndAlso IsShowImWeb

        _cmdBeobachtermodus.Enabled = _CanEdit
        _cmdBeobachterAnlegen.Enabled = _CanEdit
        _cmdWebdaten.Enabled = _CanEdit

        If _App Is Nothing Then Exit Sub

        ' The mode button shows the list it switches to, so its icon and text are swapped to match
        ' the current mode.
        If IsZentraleAlsBeobachter Then
            _cmdBeobachtermodus.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.BeobachterlisteBlau)
            _cmdBeobachtermodus.Caption = "Beobachterliste verwenden"
            _cmdBeobachtermodus.ToolTip = "Beobachterliste verwenden"
        Else
            _cmdBeobachtermodus.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Berigerliste)
            _cmdBeobachtermodus.Caption = "Zentralenliste verwenden"
            _cmdBeobachtermodus.ToolTip = "Zentralenliste verwenden"
        End If

    End Sub


    ''' <summary>
    ''' Lets the host enable each map button depending on whether that location can be shown.
    ''' </summary>
    Public Sub SetKartenknoepfe(ByVal BeringungMoeglich As Boolean, ByVal FlugstreckeMoeglich As Boolean)
        If _cmdKarteBeringung Is Nothing Then Exit Sub

        _cmdKarteBeringung.Enabled = BeringungMoeglich
        _cmdKarteFlugstrecke.Enabled = FlugstreckeMoeglich
    End Sub


    ''' <summary>
    ''' Each branch compares object identity, so a single click raises exactly one event, or none
    ''' for an unknown button.
    ''' </summary>
    Private Sub HeaderButton_Click(ByVal sender As Object, ByVal e As BaseButtonEventArgs)
        If e Is Nothing OrElse e.Button Is Nothing Then Exit Sub

        If e.Button Is _cmdKarteBeringung Then
            RaiseEvent BeringungInKarte()
        End If
        If e.Button Is _cmdKarteFlugstrecke Then
            RaiseEvent FlugstreckeInKarte()
        End If

        If e.Button Is _cmdBeobachtermodus Then
            RaiseEvent BeobachtermodusWechseln()
        End If
        If e.Button Is _cmdBeobachterAnlegen Then
            RaiseEvent BeobachterAnlegen()
        End If
        If e.Button Is _cmdWebdaten Then
            RaiseEvent WebdatenHolen()
        End If
        If e.Button Is _cmdImWeb Then
            RaiseEvent ImWebZeigen()
        End If
        If e.Button Is _cmdMenu Then
            ' The menu position is near the control's top-right corner: 5 pixels in from the right
            ' edge and 24 pixels down, just below the header.
            RaiseEvent MenueOeffnen(New Point(Me.Width - 5, 24))
        End If
    End Sub

    ''' <summary>
    ''' Serves both DragEnter and DragOver. Copy is offered only when dropping is allowed and the
    ''' dragged text contains a GUID; otherwise the cursor shows no drop.
    ''' </summary>
    Private Sub Meldung_DragOver(ByVal sender As Object, ByVal e As DragEventArgs)
        If e Is Nothing Then Exit Sub

        e.Effect = If(AblegenErlaubt() AndAlso GuidAusAbgelegtem(e.Data) <> "", DragDropEffects.Copy, DragDropEffects.None)
    End Sub

    Private Sub Meldung_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs)
        If e Is Nothing Then Exit Sub
        ' Checked again on drop because CanEdit or the button's visibility may have changed while
        ' the drag was in progress.
        If Not AblegenErlaubt() Then Exit Sub

        Dim GUID_Meldung As String = GuidAusAbgelegtem(e.Data)
        If GUID_Meldung <> "" Then
            RaiseEvent WebdatenAbgelegt(GUID_Meldung)
        End If
    End Sub

    ''' <summary>
    ''' Dropping follows the web-data button: the control must be editable and the button visible,
    ''' which needs IsShowBeobachterknoepfe applied by RefreshHeaderButtons.
    ''' </summary>
    Private Function AblegenErlaubt() As Boolean
        Return _CanEdit AndAlso _cmdWebdaten IsNot Nothing AndAlso _cmdWebdaten.Visible
    End Function

    ''' <summary>
    ''' Reads Unicode text first and falls back to plain text. Any exception from the data object
    ''' yields "". Example: "ID 0f8fad5b-d9cb-469f-a165-70867728950e" returns
    ''' "{0F8FAD5B-D9CB-469F-A165-70867728950E}".
    ''' </summary>
    Friend Shared Function GuidAusAbgelegtem(ByVal Daten As IDataObject) As String
        If Daten Is Nothing Then Return ""

        Dim Text As String = ""
        Try
            If Daten.GetDataPresent(DataFormats.UnicodeText) Then
                Text = TryCast(Daten.GetData(DataFormats.UnicodeText), String)
            ElseIf Daten.GetDataPresent(DataFormats.Text) Then
                Text = TryCast(Daten.GetData(DataFormats.Text), String)
            End If
        Catch ex As Exception
            Return ""
        End Try

        If String.IsNullOrEmpty(Text) Then
            Return ""
        End If

        ' The pattern ignores any braces around the GUID. Only the first GUID-shaped part of the
        ' text is used.
        Dim m As Match = Regex.Match(Text, "[0-9A-Fa-f]{8}-[0-9A-Fa-f]{4}-[0-9A-Fa-f]{4}-[0-9A-Fa-f]{4}-[0-9A-Fa-f]{12}")
        If Not m.Success Then Return ""
        Return "{" & m.Value.ToUpperInvariant() & "}"
    End Function


#End Region

    ''' <summary>
    ''' The label is refreshed before the event, so handlers of BeringerChanged already see the new
    ''' caption.
    ''' </summary>
    Private Sub txtBeringer_ValueChanged(Sender As Object) Handles txtBeringer.ValueChanged
        Call RefreshBeringerBeschriftung()
        RaiseEvent BeringerChanged()
    End Sub

    ''' <summary>
    ''' The five FilterTextBox fields share this handler through GotFocusEx, while the date editor
    ''' uses the standard GotFocus.
    ''' </summary>
    Private Sub Eingabe_GotFocusEx(ByVal Sender As Object) Handles txtVerifikationRingnummer.GotFocusEx, txtHerkunft.GotFocusEx, txtGenauigkeitDatum.GotFocusEx, txtBeringer.GotFocusEx, txtRingnummer.GotFocusEx
        RaiseEvent FeldFokussiert(Sender, Hilfetext(Sender))
    End Sub

    Private Sub txtDatum_GotFocus(sender As Object, e As EventArgs) Handles txtDatum.GotFocus
        RaiseEvent FeldFokussiert(sender, Hilfetext(sender))
    End Sub

    ''' <summary>
    ''' Only controlled and uncontrolled finds that have a ringing record get a text. Because Neu is
    ''' always True, an empty value, including every field without a branch here such as the ring
    ''' number, is shown as "- keine Auswahl -" after "Wert bei Beringung: ".
    ''' </summary>
    Private Function Hilfetext(ByVal Sender As Object) As String
        Dim Ausgabe As New System.Text.StringBuilder
        Dim Wert As String = ""
        Dim Neu As Boolean = True

        If _Beobachtung Is Nothing Then Return ""

        Select Case _Beobachtung.ID_FundTyp
            Case eFundTyp.KontrollierterFund, eFundTyp.UnkontrollierterFund
                If _Beringung_ Is Nothing Then Return ""
                If Sender Is txtBeringer Then
                    Wert = _Beringung_.BeobachterBirdBase
                End If

                If Sender Is txtDatum Then
                    If _Beringung_.Datum.HasValue Then
                        Wert = _Beringung_.Datum.Value.ToString("dd.MM.yyyy") & " " & _Beringung_.Datum.Value.ToString("HH:mm")
                    Else
                        Wert = ""
                    End If
                    ' A ringing time of exactly midnight is treated as no time, so "dd.MM.yyyy
                    ' 00:00" becomes the date alone.
                    Wert = Wert.Replace(" 00:00", "")
                End If

                If Sender Is txtGenauigkeitDatum Then
                    Wert = _Beringung_.GenauigkeitDatum
                End If

                If Sender Is txtHerkunft Then
                    Wert = _Beringung_.Herkunft
                End If

                If Neu And Wert.Trim = "" Then
                    Wert = "- keine Auswahl -"
                End If
                If Wert.Trim <> "" Then
                    Ausgabe.Append("Wert bei Beringung: ")
                    Ausgabe.Append(Wert)
                End If

        End Select
        Return Ausgabe.ToString
    End Function

    Private Sub txtDatum_EditValueChanged(sender As Object, e As EventArgs) Handles txtDatum.EditValueChanged
        ' Values loaded by RefreshData are not reported as user changes.
        If _IsLadevorgang Then Exit Sub

        RaiseEvent DatumGeaendert()
    End Sub

    Public Sub FokusBeringer()
        txtBeringer.Focus()
    End Sub

    ''' <summary>
    ''' Dropping the table forces the list to be rebuilt from the current BeringerListe, for example
    ''' after switching the observer mode. A non-GUID argument keeps the value already in the field.
    ''' </summary>
    Public Sub SetzeBeringer(ByVal GUID_Beobachter As String)
        If _App Is Nothing Then Exit Sub

        txtBeringer.DataTable = Nothing

        If IsGUID(GUID_Beobachter) Then
            CheckCombo(txtBeringer, BeringerListe, GUID_Beobachter, "BeobachterBirdBase")
        Else
            CheckCombo(txtBeringer, BeringerListe, NZ(txtBeringer.Value, ""), "BeobachterBirdBase")
        End If
        Call RefreshBeringerBeschriftung()
    End Sub

    Public Sub FokusDatum()
        txtDatum.Focus()
    End Sub

    ''' <summary>
    ''' Returns one message per missing required field. HatFokus is ByRef so that, across several
    ''' checks or sections, only the first failing field receives focus.
    ''' </summary>
    Public Function PruefePflichtfelder(ByRef HatFokus As Boolean) As List(Of String)
        Dim Ausgabe As New List(Of String)
        Dim nIstBeringung As Boolean = _Beobachtung IsNot Nothing AndAlso _Beobachtung.ID_FundTyp = eFundTyp.Beringung

        ' A blank value or the empty GUID both count as no ringer or finder selected.
        If GUID_Beobachter.Trim() = "" OrElse GUID_Equal(Guid.Empty.ToString(), GUID_Beobachter.Trim()) Then
            Ausgabe.Add(CStr(IIf(nIstBeringung, "Bitte geben Sie einen Beringer an.", "Bitte geben Sie einen Finder an.")))
            If Not HatFokus Then
                FokusBeringer()
                HatFokus = True
            End If
        End If

        ' The date is compared with Now including the time, so a moment later today is already
        ' rejected.
        If Not Datum.HasValue OrElse Datum.Value > Now Then
            Ausgabe.Add(CStr(IIf(nIstBeringung, "Bitte geben Sie ein gültiges Beringungsdatum an.", "Bitte geben Sie ein gültiges Funddatum an.")))

            If Not HatFokus Then
                FokusDatum()
                HatFokus = True
            End If
        End If

        Return Ausgabe
    End Function

End Class
End Namespace
