' An options page for which extension modules are shown, plus a few related settings, backed by a
' clsAddInSettings object. LoadData creates the settings object or rebinds it to the current App,
' recomputes which controls are enabled, and copies the settings into the controls only while
' _Gelesen is False. While Laedt is set, the change handlers ignore control updates; otherwise
' they copy control state into the settings and mark the page as changed. Store persists the
' settings and then forces a fresh read. For BirdBase databases the module checkboxes show a fixed
' selection that is never written back.
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Public Class ctlErweiterungen

#Region "Anzeige Interface"
    Public Overrides ReadOnly Property Titel As String
        Get
            Return "Erweiterungen & Module"
        End Get
    End Property

    Public Overrides ReadOnly Property Symbol As eIcons32
        Get
            Return eIcons32.Flugzeug
        End Get
    End Property

    Public Overrides ReadOnly Property SymbolKlein As eIcons16
        Get
            Return eIcons16.Flugzeug
        End Get
    End Property

    Public Overrides ReadOnly Property Hilfekapitel As clsEnums.eHelpContext
        Get
            Return clsEnums.eHelpContext.Optionen_Erweiterungen
        End Get
    End Property
    ''' <summary>
    ''' True when the database name contains "birdbase" in any letter case, e.g. "MyBirdBase_A";
    ''' False while no App is set.
    ''' </summary>
    Private ReadOnly Property IsBirdBase As Boolean
        Get
            If App Is Nothing Then Return False
            Return App.Database.DataBaseName.ToLower.Contains("birdbase")
        End Get
    End Property
    ''' <summary>
    ''' Requires both the BirdBase edition and the right to edit BirdBase places; together with
    ''' IsBirdBase it selects the fixed module selection.
    ''' </summary>
    Private ReadOnly Property IsBirdBaseZentrale As Boolean
        Get
            If App Is Nothing Then Return False
            Return App.Version.AppEdition = clsEnums.eAppEdition.BirdBase AndAlso
                   App.UserRights.AllowEditBirdBaseOrte
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Created on the first LoadData with an App; until then every handler and Store exits early
    ''' because it is Nothing.
    ''' </summary>
    Private _Options As clsAddInSettings = Nothing
    ''' <summary>
    ''' Set once the settings have been copied into the controls, so later LoadData calls do not
    ''' overwrite unsaved edits; Store and the BirdBase checkbox reset it to force a re-read.
    ''' </summary>
    Private _Gelesen As Boolean = False

#Region "Initialisierung"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub


    Public Sub New(Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        Me.Application = Application
    End Sub

    Public Overrides Sub LoadData()

        ' SetzeBedienbarkeit dereferences App.Version, so nothing can run without an App.
        If App Is Nothing Then Exit Sub
        If _Options Is Nothing Then
            _Options = New clsAddInSettings(App)
        Else
            ' Reusing the existing object keeps edits already written into it while pointing it at
            ' the current App.
            _Options.Application = App
        End If

        ' Enabled states are recomputed on every call, even when the read below is skipped.
        SetzeBedienbarkeit()

        If _Gelesen Then
            Exit Sub
        End If

        ReadSettings()
    End Sub

    ''' <summary>
    ''' Every control is re-enabled first so restrictions from an earlier call do not persist; the
    ''' Home type and the fixed BirdBase edition then each disable their own set, and both apply
    ''' when both conditions hold.
    ''' </summary>
    Private Sub SetzeBedienbarkeit()

        ' Standard
        Me.chkShowMonitoringWolf.Enabled = True
        Me.chkShowMonitoring.Enabled = True
        Me.chkShowErweiterungen.Enabled = True
        Me.chkShowEingabe.Enabled = True
        Me.chkShowGruppenansicht.Enabled = True
        Me.chkShowBatBase.Enabled = True
        Me.chkShowKarte.Enabled = True
        Me.chkShowBirdBase.Enabled = True
        Me.chkShowWebTileKarte.Enabled = True
        Me.chkShowFischkataster.Enabled = True
        Me.chkJahrAutomatisch.Enabled = True
        Me.chkShowTaxaPflege.Enabled = True
        Me.txtJahr.Enabled = True

        Dim isHome As Boolean = App.Version.AppType = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAppType.Home

        ' The module and beaver hints appear only in the Home app type.
        itemHinweisModule.Visibility = ZeigeWenn(isHome)
        itemHinweisBiber.Visibility = ZeigeWenn(isHome)

        If isHome Then
            Me.chkShowMonitoringWolf.Enabled = False

            Me.chkShowFischkataster.Enabled = False
            Me.chkJahrAutomatisch.Enabled = False
            Me.chkShowTaxaPflege.Enabled = False
            Me.txtJahr.Enabled = False
        End If

        ' Applies only when the BirdBase edition cannot be switched to another edition.
        If App.Version.AppEdition = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAppEdition.BirdBase AndAlso
           Not App.Version.CanChangeAppEdition Then

            Me.chkShowEingabe.Enabled = False
            Me.chkShowGruppenansicht.Enabled = False
            Me.chkShowMonitoringWolf.Enabled = False
            Me.chkShowMonitoring.Enabled = False
            Me.chkShowErweiterungen.Enabled = False
            Me.chkShowBatBase.Enabled = False
            Me.chkShowFischkataster.Enabled = False
            Me.chkShowBirdBase.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' True maps to Always and False to Never.
    ''' </summary>
    Private Shared Function ZeigeWenn(Bedingung As Boolean) As DevExpress.XtraLayout.Utils.LayoutVisibility
        If Bedingung Then Return DevExpress.XtraLayout.Utils.LayoutVisibility.Always Else Return DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    End Function

    Private Sub ReadSettings()

        ' Suppresses the change handlers so that filling the controls does not mark the page as
        ' changed or write back into the settings.
        Laedt = True

        chkSortAlphabetic.Checked = _Options.IsSortAlphabetic
        chkJahrAutomatisch.Checked = _Options.IsJahrAutomatisch
        txtJahr.Value = CStr(_Options.Jahr)
        txtFFHLRTMaxArtenForCheckboxes.Value = CStr(_Options.FFHLRTMaxArtenForCheckboxes)
        chkUseFFHBewertungTGs.Checked = _Options.FFHUseBewertungTGs

        ' For BirdBase the module checkboxes show only BirdBase checked, whatever is stored; the
        ' handlers skip these flags in the same case, so the stored _Opt values stay untouched.
        If IsBirdBaseZentrale OrElse IsBirdBase Then
            chkShowEingabe.Checked = False
            chkShowBatBase.Checked = False
            chkShowBirdBase.Checked = True
            chkShowErweiterungen.Checked = False
            chkShowGruppenansicht.Checked = False
            chkShowMonitoringWolf.Checked = False
            chkShowFischkataster.Checked = False
            chkShowMonitoring.Checked = False
        Else
            ' Sichtbarkeit der Module
            chkShowEingabe.Checked = _Options.IsShowModul_Eingabe_Opt
            chkShowBatBase.Checked = _Options.IsShowModul_BatBase_Opt
            chkShowBirdBase.Checked = _Options.IsShowModul_BirdBase_Opt
            chkShowErweiterungen.Checked = _Options.IsShowModul_Erweiterungen_Opt
            chkShowGruppenansicht.Checked = _Options.IsShowModul_Gruppenansicht_Opt
            chkShowMonitoringWolf.Checked = _Options.IsShowModul_MonitoringWolf_Opt
            chkShowFischkataster.Checked = _Options.IsShowModul_Fischkataster_Opt
            chkShowMonitoring.Checked = _Options.IsShowModul_Monitoring_Opt
        End If

        ' These four are read from the settings in every edition.
        chkShowWebTileKarte.Checked = _Options.IsShowModul_WebTileKarte
        chkShowKarte.Checked = _Options.IsShowModul_Karte
        chkShowOrteUndGebiete.Checked = _Options.IsShowModul_OrteUndGebiete
        chkShowTaxaPflege.Checked = _Options.IsShowModul_TaxaPflege

        Laedt = False
        _Gelesen = True
    End Sub

    ''' <summary>
    ''' Does nothing without settings or unsaved changes; after storing it clears the change mark
    ''' and re-reads, so the controls show the persisted state.
    ''' </summary>
    Public Overrides Sub Store()
        If _Options Is Nothing Then Exit Sub
        If Not HasChanged Then Exit Sub
        _Options.Store()
        VergissAenderung()

        _Gelesen = False
        LoadData()
    End Sub

    ''' <summary>
    ''' Adds search terms keyed by control name to the base list; Dictionary.Add throws if the base
    ''' already contains one of these names.
    ''' </summary>
    Protected Overrides Function Synonyme() As Generic.Dictionary(Of String, String)
        Dim liste As Generic.Dictionary(Of String, String) = MyBase.Synonyme()

        liste.Add(NameOf(chkShowTaxaPflege), "Referenzlisten Taxa Artenliste Pflege")
        liste.Add(NameOf(chkShowWebTileKarte), "Kartendienst Hintergrundkarte OpenStreetMap Kacheln")
        liste.Add(NameOf(chkShowMonitoring), "FFH Natura 2000 Lebensraumtyp LRT Bewertung")
        liste.Add(NameOf(chkUseFFHBewertungTGs), "Teilgebiet FFH Bewertung Monitoring")
        liste.Add(NameOf(txtFFHLRTMaxArtenForCheckboxes), "Lebensraumtyp Artenauswahl Kontrollkaestchen Grenze")
        liste.Add(NameOf(chkJahrAutomatisch), "Biber Erhebungsjahr Vorbelegung")
        liste.Add(NameOf(txtJahr), "Biber Erhebungsjahr Vorbelegung")
        liste.Add(NameOf(chkSortAlphabetic), "Sortierung Reihenfolge Orte Erweiterungen")
        Return liste
    End Function
#End Region

#Region "Automatik"
    ''' <summary>
    ''' Whichever checkbox fired, the state of every listed control is copied into the settings, not
    ''' only the sender's; chkShowBirdBase has its own handler.
    ''' </summary>
    Private Sub ControlChanged(sender As Object, e As System.EventArgs) Handles _
        chkShowOrteUndGebiete.CheckedChanged, chkShowKarte.CheckedChanged, chkShowWebTileKarte.CheckedChanged,
        chkShowBatBase.CheckedChanged, chkShowErweiterungen.CheckedChanged, chkShowGruppenansicht.CheckedChanged,
        chkShowEingabe.CheckedChanged, chkShowMonitoringWolf.CheckedChanged, chkShowFischkataster.CheckedChanged,
        chkShowMonitoring.CheckedChanged, chkShowTaxaPflege.CheckedChanged, chkUseFFHBewertungTGs.CheckedChanged,
        chkSortAlphabetic.CheckedChanged, chkJahrAutomatisch.CheckedChanged

        If Laedt Then Exit Sub
        If _Options Is Nothing Then Exit Sub
        MerkeAenderung()

        _Options.IsSortAlphabetic = chkSortAlphabetic.Checked
        _Options.IsJahrAutomatisch = chkJahrAutomatisch.Checked

        ' Skipped for BirdBase so that the forced checkbox values do not overwrite the stored
        ' module preferences.
        If Not (IsBirdBase OrElse IsBirdBaseZentrale) Then
            _Options.IsShowModul_Eingabe_Opt = chkShowEingabe.Checked
            _Options.IsShowModul_BatBase_Opt = chkShowBatBase.Checked
            _Options.IsShowModul_BirdBase_Opt = chkShowBirdBase.Checked
            _Options.IsShowModul_Erweiterungen_Opt = chkShowErweiterungen.Checked
            _Options.IsShowModul_Gruppenansicht_Opt = chkShowGruppenansicht.Checked
            _Options.IsShowModul_Monitoring_Opt = chkShowMonitoring.Checked
            _Options.IsShowModul_MonitoringWolf_Opt = chkShowMonitoringWolf.Checked
            _Options.IsShowModul_Fischkataster_Opt = chkShowFischkataster.Checked
        End If

        _Options.IsShowModul_Karte = chkShowKarte.Checked
        _Options.IsShowModul_WebTileKarte = chkShowWebTileKarte.Checked
        _Options.IsShowModul_OrteUndGebiete = chkShowOrteUndGebiete.Checked
        _Options.IsShowModul_TaxaPflege = chkShowTaxaPflege.Checked
        _Options.FFHUseBewertungTGs = chkUseFFHBewertungTGs.Checked

    End Sub

    ''' <summary>
    ''' After recording the value it forces a full re-read. Because the settings already hold the
    ''' edits, other controls keep their values; in the BirdBase case the checkbox reverts to the
    ''' forced True.
    ''' </summary>
    Private Sub chkShowBirdBase_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowBirdBase.CheckedChanged
        If Laedt Then Exit Sub
        If _Options Is Nothing Then Exit Sub
        MerkeAenderung()
        If Not (IsBirdBase OrElse IsBirdBaseZentrale) Then
            _Options.IsShowModul_BirdBase_Opt = chkShowBirdBase.Checked
        End If

        _Gelesen = False
        LoadData()
    End Sub

    ''' <summary>
    ''' Both text fields are parsed on each change, whichever one fired.
    ''' </summary>
    Private Sub ValueChanged(Sender As Object) Handles _
        txtJahr.ValueChanged, txtFFHLRTMaxArtenForCheckboxes.ValueChanged
        If Laedt Then Exit Sub
        If _Options Is Nothing Then Exit Sub
        MerkeAenderung()

        Dim wert As Integer
        ' A value that does not parse as an integer leaves the previous setting, e.g. "20x" keeps
        ' the old Jahr, although the page is still marked as changed.
        If Integer.TryParse(txtJahr.Value, wert) Then
            _Options.Jahr = wert
        End If
        If Integer.TryParse(txtFFHLRTMaxArtenForCheckboxes.Value, wert) Then
            _Options.FFHLRTMaxArtenForCheckboxes = wert
        End If
    End Sub

#End Region

End Class
End Namespace
