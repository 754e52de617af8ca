' Wires the observation-entry user control's event handling. The constructors reset all editing
' state. The context-menu Opening handlers enable items from the current observation and tick
' field-visibility entries from Optionen.ViewControlSettings. Buttons forward to Menu_Clicked with
' a menu constant, so buttons and menu items share one code path. Value-change handlers record
' previous values in _UnDo, and a change of species in txtArt or txtArtExtended is checked through
' CheckSelectedArt before the reference-list, detail-info, colour and enabled states are
' refreshed. The Validating handlers keep txtMonat in step with txtDatum, and a one-shot timer
' defers map refreshes.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports NORNERIO.MultiBaseCS.Tables.clsTables
Imports NORNERIO.MultiBaseCS.UserControls.clsParent
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports System.Text
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.UserControls.Orte

Partial Public Class Beobachtung
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Parameterless constructor: it resets the same fields as the Application overload but leaves
    ''' Application unset, so nothing that needs _App may run until it is assigned.
    ''' </summary>
    Public Sub New()
        _IsInit = False
        _App = Nothing
        _Beobachtung = Nothing
        _frmSearchOrte = Nothing
        _DataTable_DetailsInfo = Nothing
        _Fundpunkt = Nothing
        _GUID_Ort = ""
        _Flag_Basisort = False
        _GUID_Daten_Prev = ""
        _GUID_Daten_Copy = ""
        _LastDetailValue = ""
        _HeaderText = ""
        _DescriptionText = ""
        _IsLocked = False
        _IsWriteProtected = False
        _DetailModusCache = eDetailModus.InfoArt
        _DetailModusLoaded = False
        _LiteraturMappingCache_ID_Art = -1
        _LiteraturMappingCache_Exists = False
        _NavigationInProgress = False
        _LoadInProgress = False
        _New_ID_Gruppe = 0
        _New_ID_SpezielleGruppe = 0
        ' The context menus, undo list and map timer are created before InitializeComponent, so
        ' the Handles clauses on these fields attach to live objects.
        _ContextMenu_Datum = New ContextMenuStrip()
        _ContextMenu_Ort = New ContextMenuStrip()
        _ContextMenu_Art = New ContextMenuStrip()
        _ContextMenu_Allgemein = New ContextMenuStrip()
        _ContextMenu_DetailInfos = New ContextMenuStrip()
        _UnDo = New NORNERIO.Standard.BaseClasses.clsUnDo()
        _TimerMap = New Timer()
        ' A 500 ms delay, so a burst of changes that restart the timer ends in a single RefreshMap
        ' call from _TimerMap_Tick.
        TimerMapInterval = 500

        InitializeComponent()

        'SetButtonsInvisible() wird im Konstruktor gesetzt
        SetButtonsInvisible()
    End Sub

    ''' <summary>
    ''' Application is assigned only after InitializeComponent and SetButtonsInvisible, so its
    ''' setter finds all controls created and the optional buttons already hidden.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _IsInit = False
        _App = Nothing
        _Beobachtung = Nothing
        _frmSearchOrte = Nothing
        _DataTable_DetailsInfo = Nothing
        _Fundpunkt = Nothing
        _GUID_Ort = ""
        _Flag_Basisort = False
        _GUID_Daten_Prev = ""
        _GUID_Daten_Copy = ""
        _LastDetailValue = ""
        _HeaderText = ""
        _DescriptionText = ""
        _IsLocked = False
        _IsWriteProtected = False
        _DetailModusCache = eDetailModus.InfoArt
        _DetailModusLoaded = False
        _LiteraturMappingCache_ID_Art = -1
        _LiteraturMappingCache_Exists = False
        _NavigationInProgress = False
        _LoadInProgress = False
        _New_ID_Gruppe = 0
        _New_ID_SpezielleGruppe = 0
        _ContextMenu_Datum = New ContextMenuStrip()
        _ContextMenu_Ort = New ContextMenuStrip()
        _ContextMenu_Art = New ContextMenuStrip()
        _ContextMenu_Allgemein = New ContextMenuStrip()
        _ContextMenu_DetailInfos = New ContextMenuStrip()
        _UnDo = New NORNERIO.Standard.BaseClasses.clsUnDo()
        _TimerMap = New Timer()
        TimerMapInterval = 500

        InitializeComponent()

        SetButtonsInvisible()
        Me.Application = Application
    End Sub

    ''' <summary>
    ''' Hides the optional buttons at construction; other code can make them visible again when the
    ''' matching data or rights are present.
    ''' </summary>
    Private Sub SetButtonsInvisible()
        cmdLiteraturBeobachtung.Visible = False
        cmdLock.Visible = False
        cmdGotoGroup.Visible = False
        cmdGotoAddIn.Visible = False
        cmdGotoOriginal.Visible = False
        cmdGotoCopy.Visible = False
        cmdAllgemeinMenu.Visible = False
    End Sub

#Region "Menu"

#Region "ContextMenu Art"

    ''' <summary>
    ''' The enabled states are recomputed each time the menu opens, so they always reflect the
    ''' current observation and species value rather than the state at construction.
    ''' </summary>
    Private Sub _ContextMenu_Art_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_Art.Opening
        'Filter setzen
        If _Beobachtung Is Nothing Then
            ' With no observation loaded, the species filter, the Artensteckbrief entry and the
            ' Erfassungsname entry are all disabled.
            _ContextMenu_Art.Items(cMenu_Art_FilterArt.ToString()).Enabled = False
            _ContextMenu_Art.Items(cMenu_Art_ShowArtensteckbrief.ToString()).Enabled = False
            _ContextMenu_Art.Items(cMenu_Art_EditErfassungsname.ToString()).Enabled = False
        Else
            ' Filter and Artensteckbrief need a species number above zero; for example, an empty
            ' or 0 value in txtArt disables both.
            _ContextMenu_Art.Items(cMenu_Art_FilterArt.ToString()).Enabled = txtArt.Value > 0
            _ContextMenu_Art.Items(cMenu_Art_ShowArtensteckbrief.ToString()).Enabled = txtArt.Value > 0
            _ContextMenu_Art.Items(cMenu_Art_EditErfassungsname.ToString()).Enabled = True
        End If

        'Checked Felder einstellen
        Dim oMenuItem As ToolStripMenuItem = _ContextMenu_Art.Items(cMenu_Art_Fields.ToString())
        ' The Fields submenu is optional; when it is present, each listed entry is looked up by
        ' its constant name and its tick is copied from the matching ViewControlSettings flag.
        If Not oMenuItem Is Nothing Then
            Dim _MenuItem As ToolStripMenuItem
            _MenuItem = oMenuItem.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Allochthonie.ToString())
            _MenuItem.Checked = Optionen.ViewControlSettings.IsAllochthonie
            _MenuItem = oMenuItem.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_AnzahlBNB.ToString())
            _MenuItem.Checked = Optionen.ViewControlSettings.IsAnzahlBluehend
            _MenuItem = oMenuItem.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_AnzahlMW.ToString())
            _MenuItem.Checked = Optionen.ViewControlSettings.IsAnzahlMaennlichWeiblich
            _MenuItem = oMenuItem.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Details.ToString())
            _MenuItem.Checked = Optionen.ViewControlSettings.IsAnzahlDetails
            _MenuItem = oMenuItem.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Einheit.ToString())
            _MenuItem.Checked = Optionen.ViewControlSettings.IsEinheit
            _MenuItem = oMenuItem.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Nachweissicherheit.ToString())
            _MenuItem.Checked = Optionen.ViewControlSettings.IsNachweissicherheit
            _MenuItem = oMenuItem.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Qualitaet.ToString())
            _MenuItem.Checked = Optionen.ViewControlSettings.IsQualitaet
            _MenuItem = oMenuItem.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Alter.ToString())
            _MenuItem.Checked = Optionen.ViewControlSettings.IsAlter
            _MenuItem = oMenuItem.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Substrat.ToString())
            _MenuItem.Checked = Optionen.ViewControlSettings.IsSubstrat
            _MenuItem = oMenuItem.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Substratzustand.ToString())
            _MenuItem.Checked = Optionen.ViewControlSettings.IsSubstratzustand
            _MenuItem = oMenuItem.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Traegerbaum.ToString())
            _MenuItem.Checked = Optionen.ViewControlSettings.IsTraegerbaum
            _MenuItem = oMenuItem.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Deckungsgrad.ToString())
            _MenuItem.Checked = Optionen.ViewControlSettings.IsDeckungsgrad
        End If
    End Sub

#End Region

#Region "ContextMenu Ort"
    ''' <summary>
    ''' Edit actions for the location depend on CanEditOrtData, and the save, clear and edit entries
    ''' depend on whether a location GUID is set.
    ''' </summary>
    Private Sub _ContextMenu_Ort_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_Ort.Opening
        'Menu-Items einstellen
        _ContextMenu_Ort.Items(cMenu_Ort_CalcHoehe.ToString()).Enabled = Me.CanEditOrtData
        _ContextMenu_Ort.Items(cMenu_Ort_CoordsPaste.ToString()).Enabled = Me.CanEditOrtData
        ' Save is offered only while GUID_Ort is empty, that is, while the location is not yet
        ' stored, and only when CanSaveOrt allows it.
        _ContextMenu_Ort.Items(cMenu_Ort_SaveOrt.ToString()).Enabled = NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Me.GUID_Ort) And Me.CanSaveOrt
        ' Clearing needs both a stored location and the right to edit the observation; editing
        ' needs only a stored location.
        _ContextMenu_Ort.Items(cMenu_Ort_ClearOrt.ToString()).Enabled = Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Me.GUID_Ort) And Me.CanEditBeobachtung
        _ContextMenu_Ort.Items(cMenu_Ort_EditOrt.ToString()).Enabled = Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Me.GUID_Ort)

        ' This overrides the earlier assignment: with no observation loaded, Save stays disabled
        ' even if GUID_Ort is empty and CanSaveOrt is true.
        If _Beobachtung Is Nothing Then
            _ContextMenu_Ort.Items(cMenu_Ort_SaveOrt.ToString()).Enabled = False
        End If

        'Checked Felder einstellen
        Dim oMenuItem As ToolStripMenuItem = _ContextMenu_Ort.Items(cMenu_Ort_Fields.ToString())
        If Not oMenuItem Is Nothing Then
            Dim _MenuItem As ToolStripMenuItem
            _MenuItem = oMenuItem.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Biotop.ToString())
            _MenuItem.Checked = Optionen.ViewControlSettings.IsBiotop
            _MenuItem = oMenuItem.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Hoehe.ToString())
            _MenuItem.Checked = Optionen.ViewControlSettings.IsHoehe
            _MenuItem = oMenuItem.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Region.ToString())
            _MenuItem.Checked = Optionen.ViewControlSettings.IsRegion
            _MenuItem = oMenuItem.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_ShapeInfo.ToString())
            _MenuItem.Checked = Optionen.ViewControlSettings.IsShapeInformationen
            _MenuItem = oMenuItem.DropDownItems(eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_SynonymeNummer.ToString())
            _MenuItem.Checked = Optionen.ViewControlSettings.IsSynonymeNummer
        End If
    End Sub
#End Region

#End Region

#Region "Button-Click / GotFocus"

#Region "Ort"

    ''' <summary>
    ''' Each of these button handlers passes Nothing for sender and event args together with the
    ''' menu constant as a string, so Menu_Clicked must choose its action from that string alone.
    ''' </summary>
    Private Sub txtOrtsbezeichnung_ButtonClick() Handles txtOrtsbezeichnung.ButtonClick
        Menu_Clicked(Nothing, Nothing, CStr(cMenu_Ort_SearchOrt))
    End Sub

    Private Sub txtHoehe_ButtonClick() Handles txtHoehe.ButtonClick
        Menu_Clicked(Nothing, Nothing, CStr(cMenu_Ort_CalcHoehe))
    End Sub

    Private Sub cmdOrtShowMap_Click(sender As Object, e As EventArgs) Handles cmdOrtShowMap.Click
        Menu_Clicked(Nothing, Nothing, CStr(cMenu_Ort_ShowInMap))
    End Sub
#End Region
#Region "Art"
    Private Sub cmdArtSearch_Click(sender As Object, e As EventArgs) Handles cmdArtSearch.Click
        Menu_Clicked(Nothing, Nothing, CStr(cMenu_Art_SearchArt))
    End Sub

    Private Sub cmdArtFilter_Click(sender As Object, e As EventArgs) Handles cmdArtFilter.Click
        Menu_Clicked(Nothing, Nothing, CStr(cMenu_Art_FilterArt))
    End Sub

#End Region

#End Region

#Region "Validation"
    ''' <summary>
    ''' Runs when txtMonat loses focus. A non-empty date takes priority: the date is validated
    ''' instead, and that validation rewrites txtMonat from the date.
    ''' </summary>
    Private Sub txtMonat_Validating(sender As Object, e As CancelEventArgs) Handles txtMonat.Validating
        'Monat nur als Suggestion zurückgeben

        Dim sMonat As String = ""
        Dim sOrigMonat As String = ""
        Dim MonthInt, YearInt As Integer

        ' Dots are stripped before the emptiness test, so a date field holding only its
        ' separators, such as " . . ", counts as empty.
        If txtDatum.Value.Replace(".", "").Trim() <> "" Then
            Call txtDatum_Validating(sender, New CancelEventArgs)
            Exit Sub
        Else
            sMonat = txtMonat.Value.Trim()

            ' Builds the stored month text to compare against. For example, Datum 15.06.2021 gives
            ' "6/2021", Monat 3 with Jahr 2020 gives "3/2020", and Jahr alone gives "2020". With
            ' no observation, the text stays empty.
            If Not _Beobachtung Is Nothing Then
                If _Beobachtung.Datum.HasValue Then
                    sOrigMonat = _Beobachtung.Datum.Value.Month & "/" & _Beobachtung.Datum.Value.Year
                ElseIf _Beobachtung.Monat.HasValue And _Beobachtung.Jahr.HasValue Then
                    sOrigMonat = _Beobachtung.Monat.Value & "/" & _Beobachtung.Jahr.Value
                ElseIf _Beobachtung.Jahr.HasValue Then
                    sOrigMonat = _Beobachtung.Jahr.Value
                Else
                    sOrigMonat = ""
                End If
            End If

            ' Only a non-empty entry that differs from the stored value is parsed again, so
            ' leaving "6/2021" untouched shows no message.
            If sMonat.Trim <> "" And sMonat.Trim <> sOrigMonat Then
                ' On success the text is normalised: MonthInt 3 with YearInt 2020 gives "3/2020",
                ' while MonthInt 0 leaves only the year, as in "2020".
                If clsGlobalFunctions.GetMonatJahrFromText(sMonat, MonthInt, YearInt) Then
                    If MonthInt > 0 Then
                        txtMonat.Value = MonthInt & "/" & YearInt
                    Else
                        txtMonat.Value = YearInt
                    End If
                Else
                    MessageBox.Show("Bitte geben Sie ein gültiges Jahr an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Cancelling keeps focus in txtMonat until a parsable month or year is entered
                    ' or the field is emptied.
                    e.Cancel = True
                End If
            Else
            End If
        End If
    End Sub

#End Region

#Region "ValueChanged"

    ''' <summary>
    ''' Shared handler for every FilterTextBox on the control. It first records the box's previous
    ''' value for undo, then runs extra steps for the species, accuracy and reference-list boxes it
    ''' singles out.
    ''' </summary>
    Private Sub FilterTextBoxStyle_ValueChanged(ByVal Sender As Object) Handles _
txtHerkunft.ValueChanged,
txtQuelle.ValueChanged,
txtBeobachter.ValueChanged,
txtSyncronisation.ValueChanged,
txtSammlung.ValueChanged, txtBestimmer.ValueChanged,
txtQuartier.ValueChanged,
txtQualitaet.ValueChanged, txtReproduktion.ValueChanged,
txtVerhalten.ValueChanged, txtNachweistyp.ValueChanged,
txtToleranz.ValueChanged, txtRegion.ValueChanged, txtBiotop.ValueChanged,
txtArt.ValueChanged,
txtGenauigkeitAnzahl.ValueChanged, txtVerwendung.ValueChanged, txtHerausgabe.ValueChanged, txtArtExtended.ValueChanged,
txtMonat.ValueChanged,
txtDetails.ValueChanged, txtAnzahlWeiblich.ValueChanged,
txtAnzahlMaennlich.ValueChanged,
txtWeitereBeobachter.ValueChanged, txtNachweissicherheit.ValueChanged,
txtEinheit.ValueChanged, Anzahl.ValueChanged,
txtDatumsgenauigkeit.ValueChanged,
txtAlter.ValueChanged,
txtDeckungsgrad.ValueChanged,
txtTraegerbaum.ValueChanged,
txtSubstratzustand.ValueChanged,
txtSubstrat.ValueChanged

        Dim FilterTextBoxStyle As FilterTextBox
        Dim SelectedArtNr, NewSelectedArtNr As Integer

        'Standardvalidierungen durchführen
        If TypeOf (Sender) Is FilterTextBox Then
            FilterTextBoxStyle = Sender
            ' LastValue is the value before this change, so an undo restores the earlier entry.
            _UnDo.AddItem(cRegistryName, Sender, FilterTextBoxStyle.LastValue, Nothing)
            If FilterTextBoxStyle Is txtArt Then 'speziell nach Art filtern, sonst wird oft der Ort übersteuert
                ' CheckSelectedArt may replace the typed species number. Writing the replacement
                ' back raises ValueChanged again, so this whole block runs once more for the new
                ' number.
                If IsNumber(txtArt.Value) Then
                    SelectedArtNr = txtArt.Value
                    NewSelectedArtNr = _App.NetObjects.Functions.CheckSelectedArt(_App, SelectedArtNr)
                    If NewSelectedArtNr <> SelectedArtNr Then
                        'wenn eine Änderung erfolgte, dann kommt automatisch ein _ValueChanged-Event
                        txtArt.Value = NewSelectedArtNr
                    End If
                End If
                ' If txtArt is not numeric, NewSelectedArtNr is still 0 here and
                ' CheckComboArtExtended receives 0.
                Call CheckComboArtExtended(NewSelectedArtNr, "")
                ' The order matters: the reference-list validity and the species detail infos are
                ' refreshed before colours, design and enabled states, which may depend on them.
                SetCheckRefItemsValid()
                RefreshDetailInfos(eDetailModus.InfoArt)
                RefreshBackColors()
                RefreshDesign()
                RefreshEnabled()
                ' set aside: FilterTextBox has no AllowAddArt mode (nothing sets one): If txtArt.DataTableModus = FilterTextBox.eDataTableModus.AllowAddArt Then
                    ' set aside (with the line above): Call CheckComboArt(NewSelectedArtNr)
                ' set aside (with the lines above): End If
            End If

            If FilterTextBoxStyle Is txtGenauigkeitAnzahl Then
                ' Passes the chosen count accuracy to the Anzahl control, then recolours, since
                ' the accuracy changes how the count is shown.
                Anzahl.ID_GenauigkeitAnzahl = txtGenauigkeitAnzahl.Value
                RefreshBackColors()
                RefreshDesign()
            End If

            If FilterTextBoxStyle Is txtArtExtended Then
                ' Same substitution as for txtArt, but without CheckComboArtExtended and without
                ' the colour and design refresh.
                If IsNumber(txtArtExtended.Value) Then
                    SelectedArtNr = txtArtExtended.Value
                    NewSelectedArtNr = _App.NetObjects.Functions.CheckSelectedArt(_App, SelectedArtNr)
                    If NewSelectedArtNr <> SelectedArtNr Then
                        'wenn eine Änderung erfolgte, dann kommt automatisch ein _ValueChanged-Event
                        txtArtExtended.Value = NewSelectedArtNr
                    End If
                End If
                SetCheckRefItemsValid()
                RefreshDetailInfos(eDetailModus.InfoArt)
                RefreshEnabled()
            End If

            ' Each reference-list box is paired with its lookup table, so its tooltip text
            ' describes the chosen entry.
            If FilterTextBoxStyle Is txtNachweistyp Then
                SetDescriptionRefListItems(FilterTextBoxStyle, eTables.tblNachweistyp)
            End If
            If FilterTextBoxStyle Is txtAlter Then
                SetDescriptionRefListItems(FilterTextBoxStyle, eTables.tblAlter)
            End If
            If FilterTextBoxStyle Is txtVerhalten Then
                SetDescriptionRefListItems(FilterTextBoxStyle, eTables.tblVerhalten)
            End If
            If FilterTextBoxStyle Is txtEinheit Then
                SetDescriptionRefListItems(FilterTextBoxStyle, eTables.tblEinheiten)
            End If
            If FilterTextBoxStyle Is txtReproduktion Then
                SetDescriptionRefListItems(FilterTextBoxStyle, eTables.tblReproduktion)
            End If
            If FilterTextBoxStyle Is txtQualitaet Then
                SetDescriptionRefListItems(FilterTextBoxStyle, eTables.tblQualitaet)
            End If
            If FilterTextBoxStyle Is txtQuartier Then
                SetDescriptionRefListItems(FilterTextBoxStyle, eTables.tblQuartiertyp)
            End If
            If FilterTextBoxStyle Is txtSubstrat Then
                SetDescriptionRefListItems(FilterTextBoxStyle, eTables.tblSubstrat)
            End If
            If FilterTextBoxStyle Is txtSubstratzustand Then
                SetDescriptionRefListItems(FilterTextBoxStyle, eTables.tblSubstratzustand)
            End If
            If FilterTextBoxStyle Is txtDeckungsgrad Then
                SetDescriptionRefListItems(FilterTextBoxStyle, eTables.tblDeckungsgrad)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the info text for a reference-list value. The lookup depends on the category, the
    ''' species or group, the selected value and the Bundesland.
    ''' </summary>
    Private Sub SetDescriptionRefListItems(ByVal oFilterTextBox As FilterTextBox, ByVal RefListTable As eTables)
        Dim ItemList As List(Of String)
        Dim DescriptionBuilder As StringBuilder = New StringBuilder()
        Dim SelectedArtNr, SelectedGroupNr As Integer
        SelectedArtNr = 0
        SelectedGroupNr = 0
        ' A non-numeric value, such as an empty box, clears the tooltip and stops here.
        If IsNumber(oFilterTextBox.Value) = False Then
            oFilterTextBox.InfoText = ""
            oFilterTextBox.IsShowInfoTextTooltip = False
            Exit Sub
        End If
        If IsNumber(txtArt.Value.Trim()) Then
            SelectedArtNr = CInt(txtArt.Value)
        End If
        ' For a placeholder species, the three checks below run in sequence. Each one tests the
        ' number left by the previous step, so a placeholder is replaced by the numeric
        ' txtArtExtended value.
        If SelectedArtNr > 0 Then
            If _App.NetObjects.Functions.IsNegativNachweis(SelectedArtNr) And IsNumber(txtArtExtended.Value.Trim()) Then
                SelectedArtNr = CInt(txtArtExtended.Value)
            End If
            If _App.NetObjects.Functions.IsNichtKartiert(SelectedArtNr) And IsNumber(txtArtExtended.Value.Trim()) Then
                SelectedArtNr = CInt(txtArtExtended.Value)
            End If
            If _App.NetObjects.Functions.IsDummyArt(SelectedArtNr) And IsNumber(txtArtExtended.Value.Trim()) Then
                SelectedArtNr = CInt(txtArtExtended.Value.Trim())
            End If
        Else
            ' Without a species, the lookup uses the group in _New_ID_Gruppe and species 0.
            SelectedGroupNr = _New_ID_Gruppe
        End If

        ItemList = _App.NetObjects.DescriptionRefListItems.GetDescriptionItems(RefListTable, ID_Kategorie, SelectedGroupNr, SelectedArtNr, oFilterTextBox.Value, _App.System.Bundesland)
        ' The items are joined with ", ": for example, "A" and "B" give "A, B". An empty list
        ' gives an empty text, but the tooltip is still switched on.
        For Each Text As String In ItemList
            If DescriptionBuilder.Length > 0 Then
                DescriptionBuilder.Append(", ")
            End If
            DescriptionBuilder.Append(Text)
        Next

        oFilterTextBox.InfoText = DescriptionBuilder.ToString
        oFilterTextBox.IsShowInfoTextTooltip = True

        'DescriptionText in Statusbar anzeigen
        If oFilterTextBox.Focused Then
            _DescriptionText = DescriptionBuilder.ToString
            RaiseEvent RefreshStatusBar()
        End If

    End Sub

    Private Sub txtDatum_ButtonClick(Sender As Object) Handles txtDatum.ButtonClick
        ' The date box button opens the date context menu at the current mouse position.
        _ContextMenu_Datum.Show(MousePosition)
    End Sub

    Private Sub txtDatum_Leave(sender As Object, e As EventArgs) Handles txtDatum.Leave
    End Sub

    Private Sub txtDatum_LostFocus(sender As Object, e As EventArgs) Handles txtDatum.LostFocus
        ' Leaving the date box restores its normal background colour.
        SetBackColor(txtDatum)
    End Sub

#Region "Bemerkung"

    ''' <summary>
    ''' GotFocus and LostFocus both call SetBackColor, so the colour can follow the focus state of
    ''' the remark box.
    ''' </summary>
    Private Sub txtBemerkung_GotFocus(sender As Object, e As EventArgs) Handles txtBemerkung.GotFocus
        Call SetBackColor(txtBemerkung)
    End Sub

    Private Sub txtBemerkung_LostFocus(sender As Object, e As EventArgs) Handles txtBemerkung.LostFocus
        Call SetBackColor(txtBemerkung)
    End Sub


    ''' <summary>
    ''' This handler has no Handles clause, so it runs only for text boxes attached with AddHandler.
    ''' Tag holds the last seen text, and an undo entry is written only when the text differs from
    ''' it.
    ''' </summary>
    Private Sub KryptonTextBox_TextChanged(sender As Object, e As EventArgs)
        If TypeOf (sender) Is ComponentFactory.Krypton.Toolkit.KryptonTextBox Then
            Dim Textbox As ComponentFactory.Krypton.Toolkit.KryptonTextBox
            Textbox = sender
            ' The first event for a box finds Tag empty and only stores the text. For example, the
            ' first edit from "" to "a" stores "a", and a later change to "ab" records "a" for
            ' undo.
            If Not Textbox.Tag Is Nothing Then
                If Textbox.Tag <> Textbox.Text Then
                    _UnDo.AddItem(cRegistryName, sender, Textbox.Tag, Nothing)
                End If
            End If
            Textbox.Tag = Textbox.Text
        End If
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Undo for the Eingabe-type fields: the date, the location name and the height. Each change
    ''' records the field's previous value.
    ''' </summary>
    Private Sub Eingabe_ValueChanged(ByVal Sender As Object) Handles _
txtDatum.ValueChanged, txtOrtsbezeichnung.ValueChanged,
txtHoehe.ValueChanged
        Dim Eingabe As Eingabe
        If TypeOf (Sender) Is Eingabe Then
            Eingabe = Sender
            _UnDo.AddItem(cRegistryName, Sender, Eingabe.LastValue, Nothing)
        End If
    End Sub

    Private Sub cmdLock_Click(sender As Object, e As EventArgs) Handles cmdLock.Click
        ' Requires both the application-wide lock permission and the user's right to edit the lock
        ' status.
        If _App.UserRights.AllowLockItems = True And _App.User.HasRights(eUserRights.eEditLockStatus) Then
            ' Pending edits are stored before the lock status flips, so locking does not discard
            ' unsaved input. The new status is the inverse of the current IsLocked.
            StoreData()
            RaiseEvent SetNewLockStatus(Not Me.IsLocked)
            RefreshEnabled()
        End If
    End Sub

    Private Sub cmdOrtSearch_Click(sender As Object, e As EventArgs) Handles cmdOrtSearch.Click
        Menu_Clicked(Nothing, Nothing, CStr(cMenu_Ort_SearchOrt))
    End Sub

    Private Sub cmdOrtRasterAssistent_Click(sender As Object, e As EventArgs) Handles cmdOrtRasterAssistent.Click
        Menu_Clicked(Nothing, Nothing, CStr(cMenu_Ort_RasterAssistent))
    End Sub

    Private Sub cmdOrtCoordsCode_Click(sender As Object, e As EventArgs) Handles cmdOrtCoordsCode.Click
        Menu_Clicked(Nothing, Nothing, CStr(cMenu_Ort_CoordsCode))
    End Sub

    Private Sub cmdLiteraturBeobachtung_Click(sender As Object, e As EventArgs) Handles cmdLiteraturBeobachtung.Click
        EditLiteraturBeobachtung()
    End Sub

    ''' <summary>
    ''' Opens the literature for this observation only if it is already stored with a non-empty data
    ''' GUID. Afterwards it resets the literature mapping and picks the button icon from the mapping
    ''' count.
    ''' </summary>
    Private Sub EditLiteraturBeobachtung()
        If Beobachtung_IsNew Then
            Return
        End If
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(pl.GUID_Daten) Then
            Return
        End If
        RaiseEvent ShowLiteraturBeobachtung(pl.GUID_Daten, Me.CanEditBeobachtung)
        pl.Mapping_Literatur_Reset()
        ' Any literature mapping switches the icon to the "exists" image, and zero mappings
        ' restore the plain one.
        If _Beobachtung.Mapping_Literatur_Count > 0 Then
            cmdLiteraturBeobachtung.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.mimp_Literatur_exists_13)
        Else
            cmdLiteraturBeobachtung.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.mimp_Literatur_9)
        End If
        RefreshDataLiteratur()
    End Sub

    Private Sub cmdArtLiteratur_Click(sender As Object, e As EventArgs) Handles cmdArtLiteratur.Click
        EditLiteraturArt()
    End Sub

    ''' <summary>
    ''' Opens the literature for the selected species and then sets the icon from the number of rows
    ''' in tblLiteraturMapping for that species.
    ''' </summary>
    Private Sub EditLiteraturArt()
        If Not IsNumber(txtArt.Value) Then
            Return
        End If

        Dim SelectedArtNr As Integer
        Dim ExistsLiteratur As Long = 0

        SelectedArtNr = txtArt.Value
        ' A placeholder species is replaced by the numeric txtArtExtended value. For example, a
        ' negative-proof entry with extended value 123 opens the literature for 123.
        If _App.NetObjects.Functions.IsNegativNachweis(SelectedArtNr) And IsNumber(txtArtExtended.Value) Then
            SelectedArtNr = CInt(txtArtExtended.Value)
        End If
        If _App.NetObjects.Functions.IsNichtKartiert(SelectedArtNr) And IsNumber(txtArtExtended.Value) Then
            SelectedArtNr = CInt(txtArtExtended.Value)
        End If

        ' If the number is still a placeholder, including a dummy species, which is never replaced
        ' here, nothing is opened.
        If _App.NetObjects.Functions.IsNegativNachweis(SelectedArtNr) Then Return
        If _App.NetObjects.Functions.IsNichtKartiert(SelectedArtNr) Then Return
        If _App.NetObjects.Functions.IsDummyArt(SelectedArtNr) Then Return

        RaiseEvent ShowLiteraturArt(SelectedArtNr)
        ExistsLiteratur = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLiteraturMapping", "ID_Art=" & SelectedArtNr, 0, Nothing, True)
        If ExistsLiteratur > 0 Then
            cmdArtLiteratur.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.mimp_Literatur_exists_13)
        Else
            cmdArtLiteratur.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.mimp_Literatur_9)
        End If
    End Sub


    Private Sub GridViewArt_SelectionChanged(sender As Object, e As EventArgs) Handles GridViewArt.SelectionChanged
        ' Any row selection is cleared at once, so the species grid never shows a selected row.
        ' The resulting second SelectionChanged finds no selected rows and stops.
        If GridViewArt.SelectedRows.Count > 0 Then
            GridViewArt.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' An empty date, with dots stripped, passes without checks. Otherwise the text must be a date,
    ''' no earlier than 1753 and not later than now.
    ''' </summary>
    Private Sub txtDatum_Validating(sender As Object, e As CancelEventArgs) Handles txtDatum.Validating
        If txtDatum.Value.Replace(".", "").Trim <> "" Then
            If Not IsDate(txtDatum.Value) Then
                MessageBox.Show("Bitte geben Sie ein gültiges Datum an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                e.Cancel = True
                Exit Sub
            End If

            ' The year limit: 31.12.1752 is rejected and 01.01.1753 is accepted.
            If CDate(txtDatum.Value).Year < 1753 Then
                MessageBox.Show("Bitte geben Sie ein gültiges Datum an." & vbCrLf & "Hinweis: Das Beobachtungsdatum darf nicht vor 1753 liegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                e.Cancel = True
                Exit Sub
            End If

            ' Compared with the current date and time, so today's date, which parses to midnight,
            ' is still accepted.
            If CDate(txtDatum.Value) > Now() Then
                MessageBox.Show("Bitte geben Sie ein gültiges Datum an." & vbCrLf & "Hinweis: Das Beobachtungsdatum darf nicht in der Zukunft liegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                e.Cancel = True
                Exit Sub
            End If

            ' A valid date also sets the month field; for example, 15.06.2021 gives "6/2021".
            Me.txtMonat.Value = CDate(txtDatum.Value).Month & "/" & CDate(txtDatum.Value).Year
        End If
    End Sub

#Region "Map"



    Private Sub cmdMapType_Click(sender As Object, e As EventArgs) Handles cmdMapType.Click
        Call SetIsShowWebTileMap(Not Me.IsShowWebTileMap)
    End Sub

    ''' <summary>
    ''' Ignored until the control is initialised. The setting is written to the registry as "1" or
    ''' "0" only when it changes, and the map is then redrawn once.
    ''' </summary>
    Public Sub SetIsShowWebTileMap(ByVal NewValue As Boolean)
        If _IsInit Then
            If Me.IsShowWebTileMap <> NewValue Then
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShowWebTileServer", CStr(IIf(NewValue, "1", "0")))
                Call RefreshMap(False)
            End If
        End If
    End Sub

    Private Sub _TimerMap_Tick(sender As Object, e As EventArgs) Handles _TimerMap.Tick
        'Map nur verzögert aktualisieren
        _TimerMap.Stop()
        Call RefreshMap(False)
    End Sub

    ''' <summary>The delayed map refresh ends with the control: a tick after it would refresh a disposed map.</summary>
    Private Sub Beobachtung_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        _TimerMap.Dispose()
    End Sub

#End Region

#Region "Navigation"

    ''' <summary>
    ''' The copy and original buttons navigate through NavigateToCopy and NavigateToOriginal, which
    ''' decide the target themselves.
    ''' </summary>
    Private Sub cmdGotoCopy_Click(sender As Object, e As EventArgs) Handles cmdGotoCopy.Click
        NavigateToCopy()
    End Sub

    Private Sub cmdGotoOriginal_Click(sender As Object, e As EventArgs) Handles cmdGotoOriginal.Click
        NavigateToOriginal()
    End Sub

#End Region

End Class
