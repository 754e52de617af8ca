' Shows the rings of one ring series in a read-only grouping grid with a filter bar, and lets
' users with edit rights add rings, delete selected rings and recheck ring usage. Setting
' Application runs InitForm, which restores the window, configures grid and filter bar and builds
' the context menu, so it must be set before the form is shown. Shown fills the grid only once
' GUID_Ringserie is non-empty. Ring data flows from the cached clsRingserie through its Ringe
' collection into the grid, either as a DataTable or through the filter bar's BindingSource. After
' every add, delete or usage check, the collection is reset and the grid refilled.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.ComponentModel
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NORNERIO.Standard.Components

Namespace BirdBase
Public Class frmRingbestand

#Region " Eigene Klassenvariablen "

    ''' <summary>
    ''' Key under which window position and grid layout are stored, shared by InitForm, the grid and
    ''' the Closing handler, so saved and restored state match.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.BirdBase.frmRingbestand"

    Private _App As BaseClasses.clsApplication = Nothing
    Private _Ringserie As BaseClasses.clsRingserie = Nothing
    ''' <summary>
    ''' Raw value as assigned from outside. The public property returns it formatted, and the
    ''' Ringserie property compares the cached series against it to decide whether to rebuild.
    ''' </summary>
    Private _GUID_Ringserie As String = ""

    ''' <summary>
    ''' Created on first use of Functions with whatever _App holds at that moment, so _App must
    ''' already be set.
    ''' </summary>
    Private _Func As clsBirdBaseFunctions = Nothing

    Private WithEvents _ContextMenu As System.Windows.Forms.ContextMenuStrip = Nothing
    ''' <summary>
    ''' Delay timer for ring-number input. Each tick runs PrepareFilter once and then stops itself.
    ''' </summary>
    Private WithEvents _Timer As New System.Windows.Forms.Timer()

    ''' <summary>
    ''' Each menu ID is used both as the item's name (as a string) and as its Tag. Menu_Clicked
    ''' dispatches on the Tag, and the Opening handler finds the delete item by the name.
    ''' </summary>
    Public Const cCMenu_CreateRinge As Integer = 10001
    Public Const cCMenu_DeleteRinge As Integer = 10002
    Public Const cCMenu_CheckVerwendung As Integer = 10003

#End Region

#Region " Eigene Properties "

    Private ReadOnly Property Functions As NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseFunctions
        Get
            ' Built once and reused. A later change of _App does not replace this instance.
            If _Func Is Nothing Then _Func = New NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseFunctions(_App)
            Return _Func
        End Get
    End Property

    Private ReadOnly Property Ringe As NORNERIO.MultiBaseCS.BaseClasses.clsRinge
        Get
            ' The settings are reapplied on every access, so each caller gets the series'
            ' collection in ring-series mode with the current GUID and the row cap. Ringserie is
            ' read twice here, but it returns the same cached object while the GUID is unchanged.
            With Ringserie.Ringe
                ' Spezielle Einstellungen
                .ID_AddIn = BaseClasses.clsEnums.eAddInType.BirdBase
                .Modus = BaseClasses.clsRinge.eModus.Ringserie
                .GUID_Ringserie = GUID_Ringserie
                .MaxRows = 25000    ' Begrenzung der Maximalanzahl
            End With

            ' übergebe BirdBase-Ringe
            Return Ringserie.Ringe
        End Get
    End Property

    Private ReadOnly Property Ringserie As NORNERIO.MultiBaseCS.BaseClasses.clsRingserie
        Get
            ' ggf. neue Ringserie erstellen
            If _Ringserie Is Nothing Then
                _Ringserie = New BaseClasses.clsRingserie(_App, _GUID_Ringserie)
            Else
                ' The series is rebuilt when the stored GUID no longer matches. Changing
                ' GUID_Ringserie therefore switches to a fresh series and a fresh Ringe
                ' collection, while a matching GUID keeps the already loaded data.
                If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_Ringserie.GUID_Ringserie, _GUID_Ringserie) Then
                    _Ringserie = New BaseClasses.clsRingserie(_App, _GUID_Ringserie)
                End If
            End If

            Return _Ringserie
        End Get
    End Property

    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            ' InitForm reads options, colours and resources from _App, so the application object
            ' has to be in place before initialisation runs.
            _App = value

            Call InitForm()
        End Set
    End Property

    Public Property GUID_Ringserie As String
        Get
            ' Returns the standard-formatted GUID. This is the value Shown trims to decide whether
            ' anything is loaded, and the one AddRinge passes to the dialog.
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ringserie)
        End Get
        Set(value As String)
            _GUID_Ringserie = value
        End Set
    End Property

#End Region

#Region " Methoden zur Initialisierung der Properties "

    Private Sub InitForm()
        ' Fensterposition wiederherstellen / setzen
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 900, 600, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)

        With GridGroupingEx
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True 'muss vor den nachfolgenden property kommen
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            .IsReadOnly = True
            ' Ausgabedatum keeps a fixed width of 100, while the remaining columns are sized
            ' automatically.
            .FixedColumnWidths_Set("Ausgabedatum", 100)
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor

            ' Ansichtoptionen
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            ' Spalte nicht anzeigen
            .ExcludeColumns.Add("GUID_Beobachter")
            .ExcludeColumns.Add("GUID_Beobachter_Alt")
            .ExcludeColumns.Add("GUID_Ring")

            ' Captions
            .ColumnCaptions_Set("Code_Beringer", "Beringer-Nr")
        End With

        With SimpleFilterBar
            ' With the numeric field list emptied, the filter bar treats no column as numeric.
            .NumericFields.Clear()
            .AllowChangeWildCardModus = True
            ' Spalte nicht anzeigen
            .ExcludeColumns.Add("GUID_Beobachter")
            .ExcludeColumns.Add("GUID_Beobachter_Alt")
            .ExcludeColumns.Add("GUID_Ring")
        End With

        cmdAddRinge.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.add)
        cmdDeleteRinge.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Delete)

        ContextMenu_Init()

    End Sub

    Private Sub ContextMenu_Init()
        ' A new strip is built on each call and then attached to the grid at the end of this
        ' method.
        _ContextMenu = New System.Windows.Forms.ContextMenuStrip
        With _ContextMenu
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' All three items route to Menu_Clicked and carry their ID as name and Tag, so handling is
        ' decided by the ID alone.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cCMenu_CreateRinge.ToString, "Ringe hinzufügen", cCMenu_CreateRinge, _
                                                      _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.add), _
                                                      "Ringe hinzufügen", ToolStripItemDisplayStyle.ImageAndText, _
                                                      AddressOf Me.Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cCMenu_DeleteRinge.ToString, "Ausgewählte Ringe löschen", cCMenu_DeleteRinge, _
                                                      _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Delete), _
                                                      "Ausgewählte Ringe löschen", ToolStripItemDisplayStyle.ImageAndText, _
                                                      AddressOf Me.Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu, "", Nothing)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cCMenu_CheckVerwendung.ToString, "Ringverwendung prüfen", cCMenu_CheckVerwendung, _
                                                      _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.refresh), _
                                                      "Ringverwendung aktualisieren", ToolStripItemDisplayStyle.ImageAndText, _
                                                      AddressOf Me.Menu_Clicked, Keys.None)

        GridGroupingEx.ContextMenuStrip = _ContextMenu
    End Sub

    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim itemData As Object = Nothing
        Dim menuEntry1 As System.Windows.Forms.ToolStripMenuItem = TryCast(sender, System.Windows.Forms.ToolStripMenuItem)
        ' Only a ToolStripMenuItem supplies a Tag. Any other sender, or a non-numeric Tag, leaves
        ' itemData non-numeric, and the click is ignored.
        If (menuEntry1 IsNot Nothing) Then itemData = menuEntry1.Tag

        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(itemData) = False Then Exit Sub

        Select Case CInt(itemData)
            Case cCMenu_CreateRinge
                ' Ringe hinzufügen
                AddRinge()
            Case cCMenu_DeleteRinge
                ' Ringe löschen
                DeleteSelectedItems()
            Case cCMenu_CheckVerwendung
                ' Ringe prüfe Verwendung ...
                CheckVerwendung()
        End Select

    End Sub

    Private Sub cmdAddRinge_Click(sender As System.Object, e As System.EventArgs) Handles cmdAddRinge.Click
        AddRinge()
    End Sub

    Private Sub frmEditRingbestand_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        ' Without a series GUID the form stays empty: no heading, buttons as designed and no grid
        ' fill.
        If GUID_Ringserie.Trim = "" Then Exit Sub

        Header.Values.Heading = "Ringbestand: " & Ringserie.Zentrale & " " & Ringserie.Ringserie

        ' The add and delete buttons follow the edit right of the add-in that owns the series. For
        ' any other add-in type the buttons keep their designer state.
        Select Case Ringserie.ID_AddIn
            Case clsEnums.eAddInType.BirdBase
                ' Buttons aktivieren
                If _App.UserRights.AllowEditBirdBaseOrte = True Then
                    cmdAddRinge.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
                    cmdDeleteRinge.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
                Else
                    cmdAddRinge.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
                    cmdDeleteRinge.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
                End If
            Case clsEnums.eAddInType.BatBase
                ' Buttons aktivieren
                If _App.UserRights.AllowEditBatBaseOrte = True Then
                    cmdAddRinge.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
                    cmdDeleteRinge.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
                Else
                    cmdAddRinge.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
                    cmdDeleteRinge.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
                End If
        End Select

        Call FillGrid()
    End Sub

    Private Sub SetGridOptions()
        With GridGroupingEx
            ' These options are reapplied on every fill, so changed application settings take
            ' effect the next time the grid is loaded.
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

            ' Ansichtoptionen
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With

    End Sub

    Private Sub FillGrid()
        Dim sHeaderDescription As String = ""

        UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' Anzeigeoptionen übernehmen
        SimpleFilterBar.ReturnBindingSource = (Ringe.NumRinge < Ringe.MaxRows)

        Call SetGridOptions()

        ' Datentabelle vorbereiten
        Call PrepareFilter()

        ' The warning appears only when more rings exist than the cap allows and the loaded table
        ' holds exactly the cap. For example, 30000 rings with 25000 rows loaded shows it, while a
        ' filtered load of 1200 rows clears the description.
        If Ringe.MaxRows > 0 And Ringe.NumRinge > Ringe.MaxRows Then
            If Ringe.DataTable_Ringe.Rows.Count = Ringe.MaxRows Then
                sHeaderDescription = "(Achtung: Begrenzung auf " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Ringe.MaxRows) & " Ringe)"
            End If
        End If
        Header.Values.Description = sHeaderDescription

        With GridGroupingEx
            .IsReadOnly = True

            ' BeginUpdate and EndUpdate bracket the data source swap, so the grid redraws once
            ' after rebinding.
            .BeginUpdate()
            .SetDataSource(Ringe.DataTable_Ringe, False, True)
        End With
        GridGroupingEx.EndUpdate(True)
        GridGroupingEx.Refresh()

        Cursor = Cursors.Default
        UseWaitCursor = False
    End Sub

    Private Sub PrepareFilter()
        Dim mFilterString As New System.Text.StringBuilder

        ' With no table loaded there is nothing to bind the filter bar to.
        If Ringe.DataTable_Ringe Is Nothing Then Exit Sub

        ' Bindings herstellen
        SimpleFilterBar.SetDataTable(Ringe.DataTable_Ringe, True)
        SimpleFilterBar.SetFocusToFilterText()
    End Sub

    Public Sub AddRinge()
        '-- check rights -------------------------
        Select Case Ringserie.ID_AddIn
            Case clsEnums.eAddInType.BirdBase
                If Not _App.UserRights.AllowEditBirdBaseOrte Then Exit Sub
            Case clsEnums.eAddInType.BatBase
                If Not _App.UserRights.AllowEditBatBaseOrte Then Exit Sub
        End Select

        Dim Dlg As New frmCreateRinge
        With Dlg
            .Application = _App
            .GUID_Ringserie = GUID_Ringserie
            ' Only a confirmed dialog discards the cached rings and reloads. Cancelling leaves the
            ' grid untouched.
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Call Ringe.Reset()
                Call FillGrid()
            End If
        End With
        Dlg.Dispose()
    End Sub

    Public Sub CheckVerwendung()
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        ' Only the GUID_Ring values of the selected rows are checked. The grid is reset and
        ' refilled whether or not the check succeeded, so partial results still appear.
        If Not Functions.CheckRingVerwendet(GridGroupingEx.SelectedValuesList("GUID_Ring"), Nothing) Then
            MessageBox.Show("Die Ringverwendung konnte nicht vollständig geprüft werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        Call Ringe.Reset()
        Call FillGrid()

        UseWaitCursor = False
        Cursor = Cursors.Default
    End Sub

    Public Sub DeleteSelectedItems()
        Dim mFilterString As New System.Text.StringBuilder

        Dim lNumSelected As Integer
        Dim lNumDeleted As Integer
        Dim lNumNotDeleted As Integer

        Dim iResult As Integer
        Dim sText As String

        ' The rights are checked here as well because the context menu is not disabled by rights.
        Select Case Ringserie.ID_AddIn
            Case clsEnums.eAddInType.BirdBase
                If Not _App.UserRights.AllowEditBirdBaseOrte Then Exit Sub
            Case clsEnums.eAddInType.BatBase
                If Not _App.UserRights.AllowEditBatBaseOrte Then Exit Sub
        End Select

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        ' A zero selection leaves without asking. One or more selected rings picks the singular or
        ' plural question.
        lNumSelected = GridGroupingEx.Table.SelectedRecords.Count
        Select Case lNumSelected
            Case 0
                UseWaitCursor = False
                Cursor = Cursors.Default
                Exit Sub
            Case 1
                iResult = MessageBox.Show("Möchten Sie den ausgewählten Ring wirklich löschen?", _App.Version.AppTitle, _
                                          MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Case Else
                iResult = MessageBox.Show("Möchten Sie die ausgewählten Ringe wirklich löschen?", _App.Version.AppTitle, _
                                          MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        End Select
        ' Any answer other than Yes cancels and restores the normal cursor.
        If Not iResult = Windows.Forms.DialogResult.Yes Then
            UseWaitCursor = False
            Cursor = Cursors.Default
            Exit Sub
        End If

        ' The count is read again just before deleting and becomes the reference for the
        ' not-deleted figure below.
        lNumSelected = GridGroupingEx.Table.SelectedRecords.Count
        ' Returns how many of the selected rings were actually removed. Rings that are in use or
        ' assigned to an observer remain.
        lNumDeleted = Ringe.DeleteRinge(GridGroupingEx.SelectedValuesList("GUID_Ring"))

        Call mFilterString.Clear()
        Select Case lNumDeleted
            Case 0
                Call mFilterString.Append("Es wurden keine Ringe gelöscht.")
            Case 1
                Call mFilterString.Append("Es wurde 1 Ring gelöscht.")
            Case Else
                Call mFilterString.Append("Es wurden " & lNumDeleted & " Ringe gelöscht.")
        End Select
        ' The difference between selected and deleted rings is reported as rings that could not be
        ' deleted. For example, 5 selected and 3 deleted gives "2 Ringe konnten nicht gelöscht
        ' werden".
        If lNumDeleted < lNumSelected And lNumSelected > 0 Then
            Call mFilterString.Append(vbCrLf & vbCrLf)
            Select Case (lNumSelected - lNumDeleted)
                Case 1
                    Call mFilterString.Append("1 Ring konnte nicht gelöscht werden, da er verwendet wird oder einem Beobachter zugeordnet ist.")
                Case Else
                    Call mFilterString.Append((lNumSelected - lNumDeleted) & " Ringe konnten nicht gelöscht werden, da sie verwendet werden oder einem Beobachter zugeordnet sind.")
            End Select
        End If

        ' The cursor is reset before the modal message box, so the user is not shown a busy cursor
        ' while reading the result.
        UseWaitCursor = False
        Cursor = Cursors.Default

        MessageBox.Show(mFilterString.ToString, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

        ' -- Ring-Grid neu aufbauen
        If lNumDeleted > 0 Then

            Call Ringe.Reset()
            Call FillGrid()

        End If

        UseWaitCursor = False
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Raised in local-filter mode with the filtered BindingSource. The grid is rebound to it
    ''' instead of to the full DataTable.
    ''' </summary>
    Private Sub SimpleFilterBar_BindingSourceChanged(BindingSource As System.Windows.Forms.BindingSource) Handles SimpleFilterBar.BindingSourceChanged
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        With GridGroupingEx
            .BeginUpdate()
            .SetDataSource(BindingSource, False, True)
        End With
        GridGroupingEx.EndUpdate(True)
        GridGroupingEx.Refresh()

        Cursor = Cursors.Default
        UseWaitCursor = False
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.Close()
    End Sub

    Private Sub frmRingbestandBirdBase_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Save form informations
        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)

    End Sub

    Private Sub cmdDeleteRinge_Click(sender As System.Object, e As System.EventArgs) Handles cmdDeleteRinge.Click
        DeleteSelectedItems()
    End Sub

    Private Sub GridGroupingEx_QueryCellStyleInfo(sender As Object, e As GridTableCellStyleInfoEventArgs) Handles GridGroupingEx.QueryCellStyleInfo
        Dim oGridRecord As GridRecord

        ' The incoming colour and format are captured here and written back below, so every record
        ' cell gets an explicit style.
        Dim textColor As Color = e.Style.TextColor
        Dim sFormat As String = e.Style.Format

        ' Prüfen ob der Wert angezeigt wird
        If e.TableCellIdentity.Column Is Nothing Then Exit Sub 'not true when i insert a groupdropcell
        ' Only record data cells in normal or alternating rows are styled. Headers, captions and
        ' other cell types keep the grid defaults.
        If Not e.TableCellIdentity.TableCellType = GridTableCellType.AlternateRecordFieldCell And Not e.TableCellIdentity.TableCellType = GridTableCellType.RecordFieldCell Then Exit Sub

        oGridRecord = CType(e.TableCellIdentity.DisplayElement.ParentRecord, GridRecord)
        If oGridRecord Is Nothing Then Exit Sub

        ' Formatierung festlegen
        Select Case e.TableCellIdentity.Column.Name
            Case "Ausgabedatum"
                ' Ausgabedatum is shown as day/month/year. Other columns keep the format they
                ' arrived with.
                sFormat = "dd/MM/yyyy"
        End Select

        ' Es scheint, als müsste man den Style immer setzen, da
        ' Cell-HotTracking sonst die Werte aus Witz "nachzieht"!
        e.Style.TextColor = textColor
        e.Style.WrapText = False
        e.Style.Format = sFormat

        ' Marks the style as final for this cell.
        e.Handled = True
    End Sub

    Private Sub _ContextMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu.Opening
        ' Delete is enabled only when at least one record is selected. The add and usage-check
        ' entries stay enabled at all times.
        _ContextMenu.Items(cCMenu_DeleteRinge.ToString).Enabled = (GridGroupingEx.Table.SelectedRecords.Count > 0)
    End Sub

    Private Sub txtRingnummern_ButtonClick(ByVal Sender As Object)
        PrepareFilter()
    End Sub

    Private Sub txtRingnummern_ValueChanged(ByVal Sender As Object)
        With _Timer
            .Enabled = False
            .Stop()
            .Interval = 100
            .Interval = 800
            .Enabled = True
            .Start()
        End With
    End Sub

    Private Sub _Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Timer.Tick
        ' The timer is stopped first, so one start produces a single filter run.
        _Timer.Stop()
        _Timer.Enabled = False

        ' Datentabelle vorbereiten
        PrepareFilter()

        With GridGroupingEx
            .IsReadOnly = True

            .BeginUpdate()
            .SetDataSource(SimpleFilterBar.BindingSource, False, True)
        End With

    End Sub

    Private Sub SimpleFilterBar_FilterChanged(FilterText As String, FilterField As String) Handles SimpleFilterBar.FilterChanged
        ' When the filter bar does not filter locally, its WHERE clause is pushed into the ring
        ' collection and the grid is reloaded from the source. In local mode, BindingSourceChanged
        ' does the rebinding instead.
        If Not SimpleFilterBar.ReturnBindingSource Then
            ' Filter neu übernehmen und Grid neu aufbauen ...
            Ringe.WhereClause = SimpleFilterBar.WhereClause
            FillGrid()
        End If
    End Sub

#End Region

End Class
End Namespace
