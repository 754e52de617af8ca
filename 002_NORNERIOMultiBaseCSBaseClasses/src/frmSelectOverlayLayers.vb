' A dialog that lists overlay map services in a filterable, sortable grid and lets the user switch
' each layer's visibility, enter login data and set minimum and maximum scale hints. The caller
' hands in two dictionaries keyed by layer key: OverlayMaps holds the services and
' OverlayMapsVisible holds the visibility flags. RefreshData turns them, plus scale hints stored
' in the registry, into a DataTable and gives it to SimpleFilterBar. The filter bar's
' BindingSourceChanged event then calls RefreshList, which binds the grid. Context-menu clicks are
' routed by item Tag to SetSelectedCredentials or SetScaleHint. Credentials and scale hints are
' saved immediately, whereas visibility flags are written back to OverlayMapsVisible only when OK
' is pressed.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping

Public Class frmSelectOverlayLayers
    ''' <summary>
    ''' Registry name under which the window state and grid layout are saved on closing and restored
    ''' in InitControl.
    ''' </summary>
    Private Const cRegistryName As String = "BaseClasses.frmSelectOverlayLayers"

    ''' <summary>
    ''' Each key also fills the hidden "Key" column, which links grid rows back to services.
    ''' SetScaleHint and SetSelectedCredentials match keys trimmed and lower-cased, while
    ''' RefreshData and the OK handler use the exact key.
    ''' </summary>
    Dim _OverlayMaps As New Generic.Dictionary(Of String, clsWMSService)
    ''' <summary>
    ''' Never created here, so the caller must set it. RefreshData indexes it with every key of
    ''' OverlayMaps, so a key missing here throws KeyNotFoundException.
    ''' </summary>
    Dim _OverlayMapsVisible As Generic.Dictionary(Of String, Boolean)
    Dim _App As clsApplication = Nothing

    Public Property OverlayMaps() As Generic.Dictionary(Of String, clsWMSService)
        Get
            Return _OverlayMaps
        End Get
        Set(ByVal value As Generic.Dictionary(Of String, clsWMSService))
            _OverlayMaps = value
        End Set
    End Property

    Public Property OverlayMapsVisible() As Generic.Dictionary(Of String, Boolean)
        Get
            Return _OverlayMapsVisible
        End Get
        Set(ByVal value As Generic.Dictionary(Of String, Boolean))
            _OverlayMapsVisible = value
        End Set
    End Property

    ''' <summary>
    ''' Replaced on each RefreshData call; the previous table is disposed first, and Dispose
    ''' releases the last one.
    ''' </summary>
    Dim _DataTable As DataTable = Nothing
    Private WithEvents _ContextMenu As System.Windows.Forms.ContextMenuStrip = Nothing
    ''' <summary>
    ''' Menu item IDs, also stored as each item's Tag and used by Menu_Clicked to dispatch. 1002 is
    ''' only the parent of the Min/Max submenu and has no case of its own.
    ''' </summary>
    Const frmMasterData_CMNU_SetCredentials As Int32 = 1001 ' Zugangsdaten festlegen
    Const frmMasterData_CMNU_SetScaleHint As Int32 = 1002 ' ScaleHint festlegen
    Const frmMasterData_CMNU_SetScaleHintMin As Int32 = 1003 ' ScaleHintMin setzen
    Const frmMasterData_CMNU_SetScaleHintMax As Int32 = 1004 ' ScaleHintMax setzen

    ''' <summary>
    ''' InitControl reads _App straight away, so Application must not be Nothing.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application
        InitControl()
    End Sub

    ''' <summary>
    ''' Configures the grid, filter bar, context menu and window state only; no rows exist until
    ''' RefreshData runs.
    ''' </summary>
    Public Sub InitControl()
        Dim sbSQL As New System.Text.StringBuilder
        Dim lngRowsAffected As Int32 = 0
        Dim strSQL As String = ""

        SimpleFilterBar.HeaderIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16._070033_16x16_3376)
        Dim loc As New NORNERIO.Standard.Controls.Localizer
        ' LocalizationProvider.Provider is a static Syncfusion setting, so this localizer applies
        ' to every Syncfusion control in the process, not just this form.
        Syncfusion.Windows.Forms.LocalizationProvider.Provider = loc

        With GridGroupingControl
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .ColumnCaptions.Add("ScaleHintMin", "ScaleHint (Minimum)")
            .ColumnCaptions.Add("ScaleHintMax", "ScaleHint (Maximum)")
            ' Key is hidden from the grid and the filter bar but stays in the table, because the
            ' menu actions and the OK handler read it from each record.
            .ExcludeColumns.Add("Key")
        End With

        With SimpleFilterBar
            .NumericFields.Clear()

            .FieldCaptions.Add("ScaleHintMin", "ScaleHint (Minimum)")
            .FieldCaptions.Add("ScaleHintMax", "ScaleHint (Maximum)")
            .ExcludeColumns.Add("Key")
        End With

        ContextMenu_Init()
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 800, 600, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)
    End Sub

    Private Sub ContextMenu_Init()
        _ContextMenu = New ContextMenuStrip

        With _ContextMenu
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, frmMasterData_CMNU_SetCredentials.ToString, "Zugangsdaten festlegen", CInt(frmMasterData_CMNU_SetCredentials), _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16._070112_16x16_3376), "Zugangsdaten für den Kartendienst festlegen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        Dim tsmScaleHint As ToolStripMenuItem
        ' The returned item is kept so that the Min and Max entries below are nested under it as a
        ' submenu.
        tsmScaleHint = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, frmMasterData_CMNU_SetScaleHint.ToString, "ScaleHint festlegen", CInt(frmMasterData_CMNU_SetScaleHint), _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16._070112_16x16_3376), "Maßstabsbereich für den Kartendienst festlegen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(tsmScaleHint, frmMasterData_CMNU_SetScaleHintMin.ToString, "Minimum-Wert festlegen", CInt(frmMasterData_CMNU_SetScaleHintMin), _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16._070112_16x16_3376), "ScaleHintMin für den Kartendienst festlegen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(tsmScaleHint, frmMasterData_CMNU_SetScaleHintMax.ToString, "Maximum-Wert festlegen", CInt(frmMasterData_CMNU_SetScaleHintMax), _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16._070112_16x16_3376), "ScaleHintMax für den Kartendienst festlegen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        GridGroupingControl.ContextMenuStrip = _ContextMenu
    End Sub

    ''' <summary>
    ''' A sender that isn't a ToolStripMenuItem, or whose Tag isn't numeric, is ignored. Tag 1002
    ''' matches no case, so clicking the parent item does nothing.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lngTag As Object = Nothing
        Dim tsm As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)


        If tsm IsNot Nothing Then
            lngTag = tsm.Tag
        End If

        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(lngTag) Then Exit Sub


        Select Case CInt(lngTag)

            Case frmMasterData_CMNU_SetCredentials
                SetSelectedCredentials()

            Case frmMasterData_CMNU_SetScaleHintMin
                SetScaleHint(True)

            Case frmMasterData_CMNU_SetScaleHintMax
                SetScaleHint(False)

        End Select
    End Sub

    ''' <summary>
    ''' Prefills the input from the first selected record, reading the registry first and the
    ''' service's own ScaleHint value second. The entered text is then saved to the registry for
    ''' every selected layer, and the table is rebuilt so that the grid shows it.
    ''' </summary>
    Public Sub SetScaleHint(ByVal SetMinValue As Boolean)
        Dim WMSKey As String = ""
        Dim strScaleHint As String = ""

        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
        Dim frm As New NORNERIO.Standard.Components.Forms.frmInput
        ' With several records selected, only the first one supplies the initial value; the new
        ' value still goes to all of them.
        WMSKey = GridGroupingControl.Table.SelectedRecords(0).Record("Key").ToString
        If SetMinValue Then
            strScaleHint = _App.NetObjects.Registry.Get34uFormSetting("WMS-ScaleHints", WMSKey.ToLower, "ScaleHintMin", "")
        Else
            strScaleHint = _App.NetObjects.Registry.Get34uFormSetting("WMS-ScaleHints", WMSKey.ToLower, "ScaleHintMax", "")
        End If

        ' Fallback when nothing is stored. For example, a service with ScaleHint_Min 5000 and no
        ' registry entry prefills "5000".
        If strScaleHint.Trim = "" Then
            For Each keyvalue As KeyValuePair(Of String, clsWMSService) In _OverlayMaps
                If keyvalue.Key.Trim.ToLower = GridGroupingControl.Table.SelectedRecords(0).Record("Key").ToString.Trim.ToLower Then
                    If SetMinValue Then
                        strScaleHint = CStr(keyvalue.Value.ScaleHint_Min)
                    Else
                        strScaleHint = CStr(keyvalue.Value.ScaleHint_Max)
                    End If
                    Exit For
                End If
            Next
        End If

        With frm
            .Title = "MultiBaseCS"
            If SetMinValue Then
                .HeaderText = "ScaleHint-Minimum festlegen"
            Else
                .HeaderText = "ScaleHint-Maximum festlegen"
            End If
            .IsHeaderVisible = True
            .Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
            ' Only digits are accepted, so no separator or minus sign can be typed. An empty entry
            ' is saved as empty text; ToScaleHint reads that as -1, and RefreshData then shows the
            ' service value if it is above 0 or leaves the cell empty.
            .AllowedChars = "0123456789"
            .Value = strScaleHint
        End With
        If Not frm.ShowDialog(ParentForm) = Windows.Forms.DialogResult.OK Then
            frm.Dispose()
            Exit Sub
        End If
        strScaleHint = frm.Value
        frm.Dispose()

        With GridGroupingControl
            ' Writes the same text under each selected layer's lower-cased key.
            For lngX As Int32 = .Table.SelectedRecords.Count - 1 To 0 Step -1
                WMSKey = .Table.SelectedRecords(lngX).Record("Key").ToString

                If SetMinValue Then
                    _App.NetObjects.Registry.Save34uFormSetting("WMS-ScaleHints", WMSKey.ToLower, "ScaleHintMin", strScaleHint)
                Else
                    _App.NetObjects.Registry.Save34uFormSetting("WMS-ScaleHints", WMSKey.ToLower, "ScaleHintMax", strScaleHint)
                End If
            Next
        End With

        ' The table is rebuilt first so that RefreshList binds the grid to a source that already
        ' holds the new values. Visibility toggles not yet confirmed with OK are carried over.
        Dim Sichtbar As New Dictionary(Of String, Boolean)
        For Each Record As Record In GridGroupingControl.Table.Records
            ' A Key of Nothing is stored under "", matching how the OK handler reads keys.
            Sichtbar(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Record.GetValue("Key"), ""))) = CBool(Record.GetValue("Sichtbar"))
        Next
        RefreshData()
        ' Rows whose key was not in the old grid keep the flag taken from OverlayMapsVisible.
        For Each Row As DataRow In _DataTable.Rows
            If Sichtbar.ContainsKey(CStr(Row("Key"))) Then Row("Sichtbar") = Sichtbar(CStr(Row("Key")))
        Next
        RefreshList()
    End Sub

    ''' <summary>
    ''' One login dialog supplies the credentials for all selected layers. They are written straight
    ''' into the shared clsWMSService objects, so they stay in place even if the form is later
    ''' cancelled. The password is passed through Encrypt before it is stored; the username is
    ''' stored as typed.
    ''' </summary>
    Public Sub SetSelectedCredentials()
        Dim strUsername As String
        Dim strKennwort As String
        Dim strLayerkey As String

        Dim frm As New NORNERIO.Standard.Components.Forms.DevEx.frmLogin
        With frm
            .Text = _App.Version.AppTitle
            .HeaderText = "Zugangsdaten festlegen"
            .CaptionText = "Bitte geben Sie Ihre Zugangsdaten für den Kartendienst an."

            .Username = ""
            .Kennwort = ""
            ' With no record selected, the dialog still appears, but OK changes nothing.
            If Not .ShowDialog = Windows.Forms.DialogResult.OK Then
                .Dispose()
                Exit Sub
            End If

            strUsername = .Username
            strKennwort = .Kennwort
            .Dispose()

        End With

        With GridGroupingControl
            For lngX As Int32 = .Table.SelectedRecords.Count - 1 To 0 Step -1
                strLayerkey = .Table.SelectedRecords(lngX).Record("Key").ToString

                ' Only the first service whose trimmed, lower-cased key matches is updated.
                For Each keyvalue As KeyValuePair(Of String, clsWMSService) In _OverlayMaps
                    If keyvalue.Key.Trim.ToLower = strLayerkey.Trim.ToLower Then
                        keyvalue.Value.Username = strUsername
                        keyvalue.Value.Password = NORNERIO.Standard.Components.clsGlobalFunctions.Encrypt(strKennwort)
                        Exit For
                    End If
                Next
            Next
        End With

    End Sub

    ''' <summary>
    ''' Builds one row per OverlayMaps entry. Each scale hint comes from the registry if set,
    ''' otherwise from the service if that value is above 0, otherwise the cell stays DBNull. For
    ''' example, a registry value of "2500" gives 2500 even when the service has 4000; no registry
    ''' value and ScaleHint_Min 0 give an empty cell.
    ''' </summary>
    Public Sub RefreshData()
        If _DataTable IsNot Nothing Then
            _DataTable.Dispose()
            _DataTable = Nothing
        End If

        _DataTable = New DataTable
        _DataTable.Columns.Add("Sichtbar", Type.GetType("System.Boolean"))
        _DataTable.Columns.Add("Bundesland", Type.GetType("System.String"))
        _DataTable.Columns.Add("Bezeichnung", Type.GetType("System.String"))
        _DataTable.Columns.Add("Layer", Type.GetType("System.String"))
        _DataTable.Columns.Add("ScaleHintMin", Type.GetType("System.Double"))
        _DataTable.Columns.Add("ScaleHintMax", Type.GetType("System.Double"))
        _DataTable.Columns.Add("Key", Type.GetType("System.String"))

        Dim Row As DataRow
        Dim Scalehint As Double

        For Each KeyValuePair As KeyValuePair(Of String, clsWMSService) In _OverlayMaps
            Row = _DataTable.NewRow
            With Row
                ' Throws if OverlayMapsVisible lacks this key.
                .Item("Sichtbar") = _OverlayMapsVisible(KeyValuePair.Key)
                .Item("Bundesland") = NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(KeyValuePair.Value.Bundesland)
                .Item("Bezeichnung") = KeyValuePair.Value.Titel
                .Item("Layer") = KeyValuePair.Value.Layer
                .Item("Key") = KeyValuePair.Key
            End With
            ' The default "-1" stands for "not stored" and parses to -1.
            Scalehint = ToScaleHint(_App.NetObjects.Registry.Get34uFormSetting("WMS-ScaleHints", KeyValuePair.Key.Trim.ToLower, "ScaleHintMin", "-1"))
            If Scalehint = -1 AndAlso KeyValuePair.Value.ScaleHint_Min > 0 Then Scalehint = KeyValuePair.Value.ScaleHint_Min
            If Scalehint > -1 Then
                Row.Item("ScaleHintMin") = Scalehint
            End If
            Scalehint = ToScaleHint(_App.NetObjects.Registry.Get34uFormSetting("WMS-ScaleHints", KeyValuePair.Key.Trim.ToLower, "ScaleHintMax", "-1"))
            If Scalehint = -1 AndAlso KeyValuePair.Value.ScaleHint_Max > 0 Then Scalehint = KeyValuePair.Value.ScaleHint_Max
            If Scalehint > -1 Then
                Row.Item("ScaleHintMax") = Scalehint
            End If
            _DataTable.Rows.Add(Row)

        Next
        ' The filter bar wraps the table in its own BindingSource, and RefreshList binds the grid
        ' to that, so filtering happens in the filter bar rather than on _DataTable.
        SimpleFilterBar.ReturnBindingSource = True
        SimpleFilterBar.SetDataTable(_DataTable, False)
        SimpleFilterBar.SetFocusToFilterText()
    End Sub

    ''' <summary>
    ''' Nothing or blank text gives the sentinel -1. Commas become dots and parsing is
    ''' culture-invariant, so "1500,5" gives 1500.5 in any locale. Text that is not a number throws
    ''' FormatException.
    ''' </summary>
    Private Function ToScaleHint(ByVal Value As String) As Double
        If Value Is Nothing OrElse Value.Trim = "" Then Return -1
        Return Double.Parse(Value.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Called on every binding-source change and grid refresh. The sort by Bundesland and then
    ''' Bezeichnung is reapplied each time, replacing any sort the user chose. BeginUpdate and
    ''' EndUpdate hold back repainting while the grid is rebound.
    ''' </summary>
    Public Sub RefreshList()
        With GridGroupingControl
            .BeginUpdate()

            .SetDataSource(SimpleFilterBar.BindingSource, False, True)
            .TableDescriptor.SortedColumns.Clear()
            .TableDescriptor.SortedColumns.Add("Bundesland", System.ComponentModel.ListSortDirection.Ascending)
            .TableDescriptor.SortedColumns.Add("Bezeichnung", System.ComponentModel.ListSortDirection.Ascending)

            .EndUpdate(True)
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' OverlayMapsVisible is left untouched, so grid visibility toggles are discarded; credentials
    ''' and scale hints already saved are kept. Dispose here is the overload below.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.Dispose()
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Copies each grid record's Sichtbar value into OverlayMapsVisible and closes the form with
    ''' DialogResult OK.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Dim Layerkey As String
        With GridGroupingControl
            Dim enumerator As RecordsInTableCollectionEnumerator = .Table.Records.GetEnumerator
            While enumerator.MoveNext
                Dim Record As Record = enumerator.Current
                Layerkey = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Record.GetValue("Key"), ""))
                ' Keys not already in the dictionary are skipped, so OK never adds entries.
                If Not _OverlayMapsVisible.ContainsKey(Layerkey) Then Continue While


                If CBool(Record.GetValue("Sichtbar")) Then
                    _OverlayMapsVisible(Layerkey) = True
                Else
                    _OverlayMapsVisible(Layerkey) = False
                End If
            End While

            Me.Dispose()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End With
    End Sub

    ''' <summary>
    ''' Releases only the grid's data source and the table. A repeat call does nothing further,
    ''' because the field is set to Nothing.
    ''' </summary>
    Public Overloads Sub Dispose()
        GridGroupingControl.DataSource = Nothing
        If _DataTable IsNot Nothing Then
            _DataTable.Dispose()
            _DataTable = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Fires when the filter bar supplies a new binding source, for example after SetDataTable, so
    ''' the grid is bound again.
    ''' </summary>
    Private Sub SimpleFilterBar_BindingSourceChanged(ByVal BindingSource As System.Windows.Forms.BindingSource) Handles SimpleFilterBar.BindingSourceChanged
        RefreshList()
    End Sub

    Private Sub GridGroupingControl_RefreshGrid() Handles GridGroupingControl.RefreshGrid
        RefreshList()
    End Sub

    ''' <summary>
    ''' A left click in column 0, the Sichtbar column as the first table column, inverts the flag of
    ''' each selected record on its own. Mixed selections are therefore flipped per record rather
    ''' than set to one common value.
    ''' </summary>
    Private Sub GridGroupingControl_CellClick(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles GridGroupingControl.CellClick
        If ColumnIndex = 0 And Button = Windows.Forms.MouseButtons.Left Then
            ' Sichtbar Schalter

            With GridGroupingControl.Table

                For Each SelectedRecord As SelectedRecord In .SelectedRecords
                    If SelectedRecord.Record.GetValue("Sichtbar") = False Then
                        SelectedRecord.Record.SetValue("Sichtbar", True)
                    Else
                        SelectedRecord.Record.SetValue("Sichtbar", False)
                    End If
                Next

            End With
        End If
    End Sub

    ''' <summary>
    ''' Saves the window state under cRegistryName. The guard skips saving when no application
    ''' object was given.
    ''' </summary>
    Private Sub frmSelectOverlayLayers_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If _App Is Nothing Then Exit Sub
        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)

    End Sub

End Class
