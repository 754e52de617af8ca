' Exposes the state of a grouped-observation editor: the group's base observation, its location,
' lock and write-protect flags, and a read-only grid listing the group's observation rows. Edit
' rights are layered: CanEditGroup checks the add-in id, the application's database edit
' permission, whether the group is new, write protection, the lock and user rights, and
' CanEditOrtData builds on CanEditGroup plus the base-location flag. Setting Application stores
' the application object, runs InitControl once and drops any loaded observation data; InitControl
' reads _App throughout, so Application must be set before it is called directly. Helper objects
' (row layouts, location search form, functions object) are created on first access and cached in
' fields.
#Region "Imports"

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils.Menu
Imports System.ComponentModel
#End Region

Namespace DevEx

Partial Public Class Gruppenbeobachtung
    Inherits ctlBase
#Region "Private definitions"

    ''' <summary>
    ''' WithEvents lets Handles clauses in the partial class subscribe to these popup menus' events.
    ''' </summary>
    Private WithEvents _ContextMenu_Ort As DXPopupMenu
    Private WithEvents _ContextMenu_BeobachtungAdd As DXPopupMenu
    Private WithEvents _ContextMenu_BeobachtungAddNegativ As DXPopupMenu
    Private WithEvents _ContextMenu_BeobachtungAddNichtKartiert As DXPopupMenu
    Private WithEvents _ContextMenu_Allgemein As DXPopupMenu

    Private WithEvents _ColSelection As frmColumnSelection

#End Region
#Region "Properties"
#Region "Private properties"

    ''' <summary>
    ''' Creates the row-layout helper for grpAllgemein on first access and returns the same cached
    ''' instance afterwards.
    ''' </summary>
    Private ReadOnly Property ZeilenlayoutAllgemein As clsZeilenlayout
        Get
            If (_Zeilenlayout_Allgemein Is Nothing) Then

                _Zeilenlayout_Allgemein = New clsZeilenlayout(grpAllgemein)
            End If

            Return _Zeilenlayout_Allgemein
        End Get
    End Property

    ''' <summary>
    ''' Same lazy pattern as ZeilenlayoutAllgemein, bound to grpOrt and cached in _Zeilenlayout_Ort.
    ''' </summary>
    Private ReadOnly Property ZeilenlayoutOrt As clsZeilenlayout
        Get
            If (_Zeilenlayout_Ort Is Nothing) Then

                _Zeilenlayout_Ort = New clsZeilenlayout(grpOrt)
            End If

            Return _Zeilenlayout_Ort
        End Get
    End Property

    Private ReadOnly Property HatDatum As Boolean
        Get
            ' A date counts as entered only when the editor holds a value and its DateTime is not
            ' DateTime.MinValue, so a cleared editor reporting MinValue is treated as empty.
            Return ((txtDatum.EditValue IsNot Nothing AndAlso txtDatum.DateTime <> System.DateTime.MinValue))
        End Get
    End Property

    Private ReadOnly Property SearchOrte As frmSearchOrte
        Get
            ' The search form is shared through _App.Objects: it is created and registered only if
            ' no SearchOrte entry exists yet, then always taken from that registry, so every
            ' caller gets the same instance.
            If (_frmSearchOrte Is Nothing) Then

                If (Not _App.Objects.Exists((clsApplication_Objects.eObjects.SearchOrte))) Then

                    Dim frm As New frmSearchOrte(_App, "", "")
                    _App.Objects.AddObject((clsApplication_Objects.eObjects.SearchOrte), frm)
                End If

                _frmSearchOrte = CType(_App.Objects.GetObject((clsApplication_Objects.eObjects.SearchOrte)), frmSearchOrte)
            End If

            ' The options are reapplied on every access, not only at creation, because the shared
            ' form may have been reconfigured by another user of the registry entry; here it
            ' excludes Gliederung and Regionen, uses single selection and saves its settings under
            ' this control's registry name.
            With _frmSearchOrte
                .Include_Gliederung = False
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

    Private ReadOnly Property FirstVisibleField As String
        Get
            Dim Spalten As List(Of String)

            ' Returns "" when the grid reports no column names, otherwise the first name in
            ' SpaltenNamen.
            Spalten = GridGroupingControl.SpaltenNamen
            If (Spalten.Count = 0) Then Return ""

            Return Spalten(0)
        End Get
    End Property

    Private ReadOnly Property Optionen As clsOptionen
        Get
            Return _App.Optionen
        End Get
    End Property

#End Region

#Region "Public properties"

    Public ReadOnly Property GUID_Daten_Selected As String
        Get
            ' Reads the GUID_Daten cell of the first selected row; NZ turns a null cell into ""
            ' before formatting, and with nothing selected the result is "".
            If (GridGroupingControl.AnzahlAusgewaehlt = 0) Then Return ""

            Return FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Daten"), "").ToString())
        End Get
    End Property

    Private ReadOnly Property Functions As clsFunctions
        Get
            ' Created on first use and cached in _Func.
            If (_Func Is Nothing) Then _Func = New clsFunctions

            Return _Func
        End Get
    End Property

    Public ReadOnly Property Group_IsNew As Boolean
        Get
            If (_BeobachtungGroupBasis Is Nothing) Then Return False

            ' A group is new when a base observation exists, has no GUID_Daten yet, but already
            ' carries a GUID_Group; for example GUID_Daten "" with a non-blank GUID_Group gives
            ' True. And, not AndAlso, is used, so both sides are always evaluated.
            If (GUID_Daten_BeobachtungGroupBasis.Trim() = "" And GUID_Group.Trim() <> "") Then Return True

            Return False
        End Get
    End Property

    Public Property GUID_Group As String
        Get
            If (_BeobachtungGroupBasis Is Nothing) Then Return ""

            Return _BeobachtungGroupBasis.GUID_Group
        End Get
        Set(ByVal Value As String)
            ' Blank values are ignored, and assigning the GUID already loaded does not reload;
            ' otherwise LoadData runs with all five flags False and focus then moves to the date
            ' editor.
            If (Value.Trim() = "") Then Return
            If (GUID_Equal(Value, Me.GUID_Group) = True) Then Return

            LoadData(Value, False, False, False, False, False)

            '   --->
            txtDatum.Focus()
        End Set
    End Property

    Public ReadOnly Property GUID_Daten As List(Of String)
        Get
            ' Without a group the result is a new empty list; otherwise the lookup goes through
            ' Functions on every read, with no caching.
            If (Me.GUID_Group.Trim() = "") Then Return New List(Of String)

            Return Functions.GetGUID_Daten_From_GUID_Group(_App, Me.GUID_Group)
        End Get
    End Property

    Public ReadOnly Property ExcludeAddIn As Boolean
        Get
            Return Optionen.ViewSettings.IsExcludeAddInData
        End Get
    End Property

    Public ReadOnly Property List_Items As Integer
        Get
            Return GridGroupingControl.AnzahlZeilen
        End Get
    End Property

    Public ReadOnly Property List_Selected_Items As Integer
        Get
            Return GridGroupingControl.AnzahlAusgewaehlt
        End Get
    End Property

    Public ReadOnly Property List_GUID_Daten_Selected As String
        Get
            ' Unlike GUID_Daten_Selected, this reads the column named by _FieldName_GUID_Daten and
            ' returns "" for a blank or whitespace value instead of formatting it.
            If (List_Selected_Items = 0) Then Return ""

            Dim strGUID As String = NZ(GridGroupingControl.AusgewaehlterWert(0, _FieldName_GUID_Daten), "").ToString()

            If (strGUID.Trim() = "") Then Return ""

            Return FormatGUID_Std(strGUID)
        End Get
    End Property

    Public ReadOnly Property BeobachtungGroupBasis As clsBeobachtung
        Get
            Return _BeobachtungGroupBasis
        End Get
    End Property

    Public ReadOnly Property GUID_Daten_BeobachtungGroupBasis As String
        Get
            If (Me._BeobachtungGroupBasis Is Nothing) Then Return ""

            Return _BeobachtungGroupBasis.GUID_Daten
        End Get
    End Property

    Public Property IsWriteProtected As Boolean
        Get
            Return _IsWriteProtected
        End Get
        Set(ByVal Value As Boolean)
            ' The setter calls RefreshEnabled right away so the editors follow the new protection
            ' state.
            _IsWriteProtected = Value
            RefreshEnabled()
        End Set
    End Property

    Public ReadOnly Property IsLocked As Boolean
        Get
            Return _IsLocked
        End Get
    End Property

    Public ReadOnly Property CanEditOrtData As Boolean
        Get
            ' Checks run in order: no base observation, no database edit permission or no group
            ' edit right each give False; when a location GUID is set the answer is
            ' _Flag_Basisort, and with no location editing is allowed.
            If (_BeobachtungGroupBasis Is Nothing) Then Return False
            If (_App.CanEditFileDataBase = False) Then Return False
            If (CanEditGroup = False) Then Return False
            If (Not GUID_Empty(GUID_Ort)) Then Return _Flag_Basisort

            Return True
        End Get
    End Property

    Public ReadOnly Property CanEditGroup As Boolean
        Get
            If (_BeobachtungGroupBasis Is Nothing) Then Return False

            ' Observations with ID_AddIn greater than 0 are never editable here, whatever the
            ' user's rights.
            If (_BeobachtungGroupBasis.ID_AddIn > 0) Then Return False
            If (_App.CanEditFileDataBase = False) Then Return False

            ' A new group needs only the Add right and skips the write-protect and lock checks,
            ' which apply only to existing groups.
            If (Group_IsNew = True) Then
                Return _App.User.HasRights(eUserRights.Add)
            End If

            If (IsWriteProtected) Then Return False
            If (IsLocked) Then Return False

            ' For an existing group the Edit right is checked against the record's GUID_User and
            ' GUID_Herkunft.
            Return _App.User.HasRights(eUserRights.Edit, _BeobachtungGroupBasis.GUID_User, "", _BeobachtungGroupBasis.GUID_Herkunft)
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

    Public Overloads Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Nothing is ignored, keeping the previous application object and loaded data.
            If (value Is Nothing) Then Return

            _App = value

            ' Called after _App is assigned because it reads images, options and version data from
            ' it; its _IsInit guard means only the first assignment initializes, while the
            ' observation data below is cleared on every non-null assignment.
            InitControl()

            _BeobachtungGroupBasis = Nothing
            _Beobachtungen = Nothing
        End Set
    End Property

    Public ReadOnly Property GUID_Ort As String
        Get
            Return _GUID_Ort
        End Get
    End Property

    Public ReadOnly Property Flag_Basisort As Boolean
        Get
            Return _Flag_Basisort
        End Get
    End Property

#End Region
#End Region
#Region "Events"

    Public Shadows Event SelectionChanged As SelectionChangedEventHandler

    Public Shadows Event ShowLiteraturArt As ShowLiteraturArtEventHandler
    Public Shadows Event ShowLiteraturBeobachtung As ShowLiteraturBeobachtungEventHandler

#End Region
#Region "Public functions"

    Public Sub SetColumnWidthsResizeToFit()

        ' Resized columns are capped at the width set in the view options.
        GridGroupingControl.SetColumnWidthsResizeToFit(_App.Optionen.ViewSettings.MaxColumnWidthResizeToFit, True)
    End Sub

    Public Sub List_Clear_Selection()

        GridGroupingControl.AuswahlLeeren()
    End Sub

    Public Sub List_Select_Item(ByVal GUID_Daten As String)
        Dim i As Integer

        ' Scans every row comparing GUID_Daten; the first match is selected and made current, and
        ' if none matches row 0 is selected instead.
        If (List_Items = 0) Then Return

        ' BeginUpdate is paired with EndUpdate in the Finally block, so the early Return inside
        ' the loop still ends the update.
        GridGroupingControl.BeginUpdate()

        Try

            For i = 0 To (GridGroupingControl.AnzahlZeilen - 1)
                If (GUID_Equal(NZ(GridGroupingControl.Wert(i, "GUID_Daten"), "").ToString(), GUID_Daten)) Then

                    GridGroupingControl.ZeileAuswaehlen(i)
                    GridGroupingControl.AktuelleZeile = i

                    Return
                End If
            Next i


            GridGroupingControl.ZeileAuswaehlen(0)
            GridGroupingControl.AktuelleZeile = 0

        Finally
            GridGroupingControl.EndUpdate()

        End Try

    End Sub

    Public Sub InitControl()
        ' Runs only once per control; _IsInit is set only at the very end, so an exception during
        ' setup leaves it False and a later call repeats the whole setup.
        If (_IsInit = True) Then Return

        ' LoadInProgress reports True while the setup below runs.
        _LoadInProgress = True

        '   --->
        Kopfschaltflaechen.Knopf(grpAllgemein, cKnopf_AllgemeinMenu).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.appbar_list_block)
        Kopfschaltflaechen.Knopf(grpOrt, cKnopf_OrtMenu).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.appbar_list_block)

        Kopfschaltflaechen.Knopf(grpOrt, cKnopf_OrtRasterAssistent).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.appbar_globe_grid)
        Kopfschaltflaechen.Knopf(grpOrt, cKnopf_OrtCoordsCode).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.appbar_arrow_curve_up_left_pencil)
        Kopfschaltflaechen.Knopf(grpOrt, cKnopf_OrtSearch).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.appbar_magnify)
        Kopfschaltflaechen.Knopf(grpOrt, cKnopf_OrtShowMap).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.appbar_marker_target)

        '   --->
        Kopfschaltflaechen.Knopf(grpAllgemein, cKnopf_GotoEinzeldatensatz).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.appbar_page_new)
        Kopfschaltflaechen.Knopf(grpAllgemein, cKnopf_GotoAddIn).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.appbar_page_person)
        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_RefreshList).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.appbar_refresh)
        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_ColumnSelector).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.appbar_page_add)

        '   Sperre
        Kopfschaltflaechen.Knopf(grpAllgemein, cKnopf_Lock).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.appbar_lock)

        '   --->
        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAdd).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.appbar_draw_pin_add)
        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAddNegativ).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.pin_icon_negativ)
        Kopfschaltflaechen.Knopf(grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.pin_icon_nichtkartiert)

        '   Menüs
        CreateContextMenu()

        '   --->
        _ImageList_KategorieIcons = New ImageList

        With _ImageList_KategorieIcons
            ' Images are 19 pixels wide (16 + 3) by 16 high, in 32-bit colour.
            .ImageSize = New Size(16 + 3, 16)
            .ColorDepth = ColorDepth.Depth32Bit

            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_link_bad_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_link_medium_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_link_excellent_19))

            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_date_checkmark_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_date_question_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_date_missing_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_date_unknown_19))

            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_book_open_questionmark_19))

            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Appbar_Checkmark_box_check_red_19))

            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Appbar_Category_Silikat_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Appbar_Category_Torf_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Appbar_Category_Mineralboden_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Appbar_Category_Genetikproben_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Appbar_Category_Sonstige_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Appbar_Category_Keine_19))

            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Appbar_Zoom_In_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Appbar_Zoom_Out_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Appbar_Fullscreen_19))

            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_globe_star_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_status_invoice_warning_19))

            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_eye_error_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_user_deny_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_user_check_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_eye_hide_19))

            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_flag_wavy_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_flag_bear_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_tag_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_warning_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_warning_circle_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_image_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_camera_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.appbar_eye_19))

        End With

        '   --->
        With GridGroupingControl

            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName

            ' The grid is read-only; Datum, Jahr and MTB get fixed widths of 100, 70 and 50, and
            ' other columns are sized automatically.
            .IsReadOnly = True

            .FixedColumnWidths_Set("Datum", 100)
            .FixedColumnWidths_Set("Jahr", 70)
            .FixedColumnWidths_Set("MTB", 50)

            .IsUseAutoColumnWidths = True

            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True

            '   Übernehmen: 
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With

        '   --->
        ReLoadCombos()

        '   --->
        RefreshDesign()

        _LoadInProgress = False
        _IsInit = True
    End Sub

    Public Sub CloseCombos()

        ' Closes the drop-down popups of all six lookup editors.
        txtBeobachter.ClosePopup(False)
        txtBiotop.ClosePopup(False)
        txtHerkunft.ClosePopup(False)
        txtQuelle.ClosePopup(False)
        txtRegion.ClosePopup(False)
        txtToleranz.ClosePopup(False)

    End Sub

#End Region
End Class
End Namespace
