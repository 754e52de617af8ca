' Holds the property and initialization half of the Beobachtung user control, which shows one
' observation record held in _Beobachtung. Most members check that record together with the
' application object _App and the user's rights to decide what may be edited, copied, deleted or
' shown. Setting Application must come first: it swaps _App, clears _IsInit and runs InitControl,
' and many getters here dereference _App without checking it for Nothing. Loading happens through
' the ID_Daten and GUID_Daten setters, which both end in LoadData. Bookmark members pass the
' current or given GUID, in normalized form, to the user settings under the Beobachtungen entity.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class Beobachtung
    Inherits System.Windows.Forms.UserControl

#Region "Properties"
    ''' <summary>
    ''' Undo store; CanUnDo counts only the entries kept under this control's cRegistryName, so
    ''' entries of other forms do not enable undo here.
    ''' </summary>
    Private WithEvents _UnDo As NORNERIO.Standard.BaseClasses.clsUnDo

    Public ReadOnly Property DescriptionText() As String
        Get

            Return _DescriptionText
        End Get

    End Property

    Public ReadOnly Property HeaderText() As String
        Get

            Return _HeaderText
        End Get
    End Property

    Private WithEvents _TimerMap As System.Windows.Forms.Timer

#End Region

#Region "Controls"
#End Region


#Region "Properties: Public"
    ''' <summary>
    ''' Reads the registry only once per instance; later reads come from _DetailModusCache until the
    ''' setter replaces it. Without _App the getter returns InfoArt and leaves the cache untouched.
    ''' </summary>
    Public Property DetailModus() As eDetailModus
        Get
            If _App Is Nothing Then Return eDetailModus.InfoArt

            If Not _DetailModusLoaded Then
                ' The default 1 is what a user gets when no DetailModus setting has been stored
                ' yet.
                _DetailModusCache = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DetailModus", 1)
                _DetailModusLoaded = True
            End If

            Return _DetailModusCache

        End Get
        Set(ByVal value As eDetailModus)
            If _App Is Nothing Then Exit Property

            _DetailModusCache = value
            _DetailModusLoaded = True
            ' The cache is updated before the write, so the getter returns the new value without a
            ' second registry read.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DetailModus", value)
        End Set
    End Property
    ''' <summary>
    ''' One frmSearchOrte is shared through Application.Objects under the SearchOrt key: it is
    ''' created and registered only if that key is missing, then fetched from there. The filter
    ''' settings below are applied again on every access, so changes made by another user of the
    ''' shared form are overwritten whenever this control reads it.
    ''' </summary>
    Private ReadOnly Property SearchOrte() As frmSearchOrte
        Get
            If _frmSearchOrte Is Nothing Then
                If Me.Application.Objects.Exists(clsApplication_Objects.eObjects.SearchOrt) = False Then
                    Dim _SearchOrte As New frmSearchOrte(Application, "", "")
                    Me.Application.Objects.AddObject(clsApplication_Objects.eObjects.SearchOrt, _SearchOrte)
                End If
                _frmSearchOrte = Me.Application.Objects.GetObject(clsApplication_Objects.eObjects.SearchOrt)
            End If
            With _frmSearchOrte
                .Include_Gliederung = False 'GESTRICHEN: Include Gliederung
                .Include_Regionen = False
                .Include_ID_Ortstypen_Set(0)
                .Filter_ID_Ortstypen_Set(0)
                .Filter_Ortstyp_Enabled = True
                .MultiSelect = False
                .ParentRegistryName = cRegistryName
            End With

            Return _frmSearchOrte
        End Get
    End Property
    Public ReadOnly Property Fundpunkt() As clsFundpunkt
        Get
            Return _Fundpunkt
        End Get
    End Property

    ''' <summary>
    ''' Only species IDs 146, 159 and 160 follow the Nachweissicherheit option; for example ID_Art
    ''' 159 returns the option's value, while ID_Art 0 (no species entered) returns False.
    ''' </summary>
    Private ReadOnly Property IsShowNachweissicherheit() As Boolean
        Get
            Select Case ID_Art
                Case 146, 159, 160
                    Return Optionen.ViewControlSettings.IsNachweissicherheit
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ID_Art() As Integer
        Get
            ' A non-numeric or empty species field gives 0 rather than an error.
            If IsNumber(txtArt.Value) = True Then Return CInt(txtArt.Value)
            Return 0
        End Get
    End Property
    Public ReadOnly Property ID_Kategorie() As clsEnums.eKategorie
        Get
            If _Beobachtung IsNot Nothing Then Return _Beobachtung.ID_Kategorie
            ' Returning Nothing from an enum property yields the enum's zero value, not a null.
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Optionen, Functions and ExcludeAddIn need Application to be set first, because _App is used
    ''' without a Nothing check.
    ''' </summary>
    Private ReadOnly Property Optionen() As clsOptionen
        Get
            Return _App.Optionen
        End Get
    End Property
    Public ReadOnly Property Functions() As BaseClasses.clsFunctions
        Get
            Return _App.NetObjects.Functions
        End Get
    End Property
    Public ReadOnly Property ExcludeAddIn() As Boolean
        Get
            Return Optionen.ViewSettings.IsExcludeAddInData
        End Get
    End Property

    Public ReadOnly Property LastErrorMessage As String
        Get
            Return OverViewMap.LastErrorMessage
        End Get
    End Property
    Public Property TimerMapInterval() As Integer
    Public ReadOnly Property GUID_Group() As String
        Get
            ' All three GUID properties return an empty string instead of failing when no record
            ' is loaded.
            If _Beobachtung Is Nothing Then Return ""
            Return _Beobachtung.GUID_Group
        End Get
    End Property
    Public ReadOnly Property GUID_Original() As String
        Get
            If _Beobachtung Is Nothing Then Return ""
            Return _Beobachtung.GUID_Daten_Original
        End Get
    End Property
    Public ReadOnly Property GUID_Copy() As String
        Get
            If _Beobachtung Is Nothing Then Return ""
            Return _Beobachtung.GUID_Daten_Copy
        End Get
    End Property
    ''' <summary>
    ''' Gibt zurück ob es sich um einen neu angelegte Beobachtung handelt
    ''' </summary>
    Public ReadOnly Property Beobachtung_IsNew() As Boolean
        Get
            'Tests
            If _Beobachtung Is Nothing Then Return False
            ' A record of category Alle never counts as new. Otherwise a record is new exactly
            ' when its GUID_Daten is blank after trimming.
            If _Beobachtung.ID_Kategorie = clsEnums.eKategorie.Alle Then Return False


            'Prüfung News
            If GUID_Daten.Trim = "" Then Return True


            Return False
        End Get
    End Property
    Public ReadOnly Property CanCopy() As Boolean
        Get
            'Allgemeine Sperrgründe
            If IsLocked = True Then Return False
            ' CanCopy does not need a loaded record; only the lock flag and the database edit
            ' permission are checked.
            If _App.CanEditFileDataBase = False Then Return False

            Return True
        End Get
    End Property
    Public ReadOnly Property IsShowWebTileMap() As Boolean
        Get
            If _App Is Nothing Then Return False

            ' The stored text is converted to Boolean implicitly, so the default "0" means the web
            ' tile map is off when no setting exists.
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShowWebTileServer", "0")
        End Get
    End Property
    Public ReadOnly Property CanUnDo() As Boolean
        Get
            If _UnDo Is Nothing Then Return False
            If _UnDo.Count(cRegistryName) = 0 Then Return False
            Return True
        End Get
    End Property
    Public ReadOnly Property pl() As clsBeobachtung
        Get
            Return _Beobachtung
        End Get
    End Property
    Public Property IsWriteProtected() As Boolean
        Get

            Return _IsWriteProtected
        End Get
        Set(ByVal value As Boolean)

            _IsWriteProtected = value

            ' Refreshing right after the flag changes keeps the enabled state of the controls in
            ' step with IsWriteProtected.
            RefreshEnabled()
        End Set
    End Property
    Public ReadOnly Property IsLocked() As Boolean
        Get

            Return _IsLocked
        End Get
    End Property
    ''' <summary>
    ''' With a location GUID present, the result is whatever Flag_Basisort holds; without one,
    ''' editing is allowed once the record and database checks pass.
    ''' </summary>
    Public ReadOnly Property CanEditOrtData() As Boolean
        Get
            'Tests
            If _Beobachtung Is Nothing Then Return False
            If _App.CanEditFileDataBase = False Then Return False
            If CanEditBeobachtung = False Then Return False

            'Jedes Datensatz-Level kann Basisdaten ändern
            If GUID_Empty(GUID_Ort) = False Then Return Flag_Basisort


            Return True
        End Get
    End Property
    Public ReadOnly Property CanSaveOrt() As Boolean
        Get
            If _App.CanEditFileDataBase = False Then Return False
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Löschen, zB für Räumen
    ''' </summary>
    Public ReadOnly Property CanDeleteBeobachtung()
        Get
            'Pürfung Recht
            If _Beobachtung Is Nothing Then Return False

            'Bei AccessServer: Darf alle löschen
            ' set aside: eDBMS has no AK_AccessServer: If _App.Database.DBMS = Enums.eDBMS.AK_AccessServer Then Return True
            ' For this DBMS too, the call returns before the owner delete right and the lock
            ' checks.
            ' set aside: eDBMS has no AK_MeSSAGE: If _App.Database.DBMS = Enums.eDBMS.AK_MeSSAGE Then Return True

            If _App.User.HasRights(clsEnums.eUserRights.eDelete, _Beobachtung.GUID_User) = False Then Return False

            'Test Sperrungen
            If CanEditBeobachtung = False Then Return False

            ' Reached only when the user holds the delete right for the record's owner and
            ' CanEditBeobachtung is true. Grouped, add-in, locked or write-protected records
            ' therefore cannot be deleted either, except for a new record, which passes
            ' CanEditBeobachtung through the AddNew right.
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Rechte für die momentane Beobachtung
    ''' </summary>
    Public ReadOnly Property CanEditBeobachtung() As Boolean
        Get
            'Tests
            If _Beobachtung Is Nothing Then Return False
            ' Category Alle records are never editable.
            If _Beobachtung.ID_Kategorie = clsEnums.eKategorie.Alle Then Return False
            ' Records with an add-in ID above 0 are read-only.
            If _Beobachtung.ID_AddIn > 0 Then Return False
            ' Any record that carries a group GUID is read-only in this control.
            If _Beobachtung.GUID_Group.Trim <> "" Then Return False
            If _App.CanEditFileDataBase = False Then Return False

            'Neudatensatz
            If Beobachtung_IsNew = True Then Return _App.User.HasRights(clsEnums.eUserRights.eAddNew)
            ' New records are checked before the write-protection and lock tests, so a new record
            ' stays editable under the AddNew right even when IsWriteProtected or IsLocked is set.
            If IsWriteProtected = True Then Return False
            If IsLocked = True Then Return False

            ' For existing records, the edit right is checked against both the owner and the
            ' origin GUID of the record.
            Return _App.User.HasRights(clsEnums.eUserRights.eEdit, _Beobachtung.GUID_User, "", _Beobachtung.GUID_Herkunft)
        End Get
    End Property
    Public ReadOnly Property NavigationInProgress As Boolean
        Get
            Return _NavigationInProgress
        End Get
    End Property
    Public ReadOnly Property LoadInProgress As Boolean
        Get
            Return _LoadInProgress
        End Get
    End Property
#End Region
#Region "Properties: Hidden"
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.Browsable(False)> _
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Assigning Nothing is ignored, and the previous application stays active.
            If value Is Nothing Then Exit Property

            'Neue Datenbank: ALLES Neu
            If _App IsNot Nothing Then
                ' The database paths are compared after trimming and ignoring case. If the path
                ' differs, the loaded record is dropped so that no record from the previous
                ' database stays shown.
                If _App.Database.DataBasePath.Trim.ToLower <> value.Database.DataBasePath.Trim.ToLower Then
                    _Beobachtung = Nothing
                End If
            End If

            _App = value


            ' _IsInit is cleared on every assignment, even of the same application, so InitControl
            ' always runs in full afterwards.
            _IsInit = False
            InitControl()
        End Set
    End Property
    Public ReadOnly Property GUID_Ort() As String
        Get
            ' The stored GUID is normalized through FormatGUID_Std on every read.
            Return FormatGUID_Std(_GUID_Ort)
        End Get
    End Property
    Public ReadOnly Property Flag_Basisort() As Boolean
        Get
            Return _Flag_Basisort
        End Get
    End Property
    Public Overloads Property ID_Daten() As Integer
        Get
            ' For an Integer, Nothing is 0, so no record reads as ID 0.
            If _Beobachtung Is Nothing Then Return Nothing
            Return _Beobachtung.ID_Daten
        End Get
        Set(value As Integer)
            ' Comparing with Nothing means ID 0 is ignored and the current record stays loaded.
            If value = Nothing Then Exit Property
            Dim _GUIDDaten As String
            ' Looks up the record's GUID in tblDaten by its numeric ID, inside the current
            ' transaction; NZ turns a missing result into an empty string.
            _GUIDDaten = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", "ID_Daten=" & value, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

            ' An ID with no matching row leaves the current record unchanged.
            If _GUIDDaten.Trim <> "" Then LoadData(_GUIDDaten)
        End Set
    End Property
    Public Overloads Property GUID_Daten() As String
        Get
            If _Beobachtung Is Nothing Then Return ""
            Return _Beobachtung.GUID_Daten

        End Get
        Set(ByVal value As String)

            ' A blank GUID is ignored. Otherwise the record is loaded with the second argument
            ' True, and the date field then receives focus.
            If value.Trim = "" Then Exit Property
            LoadData(value, True)

            'Set focus
            txtDatum.Focus()
        End Set
    End Property

    Public Function BookmarkAddList(BookmarkList As String) As Boolean
        ' The list text is passed through unchanged, while the single-GUID bookmark methods below
        ' normalize the GUID with FormatGUID_Std first.
        Return _App.User.UserSettings.BookmarksAddText(BookmarkList, clsEnums.eBookmarkEntity.Beobachtungen)
    End Function
    Public Function BookmarkAdd(GUID_Daten As String) As Boolean
        Return _App.User.UserSettings.BookmarkAdd(FormatGUID_Std(GUID_Daten), clsEnums.eBookmarkEntity.Beobachtungen)
    End Function
    Public Function BookmarkRemove(GUID_Daten As String) As Boolean
        Return _App.User.UserSettings.BookmarkRemove(FormatGUID_Std(GUID_Daten), clsEnums.eBookmarkEntity.Beobachtungen)
    End Function
    Public Function BookmarksClear() As Boolean
        Return _App.User.UserSettings.BookmarksClear(clsEnums.eBookmarkEntity.Beobachtungen)
    End Function
    Public ReadOnly Property BookmarkList() As String
        Get

            Return _App.User.UserSettings.BookmarksText(clsEnums.eBookmarkEntity.Beobachtungen)
        End Get

    End Property
    Public ReadOnly Property BookmarkCountBookmarks() As Integer
        Get

            Return _App.User.UserSettings.BookmarksList(clsEnums.eBookmarkEntity.Beobachtungen).Count
        End Get

    End Property
    Public Property BookmarkHasBookmark() As Boolean
        Get
            If _App Is Nothing Then Return False
            ' Looks up the normalized GUID of the current record among the bookmark keys, so it
            ' matches entries stored by BookmarkAdd.
            Return _App.User.UserSettings.BookmarksList(clsEnums.eBookmarkEntity.Beobachtungen).ContainsKey(FormatGUID_Std(GUID_Daten))
        End Get
        Set(ByVal value As Boolean)
            If _App Is Nothing Then Return

            ' True adds the current record to the bookmarks and False removes it; the following
            ' RefreshEnabled updates the background to show the new state.
            If value = True Then
                _App.User.UserSettings.BookmarkAdd(FormatGUID_Std(GUID_Daten), clsEnums.eBookmarkEntity.Beobachtungen)
            Else
                _App.User.UserSettings.BookmarkRemove(FormatGUID_Std(GUID_Daten), clsEnums.eBookmarkEntity.Beobachtungen)
            End If

            'Hintergrund neu setzen
            RefreshEnabled()
        End Set
    End Property
    ''' <summary>
    ''' Navigation is delegated to the user settings, which decide the order of the Beobachtungen
    ''' bookmarks; all four navigation methods return a GUID string.
    ''' </summary>
    Public Function NextBookmark(GUID_Daten As String) As String
        Return _App.User.UserSettings.BookmarkNext(FormatGUID_Std(GUID_Daten), clsEnums.eBookmarkEntity.Beobachtungen)
    End Function
    Public Function PrevBookmark(GUID_Daten As String) As String
        Return _App.User.UserSettings.BookmarkPrev(FormatGUID_Std(GUID_Daten), clsEnums.eBookmarkEntity.Beobachtungen)
    End Function
    Public Function FirstBookmark() As String
        Return _App.User.UserSettings.BookmarkFirst(clsEnums.eBookmarkEntity.Beobachtungen)
    End Function
    Public Function LastBookmark() As String
        Return _App.User.UserSettings.BookmarkLast(clsEnums.eBookmarkEntity.Beobachtungen)
    End Function
#End Region


    ''' <summary>
    ''' Runs only once per Application assignment because of the _IsInit guard; the map components
    ''' receive _App first, before any other setup that depends on it.
    ''' </summary>
    Public Sub InitControl()

        If _IsInit = True Then Exit Sub
#Region "Init initializeComponent"
        Me.OverViewMap.Application = _App
#End Region
#Region "Init Const"
        Me.GMapViewer.SetApplication(_App, cRegistryName)
#End Region
#Region "Init Var"
        ' Going through the property setter also saves InfoArt to the registry, so each
        ' initialization overwrites the stored DetailModus.
        Me.DetailModus = eDetailModus.InfoArt
#End Region
#Region "Init Controls"
#Region "Menu: Register Auswahl"
        ButtonSpecHeaderGroup1.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.cIcon_Form_16x16_470)
#End Region
#Region "Icons Datum"
        cmdLiteraturBeobachtung.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.cIcon_Document_24x24_348)
        cmdArtLiteratur.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.cIcon_Document_16x16_196)
#End Region
#Region "Menu: Datum"
        'Standard Sperre
        cmdLock.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.cIcon_Lock_16x16_10)

#End Region
#Region "Menu: Art"
        cmdArtMenu.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.cIcon_Menu_16x16_76)
        cmdArtSearch.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.cIcon_Binocular_16x16_3)
#End Region
#Region "Menu: Allgemein"
        cmdAllgemeinMenu.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.cIcon_Menu_16x16_76)

        'NEU: Map-Type für Autom. Icons
        'Menu Karte
        cmdMapType.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.cIcon_RedMapPin4_16x16_4)
#End Region
#Region "Menu: Ort"
        cmdOrtMenu.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.cIcon_Menu_16x16_76)
        cmdOrtRasterAssistent.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.cIcon_Ruler_16x16_9)
        cmdOrtCoordsCode.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.cIcon_FormulaSymbol_16x16_1)
        cmdOrtSearch.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.cIcon_Binocular_16x16_2)
        cmdOrtShowMap.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.cIcon_RedMapPin1_16x16_2)
#End Region

#Region "Menu: LastModified-Icons"
        cmdGotoCopy.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.cIcon_BarChart_16x16_47)
        cmdGotoOriginal.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.cIcon_BarChart_16x16_46)

#End Region
#Region "Icons InfoPanels"


        cmdGotoGroup.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.cIcon_Write_16x16_24)
        cmdGotoAddIn.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.cIcon_Disc_16x16_49)


        cmdInfoArt.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.cIcon_Flower_16x16_2)
        cmdInfoBeobachtung.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.cIcon_Binocular_16x16_1)
        cmdInfoGeographicItems.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.cIcon_Ruler_16x16_1)

        cmdInfoArt.ToolTipTitle = "Informationen zur erfassten Art"
        cmdInfoBeobachtung.ToolTipTitle = "Informationen zur aktuellen Beobachtung"
        cmdInfoGeographicItems.ToolTipTitle = "Informationen zu Geographischen Elementen"

#End Region
#End Region
#Region "Init Basics / UI Objects"

        'Beachte SplitButtons: Benutzen Invisible-Propertie als Split-Button

        'Sonderfunktionen ausblenden

        cmdArtFilter.Visible = False

        'Texte
        txtOrtsbezeichnung.TextReadOnlyColor = SystemColors.ControlText
        txtMTB.TextReadOnlyColor = SystemColors.ControlText
        txtLAEA.TextReadOnlyColor = SystemColors.ControlText
        txtX.TextReadOnlyColor = SystemColors.ControlText
        txtY.TextReadOnlyColor = SystemColors.ControlText
        txtHoehe.TextReadOnlyColor = SystemColors.ControlText

        ' The context menu must exist before it is attached to the date field on the next line.
        CreateContextMenu()
        txtDatum.ContextMenuStrip = _ContextMenu_Datum


#End Region
#Region "Init Events"
        'Menus: Enabeld = true
        cmdAllgemeinMenu.Visible = True

        cmdLiteraturBeobachtung.Visible = True 'Literatur

#End Region
#Region "Init defaults"
        ' The lookup lists are reloaded before the design refresh runs.
        ReLoadCombos()
        RefreshDesign()


#End Region
        'toolTip
        ToolTip.SetToolTip(Me.lblWeitereBeobachter, "Weitere Beobachter")

        'Styles für ListItems'
        If _App.Optionen.Options.IsUseListItemStyles = True Then
            ' Styles are keyed on the ID_TaxaStatus column: invalid taxa are shown struck out and
            ' synonyms in italics, in both species fields.
            With txtArt
                .ClearStyles()
                .AddStyle("ID_TaxaStatus", clsEnums.eTaxaStatus.TaxaUngueltig, Nothing, FontStyle.Strikeout)
                .AddStyle("ID_TaxaStatus", clsEnums.eTaxaStatus.TaxaSynonym, Nothing, FontStyle.Italic)
            End With
            With txtArtExtended
                .ClearStyles()
                .AddStyle("ID_TaxaStatus", clsEnums.eTaxaStatus.TaxaUngueltig, Nothing, FontStyle.Strikeout)
                .AddStyle("ID_TaxaStatus", clsEnums.eTaxaStatus.TaxaSynonym, Nothing, FontStyle.Italic)
            End With
        End If

        GridViewArt.ForeColor = Color.Black

        ' These flags are set only after all setup has finished, so an exception part way through
        ' leaves _IsInit False and the next call starts again.
        _LoadInProgress = False
        _IsInit = True
        ' Handles pending window messages, so event handlers may run here after the control has
        ' been marked as initialized.
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Public Sub CloseCombos()
        ' Closes the popup of every lookup field without a selection argument of True, so that no
        ' drop-down stays open over the control.
        txtArt.ClosePopup(False)
        txtArtExtended.ClosePopup(False)

        txtBeobachter.ClosePopup(False)
        txtBestimmer.ClosePopup(False)
        txtBiotop.ClosePopup(False)
        txtHerausgabe.ClosePopup(False)
        txtHerkunft.ClosePopup(False)
        txtNachweistyp.ClosePopup(False)
        txtQualitaet.ClosePopup(False)
        txtQuartier.ClosePopup(False)
        txtQuelle.ClosePopup(False)
        txtRegion.ClosePopup(False)
        txtReproduktion.ClosePopup(False)
        txtSammlung.ClosePopup(False)
        txtSyncronisation.ClosePopup(False)
        txtToleranz.ClosePopup(False)
        txtVerhalten.ClosePopup(False)
        txtVerwendung.ClosePopup(False)
        txtGenauigkeitAnzahl.ClosePopup(False)
        txtNachweissicherheit.ClosePopup(False)
        txtEinheit.ClosePopup(False)
        txtDatumsgenauigkeit.ClosePopup(False)
        txtAlter.ClosePopup(False)
        txtSubstrat.ClosePopup(False)
        txtSubstratzustand.ClosePopup(False)
        txtTraegerbaum.ClosePopup(False)
        txtDeckungsgrad.ClosePopup(False)
    End Sub

End Class
