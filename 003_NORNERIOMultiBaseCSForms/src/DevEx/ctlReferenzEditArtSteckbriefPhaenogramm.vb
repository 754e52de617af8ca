' Shows the phenogram entries of one species in a grid and lets the user add, edit and remove
' them, publish or discard pending changes, view or save the generated phenogram image, and
' request its change log. Data comes from the clsReferenzEditor set in ReferenzEditor, and ArtNode
' selects the species that the permission checks and queries refer to. Header buttons and the
' list's context menu lead to the same private actions, and each action that changes data ends by
' calling RefreshData. InitControl only does its work once both Application and ReferenzEditor are
' set, and RefreshData has to be called to fill the grid.
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraLayout
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Public Class ctlReferenzEditArtSteckbriefPhaenogramm

#Region "Ereignisse"

    ''' <summary>
    ''' Raised by ShowLogsIntern with the fetched log table, a heading and the text to show when the
    ''' table is empty. This control does not display the log itself; a subscriber has to do that.
    ''' </summary>
    Public Event ShowLogs(Logs As DataTable, Heading As String, NoDataText As String)
    ''' <summary>
    ''' Raised from the Finally block of RefreshData, so subscribers hear of every refresh attempt,
    ''' whether it succeeded or failed.
    ''' </summary>
    Public Event RefreshButtons()

#End Region

#Region "Variablen"

    ''' <summary>
    ''' Serves both as the grid's RegistryName and as the section under which SaveImage remembers
    ''' the last saved file.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlReferenzEditArtSteckbriefPhaenogramm"

    Private _App As clsApplication
    Private _RefEditor As clsReferenzEditor = Nothing
    Private _ArtNode As clsArtNodeData = Nothing
    ''' <summary>
    ''' Created on the first EditData call and reused for every later edit, so it holds no state
    ''' between uses except what EditData sets. It is disposed when this control is disposed.
    ''' </summary>
    Private _frmEdit As frmEditReferenzPhaenogrammItem = Nothing

    ''' <summary>
    ''' Two helpers keep the two menus' item IDs apart: _MenuHelfer owns the fixed list menu, and
    ''' _MenuHelferAdd owns the add menu, which is rebuilt from the phenogram types.
    ''' </summary>
    Private ReadOnly _MenuHelfer As New clsContextMenu()
    Private ReadOnly _MenuHelferAdd As New clsContextMenu()

    ''' <summary>
    ''' Both menus are built on demand: the list menu in ContextMenu_Init, the add menu lazily in
    ''' the ContextMenu_Add getter.
    ''' </summary>
    Private _ContextMenu_List As DXPopupMenu = Nothing
    Private _ContextMenu_Add As DXPopupMenu = Nothing

#End Region

#Region "Konstanten"

    'Kontextmenü-Konstanten
    'Liste
    Private Const cCMenu_EditData As Integer = 1001
    ''' <summary>
    ''' The fixed list-menu IDs must stay at or below cCMenu_Basis_Referenz, because Menu_Clicked
    ''' treats any tag above it as a phenogram type.
    ''' </summary>
    Private Const cCMenu_RemoveData As Integer = 1002

    'Wichtig!!! Immer die letzte Zahl in diesem Block als Basis angeben!
    Private Const cCMenu_Basis_Referenz As Integer = 2000

    'Kopfschaltflächen-Konstanten
    Private Const cKnopf_Add As String = "Hinzufuegen"
    ''' <summary>
    ''' These strings are the keys Kopfschaltflaechen uses to find each header button;
    ''' Root_CustomButtonClick and RefreshButtonsIntern compare against the same values.
    ''' </summary>
    Private Const cKnopf_Remove As String = "Entfernen"
    Private Const cKnopf_Commit As String = "Veroeffentlichen"
    Private Const cKnopf_Cancel As String = "Verwerfen"
    Private Const cKnopf_ShowImage As String = "Grafik"
    Private Const cKnopf_SaveImage As String = "Speichern"
    Private Const cKnopf_ShowLogs As String = "Protokoll"

#End Region 'Konstanten

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich!
        InitializeComponent()
    End Sub

#Region "Properties"

    ''' <summary>
    ''' Builds the add menu on first access after a reset, with one entry per phenogram type; item
    ''' ID = base + type ID. A type with ID_Phaenogrammtyp 3 gets item ID 2003, and Menu_Clicked
    ''' later subtracts 2000 to recover 3. A null type ID becomes 2000, which is not above the base
    ''' and matches no fixed ID, so clicking it does nothing.
    ''' </summary>
    <Browsable(False)>
    Private ReadOnly Property ContextMenu_Add As DXPopupMenu
        Get
            If _ContextMenu_Add Is Nothing Then
                _MenuHelferAdd.Verzeichnis_Leeren()
                _ContextMenu_Add = _MenuHelferAdd.MenueAnlegen(Me)
                Dim _tblT As DataRow() = ReferenzEditor.Arten_GetPhaenogrammTypen()
                Dim _ID_AppMenuItem As Integer
                For Each _dRowPhaeno As DataRow In _tblT
                    ' NZ maps a null type ID to 0, so the item ID falls back to exactly
                    ' cCMenu_Basis_Referenz.
                    _ID_AppMenuItem = cCMenu_Basis_Referenz + CType(NZ(_dRowPhaeno("ID_Phaenogrammtyp"), 0), Integer)
                    _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, _ID_AppMenuItem, CStr(NZ(_dRowPhaeno("Phaenogrammtyp"), "")),
                                                  Nothing, CStr(NZ(_dRowPhaeno("Phaenogrammtyp"), "")), AddressOf Menu_Clicked)
                Next _dRowPhaeno
            End If

            Return _ContextMenu_Add
        End Get
    End Property

    <Browsable(False)>
    Public Property ArtNode As clsArtNodeData
        Get
            Return _ArtNode
        End Get
        Set(value As clsArtNodeData)
            _ArtNode = value
            ' Dropping the cached add menu makes the next Add click rebuild it from
            ' ReferenzEditor.Arten_GetPhaenogrammTypen.
            _ContextMenu_Add = Nothing
        End Set
    End Property


    <Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' A Nothing value is ignored and the previous application object stays in place.
            If value Is Nothing Then Exit Property
            _App = value
            ' InitControl runs on every non-null assignment, but it does nothing until
            ' ReferenzEditor is also set.
            InitControl()
        End Set
    End Property

    <Browsable(False)>
    Public Property ReferenzEditor As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(value As clsReferenzEditor)
            If value Is Nothing Then Exit Property
            _RefEditor = value
            ' Same pattern as Application: whichever of the two properties is set last triggers
            ' the actual initialisation.
            InitControl()
        End Set
    End Property

#End Region

#Region "Methoden"

    ''' <summary>
    ''' Needs both _App and _RefEditor, because creating the buttons and menus reads resource images
    ''' from _App. When either is missing it returns without creating anything.
    ''' </summary>
    Public Sub InitControl()
        If _App Is Nothing Then Exit Sub
        If _RefEditor Is Nothing Then Exit Sub

        'Kopfschaltflächen
        Kopfschaltflaechen_Init()
        'Kontextmenu
        ContextMenu_Init()
    End Sub

    ''' <summary>
    ''' Adds the seven header buttons to Root with their icons and tooltips. Whether they are
    ''' enabled is decided separately, in RefreshButtonsIntern.
    ''' </summary>
    Private Sub Kopfschaltflaechen_Init()
        With _App.NetObjects.RessourcenFiles
            Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.List_Add), "Eintrag hinzufügen", cKnopf_Add)
            Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.List_Remove), "Ausgewählte Einträge entfernen", cKnopf_Remove)
            Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.Upload), "Änderungen veröffentlichen", cKnopf_Commit)
            Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.BackwardPlay), "Änderungen verwerfen", cKnopf_Cancel)
            Kopfschaltflaechen.Anlegen(Root, .GetMimeImage("jpg"), "Phänogramm anzeigen", cKnopf_ShowImage)
            Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.FileSave), "Phänogramm speichern", cKnopf_SaveImage)
            Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.Logfile), "Änderungsprotokoll anzeigen", cKnopf_ShowLogs)
        End With
    End Sub

    ''' <summary>
    ''' Attaches the list menu to the grid with edit and remove entries. Their Enabled state is
    ''' recalculated each time the menu opens, in GridGroupingEx_ContextMenuOeffnet.
    ''' </summary>
    Private Sub ContextMenu_Init()
        'Kontextmenü der Liste
        _ContextMenu_List = _MenuHelfer.MenueAnlegen(GridGroupingEx)
        'Liste
        _MenuHelfer.EintragAnlegen(_ContextMenu_List, cCMenu_EditData, "Eintrag bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Edit), "Eintrag bearbeiten...", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu_List, cCMenu_RemoveData, "Einträge entfernen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.List_Remove), "Ausgewählte Einträge entfernen", AddressOf Menu_Clicked)

        GridGroupingEx.ContextMenuDev = _ContextMenu_List
    End Sub

    ''' <summary>
    ''' Runs on every RefreshData call, so each setting here must tolerate being applied again. The
    ''' Contains check keeps ExcludeColumns from collecting duplicates.
    ''' </summary>
    Private Sub SetGridOptions()

        With GridGroupingEx
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .InternContextmenuOnHeaders_Enabled = True
            ' This column list matches the columns RefreshData hides with SpalteSichtbar, so they
            ' stay out of column selection as well as out of view.
            For Each _strIgnoreCol As String In _
                {"ID_Phaenogramm", "ID_Phaenogrammtyp", "ID_Sort", "Flag_Sync", "Flag_Deleted", "Zeitraum_Beginn", "Zeitraum_Ende"}
                If Not .ExcludeColumns.Contains(_strIgnoreCol) Then
                    .ExcludeColumns.Add(_strIgnoreCol)
                End If
            Next

            ' Multi-selection lets RemoveSelectedItems delete several rows in one pass.
            .MultiSelect = True
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            'Readonly true, wird in der Box bearbeitet
            .IsReadOnly = True
            'Styling der Liste
            .AllowUserResizeRows = False
            .AllowUserResizeColumns = True
            .ShowColumnHeaders = True
            .ShowRowHeaders = False
            .SortierenErlaubt = False
            .BildlaufWaagerecht = GridEx.eBildlauf.Auto
            .BildlaufSenkrecht = GridEx.eBildlauf.Auto
            ' Application returns the same object as _App, so the settings here come from the same
            ' source as the lines above.
            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont

            .SelectionBackColor = _App.System.SelectionColor
            .AlternatingRowColor = _App.System.AlternatingRowColor

        End With

    End Sub

    ''' <summary>
    ''' Returns False without touching the data when no editor is set, and True after loading. Any
    ''' load failure is rethrown wrapped in a new exception with the original as inner exception.
    ''' The Finally block runs on every exit, including the early False return, so EndUpdate, the
    ''' cursor reset and RefreshButtons always happen.
    ''' </summary>
    Public Function RefreshData() As Boolean

        Try

            If ReferenzEditor Is Nothing Then Return False

            SetGridOptions()

            With GridGroupingEx
                .AppTitle = _App.Version.AppTitle
                .RegistryName = cRegistryName

                ' BeginUpdate is matched by EndUpdate(True) in the Finally block, so the grid
                ' leaves update mode even when loading throws.
                .BeginUpdate()
                ' Binds only the first table of the DataSet that Arten_GetPhaenogrammData returns.
                .SetDataSource(ReferenzEditor.Arten_GetPhaenogrammData().Tables(0), False, True)

                ' IDs, flags and raw period values stay in the data source for later lookups but
                ' are hidden. EditSelectedItem, for example, reads ID_Phaenogrammtyp and
                ' ID_Phaenogramm from the selected row.
                .SpalteSichtbar("ID_Phaenogramm") = False
                .SpalteSichtbar("ID_Phaenogrammtyp") = False
                .SpalteSichtbar("ID_Sort") = False
                .SpalteSichtbar("Flag_Sync") = False
                .SpalteSichtbar("Flag_Deleted") = False
                .SpalteSichtbar("Zeitraum_Beginn") = False
                .SpalteSichtbar("Zeitraum_Ende") = False

                .SpalteUeberschrift("Phaenogrammtyp") = "Phänogrammtyp"
                .SpalteUeberschrift("Zeitraum_Beginn_Text") = "Beginn"
                .SpalteUeberschrift("Zeitraum_Ende_Text") = "Ende"
                .SpalteUeberschrift("Flag_Hauptzeit") = "Hauptzeit"
                .SpalteUeberschrift("Flag_Unsicher") = "Unsicher"
            End With
            ' Button states depend on ArtNode and editing rights, so they are recalculated after
            ' each load.
            RefreshButtonsIntern()

            Return True
        Catch ex As Exception
            ' The cursor is reset before rethrowing, so the wait cursor is not left behind while
            ' the exception travels up.
            Me.Cursor = Cursors.Default
            UseWaitCursor = False
            Throw New Exception("Die Phänogrammdaten konnten nicht erfolgreich geladen oder aktualisiert werden.", ex)
        Finally
            GridGroupingEx.EndUpdate(True)
            GridGroupingEx.Refresh()
            Me.Cursor = Cursors.Default
            UseWaitCursor = False

            RaiseEvent RefreshButtons()
        End Try

    End Function

    ''' <summary>
    ''' Enables all seven header buttons together or none of them. Disabling happens when there is
    ''' no ArtNode, when the species is Radiert, or when Arten_CanEdit refuses; Arten_CanEdit is
    ''' only asked after the first two checks pass.
    ''' </summary>
    Private Sub RefreshButtonsIntern()

        Dim _bEnable As Boolean = True

        If ArtNode Is Nothing Then
            _bEnable = False
        Else
            If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.Radiert Then _bEnable = False
            If _bEnable Then _bEnable = ReferenzEditor.Arten_CanEdit(ArtNode, False)
        End If

        With Root
            ' The panel title comes from the enum description of the Phaenogramm edit mode.
            .Text = clsEnums.GetEnumDescription(clsEnums.eReferenzArtEditMode.Phaenogramm)
        End With

        For Each _strButton As String In {cKnopf_Add, cKnopf_Remove, cKnopf_Commit, cKnopf_Cancel, cKnopf_ShowImage, cKnopf_SaveImage, cKnopf_ShowLogs}
            Kopfschaltflaechen.Freigeben(Root, _strButton, _bEnable)
        Next

    End Sub

    ''' <summary>
    ''' Reads the command ID from sTag when one is given, otherwise from the Tag of the clicked
    ''' DXMenuItem. A non-numeric value ends the call. Tags above the base go to EditData as a new
    ''' entry of that type; 1001 and 1002 go to edit and remove.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")

        Dim _tagValue As Object = Nothing
        If sTag.Trim() = "" Then
            Dim _menuItem = TryCast(sender, DXMenuItem)
            If _menuItem IsNot Nothing Then _tagValue = _menuItem.Tag
            If Not IsNumber(_tagValue) Then Exit Sub
        Else
            If Not IsNumber(sTag) Then Exit Sub
            _tagValue = sTag
        End If

        ' Processes pending window messages before the chosen action starts, which may open a
        ' modal dialog.
        System.Windows.Forms.Application.DoEvents()

        ' Example: tag 2005 becomes type 5, and EditData(5, 0) opens the editor for a new entry,
        ' because ID_Phaenogramm 0 is passed.
        If CType(_tagValue, Integer) > cCMenu_Basis_Referenz Then
            Dim _ID_Referenz As Integer = CType(_tagValue, Integer) - cCMenu_Basis_Referenz
            EditData(_ID_Referenz, 0)

        Else
            Select Case CType(_tagValue, Integer)
                Case cCMenu_EditData
                    EditSelectedItem()
                Case cCMenu_RemoveData
                    RemoveSelectedItems()
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Pass ID_Phaenogramm 0 for a new entry of the given type, or an existing ID with its type to
    ''' edit that entry. ArtNode must be set, since it is read without a null check. The grid
    ''' reloads only when the dialog returns OK.
    ''' </summary>
    Private Sub EditData(ID_Phaenogrammtyp As Integer, ID_Phaenogramm As Integer)
        If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.Radiert Then Exit Sub
        If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub

        ' The cached form is reused; every property it needs is assigned again below before it is
        ' shown.
        If _frmEdit Is Nothing Then _frmEdit = New frmEditReferenzPhaenogrammItem(_App)

        With _frmEdit
            .ReferenzEditor = ReferenzEditor
            .ArtNode = ArtNode
            .ID_Phaenogramm = ID_Phaenogramm
            .ID_PhaenogrammTyp = ID_Phaenogrammtyp

            If .ShowDialog(Me) = DialogResult.OK Then
                RefreshData()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Publishes the species' pending phenogram changes. When sync IDs exist, it asks for
    ''' confirmation and sends them in batches. When there are none, it offers to send the whole
    ''' phenogram again through Arten_SendPhaenogram. Only the batch path reloads the grid.
    ''' </summary>
    Private Sub CommitData()

        Dim _Liste As List(Of Integer)
        Dim _ListeKarte As New List(Of Integer)

        Try
            If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.Radiert Then Exit Sub
            If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub
            ' A negative ID_Art is the case the message calls a species not yet published, and
            ' publishing is refused then.
            If ArtNode.ID_Art < 0 Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Art noch nicht veröffentlicht", "Die Änderungen können erst veröffentlicht werden, wenn die betreffende Art veröffentlicht wurde.",
                                           _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' Selects tblArtenPhaenogramm as the editor's list table. The next line reads
            ' List_Table's table and key field names, so this call must come first.
            ReferenzEditor.Do_SetList(clsTables.eTables.tblArtenPhaenogramm, 0, 0)
            ' Collects the key values returned by DataBase_GetSyncIDValues for this species only,
            ' filtered by ID_Art.
            _Liste = ReferenzEditor.DataBase_GetSyncIDValues(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, "ID_Art=" & ArtNode.ID_Art)

            If _Liste.Count > 0 Then
                ' Any answer other than Yes, including closing the dialog, cancels without
                ' sending.
                If ShowTaskDialog2(_App.System.MainWindow, "MultiBaseCS",
                               "Änderungen veröffentlichen?", Standard.Components.clsGlobalFunctions.AKTaskDialogMainIcon.ThreeShields,
                               "Möchten Sie Ihre Änderungen jetzt veröffentlichen?",
                               Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No,
                               "", 150UI, "", Microsoft.Samples.TaskDialogIcon.Information) <> Standard.Components.clsGlobalFunctions.AKTaskDialogCommonButtons.Yes Then Exit Sub

                UseWaitCursor = True
                Cursor = Cursors.WaitCursor
                _App.BusyStart("ReferenzCommitData")
                ' A batch is sent as soon as it holds 51 keys, and also at the last key. Example:
                ' 120 keys are sent as 51, 51 and 18.
                For _ii As Integer = 0 To _Liste.Count - 1
                    'Daten hinzufügen
                    _ListeKarte.Add(_Liste(_ii))

                    If _ListeKarte.Count > 50 Or _ii = _Liste.Count - 1 Then
                        'Daten senden
                        ReferenzEditor.Do_SendData(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, _ListeKarte, False)
                        ' Clearing after each send keeps every batch independent, so no key is
                        ' sent twice.
                        _ListeKarte.Clear()
                    End If
                Next
                RefreshData()

            Else
                'Es gibt keine Änderungen in Datentabelle, die veröffentlicht werden sollen -> Phänogramm neu veröffentlichen?
                If clsTaskDialog.ZeigeMeldung(Nothing, "Phänogramm veröffentlichen?", "Möchten Sie das Phänogramm jetzt neu veröffentlichen?", _App.Version.AppTitle,
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub

                UseWaitCursor = True
                Cursor = Cursors.WaitCursor
                _App.BusyStart("ReferenzCommitData")

                ' This path sends the whole phenogram without a key list and does not call
                ' RefreshData.
                ReferenzEditor.Arten_SendPhaenogramm()
            End If

        Catch ex As Exception
            UseWaitCursor = False
            Cursor = Cursors.Default
            Throw New Exception("Die Änderungen konnten nicht erfolgreich veröffentlicht werden.", ex)
        Finally
            UseWaitCursor = False
            Cursor = Cursors.Default
            ' The same busy key as BusyStart is passed, so the matching busy state is ended on
            ' every exit.
            _App.BusyEnd("ReferenzCommitData")
        End Try
    End Sub

    ''' <summary>
    ''' Discards pending changes for the species. It uses the same guards and key collection as
    ''' CommitData, but asks first and calls Do_UpdateData for each batch. It reloads the grid even
    ''' when there were no keys.
    ''' </summary>
    Private Sub CancelData()

        Dim _Liste As List(Of Integer)
        Dim _ListeKarte As New List(Of Integer)

        Try
            If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.Radiert Then Exit Sub
            If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub
            If ArtNode.ID_Art < 0 Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Art noch nicht veröffentlicht", "Die Änderungen können erst zurückgesetzt werden, wenn die betreffende Art veröffentlicht wurde.",
                                           _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If clsTaskDialog.ZeigeMeldung(Nothing, "Änderungen zurücksetzen?", "Möchten Sie Ihre Änderungen wirklich zurücksetzen?", _App.Version.AppTitle,
                                       MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub

            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            _App.BusyStart("ReferenzCancelData")

            ' As in CommitData, List_Table must be switched before its names are read on the next
            ' line.
            ReferenzEditor.Do_SetList(clsTables.eTables.tblArtenPhaenogramm, 0, 0)
            'Liste Updates holen
            _Liste = ReferenzEditor.DataBase_GetSyncIDValues(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, "ID_Art=" & ArtNode.ID_Art)

            ' With an empty key list the loop body never runs, so no update call is made and only
            ' the refresh follows.
            For _ii As Integer = 0 To _Liste.Count - 1
                'Daten hinzufügen
                _ListeKarte.Add(_Liste(_ii))

                If _ListeKarte.Count > 50 Or _ii = _Liste.Count - 1 Then
                    'Daten senden
                    ReferenzEditor.Do_UpdateData(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, _ListeKarte, False)
                    _ListeKarte.Clear()
                End If
            Next
            RefreshData()


        Catch ex As Exception
            UseWaitCursor = False
            Cursor = Cursors.Default
            Throw New Exception("Das Verwerfen der Änderungen war nicht erfolgreich.", ex)
        Finally
            UseWaitCursor = False
            Cursor = Cursors.Default
            _App.BusyEnd("ReferenzCancelData")
        End Try
    End Sub

    ''' <summary>
    ''' Editing works only with exactly one selected row. Its type and ID are read from the first
    ''' selected value of the hidden ID columns.
    ''' </summary>
    Private Sub EditSelectedItem()
        If GridGroupingEx.AnzahlAusgewaehlt <> 1 Then Exit Sub
        If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.Radiert Then Exit Sub
        If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub

        EditData(CType(GridGroupingEx.AusgewaehlterWert(0, "ID_Phaenogrammtyp"), Integer), CType(GridGroupingEx.AusgewaehlterWert(0, "ID_Phaenogramm"), Integer))
    End Sub

    ''' <summary>
    ''' Asks for confirmation worded by the selection count; zero selected rows ends the call at
    ''' once. It then deletes each selected ID_Phaenogramm through Arten_Phaenogramm_Delete, skips
    ''' non-numeric values, and reloads once at the end.
    ''' </summary>
    Private Sub RemoveSelectedItems()
        If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.Radiert Then Exit Sub
        If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub

        Select Case GridGroupingEx.AnzahlAusgewaehlt
            Case 0
                Exit Sub
            Case 1
                If clsTaskDialog.ZeigeMeldung(Nothing, "Eintrag entfernen?", "Möchten Sie den ausgewählten Eintrag wirklich entfernen?", _App.Version.AppTitle,
                                              MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
            Case Else
                If clsTaskDialog.ZeigeMeldung(Nothing, "Einträge entfernen?", "Möchten Sie die ausgewählten Einträge wirklich entfernen?", _App.Version.AppTitle,
                                              MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
        End Select

        'Einträge löschen
        For Each _strID As String In GridGroupingEx.SelectedValuesList("ID_Phaenogramm")
            If Not IsNumber(_strID) Then Continue For
            ReferenzEditor.Arten_Phaenogramm_Delete(CType(_strID, Integer))
        Next _strID

        RefreshData()
    End Sub

    ''' <summary>
    ''' Asks the editor to generate the phenogram image and warns if it returns Nothing. The image
    ''' is shown in a modal frmEditImageItemsPosition with its functions disabled, then disposed.
    ''' </summary>
    Private Sub ShowImage()
        Dim _img As Image = ReferenzEditor.Arten_GetPhaenogramm()
        If _img Is Nothing Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Grafik nicht erzeugt", "Es konnte keine gültige Grafik erzeugt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' The window is sized from the image plus fixed margins: a 400 x 300 image gives a 408 x
        ' 369 form.
        Dim _fs = New Size(_img.Width + 8, _img.Height + 69)

        Using _frm As New frmEditImageItemsPosition()
            With _frm
                .Text = "Phänogramm"
                .DisableFunctions = True
                .Image = _img
                .Size = _fs
                .ShowDialog(Me)
            End With
        End Using
        _img.Dispose()
    End Sub

    ''' <summary>
    ''' Asks for a target path and remembers it. It then generates the image and writes it as the
    ''' chosen file. The suggested name drops spaces from the scientific name, so "Apis mellifera"
    ''' becomes Phaenogramm_Apismellifera.png.
    ''' </summary>
    Private Sub SaveImage()
        Dim _dlg As New SaveFileDialog()
        Dim _newFile As String = ""
        Dim _saveFile As String = "Phaenogramm_" & ArtNode.Art_Wissenschaftlich.Replace(" ", "") & ".png"

        With _dlg
            .Filter = "Portable Network Graphics-Dateien (*.png)|*.png"
            .FilterIndex = 1

            ' The full path of the last saved file is stored; only its directory is used as the
            ' starting folder.
            _newFile = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveImageFile", "")
            If _newFile <> "" Then
                Dim _Info As New IO.FileInfo(_newFile)
                _newFile = _Info.DirectoryName
            End If

            .InitialDirectory = _newFile
            .FileName = _saveFile
            .Title = "Phänogramm speichern"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.png"
            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            _newFile = .FileName
            If _newFile = "" Then Exit Sub
        End With

        ' The path is remembered before the image is generated, so it is kept even if generating
        ' or writing then fails.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveImageFile", _newFile)

        Using _img As Image = ReferenzEditor.Arten_GetPhaenogramm()
        If _img Is Nothing Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Grafik nicht erzeugt", "Es konnte keine gültige Grafik erzeugt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' An existing file is deleted first. If it still exists afterwards, the export stops with
        ' a warning instead of writing.
        If IO.File.Exists(_newFile) Then IO.File.Delete(_newFile)
        If IO.File.Exists(_newFile) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Phänogramm nicht exportiert", "Das Phänogramm konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        _img.Save(_newFile)

        ' Existence is checked after saving, and a missing file is reported as a failed export.
        If Not IO.File.Exists(_newFile) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Phänogramm nicht exportiert", "Das Phänogramm konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If
        End Using
    End Sub

    ''' <summary>
    ''' Needs an ArtNode. It fetches the change log of tblArtenPhaenogramm for the species' ID_Art
    ''' and passes it on through the ShowLogs event.
    ''' </summary>
    Private Sub ShowLogsIntern()
        If _ArtNode Is Nothing Then Exit Sub

        Dim _tbl As DataTable = ReferenzEditor.Server_GetLogData("tblArtenPhaenogramm", "ID_Phaenogramm",
                                                                 0, 0, 0, _ArtNode.ID_Art)
        RaiseEvent ShowLogs(_tbl, "Phänogramm", "Für diese Art sind noch keine Änderungen von Phänogrammdaten vorhanden.")
    End Sub

#End Region 'Methoden

#Region "Ereignis-Methoden"

    ''' <summary>
    ''' Maps the clicked header button to its action by its key. Add opens the lazily built type
    ''' menu at the mouse position, converted to this control's client coordinates.
    ''' </summary>
    Private Sub Root_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles Root.CustomButtonClick
        Select Case Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_Add
                ContextMenu_Add.ShowPopup(Me, PointToClient(MousePosition))

            Case cKnopf_Remove
                RemoveSelectedItems()

            Case cKnopf_Commit
                CommitData()

            Case cKnopf_Cancel
                CancelData()

            Case cKnopf_ShowImage
                ShowImage()

            Case cKnopf_SaveImage
                SaveImage()

            Case cKnopf_ShowLogs
                ShowLogsIntern()
        End Select
    End Sub

    ''' <summary>
    ''' Runs as the list menu opens. Edit is enabled for exactly one selected row and Remove for one
    ''' or more, and both only when the species is editable under the same rules as the header
    ''' buttons.
    ''' </summary>
    Private Sub GridGroupingEx_ContextMenuOeffnet(sender As Object, e As CancelEventArgs) Handles GridGroupingEx.ContextMenuOeffnet
        Dim _bEnable As Boolean = True

        If ArtNode Is Nothing Then
            _bEnable = False
        Else
            If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.Radiert Then _bEnable = False
            If _bEnable Then _bEnable = ReferenzEditor.Arten_CanEdit(ArtNode, False)
        End If

        'Zeilenmenü
        _MenuHelfer.Eintrag(cCMenu_EditData).Enabled = GridGroupingEx.AnzahlAusgewaehlt = 1 And _bEnable
        _MenuHelfer.Eintrag(cCMenu_RemoveData).Enabled = GridGroupingEx.AnzahlAusgewaehlt > 0 And _bEnable
    End Sub

    ''' <summary>
    ''' A double-click on any cell edits the current selection; the button, cell position and value
    ''' arguments are not used.
    ''' </summary>
    Private Sub GridGroupingEx_CellDoubleClick(Button As Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingEx.CellDoubleClick
        EditSelectedItem()
    End Sub

    ''' <summary>
    ''' Rows whose Flag_Sync is false or null get red text, since NZ turns null into 0 and 0 into
    ''' False. Word wrap is turned off for every data cell.
    ''' </summary>
    Private Sub GridGroupingEx_ZelleFormatieren(e As ZellFormatEventArgs) Handles GridGroupingEx.ZelleFormatieren
        If e.IstZeilenkopf Then Exit Sub

        If Not CType(NZ(e.Wert("Flag_Sync"), 0), Boolean) Then e.Textfarbe = Color.Red
        e.Umbrechen = False
    End Sub

    ''' <summary>
    ''' Disposes the cached edit form together with this control; the null-conditional call covers
    ''' the case where no edit was ever opened.
    ''' </summary>
    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
        _frmEdit?.Dispose()
    End Sub

#End Region 'Ereignis-Methoden
End Class
End Namespace
