' A DevExpress user control that lists, adds, edits, hides, removes, publishes and discards the
' detail values of one Art for one Bundesland and one detail group, doing all data access through
' a clsReferenzEditor. Once both Application and ReferenzEditor are set, InitControl adds the
' group's header buttons and the grid's context menu. RefreshData loads the grid and then sets
' which buttons are enabled. Header buttons and menu entries are routed through
' Root_CustomButtonClick or Menu_Clicked to the action routines, which apply one shared editing
' rule, write through the editor and reload with RefreshData. The add menu is built lazily from
' the group's detail field definitions and is discarded whenever one of its inputs changes, while
' the ShowLogs and RefreshButtons events let the host show the change log and update its own
' buttons.
Imports DevExpress
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraLayout

Imports Microsoft.Samples

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Tables.clsTables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles


Namespace DevEx

''' <summary>
''' Holds state for a single Art node, Bundesland and detail group at a time; ArtNode, ID_Bundesland
''' and ID_ArtenDetailGruppe decide what RefreshData loads and what the action routines write, so
''' they should be set before RefreshData is called.
''' </summary>
Public Class ctlReferenzEditArtSteckbriefDetails
#Region "Declarations"
    ' 1. Deklarationen Klasse
    Private Const cRegistryName As String = "Forms.ctlReferenzEditArtSteckbriefDetails"
    ''' <summary>
    ''' Set through Application; RefreshData, the dialogs and the commit and cancel routines read it
    ''' without a null check, so it must be assigned before any of them runs.
    ''' </summary>
    Private _App As clsApplication

    ''' <summary>
    ''' Every read, store, delete, visibility change, commit and cancel in this control goes through
    ''' this editor.
    ''' </summary>
    Private _RefEditor As clsReferenzEditor = Nothing
    ''' <summary>
    ''' Its ID_Art and ID_TaxaStatus feed every permission check; RefreshButtonsIntern and the grid
    ''' menu handler treat Nothing as not editable.
    ''' </summary>
    Private _ArtNode As clsArtNodeData = Nothing

    ''' <summary>
    ''' Defaults to detail group 1 and Brandenburg until the host assigns other values through the
    ''' properties, which also discard the cached add menu.
    ''' </summary>
    Private _ID_ArtenDetailGruppe As Integer = 1
    Private _ID_Bundesland As eBundeslaender = eBundeslaender.Brandenburg


    ''' <summary>
    ''' Two helpers: _MenuHelfer builds the fixed grid menu and is used by ContextMenuOeffnet to
    ''' look entries up by ID, and _MenuHelferAdd builds the add menu from the field definitions.
    ''' </summary>
    Private ReadOnly _MenuHelfer As New clsContextMenu
    Private ReadOnly _MenuHelferAdd As New clsContextMenu
    Private _ContextMenu_List As DXPopupMenu = Nothing
    ''' <summary>
    ''' Nothing means the add menu must be rebuilt; the ContextMenu_Add property fills it on demand.
    ''' </summary>
    Private _ContextMenu_Add As DXPopupMenu = Nothing

    ' !!! 3. Enumerationen / Ereignisse / Schnittstellen
    Public Event ShowLogs(ByVal Logs As DataTable, ByVal Heading As String, ByVal NoDataText As String)
    ''' <summary>
    ''' Raised from RefreshData's Finally block, so it fires after every refresh attempt, including
    ''' failures and the early return when no editor is set.
    ''' </summary>
    Public Event RefreshButtons()

    ''' <summary>
    ''' Fixed grid-menu IDs. Menu_Clicked treats any tag above cCMenu_Basis_Referenz as an add
    ''' entry, so these IDs must stay at or below 2000.
    ''' </summary>
    Private Const cCMenu_EditDetail As Integer = 1001
    Private Const cCMenu_RemoveDetails As Integer = 1002
    Private Const cCMenu_Visible_On As Integer = 1003
    Private Const cCMenu_Visible_Off As Integer = 1004

    ''' <summary>
    ''' Add-menu entries use 2000 + ID_Referenz. For example, ID_Referenz 7 becomes 2007, and
    ''' Menu_Clicked gets 7 back by subtracting 2000. A missing or zero ID_Referenz yields 2000,
    ''' which is not above the base and matches no fixed ID, so that entry does nothing.
    ''' </summary>
    Private Const cCMenu_Basis_Referenz As Integer = 2000

    ''' <summary>
    ''' These keys are passed to Kopfschaltflaechen.Anlegen and compared against KennungVon in
    ''' Root_CustomButtonClick, so both sides stay in step through these constants.
    ''' </summary>
    Private Const cKnopf_Add As String = "Hinzufuegen"
    Private Const cKnopf_Remove As String = "Entfernen"

    Private Const cKnopf_Commit As String = "Veroeffentlichen"
    Private Const cKnopf_Cancel As String = "Verwerfen"
    Private Const cKnopf_ShowLogs As String = "Protokoll"

#End Region

#Region "Properties and Methods"
    ' 1. Konstruktoren / Destructor
    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ' 3. Properties
    <ComponentModel.Browsable(False)>
    Private ReadOnly Property ContextMenu_Add() As DXPopupMenu
        Get
            ' Lazy build: the menu is created on the first Add click after construction, or after
            ' any setter has reset it to Nothing, so it reflects the current Bundesland and detail
            ' group.
            If _ContextMenu_Add Is Nothing Then
                _MenuHelferAdd.Verzeichnis_Leeren()
                _ContextMenu_Add = _MenuHelferAdd.MenueAnlegen(Me)

                ' Each row is one detail field definition for the current Bundesland and group;
                ' its ID_Referenz, ArtenDetailTyp and Flag_MultiValue columns shape the menu
                ' entry.
                Dim aTable As DataRow() = ReferenzEditor.Arten_GetDetailFields(Me.ID_Bundesland, _ID_ArtenDetailGruppe)
                Dim ID_Menu As Integer

                For Each aRow As DataRow In aTable
                    ID_Menu = cCMenu_Basis_Referenz + CInt(NZ(aRow.Item("ID_Referenz"), 0))

                    ' Only the caption differs for multi-value fields; the actual selection mode
                    ' is set later in EditDetail from the same Flag_MultiValue column.
                    If CBool(NZ(aRow.Item("Flag_MultiValue"), 0)) Then
                        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, ID_Menu, CStr(NZ(aRow.Item("ArtenDetailTyp"), "")) & " (Mehrfachauswahl)", Nothing, CStr(NZ(aRow.Item("ArtenDetailTyp"), "")), AddressOf Menu_Clicked)
                    Else
                        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, ID_Menu, CStr(NZ(aRow.Item("ArtenDetailTyp"), "")), Nothing, CStr(NZ(aRow.Item("ArtenDetailTyp"), "")), AddressOf Menu_Clicked)
                    End If
                Next
            End If
            Return _ContextMenu_Add
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public Property ID_ArtenDetailGruppe() As Integer
        Get
            Return _ID_ArtenDetailGruppe
        End Get
        Set(value As Integer)
            ' Changing the group discards the cached add menu but does not reload the grid, so
            ' RefreshData must be called afterwards.
            _ID_ArtenDetailGruppe = value
            _ContextMenu_Add = Nothing
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property ID_Bundesland() As eBundeslaender
        Get
            Return _ID_Bundesland
        End Get
        Set(value As eBundeslaender)
            ' The group caption with the Bundesland name is only updated by RefreshButtonsIntern,
            ' so it too waits for the next RefreshData.
            _ID_Bundesland = value
            _ContextMenu_Add = Nothing
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property ArtNode() As clsArtNodeData
        Get
            Return _ArtNode
        End Get
        Set(value As clsArtNodeData)
            ' Assigning a new node does not re-enable the buttons; RefreshButtonsIntern picks up
            ' the new node on the next RefreshData.
            _ArtNode = value
            _ContextMenu_Add = Nothing
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(Val As clsApplication)
            ' Nothing is ignored, so once the application has been set it cannot be cleared
            ' through this property.
            If Val Is Nothing Then
                Exit Property
            End If
            _App = Val
            _ContextMenu_Add = Nothing
            InitControl()
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property ReferenzEditor() As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(Val As clsReferenzEditor)
            If Val Is Nothing Then
                Exit Property
            End If
            _RefEditor = Val
            _ContextMenu_Add = Nothing
            InitControl()
        End Set
    End Property
    ''' <summary>
    ''' Both guards make setup independent of assignment order: whichever of Application and
    ''' ReferenzEditor is set last triggers it, and every later non-null assignment of either one
    ''' runs it again.
    ''' </summary>
    Public Sub InitControl()
        If _App Is Nothing Then
            Exit Sub
        End If
        If _RefEditor Is Nothing Then
            Exit Sub
        End If

        ' Header buttons come first, then the grid menu; neither step loads data, which only
        ' RefreshData does.
        Kopfschaltflaechen_Init()
        ContextMenu_Init()
    End Sub
    Private Sub Kopfschaltflaechen_Init()
        With _App.NetObjects.RessourcenFiles
            ' Buttons are added to Root under their key constants; RefreshButtonsIntern enables
            ' them and Root_CustomButtonClick dispatches on the same keys.
            Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.Incident_Add_16), "Detail hinzufügen", cKnopf_Add)
            Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.Delete), "Ausgewählte Details entfernen", cKnopf_Remove)

            Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.Commit_16), "Änderungen veröffentlichen", cKnopf_Commit)
            Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.Cancel), "Änderungen verwerfen", cKnopf_Cancel)
            Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.Change_Log_16), "Änderungsprotokoll anzeigen", cKnopf_ShowLogs)
        End With
    End Sub
    Private Sub ContextMenu_Init()
        With _App.NetObjects.RessourcenFiles
            _ContextMenu_List = _MenuHelfer.MenueAnlegen(Me.GridGroupingEx)
            _MenuHelfer.EintragAnlegen(_ContextMenu_List, cCMenu_EditDetail, "Eintrag bearbeiten", .GetImage(eIcons16.Edit_16), "Eintrag bearbeiten...", AddressOf Menu_Clicked)
            _MenuHelfer.EintragAnlegen(_ContextMenu_List, cCMenu_RemoveDetails, "Einträge entfernen", .GetImage(eIcons16.Delete), "Ausgewählte Einträge entfernen", AddressOf Menu_Clicked)
            _MenuHelfer.TrennerSetzen(0)
            _MenuHelfer.EintragAnlegen(_ContextMenu_List, cCMenu_Visible_On, "Sichtbarkeit einschalten", .GetImage(eIcons16.Checkmark_16), "Sichtbarkeit einschalten", AddressOf Menu_Clicked)
            _MenuHelfer.EintragAnlegen(_ContextMenu_List, cCMenu_Visible_Off, "Sichtbarkeit ausschalten", .GetImage(eIcons16.Inactive_16), "Sichtbarkeit ausschalten", AddressOf Menu_Clicked)
        End With

        ' Attaching the menu to the grid lets ContextMenuOeffnet adjust which entries are enabled
        ' each time the menu opens.
        GridGroupingEx.ContextMenuDev = _ContextMenu_List
    End Sub

    ''' <summary>
    ''' Runs on every RefreshData, so changed settings in _App take effect on reload; the exclusion
    ''' list only adds missing names, so repeated calls do not make it grow.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingEx
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .InternContextmenuOnHeaders_Enabled = True
            For Each sCol As String In {"ID_ArtenDetails", "ID_Referenz", "Flag_Sync", "Flag_Deleted"}
                If Not .ExcludeColumns.Contains(sCol) Then .ExcludeColumns.Add(sCol)
            Next
            .MultiSelect = True

            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

            ' The grid is read-only and unsorted; every change goes through the dialogs opened
            ' from the menus or by a double click.
            .IsReadOnly = True
            .AllowUserResizeRows = False
            .AllowUserResizeColumns = True
            .ShowColumnHeaders = True
            .ShowRowHeaders = False
            .SortierenErlaubt = False

            .BildlaufWaagerecht = GridEx.eBildlauf.Nie
            .BildlaufSenkrecht = GridEx.eBildlauf.Nie

            ' Reads through the Application property, which returns the same _App.
            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont

            .SelectionBackColor = _App.System.SelectionColor
            .AlternatingRowColor = _App.System.AlternatingRowColor
        End With
    End Sub
    Public Function RefreshData() As Boolean
        Try
            ' Returning here still runs the Finally block, so EndUpdate, the cursor reset and the
            ' RefreshButtons event happen without a preceding BeginUpdate.
            If Me.ReferenzEditor Is Nothing Then Return False

            SetGridOptions()

            With Me.GridGroupingEx
                .AppTitle = _App.Version.AppTitle
                .RegistryName = cRegistryName
                ' BeginUpdate is paired with EndUpdate(True) in Finally, which runs on success and
                ' on failure.
                .BeginUpdate()
                ' Binds the first table of the DataSet for the current Bundesland and group; the
                ' columns hidden and relabelled below are expected in it.
                .SetDataSource(Me.ReferenzEditor.Arten_GetDetails(Me.ID_Bundesland, _ID_ArtenDetailGruppe).Tables(0), False, True)

                ' Key and flag columns are hidden but stay in the data: EditSelectedItem reads
                ' ID_Referenz and ID_ArtenDetails from them, and ZelleFormatieren reads Flag_Sync.
                .SpalteSichtbar("ID_ArtenDetails") = False
                .SpalteSichtbar("ID_Referenz") = False
                .SpalteSichtbar("Flag_Sync") = False
                .SpalteSichtbar("Flag_Deleted") = False

                .SpalteUeberschrift("ArtenDetailTyp") = "Zusatzfeld"
                .SpalteUeberschrift("Wert_Text") = "Wert"
                .SpalteUeberschrift("Flag_Visible") = "Sichtbar"
            End With

            ' Runs only when loading succeeded; on an exception the buttons keep their previous
            ' enabled state.
            RefreshButtonsIntern()

            Return True
        Catch ex As Exception
            ' The cursor is reset before rethrowing; the wrapper keeps the original exception as
            ' its inner exception.
            Me.Cursor = Cursors.Default
            UseWaitCursor = False
            Throw New Exception("Die Artensteckbriefdetails konnten nicht erfolgreich geladen oder aktualisiert werden.", ex)
        Finally
            GridGroupingEx.EndUpdate(True)
            GridGroupingEx.Refresh()
            Me.Cursor = Cursors.Default
            UseWaitCursor = False

            RaiseEvent RefreshButtons()
        End Try
    End Function
    ' 4. Funktionen
    Private Sub RefreshButtonsIntern()
        ' The editing rule shared with ContextMenuOeffnet and the action routines: a node must
        ' exist, must not be UngueltigeArt, and must pass Arten_CanEdit and
        ' Arten_CanEditBundesland, with each check run only if the previous one passed.
        Dim bEnabled As Boolean = True
        If ArtNode Is Nothing Then
            bEnabled = False
        Else
            If ArtNode.ID_TaxaStatus = eTaxaStatus.UngueltigeArt Then bEnabled = False
            If bEnabled Then bEnabled = ReferenzEditor.Arten_CanEdit(ArtNode, False)
            If bEnabled Then bEnabled = ReferenzEditor.Arten_CanEditBundesland(Me.ID_Bundesland)
        End If

        Dim aGroup As LayoutControlGroup = Me.Root
        ' The caption is the ArtDetails enum description followed by the Bundesland name in
        ' brackets; ShowLogsIntern reuses it as the log heading.
        aGroup.Text = clsEnums.GetEnumDescription(eReferenzArtEditMode.ArtDetails) & " (" & GetBundeslandName(_ID_Bundesland) & ")"

        ' All five buttons share one flag, so the log button is also disabled when the node is not
        ' editable.
        For Each sKnopf As String In {cKnopf_Add, cKnopf_Remove, cKnopf_Commit, cKnopf_Cancel, cKnopf_ShowLogs}
            Kopfschaltflaechen.Freigeben(aGroup, sKnopf, bEnabled)
        Next
    End Sub
    ''' <summary>
    ''' Shared click handler for both menus. A non-blank sTag takes precedence; otherwise the
    ''' clicked DXMenuItem's Tag is used, and a tag that is not numeric ends the call silently.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")
        Dim aMnuItem As DXMenuItem
        Dim sTag2 As Object = Nothing

        '-> Tag ermitteln
        If sTag.Trim = "" Then
            aMnuItem = TryCast(sender, DXMenuItem)
            If aMnuItem IsNot Nothing Then sTag2 = aMnuItem.Tag

            If IsNumber(sTag2) = False Then Exit Sub
        Else
            If IsNumber(sTag) = False Then Exit Sub
            sTag2 = sTag
        End If

        ' Fully qualified because inside this class the name Application resolves to the control's
        ' own property; DoEvents lets pending window messages be handled before a dialog may open.
        System.Windows.Forms.Application.DoEvents()

        ' Tags above 2000 come from the add menu and open an empty editor for that reference;
        ' lower tags are the fixed grid-menu IDs.
        If CInt(sTag2) > cCMenu_Basis_Referenz Then
            EditDetail(CInt(sTag2) - cCMenu_Basis_Referenz)
            Exit Sub
        End If

        Select Case CInt(sTag2)
            Case cCMenu_EditDetail
                EditSelectedItem()

            Case cCMenu_RemoveDetails
                RemoveSelectedItems()

            Case cCMenu_Visible_Off
                SetVisibleSelectedItems(False)

            Case cCMenu_Visible_On
                SetVisibleSelectedItems(True)

        End Select


    End Sub

    ''' <summary>
    ''' Opens the editor that matches the field's ID_ValueTyp, stores the result with
    ''' Arten_Detail_Store and reloads. The add menu calls it with ID_ArtenDetails 0 and an empty
    ''' Wert; EditSelectedItem passes the selected row's ID and text.
    ''' </summary>
    Private Sub EditDetail(ID_Referenz As Integer, Optional ID_ArtenDetails As Integer = 0, Optional Wert As String = "")
        If ArtNode.ID_TaxaStatus = eTaxaStatus.UngueltigeArt Then Exit Sub
        If ReferenzEditor.Arten_CanEdit(ArtNode, False) = False Then Exit Sub
        If ReferenzEditor.Arten_CanEditBundesland(Me.ID_Bundesland) = False Then Exit Sub

        ' An unknown ID_Referenz ends the call without a reload.
        Dim aRow As DataRow = ReferenzEditor.Arten_GetDetailField(ID_Referenz)
        If aRow Is Nothing Then Exit Sub

        ' Types 1 to 5 are handled; any other value opens no dialog but still reaches RefreshData.
        Select Case CInt(NZ(aRow.Item("ID_ValueTyp"), 0))
            Case 1 'Ja/Nein
                ' Yes/No: an empty value preselects Nein. Only a choice of Ja, compared trimmed
                ' and in lower case, stores 1; any other result stores 0.
                If Wert.Trim = "" Then Wert = "Nein"

                Using aForm As New frmInput
                    With aForm
                        .InputType = frmInput.eInputType.List
                        .Title = _App.Version.AppTitle
                        .HeaderText = CStr(NZ(aRow.Item("ArtenDetailTyp"), ""))
                        .IsHeaderVisible = True

                        .AddItem("Ja", "Ja")
                        .AddItem("Nein", "Nein")
                        .Value = Wert
                        ' Cancelling any of these dialogs exits here; Using still disposes the
                        ' form, and RefreshData is skipped.
                        If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

                        Select Case CStr(.Value).Trim.ToLower
                            Case "ja"
                                ReferenzEditor.Arten_Detail_Store(ID_ArtenDetails, ID_Referenz, ID_Bundesland, "1")
                            Case Else
                                ReferenzEditor.Arten_Detail_Store(ID_ArtenDetails, ID_Referenz, ID_Bundesland, "0")
                        End Select
                    End With
                End Using
            Case 2 'Int
                ' Int: a non-numeric current value is cleared so the input starts empty, and a
                ' non-numeric entry is dropped without storing.
                If IsNumber(Wert) = False Then Wert = ""

                Using aForm As New frmInput
                    With aForm
                        .Title = _App.Version.AppTitle
                        .HeaderText = CStr(NZ(aRow.Item("ArtenDetailTyp"), ""))
                        .IsHeaderVisible = True
                        .Value = Wert
                        If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                        If IsNumber(.Value) = False Then Exit Sub
                        ReferenzEditor.Arten_Detail_Store(ID_ArtenDetails, ID_Referenz, ID_Bundesland, CStr(.Value))
                    End With
                End Using

            ' Types 3 and 4 share a 450 by 300 text dialog with the HTML editor enabled; the
            ' entered value is stored as it is.
            Case 3, 4 'Text
                Using aInput As New frmInputExt(CStr(NZ(aRow.Item("ArtenDetailTyp"), "")), "", "")
                    With aInput
                        .Height = 300
                        .Width = 450
                        .Value = Wert
                        .EnableHTMLEditor = True
                        If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

                        ReferenzEditor.Arten_Detail_Store(ID_ArtenDetails, ID_Referenz, ID_Bundesland, .Value)
                    End With
                End Using

            Case 5 'ReferenzTabelle
                ' Reference table: the user picks from Arten_GetDetailReferenzValuesDataTable,
                ' with only the Referenz column shown and ID_ArtenDetailReferenz as the index
                ' column.
                If IsNumber(Wert) = False Then Wert = ""

                Using aForm As New frmListSearch("", "")
                    _App.NetObjects.Functions.SetStyle_ListSearch(aForm, _App)
                    With aForm
                        .Datatable = ReferenzEditor.Arten_GetDetailReferenzValuesDataTable(Me.ID_Bundesland, ID_Referenz)
                        .HeaderTitle = "Wert hinzufügen"
                        .Text = _App.Version.AppTitle

                        .VisibleColumns.Clear()
                        .VisibleColumns.Add("Referenz")
                        .IndexColumn = "ID_ArtenDetailReferenz"
                        .ShowIndexColumn = False

                        If CBool(NZ(aRow.Item("Flag_MultiValue"), 0)) Then
                            .MultiSelect = True
                        Else
                            .MultiSelect = False
                        End If

                        If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

                        Dim sValue As String
                        ' Each selected value is stored with its own call, all using the same
                        ' ID_ArtenDetails; picking three values makes three Arten_Detail_Store
                        ' calls, and confirming with nothing selected stores nothing.
                        For Each sValue In .SelectedValues
                            ReferenzEditor.Arten_Detail_Store(ID_ArtenDetails, ID_Referenz, ID_Bundesland, sValue)
                        Next

                    End With
                End Using

        End Select

        ' A single reload after all store calls brings the grid and buttons up to date.
        RefreshData()
    End Sub
    ''' <summary>
    ''' Needs at least one selected row and the editing rule. IDs come from the hidden
    ''' ID_ArtenDetails column, non-numeric ones are skipped, and each row gets its own
    ''' Arten_Detail_SetVisible call before one reload.
    ''' </summary>
    Private Sub SetVisibleSelectedItems(NewValue As Boolean)
        If Me.GridGroupingEx.AnzahlAusgewaehlt < 1 Then Exit Sub
        If ArtNode.ID_TaxaStatus = eTaxaStatus.UngueltigeArt Then Exit Sub
        If ReferenzEditor.Arten_CanEdit(ArtNode, False) = False Then Exit Sub
        If ReferenzEditor.Arten_CanEditBundesland(Me.ID_Bundesland) = False Then Exit Sub

        For Each sValue As String In Me.GridGroupingEx.SelectedValuesList("ID_ArtenDetails")
            If IsNumber(sValue) = False Then Continue For
            ReferenzEditor.Arten_Detail_SetVisible(CInt(sValue), NewValue)
        Next

        RefreshData()
    End Sub

    Private Sub EditSelectedItem()
        ' Only exactly one selected row can be edited; its values are read from the first selected
        ' row, including the hidden ID columns.
        If Me.GridGroupingEx.AnzahlAusgewaehlt <> 1 Then Exit Sub
        If ArtNode Is Nothing OrElse ArtNode.ID_TaxaStatus = eTaxaStatus.UngueltigeArt Then Exit Sub
        If ReferenzEditor.Arten_CanEdit(ArtNode, False) = False Then Exit Sub
        If ReferenzEditor.Arten_CanEditBundesland(Me.ID_Bundesland) = False Then Exit Sub

        EditDetail(CInt(Me.GridGroupingEx.AusgewaehlterWert(0, "ID_Referenz")),
                   CInt(Me.GridGroupingEx.AusgewaehlterWert(0, "ID_ArtenDetails")),
                   CStr(Me.GridGroupingEx.AusgewaehlterWert(0, "Wert_Text")))

    End Sub
    Private Sub RemoveSelectedItems()
        If ArtNode.ID_TaxaStatus = eTaxaStatus.UngueltigeArt Then Exit Sub
        If ReferenzEditor.Arten_CanEdit(ArtNode, False) = False Then Exit Sub
        If ReferenzEditor.Arten_CanEditBundesland(Me.ID_Bundesland) = False Then Exit Sub

        ' No selection ends silently; one row and several rows get singular and plural
        ' confirmation texts, and only Yes continues.
        Select Case Me.GridGroupingEx.AnzahlAusgewaehlt
            Case 0
                Exit Sub
            Case 1
                If clsTaskDialog.ZeigeMeldung(Nothing, "Eintrag entfernen?", "Möchten Sie den ausgewählten Eintrag wirklich entfernen?", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then Exit Sub
            Case Else
                If clsTaskDialog.ZeigeMeldung(Nothing, "Einträge entfernen?", "Möchten Sie die ausgewählten Einträge wirklich entfernen?", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        End Select


        ' Deletes one ID at a time, skipping non-numeric values, then reloads once.
        For Each sValue As String In Me.GridGroupingEx.SelectedValuesList("ID_ArtenDetails")
            If IsNumber(sValue) = False Then Continue For
            ReferenzEditor.Arten_Detail_Delete(CInt(sValue))
        Next

        RefreshData()
    End Sub


    ''' <summary>
    ''' Publishes the pending changes for this node, Bundesland and group: after the editing rule
    ''' and a confirmation, it collects sync IDs, sends them in batches with Do_SendData, then
    ''' reloads.
    ''' </summary>
    Private Sub CommitData()
        Dim IDValues As List(Of Integer)
        Dim IDValuesPart As New List(Of Integer)

        Try
            If ArtNode.ID_TaxaStatus = eTaxaStatus.UngueltigeArt Then Exit Sub
            If ReferenzEditor.Arten_CanEdit(ArtNode, False) = False Then Exit Sub
            If ReferenzEditor.Arten_CanEditBundesland(Me.ID_Bundesland) = False Then Exit Sub

            ' A negative ID_Art is treated as an Art that is not yet published, and committing is
            ' refused with a message.
            If ArtNode.ID_Art < 0 Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Art noch nicht veröffentlicht", "Die Änderungen können erst veröffentlicht werden, wenn die betreffende Art veröffentlicht wurde.", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If ShowTaskDialog2(_App.System.MainWindow, "MultiBaseCS", "Änderungen veröffentlichen?", AKTaskDialogMainIcon.UserDefined, "Möchten Sie Ihre Änderungen jetzt veröffentlichen?", TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No, "", 150UI, "", TaskDialogIcon.Information) <> AKTaskDialogCommonButtons.Yes Then Exit Sub

            ' The wait cursor and BusyStart are undone in Finally under the same key. Finally also
            ' runs on the earlier Exit Sub lines, so BusyEnd is called there as well.
            UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            _App.BusyStart("ReferenzCommitData")


            ' Do_SetList is called with tblArtenDetails before List_Table's TableName and
            ' KeyFieldName are read for the query and the send calls.
            ReferenzEditor.Do_SetList(eTables.tblArtenDetails, 0, 0)
            ' The filter limits IDs to this ID_Art, the numeric Bundesland value and the detail
            ' types of the current group; for example, ID_Art 42 and group 1 give ID_Art=42 AND
            ' ID_Bundesland=… AND ID_Referenz IN (… WHERE ID_ArtenDetailGruppe=1).
            IDValues = ReferenzEditor.DataBase_GetSyncIDValues(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, "ID_Art=" & ArtNode.ID_Art & " AND ID_Bundesland=" & CInt(ID_Bundesland) & " AND ID_Referenz IN (SELECT ID_Referenz FROM tblArtenDetailTyp WHERE ID_ArtenDetailGruppe=" & ID_ArtenDetailGruppe & ")")

            ' A batch is sent once it holds more than 50 IDs (that is, 51) or at the last ID, so
            ' 120 IDs go out as 51, 51 and 18. An empty list sends nothing and only reloads.
            For li = 0 To IDValues.Count - 1
                IDValuesPart.Add(IDValues(li))

                If IDValuesPart.Count > 50 Or li = IDValues.Count - 1 Then
                    ReferenzEditor.Do_SendData(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, IDValuesPart, False)
                    IDValuesPart.Clear()
                End If
            Next

            RefreshData()
        Catch ex As Exception
            UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Throw New Exception("Die Änderungen konnten nicht erfolgreich veröffentlicht werden.", ex)
        Finally
            UseWaitCursor = False
            Me.Cursor = Cursors.Default
            _App.BusyEnd("ReferenzCommitData")
        End Try

    End Sub
    ''' <summary>
    ''' Mirrors CommitData with the same checks, filter and batching, but passes each batch to
    ''' Do_UpdateData and uses its own busy key.
    ''' </summary>
    Private Sub CancelData()
        Dim IDValues As List(Of Integer)
        Dim IDValuesPart As New List(Of Integer)

        Try
            If ArtNode.ID_TaxaStatus = eTaxaStatus.UngueltigeArt Then Exit Sub
            If ReferenzEditor.Arten_CanEdit(ArtNode, False) = False Then Exit Sub
            If ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland) = False Then Exit Sub

            If ArtNode.ID_Art < 0 Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Art noch nicht veröffentlicht", "Die Änderungen können erst zurückgesetzt werden, wenn die betreffende Art veröffentlicht wurde.", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If clsTaskDialog.ZeigeMeldung(Nothing, "Änderungen zurücksetzen?", "Möchten Sie Ihre Änderungen wirklich zurücksetzen?", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then Exit Sub

            UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            _App.BusyStart("ReferenzCancelData")


            ReferenzEditor.Do_SetList(eTables.tblArtenDetails, 0, 0)
            IDValues = ReferenzEditor.DataBase_GetSyncIDValues(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, "ID_Art=" & ArtNode.ID_Art & " AND ID_Bundesland=" & CInt(ID_Bundesland) & " AND ID_Referenz IN (SELECT ID_Referenz FROM tblArtenDetailTyp WHERE ID_ArtenDetailGruppe=" & ID_ArtenDetailGruppe & ")")

            For li = 0 To IDValues.Count - 1
                IDValuesPart.Add(IDValues(li))

                If IDValuesPart.Count > 50 Or li = IDValues.Count - 1 Then
                    ReferenzEditor.Do_UpdateData(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, IDValuesPart, False)
                    IDValuesPart.Clear()
                End If
            Next

            RefreshData()
        Catch ex As Exception
            UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Throw New Exception("Das Verwerfen der Änderungen war nicht erfolgreich.", ex)
        Finally
            UseWaitCursor = False
            Me.Cursor = Cursors.Default
            _App.BusyEnd("ReferenzCancelData")
        End Try
    End Sub
    ''' <summary>
    ''' Dispatches header buttons by key; Add opens the lazily built add menu at the mouse position
    ''' converted to this control's coordinates.
    ''' </summary>
    Private Sub Root_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles Root.CustomButtonClick
        Select Case Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_Add
                ContextMenu_Add.ShowPopup(Me, Me.PointToClient(MousePosition))
                Exit Sub

            Case cKnopf_Remove
                RemoveSelectedItems()
                Exit Sub

            Case cKnopf_Commit
                CommitData()
                Exit Sub

            Case cKnopf_Cancel
                CancelData()
                Exit Sub

            Case cKnopf_ShowLogs
                ShowLogsIntern()
                Exit Sub

        End Select

    End Sub
    ''' <summary>
    ''' Loads the log for this ID_Art, Bundesland and group, then passes it to the host through
    ''' ShowLogs with the group caption as heading and a fallback text for an empty log.
    ''' </summary>
    Private Sub ShowLogsIntern()
        Dim aTable As DataTable = ReferenzEditor.Server_GetLogDataArtenDetails(_ArtNode.ID_Art, Me.ID_Bundesland, 0, Me.ID_ArtenDetailGruppe)

        RaiseEvent ShowLogs(aTable, Root.Text, "Für diese Bundesland-Details sind keine Änderungen vorhanden.")
    End Sub
    ''' <summary>
    ''' Recomputes the editing rule each time the grid menu opens: Edit needs exactly one selected
    ''' row, while Remove and both visibility entries need at least one, and all of them need the
    ''' rule to pass.
    ''' </summary>
    Private Sub GridGroupingEx_ContextMenuOeffnet(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridGroupingEx.ContextMenuOeffnet
        Dim Enabled As Boolean = True
        If ArtNode Is Nothing Then
            Enabled = False
        Else
            If ArtNode.ID_TaxaStatus = eTaxaStatus.UngueltigeArt Then Enabled = False
            If Enabled Then Enabled = ReferenzEditor.Arten_CanEdit(ArtNode, False)
            If Enabled Then Enabled = ReferenzEditor.Arten_CanEditBundesland(Me.ID_Bundesland)
        End If

        _MenuHelfer.Eintrag(cCMenu_EditDetail).Enabled = Me.GridGroupingEx.AnzahlAusgewaehlt = 1 And Enabled
        _MenuHelfer.Eintrag(cCMenu_RemoveDetails).Enabled = Me.GridGroupingEx.AnzahlAusgewaehlt > 0 And Enabled

        _MenuHelfer.Eintrag(cCMenu_Visible_Off).Enabled = Me.GridGroupingEx.AnzahlAusgewaehlt > 0 And Enabled
        _MenuHelfer.Eintrag(cCMenu_Visible_On).Enabled = Me.GridGroupingEx.AnzahlAusgewaehlt > 0 And Enabled
    End Sub

    ''' <summary>
    ''' A double click with any mouse button edits, subject to EditSelectedItem's checks.
    ''' </summary>
    Private Sub GridGroupingEx_CellDoubleClick(Button As Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingEx.CellDoubleClick
        EditSelectedItem()
    End Sub
    ''' <summary>
    ''' Row headers are left as they are; rows whose Flag_Sync is false or empty get red text, and
    ''' wrapping is turned off.
    ''' </summary>
    Private Sub GridGroupingEx_ZelleFormatieren(e As ZellFormatEventArgs) Handles GridGroupingEx.ZelleFormatieren
        If e.IstZeilenkopf Then Exit Sub


        If Not CBool(NZ(e.Wert("Flag_Sync"), 0)) Then e.Textfarbe = Drawing.Color.Red

        e.Umbrechen = False
    End Sub
#End Region

End Class
End Namespace
