' Sets up the Fischkataster control once and routes its context-menu commands to date entry,
' clipboard copy, record deletion, edit and navigation events, and coordinate changes. InitControl
' is guarded by _IsInit, so only the first call assigns icons, builds the category image list,
' creates the context menu and configures the data grid. Menu_Clicked first closes any open combo
' popup and then dispatches on a numeric tag. Editing actions are gated by CanEdit, and list
' actions first require Store(False, Fehlertext) to succeed. Coordinates from the assistant dialog
' pass through Set_Koordinate, which updates the shared _Fundpunkt and then refreshes the data,
' the enabled states and the map. Deletion turns the selected grid rows into GUIDs and hands them
' to DeleteBeobachtung, which soft-deletes each record the user is allowed to delete.
#Region "Imports"

Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsApplication
Imports NORNERIO.MultiBaseCS.BaseClasses.xtraFundpunktEdit
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses.GMap_Extension
Imports NORNERIO.Standard.BaseClasses.GMap_Extension.Enums
Imports NORNERIO.Standard.Data
Imports NORNERIO.Standard.Data.clsDataAccess
Imports NORNERIO.Standard.PDF
Imports NORNERIO.Standard.PDF.clsConversion
Imports NORNERIO.Standard.PDF.modGlobalFunctions
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.RessourcenFiles.clsRessourcenFiles
Imports NetTopologySuite.Geometries
Imports Syncfusion.Grouping
Imports Syncfusion.Grouping.ADODataSource
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports System.ComponentModel
Imports System.Data.OleDb

#End Region

Partial Public Class Fischkataster
    Inherits UserControl

#Region "Structures and Classes"

#End Region

#Region "Variablen / Eigenschaften"

#End Region

#Region "Subs"

    ''' <summary>
    ''' Repeated calls return at once through _IsInit. _LoadInProgress stays True while the setup
    ''' runs and is reset together with setting _IsInit at the end.
    ''' </summary>
    Private Sub InitControl()
        If _IsInit = True Then Exit Sub
        _LoadInProgress = True

        cmdAufnahmeSearch.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.im_Suche)
        cmdOrtShowMap.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Klick)
        cmdOrtEdit.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.globe_green_plus)
        cmdBeobachtungAdd.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.AddImage)
        cmdBeobachtungAddBeifangFische.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.fish)
        cmdBeobachtungAddBeifangWirbellose.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.butterfly)
        cmdBeobachtungAddNegativ.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.check_zero_green)
        cmdBeobachtungAddNichtKartiert.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.check_zero_orange)
        cmdSaveData.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.SaveImage)
        cmdRefreshList.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.RefreshImage)
        cmdColumnSelector.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.database_gear)
        cmdLock.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.lock_unlock_closed)
        cmdEmptyItem.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.empty)
        ' ButtonEnabled.Container makes this Krypton button take its enabled state from its
        ' container instead of a fixed on or off value.
        cmdEmptyItem.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container

        HeaderDaten.ValuesPrimary.Heading = "Daten zum Fangprotokoll"
        HeaderBeobachtungen.ValuesPrimary.Heading = "Artinformationen zum Fangprotokoll"

        GMapViewer.Dock = DockStyle.Fill

        Fischkataster_Standardwerte.Dock = DockStyle.Fill

        ' An image's index is its position in the order added below. States 1 to 7 take indices 0
        ' to 6, and taxon categories 101 to 121 take indices 7 to 27, so Kat101 is index 7 and
        ' Kat121 is index 27, 28 images in all. Inserting or reordering images shifts every index
        ' after that point. The 19x16 size matches the eIcons19 images.
        _ImageList_KategorieIcons = New ImageList

        With _ImageList_KategorieIcons
            .ImageSize = New Size(19, 16)
            .ColorDepth = ColorDepth.Depth32Bit

            'Add Imagelist Images
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_State1_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_State2_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_State3_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_State4_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_State5_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_State6_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_State7_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat101_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat102_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat103_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat104_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat105_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat106_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat107_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat108_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat109_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat110_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat111_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat112_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat113_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat114_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat115_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat116_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat117_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat118_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat119_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat120_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Icon_Taxon_Kat121_19))
        End With

        ' Menu_Clicked reads the Tag of a ToolStripMenuItem and acts only on numeric values that
        ' match the cMenu_ constants, so the items built here must carry such tags.
        CreateContextMenu()

        ' The grid is read-only, so changes go through the menu commands and events. Datum, Jahr
        ' and MTB keep fixed widths of 100, 70 and 50 while the other columns auto-size. The
        ' header context menu offers the column selector and column removal.
        With GridGroupingDaten
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .IsReadOnly = True
            .FixedColumnWidths_Set("Datum", 100)
            .FixedColumnWidths_Set("Jahr", 70)
            .FixedColumnWidths_Set("MTB", 50)
            .IsUseAutoColumnWidths = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

        End With

        ' RefreshDesign runs before _IsInit becomes True, while _LoadInProgress is still set.
        RefreshDesign()

        _IsInit = True
        _LoadInProgress = False

    End Sub

    ''' <summary>
    ''' Closes the popups of the nine combo-style input fields. Menu_Clicked calls this first, so no
    ''' popup stays open under a dialog or message box.
    ''' </summary>
    Public Sub CloseCombos()

        txtAnlass.ClosePopup(False)
        txtBefischer.ClosePopup(False)
        txtStromart.ClosePopup(False)
        txtErfassungstyp.ClosePopup(False)
        txtToleranz.ClosePopup(False)
        txtHerkunft.ClosePopup(False)
        txtNachweistyp.ClosePopup(False)
        txtHerausgabe.ClosePopup(False)
        txtVerwendung.ClosePopup(False)

    End Sub

    ''' <summary>
    ''' A non-blank sTag takes priority over the sender. For example, sTag "  " trims to empty, so
    ''' the Tag of the sender is used if the sender is a ToolStripMenuItem. Whichever value is
    ''' chosen must pass IsNumber, or nothing happens. Commands that need a saved state call
    ''' Store(False, Fehlertext) and show its error text instead of acting when it fails.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs, Optional sTag As String = "")
        Dim Tag As Object = Nothing

        Dim Fehlertext As String = ""

        CloseCombos()

        If sTag.Trim = "" Then

            Dim CType_sender As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
            If CType_sender IsNot Nothing Then
                Tag = CType_sender.Tag
            End If

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Tag) = False Then
                Exit Sub
            End If

        Else

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) = False Then
                Exit Sub
            Else
                Tag = sTag
            End If

        End If

        ' Processes pending window messages so the closed popups repaint before a dialog or longer
        ' action starts.
        System.Windows.Forms.Application.DoEvents()

        Select Case CInt(Tag)

            Case cMenu_DatumGenehmigung_Heute
                If CanEdit = False Then Exit Sub
                ' The date is stored as text with two-digit day and month and a four-digit year,
                ' separated by dots. The date pickers below write the same format.
                txtDatumGenehmigung.Value = (Now.Date.ToString("dd.MM.yyyy"))

            Case cMenu_DatumGenehmigung_Calender
                If CanEdit = False Then Exit Sub
                ShowDatePickerGenehmigung()

            Case cMenu_DatumBefischung_Heute
                If CanEdit = False Then Exit Sub
                txtDatumBefischung.Value = (Now.Date.ToString("dd.MM.yyyy"))

            Case cMenu_DatumBefischung_Calender
                If CanEdit = False Then Exit Sub
                ShowDatePickerBefischung()

            Case cMenu_List_ShowColumnSelector
                ShowColumnSelector()

            Case cMenu_List_CopyValue
                ' NZ turns Nothing into an empty string, so a missing or blank cell value leaves
                ' the clipboard untouched.
                If NZ(GridGroupingDaten.LastContextMenuValue, "").ToString.Trim = "" Then Exit Sub
                Clipboard.SetText(GridGroupingDaten.LastContextMenuValue)

            ' DeleteSelectedBeobachtungen and DeleteBeobachtung repeat the permission checks, so
            ' this branch does not test CanEdit itself.
            Case cMenu_List_DeleteBeobachtung
                If Store(False, Fehlertext) = False Then
                    MessageBox.Show(Fehlertext, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    DeleteSelectedBeobachtungen()
                End If

            Case cMenu_List_EditBeobachtung
                ' Editing and navigation need exactly one selected record, because
                ' GUID_Daten_Selected identifies a single record. With zero or several selected,
                ' nothing happens.
                If GridGroupingDaten.Table.SelectedRecords.Count <> 1 Then Exit Sub
                If Store(False, Fehlertext) = False Then
                    MessageBox.Show(Fehlertext, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    RaiseEvent EditBeobachtung(GUID_Daten_Selected, CanEdit)
                End If

            Case cMenu_List_GotoDatensatz

                If GridGroupingDaten.Table.SelectedRecords.Count <> 1 Then Exit Sub
                If Store(False, Fehlertext) = False Then
                    MessageBox.Show(Fehlertext, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    RaiseEvent ShowDatensatz(GUID_Daten_Selected)
                End If

            Case cMenu_List_EditArt
                ' Unlike the date and coordinate items, which return silently, these two commands
                ' tell the user that the permission is missing.
                If CanEdit = False Then
                    MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                If Store(False, Fehlertext) = False Then
                    MessageBox.Show(Fehlertext, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    RaiseEvent EditArt(GUID_Daten_Selected)
                End If


            Case cMenu_List_EditAufnahme
                If CanEdit = False Then
                    MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                If Store(False, Fehlertext) = False Then
                    MessageBox.Show(Fehlertext, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    RaiseEvent EditAufnahme(GUID_Daten_Selected)
                End If

            Case cMenu_KoordinateStartpunkt_Assi
                If CanEdit = False Then Exit Sub
                SetKoordinate_Assi()

            Case cMenu_KoordinateStartpunkt_Map
                If CanEdit = False Then Exit Sub
                ' An empty Fundpunkt is created if none exists, so X and Y can be read. The
                ' current point and GUID_Ort are handed to the map editor through the event.
                If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt

                RaiseEvent EditInMap(_Fundpunkt.X, _Fundpunkt.Y, GUID_Ort, CanEdit)

        End Select

    End Sub

    ''' <summary>
    ''' Set Koordinate Assi
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetKoordinate_Assi()
        ' Seeds the coordinate dialog with the current WGS84 point. The coordinate is applied only
        ' if the dialog returns OK and its Result is between 1 and 3.
        Dim Fenster As New DevEx.frmKoordinaten

        If CanEdit = False Then
            Exit Sub
        End If

        SetWaitCursor(True)

        If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt

        With Fenster
            .Application = _App
            .xWGS84 = _Fundpunkt.X
            .yWGS84 = _Fundpunkt.Y

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                Select Case .Result
                    ' Result values outside 1 to 3 are ignored even when the dialog closes with
                    ' OK.
                    Case 1 To 3

                        Set_Koordinate(.xWGS84, .yWGS84)

                End Select

            End If

        End With

        Fenster.Dispose()

        SetWaitCursor(False)

    End Sub

    ''' <summary>
    ''' Public entry point for new WGS84 coordinates, also used by the assistant dialog. SRID 4326
    ''' is the EPSG code for WGS 84.
    ''' </summary>
    Public Sub Set_Koordinate(xWGS84 As Double, yWGS84 As Double)

        If CanEdit = False Then
            Exit Sub
        End If

        SetWaitCursor(True)

        If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt

        ' The point changes only when X or Y differs. The three refreshes run in either case, so
        ' passing the current coordinates still redraws the data and the map.
        If _Fundpunkt.X <> xWGS84 OrElse _Fundpunkt.Y <> yWGS84 Then
            _Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, 4326)
        End If

        RefreshDataFundpunkt()
        RefreshEnabled()
        RefreshMap()

        SetWaitCursor(False)

    End Sub

    ''' <summary>
    ''' Collects the GUID_Daten of each selected row, normalised by FormatGUID_Std, and hands the
    ''' list to DeleteBeobachtung. The wait cursor is reset on both paths.
    ''' </summary>
    Public Sub DeleteSelectedBeobachtungen()

        If CanEdit = False Then
            Exit Sub
        End If

        Dim GUIDs_Daten As New List(Of String)

        If GridGroupingDaten.Table.SelectedRecords.Count = 0 Then Exit Sub

        SetWaitCursor(True)

        For i As Integer = 0 To GridGroupingDaten.Table.SelectedRecords.Count - 1
            GUIDs_Daten.Add(FormatGUID_Std(GridGroupingDaten.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString))
        Next

        If GUIDs_Daten.Count = 0 Then
            SetWaitCursor(False)
        Else
            DeleteBeobachtung(GUIDs_Daten)
            SetWaitCursor(False)
        End If

    End Sub

    ''' <summary>
    ''' Requires both CanEdit from the caller and AddInDataList.CanEditData. The confirmation text
    ''' is singular for one record and plural for more, and answering anything but Yes cancels the
    ''' whole batch. Deletion is soft: Flag_Trash is set and the record is stored. A single
    ''' clsBeobachtung instance is reused by assigning each GUID in turn.
    ''' </summary>
    Private Sub DeleteBeobachtung(GUIDs_Daten As List(Of String))
        Dim Beobachtung As clsBeobachtung = Nothing

        If GUIDs_Daten.Count = 0 Then Exit Sub
        If AddInDataList.CanEditData = False Then Exit Sub

        Select Case GUIDs_Daten.Count
            Case 1
                If MessageBox.Show("Möchten Sie diese Beobachtung wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            Case Else
                If MessageBox.Show("Möchten Sie diese Beobachtungen wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        End Select

        For Each GUID_Daten As String In GUIDs_Daten

            If Beobachtung Is Nothing Then
                Beobachtung = New clsBeobachtung(_App, GUID_Daten)
            Else
                Beobachtung.GUID_Daten = GUID_Daten
            End If

            Dim Fehlertext As String = ""

            ' Rights are checked per record against its GUID_User. Records the user may not delete
            ' are skipped without a message, and the rest of the batch continues.
            If _App.User.HasRights(eUserRights.eDelete, Beobachtung.GUID_User, Fehlertext, "") Then
                Beobachtung.Flag_Trash = True
                Beobachtung.Store(True)
            End If

        Next

        ' The list is refreshed once after the whole batch rather than after each record.
        RefreshList(True)

    End Sub

    ''' <summary>
    ''' Places the picker relative to the field by converting its Location to screen coordinates and
    ''' offsetting it by LabelWidth - 4 horizontally and Height + 42 vertically. For example,
    ''' LabelWidth 120 and Height 22 give an offset of (116, 64). The picker is pre-filled only when
    ''' the current text parses as a date.
    ''' </summary>
    Private Sub ShowDatePickerGenehmigung()
        Dim Fenster As New frmDatePicker
        Dim Position As System.Drawing.Point = Me.PointToScreen(txtDatumGenehmigung.Location)

        Position.Offset(txtDatumGenehmigung.LabelWidth - 4, txtDatumGenehmigung.Height + 42)

        With Fenster
            .Location = Position
            If IsDate(txtDatumGenehmigung.Value) Then .Datum = CDate(txtDatumGenehmigung.Value)
            If .ShowDialog(Me) = DialogResult.OK Then txtDatumGenehmigung.Value = Fenster.Datum.ToString("dd.MM.yyyy")
        End With

        Fenster.Dispose()

    End Sub

    ''' <summary>
    ''' Mirrors ShowDatePickerGenehmigung for the fishing date, with the same position offsets and
    ''' the same text format, so a change to one normally applies to both.
    ''' </summary>
    Private Sub ShowDatePickerBefischung()
        Dim Fenster As New frmDatePicker
        Dim Position As System.Drawing.Point = Me.PointToScreen(txtDatumBefischung.Location)

        Position.Offset(txtDatumBefischung.LabelWidth - 4, txtDatumBefischung.Height + 42)

        With Fenster
            .Location = Position
            If IsDate(txtDatumBefischung.Value) Then .Datum = CDate(txtDatumBefischung.Value)
            If .ShowDialog(Me) = DialogResult.OK Then txtDatumBefischung.Value = Fenster.Datum.ToString("dd.MM.yyyy")
        End With

        Fenster.Dispose()

    End Sub

#End Region

End Class
