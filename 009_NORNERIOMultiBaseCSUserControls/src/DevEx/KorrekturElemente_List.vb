' A list control that shows correction entries in a read-only, multi-select grid, with a simple
' filter bar and a context menu for copying, editing, deleting and jumping to linked observations
' or places. Setting Application configures the grid, filter bar and menu, and FillGrid then loads
' the data: an optional status filter becomes the WHERE clause of a lazily created list object,
' its first table goes into the filter bar, and the grid binds to the bar's BindingSource. Each
' later change of the filter text rebinds the grid through the bar's BindingSourceChanged event.
' Edits and deletions report back by refreshing a single row or reloading the whole list.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils.Menu

Namespace DevEx
Public Class KorrekturElemente_List
    Inherits ctlBase

    ''' <summary>
    ''' Key under which the grid stores its column layout (RegistryName), so saved column choices
    ''' belong to this control alone.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.KorrekturElemente_List"

    Private _App As clsApplication = Nothing
    Private _KorrekturElementeList As clsKorrekturElementeList = Nothing
    Private _ImageList As ImageList = Nothing
    Private _TypIconsField As String = ""
    ''' <summary>
    ''' A value of -1 means no status filter; PrepareFilter then clears the WHERE clause instead of
    ''' filtering on ID_Status.
    ''' </summary>
    Private _Filter_ID_Status As clsEnums.eKorrekturElementStatus = -1
    ''' <summary>
    ''' Builds and keeps the context menu entries, so menu items can be looked up again by their
    ''' numeric id when the menu opens.
    ''' </summary>
    Private ReadOnly _MenuHelfer As New clsContextMenu
    Private _ContextMenu As DXPopupMenu = Nothing

    Public Event Grid_Refreshed()
    Public Event SearchBeobachtungen(GUIDs_Daten As List(Of String))
    Public Event SearchOrte(GUIDs_Ort As List(Of String))
    Public Event SelectionChanged()

    ''' <summary>
    ''' Menu ids are stored as the Tag of each menu item and read back in Menu_Clicked; each id must
    ''' stay unique within this menu.
    ''' </summary>
    Public Const cCMenu_CopyValue As Integer = 1001
    Public Const cCMenu_EditKorrekturElement As Integer = 1002
    Public Const cCMenu_ShowBeobachtung As Integer = 1003
    Public Const cCMenu_ShowOrt As Integer = 1004
    Public Const cCMenu_DeleteItems As Integer = 1005
    Public Const cCMenu_EditKorrekturElemente As Integer = 1006

    Public ReadOnly Property GUIDs_Daten As List(Of String)
        Get
            Dim L1 As List(Of String)

            ' SelectedValuesList gives one value per selected row, taken from the column mapped to
            ' GUID_Daten.
            L1 = GridGroupingControl.SelectedValuesList(GridGroupingControl.Column_DataBaseFieldName("GUID_Daten"))
            ' Rows without an observation give an empty value; every such value is removed before
            ' the list is used.
            L1.RemoveAll(Function(s) s = "")

            Return L1
        End Get
    End Property

    Public ReadOnly Property GUIDs_Ort As List(Of String)
        Get
            Dim L1 As List(Of String)

            ' Same as GUIDs_Daten, but for GUID_Ort; rows not linked to a place are dropped by the
            ' empty-string filter.
            L1 = GridGroupingControl.SelectedValuesList(GridGroupingControl.Column_DataBaseFieldName("GUID_Ort"))
            L1.RemoveAll(Function(s) s = "")

            Return L1
        End Get
    End Property

    Public ReadOnly Property Filter_ID_Status As clsEnums.eKorrekturElementStatus
        Get
            Return _Filter_ID_Status
        End Get
    End Property

    Private ReadOnly Property FirstVisibleField As String
        Get
            ' The name of the grid's first column; the status icons are drawn into whichever
            ' column this currently is.
            Return GridGroupingControl.SpaltenNamen(0)
        End Get
    End Property

    <Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get

        Set
            ' Assigning the application runs InitForm again each time; an assignment of Nothing
            ' leaves the grid unconfigured because InitForm exits early.
            _App = Value
            InitForm()
        End Set
    End Property

    Private ReadOnly Property KorrekturElementeList As clsKorrekturElementeList
        Get
            ' Created on first access with the current _App, so Application must be set before
            ' anything reads this list.
            If _KorrekturElementeList Is Nothing Then _KorrekturElementeList = New clsKorrekturElementeList(_App)
            Return _KorrekturElementeList
        End Get
    End Property

    Private ReadOnly Property ImageList As ImageList
        Get
            ' Built once on first use. The images are added in the order red, yellow, green, so
            ' they get the indices 0, 1 and 2 that the cell formatting uses for the status values.
            If _ImageList Is Nothing Then
                Dim RF As New clsRessourcen()

                _ImageList = New ImageList

                With _ImageList
                    .ColorDepth = ColorDepth.Depth32Bit
                    .ImageSize = New Size(16, 16)

                    .Images.Add("red", RF.GetImage(eIcons16.RedDot))
                    .Images.Add("yellow", RF.GetImage(eIcons16.YellowDot))
                    .Images.Add("green", RF.GetImage(eIcons16.GreenDot))
                End With
            End If
            Return _ImageList
        End Get
    End Property

    Public ReadOnly Property NumRows As Integer
        Get
            Return GridGroupingControl.AnzahlZeilen
        End Get
    End Property

    Public ReadOnly Property NumColumns As Integer
        Get
            Return GridGroupingControl.AllColumns.Count
        End Get
    End Property

    Public ReadOnly Property NumSelected As Integer
        Get
            Return GridGroupingControl.AnzahlAusgewaehlt
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Storing the filter alone changes nothing on screen; the FillGrid(True) call resets the list
    ''' so the new WHERE clause is queried.
    ''' </summary>
    Public Sub Filter_Status_Set(New_Filter_ID_Status As clsEnums.eKorrekturElementStatus)
        _Filter_ID_Status = New_Filter_ID_Status
        FillGrid(True)
    End Sub

    Public Sub Filter_Status_Clear()
        _Filter_ID_Status = -1
        FillGrid(True)
    End Sub

    Private Sub InitForm()
        Dim Grid As GridEx
        Dim Bar As NORNERIO.Standard.Controls.DevEx.SimpleFilterBar

        ' Without an application there are no settings, captions or database, so the whole setup
        ' is skipped.
        If _App Is Nothing Then Exit Sub

        Grid = GridGroupingControl

        With Grid
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName

            ' The grid handles column removal, column selection and the header context menu
            ' itself; rows stay read-only while several can be selected.
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            .IsReadOnly = True
            .MultiSelect = True
            ' Both date columns keep a fixed width of 120, while all other columns size themselves
            ' automatically.
            .FixedColumnWidths_Set("Date_Create", 120)
            .FixedColumnWidths_Set("Date_Changed", 120)
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .ColumnCaptions.Add("Date_Create", "Erstellungsdatum")
            .ColumnCaptions.Add("Date_Changed", "Änderungsdatum")

            .ColumnCaptions.Add("KorrekturInfo", "Korrektureintrag")

            ' ID_Owner and ID_Status stay in the data for the permission and icon logic but are
            ' never shown as columns.
            .ExcludeColumns.Add("ID_Owner")
            .ExcludeColumns.Add("ID_Status")

            .StandardColumns = New List(Of String) From {"KorrekturInfo", "Bemerkung", "Status", "Date_Create", "Date_Changed", "Eigentümer"}

            ' If the saved column list begins with exactly this GUID-first sequence, it is
            ' replaced by the standard columns, upper-cased and joined with "|" plus a trailing
            ' "|", e.g. "KORREKTURINFO|BEMERKUNG|STATUS|DATE_CREATE|DATE_CHANGED|EIGENTÜMER|".
            If .SpaltenlisteAusRegistry("").StartsWith("GUID_KORREKTURELEMENT|GUID_ORT|GUID_DATEN|BEMERKUNG|KORREKTURINFO|", StringComparison.OrdinalIgnoreCase) Then .SpaltenlisteInRegistry(String.Join("|", .StandardColumns).ToUpper() & "|")
        End With

        Bar = SimpleFilterBar

        With Bar
            .FieldCaptions.Add("Date_Create", "Erstellungsdatum")
            .FieldCaptions.Add("Date_Changed", "Änderungsdatum")

            .FieldCaptions.Add("KorrekturInfo", "Korrektureintrag")

            ' The filter bar also hides the correction entry GUID, so it cannot be chosen as a
            ' filter field, although the grid logic still reads it.
            .ExcludeColumns.Add("GUID_KorrekturElement")

            .ExcludeColumns.Add("ID_Owner")
            .ExcludeColumns.Add("ID_Status")

            .HeaderIcon = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.NavigateToRow)

            .SetFocusToFilterText()
        End With

        ' The menu is built last because it attaches to the grid that was just configured.
        ContextMenu_Init()
    End Sub

    Private Sub ContextMenu_Init()
        ' Every entry below is wired to Menu_Clicked and told apart only by its id constant.
        _ContextMenu = _MenuHelfer.MenueAnlegen(GridGroupingControl)

        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_CopyValue, "Kopieren", Nothing, "Kopiert den Wert der Zelle in die Zwischenablage", AddressOf Menu_Clicked)
        _MenuHelfer.TrennerSetzen(0)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_EditKorrekturElement, "Korrektureintrag bearbeiten", Nothing, "Öffnet den Dialog zum Bearbeiten eines Korrektureintrages.", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_EditKorrekturElemente, "Korrektureinträge bearbeiten", Nothing, "Öffnet den Dialog zum Bearbeiten des Status von mehreren Korrektureinträgen.", AddressOf Menu_Clicked)

        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_ShowBeobachtung, "Beobachtungen anzeigen", Nothing, "Beobachtungen zu ausgewählten Korrektureinträgen anzeigen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_ShowOrt, "Orte und Gebiete anzeigen", Nothing, "Orte zu ausgewählten Korrektureinträgen anzeigen", AddressOf Menu_Clicked)

        _MenuHelfer.TrennerSetzen(0)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_DeleteItems, "Korrektureinträge löschen", Nothing, "Löscht die ausgewählten Korrektureinträge, wenn der Nutzer Rechte auf diese Elemente besitzt.", AddressOf Menu_Clicked)

        ' Assigning the menu to the grid makes it open on right-click, which raises
        ' ContextMenuOeffnet to enable or disable its entries.
        GridGroupingControl.ContextMenuDev = _ContextMenu
    End Sub

    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim MenuTag As Object = Nothing
        Dim DxMenuItem As DXMenuItem

        DxMenuItem = TryCast(sender, DXMenuItem)
        If DxMenuItem IsNot Nothing Then MenuTag = DxMenuItem.Tag
        ' Items without a numeric Tag, such as separators or foreign entries, are ignored.
        If Not IsNumber(MenuTag) Then Exit Sub

        Select Case CInt(MenuTag)
            Case cCMenu_CopyValue
                ' Clipboard.SetText throws on an empty string, so an empty cell value is not
                ' copied.
                If GridGroupingControl.LastContextMenuValue.Length = 0 Then Exit Sub
                Clipboard.SetText(GridGroupingControl.LastContextMenuValue)

            Case cCMenu_EditKorrekturElement
                EditSelectedKorrekturElement()

            Case cCMenu_EditKorrekturElemente
                EditSelectedKorrekturElemente()

            Case cCMenu_ShowBeobachtung
                ' Navigation is left to the host: only the non-empty observation GUIDs of the
                ' selected rows are handed on.
                RaiseEvent SearchBeobachtungen(GUIDs_Daten)

            Case cCMenu_ShowOrt
                RaiseEvent SearchOrte(GUIDs_Ort)

            Case cCMenu_DeleteItems
                DeleteSelectedKorrekturElemente()
        End Select
    End Sub

    Public Sub DeleteSelectedKorrekturElemente()
        Dim KorrekturElement_GUIDs As List(Of String)
        Dim SB_Filter As New StringBuilder
        Dim SQLCode As String
        Dim NumLocked As Integer = 0
        Dim NumNoRights As Integer = 0
        Dim NumNotCreator As Integer = 0
        Dim DS As DataSet
        Dim ProgressTask As IProgressTask = Nothing
        Dim Canceled As Boolean = False

        ' The GUIDs of all selected rows drive the whole deletion; nothing happens when the
        ' selection is empty.
        KorrekturElement_GUIDs = GridGroupingControl.SelectedValuesList(GridGroupingControl.Column_DataBaseFieldName("GUID_KorrekturElement"))

        If KorrekturElement_GUIDs.Count = 0 Then Exit Sub

        ' One entry gets a singular question and no progress dialog; two or more get a plural
        ' question and a cancellable progress task stepped once per returned row.
        Select Case KorrekturElement_GUIDs.Count
            Case 1
                If DialogResult.Yes <> clsTaskDialog.ZeigeMeldung(Nothing, "Korrektureintrag löschen?",
                            "Möchten Sie den ausgewählten Korrektureintrag wirklich löschen?",
                            _App.Version.AppTitle,
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) Then Exit Sub

            Case Else
                If DialogResult.Yes <> clsTaskDialog.ZeigeMeldung(Nothing, "Korrektureinträge löschen?",
                            "Möchten Sie die ausgewählten Korrektureinträge wirklich löschen?",
                            _App.Version.AppTitle,
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) Then Exit Sub

                ProgressTask = ProgressService.Start(New clsProgressInfo() With {.MinValue = 0, .MaxValue = KorrekturElement_GUIDs.Count,
                            .Value = 0, .Increment = 1, .Title = _App.Version.AppTitle, .InfoText = "Korrektureinträge werden gelöscht... Bitte warten...",
                            .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"})
        End Select

        Canceled = False

        ' GUIDs are collected into a comma-separated IN list and queried in batches, so no single
        ' SELECT grows past the database's maximum query length.
        For T1 As Integer = 0 To KorrekturElement_GUIDs.Count - 1
            If SB_Filter.Length > 0 Then SB_Filter.Append(",")
            SB_Filter.Append(FormatGUID(KorrekturElement_GUIDs(T1), _App.Database.OLEDBConnection, ",", True))
            ' A batch runs when the list passes MaxQueryLength minus 200 characters, which leaves
            ' room for the surrounding SELECT text, or at the last GUID. With a maximum of 1000, a
            ' batch is sent once the list is longer than 800 characters.
            If SB_Filter.Length > _App.Database.MaxQueryLength - 200 OrElse T1 = KorrekturElement_GUIDs.Count - 1 Then
                ' The left outer joins keep correction entries that have no observation or no
                ' place, and they bring in the owning users and the origin needed for the rights
                ' checks below.
                DS = _App.Database.GetDataset("SELECT tblKorrekturElemente.GUID_KorrekturElement AS GUID_KorrekturElement, tblKorrekturElemente.ID_Owner AS ID_Owner, " &
                            "tblKorrekturElemente.GUID_Daten AS GUID_Daten, tblKorrekturElemente.GUID_Ort AS GUID_Ort, " &
                            "tblDaten.GUID_Herkunft AS GUID_Herkunft, tblDaten.GUID_User AS GUID_User_Daten, " &
                            "tblGeometrie.GUID_User AS GUID_User_Orte " &
                            "FROM tblKorrekturElemente " &
                            "LEFT OUTER JOIN tblDaten ON tblKorrekturElemente.GUID_Daten=tblDaten.GUID_Daten " &
                            "LEFT OUTER JOIN tblGeometrie ON tblKorrekturElemente.GUID_Ort=tblGeometrie.GUID_Ort " &
                            "WHERE GUID_KorrekturElement IN (" & SB_Filter.ToString & ")")

                For Each DTR As DataRow In DS.Tables(0).Rows
                    If ProgressTask IsNot Nothing Then
                        ProgressTask.PerformStep()
                        If ProgressTask.IsCancelRequested Then
                            Canceled = True
                            Exit For
                        End If
                    End If

                    ' An owner id of 0 or NULL means no owner is set and the check is skipped;
                    ' otherwise only the matching owner gets past this step.
                    If CInt(NZ(DTR("ID_Owner"), 0)) > 0 Then
                        If _App.ID_Owner <> CInt(NZ(DTR("ID_Owner"), 0)) Then
                            NumNotCreator += 1
                            Continue For
                        End If
                    End If

                    ' An entry linked to an observation is handled here: a locked observation
                    ' counts as locked, and otherwise delete rights on the observation, or the
                    ' general right to edit correction entries, allow the deletion.
                    If Not GUID_Empty(NZ(DTR("GUID_Daten"), "").ToString) Then
                        If _App.NetObjects.LockItems.Item_Locked(NZ(DTR("GUID_Daten"), "").ToString) Then
                            NumLocked += 1
                            Continue For
                        Else
                            If Not (_App.User.HasRights(clsEnums.eUserRights.eDelete, NZ(DTR("GUID_User_Daten"), "").ToString, "", NZ(DTR("GUID_Herkunft"), "").ToString)) Then
                                If Not _App.User.EditKorrekturItems Then
                                    NumNoRights += 1
                                    Continue For
                                End If
                            End If

                            SQLCode = "DELETE FROM tblKorrekturElemente WHERE GUID_KorrekturElement=" &
                                        FormatGUID(NZ(DTR("GUID_KorrekturElement"), "").ToString, _App.Database.OLEDBConnection, ",", True)
                            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQLCode, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)

                            ' After the entry is deleted, the linked observation's Date_Changed is
                            ' set to now, so the change shows up on the observation as well.
                            SQLCode = "UPDATE tblDaten SET Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, False) &
                                        " WHERE GUID_Daten=" & FormatGUID(NZ(DTR("GUID_Daten"), "").ToString, _App.Database.OLEDBConnection, ",", True)
                            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQLCode, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
                        End If
                    End If

                    ' The same checks for a linked place, using the place edit right and the
                    ' place's user; the place's Date_Changed is updated after the deletion.
                    If Not GUID_Empty(NZ(DTR("GUID_Ort"), "").ToString) Then
                        If _App.NetObjects.LockItems.Item_Locked(NZ(DTR("GUID_Ort"), "").ToString) Then
                            NumLocked += 1
                            Continue For
                        Else
                            If Not (_App.User.HasRights(clsEnums.eUserRights.eEditOrt, NZ(DTR("GUID_User_Orte"), "").ToString, "", "")) Then
                                If Not _App.User.EditKorrekturItems Then
                                    NumNoRights += 1
                                    Continue For
                                End If
                            End If

                            SQLCode = "DELETE FROM tblKorrekturElemente WHERE GUID_KorrekturElement=" &
                                        FormatGUID(NZ(DTR("GUID_KorrekturElement"), "").ToString, _App.Database.OLEDBConnection, ",", True)
                            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQLCode, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)

                            SQLCode = "UPDATE tblGeometrie SET Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, False) &
                                        " WHERE GUID_Ort=" & FormatGUID(NZ(DTR("GUID_Ort"), "").ToString, _App.Database.OLEDBConnection, ",", True)
                            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQLCode, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
                        End If
                    End If

                Next

                ' The filter buffer is emptied after each batch so the next IN list starts fresh;
                ' a cancel request stops the outer loop after the current batch.
                SB_Filter.Clear()

                If Canceled Then Exit For
            End If
        Next

        ' The progress task exists only for multi-entry deletions, so it is finished only when it
        ' was started.
        If ProgressTask Is Nothing Then Else ProgressTask.Finish()
        ProgressTask = Nothing

        ' The same StringBuilder is reused to build the summary text, one line per reason that
        ' applies.
        SB_Filter.Clear()

        Select Case NumNotCreator
            Case 0
            Case 1
                SB_Filter.Append("1 Korrektureintrag konnte nicht gelöscht werden, da Sie nicht der Eigentümer des Korrektureintrages sind.")
            Case Else
                SB_Filter.Append(NumNotCreator & " Korrektureinträge konnten nicht gelöscht werden, da Sie nicht der Eigentümer der Korrektureinträge sind.")
        End Select

        Select Case NumLocked
            Case 0
            Case 1
                If SB_Filter.Length > 0 Then SB_Filter.Append(vbCrLf)
                SB_Filter.Append("1 Korrektureintrag konnte nicht gelöscht werden, da sich der betreffende Datensatz im Änderungsschutz befindet.")
            Case Else
                If SB_Filter.Length > 0 Then SB_Filter.Append(vbCrLf)
                SB_Filter.Append(NumLocked & " Korrektureinträge konnten nicht gelöscht werden, da sich die betreffenden Datensätze sich im Änderungsschutz befinden.")
        End Select

        Select Case NumNoRights
            Case 0
            Case 1
                If SB_Filter.Length > 0 Then SB_Filter.Append(vbCrLf)
                SB_Filter.Append("1 Korrektureintrag konnte nicht gelöscht werden, da Sie nicht die benötigten Rechte besitzen.")
            Case Else
                If SB_Filter.Length > 0 Then SB_Filter.Append(vbCrLf)
                SB_Filter.Append(NumNoRights & " Korrektureinträge konnten nicht gelöscht werden, da Sie nicht die benötigten Rechte besitzen.")
        End Select

        ' The summary appears only if at least one entry was skipped; the grid is reloaded in
        ' every case so deleted rows disappear.
        If NumNotCreator + NumNoRights + NumLocked > 0 Then
            _App.ShowMsgBox_Info("Nicht alle Korrektureinträge bearbeitet", SB_Filter.ToString)
        End If

        FillGrid(True)
    End Sub

    Public Sub EditSelectedKorrekturElemente()
        Dim KorrekturElement_GUIDs As List(Of String)

        KorrekturElement_GUIDs = GridGroupingControl.SelectedValuesList(GridGroupingControl.Column_DataBaseFieldName("GUID_KorrekturElement"))

        If KorrekturElement_GUIDs.Count = 0 Then Exit Sub

        ' Bulk editing needs the general right to edit correction entries; without it an error is
        ' shown and no dialog opens.
        If Not _App.User.EditKorrekturItems Then
            Application.ShowMsgBox_Error("Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.")
            Exit Sub
        End If

        Using NewDlg As New frmEditKorrekturElemente

            With NewDlg
                .Application = _App
                .GUIDs_KorrekturElement = KorrekturElement_GUIDs

                ' The count is read back from the dialog after the assignment. If it is zero
                ' there, the message says that closed entries and entries on locked or
                ' non-editable records are excluded, and no dialog is shown.
                If .GUIDs_KorrekturElement.Count = 0 Then
                    Application.ShowMsgBox_Error("Keine bearbeitbaren Korrektureinträge",
                            "Keiner der ausgewählten Korrektureinträge lässt sich gemeinsam bearbeiten." & vbCrLf & vbCrLf &
                            "Ausgenommen sind abgeschlossene Einträge sowie Einträge zu gesperrten Datensätzen oder zu Datensätzen, die Sie nicht bearbeiten dürfen.")
                    Exit Sub
                End If

                ' Only a confirmed dialog reloads the list; a cancelled one leaves the grid as it
                ' was.
                If .ShowDialog(Me) = DialogResult.OK Then FillGrid(True)
            End With
        End Using
    End Sub

    Public Sub EditSelectedKorrekturElement()
        Dim GUID_KorrekturElement As String

        If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

        ' Only the first selected row is edited, even when several rows are selected.
        GUID_KorrekturElement = NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_KorrekturElement"), "").ToString
        If GUID_Empty(GUID_KorrekturElement) Then Exit Sub

        If Not _App.User.EditKorrekturItems Then
            Application.ShowMsgBox_Error("Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.")
            Exit Sub
        End If

        EditKorrekturElement(GUID_KorrekturElement)
    End Sub

    ''' <summary>
    ''' Grid appearance is re-read from the current options on each fill, so changed settings take
    ''' effect on the next refresh.
    ''' </summary>
    Private Sub SetGridOptions()
        Dim Grid As GridEx

        Grid = GridGroupingControl

        With Grid
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the list. ResetDataset discards the loaded data so the query runs
    ''' again with the current WHERE clause, whereas False reuses the loaded data.
    ''' </summary>
    Public Sub FillGrid(Optional ResetDataset As Boolean = False)
        If _App Is Nothing Then Exit Sub

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        If ResetDataset Then KorrekturElementeList.Reset()

        ' PrepareFilter must run before binding, because it sets the WHERE clause and hands the
        ' table to the filter bar whose BindingSource the grid binds to.
        SetGridOptions()
        PrepareFilter()

        Dim Grid As GridEx

        Grid = GridGroupingControl

        Grid.IsReadOnly = True
        Grid.BeginUpdate()
        Grid.SetDataSource(SimpleFilterBar.BindingSource, False, True)

        ' The image list is attached only if the icon column is already known and present in the
        ' new data source.
        If Grid.Column_Contains(_TypIconsField) Then Grid.SpalteBildliste(_TypIconsField) = ImageList

        ' Raised while updates are still suspended, so handlers can adjust the grid before it is
        ' drawn.
        RaiseEvent Grid_Refreshed()

        GridGroupingControl.EndUpdate(True)

        GridGroupingControl.Refresh()

        Cursor = Cursors.Default
        UseWaitCursor = False
    End Sub

    Private Sub PrepareFilter()
        Dim Bar As NORNERIO.Standard.Controls.DevEx.SimpleFilterBar

        Bar = SimpleFilterBar

        ' A status filter of -1 gives an empty WHERE clause; any other value filters on its
        ' integer, e.g. status 2 gives "tblKorrekturElemente.ID_Status=2".
        Select Case _Filter_ID_Status
            Case -1
                KorrekturElementeList.WhereClause = ""
            Case Else
                KorrekturElementeList.WhereClause = "tblKorrekturElemente.ID_Status=" & CInt(_Filter_ID_Status)
        End Select

        ' Without a dataset the filter bar keeps its previous table.
        If KorrekturElementeList.Dataset Is Nothing Then Exit Sub

        Bar.SetDataTable(KorrekturElementeList.Dataset.Tables(0), False)
        Bar.SetFocusToFilterText()

        ' A filter text that is still set is applied again to the new table, so the visible rows
        ' stay filtered after a reload.
        If SimpleFilterBar.FilterText.Trim <> "" Then SimpleFilterBar.ApplyFilterText()
    End Sub

    ''' <summary>
    ''' Runs whenever the filter bar produces a new BindingSource, e.g. after filter text is
    ''' applied, and rebinds the grid the same way FillGrid does.
    ''' </summary>
    Private Sub SimpleFilterBar_BindingSourceChanged(BindingSource As BindingSource) Handles SimpleFilterBar.BindingSourceChanged
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        Dim Grid As GridEx

        Grid = GridGroupingControl
        Grid.IsReadOnly = True
        Grid.BeginUpdate()
        Grid.SetDataSource(SimpleFilterBar.BindingSource, False, True)
        If Grid.Column_Contains(_TypIconsField) Then Grid.SpalteBildliste(_TypIconsField) = ImageList

        GridGroupingControl.EndUpdate(True)

        GridGroupingControl.Refresh()

        ' Filtering changes which rows are visible and selected, so listeners are told the
        ' selection may have changed.
        RaiseEvent SelectionChanged()

        Cursor = Cursors.Default
        UseWaitCursor = False
    End Sub

    Private Sub GridGroupingEx_ZelleFormatieren(e As ZellFormatEventArgs) Handles GridGroupingControl.ZelleFormatieren
        If e.IstZeilenkopf Then Exit Sub

        Dim SpaltenName As String

        ' The column name is trimmed and lower-cased, so the date format applies whatever the case
        ' of the name.
        SpaltenName = e.Spaltenname.Trim.ToLower

        If SpaltenName = "Date_Create".ToLower Then
            e.Format = "dd/MM/yyyy"
        ElseIf SpaltenName = "Date_Changed".ToLower Then
            e.Format = "dd/MM/yyyy"
        End If

        ' The icon column follows the first visible column. When the columns are reordered, the
        ' image list moves with it before any icon is assigned.
        If FirstVisibleField <> _TypIconsField Then
            _TypIconsField = FirstVisibleField
            GridGroupingControl.SpalteBildliste(_TypIconsField) = ImageList
        End If

        Select Case e.Spaltenname
            Case _TypIconsField
                ' Status 0 or NULL gives image 0 (red), 1 gives yellow and 2 gives green; any
                ' other status also falls back to red.
                Select Case CInt(NZ(e.Wert("ID_Status"), 0))
                    Case 0
                        e.Bildnummer = 0
                    Case 1
                        e.Bildnummer = 1
                    Case 2
                        e.Bildnummer = 2
                    Case Else
                        e.Bildnummer = 0
                End Select
        End Select

        e.Umbrechen = False
    End Sub

    Private Sub GridGroupingControl_ContextMenuOeffnet(sender As Object, e As CancelEventArgs) Handles GridGroupingControl.ContextMenuOeffnet
        ' Entries are enabled from the current state each time the menu opens. Single edit needs
        ' exactly one selected row, and the navigation entries need at least one linked
        ' observation or place.
        _MenuHelfer.Eintrag(cCMenu_CopyValue).Enabled = (GridGroupingControl.LastContextMenuValue IsNot Nothing)
        _MenuHelfer.Eintrag(cCMenu_EditKorrekturElement).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
        _MenuHelfer.Eintrag(cCMenu_DeleteItems).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
        _MenuHelfer.Eintrag(cCMenu_ShowBeobachtung).Enabled = GUIDs_Daten.Count > 0
        _MenuHelfer.Eintrag(cCMenu_ShowOrt).Enabled = GUIDs_Ort.Count > 0
    End Sub

    ''' <summary>
    ''' Linear search over all grid rows, comparing GUIDs trimmed and case-insensitively; returns -1
    ''' when no row matches.
    ''' </summary>
    Public Function GetRowIndex(KeyValue As String) As Integer
        For T1 As Integer = 0 To GridGroupingControl.AnzahlZeilen - 1
            If GridGroupingControl.Wert(T1, "GUID_KorrekturElement").ToString.Trim.ToLower = KeyValue.Trim.ToLower Then Return T1
        Next

        Return -1
    End Function

    ''' <summary>
    ''' After a confirmed edit only the affected row is refreshed. If the row cannot be found or
    ''' re-read, the whole grid is filled again from the already loaded data instead.
    ''' </summary>
    Private Sub EditKorrekturElement(GUID_KorrekturElement As String)
        If GUID_Empty(GUID_KorrekturElement) Then Exit Sub

        Dim Index As Integer
        Dim DS As DataSet
        ' A separate list instance is used for the single-row query, so the main list and its
        ' WHERE clause stay untouched.
        Dim KL As New clsKorrekturElementeList(_App)
        Dim ColName As String = ""

        Using NewDlg As New frmEditKorrekturElement()
            With NewDlg
                .Application = _App
                .GUID_KorrekturElement = GUID_KorrekturElement

                If .ShowDialog(Me) = DialogResult.OK Then
                    Index = GetRowIndex(GUID_KorrekturElement)

                    If Index < 0 Then
                        FillGrid()
                        Exit Sub
                    End If

                    KL.WhereClause = "GUID_KorrekturElement=" & FormatGUID(GUID_KorrekturElement, _App.Database.OLEDBConnection, ",", True)

                    DS = KL.Dataset
                    If DS Is Nothing OrElse DS.Tables.Count = 0 OrElse DS.Tables(0).Rows.Count = 0 Then

                        KL?.Reset()
                        DS?.Dispose()

                        FillGrid()

                        Exit Sub
                    End If

                    ' Only columns that exist in the grid are copied. The database field name is
                    ' mapped to the grid's column name, which is also used to read the row.
                    For Each DC As DataColumn In DS.Tables(0).Columns
                        ColName = GridGroupingControl.Column_DataBaseFieldName(DC.ColumnName)
                        If GridGroupingControl.Column_Contains(ColName) Then GridGroupingControl.Wert(Index, ColName) = DS.Tables(0).Rows(0).Item(ColName)
                    Next

                    KL?.Reset()
                    DS?.Dispose()
                    DS = Nothing
                End If
            End With
        End Using
    End Sub
    Private Sub GridGroupingControl_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingControl.CellDoubleClick
        Dim GUID_KorrekturElement As String

        ' A double click on a row without a GUID, for example an empty area, does nothing.
        GUID_KorrekturElement = NZ(GridGroupingControl.Wert(RowIndex, "GUID_KorrekturElement"), "").ToString
        If GUID_Empty(GUID_KorrekturElement) Then Exit Sub

        EditKorrekturElement(GUID_KorrekturElement)
    End Sub

    Private Sub GridGroupingControl_RefreshGrid() Handles GridGroupingControl.RefreshGrid
        FillGrid(True)
    End Sub

    ''' <summary>
    ''' Resets the data list and frees the lazily built image list before the base control is
    ''' disposed; both fields are cleared so later lazy access would build them anew.
    ''' </summary>
    Public Overloads Sub Dispose()
        _KorrekturElementeList?.Reset()
        _KorrekturElementeList = Nothing
        _ImageList?.Dispose()
        _ImageList = Nothing
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' The row header shows a user icon with the owner's name as tooltip, but only when the owner
    ''' column is present and holds a non-blank value.
    ''' </summary>
    Private Sub GridGroupingControl_ZeilenkopfSymbol(e As ZeilenkopfSymbolEventArgs) Handles GridGroupingControl.ZeilenkopfSymbol
        Dim ColName As String
        Dim Value As Object

        ColName = GridGroupingControl.Column_DataBaseFieldName("Eigentümer")

        If Not GridGroupingControl.Column_Contains(ColName) Then Exit Sub

        Value = e.Wert(ColName)

        If Value Is Nothing Then Exit Sub
        If Value.ToString.Trim = "" Then Exit Sub

        e.Bild = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.User)
        e.Kurzinfo = Value.ToString.Trim
    End Sub

    Public Sub ShowColumnSelector()
        GridGroupingControl.ShowColumnSelectorIntern()
    End Sub

    ''' <summary>
    ''' With OnlyVisibleRows the column widths are fitted to the rows between the top and bottom
    ''' visible rows; otherwise they are fitted using the overload that takes True.
    ''' </summary>
    Public Sub SetColumnWidthsResizeToFit(MaxColumnWidth As Integer, OnlyVisibleRows As Boolean)
        If OnlyVisibleRows Then
            GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, GridGroupingControl.TopRowIndex, GridGroupingControl.BottomRowIndex)
        Else
            GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, True)
        End If
    End Sub

    ''' <summary>
    ''' The grid's selection event is passed on unchanged, so hosts subscribe to this control rather
    ''' than to its inner grid.
    ''' </summary>
    Private Sub GridGroupingControl_SelectionChanged() Handles GridGroupingControl.SelectionChanged
        RaiseEvent SelectionChanged()
    End Sub

End Class
End Namespace
