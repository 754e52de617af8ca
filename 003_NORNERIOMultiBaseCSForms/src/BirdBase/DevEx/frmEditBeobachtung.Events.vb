' Routes the events of the observation edit form and its section controls to form-level methods
' such as RefreshHeaders, RefreshDataOrt, RefreshButtons, EditOrt and the alias and Verweis
' deletion routines. Several handlers return early while _LoadInProgress is set, so values filled
' in by the loader do not start refreshes. The Nestverweis context menus enable all of their
' entries on each popup and then disable some according to the observation's Verweistyp. When
' shown, the form reads its column widths from the registry, clears the pending location and
' vector values, and sets the focus. When closing, it closes open popups and writes the widths and
' form state back.
Imports NORNERIO.MultiBaseCS.BirdBaseDAO
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.Assistents.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.Tables
Imports DevExpress.Utils.Menu
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Core

Namespace BirdBase.DevEx
Partial Class frmEditBeobachtung
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Dim and Init"

#Region "Prozedur, Konstante, Dialogvariablen und zugehörige Initialisierung"


    ''' <summary>
    ''' Runs when the form is disposed; the null-conditional calls skip any cached dialog that was
    ''' never created.
    ''' </summary>
    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
        _frmCreateBeobachtung?.Dispose()
        _frmCreateNestverweise?.Dispose()
        _EditOrt?.Dispose()
        _frmSearchRing?.Dispose()
    End Sub

#End Region

#Region "Behandlung globale Steuerelemente wie Verknüpfung, Farben etc. "

#End Region

#Region "Bars"

    ''' <summary>
    ''' Key of the single status bar item: BuildBars registers it and ShowFooterLabel writes its
    ''' caption through it.
    ''' </summary>
    Private Enum eBars As Integer
        Status = 1
    End Enum 'eBars

#End Region

#Region "Context Menus"

#Region "Dims"

#End Region

#Region "Feste Hauptefunktionen"

    ''' <summary>
    ''' Every entry is enabled first, so disabled states from an earlier popup never carry over; the
    ''' Select then narrows them. Example: Partner with HasPartner True disables the Partner, Eltern
    ''' and Geschwister pairs, leaving only the two Kinder entries. Kind disables the Kinder and
    ''' Partner pairs, and any other Verweistyp leaves all eight entries enabled.
    ''' </summary>
    Private Sub ContextMenuAddNestverweis_BeforePopup(sender As Object, e As EventArgs) Handles _ContextMenu_AddNestverweis.BeforePopup

        ' Enabled oder Disabled bestimmter Einträge vorbereiten

        _MenuHelferAddNestverweis.Eintrag(cMenu_AddNestverweis_Eltern_Home).Enabled = True
        _MenuHelferAddNestverweis.Eintrag(cMenu_AddNestverweis_Eltern_NotHome).Enabled = True

        _MenuHelferAddNestverweis.Eintrag(cMenu_AddNestverweis_Geschwister_Home).Enabled = True
        _MenuHelferAddNestverweis.Eintrag(cMenu_AddNestverweis_Geschwister_NotHome).Enabled = True
        _MenuHelferAddNestverweis.Eintrag(cMenu_AddNestverweis_Kinder_Home).Enabled = True
        _MenuHelferAddNestverweis.Eintrag(cMenu_AddNestverweis_Kinder_NotHome).Enabled = True
        _MenuHelferAddNestverweis.Eintrag(cMenu_AddNestverweis_Partner_Home).Enabled = True
        _MenuHelferAddNestverweis.Eintrag(cMenu_AddNestverweis_Partner_NotHome).Enabled = True

        ' Beobachtung is read without a Nothing check, so it must be loaded before the menu can
        ' open.
        Select Case Beobachtung.ID_Verweistyp

            Case eVerweisTyp.Partner

                Dim IsPartner As Boolean = Beobachtung.HasPartner

                _MenuHelferAddNestverweis.Eintrag(cMenu_AddNestverweis_Partner_Home).Enabled = Not IsPartner
                _MenuHelferAddNestverweis.Eintrag(cMenu_AddNestverweis_Partner_NotHome).Enabled = Not IsPartner
                _MenuHelferAddNestverweis.Eintrag(cMenu_AddNestverweis_Eltern_Home).Enabled = False
                _MenuHelferAddNestverweis.Eintrag(cMenu_AddNestverweis_Eltern_NotHome).Enabled = False
                _MenuHelferAddNestverweis.Eintrag(cMenu_AddNestverweis_Geschwister_Home).Enabled = False
                _MenuHelferAddNestverweis.Eintrag(cMenu_AddNestverweis_Geschwister_NotHome).Enabled = False

            Case eVerweisTyp.Kind

                _MenuHelferAddNestverweis.Eintrag(cMenu_AddNestverweis_Kinder_Home).Enabled = False
                _MenuHelferAddNestverweis.Eintrag(cMenu_AddNestverweis_Kinder_NotHome).Enabled = False
                _MenuHelferAddNestverweis.Eintrag(cMenu_AddNestverweis_Partner_Home).Enabled = False
                _MenuHelferAddNestverweis.Eintrag(cMenu_AddNestverweis_Partner_NotHome).Enabled = False

        End Select

    End Sub

    ''' <summary>
    ''' Uses the same reset-then-narrow pattern as the add menu, with one entry per relation instead
    ''' of home and not-home pairs; for a Partner observation that already has a partner, only
    ''' Kinder stays enabled.
    ''' </summary>
    Private Sub ContextMenuSelectNestverweis_BeforePopup(sender As Object, e As EventArgs) Handles _ContextMenu_SelectNestverweis.BeforePopup

        _MenuHelferSelectNestverweis.Eintrag(cMenu_SelectNestverweis_Eltern).Enabled = True
        _MenuHelferSelectNestverweis.Eintrag(cMenu_SelectNestverweis_Geschwister).Enabled = True
        _MenuHelferSelectNestverweis.Eintrag(cMenu_SelectNestverweis_Kinder).Enabled = True
        _MenuHelferSelectNestverweis.Eintrag(cMenu_SelectNestverweis_Partner).Enabled = True

        Select Case Beobachtung.ID_Verweistyp

            Case eVerweisTyp.Partner

                Dim IsPartner As Boolean = Beobachtung.HasPartner

                _MenuHelferSelectNestverweis.Eintrag(cMenu_SelectNestverweis_Partner).Enabled = Not IsPartner
                _MenuHelferSelectNestverweis.Eintrag(cMenu_SelectNestverweis_Eltern).Enabled = False
                _MenuHelferSelectNestverweis.Eintrag(cMenu_SelectNestverweis_Geschwister).Enabled = False

            Case eVerweisTyp.Kind

                _MenuHelferSelectNestverweis.Eintrag(cMenu_SelectNestverweis_Kinder).Enabled = False
                _MenuHelferSelectNestverweis.Eintrag(cMenu_SelectNestverweis_Partner).Enabled = False

        End Select

    End Sub

#End Region

#Region "Event-gesteuerte Funktionen der Registerblätter"

#Region "Gemeinsam"

    ''' <summary>
    ''' One handler serves the FeldFokussiert event of seven section controls, and each field's help
    ''' text ends up in the status bar.
    ''' </summary>
    Private Sub Bereich_FeldFokussiert(ByVal Sender As Object, ByVal Hilfetext As String) Handles _
        Allgemein.FeldFokussiert _
        , Ortsdaten.FeldFokussiert _
        , Artangaben.FeldFokussiert _
        , Statusangaben.FeldFokussiert _
        , Biometrie.FeldFokussiert _
        , Sonderkennzeichen.FeldFokussiert _
        , Bemerkung.FeldFokussiert
        ShowFooterLabel(Hilfetext)
    End Sub

#End Region

#Region "Allgemein"

    Private Sub Allgemein_MenueOeffnen(Punkt As Point) Handles Allgemein.MenueOeffnen
        ' Punkt is in the section control's coordinates; converting it to screen coordinates and
        ' then to form client coordinates opens the menu at the clicked spot on the form.
        _ContextMenu_Allgemein.ShowPopup(Me, PointToClient(Allgemein.PointToScreen(Punkt)))
    End Sub

    Private Sub Allgemein_BeringerChanged() Handles Allgemein.BeringerChanged
        ' Skipped while loading, so the headers are not rebuilt for every field the loader sets.
        If _LoadInProgress Then Exit Sub

        RefreshHeaders()

    End Sub

    Private Sub Allgemein_DatumGeaendert() Handles Allgemein.DatumGeaendert
        If _LoadInProgress Then Exit Sub

        ' A date change refreshes the location data rather than the headers.
        RefreshDataOrt()

    End Sub

    Private Sub Allgemein_WebdatenHolen() Handles Allgemein.WebdatenHolen
        ' The empty argument means no specific report; WebdatenAbgelegt passes the GUID of the
        ' stored report instead.
        GetDataFromWeb("")
    End Sub

    Private Sub Allgemein_WebdatenAbgelegt(GUID_Meldung As String) Handles Allgemein.WebdatenAbgelegt
        GetDataFromWeb(GUID_Meldung)
    End Sub

    Private Sub Allgemein_BeobachterAnlegen() Handles Allgemein.BeobachterAnlegen
        CreateBeobachter()
    End Sub

    Private Sub Allgemein_BeobachtermodusWechseln() Handles Allgemein.BeobachtermodusWechseln
        IsUseZentraleAsBeobachter = Not IsUseZentraleAsBeobachter
    End Sub

    Private Sub Allgemein_ImWebZeigen() Handles Allgemein.ImWebZeigen

        ' GUID_Daten is preferred and GUID_Daten_Insert is the fallback; when both are empty,
        ' nothing is opened.
        Dim GUID As String = ""
        If Not GUID_Empty(Beobachtung.GUID_Daten) Then
            GUID = Beobachtung.GUID_Daten
        ElseIf Not GUID_Empty(Beobachtung.GUID_Daten_Insert) Then
            GUID = Beobachtung.GUID_Daten_Insert
        End If

        If GUID = "" Then Exit Sub

        ' The GUID is passed through FormatGUID_Std, and the current tick count adds a query value
        ' that differs on every call.
        clsProzess.Oeffnen("https://ringreports.example/Show_Data.aspx?GUID_Meldung=" & FormatGUID_Std(GUID) & "&T=" & Now.Ticks & "&BackToList=0")

    End Sub

#End Region

#Region "Art"

    Private Sub Artangaben_ArtChanged() Handles Artangaben.ArtChanged
        If _LoadInProgress Then Exit Sub
        ' A species change only updates the buttons, and only after loading has finished.
        RefreshButtons()
    End Sub

#End Region

#Region "Ort"

    Private Sub Ortsdaten_MenueOeffnen(Punkt As Point) Handles Ortsdaten.MenueOeffnen
        _ContextMenu_Ort.ShowPopup(Me, PointToClient(Ortsdaten.PointToScreen(Punkt)))
    End Sub

    Private Sub Ortsdaten_ReferenzortSuchen() Handles Ortsdaten.ReferenzortSuchen
        SetNewOrt("")
    End Sub

    Private Sub Ortsdaten_VektorSetzen() Handles Ortsdaten.VektorSetzen
        SetVector()
    End Sub

    Private Sub Ortsdaten_RasterassistentOeffnen() Handles Ortsdaten.RasterassistentOeffnen
        ShowRasterAssistent()
    End Sub

    Private Sub Ortsdaten_OrtInKarte() Handles Ortsdaten.OrtInKarte
        EditInMap_Beringung() 'Use Beringung
    End Sub

    Private Sub Ortsdaten_OrtUebernehmen() Handles Ortsdaten.OrtUebernehmen

        ' Each guard leaves the location untouched: the form must be editable, both the
        ' observation and the ringing record must exist, and the find type must not be Offenland.
        If Not CanEdit Then Exit Sub
        If Beobachtung Is Nothing Then Exit Sub

        If Beringung Is Nothing Then Exit Sub

        If Beobachtung.ID_FundTyp = eFundTyp.Offenland Then Exit Sub

        ' The ringing record's location GUID and WGS84 coordinates become the pending values,
        ' which RefreshDataOrt then applies.
        _NewGUID_Ort = Beringung.GUID_Ort
        _NewPoint_X = Beringung.xWGS84
        _NewPoint_Y = Beringung.yWGS84

        RefreshDataOrt()

    End Sub

    Private Sub Ortsdaten_OrtBearbeiten() Handles Ortsdaten.OrtBearbeiten
        EditOrt()
    End Sub

    Private Sub Ortsdaten_KoordinatensperreGeaendert(ByVal Gesperrt As Boolean) Handles Ortsdaten.KoordinatensperreGeaendert
        ' The lock state is written back to the control before the buttons are refreshed, so the
        ' refresh sees the new state.
        Ortsdaten.IsKoordinatenGesperrt = Gesperrt
        RefreshButtons()
    End Sub

#End Region

#Region "Status"

#End Region

#Region "Sonderkennzeichen"

    Private Sub Aliasliste_AliasAnlegen(ByVal AliasTyp As eAliasTyp, ByVal IsHomeZentrale As Boolean) Handles Aliasliste.AliasAnlegen
        ' The alias type and the home-centre flag chosen in the list are passed on unchanged.
        AddAlias(AliasTyp, IsHomeZentrale)
    End Sub

    Private Sub Aliasliste_AliasEntfernen() Handles Aliasliste.AliasEntfernen
        DeleteSelectedAlias()
    End Sub

    Private Sub Verweise_VerweiseEntfernen() Handles Verweise.VerweiseEntfernen
        DeleteSelectedVerweise()
    End Sub

#End Region

#End Region

#Region "Ablauf- und Formatsteuerung"

    Private Sub frmEditBeobachtung_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Without _App nothing below runs, including restoring the widths and setting the focus.
        If _App Is Nothing Then Exit Sub

        LiesSpaltenanteile()

        UebernehmeHoehen()

        ' Resets the cursor; DoEvents processes pending messages so the change shows before the
        ' remaining setup.
        Cursor = Cursors.Default
        UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()

        ' Clears the pending location and vector values so none from an earlier edit are applied;
        ' Ortsdaten_OrtUebernehmen fills them again.
        _NewGUID_Ort = ""
        _NewPoint_X = 0
        _NewPoint_Y = 0
        _NewOrt = Nothing
        _NewVector_Grad = 0
        _NewVector_Meter = 0

        ' HINWEIS: Wird der Fokus IMMER auf das erste Feld, die Art gelegt
        ' (Reihefolge Laden ist anders als die der Eingabefelder) kommt es zu 
        ' Problemen, wenn der Focus auf die Bemerkung gesetzt werden soll
        ' Daher wird kontextsensitiv geprüft
        If GUID_Empty(Allgemein.GUID_Beobachter) Then
            ' With no observer set yet, the focus goes to the observer field; otherwise it goes to
            ' the date.
            Allgemein.FokusBeringer()
        Else
            Allgemein.FokusDatum()
        End If

    End Sub

    Private Sub frmEditBeobachtung_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' ClosePopup and SchreibeSpaltenanteile run before the _App check, and
        ' SchreibeSpaltenanteile does its own _App check.
        ClosePopup()

        SchreibeSpaltenanteile()
        If _App Is Nothing Then Exit Sub
        ' The form state is stored under the same application title and cRegistryName as the
        ' column widths.
        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
    End Sub

    Private Sub FormFooter_ExtraButtonClick() Handles FormFooter.ExtraButtonClick

        ' Point (0, bt.Height) in button coordinates is the button's lower-left corner, so the
        ' menu drops down beneath it.
        If _ContextMenu_Weiter Is Nothing Then Exit Sub

        Dim bt As DevExpress.XtraEditors.SimpleButton = FormFooter.ExtraButton
        _ContextMenu_Weiter.ShowPopup(bt, New Point(0, bt.Height))

    End Sub

    Private Sub frmEditBeobachtung_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Keys pressed without Ctrl pass through unchanged; Ctrl+Enter, Ctrl+S and Ctrl+O all act
        ' like the OK button, and Handled stops further processing.
        If e.Control = False Then Exit Sub

        Select Case e.KeyCode

            Case Keys.Enter, Keys.S, Keys.O

                e.Handled = True
                FormFooter_OKButtonClick()

        End Select

    End Sub

    ''' <summary>
    ''' WeiterHeimat and WeiterAusland differ only in DoCarryOn's second argument (True here); the
    ''' first argument is True only for Offenland, and the third is always False.
    ''' </summary>
    Private Sub WeiterHeimat()

        Select Case Beobachtung.ID_FundTyp
            Case eFundTyp.Offenland
                DoCarryOn(True, True, False)

            Case Else
                DoCarryOn(False, True, False)

        End Select

    End Sub

    ''' <summary>
    ''' Same branching as WeiterHeimat, but with False as the second DoCarryOn argument.
    ''' </summary>
    Private Sub WeiterAusland()

        Select Case Beobachtung.ID_FundTyp
            Case eFundTyp.Offenland
                DoCarryOn(True, False, False)

            Case Else
                DoCarryOn(False, False, False)

        End Select

    End Sub

#End Region

#Region "Bars und Anzeige von System-Informationen im Footer"

    Private Sub BuildBars()
        ' Builds the bars only once; later calls return at once.
        If Not _Bars Is Nothing Then Exit Sub

        _Bars = New clsBars(Me, components)

        Dim sthsBar As DevExpress.XtraBars.Bar
        sthsBar = _Bars.CreateStatusBar()
        ' Registers the status item under eBars.Status, with a tooltip describing it as the hint
        ' for the current input field.
        _Bars.AddStatus(sthsBar, eBars.Status, 0, True, Nothing, "Hinweis zum aktuellen Eingabefeld")

    End Sub

    Private Sub ShowFooterLabel(sText As String)
        ' Does nothing until BuildBars has created the bars.
        If _Bars Is Nothing Then Exit Sub
        ' Multi-line help text is shown on one line, e.g. "A" + newline + "B" becomes "A; B".
        _Bars.Caption(eBars.Status) = sText.Replace(vbNewLine, "; ")
    End Sub

#End Region

#Region "Folgeaktionen"
#End Region

#Region "Popup-Fenster öffnen und Schließen"

    ''' <summary>
    ''' Closes the open popups of the section controls before the form closes.
    ''' </summary>
    Private Sub ClosePopup()
        Allgemein.ClosePopups()
        Ortsdaten.ClosePopups()
        Artangaben.ClosePopups()
        Statusangaben.ClosePopups()
        Sonderkennzeichen.ClosePopups()
        Bemerkung.ClosePopups()
    End Sub

#End Region

#Region "Registry-Einstellungen"

    Private Sub LiesSpaltenanteile()
        If _App Is Nothing Then Exit Sub
        ' Each column defaults to a width of 330 when no value has been stored.
        GruppeSpalte1.Width = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BreiteSpalte1", 330)
        GruppeSpalte2.Width = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BreiteSpalte2", 330)
    End Sub

    Private Sub SchreibeSpaltenanteile()
        If _App Is Nothing Then Exit Sub
        ' Widths are written only after _IsInit is set, so an unfinished layout cannot overwrite
        ' the stored values.
        If Not _IsInit Then Exit Sub
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BreiteSpalte1", GruppeSpalte1.Width)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BreiteSpalte2", GruppeSpalte2.Width)
    End Sub

#End Region

#End Region

#End Region

End Class
End Namespace
