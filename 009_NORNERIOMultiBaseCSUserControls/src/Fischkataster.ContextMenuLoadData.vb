' Builds the control's context menus and loads an Aufnahme record into the form fields.
' LoadAufnahme takes a group GUID directly. LoadBeobachtung first looks up the group GUID of a
' tblDaten row. Both skip reloading when that GUID is already current and otherwise call LoadData.
' LoadData stores any loaded Aufnahme, shifts the current GUID into _GUID_Aufnahme_Last, then runs
' RefreshData and RefreshList and raises AufnahmeChanged. AddNewAufnahme and Cancel reuse
' LoadData. RefreshData copies the Aufnahme's fields into the inputs, falling back to registry
' defaults for new or empty records.
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables


Partial Public Class Fischkataster
    Inherits System.Windows.Forms.UserControl

#Region "Own Properties"

#Region "Events"

#End Region

#Region "Konstanten"

#End Region

#End Region

#Region "Kontextmenü"

    ''' <summary>
    ''' Each menu's items are cleared before they are added, so calling this again rebuilds the
    ''' menus instead of adding duplicate entries. Every item routes to the single handler
    ''' Menu_Clicked and gets its cMenu_ constant twice, once as text via ToString and once as the
    ''' value itself. Only _ContextMenu_List is attached to a control in this method.
    ''' </summary>
    Private Sub CreateContextMenu()

        ' One helper instance creates every menu item and separator below.
        Dim GlobalFunctions_forms As New clsControls


        ' The approval-date menu gets two text-only items, Heute and Kalender, with the same
        ' styling as the other menus.
        With Me._ContextMenu_DatumGenehmigung
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        GlobalFunctions_forms.AddToolStripMenuItem(Me._ContextMenu_DatumGenehmigung,
                              cMenu_DatumGenehmigung_Heute.ToString,
                              "Heute",
                              cMenu_DatumGenehmigung_Heute,
                              Nothing,
                              "Heutiges Datum verwenden", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked, Keys.None)

        GlobalFunctions_forms.AddToolStripMenuItem(Me._ContextMenu_DatumGenehmigung,
                              cMenu_DatumGenehmigung_Calender.ToString,
                              "Kalender",
                              cMenu_DatumGenehmigung_Calender,
                              Nothing,
                              "Kalender...", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked, Keys.None)


        ' The Befischung date gets the same pair of items, but with its own cMenu_DatumBefischung_
        ' constants so they stay distinct from the approval-date items in Menu_Clicked.
        With Me._ContextMenu_DatumBefischnung
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        GlobalFunctions_forms.AddToolStripMenuItem(Me._ContextMenu_DatumBefischnung,
                              cMenu_DatumBefischung_Heute.ToString,
                              "Heute",
                              cMenu_DatumBefischung_Heute,
                              Nothing,
                              "Heutiges Datum verwenden", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked, Keys.None)

        GlobalFunctions_forms.AddToolStripMenuItem(Me._ContextMenu_DatumBefischnung,
                              cMenu_DatumBefischung_Calender.ToString,
                              "Kalender",
                              cMenu_DatumBefischung_Calender,
                              Nothing,
                              "Kalender...", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked, Keys.None)


        'Kontextmenü für Koordinate
        With Me._ContextMenu_Koordinate
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' The coordinate items use ImageAndText, so the icon fetched from RessourcenFiles is shown
        ' next to the label.
        GlobalFunctions_forms.AddToolStripMenuItem(Me._ContextMenu_Koordinate,
                                    cMenu_KoordinateStartpunkt_Map.ToString,
                                    "Kartenanzeige öffnen",
                                    cMenu_KoordinateStartpunkt_Map,
                                     _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Map),
                                     "Öffnet die Kartenanzeige zum verorten des Fundpunktes",
                                     ToolStripItemDisplayStyle.ImageAndText,
                                     AddressOf Menu_Clicked,
                                     Keys.None)

        GlobalFunctions_forms.AddToolStripMenuItem(Me._ContextMenu_Koordinate,
                                    cMenu_KoordinateStartpunkt_Assi.ToString,
                                    "Raster- und Koordinatenassistent öffnen",
                                    cMenu_KoordinateStartpunkt_Assi,
                                     _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Koordinatenassistent),
                                     "Öffnet den Raster- und Koordinatenassistenten zum verorten des Fundpunktes",
                                     ToolStripItemDisplayStyle.ImageAndText,
                                     AddressOf Menu_Clicked,
                                     Keys.None)


        'Kontextmenü für List
        With Me._ContextMenu_List
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With


        ' An icon is passed here, but with ToolStripItemDisplayStyle.Text only the label is drawn.
        GlobalFunctions_forms.AddToolStripMenuItem(Me._ContextMenu_List,
                                    cMenu_List_CopyValue.ToString,
                                    "Kopieren",
                                    cMenu_List_CopyValue,
                                     _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Kopieren),
                                     "Kopieren",
                                     ToolStripItemDisplayStyle.Text,
                                     AddressOf Menu_Clicked,
                                     Keys.None)

        ' Separators split the list menu into groups: copy, edit or delete Beobachtung, reassign
        ' Fangprotokoll or Art, jump to single record, and column configuration.
        GlobalFunctions_forms.AddToolStripSeparator(Me._ContextMenu_List, "", Nothing)

        GlobalFunctions_forms.AddToolStripMenuItem(Me._ContextMenu_List,
                                    cMenu_List_EditBeobachtung.ToString,
                                    "Beobachtung bearbeiten",
                                    cMenu_List_EditBeobachtung,
                                     _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Erfassung_ok16),
                                     "Beobachtung bearbeiten...",
                                     ToolStripItemDisplayStyle.ImageAndText,
                                     AddressOf Menu_Clicked,
                                     Keys.None)

        GlobalFunctions_forms.AddToolStripMenuItem(Me._ContextMenu_List,
                                    cMenu_List_DeleteBeobachtung.ToString,
                                    "Beobachtung(en) löschen",
                                    cMenu_List_DeleteBeobachtung,
                                     _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Kreuz_rot),
                                     "Beobachtung(en) löschen",
                                     ToolStripItemDisplayStyle.ImageAndText,
                                     AddressOf Menu_Clicked,
                                     Keys.None)

        GlobalFunctions_forms.AddToolStripSeparator(Me._ContextMenu_List, "", Nothing)

        ' These two reassignment items also pass an icon with Text display style, so they show as
        ' text only.
        GlobalFunctions_forms.AddToolStripMenuItem(Me._ContextMenu_List,
                                   cMenu_List_EditAufnahme.ToString,
                                   "Fangprotokoll zuordnen",
                                   cMenu_List_EditAufnahme,
                                     _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Erfassung_ok16),
                                     "Beobachtung einem anderen Fangprotokoll zuordnen",
                                    ToolStripItemDisplayStyle.Text,
                                     AddressOf Menu_Clicked,
                                     Keys.None)

        GlobalFunctions_forms.AddToolStripMenuItem(Me._ContextMenu_List,
                                  cMenu_List_EditArt.ToString,
                                  "Art ändern",
                                  cMenu_List_EditArt,
                                    _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Erfassung_ok16),
                                    "Art der Beobachtung ändern",
                                    ToolStripItemDisplayStyle.Text,
                                    AddressOf Menu_Clicked,
                                    Keys.None)

        GlobalFunctions_forms.AddToolStripSeparator(Me._ContextMenu_List, "", Nothing)

        GlobalFunctions_forms.AddToolStripMenuItem(Me._ContextMenu_List,
                                   cMenu_List_GotoDatensatz.ToString,
                                   "Zum Einzeldatensatz wechseln",
                                   cMenu_List_GotoDatensatz,
                                     _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.lupe),
                                     "Zum Einzeldatensatz wechseln",
                                     ToolStripItemDisplayStyle.ImageAndText,
                                     AddressOf Menu_Clicked,
                                     Keys.None)


        GlobalFunctions_forms.AddToolStripSeparator(Me._ContextMenu_List, "", Nothing)

        GlobalFunctions_forms.AddToolStripMenuItem(Me._ContextMenu_List,
                                                               cMenu_List_ShowColumnSelector.ToString,
                                                               "Spaltenkonfiguration",
                                                               cMenu_List_ShowColumnSelector,
                                                               _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Werkzeuge),
                                                               "Spaltenauswahl anpassen",
                                                               ToolStripItemDisplayStyle.ImageAndText,
                                                               AddressOf Menu_Clicked,
                                                               Keys.None)

        ' Right-clicking the data grid opens the list menu.
        Me.GridGroupingDaten.ContextMenuStrip = Me._ContextMenu_List

    End Sub

#End Region

#Region "Daten laden"

    ''' <summary>
    ''' Returns False when _App is missing or the GUID is empty. Returns True without reloading or
    ''' storing when the GUID already matches the current Aufnahme. Otherwise it returns LoadData's
    ''' result, which is False if storing the previous record fails.
    ''' </summary>
    Public Function LoadAufnahme(ByVal GUID_Aufnahme As String) As Boolean
        If _App Is Nothing Then
            Return False
        ElseIf BaseClasses.clsGlobalFunctions.GUID_Empty(GUID_Aufnahme) Then
            Return False
        ElseIf BaseClasses.clsGlobalFunctions.GUID_Equal(GUID_Aufnahme, _GUID_Aufnahme) Then
            Return True
        Else
            Return LoadData(GUID_Aufnahme, False)
        End If
    End Function

    ''' <summary>
    ''' Resolves a single Beobachtung to its Aufnahme by reading GUID_Group from tblDaten. The GUID
    ''' is formatted for the OLEDB connection, and the lookup runs within the current transaction
    ''' and timeout. If no group is found, the NZ fallback gives "", which is empty, so the function
    ''' returns False. A group equal to the current Aufnahme returns True without any reload.
    ''' </summary>
    Public Function LoadBeobachtung(ByVal GUID_Daten As String) As Boolean
        If _App Is Nothing Then
            Return False
        Else
            Dim GUID_Group As String = CStr(BaseClasses.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Group", "tblDaten", "GUID_Daten=" & BaseClasses.clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False).ToString, ""))
            If BaseClasses.clsGlobalFunctions.GUID_Empty(GUID_Group) Then
                Return False
            ElseIf BaseClasses.clsGlobalFunctions.GUID_Equal(GUID_Group, _GUID_Aufnahme) Then
                Return True
            Else
                Return LoadData(GUID_Group, False)
            End If
        End If
    End Function

    ''' <summary>
    ''' Switches the control to another Aufnahme. An empty GUID together with IsNewAufnahme True
    ''' starts a new record.
    ''' </summary>
    Private Function LoadData(ByVal GUID_Aufnahme As String, ByVal IsNewAufnahme As Boolean) As Boolean
        Dim ErrorMessage As String = ""
        If _App Is Nothing Then
            Return False
        Else
            ' Pending changes of the loaded record are stored first. If Store fails, its message
            ' is shown and False is returned before any field is touched, so the current record
            ' and both GUIDs stay as they were.
            If Aufnahme IsNot Nothing Then
                If Not Store(False, ErrorMessage) Then
                    MessageBox.Show(ErrorMessage, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If
            _Aufnahme_HasData = False
            _Aufnahme_IsNew = IsNewAufnahme
            ' The outgoing GUID is kept so that Cancel can return to it after a new record is
            ' abandoned.
            _GUID_Aufnahme_Last = _GUID_Aufnahme
            _GUID_Aufnahme = GUID_Aufnahme
            ' Only an empty GUID clears the cached _Aufnahme here; for a non-empty GUID the field
            ' is not reset in this method.
            If BaseClasses.clsGlobalFunctions.GUID_Empty(GUID_Aufnahme) Then _Aufnahme = Nothing
            ' Layout is suspended while all inputs and the list are refilled, then resumed with an
            ' immediate layout pass.
            Me.SuspendLayout()
            ' Inputs and the list are refreshed before AufnahmeChanged is raised, so handlers see
            ' the new record's values.
            RefreshData(False)
            RefreshList(True)
            RaiseEvent AufnahmeChanged()
            Me.ResumeLayout(True)
            Return True
        End If
    End Function

    ''' <summary>
    ''' An empty GUID with IsNew True lets RefreshData fill the blank fields from the registry
    ''' defaults.
    ''' </summary>
    Public Sub AddNewAufnahme()
        LoadData("", True)
    End Sub

    ''' <summary>
    ''' For a new record, the new state is cleared and the previously loaded GUID is reloaded. For
    ''' an existing record, RefreshData rewrites the inputs from the Aufnahme. Example: with record
    ''' A loaded, AddNewAufnahme sets the last GUID to A and the current GUID to "". Cancel then
    ''' calls LoadData(A), and because the current GUID was blanked first, the last GUID afterwards
    ''' becomes "".
    ''' </summary>
    Public Function Cancel() As Boolean
        If Aufnahme_IsNew Then
            _GUID_Aufnahme = ""
            _Aufnahme_IsNew = False
            _Aufnahme_HasData = False
            Return LoadData(GUID_Aufnahme_Last, False)
        Else
            RefreshData(False)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Does nothing without an Ort. Otherwise it reloads the Ort and refills the form, so
    ''' txtGewaesser picks up the current Ortsbezeichnung.
    ''' </summary>
    Public Sub ReloadData_Ort()
        If Ort Is Nothing Then Return
        Ort.ReloadData()
        RefreshData(False)
    End Sub

    ''' <summary>
    ''' With ReloadCombos True, the shared combo datasets are refreshed and the cached tables of
    ''' nine combo inputs are cleared before any values are set. The default is False.
    ''' </summary>
    Public Sub RefreshData(Optional ByVal ReloadCombos As Boolean = False)
        Dim ID As Integer
        Dim Value As String = ""

        If ReloadCombos Then
            _App.NetObjects.ComboBoxDatasets.Refresh(Nothing)
            txtAnlass.ClearDataTable()
            txtBefischer.ClearDataTable()
            txtStromart.ClearDataTable()
            txtErfassungstyp.ClearDataTable()
            txtNachweistyp.ClearDataTable()
            txtHerkunft.ClearDataTable()
            txtToleranz.ClearDataTable()
            txtHerausgabe.ClearDataTable()
            txtVerwendung.ClearDataTable()
        End If

        ' The standard-values subcontrol is refreshed even when no Aufnahme is loaded.
        Me.Fischkataster_Standardwerte.RefreshData(ReloadCombos)

        ' Without an Aufnahme the form is cleared, and the coordinate, colour, map and enabled
        ' refreshes at the end of the Else branch are skipped.
        If Aufnahme Is Nothing Then
            ClearForm()
        Else
            ' Detail entries are addressed by fixed numeric keys. GetIDReferenz results go through
            ' CheckCombo into combo inputs, and GetWert results go into text inputs.
            CheckCombo(txtObereFischereibehoerde, CStr(Aufnahme.Details.GetIDReferenz(127)))
            ' Nullable dates are shown through CStr, so they use the current culture's format, or
            ' appear as "" when the date has no value.
            If Aufnahme.DatumGenehmigung.HasValue Then
                txtDatumGenehmigung.Value = CStr(Aufnahme.DatumGenehmigung.Value)
            Else
                txtDatumGenehmigung.Value = ""
            End If
            txtAktenzeichen.Value = Aufnahme.Aktenzeichen.Trim
            txtLagebeschreibung.Value = Aufnahme.Lagebeschreibung.Trim

            ' The Ort GUID is cached before the name lookup. An empty GUID leaves txtGewaesser
            ' blank instead of reading Ort.
            _GUID_Ort = Aufnahme.GUID_Ort
            If BaseClasses.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
                txtGewaesser.Value = ""
            Else
                txtGewaesser.Value = Ort.Ortsbezeichnung
            End If

            txtAbschnitt.Value = Aufnahme.Abschnitt.Trim
            ' Numeric detail values are shown only when IsNumber accepts them; a stored value such
            ' as "abc" appears as "".
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Aufnahme.Details.GetWert(126)) Then
                txtStreckenlaenge.Value = Aufnahme.Details.GetWert(126)
            Else
                txtStreckenlaenge.Value = ""
            End If
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Aufnahme.Details.GetWert(130)) Then
                txtStreckenbreite.Value = Aufnahme.Details.GetWert(130)
            Else
                txtStreckenbreite.Value = ""
            End If
            ' The coordinate text is blanked here and refilled by RefreshDataFundpunkt at the end,
            ' once the Fundpunkt is updated.
            txtKoordinate.Value = ""
            txtLagebeschreibung.Value = Aufnahme.Lagebeschreibung.Trim
            CheckCombo(txtAnlass, CStr(Aufnahme.Details.GetIDReferenz(121)))
            txtAnlassSonstiges.Value = Aufnahme.Details.GetWert(125)
            txtProbestellenID.Value = Aufnahme.Details.GetWert(131)

            If Aufnahme.Datum.HasValue Then
                txtDatumBefischung.Value = CStr(Aufnahme.Datum.Value)
            Else
                txtDatumBefischung.Value = ""
            End If

            Value = Aufnahme.GUID_Beobachter
            ' The registry default for Befischer is used only when the stored GUID is empty and
            ' the record is new; existing records keep an empty value.
            If BaseClasses.clsGlobalFunctions.GUID_Empty(Value) AndAlso Aufnahme_IsNew Then Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Befischer", "")
            CheckCombo(txtBefischer, Value)
            txtWeitereBefischer.Value = Aufnahme.WeitereBeobachter.Trim

            txtGeraet.Value = Aufnahme.Details.GetWert(124)
            ' The device default applies under the same rule: the value is blank after trimming
            ' and the record is new.
            If txtGeraet.Value.Trim = "" AndAlso Aufnahme_IsNew Then txtGeraet.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Geraet", "")

            CheckCombo(txtStromart, CStr(Aufnahme.Details.GetIDReferenz(122)))
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Aufnahme.Details.GetWert(123)) Then
                txtFangeffektivitaet.Value = Aufnahme.Details.GetWert(123)
            Else
                txtFangeffektivitaet.Value = ""
            End If

            ID = Aufnahme.Details.GetIDReferenz(120)
            ' For a new record with Erfassungstyp ID 0, the registry default is used. A
            ' non-numeric default is forced to "0", so a stored "x" gives ID 0 and CheckCombo
            ' receives "0".
            If ID = 0 AndAlso Aufnahme_IsNew Then
                Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Erfassungstyp", "0")
                If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then Value = "0"
                ID = CInt(Value)
            End If
            CheckCombo(txtErfassungstyp, CStr(ID))

            txtBemerkungen.Value = Aufnahme.Bemerkung.Trim

            ' The Fundpunkt is created on first use. It is reset only when X or Y differs from the
            ' Aufnahme, and then with SRID 4326, the WGS 84 code matching the xWGS84 and yWGS84
            ' fields.
            If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt
            If _Fundpunkt.X <> Aufnahme.xWGS84 Or _Fundpunkt.Y <> Aufnahme.yWGS84 Then _Fundpunkt.SetNewFundpunkt(Aufnahme.xWGS84, Aufnahme.yWGS84, 4326)

            'Toleranz
            Value = CStr(BaseClasses.clsGlobalFunctions.NZ(_Aufnahme.GetDataFromBeobachtungen("ID_Toleranz", ""), "0"))
            ' Unlike the fields that follow, Toleranz takes no registry default; a missing or
            ' non-numeric value becomes ID 0.
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then Value = "0"
            ID = CInt(Value)
            CheckCombo(txtToleranz, CStr(ID))

            'Nachweistyp
            Value = CStr(BaseClasses.clsGlobalFunctions.NZ(_Aufnahme.GetDataFromBeobachtungen("ID_Nachweistyp", "ID_Kategorie=2"), "0"))
            ' Nachweistyp is read only from Beobachtungen matching ID_Kategorie=2. The registry
            ' default replaces "0" only while Aufnahme_HasData is False, and it is checked again
            ' because it may itself be non-numeric.
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then Value = "0"
            If Value = "0" AndAlso Not Aufnahme_HasData Then Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Nachweistyp", "0")
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then Value = "0"
            ID = CInt(Value)
            CheckCombo(txtNachweistyp, CStr(ID))

            'Herkunft
            Value = CStr(BaseClasses.clsGlobalFunctions.NZ(_Aufnahme.GetDataFromBeobachtungen("GUID_Herkunft", ""), ""))
            ' Herkunft holds a GUID, so IsGUID is the check here and "" takes the place of 0. An
            ' invalid stored value or an invalid default both end up as "".
            If Not BaseClasses.clsGlobalFunctions.IsGUID(Value) Then Value = ""
            If Value = "" AndAlso Not Aufnahme_HasData Then Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Herkunft", "")
            If Not BaseClasses.clsGlobalFunctions.IsGUID(Value) Then Value = ""
            CheckCombo(txtHerkunft, Value)

            'Herausgabe
            Value = CStr(BaseClasses.clsGlobalFunctions.NZ(_Aufnahme.GetDataFromBeobachtungen("ID_Herausgabegenauigkeit", ""), "0"))
            ' Herausgabe follows the Nachweistyp pattern: numeric check, registry default while no
            ' data exists, numeric check again, then conversion to an ID.
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then Value = "0"
            If Value = "0" AndAlso Not Aufnahme_HasData Then Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Herausgabe", "0")
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then Value = "0"
            ID = CInt(Value)
            CheckCombo(txtHerausgabe, CStr(ID))

            'Verwendung
            Value = CStr(BaseClasses.clsGlobalFunctions.NZ(_Aufnahme.GetDataFromBeobachtungen("ID_Verwendung", ""), "0"))
            ' Verwendung follows the same pattern. For example, a null value becomes "0", then the
            ' registry value "3" (if set) is used, and ID 3 is passed to CheckCombo.
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then Value = "0"
            If Value = "0" AndAlso Not Aufnahme_HasData Then Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Verwendung", "0")
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then Value = "0"
            ID = CInt(Value)
            CheckCombo(txtVerwendung, CStr(ID))

            ' The lock flag is reset on every refresh and set only when LockItems reports the
            ' current Aufnahme group as locked. This happens before the refresh calls below run.
            _IsLocked = False
            If _App.NetObjects.LockItems.Group_Locked(GUID_Aufnahme) Then _IsLocked = True

            ' The coordinate text, background colours, map and enabled state are refreshed in this
            ' order, after all inputs and _IsLocked hold the new record's values.
            RefreshDataFundpunkt()
            RefreshBackColors()
            RefreshMap()
            RefreshEnabled()
        End If
    End Sub

    ''' <summary>
    ''' A missing Fundpunkt, or one at exactly (0, 0), counts as having no coordinate and gives an
    ''' empty text. Any other point is formatted using the notation from the view settings, so X=0
    ''' with a non-zero Y still shows a coordinate.
    ''' </summary>
    Private Sub RefreshDataFundpunkt()
        If _Fundpunkt IsNot Nothing Then
            If _Fundpunkt.X <> 0 Or _Fundpunkt.Y <> 0 Then
                txtKoordinate.Value = _App.NetObjects.Functions.GetKoordinatenText(_App, _Fundpunkt.X, _Fundpunkt.Y, _App.Optionen.ViewSettings.Notation, False)
            Else
                txtKoordinate.Value = ""
            End If
        Else
            txtKoordinate.Value = ""
        End If
    End Sub

#End Region

End Class
